' List view subitems and column headers that each hold a new AddProp built from the argument they
' are given, alongside their displayed text. Subitems also keep a cached value separate from the
' text. When a constructor gets text, the cached value defaults to that text. The cached value
' reads back as an empty string rather than Nothing. Column headers take their caption from the
' Identifier of the AddProp they build.
Namespace AducPlus

Public Class mySubItem
    Inherits ListViewItem.ListViewSubItem


    Private m_Addprop As AddProp
    Private m_CachedValue As String

    ''' <summary>
    ''' Leaves m_CachedValue as Nothing and m_Addprop unset; the CachedValue getter later turns the
    ''' Nothing into an empty string.
    ''' </summary>
    Public Sub New()
        Me.Text = String.Empty
    End Sub
    Public Sub New(ByVal strText As String)
        Me.Text = strText
        Me.m_CachedValue = strText
    End Sub

    Public Sub New(ByVal strText As String, ByVal sPropData As AddProp)
        Me.Text = strText
        Me.m_Addprop = New AddProp(sPropData)
        Me.m_CachedValue = strText
    End Sub

    Public Sub New(ByVal strText As String, ByVal strCachedValue As String, ByVal sPropData As AddProp)
        Me.Text = strText
        Me.m_Addprop = New AddProp(sPropData)
        Me.m_CachedValue = strCachedValue
    End Sub

    ''' <summary>
    ''' Text and cached value are copied, but PropData is assigned by reference, so the clone and
    ''' its source share one AddProp.
    ''' </summary>
    Public Function Clone() As mySubItem
        Dim temp As New mySubItem
        temp.Text = Me.Text
        temp.PropData = Me.PropData
        temp.CachedValue = Me.m_CachedValue
        Return temp
    End Function

    Public Property CachedValue() As String
        Get
            If m_CachedValue Is Nothing Then
                m_CachedValue = String.Empty
            End If
            Return m_CachedValue
        End Get
        Set(ByVal Value As String)
            m_CachedValue = Value
        End Set
    End Property

    Public Property PropData() As AddProp
        Get
            Return m_Addprop
        End Get
        Set(ByVal Value As AddProp)
            m_Addprop = Value
        End Set
    End Property

End Class

Public Class myListViewColumnHeader
    Inherits System.Windows.Forms.ColumnHeader


    Private m_Addprop As AddProp

    ''' <summary>
    ''' The caption is read from the AddProp built on the line above, and the width defaults to 170.
    ''' </summary>
    Public Sub New(ByVal sPropData As AddProp)
        m_Addprop = New AddProp(sPropData)
        Me.Text = PropData.Identifier
        Me.Width = 170
    End Sub

    Public Sub New(ByVal strIdentifier As String, ByVal sIntWidth As Integer)
        m_Addprop = New AddProp(strIdentifier)
        Me.Text = PropData.Identifier
        Me.Width = sIntWidth
    End Sub

    Public Sub New(ByVal strIdentifier As String)
        m_Addprop = New AddProp(strIdentifier)
        Me.Text = PropData.Identifier
        Me.Width = 170
    End Sub

    Public Sub New(ByVal sPropData As AddProp, ByVal sIntWidth As Integer)
        m_Addprop = New AddProp(sPropData)
        Me.Text = PropData.Identifier
        Me.Width = sIntWidth
    End Sub

    ''' <summary>
    ''' Returns the stored AddProp when one is set; otherwise it builds a new AddProp from PropData,
    ''' which is Nothing at that point.
    ''' </summary>
    Public Function RetArray() As Object
        If PropData IsNot Nothing Then Return PropData
        Return New AddProp(Me.PropData)
    End Function

    Public Property PropData() As AddProp
        Get
            Return m_Addprop
        End Get
        Set(ByVal Value As AddProp)
            m_Addprop = Value
        End Set
    End Property


End Class
End Namespace

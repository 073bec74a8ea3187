Namespace AducPlus
''' <summary>
''' One category a tutorial node can take, with the images its node shows.
''' </summary>
Public Class AddTutorial
    Private m_ObjCategory As String
    Private m_ImageKey As String
    Private m_SelectedImageKey As String
    Public Sub New(ByVal strObjCategory As String, ByVal strImageKey As String, ByVal strSelectedImageKey As String)
        m_ObjCategory = strObjCategory
        m_ImageKey = strImageKey
        m_SelectedImageKey = strSelectedImageKey
    End Sub

    Public Property ObjCategory() As String
        Get
            Return m_ObjCategory
        End Get
        Set(ByVal value As String)
            m_ObjCategory = value
        End Set
    End Property

    Public Property ImageKey() As String
        Get
            Return m_ImageKey
        End Get
        Set(ByVal value As String)
            m_ImageKey = value
        End Set
    End Property

    Public Property SelectedImageKey() As String
        Get
            Return m_SelectedImageKey
        End Get
        Set(ByVal value As String)
            m_SelectedImageKey = value
        End Set
    End Property

End Class
End Namespace

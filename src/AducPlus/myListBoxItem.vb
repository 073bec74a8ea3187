Namespace AducPlus
''' <summary>
''' Snapshot of tree node fields taken at construction. Later changes to the node are not reflected.
''' </summary>
Public Class myListBoxItem


    Private myText As String
    Private myDisplayText As String
    Private myHeader As String
    Private myDoType As String
    Private myFormType As String

    Public Sub New(ByVal tNode As myTreeNode)

        ' Text is the header lowercased with the current culture, so results can differ between
        ' cultures. Setting Header later does not update Text.
        myText = tNode.Header.ToLower(System.Globalization.CultureInfo.CurrentCulture)
        myDisplayText = tNode.DisplayText
        myHeader = tNode.Header
        myDoType = tNode.DoType
        myFormType = tNode.FormType
    End Sub

    Public Property Text() As String
        Get
            Return myText
        End Get
        Set(ByVal value As String)
            myText = value
        End Set
    End Property

    Public Property DisplayText() As String
        Get
            Return myDisplayText
        End Get
        Set(ByVal value As String)
            myDisplayText = value
        End Set
    End Property

    Public Property Header() As String
        Get
            Return myHeader
        End Get
        Set(ByVal value As String)
            myHeader = value
        End Set
    End Property

    Public Property DoType() As String
        Get
            Return myDoType
        End Get
        Set(ByVal value As String)
            myDoType = value
        End Set
    End Property

    Public Property FormType() As String
        Get
            Return myFormType
        End Get
        Set(ByVal value As String)
            myFormType = value
        End Set
    End Property
End Class
End Namespace

' Bundles a link name, server name, share name and integer state into one object, with every field
' set by the constructor.
Namespace AducPlus
Public Class AddLinkProps
    Public LinkName As String
    Public ServerName As String
    Public ShareName As String
    Public State As Integer

    ''' <summary>
    ''' Copies each argument unchanged, with no null or range check, and the fields stay public and
    ''' writable afterwards.
    ''' </summary>
    Public Sub New(ByVal sLinkName As String, ByVal sServerName As String, ByVal sShareName As String, ByVal sState As Integer)
        LinkName = sLinkName
        ServerName = sServerName
        ShareName = sShareName
        State = sState
    End Sub
End Class
End Namespace

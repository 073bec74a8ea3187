Namespace AducPlus
Public Class FormRemoteDesktopUploadFiles
End Class
End Namespace

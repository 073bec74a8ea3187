Namespace AducPlus
Public Class RemoteDesktopControl
End Class
End Namespace

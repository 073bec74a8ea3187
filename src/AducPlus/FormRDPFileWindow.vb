Namespace AducPlus
Public Class FormRDPFileWindow
End Class
End Namespace

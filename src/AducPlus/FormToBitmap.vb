Namespace AducPlus
Public Class FormToBitmap
End Class
End Namespace

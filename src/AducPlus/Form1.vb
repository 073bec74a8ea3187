Namespace AducPlus
Public Class Form1
End Class
End Namespace

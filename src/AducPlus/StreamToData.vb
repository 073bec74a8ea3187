Namespace AducPlus
Public Class StreamToData
End Class
End Namespace

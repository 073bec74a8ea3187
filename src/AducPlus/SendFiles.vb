Namespace AducPlus
Public Class SendFiles
End Class
End Namespace

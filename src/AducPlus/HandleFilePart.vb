Namespace AducPlus
Public Class HandleFilePart
End Class
End Namespace

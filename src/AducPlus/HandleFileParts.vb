Namespace AducPlus
Public Class HandleFileParts
End Class
End Namespace

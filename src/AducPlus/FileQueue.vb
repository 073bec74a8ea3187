Namespace AducPlus
Public Class FileQueue
End Class
End Namespace

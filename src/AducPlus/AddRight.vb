Namespace AducPlus
Public Class AddRight
End Class
End Namespace

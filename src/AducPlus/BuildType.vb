Namespace AducPlus
Public Class BuildType
End Class
End Namespace

Namespace AducPlus
Public Class MenuDropItem
End Class
End Namespace

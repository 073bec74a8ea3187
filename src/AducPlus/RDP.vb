Namespace AducPlus
Public Class RDP
End Class
End Namespace

Namespace AducPlus
Public Class Sender
End Class
End Namespace

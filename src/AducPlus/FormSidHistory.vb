Namespace AducPlus
Public Class FormSidHistory
End Class
End Namespace

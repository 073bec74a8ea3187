Namespace AducPlus
Public Class AddRollBack
End Class
End Namespace

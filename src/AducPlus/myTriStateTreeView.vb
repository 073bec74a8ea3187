Namespace AducPlus
Public Class myTriStateTreeView
End Class
End Namespace

Namespace AducPlus
Public Class AddSchema
End Class
End Namespace

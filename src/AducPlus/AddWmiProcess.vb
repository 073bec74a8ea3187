Namespace AducPlus
Public Class AddWmiProcess
End Class
End Namespace

Namespace AducPlus
Public Class AddFilSysObj
End Class
End Namespace

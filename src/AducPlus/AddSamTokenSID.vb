Namespace AducPlus
Public Class AddSamTokenSID
End Class
End Namespace

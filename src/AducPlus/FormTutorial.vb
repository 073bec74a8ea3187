Namespace AducPlus
Public Class FormTutorial
End Class
End Namespace

Namespace AducPlus
Public Class LoadRDPReact
End Class
End Namespace

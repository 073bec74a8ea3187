Namespace AducPlus
Partial Module StrNum
    Friend Const FlagLogoff As String = "4"
    Friend Const FlagRestart As String = "6"
    Friend Const FlagShutDown As String = "5"
    Friend Const OsDomainMarker As String = "server"
    Friend Const PercentLow As String = "0"
    Friend Const PercentMax As String = "100"
    Friend Const Zero As String = "0"
End Module

End Namespace

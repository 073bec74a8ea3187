Namespace AducPlus
Partial Module StrConst
    Friend Const CpuEmpty As String = "0"
    Friend Const DateInvalidA As String = "00000000000000.000000"
    Friend Const DateInvalidB As String = "16010101"
    Friend Const IdleProcess As String = "system idle process"
    Friend Const Logoff As String = "Logoff"
    Friend Const Restart As String = "Restart"
    Friend Const ShutDown As String = "ShutDown"
    Friend Const SizeSuffix As String = " KB"
End Module

End Namespace

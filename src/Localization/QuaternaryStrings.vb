Namespace Localization
Partial Module QuaternaryStrings
    Friend Const DefaultTimeout As Integer = 5000
    Friend Const QuaternaryLowerA As String = "continue pending"
    Friend Const QuaternaryLowerB As String = "auto"
    Friend Const QuaternaryLowerC As String = "manual"
    Friend Const QuaternaryLowerD As String = "boot"
    Friend Const QuaternaryLowerE As String = "False"
    Friend Const QuaternaryLowerF As String = "system"
    Friend Const QuaternaryLowerG As String = "0"
    Friend Const QuaternaryLowerI As String = " MB"
    Friend Const QuaternaryLowerJ As String = "Restart"
    Friend Const QuaternarySlot01 As String = "\\.\root\cimv2"
    Friend Const QuaternarySlot02 As String = "\root\cimv2"
    Friend Const QuaternarySlot03 As String = "\root\cimv2"
    Friend Const QuaternarySlot04 As String = "Start"
    Friend Const QuaternarySlot05 As String = "Stop"
    Friend Const QuaternarySlot06 As String = "running"
    Friend Const QuaternarySlot07 As String = "stopped"
    Friend Const QuaternarySlot08 As String = "paused"
    Friend Const QuaternarySlot09 As String = "stop pending"
    Friend Const QuaternarySlot10 As String = "start pending"
    Friend Const QuaternaryUpperA As String = "Automatic"
    Friend Const QuaternaryUpperB As String = "disabled"
    Friend Const QuaternaryUpperC As String = "system"
    Friend Const QuaternaryUpperD As String = "True"
    Friend Const QuaternaryUpperE As String = "system idle process"
    Friend Const QuaternaryUpperF As String = "NT AUTHORITY\SYSTEM"
    Friend Const QuaternaryUpperG As String = " KB"
    Friend Const QuaternaryUpperI As String = "Logoff"
    Friend Const QuaternaryUpperJ As String = "ShutDown"
End Module

End Namespace

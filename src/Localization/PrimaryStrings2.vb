Namespace Localization
Partial Module PrimaryStrings2
    Friend Const PrimarySlot01 As String = "PrimarySlot01"
    Friend Const PrimarySlot02 As String = "PrimarySlot02"
    Friend Const PrimarySlot03 As String = "PrimarySlot03"
    Friend Const PrimarySlot04 As String = "PrimarySlot04"
    Friend Const PrimarySlot05 As String = "PrimarySlot05"
    Friend Const PrimarySlot06 As String = "PrimarySlot06"
    Friend Const PrimarySlot07 As String = "PrimarySlot07"
    Friend Const PrimarySlot08 As String = "PrimarySlot08"
End Module

End Namespace

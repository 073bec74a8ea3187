Namespace Localization
Partial Module PrimaryStrings2
    Friend Const SystemRootVariable As String = "SystemRoot"
    Friend Const PrimarySlot02 As String = "Desktop"
    Friend Const PrimarySlot03 As String = "Documents and Settings"
    Friend Const PrimarySlot04 As String = "Recent"
    Friend Const PrimarySlot05 As String = "Users"
    Friend Const PrimarySlot06 As String = "Share created by ADManage"
    Friend Const PrimarySlot07 As String = "<FolderName>"
    Friend Const PrimarySlot08 As String = "%username%"
End Module

End Namespace

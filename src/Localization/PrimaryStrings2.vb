Namespace Localization
Partial Module PrimaryStrings2
    Friend Const SystemRootVariable As String = "SystemRoot"
    Friend Const DesktopFolder As String = "Desktop"
    Friend Const DocumentsAndSettingsFolder As String = "Documents and Settings"
    Friend Const RecentFolder As String = "Recent"
    Friend Const UsersFolder As String = "Users"
    Friend Const ShareCreatedPlaceholder As String = "Share created by ADManage"
    Friend Const FolderNamePlaceholder As String = "<FolderName>"
    Friend Const UserNameVariable As String = "%username%"
End Module

End Namespace

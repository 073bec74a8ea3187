Namespace Localization
Partial Module AppConstants
    Friend Const AppAlias As String = "AppAlias"
    Friend Const strAa As String = "strAa"
    Friend Const strFaq As String = "strFaq"
    Friend Const strFrAppName As String = "strFrAppName"
End Module

End Namespace

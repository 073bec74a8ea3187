Namespace Localization
Partial Module AppConstants
    Friend Const AppAlias As String = "ADManage"
    Friend Const strAa As String = "Aa"
    Friend Const strFaq As String = "FAQ"
    Friend Const strFrAppName As String = "ADManage"
End Module

End Namespace

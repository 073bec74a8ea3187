Namespace Localization
Partial Module AppConstants
    Friend Const AppAlias As String = "AducPlus"
    Friend Const strAa As String = "Aa"
    Friend Const strFaq As String = "FAQ"
    Friend Const strFrAppName As String = "AducPlus"
End Module

End Namespace

Namespace AducPlus
Partial Module qToolsFrms
    Friend Const frmCountryCodes As String = "CountryCodes"
    Friend Const frmExportPath As String = "ExportPath"
    Friend Const frmFavoritePaths As String = "FavoritePaths"
    Friend Const frmGetOpenEventLog As String = "GetOpenEventLog"
    Friend Const frmPasswordGenerator As String = "PasswordGenerator"
    Friend Const frmPasswordStrength As String = "PasswordStrength"
    Friend Const frmRecentPaths As String = "RecentPaths"
End Module

End Namespace

Namespace AducPlus
Partial Module myButtonNames
    Friend Const ButtonDeleteShare As String = Localization.LabelStrings.LabelText037
    Friend Const ButtonPermissionsHome As String = Localization.LabelStrings.LabelText036
    Friend Const ButtonPermissionsProfile As String = "ButtonPermissionsProfile"
    Friend Const ButtonPermissionsShare As String = Localization.LabelStrings.LabelText038
    Friend Const ButtonShareSubfolders As String = Localization.LabelStrings.LabelText039
End Module

End Namespace

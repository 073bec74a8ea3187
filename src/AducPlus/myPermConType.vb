Imports Localization

Namespace AducPlus
Partial Module myPermConType
    Friend ReadOnly PermissionsHome As String = PrimaryStrings.Text349
    Friend ReadOnly PermissionsProfile As String = PrimaryStrings.Text349
    Friend ReadOnly PermissionsShare As String = PrimaryStrings.Text350
End Module

End Namespace

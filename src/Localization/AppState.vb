Namespace Localization
Partial Module AppState
    Friend Const IsGetAclsEdition As String = "IsGetAclsEdition"
    Friend Const SkipNodeItem As String = "SkipNodeItem"
End Module

End Namespace

Namespace Localization
Partial Module AppState
    Friend Const IsGetAclsEdition As Boolean = False
    Friend Const SkipNodeItem As Boolean = False
End Module

End Namespace

Namespace Localization
Partial Module Edition
    Friend Const IsLimited As Boolean = False
End Module

End Namespace

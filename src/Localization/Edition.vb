Namespace Localization
Partial Module Edition
    Friend Const IsLimited As String = "IsLimited"
End Module

End Namespace

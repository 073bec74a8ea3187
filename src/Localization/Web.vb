Namespace Localization
Partial Module Web
    Friend Const Bugged As Boolean = False
End Module

End Namespace

Namespace Localization
Partial Module Web
    Friend Const Bugged As String = "Bugged"
End Module

End Namespace

Namespace Localization
Partial Module PropertyNames
    Friend Const License As String = "License"
End Module

End Namespace

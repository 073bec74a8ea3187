Namespace Localization
Partial Module UndefinedValues
    Friend Const intFind As Integer = -1
End Module

End Namespace

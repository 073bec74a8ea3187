Namespace Localization
Partial Module UndefinedValues
    Friend Const intFind As String = "intFind"
End Module

End Namespace

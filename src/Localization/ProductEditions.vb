Namespace Localization
Partial Module ProductEditions
    Friend Const Standard As String = "Standard"
End Module

End Namespace

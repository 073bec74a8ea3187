Namespace Localization
Partial Module LaunchKeys
    Friend Const MainProgram As String = "main"
End Module

End Namespace

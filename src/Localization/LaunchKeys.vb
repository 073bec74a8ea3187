Namespace Localization
Partial Module LaunchKeys
    Friend Const MainProgram As String = "MainProgram"
End Module

End Namespace

Namespace AducPlus.AppStrings
Partial Module LinkStrings
    Friend Const Link1 As String = "book"
    Friend Const Link2 As String = "help"
    Friend Const Link3 As String = "helpopen"
End Module

End Namespace

Namespace AducPlus
Partial Module GV
    Friend myShCancel As String = "https://www.example.com/cancel"
    Friend myShCommonList As String = "https://www.example.com/register"
    Friend myShPhone As String = "https://www.example.com/phone"
End Module

End Namespace

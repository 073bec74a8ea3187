Namespace AducPlus
Partial Module SendSettings
    Friend bgSendError As Boolean
End Module

End Namespace

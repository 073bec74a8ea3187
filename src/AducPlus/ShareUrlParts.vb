Namespace AducPlus
Partial Module ShareUrlParts
    Friend Const mySHlsbCancel As String = "?cancel="
    Friend Const mySHlsbEnd As String = "&end="
    Friend Const mySHlsbMid As String = "&list="
    Friend Const mySHlsbStart As String = "?email="
End Module

End Namespace

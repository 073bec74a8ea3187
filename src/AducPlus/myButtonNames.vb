Namespace AducPlus
Partial Module myButtonNames
    Friend Const ButtonDeleteShare As String = "myButton3"
    Friend Const ButtonPermissionsHome As String = "myButton1"
    Friend Const ButtonPermissionsProfile As String = "myButton4"
    Friend Const ButtonPermissionsShare As String = "myButton2"
End Module

End Namespace

Namespace AducPlus.AppStrings
Partial Module ConstStrings
    Friend Const BooleanValue1 As String = "True"
    Friend Const BooleanValue2 As String = "False"
    Friend Const RestrictedDomainType As String = "1"
End Module

End Namespace

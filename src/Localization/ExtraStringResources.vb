Namespace Localization
Partial Module ExtraStringResources
    Friend Const Value001 As String = "Value001"
    Friend Const Value002 As String = "Value002"
    Friend Const Value003 As String = "Value003"
    Friend Const Value004 As String = "Value004"
End Module

End Namespace

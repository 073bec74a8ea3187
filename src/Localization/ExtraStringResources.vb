Namespace Localization
Partial Module ExtraStringResources
    Friend Const Value001 As String = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
    Friend Const Value002 As String = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
    Friend Const Value003 As String = "Excel files (*.xls)|*.xls|All files (*.*)|*.*"
    Friend Const Value004 As String = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
End Module

End Namespace

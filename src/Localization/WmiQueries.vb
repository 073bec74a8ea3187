Namespace Localization
Partial Module WmiQueries
    Friend Const strFrAssociatorsAntecedent As String = "strFrAssociatorsAntecedent"
    Friend Const strFrInterfaceSELECTFROMWIN32_BASESERVICE As String = "strFrInterfaceSELECTFROMWIN32_BASESERVICE"
    Friend Const strFrInterfaceSELECTFROMWIN32_SERVICE As String = "strFrInterfaceSELECTFROMWIN32_SERVICE"
    Friend Const strFrSELECTDeviceIDnameFROMWin32_LogicalDisk As String = "strFrSELECTDeviceIDnameFROMWin32_LogicalDisk"
    Friend Const strFrSELECTFROMwhereDisplayName As String = "strFrSELECTFROMwhereDisplayName"
    Friend Const strFrSELECTFROMwhereParentProcessID As String = "strFrSELECTFROMwhereParentProcessID"
    Friend Const strFrSELECTFROMwhereProcessID As String = "strFrSELECTFROMwhereProcessID"
    Friend Const strFrSELECTFROMWin32_LogicalShareSecuritySetting As String = "strFrSELECTFROMWin32_LogicalShareSecuritySetting"
    Friend Const strFrSELECTFROMWIN32_PROCESS As String = "strFrSELECTFROMWIN32_PROCESS"
    Friend Const strFrSELECTFROMWin32_Share As String = "strFrSELECTFROMWin32_Share"
    Friend Const strFrSELECTFROMWin32_Share_OnShareName As String = "strFrSELECTFROMWin32_Share_OnShareName"
    Friend Const strFrSELECTPropFROMwhereDisplayName As String = "strFrSELECTPropFROMwhereDisplayName"
    Friend Const strFrstrFrAssociatorsDependent As String = "strFrstrFrAssociatorsDependent"
End Module

End Namespace

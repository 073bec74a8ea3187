Namespace Localization
Partial Module WmiQueries
    Friend Function strFrAssociatorsAntecedent(ByVal strClass As String, ByVal strName As String) As String
        Return String.Format("ASSOCIATORS OF {{{0}.Name='{1}'}} WHERE AssocClass=Win32_DependentService Role=Antecedent", strClass, strName)
    End Function
    Friend Const strFrInterfaceSELECTFROMWIN32_BASESERVICE As String = "SELECT * FROM Win32_BaseService"
    Friend Const strFrInterfaceSELECTFROMWIN32_SERVICE As String = "SELECT * FROM Win32_Service"
    Friend Const strFrSELECTDeviceIDnameFROMWin32_LogicalDisk As String = "SELECT DeviceID, Name FROM Win32_LogicalDisk"
    Friend Function strFrSELECTFROMwhereDisplayName(ByVal strClass As String, ByVal strDisplayName As String) As String
        Return String.Format("SELECT * FROM {0} WHERE DisplayName='{1}'", strClass, strDisplayName)
    End Function
    Friend Function strFrSELECTFROMwhereParentProcessID(ByVal strClass As String, ByVal strProcessID As String) As String
        Return String.Format("SELECT * FROM {0} WHERE ParentProcessId={1}", strClass, strProcessID)
    End Function
    Friend Function strFrSELECTFROMwhereProcessID(ByVal strClass As String, ByVal strProcessID As String) As String
        Return String.Format("SELECT * FROM {0} WHERE ProcessId={1}", strClass, strProcessID)
    End Function
    Friend Function strFrSELECTFROMWin32_LogicalShareSecuritySetting(ByVal strShareName As String) As String
        Return String.Format("SELECT * FROM Win32_LogicalShareSecuritySetting WHERE Name='{0}'", strShareName)
    End Function
    Friend Const strFrSELECTFROMWIN32_PROCESS As String = "SELECT * FROM Win32_Process"
    Friend Const strFrSELECTFROMWin32_Share As String = "SELECT * FROM Win32_Share"
    Friend Function strFrSELECTFROMWin32_Share_OnShareName(ByVal strShareName As String) As String
        Return String.Format("SELECT * FROM Win32_Share WHERE Name='{0}'", strShareName)
    End Function
    Friend Function strFrSELECTPropFROMwhereDisplayName(ByVal strProp As String, ByVal strClass As String, ByVal strDisplayName As String) As String
        Return String.Format("SELECT {0} FROM {1} WHERE DisplayName='{2}'", strProp, strClass, strDisplayName)
    End Function
    Friend Function strFrstrFrAssociatorsDependent(ByVal strClass As String, ByVal strName As String) As String
        Return String.Format("ASSOCIATORS OF {{{0}.Name='{1}'}} WHERE AssocClass=Win32_DependentService Role=Dependent", strClass, strName)
    End Function
End Module

End Namespace

Namespace AducPlus
Partial Module WmiQuery
    Friend Function strFrSELECTAllFROM(ByVal strClass As String) As String
        Return String.Format("SELECT * FROM {0}", strClass)
    End Function
    Friend Function strFrSELECTallFROMwhereIs(ByVal strClass As String, ByVal strProp As String, ByVal strValue As String) As String
        Return String.Format("SELECT * FROM {0} WHERE {1}='{2}'", strClass, strProp, strValue)
    End Function
    Friend Function strFrSELECTfromWin32_AccountwhereDomain(ByVal strDomain As String) As String
        Return String.Format("SELECT * FROM Win32_Account WHERE Domain='{0}'", strDomain)
    End Function
    Friend Const strFrSELECTfromWin32_AccountwhereLocalAccountisTRUE As String = "SELECT * FROM Win32_Account WHERE LocalAccount=TRUE"
    Friend Const strFrSELECTFROMWin32_OperatingSystem As String = "SELECT * FROM Win32_OperatingSystem"
    Friend Const strFrSELECTFROMWIN32_PROCESS As String = "SELECT * FROM Win32_Process"
    Friend Function strFrSELECTFROMWIN32_PROCESSwhere(ByVal strProp As String, ByVal strValue As String) As String
        Return String.Format("SELECT * FROM Win32_Process WHERE {0}={1}", strProp, strValue)
    End Function
    Friend Function strFrSELECTVarFROM(ByVal strProp As String, ByVal strClass As String) As String
        Return String.Format("SELECT {0} FROM {1}", strProp, strClass)
    End Function
End Module

End Namespace

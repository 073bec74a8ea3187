Namespace Localization
Partial Module RegistryStrings
    Friend Const LocationName As String = "LocationName"
    Friend Const LocationValue As String = "LocationValue"
    Friend Const PrinterConnectionsKey As String = "PrinterConnectionsKey"
    Friend Const PrinterConnectionsPath As String = "PrinterConnectionsPath"
    Friend Const PrintServerName As String = "PrintServerName"
    Friend Const VersionName As String = "VersionName"
End Module

End Namespace

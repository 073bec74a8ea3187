Namespace Localization
Partial Module RegistryStrings
    Friend Const LocationName As String = "Location"
    Friend Const LocationValue As String = ""
    Friend Const PrinterConnectionsKey As String = "\Printers\Connections"
    Friend Const PrinterConnectionsPath As String = "\Printers\Connections\"
    Friend Const PrintServerName As String = "Server"
    Friend Const VersionName As String = "GuidPrinter"
End Module

End Namespace

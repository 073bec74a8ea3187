Namespace Localization
Partial Module ObjectStateFlags
    Friend Const AppName As String = "ADManage"
    Friend Const CstrInvalidLicense As String = "Invalid license"
    Friend ReadOnly Property DoubleNewLine As String = vbCrLf & vbCrLf
    Friend Const EventSource As String = "ADManage"
    Friend gstrfrnwnm1 As String = String.Empty
    Friend gstrfrnwnm2 As String = String.Empty
    ''' <summary>The new name typed in the list's label edit, which the rename window opens with.</summary>
    Friend ReadOnly Property imgGlControl As String
        Get
            Return gstrfrnwnm2
        End Get
    End Property
    Friend Const Indent As String = "    "
    Friend Const InputToolKey As String = "InputTool"
    Friend Const intStringDelimiter As String = "String Delimiter"
    Friend Const KeyInstallDate As String = "InstallDate"
    Friend Const LaunchArgument As String = "main"
    Friend Const LicenseMarker As String = "AppLicense="
    Friend Const ProductEdition As String = "Standard"
    Friend Const ProductName As String = "ADManage"
    Friend Const ProfileIdentifier As String = "IsProfile="
    Friend Const ProfileMarker As String = "IsProfile="
    Friend Const RegistryRootKey As String = "Software\ADManage"
    Friend Const RegKey As String = "Software\ADManage"
    Friend Const RegKeyMain As String = "Software\ADManage"
    Friend Const RegRemoteListener As String = "Software\ADManage\RemoteListener"
    Friend Const RegSubKeyDate As String = "InstallDate"
    Friend Const RegSubkeyLocm As String = "Software\ADManage\Locm"
    Friend Const strFrPopularObjTypeDomain As String = " domain"
    Friend Const strLo As String = "ne"
    Friend Const strZero As String = "0"
    Friend Const WindowShowCondition As String = " when shown "
End Module

End Namespace

Namespace Localization
Partial Module ProcessNames
    Friend ArrList As New ArrayList
    Friend Const DeleteWaitCount As Integer = 20
    Friend Const DeleteWaitInterval As Integer = 500
    Friend ReadOnly HeaderEncryption As Byte() = {160, 255, 0, 171, 205, 239, 4, 160}
    Friend ReadOnly HeaderFileSystem As Byte() = {160, 255, 0, 171, 205, 239, 8, 160}
    Friend ReadOnly HeaderImage As Byte() = {160, 255, 0, 171, 205, 239, 2, 160}
    Friend ReadOnly HeaderKey As Byte() = {160, 255, 0, 171, 205, 239, 5, 160}
    Friend ReadOnly HeaderMouse As Byte() = {160, 255, 0, 171, 205, 239, 3, 160}
    Friend ReadOnly HeaderMouseMove As Byte() = {160, 255, 0, 171, 205, 239, 1, 160}
    Friend ReadOnly HeaderPublicKey As Byte() = {160, 255, 0, 171, 205, 239, 9, 160}
    Friend ReadOnly HeaderString As Byte() = {160, 255, 0, 171, 205, 239, 6, 160}
    Friend ReadOnly HeaderType As Byte() = {160, 255, 0, 171, 205, 239, 7, 160}
    Friend Const InstallWaitCount As Integer = 20
    Friend Const InstallWaitInterval As Integer = 500
    Friend Const MaxThreadCount As Integer = 200
    Friend Const ProcessName01 As String = "ADManageRemote"
    Friend Const ProcessName016 As String = sServer
    Friend Const ProcessName017 As String = Separators.CmdSeperator & Separators.Separator028 & Separators.CmdSeperator & sPort
    Friend Const ProcessName018 As String = Separators.CmdSeperator & Separators.Separator028 & Separators.CmdSeperator & sUser
    Friend Const ProcessName019 As String = Separators.CmdSeperator & Separators.Separator028 & Separators.CmdSeperator & sComputer
    Friend Const ProcessName020 As String = Separators.CmdSeperator & Separators.Separator028 & Separators.CmdSeperator & sAddress
    Friend Const ProcessName021 As String = " " & sNotify
    Friend Const ProcessName022 As String = ".lnk"
    Friend Const ProcessName023 As String = ".zip"
    Friend Const ProcessName024 As String = "_"
    Friend Const ProcessName03 As String = "\ADManageRemote.exe"
    Friend Const ProcessName04 As String = "ADManageRemote"
    Friend Const RemoteClientAgent As String = "admanageremote.exe"
    Friend Const sAddress As String = "/ADDRESS:"
    Friend Const sComputer As String = "/COMPUTER:"
    Friend Const ServiceDisplayName As String = "ADManage Remote Desktop Service"
    Friend Const ServiceName As String = "ADManageRemote"
    Friend Const sNotify As String = "/NOTIFY:"
    Friend Const sPort As String = "/PORT:"
    Friend Const sServer As String = "/SERVER:"
    Friend Const strAllowed As String = "ALLOWED"
    Friend Const strCropToSize As String = "CROPTOSIZE"
    Friend Const strFullScreen As String = "FULLSCREEN"
    Friend Const strInsecure As String = "INSECURE"
    Friend Const strLocked As String = "LOCKED"
    Friend Const StrNotDefined As String = "Not defined"
    Friend Const strNotify As String = "NOTIFY"
    Friend Const strNoUser As String = "NOUSER"
    Friend Const strRejected As String = "REJECTED"
    Friend Const strWmiNameServiceAtMachine As String = "ADManageRemote"
    Friend Const strWmiProcessRcpPars As String = "-rcp"
    Friend Const sUser As String = "/USER:"
End Module

End Namespace

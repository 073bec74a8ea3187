Namespace Localization
Partial Module ProcessNames
    Friend ArrList As New ArrayList
    Friend Const DeleteWaitCount As Integer = 20
    Friend Const DeleteWaitInterval As Integer = 500
    Friend ReadOnly HeaderEncryption As Byte() = {160, 4}
    Friend ReadOnly HeaderFileSystem As Byte() = {160, 8}
    Friend ReadOnly HeaderImage As Byte() = {160, 2}
    Friend ReadOnly HeaderKey As Byte() = {160, 5}
    Friend ReadOnly HeaderMouse As Byte() = {160, 3}
    Friend ReadOnly HeaderMouseMove As Byte() = {160, 1}
    Friend ReadOnly HeaderPublicKey As Byte() = {160, 9}
    Friend ReadOnly HeaderString As Byte() = {160, 6}
    Friend ReadOnly HeaderType As Byte() = {160, 7}
    Friend Const InstallWaitCount As Integer = 20
    Friend Const InstallWaitInterval As Integer = 500
    Friend Const MaxThreadCount As Integer = 200
    Friend Const ProcessName01 As String = "ADManageRemote"
    Friend Const ProcessName016 As String = "-service "
    Friend Const ProcessName017 As String = "-ports "
    Friend Const ProcessName018 As String = "-users "
    Friend Const ProcessName019 As String = "-computers "
    Friend Const ProcessName020 As String = "-subnets "
    Friend Const ProcessName021 As String = "-notify "
    Friend Const ProcessName022 As String = ".lnk"
    Friend Const ProcessName023 As String = ".zip"
    Friend Const ProcessName024 As String = "_"
    Friend Const ProcessName03 As String = "\ADManageRemote.exe"
    Friend Const ProcessName04 As String = "ADManageRemote"
    Friend Const RemoteClientAgent As String = "admanageremote.exe"
    Friend Const sAddress As String = "/address:"
    Friend Const sComputer As String = "/computer:"
    Friend Const ServiceDisplayName As String = "ADManage Remote Desktop Service"
    Friend Const ServiceName As String = "ADManageRemote"
    Friend Const sNotify As String = "/notify:"
    Friend Const sPort As String = "/port:"
    Friend Const sServer As String = "/server:"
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
    Friend Const sUser As String = "/user:"
End Module

End Namespace

' Installs the remote-control service on one computer. A chain of checks stops at the first one
' that fails, and each failing check leaves its own message: service already present, no system
' working directory, push copy failed, or service creation failed. Creation through WMIcreate is
' the last check, so when the chain passes, the service exists and the message is set to
' installed. Unless the requested start mode is manual, it then waits a bounded time for the
' item's ServiceItem to appear and starts the service.
Imports Localization

Namespace AducPlus
Public Class RDPthreadDistribute
    Private TMthreadItem As AddRemoteThreadItem
    Private FSPushProps As SFRdpServiceProps
    ''' <summary>
    ''' Counts the sleep rounds in VerifyInstallStarted; DoItem builds a new instance for each item,
    ''' so the count starts at zero.
    ''' </summary>
    Private timeOutCount As Integer
    Public Sub New(sThreadItem As AddRemoteThreadItem,
                   sPushProps As SFRdpServiceProps)
        TMthreadItem = sThreadItem
        FSPushProps = sPushProps
    End Sub
    Public Sub RunThread()
        Try
            ' Any check that returns True ends the run with its message; the installed message is
            ' written only after all checks pass.
            If ErCheckService() Then Return
            MessageInstalled()
            MessageVerify()
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        End Try
    End Sub
    Private Sub MessageInstalled()
        TMthreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsInstalled
    End Sub
    Private Sub MessageVerify()
        ' Manual means exact equality with the menu string; any other mode waits and then starts
        ' the service.
        If FSPushProps.StartMode.Value = MenuStrings.strFrMenuServiceStartModeManual Then Return
        VerifyInstallStarted()
        VerifyServiceStarted()
    End Sub
    Private Sub VerifyInstallStarted()
        ' Polls up to ProcessNames.InstallWaitCount times, sleeping InstallWaitInterval each time.
        ' This loop only reads ServiceItem, so it ends early only if something else fills it in;
        ' if the wait runs out, VerifyServiceStarted returns without starting and the message
        ' stays installed.
        While ServiceItem Is Nothing And Not timeOutCount = ProcessNames.InstallWaitCount
            System.Threading.Thread.Sleep(ProcessNames.InstallWaitInterval)
            timeOutCount += 1
        End While
    End Sub
    Private Sub VerifyServiceStarted()
        If ServiceItem Is Nothing Then Return
        Dim witSrv As New WMIserviceHandle(ServiceItem)
        witSrv.ChangeServiceState(MenuStrings.strFrMenuServiceStateStart)
    End Sub
    Private ReadOnly Property ServiceItem() As myListViewItem
        Get
            Return TMthreadItem.ServiceItem
        End Get
    End Property
    Private ReadOnly Property RemoteWorkingDirectory() As String
        Get
            Return TMthreadItem.Props.SystemWorkingDirectory
        End Get
    End Property
    Private ReadOnly Property TargetPath() As String
        Get
            Return TMthreadItem.Props.SystemTargetPath
        End Get
    End Property
    Private ReadOnly Property PushLocation() As String
        Get
            Return TMthreadItem.Props.SystemPushLocation
        End Get
    End Property
    Private ReadOnly Property SourceLocation() As String
        Get
            Return TMthreadItem.Props.SourceLocation
        End Get
    End Property
    Private Function ErCheckService() As Boolean
        If ErCheckServiceItem() Then
            Return True
        ElseIf ErCheckRemoteWorkingDirectory() Then
            Return True
        ElseIf ErCheckPushCopy() Then
            Return True
        ElseIf ErCheckServiceCreate() Then
            Return True
        End If
    End Function
    Private Function ErCheckServiceItem() As Boolean
        ' An existing service ends the run as already installed, which WriteServiceDistributed
        ' accepts as a success row.
        If ServiceItem Is Nothing Then Exit Function
        TMthreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsAlreadyInstalled
        Return True
    End Function
    Private Function ErCheckRemoteWorkingDirectory() As Boolean
        If RemoteWorkingDirectory <> String.Empty Then Exit Function
        TMthreadItem.Message = InterfaceStrings.strFrInterfacesUnabletoretrieveSystemDirectory(TMthreadItem.lItem.Text)
        Return True
    End Function
    Private Function ErCheckPushCopy() As Boolean
        ' Copies SourceLocation to PushLocation before the service is created; on failure the
        ' message names the item's text.
        If Helpers.FilesHelper.FileCopy(SourceLocation, PushLocation, True, False) Then Exit Function
        TMthreadItem.Message = InterfaceStrings.strFrInterfacesClientCouldNotBePushedShort(TMthreadItem.lItem.Text)
        Return True
    End Function
    Private Function ErCheckServiceCreate() As Boolean
        Dim wcrSrv As New WMIcreate(TMthreadItem.Checker)
        If wcrSrv.WmiCreateService(ProcessNames.ServiceName,
                                   ProcessNames.ServiceDisplayName,
                                   TargetPath & Separators.CommandSeparator & FSPushProps.ServiceCommandLine,
                                   256,
                                   0,
                                   FSPushProps.StartMode.Value, False,
                                   Nothing, Nothing,
                                   Nothing, Nothing, Nothing) Then Exit Function
        TMthreadItem.Message = InterfaceStrings.strFrInterfacesUnabletoinstalltheRemoteControlserviceshort
        Return True
    End Function
End Class
End Namespace

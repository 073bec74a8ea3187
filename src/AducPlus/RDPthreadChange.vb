' Brings the remote-control service on one computer in line with the settings in
' SFRdpServiceProps. An item without a service gets the not-installed message. Otherwise the
' message starts as already adjusted and changes to adjusted only if the command line or the start
' mode differs from the settings and is rewritten through WMIserviceHandle. A path change is
' followed by a restart or a start; a start-mode change is not.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class RDPthreadChange
    Private TMthreadItem As AddRemoteThreadItem
    Private FSPushProps As SFRdpServiceProps
    Public Sub New(sThreadItem As AddRemoteThreadItem,
                   sPushProps As SFRdpServiceProps)
        TMthreadItem = sThreadItem
        FSPushProps = sPushProps
    End Sub
    Public Sub RunThread()
        Try
            If ErCheckService() Then Return
            ' Set first so that an item needing no change ends with this message; either change
            ' step overwrites it.
            ChangeMessageIsAlreadyDone()
            ChangeServicePath()
            ChangeServiceStartMode()
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        End Try
    End Sub
    Private Sub ChangeMessageIsAlreadyDone()
        TMthreadItem.Message = InterfaceStrings.strFrInterfacestheserviceisalreadyadjusted
    End Sub
    Private Sub ChangeServicePath()
        If IsServicePath() Then Return
        ' The new path is TargetPath, then the command separator, then the new command line, the
        ' same shape RDPthreadDistribute uses when it creates the service.
        ServiceItem.Data.SetInputValue(WmiLabels.strFrServicePathtoexecutable, TargetPath & Separators.CommandSeparator & FSPushProps.ServiceCommandLine)
        Dim witSrv As New WMIserviceHandle(ServiceItem)
        witSrv.WmiHandleService(MenuStrings.strFrMenuChangePathToExe)
        ReStartServiceForNewPath()
        ChangeMessageIsAdjusted()
    End Sub
    Private Sub ChangeServiceStartMode()
        If IsServiceStartMode() Then Return
        Dim witSrv As New WMIserviceHandle(ServiceItem)
        witSrv.WmiHandleService(FSPushProps.StartMode.Value)
        ChangeMessageIsAdjusted()
    End Sub
    Private Sub ReStartServiceForNewPath()
        ' IsStarted is read from the item's Props, not queried again: a service recorded as
        ' running is restarted, and any other is started, so the new path takes effect.
        If IsStarted Then
            Dim witSrv As New WMIserviceHandle(ServiceItem)
            witSrv.ChangeServiceState(MenuStrings.strFrMenuServiceStateRestart)
        Else
            Dim witSrv As New WMIserviceHandle(ServiceItem)
            witSrv.ChangeServiceState(MenuStrings.strFrMenuServiceStateStart)
        End If
    End Sub
    Private Sub ChangeMessageIsAdjusted()
        TMthreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsAdjusted
    End Sub
    Private ReadOnly Property ServiceItem() As myListViewItem
        Get
            Return TMthreadItem.ServiceItem
        End Get
    End Property
    Private ReadOnly Property TargetPath() As String
        Get
            Return TMthreadItem.Props.SystemTargetPath
        End Get
    End Property
    Public ReadOnly Property OldStartMode() As String
        Get
            Return TMthreadItem.Props.OldStartMode
        End Get
    End Property
    Public ReadOnly Property OldCommandLine() As String
        Get
            Return TMthreadItem.Props.OldServiceCommandLine
        End Get
    End Property
    Public ReadOnly Property IsStarted() As Boolean
        Get
            Return TMthreadItem.Props.IsStarted
        End Get
    End Property
    Private Function ErCheckService() As Boolean
        If ErCheckServiceItem() Then
            Return True
        End If
    End Function
    Private Function ErCheckServiceItem() As Boolean
        If ServiceItem IsNot Nothing Then Exit Function
        TMthreadItem.Message = InterfaceStrings.strFrInterfacestheserviceisnotinstalledshort
        Return True
    End Function
    Private Function IsServicePath() As Boolean
        ' Compares only the command-line part, so a change in TargetPath alone does not rewrite
        ' the path.
        If OldCommandLine <> FSPushProps.ServiceCommandLine Then Return False
        Return True
    End Function
    Private Function IsServiceStartMode() As Boolean
        ' Start modes are compared without regard to case in the current culture; for example,
        ' "Auto" and "auto" count as equal and no change is made.
        If OldStartMode.ToLower(CultureInfo.CurrentCulture) <> FSPushProps.StartMode.Value.ToLower(CultureInfo.CurrentCulture) Then Return False
        Return True
    End Function
End Class
End Namespace

' Removes the remote-control service from one computer. Without a service the item gets the
' not-installed message and nothing else runs. Otherwise a running service is stopped, the service
' is deleted through WMIserviceHandle, the pushed file at PushLocation is deleted with retries,
' and the message is set to removed. An exception at any step skips the removed message and goes
' to ErrControl.
Imports Localization

Namespace AducPlus
Public Class RDPthreadRemove
    Private TMthreadItem As AddRemoteThreadItem
    Private FSPushProps As SFRdpServiceProps
    Private timeOut As Integer
    Public Sub New(sThreadItem As AddRemoteThreadItem,
                   sPushProps As SFRdpServiceProps)
        TMthreadItem = sThreadItem
        FSPushProps = sPushProps
    End Sub
    Public Sub RunThread()
        Try
            If ErCheckService() Then Return
            StopServiceOnRemove()
            DeleteService()
            DeleteServiceExe()
            ChangeMessageIsRemoved()
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        End Try
    End Sub
    Private Sub StopServiceOnRemove()
        ' IsStarted comes from the item's Props, so a service recorded as stopped is deleted
        ' without a stop call.
        If Not IsStarted Then Return
        Dim witSrv As New WMIserviceHandle(ServiceItem)
        witSrv.ChangeServiceState(MenuStrings.strFrMenuServiceStateStop)
    End Sub
    Private Sub DeleteService()
        Dim witSrv As New WMIserviceHandle(ServiceItem)
        witSrv.WmiHandleService(MenuStrings.strFrMenuDeleteService)
    End Sub
    Private Sub DeleteServiceExe()
        ' Each failed delete sleeps DeleteWaitInterval and adds one to the count, so there are at
        ' most DeleteWaitCount sleeps and one attempt more than that. The loop then gives up
        ' without an error, and the message still becomes removed.
        While Not Helpers.FilesHelper.FileDelete(PushLocation) And Not timeOut = ProcessNames.DeleteWaitCount
            System.Threading.Thread.Sleep(ProcessNames.DeleteWaitInterval)
            timeOut += 1
        End While
    End Sub
    Private Sub ChangeMessageIsRemoved()
        TMthreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsRemoved
    End Sub
    Private ReadOnly Property ServiceItem() As myListViewItem
        Get
            Return TMthreadItem.ServiceItem
        End Get
    End Property
    Public ReadOnly Property PushLocation() As String
        Get
            Return TMthreadItem.Props.SystemPushLocation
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
End Class
End Namespace

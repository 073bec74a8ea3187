#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
Public Class RDPcloseTool
#Region "Declarations"
  Private Control As RemoteDesktopControl
#End Region
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl)
    Me.Control = sControl
  End Sub
#End Region
#Region "Subs (EndListening)"
  Public Sub EndListening()
    Try
      Me.ServerReceiver()
      Me.ClientSender()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    Finally
      Dim oFinish As New Finish()
      oFinish.DoFinish()
    End Try
  End Sub
#End Region
#Region "Subs (EndSession)"
  Public Sub EndSession()
    Try
      Me.ServerReceiver()
      Me.ClientSender()
      Me.UndoServiceAdjustments()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    Finally
      Me.WriteOutput()
      Dim oFinish As New Finish()
      oFinish.DoFinish()
      Me.Control.FormSecond.Close()
    End Try
  End Sub
#End Region
#Region "Subs (Close)"
  Public Sub Close()
    Try
      If Me.Control.HasReceivedEndSession = True Then Exit Sub
      Me.Send()
      Me.ServerReceiver()
      Me.ClientSender()
      Me.UndoServiceAdjustments()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    Finally
      Dim oFinish As New Finish()
      oFinish.DoFinish()
    End Try
  End Sub
#End Region
#Region "Function"
  Private Sub WriteOutput()
    Dim oWriteOutput As New WriteOutput()
    oWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacesClientAbortedSession(Me.Control.RemoteComputer))
  End Sub
#End Region
#Region "Subs"
  Private Sub Send()
    If Me.Control.Sender Is Nothing Then Exit Sub
    Me.Control.Sender.SendClose()
    If Me.Control.IsService Then Me.Control.Sender.SendStop()
  End Sub
  Private Sub UndoServiceAdjustments()
    Me.UndoServiceStopInstall()
    Me.UndoServiceStopService()
    Me.UndoServiceEnabledInstall()
    Me.UndoServiceEnabledService()
  End Sub
  Private Sub UndoServiceStopInstall()
    If Me.Control.PushProps.IsInstall = False Then Exit Sub
    If Me.Control.PushProps.IsStop = False Then Exit Sub
    Dim WMIEntity As New WMIservice(Me.Control.Props.ServiceItem)
    With WMIEntity
      .ChangeServiceState(MenuStrings.strFrMenuServiceStateStop)
    End With
  End Sub
  Private Sub UndoServiceStopService()
    If Me.Control.PushProps.IsService = False Then Exit Sub
    If Me.Control.Props.IsStartedService = False Then Exit Sub
    Dim WMIEntity As New WMIservice(Me.Control.Props.ServiceItem)
    With WMIEntity
      .ChangeServiceState(MenuStrings.strFrMenuServiceStateStop)
    End With
  End Sub
  Private Sub UndoServiceEnabledInstall()
    If Me.Control.PushProps.IsInstall = False Then Exit Sub
    If Me.Control.PushProps.IsDisable = False Then Exit Sub
    Dim WMIEntity As New WMIservice(Me.Control.Props.ServiceItem)
    With WMIEntity
      .WmiHandleService(MenuStrings.strFrMenuServiceStartModeDisabled)
    End With
  End Sub
  Private Sub UndoServiceEnabledService()
    If Me.Control.PushProps.IsService = False Then Exit Sub
    If Me.Control.Props.IsEnabledService = False Then Exit Sub
    Dim WMIEntity As New WMIservice(Me.Control.Props.ServiceItem)
    With WMIEntity
      .WmiHandleService(MenuStrings.strFrMenuServiceStartModeDisabled)
    End With
  End Sub
  Private Sub ClientSender()
    If Me.Control.Sender Is Nothing Then Exit Sub
    Me.Control.Sender.Close()
    Me.Control.Sender = Nothing
  End Sub
  Private Sub ServerReceiver()
    If Me.Control.Receiver Is Nothing Then Exit Sub
    Me.Control.Receiver.Close()
    Me.Control.Receiver = Nothing
  End Sub
#End Region

End Class
End Namespace

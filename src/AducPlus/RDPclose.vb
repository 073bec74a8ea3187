#Region "Imports"

Imports Localization
#End Region

Namespace AducPlus
Public Class RDPclose
#Region "Declarations"

  Private Control As RemoteDesktopControl
  Private od_CloseTool As RDPcloseTool
  Private od_CloseIcon As RDPcloseIcon
  Private od_CloseProcess As RDPcloseProcess
  Private od_CloseService As RDPcloseService

#End Region
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl)
    Me.Control = sControl
  End Sub
#End Region
#Region "Subs"
  Public Sub Close()
    Me.IsTool()
    Me.IsService()
    Me.IsIcon()
    Me.IsProcess()
  End Sub
  Private Sub IsTool()
    If Helpers.MustHaveHelper.IsTool = False Then Exit Sub
    Me.CloseTool.Close()
  End Sub
  Private Sub IsService()
    If Helpers.MustHaveHelper.IsService = False Then Exit Sub
    Me.CloseService.Close()
  End Sub
  Private Sub IsIcon()
    If Helpers.MustHaveHelper.IsIcon = False Then Exit Sub
    Me.CloseIcon.Close()
  End Sub
  Private Sub IsProcess()
    If Helpers.MustHaveHelper.IsProcess = False Then Exit Sub
    Me.CloseProcess.Close()
  End Sub
#End Region
#Region "Subs (EndListening)"
  Public Sub EndListening()
    Me.IsTool_()
    Me.IsService_()
    Me.IsIcon_()
    Me.IsProcess_()
  End Sub
  Private Sub IsTool_()
    If Helpers.MustHaveHelper.IsTool = False Then Exit Sub
    Me.CloseTool.EndListening()
  End Sub
  Private Sub IsService_()
    If Helpers.MustHaveHelper.IsService = False Then Exit Sub
    Me.CloseService.EndListening()
  End Sub
  Private Sub IsIcon_()
    If Helpers.MustHaveHelper.IsIcon = False Then Exit Sub
    Me.CloseIcon.EndListening()
  End Sub
  Private Sub IsProcess_()
    If Helpers.MustHaveHelper.IsProcess = False Then Exit Sub
    Me.CloseProcess.EndListening()
  End Sub
#End Region
#Region "Subs (EndSession)"
  Public Sub EndSession()
    Me.Control.HasReceivedEndSession = True
    Me.EndSessionTool()
    Me.EndSessionService()
    Me.EndSessionIcon()
    Me.EndSessionProcess()
  End Sub
  Private Sub EndSessionTool()
    If Helpers.MustHaveHelper.IsTool = False Then Exit Sub
    Me.CloseTool.EndSession()
  End Sub
  Private Sub EndSessionService()
    If Helpers.MustHaveHelper.IsService = False Then Exit Sub
    Me.CloseService.EndSession()
  End Sub
  Private Sub EndSessionIcon()
    If Helpers.MustHaveHelper.IsIcon = False Then Exit Sub
    Me.CloseIcon.EndSession()
  End Sub
  Private Sub EndSessionProcess()
    If Helpers.MustHaveHelper.IsProcess = False Then Exit Sub
    Me.CloseProcess.EndSession()
  End Sub
#End Region
#Region "Subs (EndSender)"
  Public Sub EndSender()
    Me.EndSenderService()
  End Sub
  Private Sub EndSenderService()
    If Helpers.MustHaveHelper.IsService = False Then Exit Sub
    Me.CloseService.EndSender()
  End Sub
#End Region
#Region "Properties"
  Private ReadOnly Property CloseTool() As RDPcloseTool
    Get
      If Me.od_CloseTool Is Nothing Then
        Me.od_CloseTool = New RDPcloseTool(Me.Control)
      End If
      Return Me.od_CloseTool
    End Get
  End Property
  Private ReadOnly Property CloseIcon() As RDPcloseIcon
    Get
      If Me.od_CloseIcon Is Nothing Then
        Me.od_CloseIcon = New RDPcloseIcon(Me.Control)
      End If
      Return Me.od_CloseIcon
    End Get
  End Property
  Private ReadOnly Property CloseProcess() As RDPcloseProcess
    Get
      If Me.od_CloseProcess Is Nothing Then
        Me.od_CloseProcess = New RDPcloseProcess(Me.Control)
      End If
      Return Me.od_CloseProcess
    End Get
  End Property
  Private ReadOnly Property CloseService() As RDPcloseService
    Get
      If Me.od_CloseService Is Nothing Then
        Me.od_CloseService = New RDPcloseService(Me.Control)
      End If
      Return Me.od_CloseService
    End Get
  End Property
#End Region

End Class
End Namespace

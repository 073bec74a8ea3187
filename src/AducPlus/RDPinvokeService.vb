#Region "Imports"

Imports System
Imports System.Net.Sockets
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' Handles one message that came in on the service. A connect request starts this program as a
''' process in the session of the user at the console; that process calls the viewer back on the
''' same ports. A stop ends the session and the service goes on listening.
''' </summary>
Public Class RDPinvokeService
  Inherits RDPinvokeRemote
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl, ByVal sClient As TcpClient)
    MyBase.New(sControl, sClient)
  End Sub
#End Region
#Region "Subs"
  Public Overrides Sub Invoke()
    If Me.Received.IsString AndAlso Me.Data.IsServiceConnect Then
      Me.StartProcess()
    ElseIf Me.Received.IsString AndAlso Me.Data.IsServiceStop Then
      Me.Control.EndSender()
    ElseIf Me.Received.IsType AndAlso Me.Data.IsClose Then
      Me.Control.EndSender()
    Else
      MyBase.Invoke()
    End If
  End Sub
  ''' <summary>
  ''' The process gets three items: the viewer's address, the ports and the notify setting of
  ''' this service.
  ''' </summary>
  Private Sub StartProcess()
    Dim strItemSeparator As String = Separators.CmdSeperator & Separators.Separator028 & Separators.CmdSeperator
    Dim strCommandLine As String = Helpers.MustHaveHelper.RCPenc.Encrypt( _
      ProcessNames.sServer & Me.ClientAddress & strItemSeparator & _
      ProcessNames.sPort & Me.Control.Port1.PortNumber & Separators.ListSeperator & Me.Control.Port2.PortNumber & Separators.ListSeperator & Me.Control.Port3.PortNumber & strItemSeparator & _
      ProcessNames.sNotify & Helpers.MustHaveHelper.CommandItems.IsNotify.ToString)
    Me.Control.RemoteComputer = Me.ClientAddress
    Me.Control.IsSessionStarted = True
    Dim oProcess As New ApiProcess(Helpers.MustHaveHelper.ExecutablePath)
    oProcess.CreateProcessAsUser(Separators.Separator028 & Helpers.MustHaveHelper.ExecutablePath & Separators.Separator028 & Separators.CmdSeperator & strCommandLine)
  End Sub
#End Region

End Class
End Namespace

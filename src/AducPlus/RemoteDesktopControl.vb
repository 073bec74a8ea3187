#Region "Imports"

Imports System
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' The remote-control engine on both sides. The viewer (FormSecond) listens on its three ports and,
''' for a service, asks the service to start the program in the user's session; the computer taken
''' over (Form1) listens on the ports of its command line and, as icon or process, calls the viewer.
''' Each side sends its public key; keys typed in the viewer are encrypted with the other side's
''' key.
''' </summary>
Public Class RemoteDesktopControl
  Inherits RDP
#Region "Declarations"
  Public Props As SFRemoteDesktopStartProps
  Public PushProps As SFRdpServiceProps
  Public Receiver As Receiver
  Public GeneratedEncryptor As Asymmetric
  Public ReceivedEncryptor As Asymmetric
  Public HasReceivedEndSession As Boolean
  Public IsSessionStarted As Boolean
  Public IsService As Boolean
  Public IsIcon As Boolean
  Public LocalComputer As String
  Public RemoteComputer As String
  Public Port1 As AddPort
  Public Port2 As AddPort
  Public Port3 As AddPort
  Public PortArray As ArrayList
  Private od_Listeners As Listeners
  Private od_Close As RDPclose
  Private od_InvokeFile As RDPInvokeFile
#End Region
#Region "Objects"
  ''' <summary>
  ''' The viewer. Computer, ports and mode come from the start form that opened it.
  ''' </summary>
  Public Sub New(ByVal sForm As FormSecond)
    Me.FormSecond = sForm
    Me.Props = sForm.AskingForm.FormRemoteDesktopStart.Props
    Me.PushProps = sForm.AskingForm.FormRemoteDesktopStart.PushProps
    Me.RemoteComputer = Me.Props.ComputerItem.Text
    Me.LocalComputer = Helpers.AppHelper.AppComputer.Computer
    Me.Port1 = Me.PushProps.Port1
    Me.Port2 = Me.PushProps.Port2
    Me.Port3 = Me.PushProps.Port3
    Me.PortArray = Me.PushProps.PortArray
    Me.IsService = Me.PushProps.IsService Or Me.PushProps.IsInstall
    Me.IsIcon = Me.PushProps.IsIcon
  End Sub
  ''' <summary>
  ''' The computer taken over. Ports and the viewer's computer come from the command line.
  ''' </summary>
  Public Sub New(ByVal sForm As Form1)
    Me.Form = sForm
    Me.PortArray = Helpers.MustHaveHelper.CommandItems.PortArray
    Me.Port1 = CType(Me.PortArray(0), AddPort)
    Me.Port2 = CType(Me.PortArray(1), AddPort)
    Me.Port3 = CType(Me.PortArray(2), AddPort)
    Me.LocalComputer = Environment.MachineName
    Me.IsService = Helpers.MustHaveHelper.IsService
    Me.IsIcon = Helpers.MustHaveHelper.IsIcon
    If Not Me.IsService Then Me.RemoteComputer = Helpers.MustHaveHelper.CommandItems.Server
  End Sub
#End Region
#Region "Subs"
  Public Overrides Sub Start()
    Me.GeneratedEncryptor = New Asymmetric()
    Me.Receiver = New Receiver(Me)
    Me.Receiver.Start()
    If Helpers.MustHaveHelper.IsTool Then
      If Me.IsService Then Me.ConnectService()
    ElseIf Not Me.IsService Then
      Me.OpenSession(Me.RemoteComputer)
    End If
  End Sub
  ''' <summary>
  ''' Asks the service on the remote computer to start the program that calls this computer back.
  ''' </summary>
  Private Sub ConnectService()
    Me.Sender = New Sender(Me, Me.RemoteComputer)
    Dim oSend As New SendDataOverTCP(Me.Sender)
    oSend.Send(New SendData(Me.LocalComputer, True, False, False, False))
    Me.Sender.Start()
  End Sub
  ''' <summary>
  ''' Connects to the other side and sends this side's public key, which opens the session.
  ''' </summary>
  Public Sub OpenSession(ByVal strAddress As String)
    Me.RemoteComputer = strAddress
    Me.HasReceivedEndSession = False
    Me.IsSessionStarted = True
    If Me.Sender IsNot Nothing Then Me.Sender.Close()
    Me.Sender = New Sender(Me, strAddress)
    Me.SendPublicKey()
  End Sub
  Public Sub SendPublicKey()
    Dim oSend As New SendDataOverTCP(Me.Sender)
    oSend.Send(New SendData(False, False, True, False))
  End Sub
  ''' <summary>
  ''' Takes the other side's public key. The viewer answers with its own key and starts sending
  ''' its input; the computer taken over starts sending its screen.
  ''' </summary>
  Public Sub ReceivePublicKey(ByVal sPublicKey As Byte(), ByVal strAddress As String)
    Me.ReceivedEncryptor = New Asymmetric(sPublicKey)
    If Helpers.MustHaveHelper.IsTool Then
      If Me.Sender Is Nothing Then Me.Sender = New Sender(Me, strAddress)
      Me.SendPublicKey()
    End If
    Me.Sender.Start()
  End Sub
  Public Overrides Sub Close()
    Me.CloseControl.Close()
  End Sub
  Public Sub EndSession()
    Me.CloseControl.EndSession()
  End Sub
  Public Sub EndSender()
    Me.CloseControl.EndSender()
  End Sub
  ''' <summary>
  ''' A listener that took a connection stops the listeners of the same port on the other
  ''' addresses of this computer.
  ''' </summary>
  Public Sub StopOtherListeners(ByVal sListener As AddListener)
    For Each oListener As AddListener In Me.ArrListeners
      If oListener Is sListener Then Continue For
      If oListener.IntPortNumber <> sListener.IntPortNumber Then Continue For
      oListener.StopListening()
    Next
  End Sub
#End Region
#Region "Properties"
  Public ReadOnly Property ArrListeners() As ArrayList
    Get
      If Me.od_Listeners Is Nothing Then Me.od_Listeners = New Listeners(Me)
      Return Me.od_Listeners.ArrListeners
    End Get
  End Property
  ''' <summary>
  ''' Writes the file parts the other side sends; it keeps the files that are not complete yet.
  ''' </summary>
  Public ReadOnly Property InvokeFile() As RDPInvokeFile
    Get
      If Me.od_InvokeFile Is Nothing Then Me.od_InvokeFile = New RDPInvokeFile(Me.Sender)
      Return Me.od_InvokeFile
    End Get
  End Property
  Private ReadOnly Property CloseControl() As RDPclose
    Get
      If Me.od_Close Is Nothing Then Me.od_Close = New RDPclose(Me)
      Return Me.od_Close
    End Get
  End Property
#End Region

End Class
End Namespace

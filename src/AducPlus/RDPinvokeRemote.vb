#Region "Imports"

Imports System
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
#End Region

Namespace AducPlus
''' <summary>
''' Handles one message that came in on the computer taken over (icon or process): the viewer's
''' public key starts the screen, its clicks, wheel turns, moves and keys are played here, and a
''' close ends the session.
''' </summary>
Public Class RDPinvokeRemote
#Region "Declarations"
  Protected Control As RemoteDesktopControl
  Protected Client As TcpClient
  Private od_Received As BytesReceived
  Private od_Data As SendData
  Protected ClientAddress As String
  Private Const MOUSEEVENTF_LEFTDOWN As Integer = &H2
  Private Const MOUSEEVENTF_LEFTUP As Integer = &H4
  Private Const MOUSEEVENTF_RIGHTDOWN As Integer = &H8
  Private Const MOUSEEVENTF_RIGHTUP As Integer = &H10
  Private Const MOUSEEVENTF_WHEEL As Integer = &H800
  Private Const WHEEL_DELTA As Integer = 120
#End Region
#Region "API"
  <DllImport("user32.dll")> _
  Private Shared Sub mouse_event(ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal dwData As Integer, ByVal dwExtraInfo As IntPtr)
  End Sub
#End Region
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl, ByVal sClient As TcpClient)
    Me.Control = sControl
    Me.Client = sClient
    ' Taken before reading, since the stream closes the socket when the message is read.
    Me.ClientAddress = CType(sClient.Client.RemoteEndPoint, IPEndPoint).Address.ToString
  End Sub
#End Region
#Region "Subs"
  Public Overridable Sub Invoke()
    If Me.Received.IsPublicKey Then
      Me.Control.ReceivePublicKey(Me.Data.ByteArray, Me.ClientAddress)
    ElseIf Me.Received.IsMouseMove Then
      Cursor.Position = New Point(Me.Received.PointerX, Me.Received.PointerY)
    ElseIf Me.Received.IsMouse Then
      Me.PlayMouse(Me.Data)
    ElseIf Me.Received.IsKey Then
      Me.PlayKey(Me.Data.KeyData)
    ElseIf Me.Received.IsType Then
      If Me.Data.IsClose Then Me.Control.EndSession()
    End If
  End Sub
  Private Sub PlayMouse(ByVal sData As SendData)
    Cursor.Position = New Point(sData.PointerX, sData.PointerY)
    If sData.IsMouseDownLeft Then mouse_event(MOUSEEVENTF_LEFTDOWN, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseUpLeft Then mouse_event(MOUSEEVENTF_LEFTUP, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseDownRight Then mouse_event(MOUSEEVENTF_RIGHTDOWN, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseUpRight Then mouse_event(MOUSEEVENTF_RIGHTUP, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseScrollUp Then mouse_event(MOUSEEVENTF_WHEEL, 0, 0, WHEEL_DELTA, IntPtr.Zero)
    If sData.IsMouseScrollDown Then mouse_event(MOUSEEVENTF_WHEEL, 0, 0, -WHEEL_DELTA, IntPtr.Zero)
  End Sub
  ''' <summary>
  ''' The key comes encrypted with this side's public key. Held modifiers go in front of it in the
  ''' notation of SendKeys.
  ''' </summary>
  Private Sub PlayKey(ByVal sKeyData As AddKeyData)
    Dim strKey As String = Me.Control.GeneratedEncryptor.DecryptToString(sKeyData.ByteArray)
    If sKeyData.ControlIsDown Then strKey = "^" & strKey
    If sKeyData.ShiftIsDown Then strKey = "+" & strKey
    If sKeyData.AltIsDown Then strKey = "%" & strKey
    SendKeys.SendWait(strKey)
  End Sub
#End Region
#Region "Properties"
  Protected ReadOnly Property Received() As BytesReceived
    Get
      If Me.od_Received Is Nothing Then Me.od_Received = New BytesReceived(Me.Client.GetStream())
      Return Me.od_Received
    End Get
  End Property
  ''' <summary>
  ''' The SendData that the other side serialized in front of the header.
  ''' </summary>
  Protected ReadOnly Property Data() As SendData
    Get
      If Me.od_Data Is Nothing Then
        Using oStream As New MemoryStream(Me.Received.AddedBytes)
          Me.od_Data = CType(New BinaryFormatter().Deserialize(oStream), SendData)
        End Using
      End If
      Return Me.od_Data
    End Get
  End Property
#End Region

End Class
End Namespace

#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Net.Sockets
Imports System.Windows.Forms
#End Region

Namespace AducPlus
''' <summary>
''' Handles one message that came in on the viewer: the other side's public key, its screen and
''' pointer, file parts for the open download dialogs, its messages and the end of the session.
''' </summary>
Public Class RDPinvokeTool
  Inherits RDPinvokeRemote
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl, ByVal sClient As TcpClient)
    MyBase.New(sControl, sClient)
  End Sub
#End Region
#Region "Subs"
  Public Overrides Sub Invoke()
    If Me.Received.IsPublicKey Then
      Me.Control.ReceivePublicKey(Me.Data.ByteArray, Me.ClientAddress)
    ElseIf Me.Received.IsImage Then
      Me.Control.FormSecond.BeginInvoke(New DelShowImage(AddressOf Me.ShowImage), Me.Data.Image)
    ElseIf Me.Received.IsMouseMove Then
      Me.DrawDesktop.Pointer = New Point(Me.Received.PointerX, Me.Received.PointerY)
      Me.DrawDesktop.IsMouse = True
      Me.Repaint()
    ElseIf Me.Received.IsFileSystem Then
      If Me.Data.IsSendPart Then Me.AddPart(Me.Data.SendPart)
    ElseIf Me.Received.IsString Then
      If Me.Data.IsError Then
        Dim oWriteOutput As New WriteOutput()
        oWriteOutput.WriteToOutputBox(Me.Data.InputString)
      End If
    ElseIf Me.Received.IsType Then
      If Me.Data.IsClose Then Me.Control.EndSession()
    End If
  End Sub
  ''' <summary>
  ''' Each open download dialog checks whether the part is its own.
  ''' </summary>
  Private Sub AddPart(ByVal sSendPart As AddSendPart)
    For Each oConfirm As FormRemoteDesktopConfirmDownload In Me.Control.ArrConfirmDownloads.ToArray()
      oConfirm.AddPart(sSendPart)
    Next
  End Sub
  Private Delegate Sub DelShowImage(ByVal sImage As Image)
  ''' <summary>
  ''' Runs on the form's thread, so the image is not swapped while it is painted.
  ''' </summary>
  Private Sub ShowImage(ByVal sImage As Image)
    Me.DrawDesktop.Image = sImage
    Me.DrawDesktop.Invalidate()
  End Sub
  Private Sub Repaint()
    Me.Control.FormSecond.BeginInvoke(New MethodInvoker(AddressOf Me.DrawDesktop.Invalidate))
  End Sub
#End Region
#Region "Properties"
  Private ReadOnly Property DrawDesktop() As myDrawDesktop
    Get
      Return Me.Control.FormSecond.myDrawDesktop1
    End Get
  End Property
#End Region

End Class
End Namespace

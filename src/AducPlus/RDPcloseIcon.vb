#Region "Imports"

Imports System
#End Region

Namespace AducPlus
Public Class RDPcloseIcon
#Region "Declarations (Private)"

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
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    Finally
      Me.Control.Form.Close()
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
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
#End Region
#Region "Subs"

  Private Sub Send()
    If Me.Control.Sender Is Nothing Then Exit Sub
    Me.Control.Sender.SendClose()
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

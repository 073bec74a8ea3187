#Region "Imports"

Imports System
Imports System.Windows.Forms
#End Region

Namespace AducPlus
''' <summary>
''' Adds a line to the message list of the remote-desktop start form. Lines from other threads are
''' handed to the form's thread.
''' </summary>
Public Class RDPstartMessage
#Region "Declarations"
  Private Form As FormSecond
#End Region
#Region "Objects"
  Public Sub New(ByVal sForm As FormSecond)
    Me.Form = sForm
  End Sub
#End Region
#Region "Subs"
  Private Delegate Sub DelAddMessage(ByVal strMessage As String)
  Public Sub AddMessage(ByVal strMessage As String)
    If Me.Form.InvokeRequired Then
      Me.Form.Invoke(New DelAddMessage(AddressOf Me.AddMessage), strMessage)
      Exit Sub
    End If
    Me.Form.myListBox1.Items.Add(strMessage)
  End Sub
#End Region

End Class
End Namespace

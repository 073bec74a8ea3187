Option Strict On
Option Explicit On

Namespace AducPlus
''' <summary>
''' Gestisce la scrittura dei messaggi...
''' </summary>
Public Class Form1Messaging
    ''' <summary>
    ''' Messages always go to the default instance My.Forms.Form1, whichever Form1 object the caller
    ''' is working with.
    ''' </summary>
    Private mainForm As Form1
    ''' <summary>
    ''' Load the form...
    ''' </summary>
    Sub New()
        mainForm = My.Forms.Form1
    End Sub
    ''' <summary>
    ''' Aggiunge un messaggio al text box - Adds a message to the text box unless it is empty.
    ''' </summary>
    ''' <param name="strMessage">The message to add.</param>
    Public Sub AddMessage(ByVal strMessage As String)
        ' In Visual Basic, Nothing compares equal to String.Empty, so null messages are skipped
        ' here as well.
        If IsEmptyMessage(strMessage) Then Exit Sub
        WriteText(strMessage)
    End Sub
    ''' <summary>
    ''' Inserisce il testo nel text box letto
    ''' </summary>
    ''' <param name="strText">The text read for the text box.</param>
    Private Sub WriteText(ByVal strText As String)
        ' Refresh repaints at once, so each line shows even while the UI thread is still busy with
        ' startup.
        mainForm.RichTextBox1.AppendText(strText & Environment.NewLine)
        mainForm.RichTextBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Controlla che il messaggio sia vuoto - Checks whether the message is empty.
    ''' </summary>
    ''' <param name="strMessage">The message to check.</param>
    ''' <returns>True if the message is empty.</returns>
    Private Function IsEmptyMessage(ByVal strMessage As String) As Boolean
        ' Falls through to the default False for any non-empty text.
        If strMessage = String.Empty Then Return True
    End Function
End Class
End Namespace

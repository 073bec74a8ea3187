' Lets the user pick a text file and passes its path to the send-desktop-message form's LoadFile,
' which fills the message text box. Cancelling the dialog does nothing, and exceptions from either
' step are shown through ErrControl.
Imports AducPlus

Namespace AducPlus
Public Class OpenTXTtoTextbox

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile

    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "From TXT To Texbox"
    Public Sub OpenFile()
        Me._openFile()
    End Sub

    Private Sub _openFile()

        Try
            If Me._sharedFile.TxtOpenDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                Exit Sub
            End If

            If Me._sharedFile.TxtOpenDialog.FileName Is String.Empty Then Exit Sub
            Me._openTxtFile()

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub

    Private Sub _openTxtFile()

        ' Any other form type drops the chosen file, so the dialog can be confirmed with no
        ' visible effect.
        If Not Me._secondForm.FormType.TypeIsThreadedAndSendDesktopMessage Then Exit Sub
        'Open the text file in the message textbox:
        Me._secondForm.FormSendDesktopMessage.LoadFile(Me._sharedFile.TxtOpenDialog.FileName)
    End Sub
#End Region
End Class
End Namespace

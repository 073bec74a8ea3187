' Saves the text of the form's myRichTextBox1 to the file picked in the save dialog, posts a
' completion message, and runs DoFinish after every attempt.
Namespace AducPlus
Public Class SaveRichTextboxToTXT
    Private parentForm As FormSecond
    Private fileHelper As SharedFile
    Public Sub New(ByVal sForm As FormSecond)
        parentForm = sForm
        fileHelper = New SharedFile(parentForm)
    End Sub
    Public Sub ToFile()
        ShowDialogAndSave()
    End Sub
    Private Sub ShowDialogAndSave()
        Try
            If fileHelper.TxtSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            If fileHelper.TxtSaveDialog.FileName Is String.Empty Then
                Exit Sub
            End If
            WriteRichText()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    Private Sub WriteRichText()
        Try
            ' The False argument overwrites any existing file with the box's full text; a failure
            ' goes to OutPutMessage and the completion message is skipped.
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, parentForm.myRichTextBox1.Text, False)
            Dim messagingOnCREATEtxt As New Messaging(fileHelper.TxtSaveDialog.FileName, Localization.StringTableOne.Text18)
            messagingOnCREATEtxt.DoAddMessage()
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Sub
End Class
End Namespace

' Saves the text lines of one or two output boxes to a text file chosen in the save dialog.
' SaveOutput empties the file, then SaveToolOutput and SaveOutputBox2 each check the form's
' FormType. When the check matches, each appends one line per box item and posts a completion
' message. When neither check matches, the file is left empty and no message appears.
Namespace AducPlus
Public Class SaveOutputboxToTXT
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
            SaveOutput()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    Private Sub SaveOutput()
        Try
            ' A form that is both a tool and an output-box type appends both boxes to the same
            ' file, which is emptied first, and gets two completion messages. A throw in the first
            ' step skips the second.
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, String.Empty, False)
            SaveToolOutput()
            SaveOutputBox2()
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Only tool forms write the shared Form1.cOutputBox rather than a box on this form. An
    ''' exception here is not caught locally and ends SaveOutput through its Catch.
    ''' </summary>
    Private Sub SaveToolOutput()
        If Not parentForm.FormType.IsTool Then
            Exit Sub
        End If
        ConvertLviewstoTEXT(Form1.cOutputBox)
        Dim messagingOnCREATEtxt As New Messaging(fileHelper.TxtSaveDialog.FileName, Localization.StringTableOne.Text18)
        messagingOnCREATEtxt.DoAddMessage()
    End Sub
    Private Sub SaveOutputBox2()
        ' Either flag is enough to write the second box, myOutputBox2 on this form.
        If Not (parentForm.FormType.TypeIsOutputboxAndCopy Or parentForm.FormType.TypeIsOutputBoxAndTestRun) Then
            Exit Sub
        End If
        ConvertLviewstoTEXT(parentForm.myOutputBox2)
        Dim messagingOnCREATEtxt As New Messaging(fileHelper.TxtSaveDialog.FileName, Localization.StringTableOne.Text18)
        messagingOnCREATEtxt.DoAddMessage()
    End Sub
    ''' <summary>
    ''' Each item's ToString becomes one line; a box with no items adds nothing, and the caller
    ''' still posts its message.
    ''' </summary>
    Private Sub ConvertLviewstoTEXT(ByVal outputBox As myOutPutBox)
        Dim strCurrentItemTxtCREATEtxt As Object
        For Each strCurrentItemTxtCREATEtxt In outputBox.Items
            WriteToTxTFile(strCurrentItemTxtCREATEtxt.ToString)
        Next
    End Sub
    Private Sub WriteToTxTFile(ByVal str As String)
        ' Each line is a separate append call, so lines written before a failure stay in the file.
        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, str & Localization.StringTable.LineBreak(), True)
    End Sub
End Class
End Namespace

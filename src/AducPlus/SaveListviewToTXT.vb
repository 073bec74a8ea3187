' Exports the form's first list view to a delimited text file chosen through a save dialog. ToFile
' opens the dialog; on OK, ShowDialogAndSave calls WriteListview, which calls ConvertLviewToTEXT
' to write the header and rows. Only when the conversion returns True does WriteListview post a
' completion message through Messaging. Every value is appended with its own WriteAllText call, so
' the file is opened once per field. Failures outside the conversion go to ErrControl, while
' conversion errors go to SharedFile.OutPutMessage.
Namespace AducPlus
Public Class SaveListviewToTXT
    Private parentForm As FormSecond
    Private fileHelper As SharedFile
    Public Sub New(ByVal sForm As FormSecond)
        parentForm = sForm
        ' SharedFile is built from the same form and supplies the save dialog whose FileName every
        ' write below uses.
        fileHelper = New SharedFile(parentForm)
    End Sub
    Public Sub ToFile()
        ShowDialogAndSave()
    End Sub
    ''' <summary>
    ''' Exit Sub inside the Try still runs the Finally block, so DoFinish is called after a
    ''' cancelled dialog, an early exit, a failure or a successful save alike.
    ''' </summary>
    Private Sub ShowDialogAndSave()
        Try
            If fileHelper.TxtSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            If fileHelper.TxtSaveDialog.FileName Is String.Empty Then
                Exit Sub
            End If
            WriteListview()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    Private Sub WriteListview()
        Try
            ' ConvertLviewToTEXT returns False only after it has reported its own exception, so
            ' the completion message is skipped and no second error is shown.
            If Not ConvertLviewToTEXT() Then Exit Sub
            Dim messagingOnCREATEtxt As New Messaging(fileHelper.TxtSaveDialog.FileName, Localization.StringTableOne.Text18)
            messagingOnCREATEtxt.DoAddMessage()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    Private Function ConvertLviewToTEXT() As Boolean
        Try
            If parentForm.myListView1 Is Nothing Then Return True
            ' The chosen file is emptied first; every later write appends to it.
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, String.Empty, False)
            ' The header joins column texts with SettingSaveDelimiter and puts none after the last
            ' column; for columns Name, Type, Path the line reads Name, delimiter, Type,
            ' delimiter, Path.
            For Each strToColumnTxtCREATEtxt As System.Windows.Forms.ColumnHeader In parentForm.myListView1.Columns
                If Not strToColumnTxtCREATEtxt.Index = parentForm.myListView1.Columns.Count - 1 Then
                    My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, strToColumnTxtCREATEtxt.Text & Localization.Helpers.Delimiters.SettingSaveDelimiter, True)
                Else
                    My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, strToColumnTxtCREATEtxt.Text, True)
                End If
            Next
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            ' Each row writes one field per column: item Text for column 0, then a delimiter and
            ' value for columns 1 to Count - 2, then the last column. For 3 columns the inner loop
            ' runs for index 1 only and the If handles index 2; with 1 column the loop runs 1 To
            ' -1, zero times, and the If is skipped, so the row is just the item text.
            For Each mlvCurrentItemTxtCREATEtxt As myListViewItem In parentForm.myListView1.Items
                My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, mlvCurrentItemTxtCREATEtxt.Text, True)
                For intColumnTxtCREATEtxt As Integer = 1 To parentForm.myListView1.Columns.Count - 2
                    Try
                        Dim sCurrentSubItemTxtCREATEtxt As mySubItem = mlvCurrentItemTxtCREATEtxt.SubItems(intColumnTxtCREATEtxt)
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & sCurrentSubItemTxtCREATEtxt.Text, True)
                    Catch ex As Exception
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & String.Empty, True)
                    End Try
                Next
                If parentForm.myListView1.Columns.Count > 1 Then
                    Try
                        Dim sCurrentSubItemTxtCREATEtxt As mySubItem = mlvCurrentItemTxtCREATEtxt.SubItems(parentForm.myListView1.Columns.Count - 1)
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & sCurrentSubItemTxtCREATEtxt.Text, True)
                    Catch ex As Exception
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & String.Empty, True)
                    End Try
                End If
                My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            Next
            ' After the last row's own line break, these two add two empty lines at the end of the
            ' table.
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            Return True
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Function
End Class
End Namespace

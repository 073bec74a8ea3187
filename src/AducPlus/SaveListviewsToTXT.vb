' Writes the form's three list views one after another into a single delimited text file chosen
' through the save dialog, in the order myListView1, myListView2, myListView3. WriteListviews
' empties the file, then calls ConvertLviewstoTEXT once per list view. Each call appends its own
' header line, rows and two empty lines, which separate the sections. Because every value is
' appended straight to disk, sections written before a failure remain in the file. The completion
' message appears only when all three calls return True, and DoFinish runs in every case.
Namespace AducPlus
Public Class SaveListviewsToTXT
    Private parentForm As FormSecond
    Private fileHelper As SharedFile
    Public Sub New(ByVal sForm As FormSecond)
        parentForm = sForm
        fileHelper = New SharedFile(parentForm)
    End Sub
    Public Sub ToFile()
        ShowDialogAndSave()
    End Sub
    ''' <summary>
    ''' The Finally block calls DoFinish even when the dialog is cancelled or an Exit Sub leaves the
    ''' Try early.
    ''' </summary>
    Private Sub ShowDialogAndSave()
        Try
            If fileHelper.TxtSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            If fileHelper.TxtSaveDialog.FileName Is String.Empty Then
                Exit Sub
            End If
            WriteListviews()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    Private Sub WriteListviews()
        Try
            ' A False result stops the remaining list views and the completion message. A missing
            ' list view returns True and is just skipped. The chosen file is emptied first.
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, String.Empty, False)
            If Not ConvertLviewstoTEXT(parentForm.myListView1) Then Exit Sub
            If Not ConvertLviewstoTEXT(parentForm.myListView2) Then Exit Sub
            If Not ConvertLviewstoTEXT(parentForm.myListView3) Then Exit Sub
            Dim messagingOnCREATEtxt As New Messaging(fileHelper.TxtSaveDialog.FileName, Localization.StringTableOne.Text18)
            messagingOnCREATEtxt.DoAddMessage()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True when the list view is Nothing or its section was written, and False after an
    ''' exception has been passed to OutPutMessage. The header joins column texts with
    ''' SettingSaveDelimiter, and each row gives one field per column.
    ''' </summary>
    Private Function ConvertLviewstoTEXT(ByVal sListView As myListView) As Boolean
        Try
            If sListView Is Nothing Then Return True
            For Each strToColumnTxtCREATEtxt As System.Windows.Forms.ColumnHeader In sListView.Columns
                ' Index is compared with Count - 1 so only the last header gets no trailing
                ' delimiter; for columns A, B the line is A, delimiter, B.
                If Not strToColumnTxtCREATEtxt.Index = sListView.Columns.Count - 1 Then
                    My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, strToColumnTxtCREATEtxt.Text & Localization.Helpers.Delimiters.SettingSaveDelimiter, True)
                Else
                    My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, strToColumnTxtCREATEtxt.Text, True)
                End If
            Next
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            For Each mlvCurrentItemTxtCREATEtxt As myListViewItem In sListView.Items
                My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, mlvCurrentItemTxtCREATEtxt.Text, True)
                ' Columns 1 to Count - 2 are the middle columns; for 4 columns the loop reads
                ' sub-items 1 and 2 and the If below reads sub-item 3. With 1 column the range is
                ' 1 To -1 and runs zero times.
                For intColumnTxtCREATEtxt As Integer = 1 To sListView.Columns.Count - 2
                    Try
                        Dim sCurrentSubItemTxtCREATEtxt As mySubItem = mlvCurrentItemTxtCREATEtxt.SubItems(intColumnTxtCREATEtxt)
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & sCurrentSubItemTxtCREATEtxt.Text, True)
                    Catch ex As Exception
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & String.Empty, True)
                    End Try
                Next
                ' With a single column there is no last sub-item to add beyond the item text, so
                ' the row ends here.
                If sListView.Columns.Count > 1 Then
                    Try
                        Dim sCurrentSubItemTxtCREATEtxt As mySubItem = mlvCurrentItemTxtCREATEtxt.SubItems(sListView.Columns.Count - 1)
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & sCurrentSubItemTxtCREATEtxt.Text, True)
                    Catch ex As Exception
                        My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.Helpers.Delimiters.SettingSaveDelimiter & String.Empty, True)
                    End Try
                End If
                My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            Next
            ' These two line breaks leave two empty lines between this section and the next list
            ' view's header.
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            My.Computer.FileSystem.WriteAllText(fileHelper.TxtSaveDialog.FileName, Localization.StringTable.LineBreak(), True)
            Return True
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Function
End Class
End Namespace

' Exports the form's three list views into one separator-delimited file picked in the XLS save
' dialog. StayInOnConvertLviewsToExcel appends each list view's header and rows to the shared
' excelText field, in the order myListView1, myListView2, myListView3. Only after all three
' succeed does DoOnConvertLviewsToExcel write the buffer and post the completion message, so a
' failure in any list view writes nothing at all. The buffer is never cleared, so reusing one
' instance repeats earlier content.
Imports System.IO
Imports System.Text
Namespace AducPlus
Public Class SaveListviewsToXLS
    Private parentForm As FormSecond
    Private fileHelper As SharedFile
    Private excelText As New StringBuilder
    Public Sub New(ByVal sForm As FormSecond)
        parentForm = sForm
        fileHelper = New SharedFile(parentForm)
    End Sub
    Public Sub ToFile()
        ShowDialogAndSave()
    End Sub
    Private Sub ShowDialogAndSave()
        Try
            If fileHelper.XlsSaveDialog.ShowDialog <> DialogResult.OK Then
                Exit Sub
            End If
            If fileHelper.XlsSaveDialog.FileName Is String.Empty Then
                Exit Sub
            End If
            ConvertLviewsToExcel()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    Public Sub ConvertLviewsToExcel()
        Try
            Dim excelFileSBConvertLviewsToExcel As New StringBuilder
            ' A False result, which follows an ErrControl report, stops the remaining list views
            ' and the file write; a list view that is Nothing returns True and adds no text.
            If Not StayInOnConvertLviewsToExcel(parentForm.myListView1) Then Exit Sub
            If Not StayInOnConvertLviewsToExcel(parentForm.myListView2) Then Exit Sub
            If Not StayInOnConvertLviewsToExcel(parentForm.myListView3) Then Exit Sub
            DoOnConvertLviewsToExcel()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    Public Function StayInOnConvertLviewsToExcel(ByVal sListView As myListView) As Boolean
        Try
            If sListView Is Nothing Then Return True
            ' Each header cell, including the last, ends with CellSeparator, and the line ends
            ' with LineBreak.
            For Each strToColumnXlsCREATEtxt As System.Windows.Forms.ColumnHeader In sListView.Columns
                Me.excelText.Append(strToColumnXlsCREATEtxt.Text)
                Me.excelText.Append(Localization.StringTable.CellSeparator())
            Next
            Me.excelText.Append(Localization.StringTable.LineBreak())
            For Each mlvCurrentItemXlsCREATEtxt As myListViewItem In sListView.Items
                ' Cells follow the item's SubItems.Count, not the column count, so rows can be
                ' shorter or longer than the header.
                For intColumnXlsCREATEtxt As Integer = 0 To mlvCurrentItemXlsCREATEtxt.SubItems.Count - 1
                    Me.excelText.Append(mlvCurrentItemXlsCREATEtxt.SubItems(intColumnXlsCREATEtxt).Text)
                    Me.excelText.Append(Localization.StringTable.CellSeparator())
                Next
                Me.excelText.Append(Localization.StringTable.LineBreak())
            Next
            ' Two trailing line breaks leave empty lines between this table and the next list
            ' view's table in the same buffer.
            Me.excelText.Append(Localization.StringTable.LineBreak())
            Me.excelText.Append(Localization.StringTable.LineBreak())
            Return True
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Function
    Private Sub DoOnConvertLviewsToExcel()
        Try
            ' FileMode.Create truncates an existing file, so the seek to the end stays at offset 0
            ' and the buffer replaces the old content; the Using blocks close both streams if
            ' WriteLine throws.
            Using FileStreamDoOnConvertLviewsToExcel As New FileStream(fileHelper.XlsSaveDialog.FileName, FileMode.Create, FileAccess.Write)
            Using StreamWriterWithFileStreamDoOnConvertLviewsToExcel As New StreamWriter(FileStreamDoOnConvertLviewsToExcel)
            With StreamWriterWithFileStreamDoOnConvertLviewsToExcel
                .BaseStream.Seek(0, SeekOrigin.End)
                .WriteLine(Me.excelText)
                .Close()
            End With
            End Using
            End Using
            ' The message is posted only after the streams are closed without an exception; a
            ' write failure goes to OutPutMessage instead.
            Dim messagingOnDoAddMessage As New Messaging(fileHelper.XlsSaveDialog.FileName, Localization.StringTableOne.Text18)
            messagingOnDoAddMessage.DoAddMessage()
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Sub
End Class
End Namespace

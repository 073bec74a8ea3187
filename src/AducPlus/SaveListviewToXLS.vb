' Exports the form's first list view as separator-delimited text to the file picked in the XLS
' save dialog. StayInOnConvertLviewsToExcel builds the whole table in the excelText field first.
' DoOnConvertLviewsToExcel then writes it in one pass and posts the completion message, so nothing
' reaches disk if building fails. excelText is never cleared, so a second ToFile on the same
' instance writes the earlier table again before the new one.
Imports System.IO
Imports System.Text
Namespace AducPlus
Public Class SaveListviewToXLS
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
            ConvertLviewToXLS()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    Public Sub ConvertLviewToXLS()
        Try
            If Not StayInOnConvertLviewsToExcel() Then Exit Sub
            DoOnConvertLviewsToExcel()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    Public Function StayInOnConvertLviewsToExcel() As Boolean
        Try
            If parentForm.myListView1 Is Nothing Then Return True
            ' Every header cell, the last included, is followed by CellSeparator.
            For Each strToColumnXlsCREATEtxt As System.Windows.Forms.ColumnHeader In parentForm.myListView1.Columns
                Me.excelText.Append(strToColumnXlsCREATEtxt.Text)
                Me.excelText.Append(Localization.StringTable.CellSeparator())
            Next
            Me.excelText.Append(Localization.StringTable.LineBreak())
            For Each mlvCurrentItemXlsCREATEtxt As myListViewItem In parentForm.myListView1.Items
                ' Row width follows each item's SubItems.Count rather than the column count, so a
                ' row with fewer sub-items has fewer cells than the header.
                For intColumnXlsCREATEtxt As Integer = 0 To mlvCurrentItemXlsCREATEtxt.SubItems.Count - 1
                    Me.excelText.Append(mlvCurrentItemXlsCREATEtxt.SubItems(intColumnXlsCREATEtxt).Text)
                    Me.excelText.Append(Localization.StringTable.CellSeparator())
                Next
                Me.excelText.Append(Localization.StringTable.LineBreak())
            Next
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
            ' FileMode.Create makes a new file or truncates an existing one, so the seek to the
            ' end lands at offset 0 and the text replaces the old content.
            Dim FileStreamDoOnConvertLviewsToExcel As New FileStream(fileHelper.XlsSaveDialog.FileName, FileMode.Create, FileAccess.Write)
            Dim StreamWriterWithFileStreamDoOnConvertLviewsToExcel As New StreamWriter(FileStreamDoOnConvertLviewsToExcel)
            With StreamWriterWithFileStreamDoOnConvertLviewsToExcel
                .BaseStream.Seek(0, SeekOrigin.End)
                ' WriteLine adds one more line terminator after the builder's contents; Close
                ' flushes the writer and closes the underlying FileStream.
                .WriteLine(Me.excelText)
                .Close()
            End With
            Dim messagingOnDoAddMessage As New Messaging(fileHelper.XlsSaveDialog.FileName, Localization.StringTableOne.Text18)
            messagingOnDoAddMessage.DoAddMessage()
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Sub
End Class
End Namespace

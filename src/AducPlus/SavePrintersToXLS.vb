' Exports the form's first list view to the file picked in the XLS save dialog as a two-column
' separator-delimited sheet of names and printer paths. SavePrintersOutputToXLS builds the whole
' sheet in the excelText field and then calls DoConvertPrintersToXLS. That method writes the sheet
' in one pass and posts the completion message. There is no FileName check after the dialog
' returns OK.
Imports System.IO
Imports System.Text
Namespace AducPlus
Public Class SavePrintersToXLS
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
            SavePrintersOutputToXLS(parentForm.myListView1)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Dim finishBtn As New Finish
            finishBtn.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' No Nothing check is made: a missing list view raises inside the Try, is reported through
    ''' ErrControl, and no file is written.
    ''' </summary>
    Public Sub SavePrintersOutputToXLS(ByVal sListView As myListView)
        Try
            ' The header row holds two labelled cells, each ending with CellSeparator.
            Me.excelText.Append(Localization.PopularObjectTypes.strFrPopularObjTypeUser)
            Me.excelText.Append(Localization.StringTable.CellSeparator())
            Me.excelText.Append(Localization.ObjectTypeStrings.strFrPopularObjTypePrintQueues)
            Me.excelText.Append(Localization.StringTable.CellSeparator())
            Me.excelText.Append(Localization.StringTable.LineBreak())
            For Each mlvFrExcelCREATEtxt As myListViewItem In sListView.Items
                Me.excelText.Append(mlvFrExcelCREATEtxt.Text)
                Me.excelText.Append(Localization.StringTable.CellSeparator())
                ' Every path is followed by SingleSpace inside the same cell, so the second cell
                ' holds all of them.
                For Each mlvSPFrExcelCREATEtxt As myListViewItem In mlvFrExcelCREATEtxt.ArrPrintersAsItems
                    ' Entries whose PrinterData.IsAdded is True are left out. For a row u1 with
                    ' printers P1, P2 (added) and P3, the line is u1, separator, P1 and P3 each
                    ' followed by SingleSpace, separator, line break; a row with no unadded
                    ' printers gets an empty second cell.
                    If Not mlvSPFrExcelCREATEtxt.PrinterData.IsAdded Then
                        Me.excelText.Append(mlvSPFrExcelCREATEtxt.PrinterData.PrinterPath & Localization.StringResources2.SingleSpace)
                    End If
                Next
                Me.excelText.Append(Localization.StringTable.CellSeparator())
                Me.excelText.Append(Localization.StringTable.LineBreak())
            Next
            DoConvertPrintersToXLS()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    Private Sub DoConvertPrintersToXLS()
        Try
            ' FileMode.Create truncates an existing file, so the buffer replaces the old content;
            ' excelText is never cleared, so a second save from one instance repeats the first
            ' sheet.
            Using FileStreamCONVERTPrinterstoXls As New FileStream(fileHelper.XlsSaveDialog.FileName, FileMode.Create, FileAccess.Write)
            Using StreamWriterWithFileStreamCONVERTPrinterstoXls As New StreamWriter(FileStreamCONVERTPrinterstoXls)
            With StreamWriterWithFileStreamCONVERTPrinterstoXls
                .BaseStream.Seek(0, SeekOrigin.End)
                .WriteLine(Me.excelText)
                .Close()
            End With
            End Using
            End Using
            Dim messagingOnCREATEtxt As New Messaging(fileHelper.XlsSaveDialog.FileName, Localization.StringTableOne.Text18)
            messagingOnCREATEtxt.DoAddMessage()
        Catch ex As Exception
            fileHelper.OutPutMessage(ex)
        End Try
    End Sub
End Class
End Namespace

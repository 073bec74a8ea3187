' Exports myDataGridView1 as tab-separated text to a user-chosen .xls path: a header line of
' column titles, then one line per row. _selectFileName shows the dialog, DataGridViewToXLS fills
' the _strLine buffer and _writeLines writes it, with Finish.DoFinish run afterwards in every
' case.
Imports AducPlus
Imports Localization

Namespace AducPlus
Public Class SaveDatagridToXLS

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile
    ''' <summary>
    ''' Never cleared, so a second DataGridViewToXLS call on the same instance writes the earlier
    ''' content again ahead of the new rows.
    ''' </summary>
    Private _strLine As New System.Text.StringBuilder

    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "Save Datagrid To XLS"
    Public Sub ToFile()
        Me._selectFileName()
    End Sub

    Private Sub _selectFileName()

        Try
            If Me._sharedFile.XlsSaveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                Exit Sub
            End If

            If Me._sharedFile.XlsSaveDialog.FileName Is String.Empty Then Exit Sub
            Me.DataGridViewToXLS()

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        Finally
            Dim finish As New Finish
            finish.DoFinish()
        End Try
    End Sub

    Public Sub DataGridViewToXLS()

        Try
            'Write column headers:
            For Each myCurrentColumn As myDataGridViewColumn In Me._secondForm.myDataGridView1.Columns
                Me._strLine.Append(myCurrentColumn.HeaderText.Replace(strCrLf, StringResources2.SingleSpace))
                ' A tab follows every field including the last, so each line ends with a tab
                ' before the CR LF.
                Me._strLine.Append(chrTab)
            Next
            Me._strLine.Append(strCrLf)

            'Write line values:
            For Each myRow As myDataGridViewRow In Me._secondForm.myDataGridView1.Rows
                For Each myCell As DataGridViewCell In myRow.Cells
                    If Not myCell.Value Is Nothing Then
                        ' OutputPrefix is stripped wherever it occurs in the value, not only at
                        ' the start; a null Value is written as an empty field.
                        Me._strLine.Append(myCell.Value.ToString.Replace(StringResources2.OutputPrefix, String.Empty))
                        Me._strLine.Append(chrTab)
                    Else
                        Me._strLine.Append(String.Empty)
                        Me._strLine.Append(chrTab)
                    End If
                Next
                Me._strLine.Append(strCrLf)
            Next

            Me._writeLines()

        Catch ex As Exception
            'An error has occurred.  Inform user:
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub

    Private Sub _writeLines()

        Try
            'XLS files are just text files exported to XLS with different delimiters:
            Dim myFile As New System.IO.FileStream(Me._sharedFile.XlsSaveDialog.FileName, System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Dim mySwriter As New System.IO.StreamWriter(myFile)
            With mySwriter
                .BaseStream.Seek(0, System.IO.SeekOrigin.End)
                ' Writes the buffer's text plus a final line break; Close flushes the writer and
                ' closes the underlying FileStream.
                .WriteLine(Me._strLine)
                .Close()
            End With

            Dim mySaveMessage As New Messaging(Me._sharedFile.XlsSaveDialog.FileName, StringTableOne.Text18)
            mySaveMessage.DoAddMessage()
        Catch ex As Exception
            Me._sharedFile.OutPutMessage(ex)
        End Try
    End Sub
#End Region
End Class
End Namespace

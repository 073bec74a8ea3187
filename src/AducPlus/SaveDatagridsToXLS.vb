' Exports the main grid, plus the second grid when visible, as tab-separated text to a user-chosen
' .xls path. DataGridViewsToXLS fills the _strLine buffer with the main grid's column titles, its
' rows, and then the second grid's rows without a header, and _writeLines writes the buffer after
' the dialog in _selectFileName; Finish.DoFinish runs afterwards in every case.
Imports AducPlus
Imports Localization

Namespace AducPlus
Public Class SaveDatagridsToXLS

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile
    ''' <summary>
    ''' Never cleared, so each further DataGridViewsToXLS call on this instance writes all earlier
    ''' content again before the new rows.
    ''' </summary>
    Private _strLine As New System.Text.StringBuilder

    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "Save Datagrids To XLS"
    Public Sub ToFile()
        Me._selectFileName()
    End Sub

    Private Sub _selectFileName()

        Try
            If Me._sharedFile.XlsSaveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                Exit Sub
            End If

            If Me._sharedFile.XlsSaveDialog.FileName Is String.Empty Then Exit Sub
            Me.DataGridViewsToXLS()

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        Finally
            Dim finish As New Finish
            finish.DoFinish()
        End Try
    End Sub

    Public Sub DataGridViewsToXLS()

        Try
            'Write column headers:
            For Each myCurrentColumn As myDataGridViewColumn In Me._secondForm.myDataGridView1.Columns
                Me._strLine.Append(myCurrentColumn.HeaderText.Replace(strCrLf, StringResources2.SingleSpace))
                ' Every field, the last included, is followed by a tab, so each line ends in a tab
                ' before CR LF.
                Me._strLine.Append(chrTab)
            Next
            Me._strLine.Append(strCrLf)

            'Write line values:
            For Each myRow As myDataGridViewRow In Me._secondForm.myDataGridView1.Rows
                For Each myCell As DataGridViewCell In myRow.Cells
                    If Not myCell.Value Is Nothing Then
                        ' Unlike SaveDatagridToXLS, values are written as they are with no
                        ' OutputPrefix stripping; a null Value becomes an empty field.
                        Me._strLine.Append(myCell.Value.ToString)
                        Me._strLine.Append(chrTab)
                    Else
                        Me._strLine.Append(String.Empty)
                        Me._strLine.Append(chrTab)
                    End If
                Next
                Me._strLine.Append(strCrLf)
            Next

            ' The second grid's rows follow straight after the main grid's rows, since each main
            ' row already ends with CR LF.
            If Me._secondForm.myDataGridView2.Visible Then

                For Each myRow As myDataGridViewRow In Me._secondForm.myDataGridView2.Rows

                    For Each myCell As DataGridViewCell In myRow.Cells
                        If Not myCell.Value Is Nothing Then
                            Me._strLine.Append(myCell.Value.ToString)
                            Me._strLine.Append(chrTab)
                        Else
                            Me._strLine.Append(String.Empty)
                            Me._strLine.Append(chrTab)
                        End If
                    Next

                    Me._strLine.Append(strCrLf)
                Next
            End If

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
                ' Writes the buffer's text with a final line break; Close flushes and closes the
                ' FileStream.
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

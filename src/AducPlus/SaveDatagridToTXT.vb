' Saves the bulk form's grid to a text file with the save delimiter between fields: a header line
' of the root row's property identifiers, then each other row's cell values. _selectFileName shows
' the dialog and always calls Finish.DoFinish afterwards, _saveDatagridToTxt builds the whole text
' in one StringBuilder, and WriteLineToTxt overwrites the chosen file.
Imports AducPlus
Imports Localization

Namespace AducPlus
Public Class SaveDatagridToTXT

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile

    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "Save Datagrid To TXT"
    Public Sub ToFile()
        Me._selectFileName()
    End Sub

    Private Sub _selectFileName()

        Try
            If Me._sharedFile.TxtSaveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                Exit Sub
            End If

            If Me._sharedFile.TxtSaveDialog.FileName Is String.Empty Then Exit Sub
            Me._saveDatagridToTxt()

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        Finally
            Dim finish As New Finish
            finish.DoFinish()
        End Try
    End Sub

    Private Sub _saveDatagridToTxt()

        Try

            Dim counter As Integer
            Dim strLine As New System.Text.StringBuilder

            ' The header comes from the Propdata.Identifier of RootRow's cells, not from the
            ' column header text.
            For Each current As myDataGridViewComboBoxCell In Me._secondForm.FormBulk.RootRow.Cells
                'Write column headers:
                strLine.Append(current.Propdata.Identifier)
                ' counter tracks the cell position so the delimiter goes only between identifiers;
                ' with three cells and a ";" delimiter the header reads id1;id2;id3.
                If Not counter = Me._secondForm.FormBulk.RootRow.Cells.Count - 1 Then
                    strLine.Append(Helpers.AppHelper.SettingSaveDelimiter)
                End If
                counter = counter + 1
            Next
            strLine.Append(strCrLf)

            For Each myRow As myDataGridViewRow In Me._secondForm.myDataGridView1.Rows

                If Not myRow Is Me._secondForm.FormBulk.RootRow Then
                    ' Each data cell is cast to myDataGridViewTextBoxCell and needs a non-null
                    ' Value; a failure here is shown by ErrControl and nothing is written.
                    For Each myCell As myDataGridViewTextBoxCell In myRow.Cells
                        strLine.Append(myCell.Value.ToString)
                        If Not myCell.ColumnIndex = Me._secondForm.myDataGridView1.Columns.Count - 1 Then
                            strLine.Append(Helpers.AppHelper.SettingSaveDelimiter)
                        End If
                    Next
                    'Append carriage return:
                    If myRow.Index <> Me._secondForm.myDataGridView1.Rows.Count - 1 Then
                        ' Line breaks go between rows only, so the file ends without a trailing
                        ' newline.
                        strLine.Append(strCrLf)
                    End If
                End If
            Next

            'Call the common write to txt method:
            Me.WriteLineToTxt(strLine.ToString)

        Catch ex As Exception
            'An error has occurred.  Inform user:
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Being public, it writes any prepared text to the file last chosen in this instance's
    ''' TxtSaveDialog.
    ''' </summary>
    Public Sub WriteLineToTxt(ByVal strLine As String)

        Try
            'Write line to text file:
            My.Computer.FileSystem.WriteAllText(Me._sharedFile.TxtSaveDialog.FileName, strLine, False)
            Dim mySaveMessage As New Messaging(Me._sharedFile.TxtSaveDialog.FileName, StringTableOne.Text18)
            mySaveMessage.DoAddMessage()
        Catch ex As Exception
            Me._sharedFile.OutPutMessage(ex)
        End Try
    End Sub
#End Region
End Class
End Namespace

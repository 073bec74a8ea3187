' Saves the main grid, and the second grid when it is visible, to one user-chosen text file with
' the save delimiter between fields. The header line takes the main grid's column titles, and the
' second grid's rows follow the main grid's rows with no header of their own. _selectFileName
' shows the dialog and always runs Finish.DoFinish, _saveDatagridsToTxt builds the text, and
' _writeLineToTxt overwrites the file and posts a saved message.
Imports AducPlus
Imports Localization

Namespace AducPlus
Public Class SaveDatagridsToTXT

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile

    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "Save Datagrids To TXT"
    Public Sub ToFile()
        Me._selectFileName()
    End Sub

    Private Sub _selectFileName()

        Try
            If Me._sharedFile.TxtSaveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                Exit Sub
            End If

            If Me._sharedFile.TxtSaveDialog.FileName Is String.Empty Then Exit Sub
            Me._saveDatagridsToTxt()

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        Finally
            Dim finish As New Finish
            finish.DoFinish()
        End Try
    End Sub

    Private Sub _saveDatagridsToTxt()

        Dim strLine As New System.Text.StringBuilder

        Try
            Dim delimitCounter As Integer

            For Each current As myDataGridViewColumn In Me._secondForm.myDataGridView1.Columns

                ' A line break inside a header becomes one space so the header line stays on one
                ' line.
                strLine.Append(current.HeaderText.Replace(strCrLf, StringResources2.SingleSpace))

                ' delimitCounter counts columns so the delimiter goes only between titles.
                If Not delimitCounter = Me._secondForm.myDataGridView1.Columns.Count - 1 Then
                    strLine.Append(Helpers.AppHelper.SettingSaveDelimiter)
                End If
                delimitCounter = delimitCounter + 1
            Next
            strLine.Append(strCrLf)

            For Each myRow As myDataGridViewRow In Me._secondForm.myDataGridView1.Rows
                For Each myCell As DataGridViewCell In myRow.Cells

                    ' A null Value yields an empty field, so the field count per line still
                    ' matches the column count.
                    If Not myCell.Value Is Nothing Then
                        strLine.Append(myCell.Value.ToString)
                    Else
                        strLine.Append(String.Empty)
                    End If

                    ' ColumnIndex decides the delimiter, so a row of values x, y, z in three
                    ' columns becomes x;y;z with ";" as delimiter.
                    If myCell.ColumnIndex <> Me._secondForm.myDataGridView1.Columns.Count - 1 Then
                        strLine.Append(Helpers.AppHelper.SettingSaveDelimiter)
                    End If
                Next
                ' No line break follows the main grid's last row; the break appended before the
                ' second grid ends it instead.
                If myRow.Index <> Me._secondForm.myDataGridView1.Rows.Count - 1 Then
                    strLine.Append(strCrLf)
                End If
            Next

            If Me._secondForm.myDataGridView2.Visible Then
                ' For example, main rows r1, r2 and second-grid row s1 give the header, r1, r2 and
                ' s1 on separate lines with no trailing newline.
                strLine.Append(strCrLf)

                For Each myRow As myDataGridViewRow In Me._secondForm.myDataGridView2.Rows
                    For Each myCell As DataGridViewCell In myRow.Cells

                        If Not myCell.Value Is Nothing Then
                            strLine.Append(myCell.Value.ToString)
                        Else
                            strLine.Append(String.Empty)
                        End If
                        ' The second grid's own column count decides its delimiters, so it can
                        ' have a different width from the main grid.
                        If myCell.ColumnIndex <> Me._secondForm.myDataGridView2.Columns.Count - 1 Then
                            strLine.Append(Helpers.AppHelper.SettingSaveDelimiter)
                        End If
                    Next
                    If myRow.Index <> Me._secondForm.myDataGridView2.Rows.Count - 1 Then
                        strLine.Append(strCrLf)
                    End If
                Next
            End If

            'Call the common write to txt method:
            Me._writeLineToTxt(strLine.ToString)

        Catch ex As Exception
            'An error has occurred.  Inform user:
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub

    Private Sub _writeLineToTxt(ByVal strLine As String)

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

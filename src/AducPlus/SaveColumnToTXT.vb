' Writes one grid column, the one at myDataGridView1.IntColumnNumber, to a user-chosen text file
' as a single line of values joined by the in-string delimiter. _selectFileName shows the save
' dialog, _saveDatagridColumnToTxt builds the line, and _writeLineToTxt overwrites the file and
' posts a saved message. Finish.DoFinish runs in the Finally, so it also runs after a cancelled
' dialog.
Imports AducPlus
Imports Localization

Namespace AducPlus
Public Class SaveColumnToTXT

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile


    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "Save Column To TXT"
    Public Sub ToFile()
        Me._selectFileName()
    End Sub

    Private Sub _selectFileName()

        Try
            If Me._sharedFile.TxtSaveDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                Exit Sub
            End If

            If Me._sharedFile.TxtSaveDialog.FileName Is String.Empty Then Exit Sub
            Me._saveDatagridColumnToTxt()

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        Finally
            Dim finish As New Finish
            finish.DoFinish()
        End Try
    End Sub

    Private Sub _saveDatagridColumnToTxt()

        Try

            Dim strLine As String = String.Empty

            For Each myRow As myDataGridViewRow In Me._secondForm.myDataGridView1.Rows
                ' Each value gets a leading delimiter and the Replace that follows removes only
                ' the first occurrence, so with ";" and values a, b the line goes ";a;b" then
                ' "a;b".
                strLine = strLine + Helpers.AppHelper.SettingInstringDelimiter + myRow.Cells.Item(Me._secondForm.myDataGridView1.IntColumnNumber).Value.ToString
            Next
            'Remember to remove the extra leading delimiter:
            strLine = Replace(strLine, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, , 1)

            Me._writeLineToTxt(strLine)

        Catch ex As Exception
            'An error has occurred.  Inform user:
            Me._sharedFile.OutPutMessage(ex)
        End Try
    End Sub

    Private Sub _writeLineToTxt(ByVal strLine As String)

        Try
            'Write line to text file:
            My.Computer.FileSystem.WriteAllText(Me._sharedFile.TxtSaveDialog.FileName, strLine, False)
            ' WriteAllText with append False has already replaced any existing file; the message
            ' reports the saved path.
            Dim mySaveMessage As New Messaging(Me._sharedFile.TxtSaveDialog.FileName, StringTableOne.Text18)
            mySaveMessage.DoAddMessage()
        Catch ex As Exception
            Me._sharedFile.OutPutMessage(ex)
        End Try
    End Sub
#End Region
End Class
End Namespace

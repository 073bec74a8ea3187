' Lets the user pick a text file through the shared open dialog and hands its path to the bulk
' form's LoadFile, but only when the owning FormSecond is of the bulk type. Any exception from the
' dialog or the load is caught in _openFile and shown through ErrControl.
Imports AducPlus

Namespace AducPlus
Public Class OpenTXTtoDatagrid

    Private _secondForm As FormSecond
    Private _sharedFile As SharedFile

    Public Sub New(ByVal sForm As FormSecond)

        Me._secondForm = sForm
        Me._sharedFile = New SharedFile(Me._secondForm)
    End Sub

#Region "From TXT To Datagrid"
    Public Sub OpenFile()
        Me._openFile()
    End Sub

    Private Sub _openFile()

        Try
            If Me._sharedFile.TxtOpenDialog.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                Exit Sub
            End If

            If Me._sharedFile.TxtOpenDialog.FileName Is String.Empty Then Exit Sub
            Me._openTxtFileInDatagrid()

        Catch ex As Exception
            Dim errControl As New AducPlus.ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub

    Private Sub _openTxtFileInDatagrid()

        ' Any other form type ignores the chosen file without any message.
        If Not Me._secondForm.FormType.IsBulk Then Exit Sub
        Me._secondForm.FormBulk.LoadFile(Me._sharedFile.TxtOpenDialog.FileName)
    End Sub
#End Region

End Class
End Namespace

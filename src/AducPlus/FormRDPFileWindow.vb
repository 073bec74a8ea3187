Namespace AducPlus
''' <summary>
''' The window that lists the files of one folder of the file transfer, the folder of the item it
''' was opened for. A folder of this computer is read here; one of the remote computer is asked
''' for over the session, and its files come in as the reply.
''' </summary>
Public Class FormRDPFileWindow

    Public Form As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub

    Public Sub LoadToForm()
        Try
            If Form.myListView1.SmallImageList Is Nothing Then Form.myListView1.SmallImageList = New System.Windows.Forms.ImageList
            If Form.InheritedItem.TreeviewName = AppGlobals.LabelStrings.LabelText069 Then
                AddLocalFiles()
            Else
                RequestRemoteFiles()
            End If
        Catch ex As Exception
            Dim a As New ErrControl(ex)
            a.FormErCon()
        End Try
    End Sub

    Private Sub AddLocalFiles()
        Dim oAddFile As New RDPfileAddFile(Form)
        For Each oFileObject As AddFilSysObj In RDPinvokeRemote.FolderObject(Form.InheritedItem.FileObject.Path, False).FileObjectArray
            oAddFile.AddFile(oFileObject)
        Next
    End Sub

    Private Sub RequestRemoteFiles()
        Dim oSend As New SendDataOverTCP(Form.FormRemoteDesktop.Control.Sender)
        oSend.Send(New SendData(Form.InheritedItem.FileObject, False, True))
    End Sub

End Class
End Namespace

Namespace AducPlus
''' <summary>
''' The window that copies files between this computer and the remote one: the local tree on the
''' left, the remote computer's tree on the right. A drop between them keeps the dragged file
''' objects and the target node here, where the upload and download dialogs read them.
''' </summary>
Public Class FormRemoteDesktopUploadFiles

    Public Form As FormSecond
    Public ArrFileObjects As ArrayList
    Public TargetTreeNode As myTreeNode

    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub

    Public Sub LoadToForm()
        Try
            Dim oMycom As New RDPuploadMycomTreeview(Form)
            oMycom.LoadToForm()
            Dim oImport As New RDPuploadImportTreeview(Form)
            oImport.LoadToForm()
        Catch ex As Exception
            Dim a As New ErrControl(ex)
            a.FormErCon()
        End Try
    End Sub

End Class
End Namespace

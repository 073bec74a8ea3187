' When a tree node is dropped with a Move effect, makes that node's file object the only entry of
' the upload-files form's ArrFileObjects, records the target node, and opens a new FormSecond
' built with Text333. It works like RDPdragDropRequestDirectory except for that text, and its
' target is the node a drag-over selected.
Imports System.Windows.Forms

Namespace AducPlus
    Public Class RDPdragDropSendDirectory
        'Members
        Private Form As FormSecond
        Private e As DragEventArgs
        Private Tview As myTreeView

        'Constructor
        Public Sub New(ByVal sForm As FormSecond, ByVal sE As System.Windows.Forms.DragEventArgs)
            Form = sForm
            e = sE
        End Sub

        'Methods
        Public Sub TviewDragDrop(ByVal sTargetTview As myTreeView)
            Try
                If IsDropNone() Then Exit Sub
                SetFileObjects(sTargetTview)
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Private Sub SetFileObjects(ByVal sTargetTview As myTreeView)
            ' Only tree-node drag data is handled here; list view items go to
            ' RDPdragDropSendMultiple.
            If Not (e.Data.GetDataPresent(GetType(myTreeNode))) Then Exit Sub
            If Not (CheckTview(sTargetTview)) Then Exit Sub
            ' The list is replaced only after CheckTview passes, so a drop with no selected target
            ' keeps the previous list.
            Form.FormRemoteDesktopUploadFiles.ArrFileObjects = New ArrayList
            Form.FormRemoteDesktopUploadFiles.ArrFileObjects.Add(CType(e.Data.GetData(GetType(myTreeNode)), myTreeNode).FileObject)
            Dim NewRequestForm As New FormSecond(Form)
            NewRequestForm.BuildForm(AppGlobals.PrimaryStrings.Text333)
        End Sub

        'Properties
        Private Function IsDropNone() As Boolean
            ' True for any effect other than Move; Move falls through and returns False.
            If e.Effect <> DragDropEffects.Move Then Return True
        End Function
        Private Function CheckTview(ByVal sTview As myTreeView) As Boolean
            If sTview Is Nothing Then Exit Function
            If sTview.SelectedNode Is Nothing Then Exit Function
            Tview = sTview
            ' The node picked out during drag-over becomes the upload target.
            Form.FormRemoteDesktopUploadFiles.TargetTreeNode = sTview.SelectedNode
            Return True
        End Function
        'End class
    End Class
End Namespace

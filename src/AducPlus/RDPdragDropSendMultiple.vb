' Handles list view items dropped onto a tree view. When the effect is Move, it stores every
' selected item of the source list view and the target node on the form's upload-files form, then
' opens a new FormSecond built with Text333. SetFileObjects runs CheckTview, GetLview,
' AddFileObjects and OpenNewRequestForm in that order, because each step needs the one before it.
' It works like RDPdragDropRequestMultiple except for that text.
Namespace AducPlus
    Public Class RDPdragDropSendMultiple
        'Members
        Private Form As FormSecond
        Private e As DragEventArgs
        Private Tview As myTreeView
        Private Lview As myListView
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
            If Not (e.Data.GetDataPresent(GetType(myListViewItem))) Then Exit Sub
            ' A failed check ends the drop before any file objects are replaced.
            If Not (CheckTview(sTargetTview)) Then Exit Sub
            GetLview()
            AddFileObjects()
            OpenNewRequestForm()
        End Sub
        Private Sub GetLview()
            ' The source list view comes from the dragged item's lView, so all of its selected
            ' items are sent together.
            Lview = CType(e.Data.GetData(GetType(myListViewItem)), myListViewItem).lView
        End Sub
        Private Sub AddFileObjects()
            ' A new list drops any earlier entries; with nothing selected, the form still opens
            ' with an empty list.
            Form.FormRemoteDesktopUploadFiles.ArrFileObjects = New ArrayList
            Dim Litem As myListViewItem
            For Each Litem In Lview.SelectedItems
                Form.FormRemoteDesktopUploadFiles.ArrFileObjects.Add(Litem.FileObject)
            Next
        End Sub
        Private Sub OpenNewRequestForm()
            Dim NewRequestForm As New FormSecond(Form)
            NewRequestForm.BuildForm(AppGlobals.PrimaryStrings.Text333)
        End Sub

        'Properties
        Private Function IsDropNone() As Boolean
            ' The effect left by the last drag-over decides this: only Move lets the drop proceed.
            If e.Effect <> DragDropEffects.Move Then Return True
        End Function
        Private Function CheckTview(ByVal sTview As myTreeView) As Boolean
            If sTview Is Nothing Then Exit Function
            If sTview.SelectedNode Is Nothing Then Exit Function
            Tview = sTview
            ' Recording the target here lets the opened form read the destination node.
            Form.FormRemoteDesktopUploadFiles.TargetTreeNode = sTview.SelectedNode
            Return True
        End Function
        'End class
    End Class
End Namespace

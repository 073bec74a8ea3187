' Decides during a drag-over whether a drop onto a tree view is allowed, by setting the effect on
' the wrapped DragEventArgs to Move or leaving it at None. TviewToTview handles a dragged tree
' node and LviewToTview handles dragged list view items. Both first find the node under the cursor
' and make it the tree view's selected node, which the drop classes later read as their target.
' The fields are filled by SetDropNode or SetDropNodeL and then read by the Is… checks, so those
' checks only work after one of them has returned True.
Imports System.Windows.Forms

Namespace AducPlus
    Public Class RDPdragDropMove
        'Members
        Private e As DragEventArgs
        Private DragNode As myTreeNode
        Private DropNode As myTreeNode
        Private Tview As myTreeView
        Private DropPoint As System.Drawing.Point
        Private SourceLview As myListView
        'Constructor
        Public Sub New(ByVal sE As DragEventArgs)
            e = sE
        End Sub
        'Methods
        Public Sub TviewToTview(ByVal sTargetTview As myTreeView)
            Try
                ' Starting from None means every early exit below rejects the drop; Move is set
                ' only when all checks pass.
                e.Effect = DragDropEffects.None
                If Not (SetDropNode(sTargetTview)) Then Exit Sub
                ' A dragged node that is not a folder is refused, and so is any drop onto a
                ' computer node.
                If IsDropNoFolder() Then Exit Sub
                If IsDropComputer() Then Exit Sub
                e.Effect = DragDropEffects.Move
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Public Sub LviewToTview(ByVal sTargetTview As myTreeView)
            Try
                If Not (SetDropNodeL(sTargetTview)) Then Exit Sub
                Moving()
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Private Sub Moving()
            Dim litem As myListViewItem
            ' Each item resets e.Effect and decides it again, so after the loop the effect holds
            ' the verdict for the last selected item; with no selection, the effect stays as the
            ' caller left it.
            For Each litem In SourceLview.SelectedItems
                MoveLitem(litem)
            Next
        End Sub
        Private Sub MoveLitem(ByVal sLitem As myListViewItem)
            Try
                e.Effect = DragDropEffects.None
                If IsDropComputer() Then Exit Sub
                If IsListViewItemBelongsToTreeview(sLitem) Then Exit Sub
                e.Effect = DragDropEffects.Move
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        'Properties
        Private Function SetDropNode(ByVal sTargetTview As myTreeView) As Boolean
            ' Exit Function returns the Boolean default False, so a missing tree view or a point
            ' over empty space rejects the drop.
            If sTargetTview Is Nothing Then Exit Function
            Tview = sTargetTview
            DropPoint = Tview.PointToClient(New System.Drawing.Point(e.X, e.Y))
            DropNode = Tview.GetNodeAt(DropPoint)
            If DropNode Is Nothing Then Exit Function
            ' This assumes the drag data holds a myTreeNode; callers check GetDataPresent before
            ' getting here.
            DragNode = e.Data.GetData(GetType(myTreeNode))
            ' The drop classes later pick up the hovered node through SelectedNode and use it as
            ' the drop target.
            Tview.SelectedNode = DropNode
            Return True
        End Function
        Private Function SetDropNodeL(ByVal sTargetTview As myTreeView) As Boolean
            If sTargetTview Is Nothing Then Exit Function
            Tview = sTargetTview
            DropPoint = Tview.PointToClient(New System.Drawing.Point(e.X, e.Y))
            DropNode = Tview.GetNodeAt(DropPoint)
            If DropNode Is Nothing Then Exit Function
            Tview.SelectedNode = DropNode
            ' The source list view comes from the dragged item's lView, so every selected item in
            ' it gets checked, not only the item the drag started from.
            SourceLview = CType(e.Data.GetData(GetType(myListViewItem)), myListViewItem).lView
            Return True
        End Function
        Private Function IsDropNoFolder() As Boolean
            If DragNode.IsFolder Then Exit Function
            Return True
        End Function
        Private Function IsDropComputer() As Boolean
            If Not (DropNode.IsComputer) Then Exit Function
            Return True
        End Function
        Private Function IsListViewItemBelongsToTreeview(ByVal sItem As myListViewItem) As Boolean
            ' Items whose TreeviewName matches this tree view's Name already belong to it and are
            ' refused.
            If sItem.TreeviewName <> Tview.Name Then Exit Function
            Return True
        End Function
        'End class
    End Class
End Namespace

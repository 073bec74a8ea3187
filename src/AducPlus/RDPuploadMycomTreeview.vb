' Drives the first tree view of a FormSecond, which shows this computer's drives and folders
' through RDPfileSystemToTreeview. LoadToForm adds the local computer as the root, adds its
' drives, expands the root and then wires up the expand and drag-and-drop events. Expanding any
' node except the root reloads its subdirectories from disk. RDPdragDropMove judges each
' drag-over, and drops open forms through RDPdragDropRequestDirectory or
' RDPdragDropRequestMultiple, in the same way the second tree view uses its Send classes. Control,
' Tview and the file-system helper are created on first use and then kept.
Imports System.Windows.Forms

Namespace AducPlus
    Public Class RDPuploadMycomTreeview
        'Properties
        Public Form As FormSecond
        Public ReadOnly Property Control() As RemoteDesktopControl
            Get
                If ControlRDP Is Nothing Then ControlRDP = Form.FormRemoteDesktop.Control
                Return ControlRDP
            End Get
        End Property
        Private ControlRDP As RemoteDesktopControl
        Public ReadOnly Property FileSystemToTreeview() As AducPlus.RDPfileSystemToTreeview
            Get
                ' The helper binds to Tview on first read, so every later call fills that same
                ' tree view.
                If m_FileSystemToTreeview Is Nothing Then m_FileSystemToTreeview = New AducPlus.RDPfileSystemToTreeview(Tview)
                Return m_FileSystemToTreeview
            End Get
        End Property
        Private m_FileSystemToTreeview As AducPlus.RDPfileSystemToTreeview
        Private ReadOnly Property Tview() As myTreeView
            Get
                If m_Tview Is Nothing Then m_Tview = Form.myTreeView1
                Return m_Tview
            End Get
        End Property
        Private m_Tview As myTreeView
        'Consturctor
        Public Sub New(ByVal sForm As FormSecond)
            Form = sForm
        End Sub
        'Methods
        Public Sub LoadToForm()
            Try
                ' The root must exist before AddDrives, which puts drives under RootNode. Handlers
                ' are added after ExpandRoot, so expanding the root here does not raise this
                ' class's AfterExpand, and each call to LoadToForm adds them again.
                AddMycomRoot()
                AddMycomDrives()
                ExpandRoot()
                AddHandlers()
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Private Sub AddMycomRoot()
            FileSystemToTreeview.AddRoot(AppGlobals.Helpers.AppHelper.AppComputer.Litem)
        End Sub
        Private Sub AddMycomDrives()
            FileSystemToTreeview.AddDrives()
        End Sub
        Private Sub ExpandRoot()
            Tview.RootNode.Expand()
        End Sub
        Private Sub AddHandlers()
            AddHandler Tview.AfterExpand, AddressOf AfterExpand
            AddHandler Tview.ItemDrag, AddressOf Tview_ItemDrag
            AddHandler Tview.DragOver, AddressOf Tview_DragOver
            AddHandler Tview.DragDrop, AddressOf Tview_DragDrop
        End Sub
        Public Sub AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
            ' The root's children are the drives, added once at load, so expanding the root
            ' reloads nothing.
            If CType(e.Node, myTreeNode) Is Tview.RootNode Then Exit Sub
            ' Expanding a drive or folder clears its subdirectories and lists them again from disk
            ' every time.
            FileSystemToTreeview.AddDirectories(CType(e.Node, myTreeNode))
        End Sub
        Private Sub Tview_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)
            Dim Tview As myTreeView = sender
            ' Starts a Move drag that carries the node itself as myTreeNode data.
            Tview.DoDragDrop(e.Item, DragDropEffects.Move)
        End Sub
        Private Sub Tview_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            Tview_DragOverTreeNodeToTreeNode(sender, e)
            Tview_DragOverListViewItemToTreeview(sender, e)
        End Sub
        Private Sub Tview_DragOverTreeNodeToTreeNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            'If move form treenode to treenode
            If Not e.Data.GetDataPresent(GetType(myTreeNode)) Then Exit Sub
            'If moving in the same treeview
            If CType(e.Data.GetData(GetType(myTreeNode)), myTreeNode).TreeView Is Tview Then Exit Sub
            ' Only nodes dragged in from another tree view get here; a drag within this view exits
            ' above without touching the effect.
            Dim DragDrop As New AducPlus.RDPdragDropMove(e)
            DragDrop.TviewToTview(sender)
        End Sub
        Private Sub Tview_DragOverListViewItemToTreeview(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            'If move from listview to treeview
            If Not e.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub
            ' The effect is reset to None so that items whose TreeviewName equals LabelText069 are
            ' refused, and RDPdragDropMove decides for the rest.
            e.Effect = DragDropEffects.None
            Dim item As myListViewItem = e.Data.GetData(GetType(myListViewItem))
            If item.TreeviewName = AppGlobals.LabelStrings.LabelText069 Then Exit Sub
            Dim DragDrop As New AducPlus.RDPdragDropMove(e)
            DragDrop.LviewToTview(sender)
        End Sub
        Private Sub Tview_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            ' Both handlers run on each drop, and each one ignores data of the other type.
            Tview_DragDropTreenodesToTreenode(sender, e)
            Tview_DragDropTreenodesToTreeview(sender, e)
        End Sub
        Private Sub Tview_DragDropTreenodesToTreenode(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            If Not e.Data.GetDataPresent(GetType(myTreeNode)) Then Exit Sub
            ' A dropped tree node opens a request form built with Text334, where a drop on the
            ' second tree view uses Text333.
            Dim DragDrop As New AducPlus.RDPdragDropRequestDirectory(Form, e)
            DragDrop.TviewDragDrop(sender)
        End Sub
        Private Sub Tview_DragDropTreenodesToTreeview(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            If Not e.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub
            ' Every selected item of the source list view goes into one request through
            ' RDPdragDropRequestMultiple.
            Dim DragDrop As New AducPlus.RDPdragDropRequestMultiple(Form, e)
            DragDrop.TviewDragDrop(sender)
        End Sub
        'End class
    End Class
End Namespace

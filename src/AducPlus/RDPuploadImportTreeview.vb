' Drives the second tree view of a FormSecond, which shows a remote computer's folders requested
' over TCP. LoadToForm adds a root node for that computer, sends the first directory request and
' then wires up the expand and drag-and-drop events. Each expansion clears the node and sends a
' new request: the root asks again for the computer's directories, and any other node sends its
' own file object. RDPdragDropMove judges each drag-over, and drops open forms through
' RDPdragDropSendDirectory or RDPdragDropSendMultiple. Control, Tview and RootNode are created on
' first use and then kept.
Imports System.Windows.Forms

Namespace AducPlus
    Public Class RDPuploadImportTreeview
        'Properties
        Public Form As FormSecond
        Public ReadOnly Property Control() As RemoteDesktopControl
            Get
                ' This is taken from Form.FormRemoteDesktop on first read and cached, so later
                ' reads return that same control.
                If ControlRDP Is Nothing Then ControlRDP = Form.FormRemoteDesktop.Control
                Return ControlRDP
            End Get
        End Property
        Private ControlRDP As RemoteDesktopControl
        'Consturctor
        Public Sub New(ByVal sForm As FormSecond)
            Form = sForm
        End Sub
        'Methods
        Public Sub LoadToForm()
            Try
                ' The root must be in the tree before the request goes out, and handlers are added
                ' last; every call adds the handlers again, so LoadToForm is meant to run once.
                AddRootToForm()
                GetComputerDir()
                AddHandlers()
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Private Sub AddRootToForm()
            Tview.Nodes.Add(RootNode)
        End Sub
        Private Sub GetComputerDir()
            ' The wait cursor is set here, and nothing in this class sets it back.
            Tview.Cursor = Cursors.WaitCursor
            Dim Send As New SendDataOverTCP(Control.Sender)
            ' This is the same request GetComputerDirectories sends when the root is expanded.
            Send.Send(New SendData(False, True, False, False))
        End Sub
        Private Sub AddHandlers()
            AddHandler Tview.AfterExpand, AddressOf AfterExpand
            AddHandler Tview.ItemDrag, AddressOf Tview_ItemDrag
            AddHandler Tview.DragOver, AddressOf Tview_DragOver
            AddHandler Tview.DragDrop, AddressOf Tview_DragDrop
        End Sub
        Public Sub AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs)
            Expanding(CType(e.Node, myTreeNode))
        End Sub
        Private Sub Expanding(ByVal sNode As myTreeNode)
            Try
                If sNode Is Nothing Then Exit Sub
                ' Existing children are removed before the request is sent, so a re-expanded node
                ' starts out empty.
                ClearChildrens(sNode)
                SetDirectory(sNode)
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Private Sub ClearChildrens(ByVal sNode As myTreeNode)
            sNode.Nodes.Clear()
        End Sub
        Private Sub SetDirectory(ByVal sNode As myTreeNode)
            Tview.Cursor = Cursors.WaitCursor
            ' Exactly one of these two calls sends, because they test whether the node is the tree
            ' view's RootNode in opposite ways.
            GetComputerDirectories(sNode)
            GetNonComputerDirectories(sNode)
        End Sub
        Private Sub GetComputerDirectories(ByVal sNode As myTreeNode)
            If Not (sNode Is Tview.RootNode) Then Exit Sub
            Dim Send As New SendDataOverTCP(Control.Sender)
            Send.Send(New SendData(False, True, False, False))
        End Sub
        Private Sub GetNonComputerDirectories(ByVal sNode As myTreeNode)
            If sNode Is Tview.RootNode Then Exit Sub
            Dim Send As New SendDataOverTCP(Control.Sender)
            Send.Send(New SendData(sNode.FileObject, True, False))
        End Sub
        Private Sub Tview_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs)
            Dim Tview As myTreeView = sender
            ' Starts a Move drag that carries the node itself, which DragOver and DragDrop then
            ' look for as myTreeNode data.
            Tview.DoDragDrop(e.Item, DragDropEffects.Move)
        End Sub
        Private Sub Tview_DragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            ' Both checks run on every drag-over, and each returns at once unless the data holds
            ' its own type.
            Tview_DragOverTreeNodeToTreeNode(sender, e)
            Tview_DragOverListViewItemToTreeview(sender, e)
        End Sub
        Private Sub Tview_DragOverTreeNodeToTreeNode(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            'If move form treenode to treenode
            If Not e.Data.GetDataPresent(GetType(myTreeNode)) Then Exit Sub
            'If moving in the same treeview
            If CType(e.Data.GetData(GetType(myTreeNode)), myTreeNode).TreeView Is Tview Then Exit Sub
            ' Getting here means the node came from another tree view; a drag within this one
            ' exits above and leaves the effect unchanged.
            Dim DragDrop As New AducPlus.RDPdragDropMove(e)
            DragDrop.TviewToTview(sender)
        End Sub
        Private Sub Tview_DragOverListViewItemToTreeview(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            'If move from listview to treeview
            If Not e.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub
            ' The effect is set to None first, so an item whose TreeviewName equals LabelText070
            ' cannot be dropped.
            e.Effect = DragDropEffects.None
            Dim item As myListViewItem = e.Data.GetData(GetType(myListViewItem))
            If item.TreeviewName = AppGlobals.LabelStrings.LabelText070 Then Exit Sub
            Dim DragDrop As New AducPlus.RDPdragDropMove(e)
            DragDrop.LviewToTview(sender)
        End Sub
        Private Sub Tview_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            ' Both run on every drop and each acts only on its own data type; the effect left by
            ' the last drag-over decides whether anything happens.
            Tview_DragDropTreenodesToTreenode(sender, e)
            Tview_DragDropTreenodesToTreeview(sender, e)
        End Sub
        Private Sub Tview_DragDropTreenodesToTreenode(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            If Not e.Data.GetDataPresent(GetType(myTreeNode)) Then Exit Sub
            ' A tree node dropped here opens a form built with Text333 through the Send class.
            Dim DragDrop As New AducPlus.RDPdragDropSendDirectory(Form, e)
            DragDrop.TviewDragDrop(sender)
        End Sub
        Private Sub Tview_DragDropTreenodesToTreeview(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs)
            If Not e.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub
            ' Dropped list view items are all sent as one batch through RDPdragDropSendMultiple.
            Dim DragDrop As New AducPlus.RDPdragDropSendMultiple(Form, e)
            DragDrop.TviewDragDrop(sender)
        End Sub
        'Properties
        Private ReadOnly Property Tview() As myTreeView
            Get
                ' myTreeView2 on the form is bound on first use.
                If m_Tview Is Nothing Then m_Tview = Form.myTreeView2
                Return m_Tview
            End Get
        End Property
        Private m_Tview As myTreeView
        'Properties
        Private ReadOnly Property RootNode() As myTreeNode
            Get
                ' Built once, so the node added by AddRootToForm is the same object that
                ' GetComputerDirectories compares with Tview.RootNode.
                If m_RootNode Is Nothing Then
                    m_RootNode = New myTreeNode(Control.Props.ComputerItem)
                    ' The root's file object takes the computer item's text, upper-cased with the
                    ' current culture, as its first two arguments.
                    m_RootNode.FileObject = New AddFilSysObj(Control.Props.ComputerItem.Text.ToUpper(System.Globalization.CultureInfo.CurrentCulture), Control.Props.ComputerItem.Text.ToUpper(System.Globalization.CultureInfo.CurrentCulture), AppGlobals.Labels.o, False)
                End If
                Return m_RootNode
            End Get
        End Property
        Private m_RootNode As myTreeNode
        'End class
    End Class
End Namespace

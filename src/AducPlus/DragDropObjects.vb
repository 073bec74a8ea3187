' Validates and carries out drag-and-drop of directory items between list views and tree views,
' with one instance per DragEventArgs. The drag-over entry points reset Effect to None. They then
' fill the shared source, destination and view fields through a pFill helper and run a chain of
' checks. Effect is set to Move only when every check passes. The drop entry points act only when
' the event's Effect is Move, which is the value the drag-over checks leave on acceptance.
' Exceptions in every entry point are caught and shown through ErrControl rather than rethrown.
Namespace AducPlus
Public Class DragDropObjects
    ''' <summary>
    ''' The event this instance wraps; every check reads the drop point and dragged data from it and
    ''' writes its verdict back to its Effect.
    ''' </summary>
    Private clDargEventArg As System.Windows.Forms.DragEventArgs
    ''' <summary>
    ''' Left empty by the constructor and set only by the pFill helpers; most checks dereference
    ''' these fields, so a pFill helper must succeed before any check runs.
    ''' </summary>
    Private clzSourceLvitem, clzDestinationLvitem As myListViewItem
    Private clzSourceNode, clzDestinationNode As myTreeNode
    Private clzListView, clzSelectedListView As myListView
    Private clzTreeview As myTreeView
    Private clzlocation As System.Drawing.Point
    ''' <summary>
    ''' Shared by all instances, so once one of the four label-drop prompts sets it to True, every
    ''' later instance skips all four until other code sets it back to False.
    ''' </summary>
    Public Shared HasRunOnce As Boolean

    Sub New(ByVal sE As System.Windows.Forms.DragEventArgs)
        clDargEventArg = sE
    End Sub

#Region "DragDrop listview object to the listview"
    ''' <summary>
    ''' Drag-over check for a list view selection held over an item of sTargetLView; Effect ends as
    ''' Move only when an item is under the cursor and every selected item passes.
    ''' </summary>
    Public Sub LviewToLview(ByVal sTargetLView As myListView)
        Try
            ' Reset first so that any early exit or caught exception leaves the drop refused.
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
            If Not pFillVarTarget(sTargetLView) Then Exit Sub                    'we have empty variables, than we exit..
            ' These two checks look at the whole selection and refuse it if any selected item is
            ' the destination itself or a locked container; with a single selection they return
            ' False and the per-item pass covers that item.
            If pLviewAnySameItem() Then Exit Sub
            If pLviewAnyLockedContainer() Then Exit Sub
            '   done, check all the selected items...
            pProcessSelectedLiewitems()
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub
    Private Sub pProcessSelectedLiewitems()
        ' Stops at the first item that leaves Effect other than Move. Example: three items are
        ' selected, the second is a process and the destination is not a computer; the first sets
        ' Move, the second resets to None and the loop ends, so the third is never checked.
        For Each clItem As myListViewItem In clzSelectedListView.SelectedItems
            pProcessPerItem(clItem)
            If clDargEventArg.Effect <> Windows.Forms.DragDropEffects.Move Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' Effect is reset for each item. The caller stops at the first item that fails, so Move is left
    ''' only when every selected item passes.
    ''' </summary>
    Private Sub pProcessPerItem(ByVal sSourceItem As myListViewItem)
        Try
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
            ' pDragQualify returns True to continue, while every later check returns True to
            ' refuse; each exit leaves Effect at None.
            If Not pDragQualify(sSourceItem) Then Exit Sub      'Source and destination don't quality
            If pLviewNoWritting() Then Exit Sub
            If pWin32ProcessNoComputer(sSourceItem) Then Exit Sub
            If pSourceNoWritting(sSourceItem) Then Exit Sub
            If pLviewLockedContainer(sSourceItem) Then Exit Sub
            If pLviewNoOperation(sSourceItem) Then Exit Sub
            If pLviewNoChildObject(sSourceItem) Then Exit Sub
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.Move
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

#End Region

#Region "#DragDrop listview object into th Tree node"
    ''' <summary>
    ''' Drag-over check for list view items held over a tree node; the pFillVar tree overload also
    ''' selects the node under the cursor.
    ''' </summary>
    Sub LviewToTview(ByVal sTargetTview As myTreeView)
        Try
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
            If Not pFillVar(sTargetTview) Then Exit Sub    'we have empty variables, than we exit..
            ' Refuses the whole selection when any selected item has the same path as the
            ' destination node; this runs only for multi-selection.
            If pTviewAnySameItem() Then Exit Sub
            pProcessSelectedListviewitemsToTview()
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

    Private Sub pProcessSelectedListviewitemsToTview()
        For Each clItem As myListViewItem In clzSelectedListView.SelectedItems
            pProcessLviewperItemToTview(clItem)
            If clDargEventArg.Effect <> Windows.Forms.DragDropEffects.Move Then Exit Sub
        Next
    End Sub

    ''' <summary>
    ''' Unlike the list-view path, no leaf/container qualification and no locked-container check
    ''' runs here. Only the source kind, the already-in-this-container match and the self match are
    ''' tested.
    ''' </summary>
    Private Sub pProcessLviewperItemToTview(ByVal sSourceLvitem As myListViewItem)
        Try
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
            If pSourceNoWritting(sSourceLvitem) Then Exit Sub
            If pTviewNoChildObject(sSourceLvitem) Then Exit Sub
            If pTviewNoOperation(sSourceLvitem) Then Exit Sub
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.Move
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

#End Region

#Region "#Drag drop in tview of a listview"
    ''' <summary>
    ''' Drag-over check for a node dragged within a tree; a locked container source, or a drop on
    ''' the node itself or its current parent, leaves Effect as None.
    ''' </summary>
    Sub TviewToTview(ByVal sTargetTview As myTreeView)
        Try
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.None 'DragDropEffects.None
            ' Also selects the node under the cursor, which pFillvarTview later reads as the
            ' destination when the drop happens.
            If Not pFillVarTarget(sTargetTview) Then Exit Sub    'we have empty variables, than we exit..
            If pTviewLockedContainer() Then Exit Sub
            If pTviewNoOperationNode() Then Exit Sub
            '   done, set the dragedrop as allowed to be moved
            clDargEventArg.Effect = Windows.Forms.DragDropEffects.Move
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

#End Region


    ''' <summary>
    ''' Runs on a drop into a list view. After the Move gate and the source and destination checks,
    ''' the prompts below only open FormSecond forms; this routine changes no directory object
    ''' itself.
    ''' </summary>
    Sub LviewDragDrop(ByVal sTargetLView As myListView)
        Try
            ' Proceeds only if the drag-over checks left Effect as Move.
            If pDragEffectNoMove() Then Exit Sub
            If Not pFillVar(sTargetLView) Then Exit Sub    'we have empty variables, than we exit?
            If pDeleteObjectSource() Then Exit Sub
            If pLviewNoWritting() Then Exit Sub

            ' The process prompt is not gated by HasRunOnce. The other four are split by
            ' destination kind and by whether the source and destination views share a form;
            ' because each sets HasRunOnce before opening, at most one of them opens while the
            ' flag starts False.
            pLblClickDropOnWin32ProcNoComputer()
            pLblClickDropOnUoGcWithObjXtoNoSelectedGroup() 'User drop obj each group
            pLblClickDropGroupToNoSelectedGroup()
            pLblClickDropOnUoGcWithOutObjXtoNoSelectedGroup() 'User drop obj each group
            pLblClickDropGroupToNoSelectedGroup2()
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' When a process item is dropped on a computer item, copies the process's command line and the
    ''' source's computer onto the destination item, then opens the form built from Text251.
    ''' </summary>
    Private Sub pLblClickDropOnWin32ProcNoComputer()
        '   process dropped on a computer
        If clzDestinationLvitem.IsComputer Then
            If Not clzSourceLvitem.IsWin32_Process Then Exit Sub
            clzDestinationLvitem.Data.CommandLine = clzSourceLvitem.Data.CommandLine
            clzDestinationLvitem.Computer = clzSourceLvitem.Computer
            Dim clFormSecond As New FormSecond(clzSelectedListView.Form)
            clFormSecond.BuildForm(Localization.PrimaryStrings.Text251)
        End If
    End Sub
    ''' <summary>
    ''' Member-kind destination reached from a view on the same form opens the Text252 form.
    ''' </summary>
    Private Sub pLblClickDropOnUoGcWithObjXtoNoSelectedGroup()
        If clzSourceLvitem.IsWin32_Process Then Exit Sub
        If Not pCategoryIsMemberObject(clzDestinationLvitem) Then Exit Sub
        If clzSourceLvitem.lView.Form IsNot clzListView.Form Then Exit Sub
        '
        If HasRunOnce Then Exit Sub
        HasRunOnce = True
        '
        Dim clFormSecond As New FormSecond(clzSelectedListView.Form)
        clFormSecond.BuildForm(Localization.PrimaryStrings.Text252)
    End Sub
    ''' <summary>
    ''' Container destination reached from a view on the same form opens the Text224 form.
    ''' </summary>
    Private Sub pLblClickDropOnUoGcWithOutObjXtoNoSelectedGroup()
        If clzSourceLvitem.IsWin32_Process Then Exit Sub
        If Not pCategoryIsContainer(clzDestinationLvitem) Then Exit Sub
        If clzSourceLvitem.lView.Form IsNot clzListView.Form Then Exit Sub
        If HasRunOnce Then Exit Sub
        HasRunOnce = True
        Dim clFormSecond As New FormSecond(clzSelectedListView.Form)
        clFormSecond.BuildForm(Localization.PrimaryStrings.Text224)
    End Sub
    ''' <summary>
    ''' Member-kind destination reached from a view on a different form opens the Text252 form.
    ''' </summary>
    Private Sub pLblClickDropGroupToNoSelectedGroup()
        If clzSourceLvitem.IsWin32_Process Then Exit Sub
        If Not pCategoryIsMemberObject(clzDestinationLvitem) Then Exit Sub
        If clzSourceLvitem.lView.Form Is clzListView.Form Then Exit Sub
        If HasRunOnce Then Exit Sub
        HasRunOnce = True
        Dim clFormSecond As New FormSecond(clzSelectedListView.Form)
        clFormSecond.BuildForm(Localization.PrimaryStrings.Text252)
    End Sub

    ''' <summary>
    ''' Container destination reached from a view on a different form opens the Text224 form.
    ''' </summary>
    Private Sub pLblClickDropGroupToNoSelectedGroup2()
        If clzSourceLvitem.IsWin32_Process Then Exit Sub
        If Not pCategoryIsContainer(clzDestinationLvitem) Then Exit Sub
        If clzSourceLvitem.lView.Form Is clzListView.Form Then Exit Sub
        If HasRunOnce Then Exit Sub
        HasRunOnce = True
        Dim clFormSecond As New FormSecond(clzSelectedListView.Form)
        clFormSecond.BuildForm(Localization.PrimaryStrings.Text224)
    End Sub

#Region "DragDrop tview object to the tview"
    ''' <summary>
    ''' Drop handler for a tree. Each helper first tests the data format, so a dragged list view
    ''' item takes the first path and a dragged tree node the second.
    ''' </summary>
    Sub TviewDragDrop(ByVal sTargetTview As myTreeView)
        Try
            If pDragEffectNoMove() Then Exit Sub
            pDropLviewToTview(sTargetTview)
            pDropTviewToTview(sTargetTview)
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Resolves and selects the node under the cursor, ignores deleted-object sources, then opens
    ''' the form that handles the move.
    ''' </summary>
    Private Sub pDropLviewToTview(ByVal sTargetTview As myTreeView)
        If Not clDargEventArg.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub
        If Not pFillVar(sTargetTview) Then Exit Sub    'we have empty variables, than we exit..
        clzSourceLvitem = CType(clDargEventArg.Data.GetData(GetType(myListViewItem)), myListViewItem)
        If clzSourceLvitem.IsDelobject Then Exit Sub    'can't move deleted objects
        pDropLviewToTviewNoLabelClick()
    End Sub

    Private Sub pDropLviewToTviewNoLabelClick()
        ' Set before BuildForm; the same form object is passed to the FormSecond constructor on
        ' the next line.
        clzSelectedListView.Form.PublicNode = clzDestinationNode
        Dim clFormSecond As New FormSecond(clzSelectedListView.Form)
        clFormSecond.BuildForm(Localization.PrimaryStrings.Text255)
    End Sub

    ''' <summary>
    ''' Takes the tree's current selection as the destination; the drag-over call set it to the node
    ''' under the cursor. After the user confirms, it writes the destination path to the dragged
    ''' node's location property through ADChange.
    ''' </summary>
    Private Sub pDropTviewToTview(ByVal sTargetTview As myTreeView)
        If Not clDargEventArg.Data.GetDataPresent(GetType(myTreeNode)) Then Exit Sub
        If Not pFillvarTview(sTargetTview) Then Exit Sub    'we have empty variables, than we exit..
        clzSourceNode = CType(clDargEventArg.Data.GetData(GetType(myTreeNode)), myTreeNode)
        If clzSourceNode.IsDelobject Then Exit Sub

        Dim clAsk As New MessageAsker(clzTreeview.Form)
        ' ask the user to confirm the move
        If Not clAsk.AskDropNodeOnTreeview() Then Exit Sub
        Dim clDoChange As New ADChange(clzSourceNode, True)
        Dim blIsOk As Boolean = clDoChange.Change(New AddProp(Localization.LocalizedStrings.strFrADLocation), clzDestinationNode.AdsPath)
    End Sub
    ''' <summary>
    ''' Alternative drag-over check gated by locvarAllowDrag. It accepts any node under the cursor
    ''' other than the dragged node and its descendants, and selects that node so TviewDragDropHelp
    ''' can use SelectedNode as the target.
    ''' </summary>
    Sub TviewToTviewHelp(ByVal sSender As Object)
        Dim clzlocation As Point
        Dim clzNode As myTreeNode

        Try
            If Not (Localization.AppInitVar.locvarAllowDrag) Then Exit Sub
            clzNode = CType(clDargEventArg.Data.GetData(GetType(myTreeNode)), myTreeNode)
            Dim tree As myTreeView = CType(sSender, myTreeView)
            ' Convert global point to client point and get the node at
            ' the new location.
            clzlocation = tree.PointToClient(New Point(clDargEventArg.X, clDargEventArg.Y))
            ' GetNodeAt works in client coordinates, hence the conversion of the event's screen
            ' coordinates above; it returns Nothing over empty space.
            Dim destinationNode As myTreeNode = CType(tree.GetNodeAt(clzlocation), myTreeNode)
            If destinationNode Is Nothing Then
                ' no valid drop location
                clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
                Exit Sub
            Else
                ' check we are not attempting to drop a node into itself or its own subtree
                If Not clzNode Is destinationNode AndAlso Not pIsDescendantNode(destinationNode, clzNode) Then
                    ' The selection doubles as the drop target that TviewDragDropHelp reads.
                    tree.SelectedNode = destinationNode
                    clDargEventArg.Effect = Windows.Forms.DragDropEffects.Move
                Else
                    ' Drop node into itself
                    clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Moves a node by inserting a clone and removing the original. Example: siblings A, B and C
    ''' sit at indexes 0 to 2 and A is dropped on C; the clone goes in at index 3, and removing A
    ''' leaves B, C, A. If the target has a different parent, the clone becomes the target's first
    ''' child instead.
    ''' </summary>
    Sub TviewDragDropHelp(ByVal sSender As Object)
        Try
            If clDargEventArg.Effect = DragDropEffects.Move Then
                Dim treeview As myTreeView = CType(sSender, myTreeView)
                Dim targetnode As myTreeNode = CType(treeview.SelectedNode, myTreeNode)
                If clDargEventArg.Data.GetDataPresent(GetType(myTreeNode)) Then
                    ' Get the dragged node and remove it
                    Dim draggedNode As myTreeNode = CType(clDargEventArg.Data.GetData(GetType(myTreeNode)), myTreeNode)
                    ' remove from old location
                    If targetnode.Parent Is draggedNode.Parent Then
                        ' reposition within existing branch
                        targetnode.Parent.Nodes.Insert(targetnode.Index + 1, CType(draggedNode.Clone(), myTreeNode))
                    Else
                        ' move to new branch
                        targetnode.Nodes.Insert(0, CType(draggedNode.Clone(), myTreeNode))
                    End If
                    ' A target in the Message71 category is expanded and shown with the Text005
                    ' image once it has received a child.
                    If targetnode.ObjCategory = Localization.StringTableTwo.Message71 Then
                        targetnode.Expand()
                        targetnode.ImageKey = Localization.SecondaryStrings.Text005
                        targetnode.SelectedImageKey = Localization.SecondaryStrings.Text005
                    End If

                    ' Checked after the insert but before the removal. A count of one means the
                    ' dragged node is its parent's only child, so a Message71 parent gets the
                    ' Text006 image as it is about to become empty. When the clone went into the
                    ' same parent, the count is at least two, so nothing changes.
                    If draggedNode.Parent IsNot Nothing AndAlso draggedNode.Parent.Nodes.Count = 1 AndAlso _
                      DirectCast(draggedNode.Parent, myTreeNode).ObjCategory = Localization.StringTableTwo.Message71 Then
                        draggedNode.Parent.ImageKey = Localization.SecondaryStrings.Text006
                        draggedNode.Parent.SelectedImageKey = Localization.SecondaryStrings.Text006
                    End If

                    ' remove object
                    draggedNode.Remove()
                End If
            End If
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

#End Region

#Region "Move tview to tview for TutorialTree"
    ''' <summary>
    ''' Same hit-test and self/descendant rule as TviewToTviewHelp, but gated by
    ''' locvarAllowDragTutorial.
    ''' </summary>
    Sub TviewToTviewTutorial(ByVal sSender As Object)
        Dim clzlocation As Point
        Dim clzNode As myTreeNode

        Try
            If Not (Localization.AppInitVar.locvarAllowDragTutorial) Then Exit Sub
            clzNode = CType(clDargEventArg.Data.GetData(GetType(myTreeNode)), myTreeNode)
            Dim tree As myTreeView = CType(sSender, myTreeView)
            ' Convert global point to client point and get the node at
            ' the new location.
            clzlocation = tree.PointToClient(New Point(clDargEventArg.X, clDargEventArg.Y))
            Dim destinationNode As myTreeNode = CType(tree.GetNodeAt(clzlocation), myTreeNode)
            If destinationNode Is Nothing Then
                ' no valid drop location
                clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
                Exit Sub
            Else
                ' check we are not attempting to drop a node into itself or its own subtree
                If Not clzNode Is destinationNode AndAlso Not pIsDescendantNode(destinationNode, clzNode) Then
                    tree.SelectedNode = destinationNode
                    clDargEventArg.Effect = Windows.Forms.DragDropEffects.Move
                Else
                    ' Drop node into itself
                    clDargEventArg.Effect = Windows.Forms.DragDropEffects.None
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Same clone-insert-then-remove move as TviewDragDropHelp, without the category image updates.
    ''' </summary>
    Sub TviewDragDropTutorial(ByVal sSender As Object)
        Try
            If clDargEventArg.Effect = DragDropEffects.Move Then
                Dim treeview As myTreeView = CType(sSender, myTreeView)
                Dim targetnode As myTreeNode = CType(treeview.SelectedNode, myTreeNode)
                If clDargEventArg.Data.GetDataPresent(GetType(myTreeNode)) Then
                    ' Get the dragged node and remove it
                    Dim draggedNode As myTreeNode = CType(clDargEventArg.Data.GetData(GetType(myTreeNode)), myTreeNode)
                    ' remove from old location
                    If targetnode.Parent Is draggedNode.Parent Then
                        ' reposition within existing branch
                        targetnode.Parent.Nodes.Insert(targetnode.Index + 1, CType(draggedNode.Clone(), myTreeNode))
                    Else
                        ' move to new branch
                        targetnode.Nodes.Insert(0, CType(draggedNode.Clone(), myTreeNode))
                    End If
                    ' remove object
                    draggedNode.Remove()
                End If
            End If
        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        End Try
    End Sub

#End Region

#Region "Fill required variables"
    ''' <summary>
    ''' Fills the target list view, the item under the cursor, the dragged item and its list view.
    ''' It returns False only when sListView is Nothing, because Exit Function without Return yields
    ''' the default False.
    ''' </summary>
    Private Function pFillVar(ByVal sListView As myListView) As Boolean

        If sListView Is Nothing Then Exit Function
        clzListView = sListView
        '   Get desitnation item
        clzlocation = clzListView.PointToClient(New Point(clDargEventArg.X, clDargEventArg.Y))
        clzDestinationLvitem = CType(clzListView.GetItemAt(clzlocation.X, clzlocation.Y), myListViewItem)
        ' 'Get the source item
        clzSourceLvitem = CType(clDargEventArg.Data.GetData(GetType(myListViewItem)), myListViewItem)

        '   Get the source listview
        clzSelectedListView = (CType(clDargEventArg.Data.GetData(GetType(myListViewItem)), myListViewItem)).lView
        Return True
    End Function

    ''' <summary>
    ''' Tree overload used by the list-view-to-tree paths. It returns False when no node is under
    ''' the cursor, selects that node otherwise, and takes the source view from the dragged list
    ''' view item.
    ''' </summary>
    Private Function pFillVar(ByVal sTarget As myTreeView) As Boolean

        If sTarget Is Nothing Then Exit Function
        clzTreeview = sTarget
        '   get destination item
        clzlocation = clzTreeview.PointToClient(New Point(clDargEventArg.X, clDargEventArg.Y))
        clzDestinationNode = CType(clzTreeview.GetNodeAt(clzlocation.X, clzlocation.Y), myTreeNode)
        If clzDestinationNode Is Nothing Then Return False
        '   select item on tree...
        clzTreeview.SelectedNode = clzDestinationNode
        'Get the source listview
        clzSelectedListView = (CType(clDargEventArg.Data.GetData(GetType(myListViewItem)), myListViewItem)).lView
        Return True

    End Function

    ''' <summary>
    ''' Reads the destination from the tree's SelectedNode instead of hit-testing, and returns False
    ''' when nothing is selected.
    ''' </summary>
    Private Function pFillvarTview(ByVal sTargetTview As myTreeView) As Boolean

        If sTargetTview Is Nothing Then Exit Function
        If sTargetTview.SelectedNode Is Nothing Then Exit Function
        clzTreeview = sTargetTview
        '   Get the target enty
        clzDestinationNode = CType(sTargetTview.SelectedNode, myTreeNode)
        Return True
    End Function

    ''' <summary>
    ''' Like the list view pFillVar, but returns False when no item is under the cursor. It does not
    ''' set clzSourceLvitem, so the drag-over checks work only from the selected items.
    ''' </summary>
    Private Function pFillVarTarget(ByVal sListView As myListView) As Boolean

        If sListView Is Nothing Then Exit Function
        clzListView = sListView
        '   Get desitnation item
        clzlocation = clzListView.PointToClient(New Point(clDargEventArg.X, clDargEventArg.Y))
        clzDestinationLvitem = CType(clzListView.GetItemAt(clzlocation.X, clzlocation.Y), myListViewItem)
        If clzDestinationLvitem Is Nothing Then Exit Function
        '   Get the source listview
        clzSelectedListView = (CType(clDargEventArg.Data.GetData(GetType(myListViewItem)), myListViewItem)).lView
        Return True
    End Function

    ''' <summary>
    ''' Tree-to-tree overload: requires a node under the cursor, stores the dragged node as the
    ''' source and selects the destination.
    ''' </summary>
    Private Function pFillVarTarget(ByVal sTarget As myTreeView) As Boolean

        If sTarget Is Nothing Then Exit Function
        clzTreeview = sTarget
        '   get destination item
        clzlocation = clzTreeview.PointToClient(New Point(clDargEventArg.X, clDargEventArg.Y))
        clzDestinationNode = CType(clzTreeview.GetNodeAt(clzlocation.X, clzlocation.Y), myTreeNode)
        If clzDestinationNode Is Nothing Then Exit Function
        'Get the source item
        clzSourceNode = CType(clDargEventArg.Data.GetData(GetType(myTreeNode)), myTreeNode)
        '   select item on tree...
        clzTreeview.SelectedNode = clzDestinationNode
        Return True
    End Function
#End Region


#Region "DragDrop listview object to the listview valiadition"
    ''' <summary>
    ''' True only for container objects; otherwise the function ends without Return and yields
    ''' False.
    ''' </summary>
    Private Function pCategoryIsContainer(ByVal sSourceNode As myListViewItem) As Boolean
        If sSourceNode.IsContainerObject Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' True when the item is any of the six member kinds tested; otherwise Exit Function yields
    ''' False.
    ''' </summary>
    Private Function pCategoryIsMemberObject(ByVal sItem As myListViewItem) As Boolean
        If sItem.IsGroup Or _
        sItem.IsUser Or _
        sItem.IsComputer Or _
        sItem.IsContact Or _
        sItem.IsForeignSecurityPrincipal Or _
        sItem.IsDynamicDistributionList Then

            Return True
        Else
            Exit Function
        End If
    End Function

    ''' <summary>
    ''' Returns True to allow. Example: a leaf onto a leaf is refused and a container onto a
    ''' non-container is refused, while a leaf onto a container or a container onto a container
    ''' passes.
    ''' </summary>
    Private Function pDragQualify(ByVal sSourceNode As myListViewItem) As Boolean
        'Quailify the items for dragdrop..
        If sSourceNode.IsLeafObject AndAlso clzDestinationLvitem.IsLeafObject Then
            Exit Function 'Leaf object can´t be moved to another leaf object
        End If

        If sSourceNode.IsContainerObject Then
            If Not clzDestinationLvitem.IsContainerObject Then
                Exit Function 'container can´t be droped to other objects
            End If
        End If

        'fine..
        Return True
    End Function

    ''' <summary>
    ''' Walks from sNode's parent up to the root and returns True if sAncestor is met. Example: in R
    ''' &gt; A &gt; B, checking B against A finds A as B's parent and returns True; checking A
    ''' against B passes R, reaches Nothing and returns False. A node is not its own descendant
    ''' here, so callers test identity separately.
    ''' </summary>
    Private Function pIsDescendantNode(ByVal sNode As System.Windows.Forms.TreeNode, ByVal sAncestor As System.Windows.Forms.TreeNode) As Boolean
        Dim clParent As System.Windows.Forms.TreeNode = sNode.Parent
        While clParent IsNot Nothing
            If clParent Is sAncestor Then Return True
            clParent = clParent.Parent
        End While
        Return False
    End Function

    ''' <summary>
    ''' True for any effect other than Move, including None, Copy and Link.
    ''' </summary>
    Private Function pDragEffectNoMove() As Boolean
        If Not clDargEventArg.Effect = DragDropEffects.Move Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' True if any selected item matches the destination path; with zero or one selected items it
    ''' returns False at once.
    ''' </summary>
    Private Function pLviewAnySameItem() As Boolean
        '   only checked with more than one selected item
        If Not clzSelectedListView.SelectedItems.Count > 1 Then Exit Function
        For Each Item As myListViewItem In clzSelectedListView.SelectedItems
            If pLviewNoOperation(Item) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Paths are lowercased with the current culture before comparison, so paths that differ only
    ''' in case count as the same object.
    ''' </summary>
    Private Function pLviewNoOperation(ByVal sSourceNode As myListViewItem) As Boolean
        '   source is the destination itself
        If clzDestinationLvitem.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = sSourceNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds an ADEntry from the source path and compares its RetMother, lowercased the same way,
    ''' with the destination path; a match refuses the item.
    ''' </summary>
    Private Function pLviewNoChildObject(ByVal sSourceNode As myListViewItem) As Boolean
        '   can´t move child object to its own parent
        Dim clzMyADEntry As New ADEntry(sSourceNode.AdsPath)
        If clzDestinationLvitem.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = clzMyADEntry.RetMother.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Multi-selection counterpart of pLviewLockedContainer: one locked container among the
    ''' selected items refuses them all.
    ''' </summary>
    Private Function pLviewAnyLockedContainer() As Boolean
        '   only checked with more than one selected item
        If Not clzSelectedListView.SelectedItems.Count > 1 Then Exit Function
        For Each Item As myListViewItem In clzSelectedListView.SelectedItems
            If pLviewLockedContainer(Item) Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Refuses only an item that is a container and is flagged as a critical system object;
    ''' non-containers always pass.
    ''' </summary>
    Private Function pLviewLockedContainer(ByVal sSourceNode As myListViewItem) As Boolean
        '   for locked objects
        If Not sSourceNode.IsContainer Then Exit Function
        If sSourceNode.IsCriticalSystemObject Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' True when the dragged item is a deleted object; the drop then stops before any prompt opens.
    ''' </summary>
    Private Function pDeleteObjectSource() As Boolean
        If clzSourceLvitem.IsDelobject Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Whitelist of destination kinds; a destination that matches none of them returns True and is
    ''' refused.
    ''' </summary>
    Private Function pLviewNoWritting() As Boolean
        '   can the object be moved to this destination?
        If clzDestinationLvitem.IsGroup Or _
            clzDestinationLvitem.IsUser Or _
            clzDestinationLvitem.IsComputer Or _
            clzDestinationLvitem.IsContact Or _
            clzDestinationLvitem.IsDynamicDistributionList Or _
            clzDestinationLvitem.IsForeignSecurityPrincipal Or _
            clzDestinationLvitem.IsContainer Or _
            clzDestinationLvitem.IsOrganizationalUnit Then

        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Whitelist of movable source kinds; unlike the destination list it also accepts process
    ''' items.
    ''' </summary>
    Private Function pSourceNoWritting(ByVal sSourceNode As myListViewItem) As Boolean
        '   can the object be moved at all?
        If sSourceNode.IsGroup Or _
            sSourceNode.IsUser Or _
            sSourceNode.IsComputer Or _
            sSourceNode.IsContact Or _
            sSourceNode.IsDynamicDistributionList Or _
            sSourceNode.IsForeignSecurityPrincipal Or _
            sSourceNode.IsOrganizationalUnit Or _
            sSourceNode.IsContainer Or _
            sSourceNode.IsWin32_Process Then

        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Refuses a process item over any destination except a computer; other sources always pass.
    ''' </summary>
    Private Function pWin32ProcessNoComputer(ByVal sSourceNode As myListViewItem) As Boolean
        '   only accept win32_process into computer
        If sSourceNode.IsWin32_Process Then
            If Not clzDestinationLvitem.IsComputer Then
                Return True
            End If
        End If
    End Function

#End Region

#Region "DragDrop tree object to the tree valiadition"

    ''' <summary>
    ''' Same RetMother comparison as pLviewNoChildObject, made against the destination tree node's
    ''' path.
    ''' </summary>
    Private Function pTviewNoChildObject(ByVal sSourceNode As myListViewItem) As Boolean
        '   object is already in this container
        Dim clzMyADEntry As New ADEntry(sSourceNode.AdsPath)
        If clzMyADEntry.RetMother.ToLower(System.Globalization.CultureInfo.CurrentCulture) = clzDestinationNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Tree counterpart of pLviewAnySameItem, checked only when more than one item is selected.
    ''' </summary>
    Private Function pTviewAnySameItem() As Boolean
        '   only checked with more than one selected item
        If Not clzSelectedListView.SelectedItems.Count > 1 Then Exit Function
        For Each Item As myListViewItem In clzSelectedListView.SelectedItems
            If pTviewNoOperation(Item) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Case-insensitive path match between the destination node and a selected item; a match means
    ''' the item would be dropped on itself.
    ''' </summary>
    Private Function pTviewNoOperation(ByVal sSourceNode As myListViewItem) As Boolean
        If clzDestinationNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = sSourceNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Reads clzSourceNode, so pFillVarTarget's tree overload must have run; only a container that
    ''' is a critical system object is refused.
    ''' </summary>
    Private Function pTviewLockedContainer() As Boolean
        '   for locked objects
        If Not clzSourceNode.IsContainer Then Exit Function
        If clzSourceNode.IsCriticalSystemObject Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Refuses when the destination path equals the source node's parent path or its own path. For
    ''' a root source node, the parent comparison is skipped.
    ''' </summary>
    Private Function pTviewNoOperationNode() As Boolean
        '   node dropped on its own parent or on itself
        If (clzSourceNode.Parent IsNot Nothing AndAlso CType(clzSourceNode.Parent, myTreeNode).AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = clzDestinationNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture)) OrElse _
            clzDestinationNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = clzSourceNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            Return True
        End If
    End Function
#End Region
End Class
End Namespace

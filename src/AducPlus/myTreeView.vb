' A TreeView subclass that serves many kinds of secondary form, choosing its behaviour on every
' event by the owning form's FormType flags. Expand, collapse, check and click events load
' directory children through ADChildren, fill folder nodes on demand, drive column pickers or
' forward the node to help, tutorial, exchange or remote-desktop forms. The flag IsHasRun on the
' form is shared between the expand/collapse handlers and the click handler so that one mouse
' action is not handled twice, and IsOnce pairs DragOver with DragDrop. Clone and Expand build a
' sized copy that SaveToBitmap draws into an image file.
Namespace AducPlus
Public Class myTreeView : Inherits TreeView
	''' <summary>
	''' Builder object handed this tree at construction; the tree itself never calls it.
	''' </summary>
	Public ControlBuilder As New BuildControl(Me)
	''' <summary>
	''' Context-menu handler, rebuilt on every right-click in TmouseUp.
	''' </summary>
	Private clickItem As AllClickItemGeneric
	''' <summary>
	''' Mouse position in tree client coordinates, taken from the screen position in CloneToLitem.
	''' </summary>
	Private LocalPos As Point
	''' <summary>
	''' Node under the pointer at the last right-click; CloneToLitem sets it and DoIsTnode reads it,
	''' so CloneToLitem must run first.
	''' </summary>
	Private TNodeRight As myTreeNode
	Private myForm As FormSecond
	''' <summary>
	''' Only the RootNode setter writes this; the getter does not read it.
	''' </summary>
	Private FRrootNode As myTreeNode

	Public Sub New()
		Call DoDefaults()
	End Sub

	''' <summary>
	''' This constructor fills the parent and joins Cache6; the parameterless one used by the clone
	''' methods does neither and leaves Form to be found lazily.
	''' </summary>
	Public Sub New(ByVal sForm As FormSecond)
		Me.Form = sForm
		Dock = DockStyle.Fill
		HideSelection = False
		AllowDrop = True
		Call DoDefaults()
		Localization.ListCaches.Cache6.Add(Me)
	End Sub

	''' <summary>
	''' Shared by both constructors: node images come from Form1's image list, and double buffering
	''' with painting only in WM_PAINT cuts flicker while nodes change.
	''' </summary>
	Private Sub DoDefaults()
		ImageIndex = 0
		SelectedImageIndex = 0
		ShowRootLines = False
		ImageList = My.Forms.Form1.ImageList1
		SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
	End Sub

	''' <summary>
	''' Builds a detached copy of the whole tree with the same size, look and expansion state, used
	''' as the drawing source in SaveToBitmap. Errors are reported and the partly filled copy is
	''' still returned.
	''' </summary>
	Public Function Clone() As myTreeView
		Dim ClonedTree As New myTreeView
		Try
			ClonedTree.BeginUpdate()
			ClonedTree.Size = Size
			ClonedTree.CheckBoxes = CheckBoxes
			ClonedTree.BackColor = BackColor
			ClonedTree.ShowPlusMinus = ShowPlusMinus
			ClonedTree.ImageList = ImageList

			' The root is copied bare, then CloneTnode adds copies of all descendants beneath it
			' before the root is put in the new tree.
			Dim RootNodeClone2 As myTreeNode = RootNode.CloneBare
			CloneTnode(RootNode, RootNodeClone2)
			If (RootNode.IsExpanded) Then RootNodeClone2.Expand()
			ClonedTree.Nodes.Add(RootNodeClone2)
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			ClonedTree.EndUpdate()
		End Try

		Return ClonedTree
	End Function

	''' <summary>
	''' Like Clone, but nodes come from CloneGetAcl and subtrees whose nodes are owners or rights
	''' owners are left out; size and colours are not copied and expansion is kept only for the
	''' root.
	''' </summary>
	Public Function CloneGetAcl() As myTreeView
		Dim ClonedTree As New myTreeView
		Try
			ClonedTree.BeginUpdate()

			Dim RootNodeClone2 As myTreeNode = RootNode.CloneGetAcl
			CloneGetAclNode(RootNode, RootNodeClone2)
			If (RootNode.IsExpanded) Then RootNodeClone2.Expand()
			ClonedTree.Nodes.Add(RootNodeClone2)
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			ClonedTree.EndUpdate()
		End Try

		Return ClonedTree
	End Function

	''' <summary>
	''' Only nodes whose category equals Message71 change: the image key follows expanded state, so
	''' the two event handlers that call this after collapse and expand flip the icon.
	''' </summary>
	Public Sub CheckNode(ByVal sTreeNode As myTreeNode)
		Try
			If sTreeNode.ObjCategory = Localization.StringTableTwo.Message71 Then
				If (sTreeNode.IsExpanded) Then
					sTreeNode.ImageKey = Localization.SecondaryStrings.Text005
					sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text005
				ElseIf (Not sTreeNode.IsExpanded) Then
					sTreeNode.ImageKey = Localization.SecondaryStrings.Text006
					sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text006
				End If
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Depth-first copy: each child is copied bare, attached, expanded if its source was, then its
	''' own children are copied the same way. An exception stops the walk at that point and leaves
	''' the copy partial.
	''' </summary>
	Public Sub CloneTnode(ByVal sTreeNode As myTreeNode, ByVal sClonedNode As myTreeNode)
		Try
			Dim CurrentNode As myTreeNode
			Dim CurrentNodeClone As myTreeNode

			For Each CurrentNode In sTreeNode.Nodes
				CurrentNodeClone = CurrentNode.CloneBare
				sClonedNode.Nodes.Add(CurrentNodeClone)
				If (CurrentNode.IsExpanded) Then CurrentNodeClone.Expand()
				CloneTnode(CurrentNode, CurrentNodeClone)    ' Recursive Step
			Next

		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	Public Sub CloneGetAclNode(ByVal sTreeNode As myTreeNode, ByVal sClonedNode As myTreeNode)
		Try
			Dim CurrentNode As myTreeNode
			Dim CurrentNodeClone As myTreeNode

			For Each CurrentNode In sTreeNode.Nodes
				' A node that is an owner or rights owner is skipped together with all its
				' descendants, since the recursion is only entered for copied nodes.
				If Not (CurrentNode.IsOwner = True) And Not (CurrentNode.IsRightsOwner = True) Then
					CurrentNodeClone = CurrentNode.CloneGetAcl
					sClonedNode.Nodes.Add(CurrentNodeClone)
					CloneGetAclNode(CurrentNode, CurrentNodeClone)    ' Recursive Step
				End If
			Next

		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Grows Height by each visible node's row height, recursing only into expanded nodes, so
	''' collapsed subtrees add nothing.
	''' </summary>
	Public Sub IterateExpand(ByVal sTreeNode As myTreeNode)
		Try
			Dim CurrentNode As myTreeNode
			For Each CurrentNode In sTreeNode.Nodes
				Me.Height += CurrentNode.Bounds.Height
				If (CurrentNode.IsExpanded) Then
					IterateExpand(CurrentNode)    ' Recursive Step
				End If
			Next
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Sets the height to fit every visible row: 60 plus the rows below the root. Example: a root
	''' with three children of 16 px, one expanded with two children of 16 px, gives 60 + 5 × 16 =
	''' 140.
	''' </summary>
	Public Sub Expand()
		Try
			BeginUpdate()
			Me.Height = 60
			IterateExpand(RootNode)
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			EndUpdate()
		End Try

	End Sub

	''' <summary>
	''' Draws a copy of the tree into a bitmap and lets the user save it. With sBoolSaveAsIs False
	''' the copy is first heightened to show every expanded row; with True it keeps the current
	''' size.
	''' </summary>
	Public Sub SaveToBitmap(ByVal sAskingform As FormSecond, ByVal sBoolSaveAsIs As Boolean)
		Try
			Dim TreeExpanded As myTreeView = Nothing
			Dim BitMap As Bitmap = Nothing
			Dim CurrentSaveFileDialog As SaveFileDialog = Nothing
			Try
				TreeExpanded = Clone()
				If Not (sBoolSaveAsIs = True) Then TreeExpanded.Expand()
				BitMap = New Bitmap(TreeExpanded.Width, TreeExpanded.Height)
				TreeExpanded.DrawToBitmap(BitMap, New Rectangle(New Point(0, 0), TreeExpanded.Size))

				CurrentSaveFileDialog = New SaveFileDialog
				With CurrentSaveFileDialog
					.Filter = Localization.ExtraStringResources.Value001
					.FilterIndex = 1
					.Title = Localization.FileDialogStrings.strFrInterfaceSaveFile
					.CheckPathExists = True
					Dim fileD As DialogResult = .ShowDialog()
					If (fileD = DialogResult.OK) And (Not (.FileName = String.Empty)) Then
						BitMap.Save(.FileName)
						Dim adf As New Messaging(.FileName, Localization.StringTableOne.Text18)
						Call adf.DoAddMessage()
					End If
					' The asking form is closed whether the user saved or cancelled.
					sAskingform.Close()
				End With
			Catch ex As Exception
				Dim ErrObj As New ErrControl(ex)
				Call ErrObj.FormErCon()
			Finally
				' Dialog, bitmap and cloned tree are disposed even when drawing or saving failed;
				' the outer Finally then runs DoFinish.
				If CurrentSaveFileDialog IsNot Nothing Then CurrentSaveFileDialog.Dispose()
				If BitMap IsNot Nothing Then BitMap.Dispose()
				If TreeExpanded IsNot Nothing Then TreeExpanded.Dispose()
			End Try
		Finally
			Dim myFinish As New Finish
			Call myFinish.DoFinish()
		End Try

	End Sub

	''' <summary>
	''' Loads the children of a node with a busy cursor: no-show forms get all OUs, the AD ACL form
	''' gets OUs with its three flags, and every other form gets the usual tree children. Exit Sub
	''' inside the Try still runs Finally, so the cursor is always reset.
	''' </summary>
	Public Sub ExpandTnode(ByVal sTreeNode As myTreeNode)
		Try
			Form.CurSet(True)
			If Form.FormType.IsNoShow Then
				Dim ouChildren As New ADChildren(sTreeNode)
				Call ouChildren.AllOUs()
				Exit Sub
			ElseIf Form.FormType.TypeIsGetAdAclsAndAclactivedirectory Then
				Dim ouChildren As New ADChildren(sTreeNode)
				Call ouChildren.AllOUs(True, False, False)
				Exit Sub
			End If
			Dim nodeChildren As New ADChildren(sTreeNode)
			Call nodeChildren.TviewChildren()
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			Form.CurSet(False)
		End Try
	End Sub

	''' <summary>
	''' Adds a root for the column picker, lets ColumnNodesAd fill it with category and column
	''' nodes, then opens it.
	''' </summary>
	Public Sub DoCreateAdColumnsRoot()
		Try
			Dim RootColNode As New myTreeNode(Localization.InterfaceStrings2.strFrInterfaceChoose)
			Nodes.Add(RootColNode)
			Localization.Helpers.ToPageHelper.ColumnNodesAd(RootColNode)
			RootColNode.Expand()
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try

	End Sub

	''' <summary>
	''' Checks each column node whose Identifier matches a column already shown in the list view and
	''' opens its category. Exit For leaves only the inner loop, so a column matching in two
	''' categories is checked in both.
	''' </summary>
	Public Sub DoLoadHeaders(ByVal sListView As myListView)
		Try
			For Each colHeader As myListViewColumnHeader In sListView.Columns
				For Each pNode As myTreeNode In RootNode.Nodes
					If (pNode.PropData.IsRootNode) Then
						For Each sNode As myTreeNode In pNode.Nodes
							If (colHeader.PropData.Identifier = sNode.PropData.Identifier) Then
								sNode.Checked = True
								sNode.Parent.Expand()
								Exit For
							End If
						Next
					End If
				Next
			Next
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' A category node becomes checked when all its children are checked; a category with no
	''' children is checked too, as the flag starts True.
	''' </summary>
	Public Sub DoLoadParent(ByVal sTreeNode As myTreeNode)
		Try
			For Each sNode As myTreeNode In sTreeNode.Nodes
				If sNode.PropData.IsRootNode Then
					Dim Hasparents As Boolean = True
					For Each rNode As myTreeNode In sNode.Nodes
						If Not rNode.Checked Then
							Hasparents = False
							Exit For
						End If
					Next
					If Hasparents Then sNode.Checked = True
				End If
			Next

		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' The given node becomes checked when every category child is checked; non-category children
	''' are ignored, and with no categories it is checked.
	''' </summary>
	Public Sub DoLoadRoot(ByVal sTreeNode As myTreeNode)
		Try

			Dim HasNodes As Boolean = True
			For Each sNode As myTreeNode In sTreeNode.Nodes
				If sNode.PropData.IsRootNode Then
					If Not sNode.Checked Then
						HasNodes = False
						Exit For
					End If
				End If
			Next
			If HasNodes Then sTreeNode.Checked = True
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Joins the property names of checked column nodes into one separator-delimited string, stores
	''' it as the ColumnHeaders setting and writes SettingAdColumns to the registry.
	''' </summary>
	Public Sub DoSaveColumns()
		Try
			Dim strColumns As String = String.Empty
			For Each pNode As myTreeNode In RootNode.Nodes
				If pNode.PropData.IsRootNode Then
					For Each sNode As myTreeNode In pNode.Nodes
						If sNode.Checked Then
							' The joined string and the name are both closed by separators, so only
							' a name already added whole is not added again.
							If Not (strColumns + Localization.Separators.ColumnSeparator).Contains(Localization.Separators.ColumnSeparator + sNode.PropData.PropName + Localization.Separators.ColumnSeparator) Then strColumns = strColumns + Localization.Separators.ColumnSeparator + sNode.PropData.PropName
						End If
					Next
				End If
			Next
			' Every name is added with a separator in front, so the first is removed: writing the
			' separator as S, "SnameSmail" becomes "nameSmail". An empty result is stored as it
			' is.
			If Not strColumns = String.Empty Then
				If strColumns.StartsWith(Localization.Separators.ColumnSeparator) Then strColumns = Replace(strColumns, Localization.Separators.ColumnSeparator, String.Empty, 1, 1)
			End If
			Localization.Helpers.AppHelper.AppProps.DoSetProp(Localization.ControlNames.ColumnHeaders, strColumns)
			Call Reg.SetRegistry(Localization.ControlNames.ColumnsValueName, Localization.ControlNames.RegistryKeyPath, Localization.Helpers.AppHelper.SettingAdColumns)
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			Dim myFinish As New Finish
			Call myFinish.DoFinish()
		End Try

	End Sub

	''' <summary>
	''' Finds the node under the mouse pointer and returns its list-item copy, or Nothing when the
	''' pointer is over no node; TNodeRight is left set either way.
	''' </summary>
	Public Function CloneToLitem() As myListViewItem
		LocalPos = PointToClient(MousePosition)  'point orig tview
		TNodeRight = GetNodeAt(LocalPos.X, LocalPos.Y)
		If TNodeRight Is Nothing Then Return Nothing  'daca in treeview nu sunt elem nici in listview nu sunt
		Return TNodeRight.CloneToLitem
	End Function

	''' <summary>
	''' Right-click on the tree: builds the context menu for the node under the pointer. Help and
	''' tutorial forms outside edit mode skip all of it.
	''' </summary>
	Public Sub TmouseUp()
		Try
			If DoIsTutorialTnode() Then Exit Sub
			If DoIsHelpTnode() Then Exit Sub
			Form.CurSet(True)
			clickItem = New AllClickItemGeneric(Form, Me, CloneToLitem())
			clickItem.ClearAll()
			' ClearAll and CatchData run even when no node is under the pointer; only the menu
			' steps below need a node.
			Call clickItem.CatchData()
			If Not DoIsTnode() Then Exit Sub
			clickItem.AddToFrLItems()
			clickItem.SetMenuHandler()
			clickItem.LoadConMenuStrip()
			clickItem.ShowConMenuStrip()
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			Form.CurSet(False)
		End Try
	End Sub

	''' <summary>
	''' Fills a folder node on first expansion: a placeholder child marks an unloaded node, and once
	''' it is removed the owning ACL or copy form adds the real subfolders. A node already loaded
	''' has no placeholder and is left as it is.
	''' </summary>
	Public Sub TnodeFolders(ByVal sTreeNode As myTreeNode)
		Try
			Form.CurSet(True)
			Form.myTreeView1.SelectedNode = sTreeNode
			Form.PublicNode = sTreeNode
			Form.myTreeView1.BeginUpdate()
			If sTreeNode.FirstNode.Text = Localization.Labels.PlaceholderNode Then
				sTreeNode.FirstNode.Remove()
				If (sTreeNode.FolderData IsNot Nothing) Then
					If Form.FormType.TypeIsGetFsAclsAndAclFileSystem() Then
						Form.FormGetFileSystemAcls.AddSubDirs(sTreeNode.FolderData.Path)
					ElseIf Form.FormType.TypeIsCopyToAndCopyToComputer Then
						Form.FormCopyToComputer.AddSubDirs(sTreeNode.FolderData.Path)
					End If
				End If
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			Form.myTreeView1.EndUpdate()
			Form.CurSet(False)
		End Try
	End Sub

	''' <summary>
	''' Shows the children of a clicked directory node in the form's list view, using a threaded
	''' fill when the list has a timely property. With sBoolAddToArray the node is also added to
	''' IwzList and ToolButton3 is disabled.
	''' </summary>
	Public Sub AdTnodeClick(ByVal sTreeNode As myTreeNode, ByVal sBoolAddToArray As Boolean)
		Try
			Form.myListView1.Cursor = Cursors.Default
			Form.CurSet(True)
			SelectedNode = sTreeNode
			Form.PublicNode = sTreeNode

			' Cache3 is reset so that it holds only the clicked node's list item.
			Localization.ListCaches.Cache3.Clear()
			Localization.ListCaches.Cache3.Add(sTreeNode.CloneToLitem)
			If Form.FormType.TypeIsToolAduc Then
				If Form.myListView1.HasTimelyProp Then
					Dim myFill As New FillFromThread(Form)
					Call myFill.DoAll()
				Else
					Dim myChildren As New ADChildren(sTreeNode)
					Call myChildren.LviewChildren(Form.myListView1, Form.myToolStripStatusLabel1)
				End If
			ElseIf Form.FormType.IsNoShow Then
				Dim myChildren As New ADChildren(sTreeNode)
				Call myChildren.AllOUs()
			ElseIf Form.FormType.IsSecurity Then
				Form.myLabel1.Text = String.Empty
				Form.myButton1.Enabled = False
				Form.myButton3.Enabled = False
				Dim myChildren As New ADChildren(sTreeNode)
				Call myChildren.LviewChildren(Form.myListView1, Nothing)
			Else
				Dim myChildren As New ADChildren(sTreeNode)
				Call myChildren.LviewChildren(Form.myListView1, Form.myToolStripStatusLabel1)
			End If
			If Form.FormType.TypeIsToolAduc Or Form.FormType.IsSplitForm Then
				Form.myLabel1.Text = Form.PublicNode.Text
				If sBoolAddToArray Then
					Localization.ListCaches.IwzList.Add(sTreeNode)
					If Form.myToolStrip1 IsNot Nothing Then Localization.UiControls.ToolButton3.Enabled = False
				End If
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			Form.CurSet(False)
		End Try
	End Sub

	''' <summary>
	''' Marks IsHasRun for tool, security, no-show and picker forms so that the NodeMouseClick
	''' raised by the same click on the expander is ignored.
	''' </summary>
	Private Sub NODEcollapsing(ByVal a As Object, ByVal b As TreeViewCancelEventArgs) Handles MyBase.BeforeCollapse
		If Form Is Nothing Then Exit Sub
		If Not (Form.FormType.IsTool Or Form.FormType.IsSecurity Or Form.FormType.IsNoShow Or Form.FormType.IsPickFromTreeview) Then Exit Sub
		Form.IsHasRun = True
	End Sub

	''' <summary>
	''' Most form types only set IsHasRun for the same reason; help forms swap the node's icon
	''' instead.
	''' </summary>
	Private Sub NODEcollapsed(ByVal a As Object, ByVal b As TreeViewEventArgs) Handles MyBase.AfterCollapse
		Try
			If Form Is Nothing Then Exit Sub
			If Form.FormType.IsTwoLists Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsComputerInfo Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsPickFromTreeview Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsAcls Then
				Form.IsHasRun = True
			ElseIf Form.FormType.TypeIsCopyToAndCopyToComputer Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsHelp Then
				Call CheckNode(b.Node)
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Loads children before a node opens, only while the form's IsCanRun allows it. AD types call
	''' ExpandTnode, folder types call TnodeFolders, and the AD ACL form skips nodes already marked
	''' IsChecked.
	''' </summary>
	Private Sub NODEexpanding(ByVal a As Object, ByVal b As TreeViewCancelEventArgs) Handles MyBase.BeforeExpand
		Try
			If Form Is Nothing Then Exit Sub
			If Not Form.IsCanRun Then Exit Sub
			Dim CurrentTnodeClicked As myTreeNode = b.Node
			If (Form.FormType.IsTool Or Form.FormType.IsSecurity Or Form.FormType.IsNoShow Or Form.FormType.IsPickFromTreeview Or Form.FormType.TypeIsProfileAndCreateFromTreeview) Then
				If Form.IsCanRun Then ExpandTnode(CurrentTnodeClicked)
				Form.IsHasRun = True
			ElseIf Form.FormType.TypeIsGetAdAclsAndAclactivedirectory Then
				If CurrentTnodeClicked.IsChecked Then Exit Sub
				If Form.IsCanRun Then ExpandTnode(CurrentTnodeClicked)
				Form.IsHasRun = True
			ElseIf (Form.FormType.TypeIsCopyToAndCopyToComputer Or Form.FormType.TypeIsGetFsAclsAndAclFileSystem) Then
				If Form.IsCanRun Then Call TnodeFolders(CurrentTnodeClicked)
				Form.IsHasRun = True
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Mirrors NODEcollapsed after an expansion, gated by IsCanRun like the expanding handler.
	''' </summary>
	Private Sub NODEexpanded(ByVal a As Object, ByVal b As TreeViewEventArgs) Handles MyBase.AfterExpand
		Try
			If Form Is Nothing Then Exit Sub
			If Not Form.IsCanRun Then Exit Sub
			If Form.FormType.IsTwoLists Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsComputerInfo Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsAcls Then
				Form.IsHasRun = True
			ElseIf Form.FormType.TypeIsCopyToAndCopyToComputer Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsPickFromTreeview Then
				Form.IsHasRun = True
			ElseIf Form.FormType.IsHelp Then
				Call CheckNode(b.Node)
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' In checkbox pickers, checking a node that has children selects them all and opens it, and
	''' unchecking deselects them and closes it. A node with the same text as the first top-level
	''' node stays open. BeginUpdate pairs with the EndUpdate in Finally, which also runs after the
	''' early exits.
	''' </summary>
	Private Sub NODEchecking(ByVal a As Object, ByVal b As TreeViewCancelEventArgs) Handles MyBase.BeforeCheck
		Try
			If Form Is Nothing Then Exit Sub
			Dim CurrentTnodeClicked As myTreeNode = b.Node
			If (Form.FormType.IsTwoLists Or Form.FormType.IsColumns Or Form.FormType.IsComputerInfo) Then
				BeginUpdate()
				If Form.IsDoNot Then Exit Sub
				If Not b.Node.Checked Then
					If b.Node.GetNodeCount(False) = 0 Then Exit Sub
					Localization.Helpers.ToPageHelper.FindAndSelect(CurrentTnodeClicked)
					CurrentTnodeClicked.Expand()
				ElseIf b.Node.Checked Then
					Localization.Helpers.ToPageHelper.FindAndDeSelect(CurrentTnodeClicked)
					If CurrentTnodeClicked.Text = Nodes(0).Text Then Exit Sub
					CurrentTnodeClicked.Collapse()
				End If
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()

		Finally
			EndUpdate()
		End Try
	End Sub

	''' <summary>
	''' On exchange forms, a check change is forwarded to the distribution-list builder unless the
	''' node is flagged IsDoNot. Condition forms are excluded unless they are also filter forms, as
	''' the filter test comes first.
	''' </summary>
	Private Sub NODEchecked(ByVal a As Object, ByVal b As TreeViewEventArgs) Handles MyBase.AfterCheck
		Try
			If Form Is Nothing Then Exit Sub
			Dim CurrentTnodeClicked As myTreeNode = b.Node
			If Form.FormType.IsExchange Then
				If Form.FormType.TypeIsExchangeAndLdapAndExchangeFilter Then
					If CurrentTnodeClicked.IsDoNot Then Exit Sub
					Form.FormExchange.ADDynamicDisList.NodeClick(CurrentTnodeClicked)
				ElseIf Not (Form.FormType.TypeIsExchangeAndCondition) Then
					If CurrentTnodeClicked.IsDoNot Then Exit Sub
					Form.FormExchange.ADDynamicDisList.NodeClick(CurrentTnodeClicked)
				End If
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Right-clicks open the context menu only on forms that allow it; IsHasRun is cleared after
	''' every mouse-up on those forms.
	''' </summary>
	Private Sub NODEmouseUp(ByVal a As Object, ByVal b As MouseEventArgs) Handles MyBase.MouseUp
		If Form Is Nothing Then Exit Sub
		If Not Form.FormType.IsTreeviewRightClick Then Exit Sub
		If b.Button = MouseButtons.Right Then Call TmouseUp()
		Form.IsHasRun = False
	End Sub

	''' <summary>
	''' Dispatches a click by form type. A left click on tool and AD-picker forms loads the node's
	''' children into the list, unless IsHasRun shows that the click came from an expand or
	''' collapse; the flag is then cleared. A right click only selects the node.
	''' </summary>
	Private Sub NODEmouseclick(ByVal a As Object, ByVal b As TreeNodeMouseClickEventArgs) Handles MyBase.NodeMouseClick
		Try
			If Form Is Nothing Then Exit Sub
			Dim CurrentTnodeClicked As myTreeNode = b.Node
			If Form.FormType.IsExchange Then
				If Form.FormType.TypeIsExchangeAndCondition Then
					CurrentTnodeClicked.BeginEdit()
				End If
			ElseIf Form.FormType.IsRDPprops Then
				If b.Button = MouseButtons.Left Then Form.FormRemoteDesktopProps.NodeReact(CurrentTnodeClicked)
			ElseIf Form.FormType.IsTool Then
				If Not b.Button = MouseButtons.Right Then
					If Not Form.IsHasRun Then
						Form.myListView1.AdsPath = CurrentTnodeClicked.AdsPath
						Call AdTnodeClick(CurrentTnodeClicked, True)
					End If
					Form.IsHasRun = False  ' nu placea 2 click pe tv
				Else
					If Not SelectedNode Is CurrentTnodeClicked Then SelectedNode = CurrentTnodeClicked
				End If
			ElseIf Form.FormType.IsNoShow Or Form.FormType.IsSecurity Or Form.FormType.TypeIsProfileAndCreateFromTreeview Or Form.FormType.TypeIsGetAdAclsAndAclactivedirectory Then
				If Not b.Button = MouseButtons.Right Then
					' Nodes marked IsChecked are not loaded on click.
					If CurrentTnodeClicked.IsChecked Then Exit Sub
					If Not Form.IsHasRun Then
						Call AdTnodeClick(CurrentTnodeClicked, False)
					End If
					Form.IsHasRun = False  ' nu placea 2 click pe tv
				Else
					If Not SelectedNode Is CurrentTnodeClicked Then SelectedNode = CurrentTnodeClicked
				End If
			ElseIf Form.FormType.TypeIsEventViewerAndOpenEvent Then
				If Not SelectedNode Is CurrentTnodeClicked Then SelectedNode = CurrentTnodeClicked
				Dim I As Integer
				For I = 0 To Nodes.Count - 1
					Dim topNode As myTreeNode = Nodes(I)
					If SelectedNode.Checked Then
						If SelectedNode Is topNode Then
							If Not topNode.EventID = 1002 Then
								Dim F As Integer
								For F = I + 1 To Nodes.Count - 1
									Dim laterNode As myTreeNode = Nodes(F)
									If laterNode.EventID = 1002 Then
										laterNode.Checked = True
										Exit Sub
									End If
								Next
								Exit Sub
							End If
						End If
					End If
				Next

			ElseIf (Form.FormType.IsGetFsAcls Or Form.FormType.TypeIsCopyToAndCopyToComputer Or Form.FormType.IsPickFromTreeview) Then
				If Not b.Button = MouseButtons.Right Then
					If Not CurrentTnodeClicked.IsExpanded Then
						If Not Form.IsHasRun Then
							CurrentTnodeClicked.Expand()
							Exit Sub
						End If
					ElseIf CurrentTnodeClicked.IsExpanded Then
						If Not Form.IsHasRun Then
							CurrentTnodeClicked.Collapse()
							Exit Sub
						End If
					End If
				Else
					If Not SelectedNode Is CurrentTnodeClicked Then SelectedNode = CurrentTnodeClicked
				End If
			ElseIf Form.FormType.IsHelp Then
				If Not b.Button = MouseButtons.Right Then
					If CurrentTnodeClicked.IsExpanded Then
						CurrentTnodeClicked.Collapse()
						Exit Sub
					ElseIf CurrentTnodeClicked Is RootNode Then
						CurrentTnodeClicked.Expand()
					End If
					Form.FormHelp.NodeClick(CurrentTnodeClicked)
				End If
			ElseIf Form.FormType.IsTutorial Then
				If Not b.Button = MouseButtons.Right Then Form.FormTutorial.NodeClick(CurrentTnodeClicked)
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' A drop from the membership drawing is ignored. On the ADUC tool a drop is handled only if
	''' DragOver set IsOnce, and the flag is then cleared so one drag is dropped once. Help and
	''' tutorial drops always go to their handlers.
	''' </summary>
	Private Sub xDragDrop(ByVal a As Object, ByVal b As DragEventArgs) Handles MyBase.DragDrop
		Try
			If Form Is Nothing Then Exit Sub
			If b.Data.GetDataPresent(GetType(DrawAddMembership)) Then Exit Sub
			If Form.FormType.TypeIsToolAduc Then
				If Form.IsOnce Then
					Dim Dragdrop As New DragDropObjects(b)
					Call Dragdrop.TviewDragDrop(a)
				End If
				Form.IsOnce = False
			ElseIf Form.FormType.IsHelp Then
				Dim Dragdrop As New DragDropObjects(b)
				Call Dragdrop.TviewDragDropHelp(a)
			ElseIf Form.FormType.IsTutorial Then
				Dim Dragdrop As New DragDropObjects(b)
				Call Dragdrop.TviewDragDropTutorial(a)
			End If
		Catch ex As Exception
			Dim ErrObj As New ErrControl(ex)
			Call ErrObj.FormErCon()
		Finally
			Dim myFinish As New Finish
			Call myFinish.DoFinish()
		End Try
	End Sub

	''' <summary>
	''' Only the ADUC tool form gets past the second check. List items other than Win32 processes go
	''' through LviewToTview, membership drawings get no effect, and other data is left to the final
	''' test.
	''' </summary>
	Private Sub xDragEnter(ByVal a As Object, ByVal b As DragEventArgs) Handles MyBase.DragEnter
		If Form Is Nothing Then Exit Sub
		If Not Form.FormType.TypeIsToolAduc Then Exit Sub
		If b.Data.GetDataPresent(GetType(DrawAddMembership)) Then
			b.Effect = DragDropEffects.None
		ElseIf b.Data.GetDataPresent(GetType(myListViewItem)) Then
			Dim ccIdObj As myListViewItem = b.Data.GetData(GetType(myListViewItem))
			If Not ccIdObj.IsWin32_Process Then
				Dim Dragdrop As New DragDropObjects(b)
				Call Dragdrop.LviewToTview(a)
			End If
		Else
			If (Form.FormType.IsHelp AndAlso Localization.EditModes.HelpEditing = True) Or (Form.FormType.IsTutorial AndAlso Localization.EditModes.TutorialEditing = True) Then
				b.Effect = DragDropEffects.Move
			Else
				b.Effect = DragDropEffects.None
			End If
		End If
	End Sub

	''' <summary>
	''' While dragging over the ADUC tool, IsOnce is set so the following DragDrop runs; list items
	''' go through LviewToTview, other data through TviewToTview.
	''' </summary>
	Private Sub xDragOver(ByVal a As Object, ByVal b As DragEventArgs) Handles MyBase.DragOver
		If Form Is Nothing Then Exit Sub
		If b.Data.GetDataPresent(GetType(DrawAddMembership)) Then Exit Sub
		If Form.FormType.TypeIsToolAduc Then
			Form.IsOnce = True
			If b.Data.GetDataPresent(GetType(myListViewItem)) Then
				Dim ccIdObj As myListViewItem = b.Data.GetData(GetType(myListViewItem))
				If Not ccIdObj.IsWin32_Process Then
					Dim Dragdrop As New DragDropObjects(b)
					Call Dragdrop.LviewToTview(a)
				End If
			Else
				Dim Dragdrop As New DragDropObjects(b)
				Call Dragdrop.TviewToTview(a)
			End If
		ElseIf Form.FormType.IsHelp Then
			Dim Dragdrop As New DragDropObjects(b)
			Call Dragdrop.TviewToTviewHelp(a)
		ElseIf Form.FormType.IsTutorial Then
			Dim Dragdrop As New DragDropObjects(b)
			Call Dragdrop.TviewToTviewTutorial(a)
		End If
	End Sub

	''' <summary>
	''' A node may be dragged only on the ADUC tool, or on help and tutorial forms in edit mode.
	''' </summary>
	Private Sub NODEdrag(ByVal a As Object, ByVal b As ItemDragEventArgs) Handles MyBase.ItemDrag
		If Form Is Nothing Then Exit Sub
		If (Form.FormType.TypeIsToolAduc) OrElse (Form.FormType.IsHelp AndAlso Localization.EditModes.HelpEditing = True) OrElse (Form.FormType.IsTutorial AndAlso Localization.EditModes.TutorialEditing = True) Then
			DoDragDrop(b.Item, DragDropEffects.Move)
		End If
	End Sub

	''' <summary>
	''' In tutorial viewing mode the cursor becomes a hand only over a node's label; GetNodeAt
	''' returns the node for its whole row, so Bounds narrows it to the label.
	''' </summary>
	Private Sub NODEmouseMove(ByVal a As Object, ByVal B As MouseEventArgs) Handles MyBase.MouseMove
		If Form Is Nothing Then Exit Sub
		If Not Form.FormType.IsTutorial Then Exit Sub
		If Localization.EditModes.TutorialEditing = True Then Exit Sub
		Dim MPos As New Point(B.X, B.Y)
		Dim Tnode As myTreeNode = GetNodeAt(MPos)
		If Tnode Is Nothing Then
			Form.Cursor = Cursors.Default
			Exit Sub
		End If
		If Tnode.Bounds.Contains(MPos) Then
			Form.Cursor = Cursors.Hand
		Else
			Form.Cursor = Cursors.Default
		End If
	End Sub

	Private Sub NODEmouseLeave(ByVal a As Object, ByVal B As EventArgs) Handles MyBase.MouseLeave
		If Form Is Nothing Then Exit Sub
		If Not Form.FormType.IsTutorial Then Exit Sub
		If Localization.EditModes.TutorialEditing = True Then Exit Sub
		Form.Cursor = Cursors.Default
	End Sub

#Region " Public Properties "
	''' <summary>
	''' Lazy: when no form was given, the containing form is looked up on first use, so it is
	''' Nothing until the tree is placed on a form. Setting Nothing also falls back to the
	''' containing form.
	''' </summary>
	Public Property Form As FormSecond
		Get
			If myForm Is Nothing Then Me.myForm = Me.FindForm
			Return Me.myForm
		End Get
		Set(value As FormSecond)
			If value Is Nothing Then value = Me.FindForm
			Me.myForm = value
		End Set
	End Property

	''' <summary>
	''' Always the first top-level node, whatever was set; reading it fails while the tree has no
	''' nodes.
	''' </summary>
	Public Property RootNode As myTreeNode
		Get
			Return CType(MyBase.Nodes(0), myTreeNode)
		End Get
		Set(ByVal value As myTreeNode)
			Me.FRrootNode = value
		End Set
	End Property
#End Region

#Region " Private DoIsTnode "
	''' <summary>
	''' Returns True and selects the right-clicked node when TNodeRight was found; otherwise returns
	''' False by falling through.
	''' </summary>
	Private Function DoIsTnode() As Boolean
		If (TNodeRight Is Nothing) Then Exit Function
		SelectedNode = TNodeRight
		Form.PublicNode = TNodeRight
		Return True
	End Function
#End Region

#Region " Private DoIsTutorialTnode "
	''' <summary>
	''' True only on a tutorial form outside edit mode, which makes TmouseUp skip the context menu;
	''' other forms get False.
	''' </summary>
	Private Function DoIsTutorialTnode() As Boolean
		If Not Form.FormType.IsTutorial Then Return Nothing
		If Localization.EditModes.TutorialEditing Then Exit Function
		Return True
	End Function
#End Region

#Region " Private DoIsHelpTnode "
	''' <summary>
	''' Same test as DoIsTutorialTnode, for help forms and help edit mode.
	''' </summary>
	Private Function DoIsHelpTnode() As Boolean
		If Not Form.FormType.IsHelp Then Return Nothing
		If Localization.EditModes.HelpEditing Then Exit Function
		Return True
	End Function
#End Region

End Class
End Namespace

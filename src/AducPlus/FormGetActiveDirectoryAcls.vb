' Builds and filters a tree of directory containers that shows, under each container, its owner
' and the principals named in its access rules, for a Windows Forms window. The tree comes either
' from the directory (a root plus child containers) or from an XML file. A worker routine walks
' containers to a chosen depth, reads their security descriptors, and resolves each SID to a
' display node: first from the cached list, then by directory search, then from a known-SID table,
' and finally as a bare SID. Resolved owners and principals are stored on each container node and
' collected, deduplicated by SID, into a sorted list that feeds the combo box. Filtering removes
' and reinserts these principal nodes as children of included containers, according to the checked
' list, the combo selection and the textbox user's group SIDs. BeginRun and EndRun bracket most
' operations, freezing tree painting and suppressing combo-driven filtering until the work ends.
Imports System.DirectoryServices
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace AducPlus
Public Class FormGetActiveDirectoryAcls

    ''' <summary>
    ''' Bundles the form's controls with the state that every method here reads and writes. Because
    ''' it is a Structure, assigning it or passing it ByVal copies the fields. The ArrayList fields
    ''' still point to the same list objects after such a copy, so changes to list contents are
    ''' shared between copies.
    ''' </summary>
    Public Structure Info
        Public Form As FormSecond
        Public tView As myTreeView
        Public tBox As myTextbox
        Public cBox As myComboBox
        Public InheritedItem As myListViewItem
        ''' <summary>
        ''' RootNode is the top of the displayed tree. StartNode is set only on the Info copy that
        ''' RunThread receives.
        ''' </summary>
        Public RootNode, StartNode As myTreeNode
        Public AddDomain As AddDomain
        Public CheckItem As myListViewItem
        ''' <summary>
        ''' Gate checked by FilterOnCombobox. BeginRun and BeforeThread set it to False, and EndRun
        ''' and AfterThread set it back to True, so combo events raised during rebinding or loading
        ''' do not start a filter pass.
        ''' </summary>
        Public IsComboboxRun As Boolean
        ''' <summary>
        ''' Set by the first BeforeThread, so the controls are enabled only once.
        ''' </summary>
        Public ThreadHasRun As Boolean
        Public IsExcludeEveryOne As Boolean
        Public IsExcludeAuthenticatedUsers As Boolean
        ''' <summary>
        ''' Running total filled by GetStatusCounter. FillStatusStrip resets it to 0 after display,
        ''' so every count starts from zero.
        ''' </summary>
        Public Counter As Integer
        ''' <summary>
        ''' Cloned owner and rights-owner nodes, unique by SID (case-insensitive) and kept sorted.
        ''' This list feeds the combo box and is the first cache searched when resolving a SID.
        ''' </summary>
        Public arrDropDownRightsOwners As ArrayList
        Public arrAdNodes As ArrayList
        ''' <summary>
        ''' SIDs used by the textbox filter: the chosen object's effective group SIDs, its own SID
        ''' and, optionally, two well-known SIDs.
        ''' </summary>
        Public arrMemberOf As ArrayList

        ''' <summary>
        ''' Pulls the controls and the inherited list item from the form. InstArrays must run here
        ''' because the lists are Nothing in a new Structure value.
        ''' </summary>
        Public Sub New(sForm As FormSecond)
            Form = sForm
            tView = Form.myTreeView1
            tBox = Form.myTextbox1
            cBox = Form.myComboBox1
            InheritedItem = Form.InheritedItem
            AddDomain = InheritedItem.AddDomain
            InstArrays()
        End Sub
        Public Sub InstArrays()
            arrDropDownRightsOwners = New ArrayList()
            arrAdNodes = New ArrayList()
            arrMemberOf = New ArrayList()
        End Sub
    End Structure
    Public myInfo As Info
    Public Sub New(ByVal sForm As FormSecond)
        myInfo = New Info(sForm)
    End Sub

    ''' <summary>
    ''' Full load of a directory-based tree: the root is resolved, its child containers are added,
    ''' and then the form is shown. The whole sequence runs inside one BeginRun/EndRun pair, and
    ''' EndRun runs even if a step fails.
    ''' </summary>
    Public Sub LoadToForm()
        Try
            BeginRun(True)
            LoadRoot()
            AddNodesToRoot()
            myInfo.Form.Show()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub

    Public Sub LoadRoot()
        ' Marks the root so that ACL data is read for it. Only roots whose category equals
        ' Message09 get their text replaced by the DNS domain name derived from their path.
        myInfo.RootNode = New ADEntry(myInfo.InheritedItem.AdsPath).RetNode
        myInfo.RootNode.IsGetAcl = True
        If myInfo.RootNode.ObjCategory <> Localization.StringTableTwo.Message09 Then
            Exit Sub
        End If
        Dim mDomain As New ADDomain
        myInfo.RootNode.Text = mDomain.GetDomainFromPath(myInfo.RootNode.AdsPath).DnsDomain
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from scratch. The view, the root's children and the dropdown list are all
    ''' cleared first, so repeated calls do not stack duplicate nodes or stale principals. After the
    ''' children are loaded, the root is expanded and re-added, and the combo box is reset to only
    ''' the blank entry.
    ''' </summary>
    Public Sub AddNodesToRoot()
        Try
            myInfo.tView.Nodes.Clear()
            myInfo.RootNode.Nodes.Clear()
            myInfo.arrDropDownRightsOwners.Clear()
            Dim myADChildren As New ADChildren(myInfo.RootNode)
            myADChildren.AllOUs(True, False, False)
            myInfo.RootNode.Expand()
            myInfo.tView.Nodes.Add(myInfo.RootNode)
            LoadCombo()
            myInfo.Form.Text = Localization.InterfaceStrings2.strFrInterfaceACLsof(myInfo.tView.RootNode.Text)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Binds a list that holds only the blank "everything" entry. DataSource is set to Nothing
    ''' first so the new list is rebound even when the control already has a source.
    ''' </summary>
    Public Sub LoadCombo()
        Try
            Dim mArrDropDownRightsOwners As New ArrayList
            mArrDropDownRightsOwners.Insert(0, New AddRightsOwners(String.Empty, String.Empty, String.Empty, Nothing))
            myInfo.cBox.DataSource = Nothing
            myInfo.cBox.DataSource = mArrDropDownRightsOwners
            myInfo.cBox.DisplayMember = Localization.ResourceStrings.ResourceStringLowerB
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Writes a copy of the tree, taken through CloneGetAcl, to the given file. The displayed tree
    ''' is not changed.
    ''' </summary>
    Public Sub SaveToXml(strFileName As String)
        Try
            BeginRun(True)
            Localization.Helpers.TViewDataProcessingHelper.SaveTreeViewAclData(myInfo.tView.CloneGetAcl, strFileName)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the tree with the contents of an XML file and rebuilds everything that is not
    ''' stored as plain nodes. Returns True only when the whole sequence finishes. The early exit
    ''' and any exception leave the default False.
    ''' </summary>
    Public Function LoadFromXml(strFileName As String) As Boolean
        Try
            BeginRun(True)
            myInfo.tView.Nodes.Clear()
            Localization.Helpers.TViewDataProcessingHelper.LoadTreeViewAclData(myInfo.tView, strFileName)
            ' A root whose image key equals this concatenated value makes the file count as the
            ' wrong kind. The form is closed and a message is shown instead of loading.
            If myInfo.tView.RootNode.ImageKey = Localization.StringTableTwo.Message04 & Localization.SecondaryStrings.Text001 Then
                myInfo.Form.Close()
                Dim A As New MessageAsker(Nothing)
                A.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceADWrongXmlFile, Localization.InterfaceStrings2.strFrInterfaceInformation)
                Exit Function
            End If
            ' The order matters. Owner links are restored first. Then each checked node gets an
            ' empty rights-owner list, which LoadRightsOwnerArray then fills from its rights-owner
            ' children. Only after that can the dropdown list be rebuilt from these links.
            LoadOwnerNode(myInfo.tView.RootNode)
            InstantiateRightsOwnerArray(myInfo.tView.RootNode)
            LoadRightsOwnerArray(myInfo.tView.RootNode)
            LoadXmlToComboArray(myInfo.tView.RootNode)
            SetForm()
            DropDown()
            ' False is passed because this method's own BeginRun(True) already froze the tree. A
            ' nested freeze would be closed early by a second EndRun.
            FilterTree(False)
            myInfo.Form.Show()
            myInfo.Form.Refresh()
            LoadFromXml = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Function

    ''' <summary>
    ''' Sets the title from the root text, rebinds the blank combo entry, and enables the filter
    ''' controls. LoadFromXml calls it after the node links are rebuilt.
    ''' </summary>
    Public Sub SetForm()
        Try
            myInfo.Form.Text = Localization.InterfaceStrings2.strFrInterfaceACLsof(myInfo.tView.RootNode.Text)
            LoadCombo()
            myInfo.Form.myButton1.Enabled = True
            myInfo.Form.myTextbox1.Enabled = True
            myInfo.Form.myComboBox1.Enabled = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the whole subtree depth-first. Each child flagged IsOwner is linked to its parent
    ''' through OwnerAsNode, rebuilding a relation that the XML holds only as a child node.
    ''' </summary>
    Public Sub LoadOwnerNode(sTreeNode As myTreeNode)
        Try
            For Each dNode As myTreeNode In sTreeNode.Nodes
                If dNode.IsOwner Then
                    Dim mParentNode As myTreeNode = dNode.Parent
                    mParentNode.OwnerAsNode = dNode
                End If
                LoadOwnerNode(dNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Gives every checked node in the subtree a fresh, empty rights-owner list. Unchecked nodes
    ''' keep whatever they had.
    ''' </summary>
    Public Sub InstantiateRightsOwnerArray(sTreeNode As myTreeNode)
        Try
            If sTreeNode.IsChecked Then sTreeNode.ArrRightsOwners = New ArrayList
            For Each dNode As myTreeNode In sTreeNode.Nodes
                InstantiateRightsOwnerArray(dNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Walks the subtree and appends each child flagged IsRightsOwner to its parent's
    ''' ArrRightsOwners. The parent's list must already exist, which InstantiateRightsOwnerArray
    ''' ensures for checked parents.
    ''' </summary>
    Public Sub LoadRightsOwnerArray(sTreeNode As myTreeNode)
        Try
            For Each dNode As myTreeNode In sTreeNode.Nodes
                If dNode.IsRightsOwner Then
                    Dim mParentNode As myTreeNode = dNode.Parent
                    mParentNode.ArrRightsOwners.Add(dNode)
                End If
                LoadRightsOwnerArray(dNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Visits every node, parents before children, and merges its owner and rights owners into the
    ''' dropdown list.
    ''' </summary>
    Public Sub LoadXmlToComboArray(sTreeNode As myTreeNode)
        Try
            AddOwnerToComboArray(sTreeNode)
            AddRightsOwnersToComboArray(sTreeNode)
            For Each dNode As myTreeNode In sTreeNode.Nodes
                LoadXmlToComboArray(dNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form's selected node to its unloaded state. Its image falls back to the category
    ''' default, so ExcludedImageDefault clears all three flags. The root is reloaded completely by
    ''' IsRootNode. Any other node loses its children and gets a placeholder child so it can be
    ''' expanded and loaded again.
    ''' </summary>
    Public Sub NodeReset()
        Try
            If myInfo.Form.PublicNode Is Nothing Then Exit Sub
            BeginRun(True)
            myInfo.Form.PublicNode.Collapse()
            SelectedImageDefault(myInfo.Form.PublicNode)
            ExcludedImageDefault(myInfo.Form.PublicNode)
            ' Exit Sub inside the Try still runs the Finally block, so EndRun balances the
            ' BeginRun above on this path too.
            If IsRootNode(myInfo.Form.PublicNode) Then Exit Sub
            DeleteChildNodes(myInfo.Form.PublicNode)
            AddDummyNode(myInfo.Form.PublicNode)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub

    ''' <summary>
    ''' Compares AdsPath case-insensitively with the root's path. When they match, it also rebuilds
    ''' the whole tree through AddNodesToRoot before returning True. Otherwise, and on error, it
    ''' returns the default False.
    ''' </summary>
    Public Function IsRootNode(sTreeNode As myTreeNode) As Boolean
        Try
            If sTreeNode.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = myInfo.tView.RootNode.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                AddNodesToRoot()
                Return True
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Copies the children into a separate list before removing them. Removing from the Nodes
    ''' collection while enumerating it directly would change the collection under the enumerator.
    ''' </summary>
    Public Sub DeleteChildNodes(sTreeNode As myTreeNode)
        Try
            Dim mArr As New ArrayList
            For Each dNode As myTreeNode In sTreeNode.Nodes
                mArr.Add(dNode)
            Next
            For Each mNode As myTreeNode In mArr
                mNode.Remove()
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the selected node as excluded through its image key and then derives the flags from
    ''' that key. Excluded nodes stop the filter walk and the status count from descending into
    ''' them.
    ''' </summary>
    Public Sub ExcludeNode()
        Try
            If myInfo.Form.PublicNode Is Nothing Then Exit Sub
            BeginRun(True)
            myInfo.Form.PublicNode.Collapse()
            IsExcludedImageSet(myInfo.Form.PublicNode)
            ExcludedImageDefault(myInfo.Form.PublicNode)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the selected node as included through its image key, derives the flags, and re-filters
    ''' the descendants of the root. Both checked-list states are passed along: item 0 drives rights
    ''' owners and item 1 drives owners.
    ''' </summary>
    Public Sub IncludeNode()
        Try
            If myInfo.Form.PublicNode Is Nothing Then Exit Sub
            BeginRun(True)
            myInfo.Form.PublicNode.Expand()
            IsIncludedImageSet(myInfo.Form.PublicNode)
            ExcludedImageDefault(myInfo.Form.PublicNode)
            FilterTreeNodes(myInfo.tView.RootNode, myInfo.Form.myCheckedListBox1.GetItemChecked(0), myInfo.Form.myCheckedListBox1.GetItemChecked(1))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub

    ''' <summary>
    ''' Brings one finished node into the display. The node is marked included, put in place of its
    ''' tree counterpart when IsFirstNode is set, and its principals are merged into the combo list.
    ''' Its filtered owner and rights-owner children are then inserted. BeginUpdate and EndUpdate
    ''' are always paired through the Finally block.
    ''' </summary>
    Public Sub HandleNotify(sTreeNode As myTreeNode)
        Try
            If sTreeNode Is Nothing Then Exit Sub
            myInfo.tView.BeginUpdate()
            IsIncludedImageSet(sTreeNode)
            ExcludedImageDefault(sTreeNode)
            ReplaceFirstNode(sTreeNode)
            'Combobox:
            AddOwnerToComboArray(sTreeNode)
            AddRightsOwnersToComboArray(sTreeNode)
            FilterExpandNodeEventArg(sTreeNode, myInfo.Form.myCheckedListBox1.GetItemChecked(0), myInfo.Form.myCheckedListBox1.GetItemChecked(1))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            myInfo.tView.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Only nodes flagged IsFirstNode are swapped in. When the node's path equals the root's
    ''' (case-insensitive), the whole tree is replaced by it; otherwise the matching descendant is
    ''' replaced where it stands.
    ''' </summary>
    Public Sub ReplaceFirstNode(sTreeNode As myTreeNode)
        Try
            If sTreeNode.IsFirstNode = False Then Exit Sub
            If sTreeNode.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = myInfo.tView.RootNode.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                'Is root.
                myInfo.tView.Nodes.Clear()
                myInfo.tView.Nodes.Add(sTreeNode)
            Else
                SearchAndReplaceNode(myInfo.tView.RootNode, sTreeNode)
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Searches depth-first for the first child whose AdsPath matches sOtherNode's,
    ''' case-insensitively, and puts sOtherNode at that same index. Children with an empty AdsPath
    ''' are neither compared nor searched below. Errors are swallowed without a report.
    ''' </summary>
    Public Sub SearchAndReplaceNode(sTreeNode As myTreeNode, sOtherNode As myTreeNode)
        'Replace the firstnode with the childnodes.
        Try
            For Each dNode As myTreeNode In sTreeNode.Nodes
                If dNode.AdsPath <> String.Empty Then
                    If dNode.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = sOtherNode.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                        Dim mIndex As Integer = dNode.Index
                        sTreeNode.Nodes.RemoveAt(mIndex)
                        sTreeNode.Nodes.Insert(mIndex, sOtherNode)
                        ' Leaves right after changing the collection, so enumeration never
                        ' continues over the modified Nodes list.
                        Exit Sub
                    End If
                    SearchAndReplaceNode(dNode, sOtherNode)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds a normalized clone of the node's owner unless an entry with the same SID is already
    ''' listed, then re-sorts the list in descending text order. Nodes without an owner leave the
    ''' list unchanged.
    ''' </summary>
    Public Sub AddOwnerToComboArray(sTreeNode As myTreeNode)
        Try
            If sTreeNode.OwnerAsNode Is Nothing Then Exit Sub
            If NodeAlreadyPresent(sTreeNode.OwnerAsNode) = False Then
                myInfo.arrDropDownRightsOwners.Add(SetClonedNode(sTreeNode.OwnerAsNode.Clone))
            End If
            Dim myComparer As New Localization.TreeNodeTextComparer(SortOrder.Descending)
            myInfo.arrDropDownRightsOwners.Sort(myComparer)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same SID check, cloning and descending sort to every rights owner of the node. A
    ''' node whose list is Nothing is skipped.
    ''' </summary>
    Public Sub AddRightsOwnersToComboArray(sTreeNode As myTreeNode)
        Try
            If sTreeNode.ArrRightsOwners Is Nothing Then Exit Sub
            For Each dNode As myTreeNode In sTreeNode.ArrRightsOwners
                If NodeAlreadyPresent(dNode) = False Then
                    myInfo.arrDropDownRightsOwners.Add(SetClonedNode(dNode.Clone))
                End If
            Next
            Dim myComparer As New Localization.TreeNodeTextComparer(SortOrder.Descending)
            myInfo.arrDropDownRightsOwners.Sort(myComparer)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Case-insensitive SID lookup in the dropdown list. Returns True on the first match, otherwise
    ''' the default False.
    ''' </summary>
    Public Function NodeAlreadyPresent(sTreeNode As myTreeNode) As Boolean
        Try
            For Each dNode As myTreeNode In myInfo.arrDropDownRightsOwners
                If dNode.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = sTreeNode.SID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Normalizes a cloned node for the dropdown list: black text, with the rights-owner flag set
    ''' even when the source was the blue owner node. Every list entry therefore looks and filters
    ''' the same way.
    ''' </summary>
    Public Function SetClonedNode(sTreeNode As myTreeNode) As myTreeNode
        Try
            sTreeNode.ForeColor = Color.Black
            sTreeNode.IsOwner = False
            sTreeNode.IsRightsOwner = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function

    ''' <summary>
    ''' Rebinds the combo box from the current list but keeps the user's choice. The selection is
    ''' read before rebinding because changing DataSource resets it, and it is then restored by
    ''' matching Name.
    ''' </summary>
    Public Sub DropDown()
        Try
            'Get owners/rightsowners array
            Dim mArrDataSource As ArrayList = GetDataSource()
            'Catch Show dropdown, unmento the change.
            Dim mArrRO As AddRightsOwners = GetSelectedItem()
            'SetDataSource
            SetDataSource(mArrDataSource)
            'Select which one.
            LoadSelectedCombo(mArrRO)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps each listed node in an entry that carries its SID, its text twice, and the node
    ''' itself. Each entry is inserted at the node's Index. The blank entry at position 0 means "no
    ''' principal filter".
    ''' </summary>
    Public Function GetDataSource() As ArrayList
        Dim mItemArr As New ArrayList
        Try
            For Each dNode As myTreeNode In myInfo.arrDropDownRightsOwners
                mItemArr.Insert(dNode.Index, New AddRightsOwners(dNode.SID, dNode.Text, dNode.Text, dNode))
            Next
            ' 0 = EveryThing
            mItemArr.Insert(0, New AddRightsOwners(String.Empty, String.Empty, String.Empty, Nothing))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return mItemArr
    End Function

    ''' <summary>
    ''' Returns Nothing when the combo box has no data source yet. Otherwise it returns the selected
    ''' entry.
    ''' </summary>
    Public Function GetSelectedItem() As AddRightsOwners
        Dim mArrRO As AddRightsOwners = Nothing
        Try
            If myInfo.cBox.DataSource Is Nothing Then Exit Try
            mArrRO = myInfo.cBox.SelectedItem
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return mArrRO
    End Function

    Public Sub SetDataSource(sArr As ArrayList)
        Try
            myInfo.cBox.DataSource = Nothing
            myInfo.cBox.DataSource = sArr
            myInfo.cBox.DisplayMember = Localization.ResourceStrings.ResourceStringLowerB
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first entry whose Name equals the saved one. If none matches, the selection
    ''' stays where the rebinding left it.
    ''' </summary>
    Public Sub LoadSelectedCombo(sArrRO As AddRightsOwners)
        Try
            For Each dRightsowner As AddRightsOwners In myInfo.cBox.Items
                If dRightsowner.Name = sArrRO.Name Then
                    myInfo.cBox.SelectedItem = dRightsowner
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Filters only when IsComboboxRun is True, so selection changes raised while binding or
    ''' loading are ignored.
    ''' </summary>
    Public Sub FilterOnCombobox()
        Try
            If myInfo.IsComboboxRun = False Then Exit Sub
            FilterTree(True)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Any change of the checked list triggers a full filter pass with its own freeze. The checkbox
    ''' text argument is not used.
    ''' </summary>
    Public Sub FilterOnCheckBoxes(strCheckboxText As String)
        Try
            FilterTree(True)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Resolves the typed name to a directory item and builds the SID set for the membership
    ''' filter. An empty textbox does nothing. If the name does not resolve, the method leaves early
    ''' and the previous SID set stays in place.
    ''' </summary>
    Public Sub FilterOnTextbox()
        Try
            If myInfo.Form.myTextbox1.Text = String.Empty Then Exit Sub
            BeginRun(True)
            myInfo.CheckItem = New Naming(myInfo.Form.myTextbox1.Text, True, False).ReturnItem
            If myInfo.CheckItem Is Nothing Then Exit Sub

            ' Rewrites the textbox with the resolved item's domain-plus-account form.
            myInfo.Form.myTextbox1.Text = New Naming(myInfo.CheckItem).ReturnDomainNamePlusSamAccountName
            ' The two well-known-SID checkboxes apply only to users. For anything else they are
            ' cleared and disabled, which also keeps AddEveryone and AddAuthenticatedUsers from
            ' adding their SIDs.
            If myInfo.CheckItem.IsUser = False Then
                myInfo.Form.myCheckBox1.Checked = False
                myInfo.Form.myCheckBox2.Checked = False
                myInfo.Form.myCheckBox1.Enabled = False
                myInfo.Form.myCheckBox2.Enabled = False
            Else
                myInfo.Form.myCheckBox1.Enabled = True
                myInfo.Form.myCheckBox2.Enabled = True
            End If
            myInfo.IsExcludeEveryOne = myInfo.Form.myCheckBox1.Checked
            myInfo.IsExcludeAuthenticatedUsers = myInfo.Form.myCheckBox2.Checked

            'Build Arr.
            myInfo.arrMemberOf = New ADEffMemberOf(myInfo.CheckItem.AdsPath).EffectiveMemberOfAsSIDs
            ' The order is effective group SIDs, then the object's own SID, then the optional
            ' well-known SIDs. Each helper returns the same list it was given after appending to
            ' it.
            myInfo.arrMemberOf = AddObjectSID(myInfo.arrMemberOf)
            myInfo.arrMemberOf = AddEveryone(myInfo.arrMemberOf)
            myInfo.arrMemberOf = AddAuthenticatedUsers(myInfo.arrMemberOf)

            ' False is passed because BeginRun(True) above already froze the tree, and the Finally
            ' block ends that freeze.
            FilterTree(False)

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub

    ''' <summary>
    ''' Counts the owner and rights-owner nodes shown below the root and writes the count to the
    ''' status label, with the singular text only when the count is exactly 1.
    ''' </summary>
    Public Sub FillStatusStrip()
        Try
            GetStatusCounter(myInfo.tView.RootNode)
            If myInfo.Counter = 1 Then
                myInfo.Form.myToolStripStatusLabel1.Text = myInfo.Counter.ToString & Localization.InterfaceStrings2.strFrInterfaceRightsorOwnerNode
            Else
                myInfo.Form.myToolStripStatusLabel1.Text = myInfo.Counter.ToString & Localization.InterfaceStrings2.strFrInterfaceRightsorOwnerNodes
            End If
            myInfo.Counter = 0
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first count of children flagged IsOwner or IsRightsOwner. It does not descend below
    ''' nodes flagged IsExcluded, so principals hidden under excluded containers are not counted.
    ''' </summary>
    Public Sub GetStatusCounter(sTreeNode As myTreeNode)
        Try
            For Each dNode As myTreeNode In sTreeNode.Nodes
                If dNode.IsOwner Or dNode.IsRightsOwner Then
                    myInfo.Counter = myInfo.Counter + 1
                End If
                If dNode.IsExcluded = False Then GetStatusCounter(dNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for a worker run. It shows the wait text, clears the selected node's
    ''' children (including any placeholder), and blocks combo filtering. On the first run only, it
    ''' enables the filter controls.
    ''' </summary>
    Public Sub BeforeThread()
        Try
            myInfo.Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfacePleasebepatient
            myInfo.Form.PublicNode.Nodes.Clear()
            myInfo.IsComboboxRun = False
            If myInfo.ThreadHasRun Then Exit Sub
            myInfo.Form.myButton1.Enabled = True
            myInfo.Form.myTextbox1.Enabled = True
            myInfo.Form.myComboBox1.Enabled = True
            myInfo.ThreadHasRun = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Restores the form after a worker run: it hides and resets the progress bar, re-allows combo
    ''' filtering, writes the singular or plural summary with the container count, rebinds the combo
    ''' box, and recounts. The Finally block makes Finish.DoFinish run even when an earlier step
    ''' fails.
    ''' </summary>
    Public Sub AfterThread(sIntDirCount As Integer)
        Try
            myInfo.Form.myProgressBar1.Visible = False
            myInfo.Form.myProgressBar1.Value = 0
            myInfo.Form.IsHasRun = False
            myInfo.IsComboboxRun = True
            If sIntDirCount = 1 Then
                myInfo.Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigatedobjectUsethefiltertogetthesecurityinformationyouneed(sIntDirCount.ToString)
            Else
                myInfo.Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigatedobjectsUsethefiltertogetthesecurityinformationyouneed(sIntDirCount.ToString)
            End If
            DropDown()
            FillStatusStrip()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            Dim myFinish As New Finish
            myFinish.DoFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Starts a frozen section when sBoolIsFreeze is True: it blocks form actions and combo
    ''' filtering, sets the busy cursor and suspends tree painting. With False it does nothing, so
    ''' callers already inside a section can pass False.
    ''' </summary>
    Public Sub BeginRun(sBoolIsFreeze As Boolean)
        Try
            If sBoolIsFreeze = False Then Exit Sub
            myInfo.Form.IsCanRun = False
            myInfo.IsComboboxRun = False
            myInfo.Form.CurSet(True)
            myInfo.tView.BeginUpdate()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Closes the section opened by BeginRun with the same flag. EndUpdate must match the earlier
    ''' BeginUpdate. The status count is refreshed before the form is allowed to act again.
    ''' </summary>
    Public Sub EndRun(sBoolIsFreeze As Boolean)
        Try
            If sBoolIsFreeze = False Then Exit Sub
            myInfo.tView.EndUpdate()
            FillStatusStrip()
            myInfo.Form.CurSet(False)
            myInfo.IsComboboxRun = True
            myInfo.Form.IsCanRun = True
            myInfo.Form.IsHasRun = False
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Worker entry point. It works on a clone of the given node with its own directory connection,
    ''' so the displayed node is not touched while children are gathered. sInfo is a copy of the
    ''' Structure, so StartNode and arrAdNodes are set only on that copy. Its lists still reference
    ''' the same objects as myInfo.
    ''' </summary>
    Public Sub RunThread(sInfo As Info, sTreeNode As myTreeNode, sFSAllThreads As AllThreads)
        Try
            Dim mTreeNode As myTreeNode = sTreeNode.Clone
            mTreeNode.Conn = New ADEntry(mTreeNode.AdsPath).RetConn
            'Getdir investigated folder:
            sInfo.StartNode = GetDirectoryEntry(mTreeNode, 0, sInfo.Form.IntDiep)
            'Startnode now only has childnodes.
            sInfo.arrAdNodes = sInfo.StartNode.ToAdArray()
            'Get Acl
            GetAcl(sInfo, sFSAllThreads)
            'Close connections.
            DisposeAdNodes(sInfo)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Adds child nodes for the two schema classes Message06 and Message10 and keeps their entries
    ''' open in Conn for the later ACL read. Other entries are disposed at once. Depth is counted by
    ''' sIntDiep1 from 0: with sIntDiep2 = 2, children are added at level 0, recursion adds level 1,
    ''' and 1 = 2 - 1 stops it. A depth of 0 adds nothing. A negative depth never matches, so
    ''' recursion goes on to the leaves.
    ''' </summary>
    Private Shared Function GetDirectoryEntry(ByVal sTreeNode As myTreeNode, ByVal sIntDiep1 As Integer, ByVal sIntDiep2 As Integer) As myTreeNode
        Try
            If sIntDiep2 = 0 Then Exit Try
            For Each dEntry As DirectoryEntry In sTreeNode.Conn.Children
                ' A failure on one child is swallowed so that its siblings are still read.
                Try
                    Select Case dEntry.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture)
                        Case Localization.StringTableTwo.Message06, Localization.StringTableTwo.Message10
                            Dim mTNode As New myTreeNode(dEntry, dEntry.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture), True, True, True)
                            mTNode.Conn = dEntry
                            sTreeNode.Nodes.Add(mTNode)
                            If Not sIntDiep1 = (sIntDiep2 - 1) Then
                                GetDirectoryEntry(mTNode, sIntDiep1 + 1, sIntDiep2)
                            End If
                        Case Else
                            dEntry.Dispose()
                    End Select
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function

    ''' <summary>
    ''' The SecurityIdentifier type is taken from a Self SID. Passing that type to GetAccessRules
    ''' and GetOwner returns identities as SID strings, which the lookups below compare. The Finally
    ''' block sends a final 100% notice with a Nothing node even if the loop fails.
    ''' </summary>
    Private Shared Sub GetAcl(sInfo As Info, sFSAllThreads As AllThreads)
        Try
            Dim self As New SecurityIdentifier(WellKnownSidType.SelfSid, Nothing)
            Dim t As Type = self.GetType()
            For Each dAdNode As myTreeNode In sInfo.arrAdNodes
                GetAcl(sInfo, sFSAllThreads, t, dAdNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            sFSAllThreads.NotifyUIAcl(100, sInfo.arrAdNodes.Count, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Nodes without a security descriptor are skipped, but the Finally block still reports
    ''' progress for them. Progress is the 1-based position over the count: for the 3rd of 8 nodes,
    ''' (2+1)/8*100 = 37.5, which CInt rounds to even, giving 38.
    ''' </summary>
    Private Shared Sub GetAcl(sInfo As Info, sFSAllThreads As AllThreads, sT As Type, sTreeNode As myTreeNode)
        Try
            If sTreeNode.Sec Is Nothing Then Exit Sub
            sTreeNode.ArrRightsOwners = ArrRightsOwnerFromDirectoryEntry(sInfo, sTreeNode, sT)
            sTreeNode.OwnerAsNode = OwnerFromDirectoryEntry(sInfo, sTreeNode.Sec.GetOwner(sT).Value)
        Finally
            sFSAllThreads.NotifyUIAcl(CInt((sInfo.arrAdNodes.IndexOf(sTreeNode) + 1) / sInfo.arrAdNodes.Count * 100), sInfo.arrAdNodes.Count, sTreeNode)
        End Try
    End Sub

    ''' <summary>
    ''' Reads both explicit and inherited rules (the two True arguments) as SIDs. It keeps one node
    ''' per SID, compared case-insensitively, so a principal with several rules appears once. A
    ''' failing rule is reported and skipped, and the rest are still processed.
    ''' </summary>
    Private Shared Function ArrRightsOwnerFromDirectoryEntry(sInfo As Info, sTreeNode As myTreeNode, st As Type) As ArrayList
        Dim myArr As New ArrayList
        Try
            Dim mCollection As AuthorizationRuleCollection = sTreeNode.Sec.GetAccessRules(True, True, st)
            For Each dAcl As ActiveDirectoryAccessRule In mCollection
                Try
                    Dim mAdRule As myActiveDirectoryAccessRule = New myActiveDirectoryAccessRule(dAcl)
                    Dim mTempTreeNode As myTreeNode = RightsOwnerFromDirectoryEntry(sInfo, mAdRule)
                    If IsInArray(mTempTreeNode.SID, myArr) = False Then myArr.Add(mTempTreeNode)
                Catch ex As Exception
                    Dim myErrControl As New ErrControl(ex)
                    myErrControl.FormErCon()
                End Try
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return myArr
    End Function

    ''' <summary>
    ''' Resolves the rule's SID and flags the result as a rights owner, clearing the owner flag.
    ''' </summary>
    Private Shared Function RightsOwnerFromDirectoryEntry(sInfo As Info, sAdrule As myActiveDirectoryAccessRule) As myTreeNode
        Dim tTreeNode As myTreeNode = Nothing
        Try
            tTreeNode = ReturnRightsOwnerNodeFromSID(sInfo, sAdrule.IdentityReference.Value)
            tTreeNode.IsOwner = False
            tTreeNode.IsRightsOwner = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return tTreeNode
    End Function

    ''' <summary>
    ''' Resolves the owner SID and flags the result as owner, colored blue. SetClonedNode later
    ''' turns the combo-list copy black again.
    ''' </summary>
    Private Shared Function OwnerFromDirectoryEntry(sInfo As Info, sIdentityReferenceValueString As String) As myTreeNode
        Dim tTreeNode As myTreeNode = Nothing
        Try
            tTreeNode = ReturnRightsOwnerNodeFromSID(sInfo, sIdentityReferenceValueString)
            tTreeNode.IsRightsOwner = False
            tTreeNode.IsOwner = True
            tTreeNode.ForeColor = Color.Blue
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return tTreeNode
    End Function

    ''' <summary>
    ''' Tries the sources in a fixed order, stopping at the first non-Nothing result: the cached
    ''' dropdown list, a directory search in the listed domains, the known-SID table, and finally a
    ''' node that shows the bare SID. The cheap cache check comes first, and the final step always
    ''' builds a node unless its constructor fails.
    ''' </summary>
    Private Shared Function ReturnRightsOwnerNodeFromSID(sInfo As Info, sSID As String) As myTreeNode
        Dim tTreeNode As myTreeNode = Nothing
        Try
            'Already known rightsowners?
            tTreeNode = ReturnRightsOwnerNodeFromSIDCurrentlyKnownRightsowners(sInfo, sSID)
            If tTreeNode Is Nothing Then tTreeNode = ReturnRightsOwnerNodeFromSidCurrentDomain(sInfo, sSID)
            If tTreeNode Is Nothing Then tTreeNode = ReturnRightsOwnerNodeFromSIDKnownSids(sInfo, sSID)
            If tTreeNode Is Nothing Then tTreeNode = ReturnRightsOwnerNodeFromSIDOtherDomains(sInfo, sSID)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return tTreeNode
    End Function

    ''' <summary>
    ''' Returns a clone of the first cached entry whose SID matches case-insensitively. The caller
    ''' can then set flags and color without changing the cached node.
    ''' </summary>
    Private Shared Function ReturnRightsOwnerNodeFromSIDCurrentlyKnownRightsowners(sInfo As Info, sSID As String) As myTreeNode
        Dim tTreeNode As myTreeNode = Nothing
        Try
            'Already known rightsowners?
            For Each mRightsOwnerTreeNode As myTreeNode In sInfo.arrDropDownRightsOwners
                If mRightsOwnerTreeNode.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = sSID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    tTreeNode = mRightsOwnerTreeNode.Clone
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return tTreeNode
    End Function

    ''' <summary>
    ''' Builds a node from the first matching known-SID entry, taking its name, category and
    ''' IsDoNotOpen flag. The node is tied to the inherited item's domain.
    ''' </summary>
    Private Shared Function ReturnRightsOwnerNodeFromSIDKnownSids(sInfo As Info, sSID As String) As myTreeNode
        Dim tTreeNode As myTreeNode = Nothing
        Try
            For Each mRightsOwnerTreeNode As AddKnownSids In Arrs.ArrKnownSids
                If mRightsOwnerTreeNode.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = sSID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    tTreeNode = New myTreeNode(mRightsOwnerTreeNode.PopName, String.Empty, mRightsOwnerTreeNode.ObjCategory, sInfo.AddDomain)
                    tTreeNode.SID = sSID
                    tTreeNode.IsDoNotOpen = mRightsOwnerTreeNode.IsDoNotOpen
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return tTreeNode
    End Function

    ''' <summary>
    ''' Searches each domain in AppHelper.ArrDomains in turn for an object whose attribute named by
    ''' strFrObjectSID equals the SID, and stops at the first hit. Except for category Message07,
    ''' the node text is prefixed with the domain name and separator, so principals from different
    ''' domains are told apart in the list.
    ''' </summary>
    Private Shared Function ReturnRightsOwnerNodeFromSidCurrentDomain(sInfo As Info, sSID As String) As myTreeNode
        Dim tTreeNode As myTreeNode = Nothing
        Try
            For Each dDomain As AddDomain In Localization.Helpers.AppHelper.ArrDomains
                Dim tempFind As New ADFind(dDomain.LdapDom, String.Empty, Localization.LocalizedStrings.strFrObjectSID, sSID, False, False)
                tTreeNode = tempFind.FindOneRetNode
                If Not tTreeNode Is Nothing Then
                    If tTreeNode.ObjCategory = Localization.StringTableTwo.Message07 Then
                    Else
                        tTreeNode.Text = tTreeNode.AddDomain.DomainName & Localization.Separators.iyw & tTreeNode.Text
                    End If
                    tTreeNode.SID = sSID
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return tTreeNode
    End Function

    ''' <summary>
    ''' Fallback when no source knows the SID. The node's text is the SID itself, with category
    ''' Message58.
    ''' </summary>
    Private Shared Function ReturnRightsOwnerNodeFromSIDOtherDomains(sInfo As Info, sSID As String) As myTreeNode
        Dim tTreeNode As myTreeNode = Nothing
        Try
            tTreeNode = New myTreeNode(sSID, String.Empty, Localization.StringTableTwo.Message58, sInfo.AddDomain)
            tTreeNode.SID = sSID
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return tTreeNode
    End Function

    ''' <summary>
    ''' Case-insensitive check of sStr against the SID of each node in sArr. Returns the default
    ''' False when nothing matches.
    ''' </summary>
    Private Shared Function IsInArray(sStr As String, sArr As ArrayList) As Boolean
        Try
            For Each dTreeNode As myTreeNode In sArr
                If sStr.ToLower(Globalization.CultureInfo.CurrentCulture) = dTreeNode.SID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Reads the SID attribute of the textbox item and appends it, so rules granted directly to the
    ''' object also pass the membership filter.
    ''' </summary>
    Private Function AddObjectSID(sArr As ArrayList) As ArrayList
        Try
            sArr.Add(New ADEntry(myInfo.CheckItem.AdsPath).RetAttrToString(Localization.LocalizedStrings.strFrObjectSID))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sArr
    End Function

    Private Function AddEveryone(sArr As ArrayList) As ArrayList
        'Add S-1-1-0 (Everyone)
        Try
            ' The SID is added only if all four checks pass: checkbox enabled, not excluded by the
            ' user, an item resolved, and that item a user.
            If myInfo.Form.myCheckBox1.Enabled = False Then Exit Try
            If myInfo.IsExcludeEveryOne Then Exit Try
            If myInfo.CheckItem Is Nothing Then Exit Try
            If myInfo.CheckItem.IsUser = False Then Exit Try
            sArr.Add(Localization.LocalNameMarkers.ifh)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sArr
    End Function

    Private Function AddAuthenticatedUsers(sArr As ArrayList) As ArrayList
        'Add Authenticated users.
        Try
            ' Uses the same four checks as AddEveryone, applied to the second checkbox and its
            ' flag.
            If myInfo.Form.myCheckBox2.Enabled = False Then Exit Try
            If myInfo.IsExcludeAuthenticatedUsers Then Exit Try
            If myInfo.CheckItem Is Nothing Then Exit Try
            If myInfo.CheckItem.IsUser = False Then Exit Try
            sArr.Add(Localization.LocalNameMarkers.ifi)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sArr
    End Function

    ''' <summary>
    ''' For each entry in sArrDomainMemberOfIn whose AdsPath matches the checked item's, it adds the
    ''' given item's SID. The overload called next takes Info first, so the recursion runs through
    ''' the shared version below.
    ''' </summary>
    Private Sub AddDiepEveryoneInMemberOf(mListViewItem As myListViewItem, sArrDomainMemberOfIn As ArrayList, sArr As ArrayList)
        Try
            For Each mEveryOneNode As myListViewItem In sArrDomainMemberOfIn
                If mEveryOneNode.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = myInfo.CheckItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    'Add name of the parent.
                    sArr.Add(mListViewItem.SID)
                    'Do the same recursive to find diep.
                    FindDiepMemberOfIn(myInfo, mListViewItem, myInfo.Form.FormRemoteSam.MembersRetItems(mListViewItem, Localization.LocalizedStrings.strFrSamMemberOf), sArr)
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Compares every listed item's SID with every string in sArrDiepMemberOfIn,
    ''' case-insensitively. Each match adds the given item's SID and continues through the shared
    ''' overload with that item's own member-of list.
    ''' </summary>
    Private Sub FindDiepMemberOfIn(mListViewItem As myListViewItem, sArrDomainMemberOfIn As ArrayList, sArrDiepMemberOfIn As ArrayList, sArr As ArrayList)
        Try
            For Each mRightsOwner As myListViewItem In sArrDomainMemberOfIn
                For Each mDiepMemberOf As String In sArrDiepMemberOfIn
                    If mRightsOwner.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = mDiepMemberOf.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                        'Add name of the parent.
                        sArr.Add(mListViewItem.SID)
                        'Do the same recursive to find diep.
                        FindDiepMemberOfIn(myInfo, mListViewItem, myInfo.Form.FormRemoteSam.MembersRetItems(mListViewItem, Localization.LocalizedStrings.strFrSamMemberOf), sArr)
                    End If
                Next
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first walk of group memberships that collects SIDs into sArr without duplicates.
    ''' Before recursing, it removes from each item's member-of list the groups already collected,
    ''' so a membership cycle ends instead of looping back.
    ''' </summary>
    Private Shared Sub FindDiepMemberOfIn(sInfo As Info, mListViewItem As myListViewItem, sArrDomainMemberOfIn As ArrayList, sArr As ArrayList)
        Try
            For Each mRightsOwner As myListViewItem In sArrDomainMemberOfIn
                'Add groups without a membership.
                If sArr.Contains(mRightsOwner.SID) = False Then sArr.Add(mRightsOwner.SID)
                Dim sArrMemberOfIn As ArrayList = sInfo.Form.FormRemoteSam.MembersRetItems(mRightsOwner, Localization.LocalizedStrings.strFrSamMemberOf)
                'Remove the NoDoubleLoop.
                For i As Integer = sArrMemberOfIn.Count - 1 To 0 Step -1
                    If sArr.Contains(CType(sArrMemberOfIn(i), myListViewItem).SID) Then sArrMemberOfIn.RemoveAt(i)
                Next
                'Do the same recursive to find diep.
                FindDiepMemberOfIn(sInfo, mRightsOwner, sArrMemberOfIn, sArr)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Appends each string to the shared membership list, without checking for duplicates.
    ''' </summary>
    Private Sub AddDiepMemberOf(sArrEffectiveMemberOf As ArrayList)
        Try
            For Each strDiepGroup As String In sArrEffectiveMemberOf
                myInfo.arrMemberOf.Add(strDiepGroup)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Filtering for one newly loaded node, without removing anything first. The owner goes in at
    ''' index 0 when shown, and the rights owners then start at 1 so they follow it. Unchecked nodes
    ''' are left alone.
    ''' </summary>
    Private Sub FilterExpandNodeEventArg(sTreeNode As myTreeNode, sBoolRightsOwners As Boolean, sBoolOwner As Boolean)
        Dim mCounter As Integer = 0
        Try
            If sTreeNode.IsChecked = False Then Exit Sub
            If FilterOwnerNotPresent(sTreeNode, sBoolOwner) Then
                mCounter = 1
            End If
            FilterCheckedRoFromList(sTreeNode, sBoolRightsOwners, mCounter)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Filters the root first, then every descendant that is not below an excluded node. Pass True
    ''' for a standalone freeze, or False when a caller already holds one.
    ''' </summary>
    Private Sub FilterTree(sBoolIsFreeze As Boolean)
        Try
            BeginRun(sBoolIsFreeze)
            FilterIncludedNode(myInfo.tView.RootNode, myInfo.Form.myCheckedListBox1.GetItemChecked(0), myInfo.Form.myCheckedListBox1.GetItemChecked(1))
            FilterTreeNodes(myInfo.tView.RootNode, myInfo.Form.myCheckedListBox1.GetItemChecked(0), myInfo.Form.myCheckedListBox1.GetItemChecked(1))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(sBoolIsFreeze)
        End Try
    End Sub

    ''' <summary>
    ''' Recursive pass over children. It stops at an excluded node, so nothing under it is filtered
    ''' again.
    ''' </summary>
    Private Sub FilterTreeNodes(sTreeNode As myTreeNode, sBoolRightsOwners As Boolean, sBoolOwner As Boolean)
        Try
            If sTreeNode.IsExcluded Then Exit Sub
            For Each dNode As myTreeNode In sTreeNode.Nodes
                FilterIncludedNode(dNode, sBoolRightsOwners, sBoolOwner)
                FilterTreeNodes(dNode, sBoolRightsOwners, sBoolOwner)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Only included nodes are changed. Their current owner and rights-owner children are removed
    ''' first, so a re-run does not duplicate them and entries that now fail the filter disappear.
    ''' Those that pass are then reinserted, the owner at 0 and rights owners from 1 when the owner
    ''' was inserted, or from 0 otherwise.
    ''' </summary>
    Private Sub FilterIncludedNode(sTreeNode As myTreeNode, sBoolRightsOwners As Boolean, sBoolOwner As Boolean)
        Dim mOrder As Integer = 0
        Try
            If sTreeNode.IsIncluded = False Then Exit Sub
            FilterOwnerRecursive(sTreeNode, False)
            If FilterOwnerNotPresent(sTreeNode, sBoolOwner) Then
                mOrder = 1
            End If
            FilterCheckedRoRecursive(sTreeNode, False)
            FilterCheckedRoFromList(sTreeNode, sBoolRightsOwners, mOrder)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the rights owners that pass the filters, keeping their list order. The position
    ''' counter moves only on a successful insert. For example, start at 1 after an owner, then
    ''' three rights owners with the second filtered out: they land at 1 and 2.
    ''' </summary>
    Private Sub FilterCheckedRoFromList(sTreeNode As myTreeNode, sBoolRecursive As Boolean, sIntOrder As Integer)
        Try
            If sBoolRecursive = False Then Exit Sub
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.ArrRightsOwners Is Nothing Then Exit Sub
            If sTreeNode.ArrRightsOwners.Count = 0 Then Exit Sub
            Dim mOriginalIntOrder As Integer = sIntOrder
            For Each dNode As myTreeNode In sTreeNode.ArrRightsOwners
                If FilterCheckedRoFromListInNode(sTreeNode, dNode, mOriginalIntOrder) Then mOriginalIntOrder = mOriginalIntOrder + 1
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Inserts the rights owner only if it passes the textbox and combo filters and is not already
    ''' this exact child object. Returns True only when it was inserted. When the container is
    ''' included, its ancestors are expanded too, so the inserted node is visible.
    ''' </summary>
    Private Function FilterCheckedRoFromListInNode(sTreeNode As myTreeNode, sRightsOwnerNode As myTreeNode, sIntOrder As Integer) As Boolean
        Try
            If FilterNodeNotInTextBox(sRightsOwnerNode) Then Exit Try
            If FilterNodeNotInCombobox(sRightsOwnerNode) Then Exit Try
            If FilterNodeIsChild(sTreeNode, sRightsOwnerNode) Then Exit Try
            sTreeNode.Nodes.Insert(sIntOrder, sRightsOwnerNode)
            If sTreeNode.IsIncluded Then ExpandNode(sTreeNode)
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the owner filter is on, the node is checked, it has an owner, and
    ''' FilterOwnerIsPresent actually inserted that owner. Callers use the result to start rights
    ''' owners at index 1.
    ''' </summary>
    Private Function FilterOwnerNotPresent(sTreeNode As myTreeNode, sBoolRecursive As Boolean) As Boolean
        'Is node without owner.
        Try
            If sBoolRecursive = False Then Exit Try
            If sTreeNode.IsChecked = False Then Exit Try
            If sTreeNode.OwnerAsNode Is Nothing Then Exit Try
            If Not FilterOwnerIsPresent(sTreeNode) Then Exit Try
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Runs the same three filters as for rights owners. A passing owner is always placed first, at
    ''' index 0.
    ''' </summary>
    Private Function FilterOwnerIsPresent(sTreeNode As myTreeNode) As Boolean
        Try
            If FilterNodeNotInTextBox(sTreeNode.OwnerAsNode) Then Exit Try
            If FilterNodeNotInCombobox(sTreeNode.OwnerAsNode) Then Exit Try
            If FilterNodeIsChild(sTreeNode, sTreeNode.OwnerAsNode) Then Exit Try
            sTreeNode.Nodes.Insert(0, sTreeNode.OwnerAsNode)
            If sTreeNode.IsIncluded Then ExpandNode(sTreeNode)
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

#Region "Filter"
    ''' <summary>
    ''' Returns True, meaning hide, only when the textbox has text, the SID list is not empty, and
    ''' the node's SID is not in the list (case-insensitive). The exit on a match leaves the default
    ''' False.
    ''' </summary>
    Private Function FilterNodeNotInTextBox(sTreeNode As myTreeNode) As Boolean
        Try
            If myInfo.tBox.Text = String.Empty Then Exit Try
            If myInfo.arrMemberOf.Count = 0 Then Exit Try
            For Each dMemberOf As String In myInfo.arrMemberOf
                If sTreeNode.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = dMemberOf.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    Exit Function
                End If
            Next
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Returns True, meaning hide, only when a non-blank combo entry is selected and its node's SID
    ''' differs from this node's. The SIDs are compared with plain equality. With no data source, or
    ''' with the blank entry selected, nothing is hidden.
    ''' </summary>
    Private Function FilterNodeNotInCombobox(sTreeNode As myTreeNode) As Boolean
        Try
            If myInfo.cBox.DataSource Is Nothing Then Exit Try
            If CType(myInfo.cBox.SelectedItem, AddRightsOwners).ShowName = String.Empty Then Exit Try
            Dim tNode As myTreeNode = CType(myInfo.cBox.SelectedItem, AddRightsOwners).Node
            If sTreeNode.SID = tNode.SID Then Exit Try
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Looks for a child that is this same object (reference identity) and carries the owner or
    ''' rights-owner flag. This keeps a node from being inserted twice.
    ''' </summary>
    Private Function FilterNodeIsChild(sTreeNode As myTreeNode, sOtherNode As myTreeNode) As Boolean
        Try
            If sTreeNode.Nodes.Count = 0 Then Exit Try
            For Each dNode As myTreeNode In sTreeNode.Nodes
                If (dNode.IsRightsOwner Or dNode.IsOwner) AndAlso dNode Is sOtherNode Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Expands the node and each ancestor up to the root.
    ''' </summary>
    Private Sub ExpandNode(sTreeNode As myTreeNode)
        Try
            sTreeNode.Expand()
            If sTreeNode.Parent Is Nothing Then Exit Sub
            ExpandNode(sTreeNode.Parent)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the node's rights-owner nodes from its children. It acts only when sBoolRecursive is
    ''' False, the node is checked, and its list is not empty.
    ''' </summary>
    Private Sub FilterCheckedRoRecursive(sTreeNode As myTreeNode, sBoolRecursive As Boolean)
        Try
            If sBoolRecursive Then Exit Sub
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.ArrRightsOwners Is Nothing Then Exit Sub
            If sTreeNode.ArrRightsOwners.Count = 0 Then Exit Sub
            For Each dNode As myTreeNode In sTreeNode.ArrRightsOwners
                sTreeNode.Nodes.Remove(dNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the linked owner node from the children of a checked node when sBoolRecursive is
    ''' False.
    ''' </summary>
    Private Sub FilterOwnerRecursive(sTreeNode As myTreeNode, sBoolRecursive As Boolean)
        Try
            If sBoolRecursive Then Exit Sub
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.OwnerAsNode Is Nothing Then Exit Sub
            sTreeNode.Nodes.Remove(sTreeNode.OwnerAsNode)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Derives the three flags from the image key. The three included keys give included and
    ''' checked, and the three excluded keys give excluded and checked. Any other key clears all
    ''' three flags. The image key therefore acts as the stored include/exclude state, and the flags
    ''' are recomputed from it.
    ''' </summary>
    Private Shared Sub ExcludedImageDefault(sTreeNode As myTreeNode)
        Try
            If sTreeNode.ImageKey = Localization.SecondaryStrings.Text017 Or sTreeNode.ImageKey = Localization.SecondaryStrings.Text018 Or sTreeNode.ImageKey = Localization.SecondaryStrings.Text019 Then
                sTreeNode.IsIncluded = True
                sTreeNode.IsExcluded = False
                sTreeNode.IsChecked = True
            ElseIf sTreeNode.ImageKey = Localization.SecondaryStrings.Text023 Or sTreeNode.ImageKey = Localization.SecondaryStrings.Text024 Or sTreeNode.ImageKey = Localization.SecondaryStrings.Text025 Then
                sTreeNode.IsIncluded = False
                sTreeNode.IsExcluded = True
                sTreeNode.IsChecked = True
            Else
                sTreeNode.IsIncluded = False
                sTreeNode.IsExcluded = False
                sTreeNode.IsChecked = False
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the default image for each of the three categories. A node of any other category keeps
    ''' its current images.
    ''' </summary>
    Private Shared Sub SelectedImageDefault(sTreeNode As myTreeNode)
        Try
            If sTreeNode.ObjCategory = Localization.StringTableTwo.Message06 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text020
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text020
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message10 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text021
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text021
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message09 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text022
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text022
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the included image per category. These are the keys that ExcludedImageDefault reads as
    ''' included.
    ''' </summary>
    Private Shared Sub IsIncludedImageSet(sTreeNode As myTreeNode)
        Try
            If sTreeNode.ObjCategory = Localization.StringTableTwo.Message06 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text017
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text017
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message10 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text018
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text018
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message09 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text019
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text019
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the excluded image per category. These are the keys that ExcludedImageDefault reads as
    ''' excluded.
    ''' </summary>
    Private Shared Sub IsExcludedImageSet(sTreeNode As myTreeNode)
        Try
            If sTreeNode.ObjCategory = Localization.StringTableTwo.Message06 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text023
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text023
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message10 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text024
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text024
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message09 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text025
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text025
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Adds a placeholder child so that the collapsed node still offers expansion. Returns the same
    ''' node it was given.
    ''' </summary>
    Private Shared Function AddDummyNode(sTreeNode As myTreeNode) As myTreeNode
        Try
            Dim tempTreeNode As New myTreeNode
            tempTreeNode.Text = Localization.Labels.O
            sTreeNode.Nodes.Add(tempTreeNode)
            sTreeNode.Collapse()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function

    ''' <summary>
    ''' Parses the node's SID string into a SecurityIdentifier. Returns Nothing when parsing fails,
    ''' after the error is reported.
    ''' </summary>
    Private Shared Function GetSid(sTreeNode As myTreeNode) As IdentityReference
        Dim mObjSid As IdentityReference = Nothing
        Try
            mObjSid = New SecurityIdentifier(sTreeNode.SID)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return mObjSid
    End Function

    ''' <summary>
    ''' Closes and disposes the connection of every node gathered in this run, once the ACLs are
    ''' read. Entries that GetDirectoryEntry skipped were already disposed there.
    ''' </summary>
    Private Shared Sub DisposeAdNodes(sInfo As Info)
        Try
            For Each dADnode As myTreeNode In sInfo.arrAdNodes
                If Not dADnode.Conn Is Nothing Then dADnode.Conn.Close()
                If Not dADnode.Conn Is Nothing Then dADnode.Conn.Dispose()
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

#End Region

End Class
End Namespace

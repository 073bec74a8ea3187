' Builds and filters a tree of a remote computer's shares, drive letters and folders, together
' with each folder's owner and the identities named in its access rules. LoadToForm fills the
' root, drive-letter and share lists and attaches one of them; RunThread walks subfolders to a set
' depth on its own Info copy, reads owners and access rules, and reports each finished node
' through AllThreads.NotifyUIAcl, while BeforeThread and AfterThread prepare and restore the form
' around that run. Every instance method shares the Info structure in myInfo: the form controls,
' node lists, combo source and the membership SIDs used by the filters. Filtering inserts owner
' and rights-owner nodes as children of included folders, and BeginRun and EndRun must be called
' as a pair around any long operation.
Imports System.Globalization
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal

Namespace AducPlus
''' <summary>
''' Holds one Info value in myInfo and exposes the loading, XML, thread and filter steps that the
''' form calls; the Shared members only see the Info passed to them, which lets them run on a worker
''' without touching myInfo.
''' </summary>
Public Class FormGetFileSystemAcls
    ''' <summary>
    ''' Info is a Structure, so passing it ByVal, as RunThread and the Shared helpers receive it,
    ''' copies the fields; the ArrayLists, nodes and controls those fields point at are still the
    ''' same objects in both copies.
    ''' </summary>
    Public Structure Info
        ''' <summary>
        ''' Backing field for the lazily resolved AddDomain property; Nothing until first read or
        ''' set.
        ''' </summary>
        Private myAddDomain As AddDomain
        ''' <summary>
        ''' Backing field for the lazily resolved ComputerName property, which LoadRoot and both UNC
        ''' path setters build paths from.
        ''' </summary>
        Private myComputerName As String
        Public Form As FormSecond
        Public InheritedItem As myListViewItem
        Public Checker As ConnChecker
        Public tView As myTreeView
        Public tBox As myTextbox
        Public cBox As myComboBox
        Public RootNode As myTreeNode
        Public StartNode As myTreeNode
        ''' <summary>
        ''' Directory object resolved from the text box by FilterOnTextbox; its AdsPath and SID
        ''' drive the membership list in arrMemberOf.
        ''' </summary>
        Public CheckItem As myListViewItem
        Public IsDriveLetters As Boolean
        ''' <summary>
        ''' Gate for FilterOnCombobox: False between BeginRun and EndRun and from BeforeThread until
        ''' AfterThread, so combo changes made by the code itself in those phases do not start a
        ''' filter pass.
        ''' </summary>
        Public IsComboboxRun As Boolean
        ''' <summary>
        ''' Set by the first BeforeThread so the filter controls are enabled only once.
        ''' </summary>
        Public ThreadHasRun As Boolean
        Public IsExcludeEveryOne As Boolean
        Public IsExcludeAuthenticatedUsers As Boolean
        ''' <summary>
        ''' Scratch total for GetStatusCounter; FillStatusStrip reads it and sets it back to 0 after
        ''' each count.
        ''' </summary>
        Public Counter As Integer
        Public arrShares As ArrayList
        Public arrDriveLetters As ArrayList
        ''' <summary>
        ''' Combo source: cloned owner and rights-owner nodes, one per SID, gathered from every
        ''' folder that has been read.
        ''' </summary>
        Public arrDropDownRightsOwners As ArrayList
        ''' <summary>
        ''' Flat list of the folder nodes built by one RunThread call; GetAcls walks it and uses
        ''' each node's position in it for progress.
        ''' </summary>
        Public arrDirNodes As ArrayList
        ''' <summary>
        ''' SIDs, as strings, that FilTextBlocked lets through: the object's own SID, its effective
        ''' group SIDs, optional markers and matching local SAM groups.
        ''' </summary>
        Public arrMemberOf As ArrayList
        ''' <summary>
        ''' InheritedItem must be taken from the form before Checker is read from it; the WMIfolder
        ''' stored on the form is what LoadDriveLetters and LoadShares query later.
        ''' </summary>
        Public Sub New(ByVal sForm As FormSecond)
            Form = sForm
            InheritedItem = Form.InheritedItem
            Checker = InheritedItem.Checker
            tView = Form.myTreeView1
            tBox = Form.myTextbox1
            cBox = Form.myComboBox1
            Form.WMIchange = New WMIfolder(InheritedItem.Checker)
            InstArrays()
        End Sub
        ''' <summary>
        ''' Gives every list a fresh, empty ArrayList so later Clear, Add and Count calls never meet
        ''' Nothing.
        ''' </summary>
        Public Sub InstArrays()
            arrShares = New ArrayList
            arrDriveLetters = New ArrayList
            arrDropDownRightsOwners = New ArrayList
            arrDirNodes = New ArrayList
            arrMemberOf = New ArrayList
        End Sub
        Public Property AddDomain() As AddDomain
            Get
                ' Resolved once and cached: from the inherited item when there is one, otherwise
                ' from the AdsPath of the tree's first node; with neither, it stays Nothing and is
                ' returned as such.
                If myAddDomain Is Nothing Then
                    If InheritedItem IsNot Nothing Then
                        myAddDomain = InheritedItem.AddDomain
                    ElseIf tView.Nodes.Count <> Nothing Then
                        myAddDomain = New ADDomain().GetDomainFromPath(CType(tView.Nodes.Item(0), myTreeNode).AdsPath)
                    End If
                End If
                Return myAddDomain
            End Get
            Set(ByVal value As AddDomain)
                myAddDomain = value
            End Set
        End Property
        Public Property ComputerName() As String
            Get
                ' Same lazy pattern as AddDomain: the inherited item's Text, otherwise an
                ' attribute read from the first tree node's directory entry; once set it is not
                ' looked up again.
                If myComputerName Is Nothing Then
                    If InheritedItem IsNot Nothing Then
                        myComputerName = InheritedItem.Text
                    ElseIf tView.Nodes.Count <> Nothing Then
                        myComputerName = New ADEntry(CType(tView.Nodes.Item(0), myTreeNode).AdsPath). _
                        RetAttrToString(Localization.LocalizedStrings.strFrAdName)
                    End If
                End If
                Return myComputerName
            End Get
            Set(ByVal value As String)
                myComputerName = value
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Accessed as a field, never copied into a local, so assignments such as myInfo.Counter += 1
    ''' change the stored structure itself.
    ''' </summary>
    Public myInfo As Info
    Public Sub New(ByVal sForm As FormSecond)
        myInfo = New Info(sForm)
    End Sub
    '*******************************************************************************************************
    'SUB - LoadToForm loads all the necessary data into the Form
    '              The structure tree will be as follows:
    '              -Computer
    '              --Share
    '              --Share
    '              --Drive letter
    '              --Drive letter
    '              --Directories subdirectory structure in treenode of drive letters and shares
    '*******************************************************************************************************
    Public Sub LoadToForm(ByVal sIsDriveLetters As Boolean)
        Dim myErrControl As ErrControl
        Try
            ' LoadRoot must come first because LoadDriveLetters passes RootNode to the WMI query
            ' and every path is built from the root's computer name; both lists are loaded before
            ' AddNodesToRoot picks one of them.
            BeginRun(True)
            LoadRoot()
            LoadDriveLetters()
            LoadShares()
            ' Only one list is shown; the other stays loaded so AddNodesToRoot can switch views
            ' later without new WMI calls.
            AddNodesToRoot(sIsDriveLetters)
            myInfo.Form.Show()
            myInfo.Form.Refresh()
        Catch ex As Exception
            myErrControl = New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            ' Runs even when a step throws, so the tree and cursor are always released.
            EndRun(True)
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - LoadRoot loads the computer node into the root node
    '*******************************************************************************************************
    Public Sub LoadRoot()
        Try
            ' The root node comes from the inherited item's directory entry and gets a fresh
            ' AddFolder whose Path is the UNC prefix, the computer name and a separator joined
            ' together.
            myInfo.RootNode = New ADEntry(myInfo.InheritedItem.AdsPath).RetNode
            myInfo.RootNode.FolderData = New AddFolder
            myInfo.RootNode.FolderData.Path = Localization.StringResources2.UncPrefix & myInfo.ComputerName & Localization.Separators.iyw
        Catch ex As Exception
            Dim newEx As New ErrControl(ex)
            newEx.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - LoadDriveLetters loads the drive letters into our ArrayList
    '*******************************************************************************************************
    Public Sub LoadDriveLetters()
        Try
            ' The drive nodes have no usable Path until SetDLUNCpath runs, and AddDirectoryInfo
            ' reads that Path, so the three calls must stay in this order.
            myInfo.arrDriveLetters = myInfo.Form.WMIchange.GetDriveLetters(myInfo.RootNode)
            SetDLUNCpath()
            AddDirectoryInfo(myInfo.arrDriveLetters)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - SetDLUNCpath adds some properties to the cTreeNode objects
    '*******************************************************************************************************
    Public Sub SetDLUNCpath()
        Try
            For Each myNode As myTreeNode In myInfo.arrDriveLetters
                ' Each drive node's Path is built from the computer name and the node's text,
                ' which holds the drive letter as WMI returned it.
                myNode.FolderData.Path = DirInfo.GetUncPath(myInfo.ComputerName, myNode.Text)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - LoadShares loads the shares into our ArrayList
    '*******************************************************************************************************
    Public Sub LoadShares()
        Try
            'Shares
            myInfo.arrShares = myInfo.Form.WMIchange.WmiRetShares()
            ' Shares need their Path and share details before AddDirectoryInfo reads that Path,
            ' the same ordering rule as for drive letters.
            SetSHUNCpath()
            AddDirectoryInfo(myInfo.arrShares)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - SetSHUNCpath adds the UNC path and the share information to the share nodes
    '*******************************************************************************************************
    Public Sub SetSHUNCpath()
        Try
            For Each myNode As myTreeNode In myInfo.arrShares
                ' A share's UNC path is built from its local path on the server, not from its
                ' share name.
                myNode.FolderData.Path = DirInfo.GetUncPath(myInfo.ComputerName, _
                                                            myNode.FolderData.LocalPath)
                ' The share list for each node is looked up with the checker, the local path and
                ' the share name, so a folder exposed under several names can carry them all.
                myNode.Shares = Localization.Helpers.MustHaveHelper.ShareServers.GetShares(myInfo.Checker, _
                                                                     myNode.FolderData.LocalPath, _
                                                                     myNode.Text)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - AddDirectoryInfo enhances the arrays with the properties from the DirInfo object.
    '      It needs a valid localpath. Unknown username and password will result in an error
    'sArr: the array that will be enhanced
    '*******************************************************************************************************
    Public Sub AddDirectoryInfo(ByVal sArr As ArrayList)
        ' Each node has its own Try, so a folder that cannot be opened, for example with unknown
        ' credentials, keeps its old DirInfo and no Checker while the remaining nodes still load.
        For Each myNode As myTreeNode In sArr
            Try
                ' GetDirectoryInfo only wraps the path; access problems usually surface later when
                ' GetAccessControl or GetDirectories reads it.
                myNode.DirInfo = My.Computer.FileSystem.GetDirectoryInfo(myNode.FolderData.Path)
                myNode.Checker = myInfo.Checker
            Catch
            End Try
        Next
    End Sub
    '*******************************************************************************************************
    'SUB - AddNodesToRoot links the arrays as nodes to the root in the treeview
    '      #sIsDriveLetters: if true, then links the drive letters, if false the list of shares
    '*******************************************************************************************************
    Public Sub AddNodesToRoot(ByVal sIsDriveLetters As Boolean)
        Try
            'Setting
            myInfo.IsDriveLetters = sIsDriveLetters
            ' BeginUpdate here is matched by the EndUpdate in Finally, so a failure part way
            ' through never leaves the tree frozen.
            myInfo.tView.BeginUpdate()
            ' The tree, the root's children and the combo source are all emptied so switching
            ' views does not leave nodes or owners from the previous view behind.
            myInfo.tView.Nodes.Clear()            'Clear the treeView AGAIN
            myInfo.RootNode.Nodes.Clear()         'Clear the RootNode AGAIN
            myInfo.arrDropDownRightsOwners.Clear()    'Clear the arr AGAIN

            'Add nodes
            If sIsDriveLetters Then
                For Each myTreeNode1 As myTreeNode In myInfo.arrDriveLetters
                    ' A clone is added instead of the stored node, so the lists keep untouched
                    ' originals and can be attached again on the next switch.
                    Dim myNode As myTreeNode = CType(myTreeNode1.Clone, myTreeNode)
                    myNode.IsGetAcl = True
                    ' The placeholder child makes the node show an expand sign before any
                    ' subfolders have been read.
                    myNode = AddNodeHolder(myNode)
                    myInfo.RootNode.Nodes.Add(myNode)
                Next
            Else
                For Each myTreeNode1 As myTreeNode In myInfo.arrShares
                    Dim myNode As myTreeNode = CType(myTreeNode1.Clone, myTreeNode)
                    myNode.IsGetAcl = True
                    myNode = AddNodeHolder(myNode)
                    myInfo.RootNode.Nodes.Add(myNode)
                Next
            End If

            'Setting
            myInfo.RootNode.Expand()
            ' The root is expanded before it is added so its share or drive nodes are visible
            ' straight away.
            myInfo.tView.Nodes.Add(myInfo.RootNode)
            LoadCombo()
            ' The title uses the tree's RootNode, which only exists after the root was added to
            ' the tree on the previous line.
            myInfo.Form.Text = Localization.InterfaceStrings2.strFrInterfaceRemoteFileSystemof(myInfo.tView.RootNode.Text)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            myInfo.tView.EndUpdate()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - LoadCombo empties the combobox
    '*******************************************************************************************************
    Public Sub LoadCombo()
        Try
            Dim mArr As New ArrayList
            ' A single blank entry gives the combo a valid item to select; FilComboBlocked and
            ' GetSelectedItem both read SelectedItem.
            mArr.Insert(0, New AddRightsOwners(String.Empty, String.Empty, String.Empty, Nothing))
            ' Clearing DataSource first forces the combo to rebind even when a list object is
            ' assigned again.
            myInfo.cBox.DataSource = Nothing
            myInfo.cBox.DataSource = mArr
            myInfo.cBox.DisplayMember = Localization.ResourceStrings.ResourceStringLowerB
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'FUNCTION - SaveToXml saves the down loaded information to an xml file
    '*******************************************************************************************************
    Public Sub SaveToXml(ByVal strFileName As String)
        Dim myErrControl As ErrControl
        Try
            BeginRun(True)
            ' Saves a clone from CloneGetAcl rather than the live tree, inside BeginRun and EndRun
            ' so the form stays frozen while writing.
            Localization.Helpers.TViewDataProcessingHelper.SaveTreeViewAclData(myInfo.tView.CloneGetAcl, strFileName)
        Catch ex As Exception
            myErrControl = New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub
    '*******************************************************************************************************
    'FUNCTION - LoadFromXml loads the down loaded information from an xml file
    '*******************************************************************************************************
    Public Function LoadFromXml(ByVal strFileName As String) As Boolean
        Dim myErrControl As ErrControl
        Try
            BeginRun(True)
            myInfo.Form.AskingForm.Refresh()
            ' The old tree is removed before loading so the file's nodes are not appended to it.
            myInfo.tView.Nodes.Clear()
            Localization.Helpers.TViewDataProcessingHelper.LoadTreeViewAclData(myInfo.tView, strFileName)
            ' A loaded tree is accepted only when its root icon key equals the two resource
            ' strings joined together; any other file is treated as the wrong kind.
            If myInfo.tView.RootNode.ImageKey <> Localization.StringTableTwo.Message04 & Localization.SecondaryStrings.Text001 Then
                ' On rejection the form closes and a message is shown; the function then ends
                ' without a Return, so it yields False, and the Finally still calls EndRun.
                myInfo.Form.Close()
                Dim myMsgBox As New MessageAsker(Nothing)
                myMsgBox.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceFileSystemWrongXmlFile, Localization.InterfaceStrings2.strFrInterfaceInformation)
            Else
                ' The file stores owners and rights owners only as child nodes, so the links each
                ' folder needs (OwnerAsNode, ArrRightsOwners) and the combo list are rebuilt from
                ' the tree here.
                LoadOwnerNode(myInfo.tView.RootNode)
                ' Must run before LoadRightsOwnerArray, which adds to the parent's ArrRightsOwners
                ' and needs it to exist; only nodes flagged IsChecked get a list.
                InstantiateRightsOwnerArray(myInfo.tView.RootNode)
                LoadRightsOwnerArray(myInfo.tView.RootNode)
                ' Gathers every owner and rights owner in the loaded tree into the combo source,
                ' one per SID.
                LoadXmlToComboArray(myInfo.tView.RootNode)

                SetForm()
                DropDown()

                ' False because BeginRun above already froze the form; the filter pass must not
                ' freeze or release it again.
                FilterOnCheckBoxesAdvanced(False)

                myInfo.Form.Show()
                myInfo.Form.Refresh()
                ' The Finally block still runs EndRun before True is returned.
                Return True
            End If
        Catch ex As Exception
            myErrControl = New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Function
    '*******************************************************************************************************
    'SUB - SetForm sets the title of the form and enables the filter controls
    '*******************************************************************************************************
    Public Sub SetForm()
        Try
            myInfo.Form.Text = Localization.InterfaceStrings2.strFrInterfaceRemoteFileSystemof(myInfo.tView.RootNode.Text)
            LoadCombo()
            ' The button, text box and combo are enabled here because a loaded file skips
            ' BeforeThread, which would otherwise enable them on the first run.
            myInfo.Form.myButton1.Enabled = True
            myInfo.Form.myTextbox1.Enabled = True
            myInfo.Form.myComboBox1.Enabled = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - LoadOwnerNode this sub assigns the parent node the variable:  OwnerAsNode 
    '*******************************************************************************************************
    Public Sub LoadOwnerNode(ByVal sTreeNode As myTreeNode)
        Try
            ' Walks the whole tree depth first; a child flagged IsOwner becomes its parent's
            ' OwnerAsNode, and a later owner child of the same parent would replace an earlier
            ' one.
            For Each myChildNode As myTreeNode In sTreeNode.Nodes
                If myChildNode.IsOwner Then
                    Dim myParentNode As myTreeNode = CType(myChildNode.Parent, myTreeNode)
                    myParentNode.OwnerAsNode = myChildNode
                End If
                LoadOwnerNode(myChildNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - InstantiateRightsOwnerArray instantiates only the rights owner array of array of all
    'subnodes that have variable: IsChecked= True
    '*******************************************************************************************************
    Public Sub InstantiateRightsOwnerArray(ByVal sTreeNode As myTreeNode)
        Try
            For Each myChildTreeNode As myTreeNode In sTreeNode.Nodes
                ' Every checked node gets a new, empty list, dropping any entries it had before.
                If myChildTreeNode.IsChecked Then
                    myChildTreeNode.ArrRightsOwners = New ArrayList
                End If
                InstantiateRightsOwnerArray(myChildTreeNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - LoadRightsOwnerArray loads the rights owner array with data coming from sTreeNode
    '*******************************************************************************************************
    Public Sub LoadRightsOwnerArray(ByVal sTreeNode As myTreeNode)
        Try
            For Each myChildTreeNode As myTreeNode In sTreeNode.Nodes
                ' A rights-owner child is registered with its parent folder; the parent is
                ' expected to have been given a list by InstantiateRightsOwnerArray first.
                If myChildTreeNode.IsRightsOwner Then
                    Dim myParentNode As myTreeNode = CType(myChildTreeNode.Parent, myTreeNode)
                    myParentNode.ArrRightsOwners.Add(myChildTreeNode)
                End If
                LoadRightsOwnerArray(myChildTreeNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - LoadXmlToComboArray loads the global combo array with data coming from sTreeNode
    '*******************************************************************************************************
    Public Sub LoadXmlToComboArray(ByVal sTreeNode As myTreeNode)
        Try
            For Each myChildTreeNode As myTreeNode In sTreeNode.Nodes
                ' Visits every descendant, owner and rights-owner nodes included; the two Add
                ' calls skip nodes without an owner or without a rights-owner list.
                AddOwnerToComboArray(myChildTreeNode)
                AddRightsOwnersToComboArray(myChildTreeNode)
                LoadXmlToComboArray(myChildTreeNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB - AddSubDirs adds the subdirectories of strDirPath to the selected node of the treeview
    '*******************************************************************************************************
    Public Sub AddSubDirs(ByVal strDirPath As String)
        Try
            ' The whole loop shares one Try, so the first failure, such as access being denied,
            ' ends the listing silently and keeps the folders already added.
            For Each mySubDirPath As String In My.Computer.FileSystem.GetDirectories(strDirPath)
                Dim myNode As New myTreeNode(My.Computer.FileSystem.GetDirectoryInfo(mySubDirPath), _
                                             myInfo.Checker)
                myNode = AddFolderProp(myNode)
                ' AddSharesServers reads the Info passed to it; it marks a folder as a share only
                ' in the drive-letter view.
                myNode = AddSharesServers(myNode, myInfo)
                ' Each new folder gets a placeholder so it shows an expand sign before its own
                ' subfolders are read.
                myNode = AddNodeHolder(myNode)
                myNode.IsGetAcl = True
                ' The new nodes go under the tree's currently selected node, which must be the
                ' folder named by strDirPath.
                myInfo.tView.SelectedNode.Nodes.Add(myNode)
            Next
        Catch
        End Try
    End Sub
    '*******************************************************************************************************
    'NodeReset deletes everything in the node, and puts a nodeholder on and collapses
    '*******************************************************************************************************
    Public Sub NodeReset()
        Try
            ' Exit Sub inside the Try still runs the Finally, so EndRun is called here even though
            ' BeginRun was not.
            If myInfo.Form.PublicNode Is Nothing Then
                Exit Sub
            End If
            BeginRun(True)

            'Setting
            myInfo.Form.PublicNode.Collapse()

            'Delete
            SetNodeExcludedType(myInfo.Form.PublicNode)
            ' The reset icon is set first and the flags are then derived from that icon, so
            ' IsIncluded, IsExcluded and IsChecked always match what the node shows.
            SetNodeIncludedType(myInfo.Form.PublicNode)
            ' Removes every child, folder and owner nodes alike, and a fresh placeholder is added
            ' so the folder can be read again.
            DeleteChildNodes(myInfo.Form.PublicNode)
            ' The returned node is ignored because AddNodeHolder changes the node it is given.
            AddNodeHolder(myInfo.Form.PublicNode)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub
    Public Sub DeleteChildNodes(ByVal sTreeNode As myTreeNode)
        Try
            'First build an array
            Dim arr As New ArrayList
            ' The children are copied to a separate list first so removing them does not change
            ' the collection being iterated.
            For Each myChildTreeNode As myTreeNode In sTreeNode.Nodes
                arr.Add(myChildTreeNode)
            Next
            'Then delete
            For Each myChildTreeNode As myTreeNode In arr
                ' Each node removes itself from its parent.
                myChildTreeNode.Remove()
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'ExcludeNode excludes inheritance on SelectedNode including subnodes
    '*******************************************************************************************************
    Public Sub ExcludeNode()
        Try
            If myInfo.Form.PublicNode Is Nothing Then
                Exit Sub
            End If
            BeginRun(True)

            'Exclusion
            myInfo.Form.PublicNode.Collapse()
            ' Only the icon and flags change; the children stay, and since FilterOnCheckBoxes
            ' stops at an excluded node, later filter passes leave this subtree alone.
            SetNodeExclusionType(myInfo.Form.PublicNode)
            ' With an exclusion icon the node ends up IsExcluded and IsChecked, which stops
            ' filtering and status counting below it.
            SetNodeIncludedType(myInfo.Form.PublicNode)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub
    '*******************************************************************************************************
    'IncludeNode includes inheritance on SelectedNode
    '*******************************************************************************************************
    Public Sub IncludeNode()
        Try
            'Checks
            If myInfo.Form.PublicNode Is Nothing Then Exit Sub
            BeginRun(True)

            'Inheritance
            myInfo.Form.PublicNode.Expand()
            SetNodeInclusionType(myInfo.Form.PublicNode)
            SetNodeIncludedType(myInfo.Form.PublicNode)
            ' A full pass from the root follows because including one node can change what its own
            ' rows show; list item 0 controls rights-owner rows and item 1 the owner row.
            FilterOnCheckBoxes(myInfo.tView.RootNode, _
                                   myInfo.Form.myCheckedListBox1.GetItemChecked(0), _
                                   myInfo.Form.myCheckedListBox1.GetItemChecked(1))

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: Handlenotify governs the update of the Listview, since a new node is added
    '     It therefore governs also the exclusion checks
    '     It also will check if the particular object is a first node
    '     #sTreeNode: the new node of this particular item
    '*******************************************************************************************************
    Public Sub HandleNotify(ByVal sTreeNode As myTreeNode)
        Try
            ' Null marks the final progress report from GetAcls, which carries no node.
            If sTreeNode Is Nothing Then Exit Sub
            myInfo.tView.BeginUpdate()

            'Logic for owner
            SetNodeInclusionType(sTreeNode)
            ' The inclusion icon is set first so the node is marked included and checked before it
            ' replaces its old copy and is filtered.
            SetNodeIncludedType(sTreeNode)
            ' The worker built this node on a clone, so if it is the folder where the run started,
            ' the clone replaces the original in the tree.
            ReplaceFirstNode(sTreeNode)
            ' Owners and rights owners from each finished folder are added to the combo source
            ' straight away, so the drop-down grows as the run goes on.
            AddOwnerToComboArray(sTreeNode)
            AddRightsOwnersToComboArray(sTreeNode)
            ' Only this node is filtered, not the whole tree, which keeps each progress report
            ' cheap.
            FilterOnCheckBoxesNode(sTreeNode, _
                               myInfo.Form.myCheckedListBox1.GetItemChecked(0), _
                               myInfo.Form.myCheckedListBox1.GetItemChecked(1))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            myInfo.tView.EndUpdate()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: ReplaceFirstNode removes the firstnode from the tree and replace it with a normal node
    '*******************************************************************************************************
    Public Sub ReplaceFirstNode(ByVal sTreeNode As myTreeNode)
        Try
            ' Only the node marked as the start of a run replaces an existing node; others are
            ' merged in other ways.
            If sTreeNode.FolderData.IsFirstNode = False Then Exit Sub
            SearchAndReplaceNode(myInfo.tView.RootNode, sTreeNode)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SearchAndReplaceNode searches for the Acl'ed node, and replaces it with the other node containing
    'the inheritedrightsowner and owners
    '*******************************************************************************************************
    Public Sub SearchAndReplaceNode(ByVal sTreeNode As myTreeNode, ByVal sOtherNode As myTreeNode)
        Try
            For Each myChildTreeNode As myTreeNode In sTreeNode.Nodes
                If myChildTreeNode.FolderData IsNot Nothing Then
                    ' Paths are compared lower-cased, so a tree node at Data and a new node at
                    ' DATA count as the same folder.
                    If myChildTreeNode.FolderData.Path.ToLower(CultureInfo.CurrentCulture) _
                    = sOtherNode.FolderData.Path.ToLower(CultureInfo.CurrentCulture) Then
                        ' The new node goes to the same index so its order among its siblings is
                        ' kept.
                        Dim myIndex As Integer = myChildTreeNode.Index
                        sTreeNode.Nodes.RemoveAt(myIndex)
                        sTreeNode.Nodes.Insert(myIndex, sOtherNode)
                        ' Stops this level after one replacement; callers at higher levels
                        ' continue their own loops, and the collection they walk has not changed.
                        Exit Sub
                    Else
                        ' Nodes without FolderData, such as placeholders, are skipped together
                        ' with everything below them.
                        SearchAndReplaceNode(myChildTreeNode, sOtherNode)
                    End If
                End If
            Next
        Catch
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: AddOwnerToComboArray add the owner of sTreeNode to the global array: arrDropDownRightsOwners
    '*******************************************************************************************************
    Public Sub AddOwnerToComboArray(ByVal sTreeNode As myTreeNode)
        Try
            ' Folders whose owner could not be read have no OwnerAsNode and add nothing.
            If sTreeNode.OwnerAsNode Is Nothing Then Exit Sub
            If NodeAlreadyPresent(sTreeNode.OwnerAsNode) = False Then
                ' A clone goes into the combo source so recolouring and reflagging it in
                ' SetClonedNode do not affect the owner row in the tree.
                myInfo.arrDropDownRightsOwners.Add(SetClonedNode( _
                    CType(sTreeNode.OwnerAsNode.Clone, myTreeNode)))
            End If
            ' The list is sorted again after each add using TreeNodeTextComparer, so its order is
            ' always set by that comparer.
            myInfo.arrDropDownRightsOwners.Sort(New Localization.TreeNodeTextComparer(SortOrder.Descending))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: AddRightsOwnersToComboArray add the rights owner of sTreeNode to the global array: 
    'arrDropDownRightsOwners
    '*******************************************************************************************************
    Public Sub AddRightsOwnersToComboArray(ByVal sTreeNode As myTreeNode)
        Try
            If sTreeNode.ArrRightsOwners Is Nothing Then Exit Sub
            For Each myRightsOwner As myTreeNode In sTreeNode.ArrRightsOwners
                If NodeAlreadyPresent(myRightsOwner) = False Then
                    myInfo.arrDropDownRightsOwners.Add(SetClonedNode( _
                        CType(myRightsOwner.Clone, myTreeNode)))
                End If
            Next
            myInfo.arrDropDownRightsOwners.Sort(New Localization.TreeNodeTextComparer(SortOrder.Descending))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: NodeAlreadyPresent determines whether this node is already present in the Combo array
    '*******************************************************************************************************
    Public Function NodeAlreadyPresent(ByVal sTreeNode As myTreeNode) As Boolean
        Try
            For Each myNode As myTreeNode In myInfo.arrDropDownRightsOwners
                ' SIDs are compared lower-cased; the function returns True on the first match, and
                ' otherwise, or after an exception, falls through to the default False.
                If myNode.SID.ToLower(CultureInfo.CurrentCulture) = sTreeNode.SID.ToLower(CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    '*******************************************************************************************************
    'SUB: SetClonedNode: it simply sets the cloned node with the correct backcolor and text in the form.
    'It will also set the enhancements
    '*******************************************************************************************************
    Public Function SetClonedNode(ByVal sTreeNode As myTreeNode) As myTreeNode
        Try
            ' Combo copies are all shown in black and flagged as rights owners, so owners and
            ' rights owners look the same in the drop-down.
            sTreeNode.ForeColor = Color.Black
            sTreeNode.IsOwner = False
            sTreeNode.IsRightsOwner = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function
    '*******************************************************************************************************
    'SUB: DropDown fills the dropdown box with the arr according to the AddRightsOwners type
    '*******************************************************************************************************
    Public Sub DropDown()
        Try
            ' The selection is read before rebinding because setting a new DataSource resets which
            ' item is selected.
            Dim myArr As ArrayList = GetDataSource()
            ' Nothing when the combo has no source yet.
            Dim myArrRO As AddRightsOwners = GetSelectedItem()
            SetDataSource(myArr)
            ' The old choice is found again by Name in the new item list.
            LoadSelectedCombo(myArrRO)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'FUNCTION: GetDataSource() retrieves the array containing the addrightsowners
    '*******************************************************************************************************
    Public Function GetDataSource() As ArrayList
        Dim myReturnArr As New ArrayList
        Try
            For Each myNode As myTreeNode In myInfo.arrDropDownRightsOwners
                ' Each entry is inserted at its node's Index and carries the SID, the text twice
                ' and the node itself; ArrayList.Insert accepts only positions from 0 to the
                ' current Count.
                myReturnArr.Insert(myNode.Index, New AddRightsOwners(myNode.SID, _
                                                          myNode.Text,
                                                          myNode.Text, _
                                                          myNode))
            Next
            ' The blank entry always goes first, ahead of the owner entries.
            myReturnArr.Insert(0, New AddRightsOwners(String.Empty, _
                                                      String.Empty, _
                                                      String.Empty, _
                                                      Nothing))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return myReturnArr
    End Function
    '*******************************************************************************************************
    'FUNCTION: GetSelectedItem returns the currently selected item
    '*******************************************************************************************************
    Public Function GetSelectedItem() As AddRightsOwners
        Dim myArrRO As AddRightsOwners = Nothing
        Try
            ' Returns Nothing when there is no source, so callers must handle a missing selection.
            If myInfo.cBox.DataSource Is Nothing Then Return myArrRO
            myArrRO = CType(myInfo.cBox.SelectedItem, AddRightsOwners)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return myArrRO
    End Function
    '*******************************************************************************************************
    'SUB: SetDataSource sets the new datasource to the given new array
    '*******************************************************************************************************
    Public Sub SetDataSource(ByVal sArr As ArrayList)
        Try
            ' Resetting to Nothing first forces a full rebind even when the list object is the
            ' same.
            myInfo.cBox.DataSource = Nothing
            myInfo.cBox.DataSource = sArr
            myInfo.cBox.DisplayMember = Localization.ResourceStrings.ResourceStringLowerB
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: LoadSelectedCombo makes sure that the combobox initially points at the selected item
    '*******************************************************************************************************
    Public Sub LoadSelectedCombo(ByVal sArrRO As AddRightsOwners)
        Try
            For Each myAddRightsOwners As AddRightsOwners In myInfo.cBox.Items
                ' Names are compared with =, and the loop stops at the first match; with no match
                ' the combo keeps the default selection from the rebind.
                If myAddRightsOwners.Name = sArrRO.Name Then
                    myInfo.cBox.SelectedItem = myAddRightsOwners
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: FilterOnCombobox
    '*******************************************************************************************************
    Public Sub FilterOnCombobox()
        Try
            ' Selection changes made by the code during a run or a rebind are ignored here, so
            ' only user choices start a filter pass.
            If myInfo.IsComboboxRun = False Then Exit Sub
            FilterOnCheckBoxesAdvanced(True)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    '*******************************************************************************************************
    'SUB: FilterOnCheckBoxes
    '*******************************************************************************************************
    Public Sub FilterOnCheckBoxes(ByVal strCheckboxText As String)
        Try
            ' Freezes the form for this pass, unlike the callers that already did so.
            FilterOnCheckBoxesAdvanced(True)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: FilterOnTextbox
    '     It obtains the SID of the particular user/group/computer
    '     The SIDs from the user/group/computer are complemented
    '     That results in one array arrMemberOf, containing all SIDs
    '*******************************************************************************************************
    Public Sub FilterOnTextbox()
        Dim myErrControl As ErrControl
        Try
            ' Exit Sub inside the Try still runs the Finally, so EndRun is called even when
            ' BeginRun was skipped.
            If myInfo.Form.myTextbox1.Text = String.Empty Then Exit Sub
            BeginRun(True)
            ' The typed text is resolved to a directory object; if nothing matches, the filter is
            ' left as it was.
            myInfo.CheckItem = New Naming(myInfo.Form.myTextbox1.Text, True, False).ReturnItem
            If myInfo.CheckItem Is Nothing Then Exit Sub
            ' The box is rewritten with the resolved name so the user sees which object was
            ' matched.
            myInfo.Form.myTextbox1.Text = New Naming(myInfo.CheckItem).ReturnDomainNamePlusSamAccountName

            'Choose the extra conditions
            If myInfo.CheckItem.IsUser = False Then
                ' For objects that are not users, both check boxes are cleared and disabled, which
                ' also makes AddEveryOne and AddAuthicatedUsers add nothing.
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

            'Get myArrMemberOf from SelectedItem, THEN from the local groups
            myInfo.arrMemberOf = New ADEffMemberOf(myInfo.CheckItem.AdsPath).EffectiveMemberOfAsSIDs
            ' The list is built step by step: effective groups from the directory, then the
            ' object's own SID, the two optional markers, and finally local SAM groups; each step
            ' returns the same ArrayList it was given.
            myInfo.arrMemberOf = ABsidToArrayList(myInfo.arrMemberOf)
            myInfo.arrMemberOf = AddEveryOne(myInfo.arrMemberOf)
            myInfo.arrMemberOf = AddAuthicatedUsers(myInfo.arrMemberOf)
            ' Runs last so local groups whose members are any of the SIDs gathered above are found
            ' as well.
            myInfo.arrMemberOf = GetGroupMemberOfFromSam(myInfo.arrMemberOf)

            ' False because BeginRun above already froze the form.
            FilterOnCheckBoxesAdvanced(False)
        Catch ex As Exception
            myErrControl = New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(True)
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: FillStatusStrip shows the number of owner and rights owner nodes in the status strip
    '*******************************************************************************************************
    Public Sub FillStatusStrip()
        Try
            ' The count is added up in myInfo.Counter by the recursive walk.
            GetStatusCounter(myInfo.tView.RootNode)
            If myInfo.Counter = 1 Then
                myInfo.Form.myToolStripStatusLabel1.Text = CStr(myInfo.Counter) & Localization.InterfaceStrings2.strFrInterfaceRightsorOwnerNode
            Else
                myInfo.Form.myToolStripStatusLabel1.Text = CStr(myInfo.Counter) & Localization.InterfaceStrings2.strFrInterfaceRightsorOwnerNodes
            End If
            ' Reset so the next call starts from zero; a count of 1 uses the singular label, while
            ' 0 or 3 use the plural one.
            myInfo.Counter = 0
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: GetStatusCounter counts the owner and rights owner nodes below sTreeNode
    '*******************************************************************************************************
    Public Sub GetStatusCounter(ByVal sTreeNode As myTreeNode)
        Try
            For Each myChildTreeNode As myTreeNode In sTreeNode.Nodes
                ' Owner and rights-owner rows are counted wherever they appear under a
                ' non-excluded folder.
                If myChildTreeNode.IsOwner Or myChildTreeNode.IsRightsOwner Then
                    myInfo.Counter += 1
                End If
                ' The walk does not go into excluded folders, so their rows are not counted.
                If myChildTreeNode.IsExcluded = False Then
                    GetStatusCounter(myChildTreeNode)
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: BeforeThread prepares the form before the thread runs
    '*******************************************************************************************************
    Public Sub BeforeThread()
        Try
            myInfo.Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfacePleasebepatient
            ' Removes the placeholder and any old children so the run's results can be added in
            ' their place.
            myInfo.Form.PublicNode.Nodes.Clear()
            myInfo.IsComboboxRun = False
            ' The one-time enabling of the filter controls below happens only on the first run.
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
    '*******************************************************************************************************
    'SUB: AfterThread resets the form after the thread has run
    '     #sIntDirCount: the number of investigated directories
    '*******************************************************************************************************
    Public Sub AfterThread(ByVal sIntDirCount As Integer)
        Try
            myInfo.Form.myProgressBar1.Visible = False
            myInfo.Form.myProgressBar1.Value = 0
            myInfo.Form.IsHasRun = False
            ' The combo is enabled for user changes again before DropDown rebinds it.
            myInfo.IsComboboxRun = True
            If sIntDirCount = 1 Then
                myInfo.Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigateddirectoryUsethefiltertogetthesecurityinformationyouneed(sIntDirCount.ToString)
            Else
                myInfo.Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceInvestigateddirectoriesUsethefiltertogetthesecurityinformationyouneed(sIntDirCount.ToString)
            End If
            ' Rebinds the combo with all owners gathered during the run and keeps the earlier
            ' choice when it still exists.
            DropDown()
            FillStatusStrip()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            Dim myFinish As New Finish
            ' DoFinish runs in the Finally, so it is called even when updating the form fails.
            myFinish.DoFinish()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: BeginRun freezes the form while working
    '*******************************************************************************************************
    Public Sub BeginRun(ByVal sBoolIsFreeze As Boolean)
        Try
            ' False makes both BeginRun and EndRun do nothing, for callers that are already inside
            ' a frozen section.
            If sBoolIsFreeze = False Then Exit Sub
            myInfo.Form.IsCanRun = False
            myInfo.IsComboboxRun = False
            ' Form.IsCanRun and IsComboboxRun are cleared first so other actions and combo events
            ' are held back while the work runs.
            myInfo.Form.CurSet(True)
            ' Matched by EndUpdate in EndRun, which callers place in a Finally block.
            myInfo.tView.BeginUpdate()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: EndRun releases the form after working
    '*******************************************************************************************************
    Public Sub EndRun(ByVal sBoolIsFreeze As Boolean)
        Try
            If sBoolIsFreeze = False Then Exit Sub
            ' The tree is released before the status count so the count reflects the final tree.
            myInfo.tView.EndUpdate()
            ' Counts rows after every frozen operation, so the status bar always matches the tree.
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
    '*******************************************************************************************************
    'SUB: RunThread loads the directory structure below sTreeNode and reads its Acl information
    '*******************************************************************************************************
    Public Sub RunThread(ByVal sInfo As Info, ByVal sTreeNode As myTreeNode, ByVal sFSAllThreads As AllThreads)
        Try
            ' Works on a clone so the visible node is not changed from this thread; IntDiep sets
            ' how many folder levels are read.
            sInfo.StartNode = LoadDirectories(CType(sTreeNode.Clone, myTreeNode), sInfo.Checker, 0, sInfo.Form.IntDiep)
            ' StartNode and arrDirNodes are set on this Info copy only; the caller's structure
            ' keeps its own fields.
            sInfo.arrDirNodes = sInfo.StartNode.ToFsArray()
            ' The Shared GetAcls works only with sInfo and reports each node through
            ' sFSAllThreads.
            GetAcls(sInfo, sFSAllThreads)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'FUNCTION: LoadDirectories adds the subdirectories to sTreeNode up to the given depth
    '*******************************************************************************************************
    Private Shared Function LoadDirectories(ByVal sTreeNode As myTreeNode, _
                                            ByVal sChecker As ConnChecker, _
                                            ByVal sDepth As Integer, _
                                            ByVal sMaxDepth As Integer) As myTreeNode
        Try
            ' A depth of 0 returns the node without reading any subfolders.
            If sMaxDepth = 0 Then Return sTreeNode
            ' Uses FolderData.Path, which AddFolderProp fills for child nodes only when
            ' Arrs.ArrFolderView contains the UNC folder path identifier.
            For Each myDirPath As String In My.Computer.FileSystem.GetDirectories(sTreeNode.FolderData.Path)
                ' Each subfolder has its own Try, so one unreadable folder is skipped while its
                ' siblings are still read.
                Try
                    Dim myNode As New myTreeNode(My.Computer.FileSystem.GetDirectoryInfo(myDirPath), sChecker)
                    myNode = AddFolderProp(myNode)
                    myNode.IsGetAcl = True
                    sTreeNode.Nodes.Add(myNode)
                    ' Sets the parent's Checker once per child; the value is the same each time.
                    sTreeNode.Checker = sChecker
                    ' The depth counter starts at 0: with a maximum of 2, level-1 folders recurse
                    ' once to add level 2 and then stop, because 1 equals 2 - 1; a negative
                    ' maximum never matches, so the whole subtree is read.
                    If sDepth <> sMaxDepth - 1 Then
                        LoadDirectories(myNode, sChecker, sDepth + 1, sMaxDepth)
                    End If
                Catch
                End Try
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function
    '*******************************************************************************************************
    'SUB: GetAcls reads the rights owners and the owner of every directory node
    '*******************************************************************************************************
    Private Shared Sub GetAcls(ByVal sInfo As Info, ByVal sAllThreads As AllThreads)
        Try
            ' Nodes are read in list order, and the progress figures depend on that order.
            For Each myNode As myTreeNode In sInfo.arrDirNodes
                ' A folder whose rules or owner cannot be read is skipped without a progress
                ' report.
                Try
                    myNode.ArrRightsOwners = GetRightsOwners(sInfo, myNode.DirInfo)
                    ' The owner is read as a SID; if GetFsOwner returns Nothing, reading .Value
                    ' throws, the node is skipped, and the rights owners already stored on it
                    ' stay.
                    myNode.OwnerAsNode = GetOwnerNode(sInfo, GetFsOwner(myNode.DirInfo).Value)
                    ' The percentage uses floating division: the 2nd of 3 nodes gives 2 / 3 * 100
                    ' = 66.67, which CInt rounds to 67, and the last node gives 100.
                    sAllThreads.NotifyUIAcl(CInt((sInfo.arrDirNodes.IndexOf(myNode) + 1) / sInfo.arrDirNodes.Count * 100), _
                                            sInfo.arrDirNodes.Count, _
                                            myNode)
                Catch
                End Try
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            ' A final report with Nothing is always sent, even for an empty list, so the receiver
            ' can tell the run has ended.
            sAllThreads.NotifyUIAcl(100, sInfo.arrDirNodes.Count, Nothing)
        End Try
    End Sub
    '*******************************************************************************************************
    'FUNCTION: GetRightsOwners returns the rights owners of a directory
    '*******************************************************************************************************
    Private Shared Function GetRightsOwners(ByVal sInfo As Info, ByVal sDirInfo As DirectoryInfo) As ArrayList
        Dim myArr As New ArrayList
        Try
            ' Both explicit and inherited rules are included, and identities come back as
            ' SecurityIdentifier values rather than account names.
            For Each myRule As FileSystemAccessRule In sDirInfo.GetAccessControl().GetAccessRules(True, True, GetType(SecurityIdentifier))
                Try
                    Dim myAccessRule As New myFileSystemAccessRule(myRule)
                    Dim myNode As myTreeNode = GetRightsOwnerNode(sInfo, myAccessRule)
                    ' A node is added only when GetLitem.GetFromTemp returns False for its SID and
                    ' the list built so far, so several rules for one identity produce a single
                    ' node.
                    If GetLitem.GetFromTemp(myNode.SID, myArr) = False Then
                        myArr.Add(myNode)
                    End If
                Catch ex As Exception
                    ' A failing rule is reported and the next rule is still read.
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
    '*******************************************************************************************************
    'FUNCTION: GetRightsOwnerNode returns the node of a rights owner
    '*******************************************************************************************************
    Private Shared Function GetRightsOwnerNode(ByVal sInfo As Info, ByVal sAccessRule As myFileSystemAccessRule) As myTreeNode
        Dim myNode As myTreeNode = Nothing
        Try
            ' The identity value is the SID string because GetAccessRules was asked for
            ' SecurityIdentifier.
            myNode = GetLitem.GetNode(sInfo, sAccessRule.IdentityReference.Value)
            myNode.IsOwner = False
            myNode.IsRightsOwner = True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return myNode
    End Function
    '*******************************************************************************************************
    'FUNCTION: GetOwnerNode returns the node of the owner
    '*******************************************************************************************************
    Private Shared Function GetOwnerNode(ByVal sInfo As Info, ByVal sSid As String) As myTreeNode
        Dim myNode As myTreeNode = Nothing
        Try
            myNode = GetLitem.GetNode(sInfo, sSid)
            myNode.IsRightsOwner = False
            myNode.IsOwner = True
            ' Owners are blue so they stand out from rights-owner rows.
            myNode.ForeColor = Color.Blue
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return myNode
    End Function
    '*******************************************************************************************************
    'This function adds the SID of the user/group/computer to an Arraylist
    'We still need this since we need to obtain:
    'The SID of the user/group/computer that is given as input type string
    'It uses the static method in ADentry Class
    '*******************************************************************************************************
    Private Function ABsidToArrayList(ByVal sArr As ArrayList) As ArrayList
        Try
            ' Adds the object's own SID string, read from the attribute named by
            ' LocalizedStrings.strFrObjectSID, so rules granted directly to it are matched.
            sArr.Add(New ADEntry(myInfo.CheckItem.AdsPath).RetAttrToString(Localization.LocalizedStrings.strFrObjectSID))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sArr
    End Function
    '*******************************************************************************************************
    'This function adds the Everyone SID to the Arraylist when the user is not excluding it
    '*******************************************************************************************************
    Private Function AddEveryOne(ByVal sArr As ArrayList) As ArrayList
        Try
            ' A disabled check box means the object is not a user, so the marker is left out; the
            ' IsUser check below covers the same case.
            If myInfo.Form.myCheckBox1.Enabled = False Then Return sArr
            If myInfo.IsExcludeEveryOne = True Then Return sArr
            If myInfo.CheckItem Is Nothing Then Return sArr
            If myInfo.CheckItem.IsUser = False Then Return sArr
            ' Adds the LocalNameMarkers.ifh value as one more allowed SID.
            sArr.Add(Localization.LocalNameMarkers.ifh)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sArr
    End Function
    '*******************************************************************************************************
    'This function adds the Authenticated Users SID to the Arraylist when the user is not excluding it
    '*******************************************************************************************************
    Private Function AddAuthicatedUsers(ByVal sArr As ArrayList) As ArrayList
        Try
            If myInfo.Form.myCheckBox2.Enabled = False Then Return sArr
            If myInfo.IsExcludeAuthenticatedUsers = True Then Return sArr
            If myInfo.CheckItem Is Nothing Then Return sArr
            If myInfo.CheckItem.IsUser = False Then Return sArr
            ' Adds the LocalNameMarkers.ifi value as one more allowed SID, under the same
            ' conditions as AddEveryOne.
            sArr.Add(Localization.LocalNameMarkers.ifi)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sArr
    End Function
    '*******************************************************************************************************
    'This function finds all the ACL information belonging to users/computers in the arrMemberOf arraylist
    'It uses SAM accounts!
    '*******************************************************************************************************
    Private Function GetGroupMemberOfFromSam(ByVal sArr As ArrayList) As ArrayList
        Try
            ' Local SAM groups are read only from a computer that is not a domain controller and
            ' only when the remote SAM form exists.
            If myInfo.Checker Is Nothing Then Return sArr
            If myInfo.Checker.IsDomainController Then Return sArr
            If myInfo.Form.FormRemoteSam Is Nothing Then Return sArr
            ' For each local group the members are listed, and the matching group SIDs are
            ' gathered in arrGroups, then appended to the membership list.
            For Each myItem As myListViewItem In myInfo.Form.FormRemoteSam.myInfo.LviewGroups.Items
                Dim arrGroups As New ArrayList
                ' First pass: is the object itself a direct member of this group, matched by
                ' AdsPath?
                GetMemberOf(myItem, _
                            myInfo.Form.FormRemoteSam.MembersRetItems(myItem, Localization.LocalizedStrings.strFrSamMembers), _
                            arrGroups)
                ' Second pass: is any member of this group one of the SIDs already collected in
                ' sArr?
                GetMemberOf(myItem, _
                            myInfo.Form.FormRemoteSam.MembersRetItems(myItem, Localization.LocalizedStrings.strFrSamMembers), _
                            sArr, _
                            arrGroups)
                ' sArr and myInfo.arrMemberOf are the same list here, so SIDs added for one group
                ' are visible when later groups are checked.
                AddToMemberOf(arrGroups)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sArr
    End Function
    ''' <summary>
    ''' Finds the object among the group's members by AdsPath, lower-cased; on a match it records
    ''' the group's SID and then the groups that group belongs to.
    ''' </summary>
    Private Sub GetMemberOf(ByVal sListItemGroupMember As myListViewItem, _
                            ByVal sArrayList As ArrayList, _
                            ByVal sArrMemberOf As ArrayList)
        Try
            For Each myItem As myListViewItem In sArrayList
                If myItem.AdsPath.ToLower(CultureInfo.CurrentCulture) = _
                myInfo.CheckItem.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                    sArrMemberOf.Add(sListItemGroupMember.SID)
                    ' The groups this group belongs to are followed as well, so nested local
                    ' membership is covered.
                    SubGetMemberOf(myInfo, sListItemGroupMember, myInfo.Form.FormRemoteSam.MembersRetItems( _
                                  sListItemGroupMember, _
                                  Localization.LocalizedStrings.strFrSamMemberOf), _
                                  sArrMemberOf)
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Records the group when any member's SID equals a SID already collected, then follows the
    ''' groups it belongs to.
    ''' </summary>
    Private Sub GetMemberOf(ByVal sListItemGroupMember As myListViewItem, _
                    ByVal sArrayList As ArrayList, _
                    ByVal sArrMemberOf As ArrayList, _
                    ByVal sArrGroups As ArrayList)
        Try
            For Each myItem As myListViewItem In sArrayList
                For Each myString As String In sArrMemberOf
                    ' SIDs are compared lower-cased; the group is added once for each matching
                    ' member.
                    If myItem.SID.ToLower(CultureInfo.CurrentCulture) = myString.ToLower(CultureInfo.CurrentCulture) Then
                        sArrGroups.Add(sListItemGroupMember.SID)
                        SubGetMemberOf(myInfo, sListItemGroupMember, myInfo.Form.FormRemoteSam.MembersRetItems( _
                                      sListItemGroupMember, _
                                      Localization.LocalizedStrings.strFrSamMemberOf), _
                                      sArrGroups)
                    End If
                Next
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Follows "member of" links upward: each group in sArrMemberOf is recorded in sArrGroups, and
    ''' its own parents are visited next.
    ''' </summary>
    Private Shared Sub SubGetMemberOf(ByVal sInfo As Info, _
                                      ByVal sListItemGroupMember As myListViewItem, _
                                      ByVal sArrMemberOf As ArrayList, _
                                      ByVal sArrGroups As ArrayList)
        Try
            'Avoid looping
            For Each myItem As myListViewItem In sArrMemberOf
                ' A group is recorded only once even when several paths reach it.
                If sArrGroups.Contains(myItem.SID) = False Then
                    sArrGroups.Add(myItem.SID)
                End If
                Dim myTArrGroups As ArrayList = sInfo.Form.FormRemoteSam.MembersRetItems(myItem, Localization.LocalizedStrings.strFrSamMemberOf)
                ' Groups already recorded are removed before recursing; the loop runs backwards so
                ' RemoveAt does not shift items that are still to be checked.
                For myInt As Integer = myTArrGroups.Count - 1 To 0 Step -1
                    If sArrGroups.Contains(CType(myTArrGroups(myInt), myListViewItem).SID) Then
                        myTArrGroups.RemoveAt(myInt)
                    End If
                Next
                ' Recursion ends because every visited group is already in sArrGroups: if A is in
                ' B and B is in A, B's parent list loses A, since A was recorded earlier, and the
                ' next call gets an empty list.
                SubGetMemberOf(sInfo, myItem, myTArrGroups, sArrGroups)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'Add to global arraylist
    '*******************************************************************************************************
    Private Sub AddToMemberOf(ByVal sArr As ArrayList)
        Try
            ' Appends each collected SID to the shared membership list; duplicates only repeat a
            ' match.
            For Each myString As String In sArr
                myInfo.arrMemberOf.Add(myString)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB, handles one treenode: adds the owner and the rights owners
    '*******************************************************************************************************
    Private Sub FilterOnCheckBoxesNode(ByVal sTreeNode As myTreeNode, _
                                       ByVal sIsExcludeEveryOne As Boolean, _
                                       ByVal sIsAuthenticatedUsers As Boolean)
        Dim myCounter As Integer = 0
        Try
            ' Used for one node arriving from a run; unlike the full pass it adds rows without
            ' removing old ones first.
            If sTreeNode.IsChecked = False Then Exit Sub
            ' When the owner row is inserted at index 0, the rights-owner rows start at index 1 so
            ' they follow it.
            If AddOwnerNode(sTreeNode, sIsAuthenticatedUsers) Then myCounter = 1
            AddRightsOwnerNodes(sTreeNode, sIsExcludeEveryOne, myCounter)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB, this function performs the actual work of the filter
    'It runs over every single node of the tree and applies the filters
    '*******************************************************************************************************
    Private Sub FilterOnCheckBoxesAdvanced(ByVal sIsFilterOnCheckBoxes As Boolean)
        Dim myErrControl As ErrControl
        Try
            ' The flag decides whether this pass freezes and releases the form itself.
            BeginRun(sIsFilterOnCheckBoxes)
            ' Item 0 of the checked list controls rights-owner rows and item 1 the owner row.
            FilterOnCheckBoxes(myInfo.tView.RootNode, _
                               myInfo.Form.myCheckedListBox1.GetItemChecked(0), _
                               myInfo.Form.myCheckedListBox1.GetItemChecked(1))
        Catch ex As Exception
            myErrControl = New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndRun(sIsFilterOnCheckBoxes)
        End Try
    End Sub
    Private Sub FilterOnCheckBoxes(ByVal sTreeNode As myTreeNode, _
                                       ByVal sIsExcludeEveryOne As Boolean, _
                                       ByVal sIsAuthenticatedUsers As Boolean)
        Try
            ' An excluded node stops the walk, so nothing under it is filtered.
            If sTreeNode.IsExcluded Then Exit Sub
            For Each myChildTreeNode As myTreeNode In sTreeNode.Nodes
                ' Each child is filtered before its own children are walked; the root itself is
                ' never filtered.
                FilterOnCheckBoxesChild(myChildTreeNode, sIsExcludeEveryOne, sIsAuthenticatedUsers)
                FilterOnCheckBoxes(myChildTreeNode, sIsExcludeEveryOne, sIsAuthenticatedUsers)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Sub FilterOnCheckBoxesChild(ByVal sTreeNode As myTreeNode, _
                                        ByVal sIsExcludeEveryOne As Boolean, _
                                        ByVal sIsAuthenticatedUsers As Boolean)
        Dim myCounter As Integer = 0
        Try
            ' Only included folders have their rows rebuilt; other nodes are passed over, but
            ' their children are still walked by the caller.
            If sTreeNode.IsIncluded = False Then Exit Sub
            'Remove ownernode and its rights owner nodes
            RemoveOwnerNode(sTreeNode, False)
            ' The owner row is always removed first (False never triggers the early exit) and
            ' inserted again only when allowed, so each pass rebuilds it from scratch.
            If AddOwnerNode(sTreeNode, sIsAuthenticatedUsers) Then myCounter = 1
            ' All rights-owner rows are removed the same way before AddRightsOwnerNodes inserts
            ' the ones that pass the filters.
            RemoveRightsOwnerNodes(sTreeNode, False)
            AddRightsOwnerNodes(sTreeNode, sIsExcludeEveryOne, myCounter)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Sub AddRightsOwnerNodes(ByVal sTreeNode As myTreeNode, _
                                    ByVal sIsExcludeEveryOne As Boolean, _
                                    ByVal sCounter As Integer)
        Dim myIndex As Integer
        Dim myChildNode As myTreeNode
        Try
            ' Rights-owner rows are shown only when the first checked-list item is on.
            If sIsExcludeEveryOne = False Then Exit Sub
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.IsExcluded Then Exit Sub
            If sTreeNode.ArrRightsOwners Is Nothing Then Exit Sub
            ' Count = Nothing compares with 0, so an empty list adds nothing.
            If sTreeNode.ArrRightsOwners.Count = Nothing Then Exit Sub
            ' The index advances only on a successful insert: with an owner at 0 and three rights
            ' owners where the second is blocked, the others go to 1 and 2.
            myIndex = sCounter
            For Each myChildNode In sTreeNode.ArrRightsOwners
                ' The function returns False when a filter blocks the node or it is already
                ' present.
                If AddRightsOwnerNode(sTreeNode, myChildNode, myIndex) Then
                    myIndex += 1
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Function AddRightsOwnerNode(ByVal sTreeNode1 As myTreeNode, _
                                        ByVal sTreeNode2 As myTreeNode, _
                                        ByVal sIndex As Integer) As Boolean
        Try
            ' The text filter, the combo filter and the presence check must all pass; any one of
            ' them returns the default False.
            If FilTextBlocked(sTreeNode2) Then Exit Function
            If FilComboBlocked(sTreeNode2) Then Exit Function
            If FilWasHere(sTreeNode1, sTreeNode2) Then Exit Function
            ' The node from ArrRightsOwners itself is inserted, not a copy.
            sTreeNode1.Nodes.Insert(sIndex, sTreeNode2)
            ' Expands the folder and its ancestors so the new row is visible.
            If sTreeNode1.IsIncluded Then MinusToPlus(sTreeNode1)
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    'The owner part in the treenode will only be added if sIsAuthenticatedUsers = TRUE
    'And if the particular node is checked and not excluded
    Private Function AddOwnerNode(ByVal sTreeNode As myTreeNode, _
                                  ByVal sIsAuthenticatedUsers As Boolean) As Boolean
        Try
            ' The owner row is shown only when the second checked-list item is on.
            If sIsAuthenticatedUsers = False Then Exit Function
            If sTreeNode.IsChecked = False Then Exit Function
            If sTreeNode.IsExcluded Then Exit Function
            If sTreeNode.OwnerAsNode Is Nothing Then Exit Function
            ' The owner is inserted only when it passes the same filters as rights owners.
            If InsertOwnerNode(sTreeNode) = False Then Exit Function
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    Private Function InsertOwnerNode(ByVal sTreeNode As myTreeNode) As Boolean
        Try
            If FilTextBlocked(sTreeNode.OwnerAsNode) Then Exit Function
            If FilComboBlocked(sTreeNode.OwnerAsNode) Then Exit Function
            If FilWasHere(sTreeNode, sTreeNode.OwnerAsNode) Then Exit Function
            ' The owner row always goes first among the folder's children.
            sTreeNode.Nodes.Insert(0, sTreeNode.OwnerAsNode)
            If sTreeNode.IsIncluded Then MinusToPlus(sTreeNode)
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    Private Function FilTextBlocked(ByVal sTreeNode As myTreeNode) As Boolean
        Try
            'Filter based on member of
            If myInfo.tBox.Text = String.Empty Then Exit Function
            ' No typed name or an empty membership list means nothing is blocked.
            If myInfo.arrMemberOf.Count = Nothing Then Exit Function
            ' A node passes when its SID, lower-cased, equals any collected SID.
            For Each myString As String In myInfo.arrMemberOf
                If sTreeNode.SID.ToLower(CultureInfo.CurrentCulture) = _
                myString.ToLower(CultureInfo.CurrentCulture) Then
                    Exit Function
                End If
            Next
            ' No SID matched, so the node is blocked.
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    Private Function FilComboBlocked(ByVal sTreeNode As myTreeNode) As Boolean
        Try
            'Filter based on combobox
            If myInfo.cBox.DataSource Is Nothing Then Exit Function
            ' The blank first entry, or any entry with an empty ShowName, lets every node through.
            If CType(myInfo.cBox.SelectedItem, AddRightsOwners).ShowName = String.Empty Then Exit Function
            Dim mySelectedNode As myTreeNode = CType(myInfo.cBox.SelectedItem, AddRightsOwners).Node
            ' Only the selected identity passes; SIDs are compared with = here, without the
            ' lower-casing used elsewhere.
            If sTreeNode.SID = mySelectedNode.SID Then Exit Function
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    Private Function FilWasHere(ByVal sTreeNode1 As myTreeNode, ByVal sTreeNode2 As myTreeNode) As Boolean
        Try
            ' A folder with no children cannot already hold the node.
            If sTreeNode1.Nodes.Count = Nothing Then Exit Function
            For Each myChildTreeNode As myTreeNode In sTreeNode1.Nodes
                If myChildTreeNode.IsRightsOwner Or myChildTreeNode.IsOwner Then
                    ' Compared by reference with Is, so only that exact node object counts as
                    ' present.
                    If myChildTreeNode Is sTreeNode2 Then
                        Return True
                    End If
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    '*******************************************************************************************************
    'SUB, makes a plus out of a minus
    '*******************************************************************************************************
    Private Sub MinusToPlus(ByVal sTreeNode As myTreeNode)
        Try
            ' Expands this node and then each ancestor in turn, up to the root.
            sTreeNode.Expand()
            If sTreeNode.Parent Is Nothing Then Exit Sub
            ' An excluded parent stops the walk and this node is collapsed again: a folder under
            ' an excluded folder is expanded, then collapsed, and the excluded folder is left as
            ' it was.
            If CType(sTreeNode.Parent, myTreeNode).IsExcluded Then
                sTreeNode.Collapse()
                Exit Sub                                  'End recursive loop
            End If
            MinusToPlus(CType(sTreeNode.Parent, myTreeNode))
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB, this function performs the actual work of the filter: subfunction
    'It removes the rights owner nodes from the node
    '*******************************************************************************************************
    Private Sub RemoveRightsOwnerNodes(ByVal sTreeNode As myTreeNode, ByVal sIsExcludeEveryOne As Boolean)
        Try
            ' Callers pass False, so this exit is not taken from the filter paths shown.
            If sIsExcludeEveryOne Then Exit Sub
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.IsExcluded Then Exit Sub
            If sTreeNode.ArrRightsOwners Is Nothing Then Exit Sub
            If sTreeNode.ArrRightsOwners.Count = Nothing Then Exit Sub
            For Each myChildTreeNode As myTreeNode In sTreeNode.ArrRightsOwners
                ' Each stored rights-owner node is removed from this folder's children.
                sTreeNode.Nodes.Remove(myChildTreeNode)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB, this function performs the actual work of the filter: subfunction
    'It removes the owner node from the node
    '*******************************************************************************************************
    Private Sub RemoveOwnerNode(ByVal sTreeNode As myTreeNode, ByVal sIsAuthenticatedUsers As Boolean)
        Try
            ' Callers pass False, so the owner row is always removed when the other conditions
            ' hold.
            If sIsAuthenticatedUsers Then Exit Sub
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.IsExcluded Then Exit Sub
            If sTreeNode.OwnerAsNode Is Nothing Then Exit Sub
            ' Only the stored owner node is removed; other children stay.
            sTreeNode.Nodes.Remove(sTreeNode.OwnerAsNode)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: SetNodeIncludedType: This sub determines the inclusion state of a node from its icon
    '*******************************************************************************************************
    Private Shared Sub SetNodeIncludedType(ByVal sTreeNode As myTreeNode)
        Try
            ' The flags come from the icon: Text026 or Text027 means included, Text028 or Text029
            ' means excluded, both checked; any other icon clears all three flags.
            If sTreeNode.ImageKey = Localization.SecondaryStrings.Text026 Or _
            sTreeNode.ImageKey = Localization.SecondaryStrings.Text027 Then
                sTreeNode.IsIncluded = True
                sTreeNode.IsExcluded = False
                sTreeNode.IsChecked = True
            ElseIf sTreeNode.ImageKey = Localization.SecondaryStrings.Text028 Or _
            sTreeNode.ImageKey = Localization.SecondaryStrings.Text029 Then
                sTreeNode.IsIncluded = False
                sTreeNode.IsExcluded = True
                sTreeNode.IsChecked = True
            Else
                ' This branch covers reset icons and nodes of any other category, which are then
                ' neither filtered nor read as checked.
                sTreeNode.IsIncluded = False
                sTreeNode.IsExcluded = False
                sTreeNode.IsChecked = False
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: SetNodeExcludedType: This sub determines the icons when a node is reset
    '*******************************************************************************************************
    Private Shared Sub SetNodeExcludedType(ByVal sTreeNode As myTreeNode)
        Try
            ' Chooses the reset icon by category; a node of any other category keeps its current
            ' icons.
            If sTreeNode.ObjCategory = Localization.StringTableTwo.Message56 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text012
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text013
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message57 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text016
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text016
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message32 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text030
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text030
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: SetNodeInclusionType: This sub determines the icons when a node is included
    '*******************************************************************************************************
    Private Shared Sub SetNodeInclusionType(ByVal sTreeNode As myTreeNode)
        Try
            ' The first two categories share Text026 and the third uses Text027, the two keys
            ' SetNodeIncludedType reads as included.
            If sTreeNode.ObjCategory = Localization.StringTableTwo.Message56 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text026
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text026
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message57 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text026
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text026
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message32 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text027
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text027
            End If

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: SetNodeExclusionType: This sub determines the icons when a node is excluded
    '*******************************************************************************************************
    Private Shared Sub SetNodeExclusionType(ByVal sTreeNode As myTreeNode)
        Try
            ' The first two categories share Text028 and the third uses Text029, the two keys
            ' SetNodeIncludedType reads as excluded.
            If sTreeNode.ObjCategory = Localization.StringTableTwo.Message56 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text028
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text028
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message57 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text028
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text028
            ElseIf sTreeNode.ObjCategory = Localization.StringTableTwo.Message32 Then
                sTreeNode.ImageKey = Localization.SecondaryStrings.Text029
                sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text029
            End If
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    '*******************************************************************************************************
    'SUB: AddFolderProp adds the folder properties to a node
    '*******************************************************************************************************
    Private Shared Function AddFolderProp(ByVal sTreeNode As myTreeNode) As myTreeNode
        Try
            'AddFolderNames
            For Each myAddProp As AddProp In Arrs.ArrFolderView
                ' Each field is filled only when Arrs.ArrFolderView contains its identifier; the
                ' UNC path comes from DirInfo.FullName and the local path from
                ' DirInfo.GetLocalPath.
                If myAddProp.Identifier = Localization.LocalizedStrings.strFrFolderName Then
                    sTreeNode.FolderData.FolderName = sTreeNode.Text
                ElseIf myAddProp.Identifier = Localization.LocalizedStrings.strFrUNCFolderPath Then
                    sTreeNode.FolderData.Path = sTreeNode.DirInfo.FullName
                ElseIf myAddProp.Identifier = Localization.LocalizedStrings.strFrLocalFolderPath Then
                    sTreeNode.FolderData.LocalPath = DirInfo.GetLocalPath(sTreeNode.DirInfo)
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function
    '*******************************************************************************************************
    'SUB: AddNodeHolder adds a nodeholder so it seems like a node could be expandable
    '*******************************************************************************************************
    Private Shared Function AddNodeHolder(ByVal sTreeNode As myTreeNode) As myTreeNode
        Try
            ' The placeholder is a plain node with no FolderData, so SearchAndReplaceNode skips
            ' it.
            Dim myNode As New myTreeNode
            myNode.Text = Localization.Labels.O
            sTreeNode.Nodes.Add(myNode)
            ' Collapsed so the placeholder stays hidden under the expand sign.
            sTreeNode.Collapse()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function
    '*******************************************************************************************************
    'GetFsOwner returns the owner given the pass of the directoryinfo
    '*******************************************************************************************************
    Private Shared Function GetFsOwner(ByVal sDirInfo As DirectoryInfo) As IdentityReference
        Dim myIdentityReference As IdentityReference = Nothing
        Try
            Dim myTypeOfIdentityReference As Type = GetType(SecurityIdentifier)
            ' Returns the owner as a SID, or Nothing when the security data cannot be read.
            myIdentityReference = sDirInfo.GetAccessControl().GetOwner(myTypeOfIdentityReference)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return myIdentityReference
    End Function
    '*******************************************************************************************************
    'FUNCTION: AddSharesServers marks a directory node as a share when it matches one of the shares,
    'and adds the share information
    '      #sTreeNode: directory node with shares
    '*******************************************************************************************************
    Private Shared Function AddSharesServers(ByVal sTreeNode As myTreeNode, ByVal sInfo As Info) As myTreeNode
        Try
            ' Folders are marked as shares only in the drive-letter view, where a share's folder
            ' can appear within a drive's tree.
            If sInfo.IsDriveLetters = False Then Return sTreeNode
            For Each myShareTreeNode As myTreeNode In sInfo.arrShares
                ' Paths are compared lower-cased, and the first share with the same path decides.
                Dim mystring1 As String = myShareTreeNode.FolderData.Path.ToLower(CultureInfo.CurrentCulture)
                Dim mystring2 As String = sTreeNode.FolderData.Path.ToLower(CultureInfo.CurrentCulture)
                If mystring1 = mystring2 Then
                    ' A matched folder gets the share category and icon, so later reset icons
                    ' (SetNodeExcludedType) and inclusion icons treat it as a share.
                    sTreeNode.ObjCategory = Localization.StringTableTwo.Message57
                    sTreeNode.ImageKey = Localization.SecondaryStrings.Text016
                    sTreeNode.SelectedImageKey = Localization.SecondaryStrings.Text016
                    ' The share details are looked up by local path only, here with the
                    ' two-argument form of GetShares.
                    sTreeNode.Shares = Localization.Helpers.MustHaveHelper.ShareServers.GetShares(sInfo.Checker, sTreeNode.FolderData.LocalPath)
                    Return sTreeNode
                End If
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sTreeNode
    End Function

End Class
End Namespace

Namespace AducPlus
    ''' <summary>
    ''' Column chooser for the asking form's list view. WMI, event, SAM and folder views pick from a
    ''' list box. Directory views pick from a checkbox tree.
    ''' </summary>
    Public Class FormColumns
        Private FormSecond As FormSecond
        Private AskingForm As FormSecond
        Private FType As BuildType
        Private myTimer As myTimer

        Sub New(ByVal sForm As FormSecond)
            'Calls Class construction
            FormSecond = sForm

            'Set Variables from Defined Form
            AskingForm = sForm.AskingForm

            'Set Variables from Calling Form
            FType = AskingForm.FormType

            'Set Variables from Calling Form
            myTimer = AskingForm.myTimer1
        End Sub

        Public Sub LoadForm()
            Try
                'Add Event Handlers to Form
                AddEventHandlers()

                'If the calling Form is a "new" Form, then load Columns based on the current Listview
                FromNewListview()

                'If the calling Form requires columns to be related to it, add Columns
                DataAddColumn()

                'Show Form
                FormSecond.Show()
            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            End Try

        End Sub

        Private Sub AddEventHandlers()
            AddHandler FormSecond.myTreeView1.NodeMouseClick, AddressOf TreeViewNodeMouseClick
        End Sub

        Private Sub FromNewListview()
            ' FromNewListview and DataAddColumn exclude each other. A new window takes its column
            ' set from the form that opened the asking form.
            If Not FType.IsNewWindow Then Exit Sub

            CurrentFormListview(AskingForm.AskingForm.FormType)
        End Sub

        Private Sub DataAddColumn()
            If FType.IsNewWindow Then Exit Sub

            CurrentFormListview(FType)
        End Sub

        Private Sub CurrentFormListview(ByVal sType As BuildType)
            If sType.IsListviewIsEvent Then
                QueryProps(Arrs.ArrEventView())

            ElseIf sType.IsService Or sType.TypeIsThreadedAndScanService Or sType.TypeIsDialogAndSDependencies Then
                QueryProps(Arrs.ArrWmiServiceView())

            ElseIf sType.IsMultipleRCPServices Then
                QueryProps(Arrs.ArrWmiServiceView())

            ElseIf sType.IsProcess Or sType.TypeIsThreadedAndScanProcess Then
                QueryProps(Arrs.ArrWmiProcessView())

            ElseIf sType.IsListviewIsFolder Then
                QueryProps(Arrs.ArrFolderView())

            ElseIf sType.IsListviewIsSam Then
                QueryProps(Arrs.ArrSamView())

            Else
                LoadTreeView()

            End If
        End Sub

        ''' <summary>
        ''' List-box views get no second checkbox. HasSecondCheckbox is set False here and True in
        ''' LoadTreeView.
        ''' </summary>
        Private Sub QueryProps(ByVal arrAccount As ArrayList)
            'Set AD-Tree Node Value
            StartLoadAD(False)

            'Hide Checkbox from FormSecond
            DonDoColumnsDefault()

            'Add Listbox Entries
            AddToListBox(arrAccount)

            'Set Selected Items in ListBox
            SetSelected()
        End Sub

        Private Sub AddToListBox(ByVal arrAccounts As ArrayList)
            FormSecond.myListBox1.DataSource = arrAccounts
            FormSecond.myListBox1.DisplayMember = cStrings.strDisplayMember
        End Sub

        Private Sub SetSelected()
            Dim chThread As myListViewColumnHeader
            Dim j As Integer

            ' Binding may leave the first item selected. Clearing it means only columns already
            ' shown end up selected. An empty list makes this call throw.
            FormSecond.myListBox1.SetSelected(0, False)

            For Each chThread In AskingForm.myListView1.Columns
                For j = 0 To FormSecond.myListBox1.Items.Count - 1
                    ' Columns are matched to list entries by Identifier, not by display text.
                    If CType(FormSecond.myListBox1.Items(j), AddProp).Identifier = chThread.PropData.Identifier Then FormSecond.myListBox1.SetSelected(j, True)
                Next
            Next
        End Sub

        Private Sub LoadTreeView()
            'Load Userentries Into Listbox
            FormSecond.myTreeView1.DoCreateAdColumnsRoot()

            'Set Checked Columns in Treeview
            FormSecond.myTreeView1.DoLoadHeaders(AskingForm.myListView1)

            'Load tNodes (partial) to Treeview
            FormSecond.myTreeView1.DoLoadParent(FormSecond.myTreeView1.RootNode)

            'Set Parent Onlcilk Event
            FormSecond.myTreeView1.DoLoadRoot(FormSecond.myTreeView1.RootNode)

            'Set Value of Checkbox
            StartLoadAD(True)

            'Hide Checkbox from FormSecond
            DonDoColumnsDefault()

            'Hide Checkbox from FormSecond
            DoDoColumnsDefault()
        End Sub

        Private Sub StartLoadAD(ByVal b As Boolean)
            CType(FormSecond, FormSecond).HasSecondCheckbox = b
        End Sub

        Private Sub DonDoColumnsDefault()
            'Hide on choice to make actual query
            If AskingForm.myListView1.IsShowColumnsDefault Then Exit Sub

            FormSecond.myCheckBox1.Visible = False
        End Sub

        Private Sub DoDoColumnsDefault()
            'Hide on choice to make actual query
            If AskingForm.myListView1.IsShowColumnsDefault Then Exit Sub

            FormSecond.myCheckBox2.Visible = False
        End Sub

        Private Sub TreeViewNodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
            CheckingFromThisNode(CType(e.Node, myTreeNode), CType(e.Node, myTreeNode).Checked)
        End Sub

        Private Sub CheckingFromThisNode(ByVal NewNode As myTreeNode, ByVal IsNeedCheck As Boolean)
            ' Only unchecking spreads. The same property is then unchecked under every root group,
            ' so it cannot stay checked in another group.
            If IsNeedCheck Then Exit Sub

            If NewNode.PropData Is Nothing Then Exit Sub

            'Loads Children Subnodes Into Current Node
            Dim FirstNode As myTreeNode
            Dim ChNode As myTreeNode

            For Each FirstNode In FormSecond.myTreeView1.RootNode.Nodes
                ' Assumes every first-level node carries PropData.
                If FirstNode.PropData.IsRootNode Then
                    ' go through each of our subnodes
                    For Each ChNode In FirstNode.Nodes
                        If ChNode.PropData.Identifier = NewNode.PropData.Identifier Then ChNode.Checked = IsNeedCheck
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Steps run in this order. Process views stop their timer first. Either checkbox replaces
        ''' the manual selection: ClearColumns is skipped when either is checked, and both defaults
        ''' and root list apply if both are.
        ''' </summary>
        Public Sub DoColumns(ByVal sListView As myListView)
            Try
                'Procedure gets controls from Calling Form
                StopProcess()

                'Sets Columns to Defaults and ends procedure
                LoadDefaultColumns(sListView)

                'Procedure gets root ListView RootList
                LoadRootListOfForm(sListView)

                'Procedure resets Columns in Calling Form if needed
                ClearColumns(sListView)

                'Load Active Directory Entries
                LoadAdLoadsColumns(sListView)

                'Close Form
                FormSecond.Close()
            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            End Try
        End Sub

        Private Sub StopProcess()
            If Not FType.IsProcess Then Exit Sub

            myTimer.StopNow()
        End Sub

        Private Sub LoadDefaultColumns(ByVal sListView As myListView)
            If Not FormSecond.myCheckBox1.Checked Then Exit Sub

            'Procedure checks for default columns and adds them 
            Dim ShowColumns As New DefaultColumns(sListView)
            ShowColumns.DoBuildListView(AskingForm.FormType)
        End Sub

        Private Sub LoadRootListOfForm(ByVal sListView As myListView)
            If Not FormSecond.myCheckBox2.Checked Then Exit Sub

            'Procedure gets root ListView RootList
            sListView.LoadRootForm()
        End Sub

        Private Sub ClearColumns(ByVal sListView As myListView)
            ' Only with neither checkbox checked are the columns cleared and rebuilt from the
            ' selection. Each loader exits unless the list view is of its own kind.
            If FormSecond.myCheckBox1.Checked Or FormSecond.myCheckBox2.Checked Then Exit Sub

            'Clear Columnheader in the Calling Form
            sListView.ClearColumns()

            'Get Columns from WMI Objects
            LoadWmiColumns(sListView)

            'Get Columns from Event Viewer
            LoadEventviewerColumns(sListView)

            'Get Columns from SAM Server
            LoadSamColumns(sListView)

            'Get Columns from Folders
            LoadFolderColumns(sListView)

            'Get Columns from Active Directory
            LoadActiveDirectoryColumns(sListView)
        End Sub

        Private Sub LoadWmiColumns(ByVal sListView As myListView)
            If Not sListView.IsWmi Then Exit Sub

            Dim objAddProp As AddProp ' is build in WMISearch progress in dataclass, treated like an Activedirectorytreenode

            ' Process and service name entries are never added from the selection.
            For Each objAddProp In FormSecond.myListBox1.SelectedItems
                If objAddProp.Identifier = Localization.WmiLabels.strFrProcessName Then Continue For
                If objAddProp.Identifier = Localization.WmiLabels.strFrServiceName Then Continue For
                'Wmi-Processes and Eventviewer 
                sListView.Columns.Add(New myListViewColumnHeader(objAddProp))
            Next
        End Sub

        Private Sub LoadEventviewerColumns(ByVal sListView As myListView)
            'Get Columns from Eventviewer
            If Not sListView.IsEvent Then Exit Sub

            Dim objAddProp As AddProp 'is build in EventviewerSearchModule progress in dataclass, treated like an Activedirectorytreenode

            For Each objAddProp In FormSecond.myListBox1.SelectedItems
                ' The event type entry is never added from the selection.
                If objAddProp.Identifier = Localization.WmiLabels.strFrEventType Then Continue For

                sListView.Columns.Add(New myListViewColumnHeader(objAddProp))
            Next
        End Sub

        Private Sub LoadSamColumns(ByVal sListView As myListView)
            If Not sListView.IsSam Then Exit Sub

            Dim objAddProp As AddProp

            For Each objAddProp In FormSecond.myListBox1.SelectedItems
                If objAddProp.Identifier = Localization.LocalizedStrings.strFrSamName Then Continue For

                sListView.Columns.Add(New myListViewColumnHeader(objAddProp))
            Next

        End Sub

        Private Sub LoadFolderColumns(ByVal sListView As myListView)
            If Not sListView.IsFolder Then Exit Sub

            Dim objAddProp As AddProp

            For Each objAddProp In FormSecond.myListBox1.SelectedItems
                If objAddProp.Identifier = Localization.LocalizedStrings.strFrFolderName Then Continue For

                sListView.Columns.Add(New myListViewColumnHeader(objAddProp))
            Next
        End Sub

        Private Sub LoadActiveDirectoryColumns(ByVal sListView As myListView)
            If Not sListView.IsAd Then Exit Sub

            Dim ChangingNode As myTreeNode
            Dim ChildNode As myTreeNode

            For Each ChangingNode In FormSecond.myTreeView1.RootNode.Nodes
                If ChangingNode.PropData.IsRootNode Then
                    ' go through each of our subnodes
                    For Each ChildNode In ChangingNode.Nodes
                        If ChildNode.Checked Then ' we only want checked nodes
                            ' The directory name property is not added from the tree. Because the
                            ' same property can be checked under several root groups, existing
                            ' headers are checked to avoid duplicate columns.
                            If ChildNode.PropData.Identifier <> Localization.LocalizedStrings.strFrAdName Then
                                If Not DoesColumnAlreadyExist(sListView.Columns, ChildNode.PropData) Then
                                    sListView.Columns.Add(New myListViewColumnHeader(ChildNode.PropData))
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns the default False when nothing matches. Every header must be a
        ''' myListViewColumnHeader, or the typed loop throws InvalidCastException.
        ''' </summary>
        Private Function DoesColumnAlreadyExist(ByVal lvc As System.Windows.Forms.ListView.ColumnHeaderCollection, ByVal sProp As AddProp) As Boolean
            Dim ColumnHeader As myListViewColumnHeader

            For Each ColumnHeader In lvc
                If ColumnHeader.PropData.Identifier = sProp.Identifier Then
                    Return True
                End If
            Next
        End Function


        ''' <summary>
        ''' Refills the items for the new column set. Each form type uses its own refresh routine,
        ''' and plain directory views fall back to Regenerate.
        ''' </summary>
        Private Sub LoadAdLoadsColumns(ByVal sListView As myListView)
            If FType.IsService Then
                'Add the object(s) to the ListView for ThreadedAndScanService...
                FormSecond.FormService.DoView()

            ElseIf FType.IsProcess Then
                'Add the object(s) to the ListView for ThreadedAndScanProcess...
                FormSecond.FormProcess.DoView()

            ElseIf FType.IsScan Then
                'The ThreadedAndScan search routine has Columns and Items filled before Events are operational
                FormSecond.FormScanRemote.DoRun()

            ElseIf FType.IsMultipleRCPServices Then
                'Add the object(s) to the ListView for ThreadedAndScanProcess...
                FormSecond.FormRemoteDesktopDistribute.RegenerateItems()

            ElseIf FType.IsRemoteUsersAndGroups Or FType.IsMembershipSAM Then
                'Add the object(s) to the ListView
                AskingForm.FormRemoteSam.RegenerateItems(sListView)

            ElseIf FType.TypeIsEventViewerAndFind Or FType.TypeIsEventviewerAndAll Then
                'Add the object(s) to the ListView for EventViewerSearch...
                LoadEventLoadsItems(sListView)

            ElseIf FType.IsObsoleteDirs Then
                AskingForm.FormObsoleteDirectories.Update()

            ElseIf FType.TypeIsDialogAndSDependencies Then
                'Update Load dependencies Form ListView
                AskingForm.FormDependencies.LoadListView()

            ElseIf FType.TypeIsPropertiesAndLine Then
                AskingForm.FormPropertiesLine.LoadToForm()

            Else
                'Update the normal ListView for some columnheader addition/removal/refresh
                Dim Reg As New Regenerate(sListView)
                Reg.DoAll()

            End If
        End Sub

        Private Sub LoadEventLoadsItems(ByVal sListView As myListView)
            Dim ThrListViewItem As myListViewItem
            Dim k As Integer

            Try
                ' EndUpdate in Finally resumes drawing even when adding subitems fails.
                sListView.BeginUpdate()

                'Set Eventviewer object
                Dim EVClass As New EventViewer(sListView)

                'Process datacollection
                For Each ThrListViewItem In sListView.Items
                    ' Trims each item back to its first DefaultColumnCount subitems, working
                    ' backwards so indices stay valid. With 7 subitems and DefaultColumnCount 3,
                    ' indices 6, 5, 4 and 3 are removed, leaving 0 to 2 for DoAddSubitems to
                    ' extend.
                    For k = ThrListViewItem.SubItems.Count - 1 To sListView.DefaultColumnCount Step -1
                        ThrListViewItem.SubItems.RemoveAt(k)
                    Next

                    'Adding data to colummn...
                    EVClass.DoAddSubitems(ThrListViewItem)
                Next

            Catch ex As Exception
                Dim ErrCont As New ErrControl(ex)
                ErrCont.FormErCon()
            Finally
                sListView.EndUpdate()
            End Try
        End Sub

    End Class
End Namespace

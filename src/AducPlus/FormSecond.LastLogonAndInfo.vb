' Builds the layout of FormSecond for several tool modes: last-logon lists, home and profile
' folder properties, list-all and disabled-object searches, empty-group search, computer
' information, and shutdown, restart, logoff or ping of machines. Each Fill method reads the
' FormType flags to choose the window caption, positions the shared control fields with their
' builder SetControl calls, nests them in panels, group boxes or split panes, and adds them to the
' form before a final PerformLayout. The methods are alternatives for one form instance, not steps
' in a sequence: each adds the same status label and controls, so calling two would add them
' again. Only FillInfo and FillShut create a control (myDataGridView1); the others expect their
' controls to exist already.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

#Region "    Public Var"

#End Region

    ''' <summary>
    ''' Lays out a single list view with a progress bar and a Run button for the last-logon modes.
    ''' The two non-scan modes put InheritedItem.Text into the caption, while the scan modes use a
    ''' caption without it. If none of the four flags is set, Text keeps its current value.
    ''' </summary>
    Public Sub FillLastLogon()
        Me.ClientSize = New Size(688, 700)
        If FormType.TypeIsThreadedAndLastLogonUser Then
            Me.Text = InterfaceStrings2.strFrInterfaceListlastUserlogonsin(InheritedItem.Text)
        ElseIf FormType.TypeIsThreadedAndScanLastLogonUser Then
            Me.Text = InterfaceStrings2.strFrInterfaceListlastUserlogons
        ElseIf FormType.TypeIsThreadedAndLastLogonComputer Then
            Me.Text = InterfaceStrings2.strFrInterfaceListlastComputerlogonsin(InheritedItem.Text)
        ElseIf FormType.TypeIsThreadedAndScanLastLogonComputer Then
            Me.Text = InterfaceStrings2.strFrInterfaceListlastComputerlogons
        End If
        ' MinimumSize limits the outer window size while ClientSize sets the inner area. With
        ' equal numbers, the window can shrink slightly below its initial client layout.
        Me.MinimumSize = New Size(688, 700)


        ' The list starts at y 24, below the menu strip, and is 576 high, so it ends at y 600
        ' where the progress bar starts. The bar ends at 610, which leaves the Run button at y 630
        ' in a bottom strip of its own.
        myListView1.ControlBuilder.SetControl(New Point(0, 24), New Size(688, 576), AnchorLayouts.AnchorAllSides)
        myProgressBar1.Builder.SetControl(New Point(0, 600), New Size(688, 10), AnchorLayouts.AnchorBottomLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(440, 630), New Size(200, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)

        ' The status label is put into the strip here, in every Fill method, before the strip
        ' itself is added to the form.
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
        myButton1.TabIndex = 1
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myProgressBar1)
        Me.Controls.Add(myButton1)
        ' Layout runs once, after all controls are in place, so anchors are worked out against the
        ' final set of children.
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' Same list layout as FillLastLogon, plus a caption label and an entire-subtree check box. The
    ''' label occupies y 30 to 46, so the list starts at 46 and is 554 high to end again at y 600.
    ''' </summary>
    Public Sub FillAdFolderProps()
        Me.ClientSize = New Size(688, 700)
        Me.MinimumSize = New Size(688, 700)
        If FormType.TypeIsFileSystemAndSharingListHomeProps Then
            Me.Text = InterfaceStrings2.strFrInterfaceListHomeProps(InheritedItem.Text)
        ElseIf FormType.TypeIsFileSystemAndSharingListHomePropsMenu Then
            Me.Text = InterfaceStrings2.strFrInterfaceListHomeProps
        ElseIf FormType.TypeIsFileSystemAndSharingListProfileProps Then
            Me.Text = InterfaceStrings2.strFrInterfaceListProfileProps(InheritedItem.Text)
        ElseIf FormType.TypeIsFileSystemAndSharingListProfilePropsMenu Then
            Me.Text = InterfaceStrings2.strFrInterfaceListProfileProps
        End If
        myLabel1.ControlBuilder.SetControl(New Point(0, 30), New Size(688, 17), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceIfyoualsowishtocollectFolderSizeandShareRights)
        myListView1.ControlBuilder.SetControl(New Point(0, 46), New Size(688, 554), AnchorLayouts.AnchorAllSides)
        myProgressBar1.Builder.SetControl(New Point(0, 600), New Size(688, 10), AnchorLayouts.AnchorBottomLeftRight)
        myCheckBox1.ControlBuilder.SetControl(New Point(40, 630), New Size(200, 22), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceEntireSubtree)
        myButton1.ControlBuilder.SetControl(New Point(440, 630), New Size(200, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)
        ' The two Menu modes use captions without an item name and hide the entire-subtree option.
        ' The two item-based modes keep it visible.
        If FormType.TypeIsFileSystemAndSharingListHomePropsMenu OrElse FormType.TypeIsFileSystemAndSharingListProfilePropsMenu Then myCheckBox1.Visible = False

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
        myButton1.TabIndex = 1
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myProgressBar1)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myButton1)
        ' The width is widened to 1200 after the 688-wide layout is built. The list view is
        ' anchored on all sides, so it stretches with the form.
        Me.Width = 1200
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' Sets up a search panel for listing all or disabled users, computers, groups, contacts,
    ''' organizational units or dynamic distribution lists. str supplies the noun for the
    ''' exclude-disabled check box and is filled only in the four user and computer list-all modes;
    ''' every other mode leaves it empty.
    ''' </summary>
    Public Sub FillAll()
        Me.ClientSize = New Size(480, 720)
        Dim str As String = String.Empty
        If FormType.TypeIsThreadedAndDisabledUser Then
            Me.Text = InterfaceStrings2.strFrInterfaceListdisabledUsersin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindalldisabledUsers)
        ElseIf FormType.TypeIsThreadedAndDisabledComputer Then
            Me.Text = InterfaceStrings2.strFrInterfaceListdisabledComputersin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindalldisabledComputers)
        ElseIf FormType.TypeIsThreadedAndScanDisabledUser Then
            Me.Text = InterfaceStrings2.strFrInterfacerightSpaceListdisabledUsers
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindalldisabledUsers)
        ElseIf FormType.TypeIsThreadedAndScanDisabledComputer Then
            Me.Text = InterfaceStrings2.strFrInterfacerightSpaceListdisabledComputers
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindalldisabledComputers)

        ElseIf FormType.TypeIsThreadedAndAllUser Then
            Me.Text = InterfaceStrings2.strFrInterfaceListallUsersin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallUsers)
            str = InterfaceStrings2.strFrInterfaceUsers
        ElseIf FormType.TypeIsThreadedAndAllComputer Then
            Me.Text = InterfaceStrings2.strFrInterfaceListallComputersin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallComputers)
            str = InterfaceStrings2.strFrInterfaceComputers
        ElseIf FormType.TypeIsThreadedAndAllGroup Then
            Me.Text = InterfaceStrings2.strFrInterfaceListallGroupsin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallGroups)
        ElseIf FormType.TypeIsThreadedAndAllContact Then
            Me.Text = InterfaceStrings2.strFrInterfaceListallContactsin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallContacts)
        ElseIf FormType.TypeIsThreadedAndAllOU Then
            Me.Text = InterfaceStrings2.strFrInterfaceListallOrganizationalUnitsin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallOrganizationalUnits)
        ElseIf FormType.TypeIsThreadedAndAllDynList Then
            Me.Text = InterfaceStrings2.strFrInterfaceListallDynamicDistributionListsin(InheritedItem.Text)
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallDynamicDistributionLists)

        ElseIf FormType.TypeIsThreadedAndScanallUser Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListallUsers
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallUsers)
            str = InterfaceStrings2.strFrInterfaceUsers
        ElseIf FormType.TypeIsThreadedAndScanallComputer Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListallComputers
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallComputers)
            str = InterfaceStrings2.strFrInterfaceComputers
        ElseIf FormType.TypeIsThreadedAndScanallGroup Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListallGroups
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallGroups)
        ElseIf FormType.TypeIsThreadedAndScanallContact Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListallContacts
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallContacts)
        ElseIf FormType.TypeIsThreadedAndScanallOU Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListallOrganizationalUnits
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallOrganizationalUnits)
        ElseIf FormType.TypeIsThreadedAndScanallDynlist Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListallDynamicDistributionLists
            myLabel2.ControlBuilder.SetControl(New Point(30, 31), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallDynamicDistributionLists)
        End If
        ' The height of 700 is smaller than the 720 client height set above, so the window can be
        ' shrunk a little vertically.
        Me.MinimumSize = New Size(488, 700)
        ' The layout is stacked vertically: the group box covers y 26 to 119, panel1 covers 121 to
        ' 174, and panel2 runs from 174 with a height of 524 to y 698. That leaves 22 pixels of
        ' the 720 client height at the bottom.
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(480, 93), AnchorLayouts.AnchorTopLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(280, 28), New Size(156, 22), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceRun)
        myCheckBox1.ControlBuilder.SetControl(New Point(34, 66), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceexcludedisabled(str))
        myLabel1.ControlBuilder.SetControl(New Point(12, 3), New Size(52, 13), AnchorStyles.Left)
        myPanel1.FScs.SetControl(New Point(0, 121), New Size(480, 53), AnchorLayouts.AnchorTopLeftRight)
        myPanel2.FScs.SetControl(New Point(0, 174), New Size(480, 524), AnchorLayouts.AnchorAllSides)

        ' Panel1 holds the label and the progress bar, which is docked to the panel's bottom
        ' below. Panel2 holds only the list view.
        myPanel1.Controls.Add(myLabel1)
        myPanel1.Controls.Add(myProgressBar1)
        myGroupBox1.Controls.Add(myButton1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myCheckBox1)
        myPanel2.Controls.Add(myListView1)
        myProgressBar1.Dock = DockStyle.Bottom

        ' The check box stays visible only in the list-all and scan-all user and computer modes,
        ' the same four modes that set str. For example, in the list-all group mode str stays
        ' empty and the box is hidden.
        If Not (FormType.TypeIsThreadedAndAllUser Or FormType.TypeIsThreadedAndAllComputer Or FormType.TypeIsThreadedAndScanallUser Or FormType.TypeIsThreadedAndScanallComputer) Then myCheckBox1.Visible = False
        ' Hides the box again if either disabled flag on FormType is set. This applies even when
        ' one of the four modes above also holds.
        If FormType.IsDisabled Or FormType.IsScanDisabled Then myCheckBox1.Visible = False

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myPanel1)
        Me.Controls.Add(myPanel2)
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' Builds the empty-group search. A label, a member-count combo box and a second label form one
    ''' row, followed by check boxes that widen the match to groups with fewer or more members or
    ''' exclude mail-enabled groups.
    ''' </summary>
    Public Sub FillEmptyGroups()
        Me.ClientSize = New Size(688, 700)
        If FormType.TypeIsThreadedAndEmpty Then
            Me.Text = InterfaceStrings2.strFrInterfaceListEmptyGroupsin(InheritedItem.Text)
        ElseIf FormType.TypeIsThreadedAndScanEmpty Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListEmptyGroups
        End If
        Me.MinimumSize = New Size(688, 700)
        myLabel2.ControlBuilder.SetControl(New Point(30, 20), New Size(196, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindallgroupswithSpace)
        myComboBox1.ControlBuilder.SetControl(New Point(146, 17), New Size(60, 21), AnchorStyles.Left)
        myLabel3.ControlBuilder.SetControl(New Point(209, 20), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceSpacemembers)
        myButton1.ControlBuilder.SetControl(New Point(340, 71), New Size(200, 22), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceRun)
        myCheckBox1.ControlBuilder.SetControl(New Point(34, 50), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfacealsolistgroupswithlessmembers)
        myCheckBox2.ControlBuilder.SetControl(New Point(34, 70), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfacealsolistgroupswithmoremembers)
        myCheckBox3.ControlBuilder.SetControl(New Point(34, 90), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceexcludeMailEnabledgroups)
        ' The group box covers y 26 to 149 and panel1 covers 152 to 205. Panel2 starts at 205 and
        ' is 473 high, ending at y 678 within the 700 client height.
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(688, 123), AnchorLayouts.AnchorTopLeftRight)
        myLabel1.ControlBuilder.SetControl(New Point(12, 8), New Size(52, 13), AnchorStyles.Left)
        myPanel1.FScs.SetControl(New Point(0, 152), New Size(688, 53), AnchorLayouts.AnchorTopLeftRight)
        myPanel2.FScs.SetControl(New Point(0, 205), New Size(688, 473), AnchorLayouts.AnchorAllSides)

        myPanel1.Controls.Add(myLabel1)
        myPanel1.Controls.Add(myProgressBar1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myLabel3)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox1.Controls.Add(myButton1)
        myGroupBox1.Controls.Add(myCheckBox1)
        myGroupBox1.Controls.Add(myCheckBox2)
        myGroupBox1.Controls.Add(myCheckBox3)
        myPanel2.Controls.Add(myListView1)
        myProgressBar1.Dock = DockStyle.Bottom
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
        ' The tab order goes from the combo box to the first check box and then to Run. The other
        ' two check boxes are left with their default tab indexes.
        myComboBox1.TabIndex = 1
        myCheckBox1.TabIndex = 2
        myButton1.TabIndex = 3

        ' Adds objects to the ComboBox control.
        myComboBox1.BeginUpdate()
        ' Adds the integers 0 through 10000, which is 10001 items, inside BeginUpdate and
        ' EndUpdate so the combo box does not repaint after each add. Selecting index 0 makes 0
        ' the default member count.
        Dim i As Integer
        For i = 0 To 10000
            myComboBox1.Items.Add(i)
        Next
        myComboBox1.SelectedIndex = 0
        myComboBox1.EndUpdate()

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myPanel1)
        Me.Controls.Add(myPanel2)
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' Builds a split view for gathering computer information, with a check box tree on the left
    ''' and a new grid on the right. A new grid is created on every call, replacing the field's
    ''' earlier value.
    ''' </summary>
    Public Sub FillInfo()
        myDataGridView1 = New myDataGridView
        Me.ClientSize = New Size(641, 553)
        Me.MinimumSize = New Size(640, 540)
        ' The item name goes into the caption only when exactly one item was passed in and it is
        ' not a computer; otherwise the generic caption is used. AndAlso means IsComputer is read
        ' only when the count is 1.
        If InheritedarrLitems.Count = 1 AndAlso Not (InheritedItem.IsComputer) Then
            Me.Text = InterfaceStrings2.strFrInterfaceGetComputerInformationin(InheritedItem.Text)
        Else
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceGetComputerInformation
        End If

        ' The locations and sizes given to the tree and grid do not last, because both are docked
        ' to Fill below and then take the whole size of their split panel.
        myTreeView1.ControlBuilder.SetControl(New Point(3, 102), New Size(204, 76))
        myDataGridView1.ControlBuilder.SetControl(New Point(3, 102), New Size(412, 91))
        ' The split container covers y 24 to 446. The bottom panel then runs from 446 with a
        ' height of 85 to y 531, and its buttons and check box sit at y 40 inside it.
        mySplitContainer1.Builder.SetControl(New Point(0, 24), New Size(641, 422), AnchorLayouts.AnchorAllSides)
        myPanel1.FScs.SetControl(New Point(0, 446), New Size(641, 85), AnchorLayouts.AnchorBottomLeftRight)
        myCheckBox2.ControlBuilder.SetControl(New Point(26, 40), New Size(75, 20), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfacerefreshonrerun)
        myButton1.ControlBuilder.SetControl(New Point(435, 40), New Size(80, 23), AnchorStyles.Right, InterfaceStrings2.strFrInterfaceRun)
        myButton2.ControlBuilder.SetControl(New Point(526, 40), New Size(80, 23), AnchorStyles.Right, InterfaceStrings2.strFrInterfaceCancel)

        mySplitContainer1.Panel1.Controls.Add(myTreeView1)
        mySplitContainer1.Panel2.Controls.Add(myDataGridView1)
        myPanel1.Controls.Add(myCheckBox2)
        myPanel1.Controls.Add(myButton1)
        myPanel1.Controls.Add(myButton2)
        myPanel1.Controls.Add(myProgressBar1)
        mySplitContainer1.SplitterWidth = 2
        ' The left pane, which holds the tree, is 211 pixels wide, and the splitter between the
        ' panes is 2 pixels.
        mySplitContainer1.SplitterDistance = 211
        myProgressBar1.Dock = System.Windows.Forms.DockStyle.Top
        myDataGridView1.Dock = DockStyle.Fill
        myDataGridView1.MultiSelect = True
        myTreeView1.Dock = DockStyle.Fill
        ' The tree shows check boxes, and with no image list its nodes are drawn without icons.
        myTreeView1.CheckBoxes = True
        myTreeView1.ImageList = Nothing

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(mySplitContainer1)
        Me.Controls.Add(myPanel1)
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' Builds the machine-action form: a list view in the left pane and a grid built from FormType
    ''' in the right pane. Select Case True runs the first case whose flag is true, so if more than
    ''' one flag is set the earlier action's caption wins. If no flag is set, the caption stays as
    ''' it is.
    ''' </summary>
    Public Sub FillShut()
        myDataGridView1 = New myDataGridView(FormType)
        Me.ClientSize = New Size(641, 553)
        Select Case True
            Case FormType.TypeIsThreadedAndShutdown
                Me.Text = InterfaceStrings2.strFrInterfaceSpaceBringdownthefollowingMachines
            Case FormType.TypeIsThreadedAndRestart
                Me.Text = InterfaceStrings2.strFrInterfaceSpaceRestartthefollowingMachines
            Case FormType.TypeIsThreadedAndLogoff
                Me.Text = InterfaceStrings2.strFrInterfaceSpaceForceLogoffsonthefollowingMachines
            Case FormType.TypeIsThreadedAndPing
                Me.Text = InterfaceStrings2.strFrInterfaceSpacePingthefollowingMachines
        End Select
        ' The grid's location and size are overridden later when it is docked to Fill in the right
        ' pane. The list view added to the left pane gets no size or docking here.
        myDataGridView1.ControlBuilder.SetControl(New Point(3, 102), New Size(412, 91))
        mySplitContainer1.Builder.SetControl(New Point(0, 24), New Size(641, 422), AnchorLayouts.AnchorAllSides)
        myPanel1.FScs.SetControl(New Point(0, 446), New Size(641, 85), AnchorLayouts.AnchorBottomLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(435, 40), New Size(80, 23), AnchorStyles.Right, InterfaceStrings2.strFrInterfaceRun)
        myButton2.ControlBuilder.SetControl(New Point(526, 40), New Size(80, 23), AnchorStyles.Right, InterfaceStrings2.strFrInterfaceCancel)

        mySplitContainer1.Panel1.Controls.Add(myListView1)
        mySplitContainer1.Panel2.Controls.Add(myDataGridView1)
        myPanel1.Controls.Add(myButton1)
        myPanel1.Controls.Add(myButton2)
        myPanel1.Controls.Add(myProgressBar1)
        ' Only the left pane width of 211 is set here. The splitter keeps its default width,
        ' unlike FillInfo, which sets it to 2.
        mySplitContainer1.SplitterDistance = 211
        myDataGridView1.Dock = DockStyle.Fill
        ' Users can drag the grid's columns into a different order.
        myDataGridView1.AllowUserToOrderColumns = True
        myProgressBar1.Dock = System.Windows.Forms.DockStyle.Top


        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(mySplitContainer1)
        Me.Controls.Add(myPanel1)
        ' The outer size is set to 1200 by 800 after the 641 by 553 client layout is built. The
        ' split container is anchored on all sides and the bottom panel to the bottom, left and
        ' right, so both stretch or move to fit.
        Me.Width = 1200
        Me.Height = 800
        Me.PerformLayout()
    End Sub
End Class
End Namespace

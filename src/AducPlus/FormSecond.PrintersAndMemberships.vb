' Lays out several dialog variants of the second form: printers per user, ACL retrieval with a
' filter, copy to a remote folder, WMI credentials, desktop messages, membership drawings, line
' properties and a copy-or-move prompt. Each full Fill method sets the form size, places the
' shared control fields with a builder call that takes location, size, anchoring and an optional
' caption, nests them in their containers and adds the top-level ones to the form, then ends with
' PerformLayout. The short variants instead pass a title and a prompt to ShowInputDialog or
' ShowFindDialog. The same fields (myLabel1, myButton1 and so on) play different roles in each
' variant, so what a field means depends on which Fill method built the form, and FormType picks
' the captions where a method serves more than one variant.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "Form Inheritance fields"
    'Inherited fields (from opening Form)

    'Declare Form Controls

#End Region


    ''' <summary>
    ''' Stacks a two-pane split container, a bottom button panel and the status strip vertically:
    ''' the split starts at 24 and ends at 24 + 522 = 546, the panel runs from 546 to 631, which
    ''' leaves 653 - 631 = 22 px of the client height.
    ''' </summary>
    Sub FillPrinters()

        Me.ClientSize = New Size(841, 653)
        Me.MinimumSize = New Size(820, 620)
        ' The title embeds the text of the inherited item, so it names the object whose printers
        ' are listed.
        Me.Text = strFrInterfaceUsersandtheirPrinterson(InheritedItem.Text)

        '' GUI Construction ''
        mySplitContainer1.Builder.SetControl(New Point(0, 24),
            New Size(841, 522),
            AnchorLayouts.AnchorAllSides)

        ' Placed directly below the split container, so the two must change together if either
        ' height changes.
        myPanel1.FScs.SetControl(New Point(0, 546),
            New Size(841, 85),
            AnchorLayouts.AnchorBottomLeftRight)

        myLabel2.ControlBuilder.SetControl(New Point(10, 24),
            New Size(500, 40),
            AnchorStyles.Left,
            strFrInterfaceEnduserscanseethesechangesrealtime)


        ' The three buttons sit 85 px apart with 80 px widths, leaving 5 px gaps; right anchoring
        ' keeps them aligned with the right edge as the form resizes.
        myButton1.ControlBuilder.SetControl(New Point(535, 40),
            New Size(80, 23),
            AnchorStyles.Right,
            strFrInterfaceSave)

        myButton2.ControlBuilder.SetControl(New Point(620, 40),
            New Size(80, 23),
            AnchorStyles.Right,
            strFrInterfaceCancel)

        myButton3.ControlBuilder.SetControl(New Point(705, 40),
            New Size(80, 23),
            AnchorStyles.Right,
            strFrInterfaceApply)

        ' The left pane holds the first list view and the right pane the second.
        mySplitContainer1.Panel1.Controls.Add(myListView1)
        mySplitContainer1.Panel2.Controls.Add(myListView2)
        myPanel1.Controls.Add(myLabel2)
        myPanel1.Controls.Add(myButton1)
        myPanel1.Controls.Add(myButton2)
        myPanel1.Controls.Add(myButton3)
        myPanel1.Controls.Add(myProgressBar1)

        ' With AutoSize off the label keeps its 500 x 40 box, so long text wraps inside it instead
        ' of widening the label over the buttons.
        myLabel2.AutoSize = False

        mySplitContainer1.SplitterWidth = 2
        ' Gives the left pane 380 of the 841 px width; the thin 2 px splitter leaves the rest to
        ' the right pane.
        mySplitContainer1.SplitterDistance = 380

        ' Docked to the top of the panel, the progress bar spans its width above the buttons at y
        ' 40.
        myProgressBar1.Dock = DockStyle.Top

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        myButton3.TabIndex = 3

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(mySplitContainer1)
        Me.Controls.Add(myPanel1)
        ' Set after ClientSize, this widens the form to 970 px, wider than the 841 px client
        ' layout above.
        Me.Width = 970

        ' Forces one layout pass now that every control has its parent, position and anchoring.
        Me.PerformLayout()

    End Sub

    Sub FillGetAcls()

        Me.ClientSize = New Size(452, 809)
        Me.MinimumSize = New Size(452, 809)

        Dim strTemp As String = strFrInterfaceRightClicktoretrievesecurityinformation
        ' The scan caption replaces the right-click hint only when icm is set and the form type
        ' matches; otherwise the default hint stays.
        If icm AndAlso FormType.TypeIsGetFsAclsAndAclFileSystem Then
            strTemp = strFrInterfacescanforObsoleteDirectories
        End If

        '' GUI Construction ''

        myGroupBox1.FScs.SetControl(New Point(0, 27),
            New Size(452, 190),
            AnchorLayouts.AnchorTopLeftRight,
            strFrInterfaceFilter,
            FontStyle.Bold)

        ' The three group-box labels sit 47 px apart, each just above the input it describes
        ' (combo box at 39, text box at 85, checked list at 135).
        myLabel2.ControlBuilder.SetControl(New Point(68, 22),
            New Size(229, 14),
            strFrInterfacefilteronafoundUserorGroupTP)

        myLabel3.ControlBuilder.SetControl(New Point(68, 69),
            New Size(39, 13),
            strFrInterfaceoranActiveDirectoryUserorGroupTP)

        myLabel4.ControlBuilder.SetControl(New Point(68, 116),
            New Size(275, 16),
            strFrInterfaceandshowTP)

        myComboBox1.ControlBuilder.SetControl(New Point(71, 39),
            New Size(305, 21),
            AnchorLayouts.AnchorTopLeftRight)

        myTextbox1.Builder.SetControl(New Point(71, 85),
            New Size(232, 20),
            AnchorLayouts.AnchorTopLeftRight)

        ' The filter button sits to the right of the text box (71 + 232 = 303, plus a 6 px gap) on
        ' the same row.
        myButton1.ControlBuilder.SetControl(New Point(309, 84),
            New Size(67, 21),
            AnchorLayouts.hex,
            strFrInterfaceFilter)

        myCheckedListBox1.ControlBuilder.SetControl(New Point(71, 135),
            New Size(160, 50))

        ' The two check boxes stack 14 px apart, matching their 14 px height, beside the checked
        ' list.
        myCheckBox1.ControlBuilder.SetControl(New Point(235, 135),
            New Size(100, 14),
            strFrInterfaceExcludeEveryone)

        myCheckBox2.ControlBuilder.SetControl(New Point(235, 149),
            New Size(100, 14),
            strFrInterfaceExcludeAuthenticatedUsers)

        ' Caption chosen above: either the right-click hint or the obsolete-directory scan text.
        myLabel1.ControlBuilder.SetControl(New Point(11, 220),
            New Size(35, 13),
            strTemp)


        ' The progress bar starts just below the label row and the tree view starts at 243 + 10 =
        ' 253, running to 787 and leaving 22 px of the 809 client height.
        myProgressBar1.Builder.SetControl(New Point(0, 243),
            New Size(452, 10),
            AnchorLayouts.AnchorTopLeftRight)

        myTreeView1.ControlBuilder.SetControl(New Point(0, 253),
            New Size(452, 534),
            AnchorLayouts.AnchorAllSides)

        '' Code SettingsProperties ''
        myCheckedListBox1.Items.Add(strFrInterfaceUsersandGroups)
        ' Two items are added; index 0 is the one checked below.
        myCheckedListBox1.Items.Add(strFrInterfaceOwnerShip)

        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myLabel3)
        myGroupBox1.Controls.Add(myLabel4)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myButton1)
        myGroupBox1.Controls.Add(myCheckedListBox1)
        myGroupBox1.Controls.Add(myCheckBox1)
        myGroupBox1.Controls.Add(myCheckBox2)

        ' All filter inputs start disabled; nothing in this method enables them.
        myButton1.Enabled = False
        myTextbox1.Enabled = False
        myComboBox1.Enabled = False
        myCheckBox1.Enabled = False
        myCheckBox2.Enabled = False

        myCheckedListBox1.BackColor = SystemColors.Control
        myCheckedListBox1.CheckOnClick = True
        myCheckedListBox1.FormattingEnabled = True
        myCheckedListBox1.BorderStyle = BorderStyle.None
        ' Needs item 0 to exist, so it must stay after the Items.Add calls.
        myCheckedListBox1.SetItemCheckState(0, CheckState.Checked)

        myComboBox1.FormattingEnabled = True

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        ' Both list views are hidden yet still added to the form, so they exist in this variant
        ' without showing.
        myListView1.Visible = False
        myListView2.Visible = False

        Me.Controls.Add(myListView1)
        Me.Controls.Add(myListView2)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myProgressBar1)
        Me.Controls.Add(myTreeView1)
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        ' Overrides the 452 px width from ClientSize with a wider 500 px outer width.
        Me.Width = 500


        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' A small fixed layout: a prompt label, a folder tree filling the middle and two bottom
    ''' buttons.
    ''' </summary>
    Sub FillCopyTo()

        Me.ClientSize = New Size(300, 420)
        Me.Text = strFrInterfaceSpaceCopyFileToRemoteComputer

        '' GUI Construction ''
        myLabel1.ControlBuilder.SetControl(New Point(13, 22),
            New Size(230, 14),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceSelectafolderDP)

        myTreeView1.ControlBuilder.SetControl(New Point(0, 60),
            New Size(300, 300),
            AnchorLayouts.AnchorAllSides)

        ' Copy and Cancel are 75 px wide at x 104 and 184, leaving a 5 px gap; bottom-left
        ' anchoring keeps them below the tree when the form grows.
        myButton1.ControlBuilder.SetControl(New Point(104, 375),
            New Size(75, 23),
            AnchorLayouts.AnchorBottomLeft,
            strFrInterfaceCopy)

        myButton2.ControlBuilder.SetControl(New Point(184, 375),
            New Size(75, 23),
            AnchorLayouts.AnchorBottomLeft,
            strFrInterfaceCancel)

        '' Code SettingsProperties ''
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        ' Removing the title-bar control box leaves the two buttons as the visible ways to close
        ' this dialog.
        ControlBox = False

        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myTreeView1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' The four local-group variants build no controls here; each passes a title and a prompt
    ''' caption to ShowInputDialog.
    ''' </summary>
    Public Sub FillMakeLocalUserMem()
        ShowInputDialog(strFrInterfaceSpaceMakeMemberOf, strFrInterfaceLocalGroupDP)
    End Sub

    Public Sub FillAddToLocalGroup()
        ShowInputDialog(strFrInterfaceSpaceAddMember, strFrInterfaceUserorGroupDP)
    End Sub

    Public Sub FillRemLocalUserFromGroup()
        ShowInputDialog(strFrInterfaceSpaceRemovefromLocalGroup, strFrInterfaceLocalGroupDP)
    End Sub

    Public Sub FillRemoveFromLocalGroup()
        ShowInputDialog(strFrInterfaceSpaceRemoveMember, strFrInterfaceUserorGroupDP)
    End Sub

    ''' <summary>
    ''' The directory variants use ShowFindDialog with the same title-then-prompt argument order.
    ''' </summary>
    Public Sub FillMakeMem()
        ShowFindDialog(strFrInterfaceSpaceMakeMemberOf, strFrInterfaceGroupDP)
    End Sub

    Sub FillAddMem()
        ShowFindDialog(strFrInterfaceSpaceAddMember, strFrInterfaceMemberDP)
    End Sub

    Sub FillSameMemberOf()
        ShowFindDialog(strFrInterfaceSpaceMakeMemberOfthesameGroupsas, strFrInterfaceObjecttocopyGroupmembershipsfromDP)
    End Sub

    Sub FillOtherMemOf()
        ShowFindDialog(strFrInterfaceSpaceMakeotherobjectMemberOfsamegroups, strFrInterfaceObjecttocopyGroupmembershipstoDP)
    End Sub

    Sub FillGroupAddOther()
        ShowFindDialog(strFrInterfaceSpaceAddtothisgrouptheMembersof, strFrInterfaceGroupDP)
    End Sub

    Sub FillOtherAddGroup()
        ShowFindDialog(strFrInterfaceSpaceAddtheMembersofthisgroupto, strFrInterfaceGroupDP)
    End Sub

    ''' <summary>
    ''' Username and password rows, two check boxes and OK and Cancel buttons, all anchored
    ''' top-left, so the layout does not stretch.
    ''' </summary>
    Sub FillWmiCreds()

        Me.ClientSize = New Size(325, 190)
        Me.Text = strFrInterfaceSpaceEnterWMICreds

        '' Gui Construction ''
        myLabel1.ControlBuilder.SetControl(New Point(13, 13),
            New Size(75, 20),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceEnterUsernameDP)

        myTextbox1.Builder.SetControl(New Point(16, 29),
            New Size(293, 20),
            AnchorLayouts.AnchorTopLeft)

        myLabel2.ControlBuilder.SetControl(New Point(12, 52),
            New Size(75, 20),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceEnterPasswordDP)

        myTextbox2.Builder.SetControl(New Point(16, 68),
            New Size(293, 20),
            AnchorLayouts.AnchorTopLeft)

        myCheckBox1.ControlBuilder.SetControl(New Point(18, 95),
            New Size(78, 17),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceRememberWmiCredentials)

        myCheckBox2.ControlBuilder.SetControl(New Point(18, 115),
            New Size(78, 17),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceSettoDefault)

        myButton1.ControlBuilder.SetControl(New Point(153, 148),
            New Size(75, 23),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceOk)

        myButton2.ControlBuilder.SetControl(New Point(234, 148),
            New Size(75, 23),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceCancel)

        ' Masks the password text box with the system password character.
        myTextbox2.UseSystemPasswordChar = True
        ' The check boxes get their Name from LabelStrings, so they can be found by name rather
        ' than by field.
        myCheckBox1.Name = LabelStrings.LabelText011
        myCheckBox2.Name = LabelStrings.LabelText012

        ' Tab order runs username, password, OK, Cancel; the check boxes get no explicit TabIndex
        ' here.
        myTextbox1.TabIndex = 1
        myTextbox2.TabIndex = 2
        myButton1.TabIndex = 3
        myButton2.TabIndex = 4

        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myTextbox1)
        Me.Controls.Add(myLabel2)
        Me.Controls.Add(myTextbox2)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myCheckBox2)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        Me.PerformLayout()

    End Sub

    Sub FillSendDesktopMessage()

        ' A new grid is built with the current FormType before layout, because the SetControl call
        ' below needs an instance.
        myDataGridView1 = New myDataGridView(FormType)

        Me.ClientSize = New Size(641, 553)
        Me.Text = strFrInterfaceSpaceSendDesktopMessagetotheFollowingmachines

        ' Multiline is set before placement so the 200 px height given below takes effect; a
        ' single-line text box keeps a height fixed by its font.
        myTextbox1.Multiline = True
        myTextbox1.ScrollBars = ScrollBars.Vertical



        '' GUI Construction ''
        mySplitContainer1.Builder.SetControl(New Point(0, 24),
            New Size(641, 422),
            AnchorLayouts.AnchorAllSides)

        myLabel1.ControlBuilder.SetControl(New Point(0, 4),
            New Size(424, 20),
            strFrInterfaceMessageDP)

        myTextbox1.Builder.SetControl(New Point(0, 24),
            New Size(424, 200),
            AnchorLayouts.AnchorTopLeftRight)

        myLabel2.ControlBuilder.SetControl(New Point(0, 242),
            New Size(424, 20),
            strFrInterfaceConnectionDataDP)

        ' This label is placed but gets no caption here.
        myLabel3.ControlBuilder.SetControl(New Point(470, 234),
            New Size(70, 20))

        myDataGridView1.ControlBuilder.SetControl(New Point(0, 262),
            New Size(424, 160),
            AnchorLayouts.AnchorAllSides)


        ' The bottom panel starts at 24 + 422 = 446, directly under the split container.
        myPanel1.FScs.SetControl(New Point(0, 446),
            New Size(641, 85),
            AnchorLayouts.AnchorBottomLeftRight)

        myCheckBox2.ControlBuilder.SetControl(New Point(30, 40),
            New Size(75, 20),
            AnchorLayouts.AnchorBottomLeft,
            strFrInterfaceresendonrerun)

        myButton1.ControlBuilder.SetControl(New Point(435, 40),
            New Size(80, 23),
            AnchorStyles.Right,
            strFrInterfaceSend)

        myButton2.ControlBuilder.SetControl(New Point(526, 40),
            New Size(80, 23),
            AnchorStyles.Right,
            strFrInterfaceCancel)

        '' Code SettingsProperties ''
        mySplitContainer1.Panel1.Controls.Add(myListView1)
        mySplitContainer1.Panel2.Controls.Add(myLabel1)
        mySplitContainer1.Panel2.Controls.Add(myLabel2)
        mySplitContainer1.Panel2.Controls.Add(myLabel3)
        mySplitContainer1.Panel2.Controls.Add(myTextbox1)
        mySplitContainer1.Panel2.Controls.Add(myDataGridView1)

        myPanel1.Controls.Add(myButton1)
        myPanel1.Controls.Add(myButton2)
        myPanel1.Controls.Add(myProgressBar1)
        myPanel1.Controls.Add(myCheckBox2)

        ' The left pane, holding the list view, gets 200 px; the message, label and grid share the
        ' right pane.
        mySplitContainer1.SplitterDistance = 200
        myDataGridView1.AllowUserToOrderColumns = True

        myProgressBar1.Dock = DockStyle.Top

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(mySplitContainer1)
        Me.Controls.Add(myPanel1)

        ' These final values override the 641 x 553 ClientSize set above and forbid shrinking
        ' below 1000 x 800.
        Me.Width = 1000
        Me.Height = 800
        Me.MinimumSize = New Size(1000, 800)


        Me.PerformLayout()

    End Sub

    Sub FillDrawAndmemberships()

        ' A new draw box replaces any earlier one before it is placed.
        myDrawBox1 = New myDrawBox()


        Me.ClientSize = New Size(641, 553)
        Me.MinimumSize = New Size(300, 300)

        ' The title depends on which of three drawing form types is active; if none matches, Text
        ' is left unchanged.
        If FormType.TypeIsDrawAndMemberOfs Then
            Me.Text = strFrInterfaceSpaceDrawMembershipsof(InheritedItem.Text)
        ElseIf FormType.TypeIsDrawAndmembers Then
            Me.Text = strFrInterfaceSpaceDrawMembers(InheritedItem.Text)
        ElseIf FormType.TypeIsDrawAndmembersIncFDomains Then
            Me.Text = strFrInterfaceSpaceDrawMembersIncFDomains(InheritedItem.Text)
        End If

        '' GUI Construction ''
        myLabel1.ControlBuilder.SetControl(New Point(0, 30),
            New Size(424, 20),
            strFrInterfaceRightclickObjectorLineforoptions)

        myDrawBox1.ControlBuilder.SetControl(New Point(0, 48),
            New Size(641, 505),
            AnchorLayouts.AnchorAllSides)


        '' Code SettingsProperties ''
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myDrawBox1)


        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Picks a title and prompt from FormType; both member variants share the same title and the
    ''' group prompt.
    ''' </summary>
    Sub FillDrawMemberships()

        Dim strTempLabel As String = String.Empty
        If FormType.TypeIsEnterAndDrawMemberships Then
            strTempLabel = strFrInterfaceSpaceDrawTheEffectiveMembershipsOf
        ElseIf FormType.TypeIsEnterAndDrawMembers Then
            strTempLabel = strFrInterfaceSpaceDrawTheEffectiveMembers
        ElseIf FormType.TypeIsEnterAndDrawMembersIncFDomains Then
            strTempLabel = strFrInterfaceSpaceDrawTheEffectiveMembers
        End If

        Dim strDisplayname As String = String.Empty
        If FormType.TypeIsEnterAndDrawMemberships Then
            strDisplayname = strFrInterfaceObjectDP
        ElseIf FormType.TypeIsEnterAndDrawMembers Then
            strDisplayname = strFrInterfaceGroupDP
        ElseIf FormType.TypeIsEnterAndDrawMembersIncFDomains Then
            strDisplayname = strFrInterfaceGroupDP
        End If

        ' If FormType matches none of the three cases, both arguments are still String.Empty.
        ShowFindDialog(strTempLabel, strDisplayname)

    End Sub

    Sub FillEnterAndFindAcls()
        ' The title includes the inherited item's text.
        ShowFindDialog(strFrInterfaceSpaceFindinACLsonFileServer(InheritedItem.Text), strFrInterfaceEnterCompNameDP)
    End Sub

    Sub FillEnterAndFindInDraw()
        ShowFindDialog(strFrInterfaceSpaceFindObject, strFrInterfaceEnterObjectDP)
    End Sub

    Sub FillPropertiesLine()

        ' Only the third tab page is created here; the first two are used as they already are.
        myTabPage3 = New myTabPage()

        Me.ClientSize = New Size(400, 440)
        Me.MinimumSize = New Size(400, 440)

        '' GUI Construction ''
        myTabControl1.Builder.SetControl(New Point(0, 30),
            New Size(400, 330),
            AnchorLayouts.AnchorAllSides)

        myGroupBox1.FScs.SetControl(New Point(2, 3),
            New Size(196, 60),
            AnchorLayouts.AnchorTopLeftRight)

        myLabel1.ControlBuilder.SetControl(New Point(13, 19),
            New Size(150, 38),
            AnchorLayouts.AnchorTopLeftRight)

        myListView1.ControlBuilder.SetControl(New Point(2, 66),
            New Size(196, 30),
            AnchorLayouts.AnchorAllSides)

        myButton1.ControlBuilder.SetControl(New Point(159, 378),
            New Size(140, 23),
            AnchorLayouts.AnchorBottomRight,
            strFrInterfaceDeletemembership)

        myButton2.ControlBuilder.SetControl(New Point(304, 378),
            New Size(75, 23),
            AnchorLayouts.AnchorBottomRight,
            strFrInterfaceCancel)

        '' Code SettingsProperties ''
        myLabel1.AutoSize = False

        ' The first tab is named from the calling form's item, not this form's own InheritedItem.
        myTabPage1.Text = AskingForm.InheritedItem.Text
        myTabPage2.Text = strFrAdMembers
        myTabPage3.Text = strFrAdMemberOfs

        ' Add order sets the tab order: the item tab, then members, then member-ofs.
        myTabControl1.Controls.Add(myTabPage1)
        myTabControl1.Controls.Add(myTabPage2)
        myTabControl1.Controls.Add(myTabPage3)

        myGroupBox1.Controls.Add(myLabel1)

        ' Only the first tab gets content here: the group box with its label and the list view
        ' below it.
        myTabPage1.Controls.Add(myGroupBox1)
        myTabPage1.Controls.Add(myListView1)

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myTabControl1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Width = 450
        Me.Height = 560

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Chooses title and label text by form type and by how many items were passed in.
    ''' </summary>
    Sub FillAddMemberships()

        Me.ClientSize = New Size(285, 125)

        '' GUI Construction ''
        myLabel1.ControlBuilder.SetControl(New Point(13, 13),
            New Size(260, 50),
            AnchorLayouts.AnchorTopLeft)

        myLabel1.AutoSize = False

        If FormType.TypeIsEnterAndDrawBoxMemberOf Then
            Me.Text = strFrInterfaceSpaceCopyorMoveMemberships
            ' Exactly one item picks the singular caption; any other count, zero included, picks
            ' the plural one.
            If InheritedarrLitems.Count = 1 Then
                myLabel1.Text = strFrInterfaceCopyOrMoveMembership(InheritedItem.Text)
            Else
                myLabel1.Text = strFrInterfaceCopyOrMoveMemberships(InheritedItem.Text)
            End If
        Else
            Me.Text = strFrInterfaceSpaceCopyorMoveMembers
            If InheritedarrLitems.Count = 1 Then
                myLabel1.Text = strFrInterfaceCopyOrMoveMember(InheritedItem.Text)
            Else
                myLabel1.Text = strFrInterfaceCopyOrMoveMembers(InheritedItem.Text)
            End If

        End If

        myButton1.ControlBuilder.SetControl(New Point(24, 70),
            New Size(75, 23),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceMove)

        myButton2.ControlBuilder.SetControl(New Point(104, 70),
            New Size(75, 23),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceCopy)

        myButton3.ControlBuilder.SetControl(New Point(184, 70),
            New Size(75, 23),
            AnchorLayouts.AnchorTopLeft,
            strFrInterfaceCancel)

        '' Code SettingsProperties ''
        myButton1.TabIndex = 1
        ' The Cancel button gets no explicit TabIndex.
        myButton2.TabIndex = 2

        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)
        Me.Controls.Add(myLabel1)
        ' Disables the calling form while this prompt is open; nothing here enables it again.
        AskingForm.Enabled = False

        Me.PerformLayout()

    End Sub

End Class
End Namespace

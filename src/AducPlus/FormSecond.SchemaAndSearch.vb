' Each public Fill method builds one mode of this shared form by sizing the window, setting its
' title, placing a chosen set of controls through their builder helpers, adding them to the form's
' Controls collection and ending with PerformLayout. The methods do not call one another; the
' caller picks one and invokes it once. FormType must already be set before that call, and in
' FillListAll so must InheritedItem, because titles and button captions are chosen from the
' FormType flags and InheritedItem.Text. FillSchema, FillCheckforUpdate and FillSearchAd first
' replace some control fields with new instances, so any reference taken to the old controls
' before the call no longer points at what the form shows.
Imports System.ComponentModel
Imports System.DirectoryServices


Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form




    Public Sub FillSchema()

        ' The grid is built with FormType so its setup follows the current mode; the new instance
        ' replaces whatever the field held, and nothing here removes an older one from Controls.
        myDataGridView1 = New myDataGridView(FormType)

        Me.ClientSize = New Size(465, 560)

        ' Only the first true flag in this chain sets the title; if none of the three is true the
        ' title keeps its previous value.
        If FormType.TypeIsSchemaAndAllAttributes = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceAllAttributes
        ElseIf FormType.TypeIsSchemaAndAllClasses = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceAllClasses
        ElseIf FormType.TypeIsSchemaAndAllExtendedRights = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceAllExtendedRights
        End If

        Me.myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.myToolStripStatusLabel1}) ' this for the status bar
        myStatusStrip1.Location = New Point(0, 609)

        myToolStripStatusLabel1.Size = New Size(111, 17)

        ' Fill docking makes the grid take whatever client area the other docked controls leave,
        ' so the 465x560 size above only sets the starting window.
        myDataGridView1.Dock = DockStyle.Fill

        ' Order matters for docking: WinForms docks children from the highest index down, so
        ' adding the grid first means it is laid out last and fills the space left after the menu
        ' and status strips are placed.
        Me.Controls.Add(myDataGridView1)
        Me.Controls.Add(Me.myMenStrip)

        Me.Controls.Add(Me.myStatusStrip1)

        ' Forces a layout pass now that every child is present, so docking and anchoring take
        ' effect before the form is shown; each Fill method ends the same way.
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Shows the logon list inside a panel framed by the menu strip and status strip.
    ''' </summary>
    Public Sub FillCurUserAndLog()

        Me.ClientSize = New Size(465, 570)
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceLogonDataofScannedComputers
        ' The panel starts at y 24 to clear the menu strip, and 24 + 525 = 549 leaves 21 of the
        ' 570 client pixels for the status strip; anchoring on all sides keeps those margins when
        ' the window is resized.
        myPanel1.FScs.SetControl(New Point(0, 24), New Size(465, 525), Localization.AnchorLayouts.AnchorAllSides)
        ' No bounds are set for the list view here; it only becomes a child of the panel.
        myPanel1.Controls.Add(Me.myListView1)
        Me.myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.myToolStripStatusLabel1}) ' this for the status bar
        Me.Controls.Add(Me.myStatusStrip1)
        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myPanel1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out a split view with the tree on the left and a header label above the list on the
    ''' right, plus an instruction label above and a Cancel button below.
    ''' </summary>
    Public Sub FillCreateGetAclProfile()

        Me.ClientSize = New Size(600, 500)
        ' Setting the minimum equal to the starting size means the window can grow but never
        ' shrink below the fixed coordinates used here.
        Me.MinimumSize = New Size(600, 500)
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceCreateaProfile

        ' The instruction label spans y 36 to 64, just above the split container that starts at y
        ' 70.
        myLabel2.ControlBuilder.SetControl(New Point(10, 36), New Size(400, 28), Localization.InterfaceStrings2.strFrInterfaceRightClickanOrganizationalUnittocreateaProfile)
        ' The header label is anchored left and right so it stretches with Panel2; its coordinates
        ' are relative to that panel, not the form.
        myLabel1.ControlBuilder.SetControl(New Point(0, 1), New Size(396, 24), Localization.AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)
        ' The split container runs from y 70 to 440, leaving 20 pixels above the Cancel button at
        ' y 460; anchoring on all sides lets it absorb any resize.
        mySplitContainer1.Builder.SetControl(New Point(1, 70), New Size(599, 370), Localization.AnchorLayouts.AnchorAllSides)

        ' 500 + 74 = 574 leaves 26 pixels to the right edge at 600, and the bottom-right anchor
        ' holds that gap when the form grows.
        myButton1.ControlBuilder.SetControl(New Point(500, 460), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
        myLabel1.AutoSize = False
        myLabel1.BorderStyle = BorderStyle.Fixed3D
        myLabel1.BackColor = Color.Gray
        myLabel1.ForeColor = Color.White
        myLabel1.TextAlign = ContentAlignment.MiddleLeft


        ' Panel2 gets the header label and the list, Panel1 the tree; this method sets no bounds
        ' for the tree or the list.
        Me.mySplitContainer1.Panel2.Controls.Add(Me.myLabel1)
        Me.mySplitContainer1.Panel1.Controls.Add(Me.myTreeView1)
        Me.mySplitContainer1.Panel2.Controls.Add(Me.myListView1)

        mySplitContainer1.SplitterWidth = 2

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myLabel2)
        Me.Controls.Add(Me.mySplitContainer1)
        Me.Controls.Add(Me.myButton1)

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Shows a tree to pick a target from, a thin progress bar under it and a confirm/Cancel button
    ''' pair; the title and confirm caption depend on FormType.
    ''' </summary>
    Public Sub FillPickFromTreeview()
        Dim strText As String
        Dim myTextHead As String

        Me.ClientSize = New Size(600, 500)
        Me.MinimumSize = New Size(600, 500)

        ' The title defaults to the move text; IsBaseDN and then TypeIsPickAndEntryPoint override
        ' it in turn, so when both are true the entry-point text wins.
        myTextHead = Localization.InterfaceStrings2.strFrInterfaceSpaceMoveToTD
        If FormType.IsBaseDN = True Then myTextHead = Localization.InterfaceStrings2.strFrInterfaceSpaceSelectOrganizationalUnit
        If FormType.TypeIsPickAndEntryPoint = True Then myTextHead = Localization.InterfaceStrings2.strFrInterfaceSpaceSelectanEntryPoint
        Me.Text = myTextHead

        ' The tree fills the form from y 1 to 440 and grows with it on every side.
        myTreeView1.ControlBuilder.SetControl(New Point(1, 1), New Size(599, 439), Localization.AnchorLayouts.AnchorAllSides)
        ' The bar starts at y 440, exactly where the tree ends, and is only 10 pixels tall; with a
        ' bottom-left anchor it follows the bottom edge but keeps its 594-pixel width.
        myProgressBar1.Builder.SetControl(New Point(3, 440), New Size(594, 10), Localization.AnchorLayouts.AnchorBottomLeft)

        ' The confirm caption follows the same rule as the title: move by default, OK if either
        ' flag is true.
        strText = Localization.InterfaceStrings2.strFrInterfaceMove
        If FormType.IsBaseDN = True Then strText = Localization.InterfaceStrings2.strFrInterfaceOk
        If FormType.TypeIsPickAndEntryPoint = True Then strText = Localization.InterfaceStrings2.strFrInterfaceOk
        ' The buttons sit at x 420 and 500 with width 74, leaving a 6-pixel gap, and both stay
        ' pinned to the bottom-right corner.
        myButton1.ControlBuilder.SetControl(New Point(420, 460), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, strText)
        myButton2.ControlBuilder.SetControl(New Point(500, 460), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)

        Me.Controls.Add(Me.myTreeView1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myProgressBar1)

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds a fixed-size information dialog: two read-only text panes filled from resources, a
    ''' version group holding a label and a link label, and an OK button.
    ''' </summary>
    Public Sub FillCheckforUpdate()

        ' Fresh rich text boxes replace the fields before they are placed, so each call starts
        ' with empty panes.
        myRichTextBox1 = New myRichTextBox
        myRichTextBox2 = New myRichTextBox


        Me.ClientSize = New Size(450, 550)
        ' A FixedSingle border stops resizing; with ControlBox turned off further down, the title
        ' bar also shows no close or minimize buttons.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceCheckforUpdate


        ' The three group boxes are stacked at y 4 to 234, 240 to 340 and 350 to 490, and the OK
        ' button sits below them at y 506.
        myGroupBox1.FScs.SetControl(New Point(4, 4), New Size(442, 230), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceFunctionalityInformation)
        ' Inside the 442-wide group box, x 6 with width 430 leaves 6 pixels on each side, and 20 +
        ' 202 = 222 leaves 8 below within its 230 height.
        myRichTextBox1.Builder.SetControl(New Point(6, 20), New Size(430, 202), Localization.AnchorLayouts.AnchorAllSides)

        myGroupBox2.FScs.SetControl(New Point(4, 240), New Size(442, 100), Localization.AnchorLayouts.AnchorBottomLeftRight, Localization.InterfaceStrings2.strFrInterfaceNotices)
        myRichTextBox2.Builder.SetControl(New Point(6, 20), New Size(430, 72), Localization.AnchorLayouts.AnchorAllSides)

        myGroupBox3.FScs.SetControl(New Point(4, 350), New Size(442, 140), Localization.AnchorLayouts.AnchorBottomLeftRight, Localization.InterfaceStrings2.strFrInterfaceVersionInformation)
        ' The label and link label share x 128 and width 200, so both span x 128 to 328 inside the
        ' version group.
        myLabel1.ControlBuilder.SetControl(New Point(128, 10), New Size(200, 80), Localization.AnchorLayouts.AnchorTopBottomRight)

        myLinkLabel1.FScs.SetControl(New Point(128, 110), New Size(200, 20), Localization.AnchorLayouts.AnchorTopBottomRight)

        ' 162 + 125 / 2 = 224.5, so the OK button is centred on the 450-pixel client width.
        myButton1.ControlBuilder.SetControl(New Point(162, 506), New Size(125, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceOk)

        myLabel1.AutoSize = False
        Me.ControlBox = False

        myRichTextBox1.BackColor = Color.LightGray
        myRichTextBox2.BackColor = Color.LightGray
        myRichTextBox1.ReadOnly = True
        myRichTextBox2.ReadOnly = True

        ' Both panes are read-only, so their text comes only from these resource strings.
        myRichTextBox1.Text = My.Resources.Resource1.xNewFunctionality

        ' The notice text depends on the edition flag: the edition-specific resource is used when
        ' IsGetAclsEdition is true, the general one otherwise.
        If Localization.AppState.IsGetAclsEdition = True Then
            myRichTextBox2.Text = My.Resources.Resource1.xNoticesGetAcls
        Else
            myRichTextBox2.Text = My.Resources.Resource1.xNotices
        End If

        myGroupBox1.Controls.Add(myRichTextBox1)
        myGroupBox2.Controls.Add(myRichTextBox2)
        myGroupBox3.Controls.Add(myLabel1)
        myGroupBox3.Controls.Add(myLinkLabel1)

        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myGroupBox3)
        Me.Controls.Add(Me.myButton1)

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds the directory search form: a mode group with two radio buttons, an attribute group
    ''' with six input rows, a domain combo box, a Retain check box, Search and Cancel buttons and a
    ''' results list.
    ''' </summary>
    Public Sub FillSearchAd()

        ' Six new rich text boxes replace the fields; they serve as single-line inputs in the
        ' attribute group.
        myRichTextBox1 = New myRichTextBox
        myRichTextBox2 = New myRichTextBox
        myRichTextBox3 = New myRichTextBox
        myRichTextBox4 = New myRichTextBox
        myRichTextBox5 = New myRichTextBox
        myRichTextBox6 = New myRichTextBox


        Me.ClientSize = New Size(425, 678)
        Me.MinimumSize = New Size(425, 678)

        ' The three group boxes start at y 25, 75 and 275, and the check box and buttons at y 339
        ' to 340 sit between the last group (ending at 324) and the results list.
        myGroupBox1.FScs.SetControl(New Point(0, 25), New Size(425, 47), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSearchMode, FontStyle.Bold)
        myGroupBox2.FScs.SetControl(New Point(0, 75), New Size(425, 197), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSearchonAttribute, FontStyle.Bold)
        myGroupBox3.FScs.SetControl(New Point(0, 275), New Size(425, 49), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSearchinDomain, FontStyle.Bold)

        ' The domain combo box lives in the third group, so its coordinates are relative to that
        ' group.
        myComboBox2.ControlBuilder.SetControl(New Point(206, 17), New Size(205, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
        myRadioButton1.Builder.SetControl(New Point(66, 18), New Size(81, 17), Localization.InterfaceStrings2.strFrInterfaceFindExactly)
        myRadioButton2.Builder.SetControl(New Point(288, 18), New Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceContains)
        myCheckBox1.ControlBuilder.SetControl(New Point(62, 339), New Size(54, 17), Localization.InterfaceStrings2.strFrInterfaceRetain)
        myButton1.ControlBuilder.SetControl(New Point(337, 340), New Size(74, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceSearch)
        myButton2.ControlBuilder.SetControl(New Point(257, 340), New Size(74, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
        ' The results list runs from y 380 to 656, leaving 22 of the 678 client pixels for the
        ' status strip, and the label that heads it sits at y 364.
        myListView1.ControlBuilder.SetControl(New Point(0, 380), New Size(425, 276), Localization.AnchorLayouts.AnchorAllSides)
        ' Inputs are stacked at x 206 in the order 1, 6, 2, 3, 4, 5 (y 28, 54, 80, 107, 133, 160),
        ' each about 3 pixels above its label: myRichTextBox6 is the second row, beside myLabel5
        ' at y 57.
        myRichTextBox1.Builder.SetControl(New Point(206, 28), New Size(205, 21), Localization.AnchorLayouts.AnchorTopLeftRight)
        myRichTextBox6.Builder.SetControl(New Point(206, 54), New Size(205, 21), Localization.AnchorLayouts.AnchorTopLeftRight)
        myRichTextBox2.Builder.SetControl(New Point(206, 80), New Size(205, 21), Localization.AnchorLayouts.AnchorTopLeftRight)
        myRichTextBox3.Builder.SetControl(New Point(206, 107), New Size(205, 21), Localization.AnchorLayouts.AnchorTopLeftRight)
        myRichTextBox4.Builder.SetControl(New Point(206, 133), New Size(205, 21), Localization.AnchorLayouts.AnchorTopLeftRight)
        myRichTextBox5.Builder.SetControl(New Point(206, 160), New Size(205, 21), Localization.AnchorLayouts.AnchorTopLeftRight)
        ' In the last row a combo box takes the place of a label, sitting at y 160 beside
        ' myRichTextBox5.
        myComboBox1.ControlBuilder.SetControl(New Point(16, 160), New Size(183, 21))

        myLabel1.ControlBuilder.SetControl(New Point(12, 31), Localization.InterfaceStrings2.strFrInterfaceADnameFullName)
        myLabel5.ControlBuilder.SetControl(New Point(12, 57), Localization.InterfaceStrings2.strFrInterfaceNamePreWindows2000)
        myLabel2.ControlBuilder.SetControl(New Point(12, 83), Localization.InterfaceStrings2.strFrInterfaceLastname)
        myLabel3.ControlBuilder.SetControl(New Point(12, 110), Localization.InterfaceStrings2.strFrInterfaceTelephone)
        myLabel4.ControlBuilder.SetControl(New Point(12, 136), Localization.InterfaceStrings2.strFrInterfaceEmailAddress)
        myLabel7.ControlBuilder.SetControl(New Point(0, 364), New Size(54, 17), Localization.InterfaceStrings2.strFrInterfaceFoundDP, FontStyle.Bold)

        ' Tab order follows the on-screen row order rather than field numbers, which is why
        ' myRichTextBox6 gets index 1.
        myRichTextBox1.TabIndex = 0
        myRichTextBox6.TabIndex = 1
        myRichTextBox2.TabIndex = 2
        myRichTextBox3.TabIndex = 3
        myRichTextBox4.TabIndex = 4
        myRichTextBox5.TabIndex = 5
        myComboBox2.TabIndex = 6
        myButton1.TabIndex = 7
        myButton2.TabIndex = 8
        ' These controls are left out of the tab cycle, so Tab moves only through the inputs, the
        ' domain combo and the two buttons.
        myRadioButton1.TabStop = False
        myRadioButton2.TabStop = False
        myCheckBox1.TabStop = False
        myComboBox1.TabStop = False
        myGroupBox2.TabStop = False
        myGroupBox3.TabStop = False
        ' Exact match is the starting search mode.
        myRadioButton1.Checked = True
        myComboBox1.FormattingEnabled = False

        myComboBox1.BackColor = SystemColors.ScrollBar

        Me.myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.myToolStripStatusLabel1}) ' this for the status bar


        myComboBox1.Name = Localization.LabelStrings.LabelText027
        myComboBox2.Name = Localization.LabelStrings.LabelText028

        ' A separate BindingContext gives this combo box its own currency manager, so its
        ' selection is not shared with other controls bound to the same array through the form's
        ' context; it must be set before DataSource.
        myComboBox1.BindingContext = New BindingContext()
        myComboBox1.DataSource = Arrs.ArrAdSearchToLoad
        ' DisplayMember names the member of each array element shown as its text.
        myComboBox1.DisplayMember = Localization.ResourceStrings.ResourceString08

        myGroupBox1.Controls.Add(myRadioButton2)
        myGroupBox1.Controls.Add(myRadioButton1)

        myGroupBox2.Controls.Add(myRichTextBox1)
        myGroupBox2.Controls.Add(myRichTextBox2)
        myGroupBox2.Controls.Add(myRichTextBox3)
        myGroupBox2.Controls.Add(myRichTextBox4)
        myGroupBox2.Controls.Add(myRichTextBox5)
        myGroupBox2.Controls.Add(myRichTextBox6)
        myGroupBox2.Controls.Add(myLabel5)
        myGroupBox2.Controls.Add(myComboBox1)
        myGroupBox2.Controls.Add(myLabel1)
        myGroupBox2.Controls.Add(myLabel4)
        myGroupBox2.Controls.Add(myLabel3)
        myGroupBox2.Controls.Add(myLabel2)

        myGroupBox3.Controls.Add(myComboBox2)

        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myGroupBox3)
        Me.Controls.Add(Me.myListView1)
        Me.Controls.Add(Me.myCheckBox1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myStatusStrip1)
        Me.Controls.Add(Me.myLabel7)

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds the group-conversion dialog: current name, two text inputs, an output label and a
    ''' single action button.
    ''' </summary>
    Public Sub FillGroupConvert()

        Me.ClientSize = New System.Drawing.Size(365, 408)
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceConvertGroup

        ' Equal minimum and maximum sizes lock the window at 365x408.
        Me.MinimumSize = New Size(365, 408)
        Me.MaximumSize = New Size(365, 408)

        ' myLabel1 is placed inside the first group box at (7, 25), relative to that group rather
        ' than the form.
        myLabel1.ControlBuilder.SetControl(New Point(7, 25), New Size(75, 100), FontStyle.Bold)
        myGroupBox1.FScs.SetControl(New Point(8, 30), New Size(334, 53), Localization.InterfaceStrings2.strFrInterfaceCurrentGroupName, FontStyle.Bold)
        myGroupBox2.FScs.SetControl(New Point(8, 89), New Size(334, 57), Localization.InterfaceStrings2.strFrInterfaceChangetoDomainLocalGroup, FontStyle.Bold)
        myTextbox1.Builder.SetControl(New Point(8, 19), New Size(315, 20))
        ' The third group box gets no caption here, unlike the other three.
        myGroupBox3.FScs.SetControl(New Point(8, 152), New Size(334, 56), FontStyle.Bold)
        myTextbox2.Builder.SetControl(New Point(8, 19), New Size(315, 20))
        ' The action button spans the full 334-pixel group width at y 326, below the output group
        ' that ends at 313.
        myButton1.ControlBuilder.SetControl(New Point(8, 326), New Size(334, 37), Localization.InterfaceStrings2.strFrInterfaceDoIt)
        myLabel2.ControlBuilder.SetControl(New Point(10, 23), New Size(302, 67), FontStyle.Bold)
        myGroupBox4.FScs.SetControl(New Point(8, 214), New Size(334, 99), Localization.InterfaceStrings2.strFrInterfaceOutput, FontStyle.Bold)
        myLabel2.AutoSize = False

        myGroupBox2.Controls.Add(Me.myTextbox1)
        myGroupBox3.Controls.Add(Me.myTextbox2)
        myGroupBox4.Controls.Add(Me.myLabel2)
        myGroupBox1.Controls.Add(Me.myLabel1)

        ' Tab order runs from the first input to the second and then to the button.
        Me.myTextbox1.TabIndex = 0
        Me.myTextbox2.TabIndex = 1
        Me.myButton1.TabIndex = 2

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myGroupBox3)
        Me.Controls.Add(Me.myGroupBox4)
        Me.Controls.Add(Me.myButton1)

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Shares the panel, list and status-strip layout of FillCurUserAndLog; only the title differs
    ''' by mode.
    ''' </summary>
    Public Sub FillListAll()

        Me.ClientSize = New Size(465, 570)

        ' The first true flag picks the title; most branches format it with InheritedItem.Text, so
        ' InheritedItem must be set for them, while the deleted-objects and plain new-window
        ' branches do not read it.
        If FormType.TypeIsListAllAndList = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceListofallDomainServers(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndEffMemOf = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveGroupmemberships(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndEffSecMemOf = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveSecurityGroupmemberships(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndEffDisMemOf = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveDistributionGroupmemberships(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndEffMembers = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveGroupmembers(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndEffMemsInclude = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveGroupmembersincludingForeignDomainMembers(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndDelObject = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceDeletedObjects
        ElseIf FormType.TypeIsListAllAndNewWindow = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceNewwindow(InheritedItem.Text)
        ElseIf FormType.IsNewWindow = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceNewwindow
        ElseIf FormType.TypeIsListAllAndPrinters = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceListofallPrinters(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndPolicies = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceListofallPolicies(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndMemWithOrigin = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveGroupmembershipswithOrigin(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndSecMemWithOrigin = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveSecurityGroupmembershipsofwithOrigin(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndDisMemWithOrigin = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceEffectiveDistributionGroupmembershipswithOrigin(InheritedItem.Text)
        ElseIf FormType.TypeIsListAllAndProfiles = True Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceListofallProfilesunder(InheritedItem.Text)
        End If

        ' As in FillCurUserAndLog, 24 + 525 = 549 leaves 21 of the 570 client pixels for the
        ' status strip.
        myPanel1.FScs.SetControl(New Point(0, 24), New Size(465, 525), Localization.AnchorLayouts.AnchorAllSides)
        myPanel1.Controls.Add(Me.myListView1)
        Me.myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.myToolStripStatusLabel1}) ' this for the status bar
        Me.Controls.Add(Me.myStatusStrip1)
        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myPanel1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds a confirmation list with three buttons that each map to a different DialogResult.
    ''' </summary>
    Public Sub FillListRollBack()
        Me.ClientSize = New Size(465, 570)
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceFoundObjects
        Me.MinimumSize = New Size(465, 570)
        myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(440, 40), Localization.AnchorLayouts.AnchorTopLeft)
        ' The list runs from y 74 to 474, below the 40-pixel message label at y 30, and grows with
        ' the window.
        myListView1.ControlBuilder.SetControl(New Point(0, 74), New Size(465, 400), Localization.AnchorLayouts.AnchorAllSides)
        ' The buttons sit at x 183, 264 and 345, 81 apart with width 75, leaving 6-pixel gaps and
        ' ending at 420.
        myButton1.ControlBuilder.SetControl(New Point(183, 500), New Size(75, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(264, 500), New Size(75, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
        myButton3.ControlBuilder.SetControl(New Point(345, 500), New Size(75, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancelAll)
        ' On a form shown modally, clicking a button with a DialogResult sets the form's result to
        ' that value and closes it, so callers can tell OK, Cancel and Cancel All apart as OK,
        ' Cancel and Ignore.
        Me.myButton1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.myButton2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.myButton3.DialogResult = System.Windows.Forms.DialogResult.Ignore

        Me.myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.myToolStripStatusLabel1}) ' this for the status bar


        myLabel1.AutoSize = False

        ' Focus starts on OK, and the list is taken out of the tab cycle so Tab moves only between
        ' the three buttons.
        myButton1.TabIndex = 0
        myButton2.TabIndex = 1
        myButton3.TabIndex = 2
        myListView1.TabStop = False

        Me.Controls.Add(Me.myStatusStrip1)
        Me.Controls.Add(Me.myListView1)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton3)

        Me.PerformLayout()
    End Sub

End Class
End Namespace

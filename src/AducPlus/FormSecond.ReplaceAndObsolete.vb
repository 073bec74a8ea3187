' Builds one of four alternative layouts for the same form at run time. Each Fill method sets the
' window size and caption, positions shared control fields through their SetControl helpers,
' parents them into group boxes and panels, and finally adds the top-level containers to the form
' and calls PerformLayout. Captions in FillCrissCross and FillObsolete are chosen from FormType
' flags, and several embed InheritedItem.Text. myComboBox3, myComboBox4, myDateTimePicker2,
' myDataGridView1 and myRadioButton3 to 6 are created here, so those fields hold these new
' instances only after the matching method has run. Option Strict Off permits late binding and
' implicit narrowing conversions throughout the file.
Option Strict Off
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

    ''' <summary>
    ''' Lays out a two-row search and replace panel above a grid: each row pairs an attribute combo
    ''' box with a value editor, and the grid fills the lower panel.
    ''' </summary>
    Public Sub FillReplace()
        ' ClientSize excludes the window borders but MinimumSize is the outer size, so the 733
        ' minimum width is 8 more than the 725 client width.
        Me.ClientSize = New Size(725, 700)
        Me.Text = InterfaceStrings2.strFrInterfaceFindandReplacein(InheritedItem.Text)
        Me.MinimumSize = New Size(733, 700)

        ' These three are newly created on every call, so any instances held earlier in these
        ' fields are replaced rather than reused.
        myComboBox3 = New myComboBox()
        myComboBox4 = New myComboBox()
        myDateTimePicker2 = New myDateTimePicker()

        ' Vertical stack: the group box spans 26 to 123, the buttons sit at 138, myPanel1 spans
        ' 168 to 211, and myPanel2 spans 211 to 678. That leaves 22 pixels of the 700-pixel client
        ' height for the status strip.
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(725, 97), AnchorLayouts.AnchorTopLeftRight)

        myLabel2.ControlBuilder.SetControl(New Point(20, 28), New Size(49, 13), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceForeach)
        myLabel3.ControlBuilder.SetControl(New Point(250, 28), New Size(56, 13), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacecontaining)

        myLabel4.ControlBuilder.SetControl(New Point(20, 61), New Size(42, 13), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceReplace)
        myLabel5.ControlBuilder.SetControl(New Point(250, 61), New Size(26, 13), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacewith)

        ' The textbox, date picker and combo box share the same rectangle at (320, 26). Only one
        ' is meant to show at a time, and the hidden flags set further down make the textbox the
        ' visible one at first.
        myTextbox1.Builder.SetControl(New Point(320, 26), New Size(156, 20), AnchorLayouts.AnchorTopLeft)
        myDateTimePicker1.FScs.SetControl(New Point(320, 26), New Size(156, 20), AnchorLayouts.AnchorTopLeft)
        myComboBox3.ControlBuilder.SetControl(New Point(320, 26), New Size(156, 20), AnchorLayouts.AnchorTopLeft)

        ' Second stacked trio, for the replacement value at y 57, matching the first row's column
        ' at x 320.
        myTextbox2.Builder.SetControl(New Point(320, 57), New Size(156, 20), AnchorLayouts.AnchorTopLeft)
        myDateTimePicker2.FScs.SetControl(New Point(320, 57), New Size(156, 20), AnchorLayouts.AnchorTopLeft)
        myComboBox4.ControlBuilder.SetControl(New Point(320, 57), New Size(156, 20), AnchorLayouts.AnchorTopLeft)
        myCheckBox1.ControlBuilder.SetControl(New Point(530, 59), New Size(170, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacereplaceinstringonly)

        ' The attribute pickers sit at x 84, left of the value column at 320, with labels at x 20
        ' and 250 between them.
        myComboBox1.ControlBuilder.SetControl(New Point(84, 27), New Size(156, 21), AnchorLayouts.AnchorTopLeft)
        myComboBox2.ControlBuilder.SetControl(New Point(84, 58), New Size(156, 21), AnchorLayouts.AnchorTopLeft)

        myLabel1.ControlBuilder.SetControl(New Point(12, 8), New Size(52, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceOutputwillNOTbeimplementedrightaway)

        myPanel1.FScs.SetControl(New Point(0, 168), New Size(725, 43), AnchorLayouts.AnchorTopLeftRight)
        myPanel2.FScs.SetControl(New Point(0, 211), New Size(725, 467), AnchorLayouts.AnchorAllSides)

        ' The buttons are added to the form itself rather than the group box, so their coordinates
        ' are form-relative and fall in the gap between the group box and myPanel1.
        myButton1.ControlBuilder.SetControl(New Point(320, 138), New Size(156, 22), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCheckOutputfirst)
        myButton2.ControlBuilder.SetControl(New Point(84, 138), New Size(156, 22), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceImplement)

        ' Control.Name is what Controls.Find and the string indexer of a Controls collection match
        ' against, so any lookup by name depends on these LabelStrings values.
        myComboBox1.Name = LabelStrings.LabelText027
        myComboBox2.Name = LabelStrings.LabelText028

        myComboBox3.Name = LabelStrings.LabelText029
        myComboBox4.Name = LabelStrings.LabelText030

        ' Parenting into myGroupBox1 makes the earlier SetControl coordinates relative to the
        ' group box, not the form.
        myGroupBox1.Controls.Add(myTextbox2)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myDateTimePicker1)
        myGroupBox1.Controls.Add(myDateTimePicker2)
        myGroupBox1.Controls.Add(myComboBox3)
        myGroupBox1.Controls.Add(myComboBox4)
        myGroupBox1.Controls.Add(myCheckBox1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myLabel3)
        myGroupBox1.Controls.Add(myLabel4)
        myGroupBox1.Controls.Add(myLabel5)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox1.Controls.Add(myComboBox2)
        myPanel1.Controls.Add(myLabel1)
        myPanel1.Controls.Add(myProgressBar1)

        ' The grid is created here and docked to fill myPanel2, so it resizes with the panel,
        ' which is anchored on all sides.
        myDataGridView1 = New myDataGridView()
        myDataGridView1.Dock = DockStyle.Fill
        myPanel2.Controls.Add(myDataGridView1)

        ' Hiding the date pickers and the extra combo boxes leaves the textboxes showing in each
        ' stacked slot.
        myDateTimePicker1.Visible = False
        myDateTimePicker2.Visible = False
        myComboBox3.Visible = False
        myComboBox4.Visible = False
        ' The second button starts disabled, so myButton1 is the only action available when the
        ' layout first appears.
        myButton2.Enabled = False
        ' DataSource fills the list from the array, and DisplayMember names the item property
        ' whose value is shown for each entry.
        myComboBox1.DataSource = Arrs.ArrAdLbox1ToLoad()
        myComboBox1.DisplayMember = ResourceStrings.ResourceString08
        myComboBox2.DataSource = Arrs.ArrAdLbox2ToLoad()
        myComboBox2.DisplayMember = ResourceStrings.ResourceString08

        myProgressBar1.Dock = DockStyle.Bottom
        myDataGridView1.MultiSelect = True
        myDataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        ' Tab order runs through the find pair, then the replace pair, then the checkbox and the
        ' two buttons, following the on-screen reading order.
        myComboBox1.TabIndex = 1
        myTextbox1.TabIndex = 2
        myComboBox2.TabIndex = 3
        myTextbox2.TabIndex = 4
        myCheckBox1.TabIndex = 5
        myButton1.TabIndex = 6
        myButton2.TabIndex = 7

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myPanel1)
        Me.Controls.Add(myPanel2)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        ' PerformLayout applies the anchor and dock settings to the controls added above.
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out a single search row with a Run button above a list view. It is a reduced form of
    ''' the replace layout, with one attribute picker and no second row.
    ''' </summary>
    Public Sub FillCrissCross()
        Me.ClientSize = New Size(520, 700)

        ' If neither flag is set, no branch runs and the caption keeps whatever text the form
        ' already had.
        If FormType.TypeIsThreadedAndCrissCross Then
            Me.Text = InterfaceStrings2.strFrInterfaceListonAttributein(InheritedItem.Text)
        ElseIf FormType.TypeIsThreadedAndScanCrissCross Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceListonAttribute
        End If
        Me.MinimumSize = New Size(520, 700)

        ' These controls use AnchorStyles.Left directly instead of the AnchorLayouts values used
        ' in FillReplace, so they stay fixed when the form is resized.
        myLabel2.ControlBuilder.SetControl(New Point(20, 32), New Size(49, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindeach)
        myLabel3.ControlBuilder.SetControl(New Point(250, 32), New Size(56, 13), AnchorStyles.Left, InterfaceStrings2.strFrInterfacecontaining)

        myButton1.ControlBuilder.SetControl(New Point(320, 70), New Size(156, 22), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceRun)
        myTextbox1.Builder.SetControl(New Point(320, 30), New Size(156, 20), AnchorStyles.Left)

        myComboBox1.ControlBuilder.SetControl(New Point(84, 30), New Size(156, 21), AnchorStyles.Left)
        ' Vertical stack: the group box spans 26 to 149, myPanel1 spans 151 to 194, and myPanel2
        ' spans 194 to 678.
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(520, 123), AnchorLayouts.AnchorTopLeftRight)

        ' myLabel1 receives no text argument here, unlike in FillReplace.
        myLabel1.ControlBuilder.SetControl(New Point(12, 8), New Size(52, 13), AnchorStyles.Left)

        myPanel1.FScs.SetControl(New Point(0, 151), New Size(520, 43), AnchorLayouts.AnchorTopLeftRight)
        myPanel2.FScs.SetControl(New Point(0, 194), New Size(520, 484), AnchorLayouts.AnchorAllSides)

        myGroupBox1.Controls.Add(myButton1)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myLabel3)
        myGroupBox1.Controls.Add(myComboBox1)
        myPanel1.Controls.Add(myLabel1)
        myPanel1.Controls.Add(myProgressBar1)
        ' The lower panel hosts myListView1 rather than a grid, and this method gives the list
        ' view no size, so its placement depends on settings made elsewhere.
        myPanel2.Controls.Add(myListView1)

        myProgressBar1.Dock = DockStyle.Bottom
        myComboBox1.DataSource = Arrs.ArrAdLbox1ToLoad()
        myComboBox1.DisplayMember = ResourceStrings.ResourceString08
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        myComboBox1.TabIndex = 1
        myTextbox1.TabIndex = 2
        myButton1.TabIndex = 3

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myPanel1)
        Me.Controls.Add(myPanel2)

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out a logon-age filter: an attribute group and a source group on the left, a date
    ''' filter group on the right, and a list view below.
    ''' </summary>
    Public Sub FillObsolete()
        myRadioButton3 = New myRadioButton()
        myRadioButton4 = New myRadioButton()
        myRadioButton5 = New myRadioButton()
        myRadioButton6 = New myRadioButton()

        Me.ClientSize = New Size(788, 700)

        ' myString carries the object kind into the checkbox caption. If no FormType branch below
        ' matches, it stays empty and myLabel2 is never positioned or given text.
        Dim myString As String = String.Empty

        ' The outer branch picks one of four modes (active, scan active, obsolete, scan obsolete),
        ' and the inner branch picks users or computers. Only the non-scan modes put
        ' InheritedItem.Text into the caption.
        If FormType.IsActive Then
            If FormType.TypeIsThreadedAndActiveUser Then
                Me.Text = InterfaceStrings2.strFrInterfaceListactiveUsersin(InheritedItem.Text)
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindUsersthathaveloggedonsinceDP)
                myString = InterfaceStrings2.strFrInterfaceUsers
            ElseIf FormType.TypeIsThreadedAndActiveComputer Then
                Me.Text = InterfaceStrings2.strFrInterfaceListactiveComputersin(InheritedItem.Text)
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindComputersthathaveloggedonsinceDP)

                myString = InterfaceStrings2.strFrInterfaceComputers
            End If
        ElseIf FormType.IsScanActive Then
            If FormType.TypeIsThreadedAndScanActiveUser Then
                Me.Text = InterfaceStrings2.strFrInterfaceSpaceListactiveUsers
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindUsersthathaveloggedonsinceDP)

                myString = InterfaceStrings2.strFrInterfaceUsers
            ElseIf FormType.TypeIsThreadedAndScanActiveComputer Then
                Me.Text = InterfaceStrings2.strFrInterfaceSpaceListactiveComputers
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindComputersthathaveloggedonsinceDP)

                myString = InterfaceStrings2.strFrInterfaceComputers
            End If
        ElseIf FormType.IsObsolete Then
            If FormType.TypeIsThreadedAndObsoleteUser Then
                Me.Text = InterfaceStrings2.strFrInterfaceListobsoleteUsersin(InheritedItem.Text)
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindUsersthathaventloggedonsinceDP)

                myString = InterfaceStrings2.strFrInterfaceUsers
            ElseIf FormType.TypeIsThreadedAndObsoleteComputer Then
                Me.Text = InterfaceStrings2.strFrInterfaceListobsoleteComputersin(InheritedItem.Text)
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindComputersthathaventloggedonsinceDP)

                myString = InterfaceStrings2.strFrInterfaceComputers
            End If
        ElseIf FormType.IsScanObsolete Then
            If FormType.TypeIsThreadedAndScanObsoleteUser Then
                Me.Text = InterfaceStrings2.strFrInterfaceSpaceListobsoleteUsers
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindUsersthathaventloggedonsinceDP)

                myString = InterfaceStrings2.strFrInterfaceUsers
            ElseIf FormType.TypeIsThreadedAndScanObsoleteComputer Then
                Me.Text = InterfaceStrings2.strFrInterfaceSpaceListobsoleteComputers
                myLabel2.ControlBuilder.SetControl(New Point(14, 33), New Size(49, 13), AnchorStyles.Left,
                    InterfaceStrings2.strFrInterfaceFindComputersthathaventloggedonsinceDP)

                myString = InterfaceStrings2.strFrInterfaceComputers
            End If

        End If

        ' Width and height here equal ClientSize, and MinimumSize is measured on the outer size,
        ' so the form can shrink only by its border amount.
        Me.MinimumSize = New Size(788, 700)

        ' Three boxes fill the width side by side, at x 2 to 156, 158 to 326 and 328 to 786,
        ' inside the 788-pixel client area.
        myGroupBox2.FScs.SetControl(New Point(2, 31), New Size(154, 123), AnchorLayouts.AnchorTopLeft,
            InterfaceStrings2.strFrInterfaceAttribute, FontStyle.Bold)

        ' Radio buttons are mutually exclusive only within their parent container, so the three in
        ' myGroupBox2 form a separate choice from the three in myGroupBox3.
        myRadioButton1.Builder.SetControl(New Point(14, 25), New Size(38, 17), AnchorStyles.Left, LocalizedStrings.strFrLastLogon)
        myRadioButton2.Builder.SetControl(New Point(14, 45), New Size(38, 17), AnchorStyles.Left, LocalizedStrings.strFrLastLogonTimeStamp)
        myRadioButton3.Builder.SetControl(New Point(14, 65), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceBothLogons)
        myLinkLabel1.FScs.SetControl(New Point(35, 96), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceWhatswhat)

        myGroupBox3.FScs.SetControl(New Point(158, 31), New Size(168, 123), AnchorLayouts.AnchorTopLeft,
            InterfaceStrings2.strFrInterfaceFrom, FontStyle.Bold)
        myRadioButton4.Builder.SetControl(New Point(14, 25), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceAllDcs)
        myRadioButton5.Builder.SetControl(New Point(14, 45), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceThefollowingServers)
        myRadioButton6.Builder.SetControl(New Point(14, 65), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceAllexceptthefollowing)

        myGroupBox1.FScs.SetControl(New Point(328, 31), New Size(458, 123), AnchorLayouts.AnchorTopLeftRight,
            InterfaceStrings2.strFrInterfaceFilter, FontStyle.Bold)

        myDateTimePicker1.FScs.SetControl(New Point(250, 30), New Size(190, 21), AnchorStyles.Left)
        myButton1.ControlBuilder.SetControl(New Point(250, 75), New Size(190, 22), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceRun)

        ' The checkbox caption is built from myString, so it names users or computers to match the
        ' mode chosen above.
        myCheckBox1.ControlBuilder.SetControl(New Point(18, 71), New Size(38, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceexcludedisabled(myString))
        myCheckBox2.ControlBuilder.SetControl(New Point(18, 91), New Size(70, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfacerefreshonrerun)

        myLabel1.ControlBuilder.SetControl(New Point(12, 15), New Size(52, 13), AnchorStyles.Left)

        ' myPanel1 spans 155 to 205 and myPanel2 spans 205 to 678, directly below the three group
        ' boxes that end at 154.
        myPanel1.FScs.SetControl(New Point(0, 155), New Size(788, 50), AnchorLayouts.AnchorTopLeftRight)
        myPanel2.FScs.SetControl(New Point(0, 205), New Size(788, 473), AnchorLayouts.AnchorAllSides)

        myPanel1.Controls.Add(myLabel1)
        myPanel1.Controls.Add(myProgressBar1)

        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myDateTimePicker1)
        myGroupBox1.Controls.Add(myButton1)
        myGroupBox1.Controls.Add(myCheckBox1)
        myGroupBox1.Controls.Add(myCheckBox2)

        myPanel2.Controls.Add(myListView1)
        myGroupBox2.Controls.Add(myRadioButton1)
        myGroupBox2.Controls.Add(myRadioButton2)
        myGroupBox2.Controls.Add(myRadioButton3)
        myGroupBox2.Controls.Add(myLinkLabel1)
        myGroupBox3.Controls.Add(myRadioButton4)
        myGroupBox3.Controls.Add(myRadioButton5)
        myGroupBox3.Controls.Add(myRadioButton6)

        ' Checking the first button in each group sets the default selections; without this, each
        ' group would start with nothing selected.
        myRadioButton1.Checked = True
        myRadioButton4.Checked = True

        ' These names come from LabelStrings and are the values that name-based control lookups
        ' match against.
        myCheckBox1.Name = LabelStrings.LabelText011
        myCheckBox2.Name = LabelStrings.LabelText012
        myRadioButton1.Name = LabelStrings.LabelText004
        myRadioButton2.Name = LabelStrings.LabelText005
        myRadioButton3.Name = LabelStrings.LabelText006
        myRadioButton4.Name = LabelStrings.LabelText007
        myRadioButton5.Name = LabelStrings.LabelText008
        myRadioButton6.Name = LabelStrings.LabelText009

        myProgressBar1.Dock = DockStyle.Bottom
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        ' Only the date picker, the first checkbox and the Run button get explicit tab positions;
        ' the radio buttons and myCheckBox2 keep their defaults.
        myDateTimePicker1.TabIndex = 1
        myCheckBox1.TabIndex = 2
        myButton1.TabIndex = 3

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myGroupBox3)
        Me.Controls.Add(myPanel1)
        Me.Controls.Add(myPanel2)

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out a small pick-from-list dialog with a remarks box, a list view and OK and Cancel
    ''' buttons, without the progress panels the other layouts use.
    ''' </summary>
    Public Sub FillObsoleteSelect()
        Me.ClientSize = New Size(500, 460)
        Me.MinimumSize = New Size(500, 460)
        Me.Text = InterfaceStrings2.strFrInterfaceSpacePickoneormoreDomainControllers

        ' The remarks group box is anchored left and right, so it widens with the dialog while
        ' keeping its 60-pixel height.
        myGroupBox1.FScs.SetControl(New Point(0, 30), New Size(500, 60), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceRemarks, FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New Point(12, 26), New Size(480, 13), AnchorStyles.Left)

        ' The list group box and the list view inside it are anchored on all sides, so the list
        ' grows with the dialog in both directions.
        myGroupBox2.FScs.SetControl(New Point(0, 95), New Size(500, 290), AnchorLayouts.AnchorAllSides, FontStyle.Bold)
        myListView1.ControlBuilder.SetControl(New Point(2, 20), New Size(496, 266), AnchorLayouts.AnchorAllSides)

        ' Bottom-right anchoring keeps OK (330 to 405) and Cancel (410 to 485) fixed relative to
        ' the lower right corner when the dialog resizes.
        myButton1.ControlBuilder.SetControl(New Point(330, 400), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(410, 400), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        ' With HideSelection off, the selected rows stay highlighted after focus moves to a
        ' button.
        myListView1.HideSelection = False

        myGroupBox1.Controls.Add(myLabel1)
        myGroupBox2.Controls.Add(myListView1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myStatusStrip1)

        Me.PerformLayout()
    End Sub
End Class
End Namespace

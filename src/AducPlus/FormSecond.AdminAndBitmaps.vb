' Sets up one shared set of pre-declared controls on a FormSecond instance for one of several
' dialog modes: a local administrator name or password, attribute editing, saving a view as a
' bitmap, SID history import, an access token report, yes/no prompts and the terms of use. Each
' Fill method sizes the form and takes its title from localized strings. It places controls
' through their builder objects' SetControl calls (location, size, anchoring and an optional
' caption and font style), nests child controls in group boxes, adds the top-level controls to the
' form and ends with PerformLayout. The methods reuse the same control fields, so a second Fill
' call on the same instance would move controls that the first call already placed. Some methods
' read state that must be set before they run: FormType, InheritedarrLitems or InheritedItem.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

    ''' <summary>
    ''' Builds the administrator name or password dialog, with a checkbox group, a fill-in textbox
    ''' group, a grid, a progress bar and Run/Cancel buttons. The grid is created here from FormType
    ''' before anything else, so the layout and Controls.Add calls below all refer to this new
    ''' instance.
    ''' </summary>
    Public Sub FillAdmin()
        myDataGridView1 = New myDataGridView(Me.FormType)
        Me.ClientSize = New Size(400, 400)
        ' Stays empty when neither threaded flag in FormType is set, so the checkbox gets an empty
        ' caption and the form title is left as it was.
        Dim strTargetCellButtonText As String = String.Empty
        If FormType.TypeIsThreadedAndNameSet Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceSetLocalAdministratorName
            strTargetCellButtonText = InterfaceStrings2.strFrInterfaceGeneratearandomName
        ElseIf FormType.TypeIsThreadedAndPasswordSet Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceSetLocalAdministratorPassword
            strTargetCellButtonText = InterfaceStrings2.strFrInterfaceGeneratearandomPassword
        End If

        'group1
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(400, 58), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceRandomperComputer, FontStyle.Bold)
        'myCheckbox1
        myCheckBox1.ControlBuilder.SetControl(New Point(14, 23), New Size(315, 20), AnchorLayouts.AnchorLeftRight, strTargetCellButtonText)
        'group2
        myGroupBox2.FScs.SetControl(New Point(0, 90), New Size(400, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceFillin, FontStyle.Bold)
        'mytextbox1
        myTextbox1.Builder.SetControl(New Point(8, 19), New Size(384, 20), AnchorLayouts.AnchorLeftRight)
        'myDatagrid
        myDataGridView1.ControlBuilder.SetControl(New Point(0, 156), New Size(400, 159), AnchorLayouts.AnchorAllSides)
        'progressbar
        myProgressBar1.Builder.SetControl(New Point(0, 316), New Size(400, 10), AnchorLayouts.AnchorBottomLeftRight)
        'mybutton1
        myButton1.ControlBuilder.SetControl(New Point(210, 340), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)
        'mybutton2
        myButton2.ControlBuilder.SetControl(New Point(290, 340), New Size(80, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        'Adding Group1 Controls
        myGroupBox1.Controls.Add(myCheckBox1)
        'Adding Group2 Controls
        myGroupBox2.Controls.Add(myTextbox1)
        ' The status label goes into the status strip before the strip is added to the form.
        myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})
        myCheckBox2.Checked = True
        ' Taking the grid out of tab navigation leaves the order checkbox, then textbox, then Run,
        ' as set by the TabIndex values 1, 2 and 3.
        myDataGridView1.TabStop = False
        myCheckBox1.TabIndex = 1
        myTextbox1.TabIndex = 2
        myButton1.TabIndex = 3
        'Adding Form Controls    
        Me.Controls.Add(myStatusStrip1)
        ' Controls are placed in 400x400 client coordinates first. The outer size is set to
        ' 614x560 only after they are added, so anchoring reacts to the change: the all-sides grid
        ' stretches, and the bottom-anchored progress bar and buttons move down and right.
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myDataGridView1)
        Me.Controls.Add(myProgressBar1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        ' Enlarging after the controls are added is what triggers the anchor adjustment. Setting
        ' these values before the Controls.Add calls would leave the controls at their 400x400
        ' positions.
        Me.Width = 614
        Me.Height = 560
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the set-attribute dialog: an attribute picker in the first group and a value editor
    ''' in the second, with Change/Cancel buttons. MinimumSize equals the starting client size, so
    ''' the form can only grow.
    ''' </summary>
    Public Sub FillSetAttribute()
        Me.ClientSize = New Size(400, 250)
        Me.MinimumSize = New Size(400, 250)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceSetAttribute

        ' group1
        myGroupBox1.FScs.SetControl(New Point(0, 22), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAttribute, FontStyle.Bold)
        'myCombobox1
        myComboBox1.ControlBuilder.SetControl(New Point(12, 27), New Size(377, 20), AnchorLayouts.AnchorTopLeftRight)
        'mycombobox2
        myComboBox2.ControlBuilder.SetControl(New Point(12, 27), New Size(377, 20), AnchorLayouts.AnchorTopLeftRight)

        'mydatetimepicker
        myDateTimePicker1.FScs.SetControl(New Point(12, 27), New Size(377, 20), AnchorLayouts.AnchorTopLeftRight)

        ' group2
        myGroupBox2.FScs.SetControl(New Point(0, 102), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceNewvalue, FontStyle.Bold)
        'myTextbox2
        myTextbox2.Builder.SetControl(New Point(12, 27), New Size(377, 20), AnchorLayouts.AnchorTopLeftRight)
        'mybutton3
        myButton3.ControlBuilder.SetControl(New Point(210, 200), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceChange)
        'mybutton4
        myButton4.ControlBuilder.SetControl(New Point(290, 200), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        ' The restriction check runs only when exactly one item is selected. If that item's
        ' AdsPath is reported restricted, Change is disabled. With zero or several items the
        ' button stays enabled. DirectCast throws InvalidCastException if the item is not a
        ' myListViewItem.
        If InheritedarrLitems.Count = 1 Then
            Dim objRestricted As New AppIsRestricted(DirectCast(InheritedarrLitems(0), myListViewItem).AdsPath)
            If objRestricted.GetIsRestricted() Then
                myButton3.Enabled = False
            End If
        End If

        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox2.Controls.Add(myComboBox2)
        myGroupBox2.Controls.Add(myDateTimePicker1)
        myGroupBox2.Controls.Add(myTextbox2)

        ' DisplayMember names the property of each data-source item that the combo box shows; the
        ' property name comes from a resource string.
        myComboBox1.DataSource = Arrs.ArrAdLboxWrite()
        myComboBox1.DisplayMember = ResourceStrings.ResourceString08
        ' The second combo box is bound to the boolean choice list, but it stays hidden below.
        myComboBox2.DataSource = Arrs.ArrBoolean()
        myComboBox2.DisplayMember = ResourceStrings.ResourceString08
        myComboBox2.Visible = False
        myDateTimePicker1.Visible = False
        ' Both combo boxes get Name values from shared label strings, so code that searches by
        ' control name finds them under those texts.
        myComboBox1.Name = LabelStrings.LabelText027
        myComboBox2.Name = LabelStrings.LabelText028
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myButton3)
        Me.Controls.Add(myButton4)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the list-view-to-bitmap prompt: two radio buttons, "save as is" and "save expanded",
    ''' plus Save/Cancel. The layout is the same as the tree-view and drawbox variants below; only
    ''' the title differs.
    ''' </summary>
    Public Sub FillLviewToBitmap()
        Me.ClientSize = New Size(274, 156)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceListViewtoBitmap
        myRadioButton1.Builder.SetControl(New Point(16, 30), New Size(243, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSaveasis)
        myRadioButton2.Builder.SetControl(New Point(16, 52), New Size(243, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSaveExpanded)
        myButton1.ControlBuilder.SetControl(New Point(103, 100), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSave)
        myButton2.ControlBuilder.SetControl(New Point(184, 100), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
        ' Tab order puts the radio buttons ahead of Save (3) and Cancel (4).
        myRadioButton1.TabIndex = 1
        myRadioButton2.TabIndex = 1
        myButton1.TabIndex = 3
        myButton2.TabIndex = 4
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myRadioButton1)
        Me.Controls.Add(myRadioButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Same 274x156 layout as the list-view variant, titled for a tree view.
    ''' </summary>
    Public Sub FillTviewToBitmap()
        Me.ClientSize = New Size(274, 156)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceTreeViewtoBitmap
        myRadioButton1.Builder.SetControl(New Point(16, 30), New Size(243, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSaveasis)
        myRadioButton2.Builder.SetControl(New Point(16, 52), New Size(243, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSaveExpanded)
        myButton1.ControlBuilder.SetControl(New Point(103, 100), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSave)
        myButton2.ControlBuilder.SetControl(New Point(184, 100), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
        myRadioButton1.TabIndex = 1
        myRadioButton2.TabIndex = 1
        myButton1.TabIndex = 3
        myButton2.TabIndex = 4
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myRadioButton1)
        Me.Controls.Add(myRadioButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Same 274x156 layout again, titled for the drawbox.
    ''' </summary>
    Public Sub FillDrawboxToBitmap()
        Me.ClientSize = New Size(274, 156)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceDrawboxtoBitmap
        myRadioButton1.Builder.SetControl(New Point(16, 30), New Size(243, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSaveasis)
        myRadioButton2.Builder.SetControl(New Point(16, 52), New Size(243, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSaveExpanded)
        myButton1.ControlBuilder.SetControl(New Point(103, 100), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSave)
        myButton2.ControlBuilder.SetControl(New Point(184, 100), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
        myRadioButton1.TabIndex = 1
        myRadioButton2.TabIndex = 1
        myButton1.TabIndex = 3
        myButton2.TabIndex = 4
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myRadioButton1)
        Me.Controls.Add(myRadioButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the SID history import dialog. The title is formatted with InheritedItem.Text, so
    ''' InheritedItem must be set before this call.
    ''' </summary>
    Public Sub FillSidHistory()
        Me.ClientSize = New Size(400, 186)
        Me.MinimumSize = New Size(400, 186)
        Me.Text = InterfaceStrings2.strFrInterfaceImportaSIDfromatrustedDomain(InheritedItem.Text)

        'group1
        myGroupBox1.FScs.SetControl(New Point(0, 48), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSourceObject, FontStyle.Bold)
        ' The source textbox and its Find button share one row inside the group. The textbox is
        ' 284 wide from x=12, which ends at 296 and leaves room for the button at 307.
        myTextbox1.Builder.SetControl(New Point(12, 27), New Size(284, 20), AnchorLayouts.AnchorTopLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(307, 26), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)
        ' OK, Cancel and Apply sit 80 px apart along the bottom (x = 147, 227, 307), anchored
        ' bottom-right so they follow the corner when the form grows.
        myButton2.ControlBuilder.SetControl(New Point(147, 136), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton3.ControlBuilder.SetControl(New Point(227, 136), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myButton4.ControlBuilder.SetControl(New Point(307, 136), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myButton1)
        ' Tab order runs textbox, Find, OK, Cancel, Apply, as 1 to 5.
        myTextbox1.TabIndex = 1
        myButton1.TabIndex = 2
        myButton2.TabIndex = 3
        myButton3.TabIndex = 4
        myButton4.TabIndex = 5
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)
        Me.Controls.Add(myButton4)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the primary access token report. myListView3 and myGroupBox5 are created anew on each
    ''' call, with myListView3 given this form and a label string. The title uses
    ''' InheritedItem.Text.
    ''' </summary>
    Public Sub FillAccessToken()
        myListView3 = New myListView(Me, LabelStrings.LabelText068)
        myGroupBox5 = New myGroupBox
        Me.ClientSize = New Size(813, 662)
        Me.Text = InterfaceStrings2.strFrInterfaceGenerateaPrimaryAccessTokenReport(InheritedItem.Text)
        Dim strWhenLoggingOn As String = InterfaceStrings2.strFrInterfaceWhenloggingontoTD

        ' Group one holds the computer-name label, textbox and Find button. Group five holds the
        ' domain combo box.
        myGroupBox1.FScs.SetControl(New Point(0, 30), New Size(813, 80), AnchorLayouts.AnchorTopLeftRight, strWhenLoggingOn, FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New Point(13, 23), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEnterCompNameDP)

        myTextbox1.Builder.SetControl(New Point(16, 39), New Size(713, 20), AnchorLayouts.AnchorLeftRight)
        myButton3.ControlBuilder.SetControl(New Point(734, 38), New Size(65, 22), AnchorLayouts.AnchorRightOnly, InterfaceStrings2.strFrInterfaceFind)

        Dim strWhenLoggingOnDomain As String = InterfaceStrings2.strFrInterfaceTDorwhenloggingontoacomputerinDomain
        myGroupBox5.FScs.SetControl(New Point(0, 117), New Size(813, 80), AnchorLayouts.AnchorTopLeftRight, strWhenLoggingOnDomain, FontStyle.Bold)
        myComboBox1.ControlBuilder.SetControl(New Point(13, 30), New Size(243, 21), AnchorLayouts.AnchorTopLeft)

        myGroupBox2.FScs.SetControl(New Point(0, 204), New Size(813, 160), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceComputerLocalSIDsinToken, FontStyle.Bold)
        myListView1.ControlBuilder.SetControl(New Point(0, 16), New Size(813, 140), AnchorLayouts.AnchorAllSides)

        ' The progress bar sits at y=566. In both layouts below the last group ends at y=568, just
        ' over the bar's top.
        myProgressBar1.Builder.SetControl(New Point(0, 566), New Size(813, 10), AnchorLayouts.AnchorBottomLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(590, 590), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)
        myButton2.ControlBuilder.SetControl(New Point(670, 590), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        ' For a user, five groups stack from y=30 to y=568. Group four is only 30 high there
        ' (538+30=568), and its list view is 10 high.
        If InheritedItem.IsUser Then
            myGroupBox3.FScs.SetControl(New Point(0, 371), New Size(813, 160), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSIDHistorySIDsinToken, FontStyle.Bold)
            myListView2.ControlBuilder.SetControl(New Point(0, 16), New Size(813, 140), AnchorLayouts.AnchorAllSides)

            myGroupBox4.FScs.SetControl(New Point(0, 538), New Size(813, 30), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceDomainSIDsinToken, FontStyle.Bold)
            myListView3.ControlBuilder.SetControl(New Point(0, 16), New Size(813, 10), AnchorLayouts.AnchorAllSides)
        Else
            ' For a non-user, groups one, five and two are hidden. Group three moves up to y=30,
            ' and group four starts at 197 with a height of 371, filling down to 197+371=568. Its
            ' list view is 351 high, which is the group height less the 16 px top offset and 4 px.
            myGroupBox1.Visible = False
            myGroupBox5.Visible = False
            myGroupBox2.Visible = False
            myGroupBox3.FScs.SetControl(New Point(0, 30), New Size(813, 160), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSIDHistorySIDsinToken, FontStyle.Bold)
            myListView2.ControlBuilder.SetControl(New Point(0, 16), New Size(813, 140), AnchorLayouts.AnchorAllSides)

            myGroupBox4.FScs.SetControl(New Point(0, 197), New Size(813, 371), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceDomainSIDsinToken, FontStyle.Bold)
            myListView3.ControlBuilder.SetControl(New Point(0, 16), New Size(813, 351), AnchorLayouts.AnchorAllSides)
        End If

        myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})
        ' The domain combo box is bound to AppHelper.ArrDomainsPlus. Its DisplayMember comes from
        ' ResourceString09.
        myComboBox1.DataSource = Helpers.AppHelper.ArrDomainsPlus
        myComboBox1.DisplayMember = ResourceStrings.ResourceString09
        myGroupBox1.Controls.Add(myLabel1)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myButton3)
        myGroupBox2.Controls.Add(myListView1)
        myGroupBox3.Controls.Add(myListView2)
        myGroupBox4.Controls.Add(myListView3)
        myGroupBox5.Controls.Add(myComboBox1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myGroupBox3)
        Me.Controls.Add(myGroupBox4)
        Me.Controls.Add(myGroupBox5)
        Me.Controls.Add(myProgressBar1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myStatusStrip1)
        ' Only a user gets the larger 900x940 outer size. Group four and the list views are
        ' anchored on all sides, so they stretch to use the extra height. The top-anchored groups
        ' widen only. A non-user keeps the 813x662 client size.
        If InheritedItem.IsUser Then
            Me.Width = 900
            Me.Height = 940
        End If
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds a yes/no prompt without a title-bar control box. Clicking a button sets the form's
    ''' DialogResult to that button's value (Yes or No), which ends a modal ShowDialog.
    ''' </summary>
    Public Sub FillAskTextTutorial()
        Me.ControlBox = False
        Me.ClientSize = New Size(275, 125)
        Me.MinimumSize = New Size(275, 125)

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)
        myButton1.ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        myButton2.ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNo)
        ' With AutoSize off, the label keeps the 260x50 box set above instead of resizing to fit
        ' its text.
        myLabel1.AutoSize = False
        myButton1.DialogResult = DialogResult.Yes
        myButton2.DialogResult = DialogResult.No
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Same yes/no layout as FillAskTextTutorial: 275x125 client, fixed label box, and Yes/No
    ''' buttons with their DialogResult values.
    ''' </summary>
    Public Sub FillAskNodeToNode()
        Me.ControlBox = False
        Me.ClientSize = New Size(275, 125)
        Me.MinimumSize = New Size(275, 125)

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)
        myButton1.ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        myButton2.ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNo)
        myLabel1.AutoSize = False
        myButton1.DialogResult = DialogResult.Yes
        myButton2.DialogResult = DialogResult.No
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

    Public Sub FillAskTerms()
        Dim pictureBoxLogo As myPictureBox
        Me.ClientSize = New Size(464, 522)
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceTermsofUse
        pictureBoxLogo = New myPictureBox
        pictureBoxLogo.Builder.SetControl(New Point(4, 4), New Size(456, 81), AnchorLayouts.AnchorTopLeftRight)
        myTextbox1.Builder.SetControl(New Point(4, 130), New Size(456, 220), AnchorLayouts.AnchorTopLeftRight)
        myCheckBox1.ControlBuilder.SetControl(New Point(36, 365), New Size(100, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceIhavereadtheTerms)
        myLabel1.ControlBuilder.SetControl(New Point(4, 405), New Size(260, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEnterEmailAddress)
        myTextbox2.Builder.SetControl(New Point(4, 425), New Size(456, 20), AnchorLayouts.AnchorTopLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(240, 470), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceIagree)
        myButton2.ControlBuilder.SetControl(New Point(320, 470), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myButton1.DialogResult = DialogResult.OK
        myButton2.DialogResult = DialogResult.Cancel
        Me.ControlBox = False
        myButton1.Enabled = False
        pictureBoxLogo.BorderStyle = BorderStyle.Fixed3D
        pictureBoxLogo.Image = My.Resources.Resource1.aduc_logo
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        Me.Controls.Add(pictureBoxLogo)
        Me.Controls.Add(myTextbox1)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myTextbox2)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        ' The email label and textbox are added to the form but start hidden.
        myLabel1.Visible = False
        myTextbox2.Visible = False
        myTextbox1.Text = My.Resources.Resource1.xTerms
        ' A read-only TextBox normally paints with the control background colour. Setting Window
        ' keeps the terms looking like a normal text page.
        myTextbox1.BackColor = SystemColors.Window
        myTextbox1.Multiline = True
        myTextbox1.ReadOnly = True
        myTextbox1.ScrollBars = ScrollBars.Vertical
        ' Selection start 0 with length 0 puts the caret at the top with no text highlighted when
        ' the terms are shown.
        myTextbox1.SelectionStart = 0
        myTextbox1.SelectionLength = 0
        Me.PerformLayout()
    End Sub

End Class
End Namespace

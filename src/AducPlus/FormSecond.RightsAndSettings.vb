' Each of the three routines lays out one mode of the shared form. It sets the window size, places
' each control through its builder object with a caption from the localization string classes,
' nests controls into group boxes, tab pages or split panels, adds the top-level controls to the
' form, and ends with PerformLayout. The controls are fields of the partial class. Only
' FillEditRight creates some of them itself (two tab pages and four grids). The other routines
' rely on instances that already exist.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

#Region "Fill Interface"

#Region "Controls"

#End Region

#Region "Fill Edit"

    ''' <summary>
    ''' Each call creates new tab pages 3 and 4 and four new grids, each receiving the current
    ''' FormType. Those fields then refer to the new instances from this point on.
    ''' </summary>
    Public Sub FillEditRight()
        myTabPage3 = New myTabPage()
        myTabPage4 = New myTabPage()
        myDataGridView1 = New myDataGridView(FormType)
        myDataGridView2 = New myDataGridView(FormType)
        myDataGridView3 = New myDataGridView(FormType)
        myDataGridView4 = New myDataGridView(FormType)
        ' The client size is fixed and the border is FixedSingle because every control below uses
        ' absolute coordinates and none is anchored. The window therefore cannot be resized.
        Me.ClientSize = New System.Drawing.Size(420, 630)
        FormBorderStyle = FormBorderStyle.FixedSingle
        myTabControl1.Builder.SetControl(New Point(3, 33), New Size(414, 550))
        ' Group box coordinates are relative to the first tab page. The boxes stack vertically at
        ' y 4–92, 94–140, 142–468 and 470–518.
        myGroupBox1.FScs.SetControl(New Point(4, 4), New Size(398, 88), InterfaceStrings2.strFrInterfaceApplyTo, FontStyle.Bold)
        myLabel2.ControlBuilder.SetControl(New Point(4, 23), New Size(40, 16), InterfaceStrings2.strFrInterfaceNameDP)
        myTextbox1.Builder.SetControl(New Point(50, 22), New Size(250, 20))
        myButton6.ControlBuilder.SetControl(New Point(310, 22), New Size(77, 21), InterfaceStrings2.strFrInterfaceChange)
        myLabel3.ControlBuilder.SetControl(New Point(4, 53), New Size(60, 16), InterfaceStrings2.strFrInterfaceApplyOntoDP)
        myComboBox1.ControlBuilder.SetControl(New Point(73, 52), New Size(313, 20))
        myGroupBox4.FScs.SetControl(New Point(4, 94), New Size(398, 46), InterfaceStrings2.strFrInterfaceShow, FontStyle.Bold)
        myCheckBox2.ControlBuilder.SetControl(New Point(10, 20), New Size(6, 6), InterfaceStrings2.strFrInterfaceShowallGenericRights)
        myGroupBox2.FScs.SetControl(New Point(4, 142), New Size(398, 326), InterfaceStrings2.strFrInterfaceRights, FontStyle.Bold)
        ' All four grids occupy the same rectangle inside the rights group box. Only the first
        ' starts visible, so switching views means toggling Visible rather than moving grids.
        myDataGridView1.ControlBuilder.SetControl(New Point(10, 17), New Size(377, 240))
        myDataGridView2.ControlBuilder.SetControl(New Point(10, 17), New Size(377, 240))
        myDataGridView3.ControlBuilder.SetControl(New Point(10, 17), New Size(377, 240))
        myDataGridView4.ControlBuilder.SetControl(New Point(10, 17), New Size(377, 240))
        myLabel1.ControlBuilder.SetControl(New Point(10, 264), New Size(284, 57))
        myButton4.ControlBuilder.SetControl(New Point(300, 266), New Size(74, 23), InterfaceStrings2.strFrInterfaceClearAll)
        myButton5.ControlBuilder.SetControl(New Point(300, 294), New Size(74, 23), InterfaceStrings2.strFrInterfaceReload)
        myGroupBox3.FScs.SetControl(New Point(4, 470), New Size(398, 48), InterfaceStrings2.strFrInterfaceInheritance, FontStyle.Bold)
        myCheckBox1.ControlBuilder.SetControl(New Point(10, 23), New Size(6, 6))
        myLabel4.ControlBuilder.SetControl(New Point(30, 16), New Size(360, 28), InterfaceStrings2.strFrInterfaceApplythesepermissions)
        myButton1.ControlBuilder.SetControl(New Point(250, 595), New Size(74, 23), InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(330, 595), New Size(74, 23), InterfaceStrings2.strFrInterfaceCancel)
        ' A separate BindingContext gives this combo box its own currency manager. Its selection
        ' therefore does not follow other controls bound to the same list.
        myComboBox1.BindingContext = New BindingContext()
        myComboBox1.DataSource = Helpers.MustHaveHelper.ArrListboxClasses
        ' DisplayMember must name a property of the items in ArrListboxClasses. ResourceString02
        ' supplies that property name.
        myComboBox1.DisplayMember = ResourceStrings.ResourceString02
        myButton4.Name = LabelStrings.LabelText038
        myButton5.Name = LabelStrings.LabelText039
        myButton6.Name = LabelStrings.LabelText001
        myDataGridView1.Name = LabelStrings.LabelText050
        myDataGridView2.Name = LabelStrings.LabelText051
        myDataGridView3.Name = LabelStrings.LabelText052
        myDataGridView4.Name = LabelStrings.LabelText053
        myTabPage1.Text = InterfaceStrings2.strFrInterfaceGeneric
        myTabPage2.Text = InterfaceStrings2.strFrInterfaceClass
        myTabPage3.Text = InterfaceStrings2.strFrInterfaceExtended
        myTabPage4.Text = InterfaceStrings2.strFrInterfaceProperties
        ' The gray, read-only text box shows a value that only code can change.
        myTextbox1.BackColor = Color.LightGray
        myTextbox1.ReadOnly = True
        myDataGridView1.Visible = True
        myDataGridView2.Visible = False
        myDataGridView3.Visible = False
        myDataGridView4.Visible = False
        myLabel1.AutoSize = False
        myLabel4.AutoSize = False
        ' All four tab pages are added to the tab control, but only the first receives the group
        ' boxes below. The other three stay empty here.
        myTabControl1.Controls.Add(myTabPage1)
        myTabControl1.Controls.Add(myTabPage2)
        myTabControl1.Controls.Add(myTabPage3)
        myTabControl1.Controls.Add(myTabPage4)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myButton6)
        myGroupBox1.Controls.Add(myLabel3)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox2.Controls.Add(myDataGridView1)
        myGroupBox2.Controls.Add(myDataGridView2)
        myGroupBox2.Controls.Add(myDataGridView3)
        myGroupBox2.Controls.Add(myDataGridView4)
        myGroupBox2.Controls.Add(myLabel1)
        myGroupBox2.Controls.Add(myButton4)
        myGroupBox2.Controls.Add(myButton5)
        myGroupBox3.Controls.Add(myCheckBox1)
        myGroupBox3.Controls.Add(myLabel4)
        myGroupBox4.Controls.Add(myCheckBox2)
        myTabPage1.Controls.Add(myGroupBox1)
        myTabPage1.Controls.Add(myGroupBox2)
        myTabPage1.Controls.Add(myGroupBox3)
        myTabPage1.Controls.Add(myGroupBox4)
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        myButton2.TabIndex = 3
        ' The tab control starts at y 33, leaving room above it for the menu strip. Its bottom
        ' edge is at y 583, so the OK and Cancel buttons at y 595 sit beneath it.
        Me.Controls.Add(myTabControl1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

#End Region

#Region "Fill CopyObjectWindow"

    ''' <summary>
    ''' The window title and the instruction text depend on which of the two FormType copy flags is
    ''' set. If neither is set, str stays empty and the title keeps its earlier value.
    ''' </summary>
    Public Sub FillCopySecurity()
        Me.ClientSize = New System.Drawing.Size(600, 500)
        Me.MinimumSize = New Size(600, 500)
        Dim str As String = String.Empty
        If FormType.TypeIsSecurityAndCopyObjectToObject Then
            ' The title embeds the text of the item selected in the calling form's first list
            ' view, so it relies on that form having a selection.
            Me.Text = InterfaceStrings2.strFrInterfaceCopyalltheRights(AskingForm.myListView1.SelectedItem().Text)
            str = InterfaceStrings2.strFrInterfaceRights
        ElseIf FormType.TypeIsSecurityAndCopyRuleToObject Then
            Me.Text = InterfaceStrings2.strFrInterfaceCopyoneRight(AskingForm.myListView2.SelectedItem().Text)
            str = InterfaceStrings2.strFrInterfaceright
        End If
        myLabel2.ControlBuilder.SetControl(New Point(10, 36), New Size(400, 28), InterfaceStrings2.strFrInterfaceBrowsetotheObject(str))
        ' This label is anchored left, top and right, so it stretches across the top of the right
        ' panel as the split container widens.
        myLabel1.ControlBuilder.SetControl(New Point(0, 1), New Size(396, 24), AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)
        ' Anchored on all sides, the split container absorbs any resize. The 600x500 minimum size
        ' prevents shrinking below this initial layout.
        mySplitContainer1.Builder.SetControl(New Point(1, 70), New Size(599, 370), AnchorLayouts.AnchorAllSides)
        ' The OK, Apply and Cancel buttons are spaced 80 px apart at x 340, 420 and 500. Anchored
        ' bottom-right, they keep their distance from that corner when the form is resized.
        myButton1.ControlBuilder.SetControl(New Point(340, 460), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton3.ControlBuilder.SetControl(New Point(420, 460), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)
        myButton2.ControlBuilder.SetControl(New Point(500, 460), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myLabel1.AutoSize = False
        myLabel1.BorderStyle = BorderStyle.Fixed3D
        myLabel1.BackColor = Color.Gray
        myLabel1.ForeColor = Color.White
        myLabel1.TextAlign = ContentAlignment.MiddleLeft
        ' The right panel holds the header label and the list view, while the left panel holds the
        ' tree view.
        mySplitContainer1.Panel2.Controls.Add(myLabel1)
        mySplitContainer1.Panel1.Controls.Add(myTreeView1)
        mySplitContainer1.Panel2.Controls.Add(myListView1)
        ' A 2 px splitter keeps the divider between the tree and the list narrow.
        mySplitContainer1.SplitterWidth = 2
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myLabel2)
        Me.Controls.Add(mySplitContainer1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)
        Me.PerformLayout()
    End Sub

#End Region

#Region "Fill Settings"

    ''' <summary>
    ''' Unlike the edit layout, this window is resizable. The tab control and the buttons carry
    ''' anchors so they follow the form's edges.
    ''' </summary>
    Public Sub FillSettings()
        Me.ClientSize = New Size(465, 570)
        Me.MinimumSize = New Size(465, 580)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceSettings
        myTabControl1.Builder.SetControl(New Point(3, 33), New Size(459, 470), AnchorLayouts.AnchorAllSides)
        ' The settings controls are built first, then SetSettings receives the whole form. Both
        ' calls come before the bottom buttons are placed.
        InitializeSettingsControls()
        Helpers.ToolsGeneralHelper.SetSettings(Me)
        myButton3.ControlBuilder.SetControl(New Point(215, 525), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton4.ControlBuilder.SetControl(New Point(295, 525), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myButton5.ControlBuilder.SetControl(New Point(375, 525), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)
        ' The two registry check boxes stack 18 px apart at y 517 and 535. They are anchored
        ' bottom-left, so they stay beside the bottom edge.
        myCheckBox1.ControlBuilder.SetControl(New Point(15, 517), New Size(100, 16), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceSavesettingstoRegistry)
        myCheckBox26.ControlBuilder.SetControl(New Point(15, 535), New Size(100, 16), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceRemovesettingstoRegistry)
        ' Only the save check box is gated by IsEnableApp. The remove check box is always enabled.
        myCheckBox1.Enabled = Helpers.AppHelper.IsEnableApp
        Me.Controls.Add(myTabControl1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myCheckBox26)
        Me.Controls.Add(myButton3)
        Me.Controls.Add(myButton4)
        Me.Controls.Add(myButton5)
        ' The outer width is set after all controls are added. The anchored tab control therefore
        ' widens with the form, and the bottom-right buttons shift right by the same amount.
        Me.Width = 543
        Me.PerformLayout()
    End Sub

#End Region

#End Region

End Class
End Namespace

' Builds the layout of the shared second form for several dialog modes: a help viewer, add/edit
' editors for help and tutorial nodes, a video tutorial browser, two column choosers and an
' attribute search box. Each Fill method sets the client size and caption, then places controls
' through the builder SetControl calls (point, size, anchor and optional caption or font style).
' It then nests the controls into their containers, adds them to the form and calls PerformLayout.
' The controls are form fields shared by every method; only some methods create fresh instances
' first, so the rest rely on those fields already holding controls. Controls.Add only appends, so
' running two Fill methods on one instance puts both layouts on the form.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond : Inherits System.Windows.Forms.Form
#Region "SecField"
#Region "Menu"
#End Region
#Region "Panels"
#Region "Containers"
#Region "TreeView"
#End Region
#Region "ListView"
#Region "Toolbar"
#End Region
#End Region
#Region "RichTextBox"
#End Region
#Region "Tab"
#Region "Page1"
#End Region
#Region "Page2"
#End Region
#Region "Page3"
#End Region
#End Region
#Region "Container"
#Region "GroupBox"
#End Region
#End Region
#End Region
#Region "Button"
#Region "Button"
#End Region
#End Region
#Region "Textbox"
#End Region
#Region "CheckBox"
#End Region
#Region "RadioButton"
#End Region
#Region "Label"
#End Region
#Region "ComboBox"
#End Region
#Region "CheckedListBox"
#End Region
#Region "ListBox"
#End Region
#Region "PictureBox"
#End Region
#End Region
#End Region
#Region "Forms"
#Region "Fill second Form"
#Region "Help and Tutorials"
    ''' <summary>
    ''' Creates new rich text box, third tab page, second list box and picture box. It reuses the
    ''' existing tab control, first two pages, tree view, labels, buttons, text box and group boxes.
    ''' The result is a navigation tab control in a 251-pixel column on the left and the help text
    ''' in the rest of the window.
    ''' </summary>
    Sub FillHelp()
        Me.myRichTextBox1 = New myRichTextBox
        Me.myTabPage3 = New myTabPage
        Me.myListBox2 = New myListBox
        Me.myPictureBox1 = New myPictureBox
        ' Sizes are matched to the client area: the tab control (y 3, height 512) and the rich
        ' text box (y 25, height 490) both end at 515. The rich text box (x 259, width 381) ends
        ' at 640.
        Me.ClientSize = New System.Drawing.Size(640, 515)
        Me.MinimumSize = New System.Drawing.Size(500, 400)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceHelp
        Me.myTabPage1.Text = InterfaceStrings2.strFrInterfaceContents
        Me.myTabPage2.Text = InterfaceStrings2.strFrInterfaceSpaceSearch
        Me.myTabPage3.Text = InterfaceStrings2.strFrInterfaceExport
        ' Top/bottom/left anchoring lets the tab control stretch only vertically, so extra width
        ' goes to the all-sides anchored rich text box.
        Me.myTabControl1.Builder.SetControl(New Point(1, 3), New Size(251, 512), AnchorLayouts.AnchorTopBottomLeft)
        ' Every page uses (4,22) at 243x486, placing it inside the tab control below the tab
        ' headers.
        Me.myTabPage1.Builder.SetControl(New Point(4, 22), New Size(243, 486), AnchorLayouts.AnchorBottomLeft)
        Me.myTreeView1.ControlBuilder.SetControl(New Point(3, 6), New Size(237, 477), AnchorLayouts.AnchorTopBottomLeft)
        Me.myTabPage2.Builder.SetControl(New Point(4, 22), New Size(243, 486), AnchorLayouts.AnchorTopLeft)
        Me.myLabel2.ControlBuilder.SetControl(New Point(7, 12), New Size(39, 13), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceTypeinthekeywordtofindDP)
        Me.myTextbox2.Builder.SetControl(New Point(10, 29), New Size(224, 20), AnchorLayouts.AnchorTopLeft)
        ' X 129 plus width 105 gives a right edge of 234, matching the text box (10 + 224). The
        ' Display button below lines up the same way (159 + 75).
        Me.myButton2.ControlBuilder.SetControl(New Point(129, 56), New Size(105, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceListTopics)
        Me.myLabel3.ControlBuilder.SetControl(New Point(7, 88), New Size(39, 13), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSelectTopictodisplayDP)
        ' The list runs from y 104 to 444, leaving a 4-pixel gap above the Display button at 448.
        Me.myListBox2.FScs.SetControl(New Point(10, 104), New Size(224, 340), AnchorLayouts.AnchorTopBottomLeft)
        Me.myButton3.ControlBuilder.SetControl(New Point(159, 448), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceDisplay)
        Me.myTabPage3.Builder.SetControl(New Point(4, 22), New Size(243, 486), AnchorLayouts.AnchorTopLeft)
        ' The export group boxes are stacked 120 high with a 10-pixel gap: the first spans 10 to
        ' 130, the second starts at 140.
        Me.myGroupBox1.FScs.SetControl(New Point(10, 10), New Size(223, 120), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceExportSelectedPage)
        Me.myLabel4.ControlBuilder.SetControl(New Point(10, 30), New Size(180, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceExportWiththisfunctionyoucanexportthecurrentpage)
        Me.myButton4.ControlBuilder.SetControl(New Point(70, 80), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceExportPage)
        Me.myGroupBox2.FScs.SetControl(New Point(10, 140), New Size(223, 120), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceExportExportAllPages)
        Me.myLabel5.ControlBuilder.SetControl(New Point(10, 30), New Size(180, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceExportWiththisfunctionyoucanexporttheentirehelpfile)
        Me.myButton5.ControlBuilder.SetControl(New Point(70, 80), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceExportAll)
        Me.myRichTextBox1.Builder.SetControl(New Point(259, 25), New Size(381, 490), AnchorLayouts.AnchorAllSides)
        Me.myPictureBox1.Builder.SetControl(New Point(0, 0), New Size(400, 40), AnchorLayouts.AnchorTopRight)
        ' With AutoSize off, the explanation labels keep their 180x40 boxes and wrap the long
        ' text, instead of growing to one line over the buttons at y 80.
        Me.myLabel4.AutoSize = False
        Me.myLabel5.AutoSize = False
        Me.myPictureBox1.BorderStyle = BorderStyle.None
        ' The picture box is added to the rich text box's own Controls below, so its (0,0) is the
        ' top-left corner of the text area and the logo sits over the text.
        Me.myPictureBox1.Image = My.Resources.Resource1.aduc_logo_small
        ' ForcedVertical shows the vertical scrollbar even when the text fits. ReadOnly stops the
        ' user from editing the displayed help.
        Me.myRichTextBox1.ScrollBars = RichTextBoxScrollBars.ForcedVertical
        Me.myRichTextBox1.Font = New Font(FontNames.ListFont, 9, FontStyle.Regular, GraphicsUnit.Point, 0)
        Me.myRichTextBox1.ReadOnly = True
        Me.myRichTextBox1.BackColor = Color.White
        Me.myRichTextBox1.Controls.Add(Me.myPictureBox1)
        ' Children go into their containers before the containers are added to the form, so each
        ' SetControl point is relative to its direct parent.
        Me.myGroupBox1.Controls.Add(Me.myLabel4)
        Me.myGroupBox1.Controls.Add(Me.myButton4)
        Me.myGroupBox2.Controls.Add(Me.myLabel5)
        Me.myGroupBox2.Controls.Add(Me.myButton5)
        Me.myTabPage1.Controls.Add(Me.myTreeView1)
        Me.myTabPage2.Controls.Add(Me.myButton3)
        Me.myTabPage2.Controls.Add(Me.myListBox2)
        Me.myTabPage2.Controls.Add(Me.myLabel3)
        Me.myTabPage2.Controls.Add(Me.myButton2)
        Me.myTabPage2.Controls.Add(Me.myTextbox2)
        Me.myTabPage2.Controls.Add(Me.myLabel2)
        Me.myTabPage3.Controls.Add(Me.myGroupBox1)
        Me.myTabPage3.Controls.Add(Me.myGroupBox2)
        Me.myTabControl1.Controls.Add(Me.myTabPage1)
        Me.myTabControl1.Controls.Add(Me.myTabPage2)
        Me.myTabControl1.Controls.Add(Me.myTabPage3)
        Me.Controls.Add(Me.myTabControl1)
        Me.Controls.Add(Me.myRichTextBox1)
        ' PerformLayout applies the anchors and bounds to all the controls just added.
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Add/edit form for a help node; FormType.TypeIsHelpAndEdit chooses the caption. Fields are
    ''' stacked every 50 pixels, each label 16 pixels above its input (label 70, text box 86). The
    ''' display-text rich text box is new each call; the other controls are reused fields.
    ''' </summary>
    Sub FillHelpNode()
        Me.myRichTextBox1 = New myRichTextBox
        Me.ClientSize = New System.Drawing.Size(640, 840)
        If Me.FormType.TypeIsHelpAndEdit Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceEditHelpNode
        Else
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceAddHelpNode
        End If
        Me.myLabel1.ControlBuilder.SetControl(New Point(7, 20), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceObjCategoryDP)
        Me.myComboBox1.ControlBuilder.SetControl(New Point(7, 36), New Size(626, 23), AnchorLayouts.AnchorBottomLeft)
        Me.myLabel2.ControlBuilder.SetControl(New Point(7, 70), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceNodeTextDP)
        ' All-sides anchoring makes the text boxes stretch in both directions as the form resizes.
        Me.myTextbox1.Builder.SetControl(New Point(7, 86), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myLabel3.ControlBuilder.SetControl(New Point(7, 120), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, StringResources2.ImageLabel)
        Me.myTextbox2.Builder.SetControl(New Point(7, 136), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myLabel4.ControlBuilder.SetControl(New Point(7, 170), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, StringResources2.SelectedImageLabel)
        Me.myTextbox3.Builder.SetControl(New Point(7, 186), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myLabel5.ControlBuilder.SetControl(New Point(7, 220), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceHeaderDP)
        Me.myTextbox4.Builder.SetControl(New Point(7, 236), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        ' The checked list fills y 270 to 420. The display-text label at 423 and the rich text box
        ' (439 to 789) follow, then the buttons at 800 end at 823, within the 840-pixel client
        ' height.
        Me.myCheckedListBox1.ControlBuilder.SetControl(New Point(7, 270), New Size(640, 150), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfacetools)
        Me.myLabel6.ControlBuilder.SetControl(New Point(7, 423), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceDisplayTextDP)
        Me.myRichTextBox1.Builder.SetControl(New Point(7, 439), New Size(626, 350), AnchorLayouts.AnchorAllSides)
        Me.myButton1.ControlBuilder.SetControl(New Point(400, 800), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceSave)
        Me.myButton2.ControlBuilder.SetControl(New Point(479, 800), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCancel)
        ' Giving the combo box its own BindingContext before setting DataSource keeps its current
        ' item apart from other controls bound to Arrs.ArrHelp through the form's shared context.
        Me.myComboBox1.BindingContext = New BindingContext
        Me.myComboBox1.DataSource = Arrs.ArrHelp
        ' DisplayMember names the item property shown in the list; the name is taken from
        ' ResourceStrings.ResourceString07.
        Me.myComboBox1.DisplayMember = ResourceStrings.ResourceString07
        Me.myCheckedListBox1.BackColor = SystemColors.Control
        ' MultiColumn flows the items into side-by-side columns. CheckOnClick toggles a check on
        ' the first click instead of needing a select and then a second click.
        Me.myCheckedListBox1.MultiColumn = True
        Me.myCheckedListBox1.CheckOnClick = True
        Me.myCheckedListBox1.FormattingEnabled = True
        Me.myCheckedListBox1.BorderStyle = BorderStyle.None
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myLabel2)
        Me.Controls.Add(Me.myLabel3)
        Me.Controls.Add(Me.myLabel4)
        Me.Controls.Add(Me.myLabel5)
        Me.Controls.Add(Me.myLabel6)
        Me.Controls.Add(Me.myComboBox1)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myTextbox2)
        Me.Controls.Add(Me.myTextbox3)
        Me.Controls.Add(Me.myTextbox4)
        Me.Controls.Add(Me.myCheckedListBox1)
        Me.Controls.Add(Me.myRichTextBox1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Fixed-size tutorial browser with a logo banner across the top. Below it, the tree view and
    ''' tab control share the area (1,88) at 463x411. The only new control is the local banner
    ''' picture box; all the others are existing fields.
    ''' </summary>
    Sub FillTutorials()
        Me.ClientSize = New System.Drawing.Size(464, 500)
        ' FixedSingle stops the user from resizing, so anchors here only matter if code changes
        ' the size.
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceVideoTutorials
        Dim PicToolbar As New myPictureBox
        PicToolbar.Builder.SetControl(New Point(4, 4), New Size(456, 81), AnchorLayouts.AnchorTopLeftRight)
        PicToolbar.BorderStyle = BorderStyle.Fixed3D
        PicToolbar.Image = My.Resources.Resource1.aduc_logo
        ' The group box sits in the same place as the tree view and is hidden below. Its radio
        ' buttons get a font style but no anchor argument.
        myGroupBox1.FScs.SetControl(New Point(1, 88), New Size(463, 40), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceView, FontStyle.Bold)
        myRadioButton1.Builder.SetControl(New Point(96, 15), New Size(81, 17), InterfaceStrings2.strFrInterfacewithtext, FontStyle.Regular)
        myRadioButton2.Builder.SetControl(New Point(296, 15), New Size(81, 17), InterfaceStrings2.strFrInterfacewithaudio, FontStyle.Regular)
        myTreeView1.ControlBuilder.SetControl(New Point(1, 88), New Size(463, 411), AnchorLayouts.AnchorAllSides)
        myTabControl1.Builder.SetControl(New Point(1, 88), New Size(463, 411), AnchorLayouts.AnchorAllSides)
        Me.myGroupBox1.Controls.Add(myRadioButton1)
        Me.myGroupBox1.Controls.Add(myRadioButton2)
        ' Both radio buttons share one group box, so they are mutually exclusive; the text option
        ' starts checked.
        Me.myRadioButton1.Checked = True
        Me.myGroupBox1.Visible = False
        Controls.Add(myGroupBox1)
        Controls.Add(PicToolbar)
        ' Controls added earlier rank higher in z-order. The tab control therefore covers the
        ' same-sized tree view while both are visible.
        Controls.Add(Me.myTabControl1)
        Controls.Add(Me.myTreeView1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Tutorial version of the node editor, with the caption chosen by TypeIsTutorialAndEdit. A URL
    ''' field at 220/236 pushes the header to 270/286. The checked list shrinks to 100 high (320 to
    ''' 420) so the display text stays at 423/439, as in the help editor.
    ''' </summary>
    Sub FillTutorialNode()
        Me.myRichTextBox1 = New myRichTextBox
        Me.ClientSize = New System.Drawing.Size(640, 840)
        If Me.FormType.TypeIsTutorialAndEdit Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceEditTutorialNode
        Else
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceAddTutorialNode
        End If
        Me.myLabel1.ControlBuilder.SetControl(New Point(7, 20), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceObjCategoryDP)
        Me.myComboBox1.ControlBuilder.SetControl(New Point(7, 36), New Size(626, 23), AnchorLayouts.AnchorBottomLeft)
        Me.myLabel2.ControlBuilder.SetControl(New Point(7, 70), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceNodeTextDP)
        Me.myTextbox1.Builder.SetControl(New Point(7, 86), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myLabel3.ControlBuilder.SetControl(New Point(7, 120), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, StringResources2.ImageLabel)
        Me.myTextbox2.Builder.SetControl(New Point(7, 136), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myLabel4.ControlBuilder.SetControl(New Point(7, 170), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, StringResources2.SelectedImageLabel)
        Me.myTextbox3.Builder.SetControl(New Point(7, 186), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myLabel5.ControlBuilder.SetControl(New Point(7, 220), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, StringResources2.UrlLabel)
        Me.myTextbox4.Builder.SetControl(New Point(7, 236), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myLabel6.ControlBuilder.SetControl(New Point(7, 270), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceHeaderDP)
        Me.myTextbox5.Builder.SetControl(New Point(7, 286), New Size(626, 23), AnchorLayouts.AnchorAllSides)
        Me.myCheckedListBox1.ControlBuilder.SetControl(New Point(7, 320), New Size(640, 100), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfacetools)
        ' The audio check box at (400,320) lies inside the checked list's area. It is added before
        ' the list, so it is drawn on top of it.
        Me.myCheckBox1.ControlBuilder.SetControl(New Point(400, 320), New Size(81, 17), InterfaceStrings2.strFrInterfaceaudiofileexists, FontStyle.Regular)
        Me.myLabel7.ControlBuilder.SetControl(New Point(7, 423), New Size(50, 13), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceDisplayTextDP)
        Me.myRichTextBox1.Builder.SetControl(New Point(7, 439), New Size(626, 350), AnchorLayouts.AnchorAllSides)
        Me.myButton1.ControlBuilder.SetControl(New Point(400, 800), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceSave)
        Me.myButton2.ControlBuilder.SetControl(New Point(479, 800), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCancel)
        Me.myComboBox1.BindingContext = New BindingContext
        ' Categories come from Arrs.ArrTutorials, bound through a new BindingContext in the same
        ' way as the help editor.
        Me.myComboBox1.DataSource = Arrs.ArrTutorials
        Me.myComboBox1.DisplayMember = ResourceStrings.ResourceString07
        Me.myCheckedListBox1.BackColor = SystemColors.Control
        Me.myCheckedListBox1.MultiColumn = True
        Me.myCheckedListBox1.CheckOnClick = True
        Me.myCheckedListBox1.FormattingEnabled = True
        Me.myCheckedListBox1.BorderStyle = BorderStyle.None
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myLabel2)
        Me.Controls.Add(Me.myLabel3)
        Me.Controls.Add(Me.myLabel4)
        Me.Controls.Add(Me.myLabel5)
        Me.Controls.Add(Me.myLabel6)
        Me.Controls.Add(Me.myLabel7)
        Me.Controls.Add(Me.myComboBox1)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myTextbox2)
        Me.Controls.Add(Me.myTextbox3)
        Me.Controls.Add(Me.myTextbox4)
        Me.Controls.Add(Me.myTextbox5)
        Me.Controls.Add(Me.myCheckBox1)
        Me.Controls.Add(Me.myCheckedListBox1)
        Me.Controls.Add(Me.myRichTextBox1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub
#End Region
#Region "Columns"
    ''' <summary>
    ''' Column chooser: a multi-select list inside a group box, a "load application default" check
    ''' box and a Change button.
    ''' </summary>
    Sub FillColumns()
        Me.ClientSize = New Size(260, 390)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceAddRemoveColumns
        Me.myGroupBox1.FScs.SetControl(New Point(0, 3), New Size(260, 320), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceChoosemultipleselect)
        ' These coordinates are relative to the group box, because the list is added to it below.
        ' A width of 250 at x 5 leaves 5 pixels on each side of the 260-wide box.
        Me.myListBox1.FScs.SetControl(New Point(5, 15), New Size(250, 303), AnchorLayouts.AnchorAllSides)
        Me.myCheckBox1.ControlBuilder.SetControl(New Point(20, 348), New Size(78, 17), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceLoadApplicationdefault)
        Me.myButton1.ControlBuilder.SetControl(New Point(165, 345), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceChange)
        Me.myGroupBox1.Controls.Add(Me.myListBox1)
        ' Tab order runs list, check box, button.
        Me.myListBox1.TabIndex = 0
        Me.myCheckBox1.TabIndex = 1
        Me.myButton1.TabIndex = 2
        Me.myListBox1.FormattingEnabled = True
        ' MultiExtended allows range selection with Shift and toggling single items with Ctrl.
        Me.myListBox1.SelectionMode = SelectionMode.MultiExtended
        Me.myListBox1.BackColor = SystemColors.ScrollBar
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myCheckBox1)
        Me.Controls.Add(Me.myButton1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Tree-based column chooser: checkable tree nodes replace the list. The group box moves down
    ''' to y 33 to leave room for the menu strip added below. It adds a second default check box and
    ''' a Find button above Change.
    ''' </summary>
    Sub FillColumnsAd()
        Me.ClientSize = New Size(260, 390)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceAddRemoveColumns
        Me.myGroupBox1.FScs.SetControl(New Point(0, 33), New Size(260, 290), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceChoosemultipleselect)
        Me.myTreeView1.ControlBuilder.SetControl(New Point(5, 15), New Size(250, 270), AnchorLayouts.AnchorAllSides)
        Me.myCheckBox1.ControlBuilder.SetControl(New Point(30, 335), New Size(78, 18), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceLoadApplicationdefault)
        Me.myCheckBox2.ControlBuilder.SetControl(New Point(30, 355), New Size(78, 18), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceLoadApplicationStartupdefault)
        Me.myButton2.ControlBuilder.SetControl(New Point(150, 330), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceFind)
        Me.myButton1.ControlBuilder.SetControl(New Point(150, 360), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceChange)
        Me.myGroupBox1.Controls.Add(Me.myTreeView1)
        Me.myListBox1.TabIndex = 0
        Me.myCheckBox1.TabIndex = 1
        Me.myButton1.TabIndex = 2
        Me.myTreeView1.BackColor = SystemColors.ScrollBar
        Me.myTreeView1.CheckBoxes = True
        Me.myTreeView1.ShowPlusMinus = True
        ' With no ImageList, the nodes show only their check boxes and text.
        Me.myTreeView1.ImageList = Nothing
        ' Name is the control's identifier, not its caption; the captions come from the SetControl
        ' calls above.
        Me.myCheckBox1.Name = LabelStrings.LabelText011
        Me.myCheckBox2.Name = LabelStrings.LabelText012
        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myCheckBox1)
        Me.Controls.Add(Me.myCheckBox2)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)

        ' Width and Height set the outer window size after the controls are anchored. The
        ' all-sides anchored group box and tree grow with the window, and the bottom-anchored
        ' check boxes and buttons move down.
        Me.Width = 380
        Me.Height = 680
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Attribute search dialog: a value text box, Find and Cancel buttons, and a result list whose
    ''' items are opened by double-click. The minimum size keeps the fixed top row from overlapping.
    ''' </summary>
    Sub FillFindColumnAd()
        Me.ClientSize = New Size(482, 350)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceFindAttribute
        Me.MinimumSize = New Size(482, 340)
        Me.myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceValueDP)
        Me.myTextbox1.Builder.SetControl(New Point(16, 29), New Size(450, 20), AnchorLayouts.AnchorTopLeftRight)
        ' Find ends at 386 and Cancel runs 391 to 466, matching the text box's right edge (16 +
        ' 450).
        Me.myButton1.ControlBuilder.SetControl(New Point(311, 81), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)
        Me.myButton2.ControlBuilder.SetControl(New Point(391, 81), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCancel)
        Me.myLabel2.ControlBuilder.SetControl(New Point(13, 124), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDoubleClickItemDP)
        Me.myListBox1.FScs.SetControl(New Point(16, 140), New Size(450, 198), AnchorLayouts.AnchorAllSides)
        ' Hiding the ControlBox removes the title bar close, minimize and maximize buttons,
        ' leaving the dialog's own buttons.
        Me.ControlBox = False
        Me.myTextbox1.TabIndex = 1
        Me.myButton1.TabIndex = 2
        Me.myButton2.TabIndex = 3
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myLabel2)
        Me.Controls.Add(Me.myListBox1)
        Me.PerformLayout()
    End Sub
#End Region
#End Region
#End Region
End Class
End Namespace

' Builds the control layouts for the different dialog modes of one form. Each Fill method sizes
' the form and places shared control fields through builder SetControl calls, which take a
' location, a size, an anchor, and optionally localized text and a font style. It then sets tab
' order and visibility, adds controls to Me.Controls, and ends with PerformLayout. Only
' myListBox2, myButton15 to myButton17 and myOutputBox2 are created here; every other control a
' method touches must already exist before that method runs, or the call throws a
' NullReferenceException.
Imports Localization
Imports Localization.InterfaceStrings2
Imports Localization.AnchorLayouts

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form
#Region "Partial FormDeclarations"
#End Region
#Region "Partial Designer"
#Region "Extend Filter"
    ''' <summary>
    ''' These are shared control fields that several Fill methods reuse, so one field can have a
    ''' different position, text and parent in each dialog mode.
    ''' </summary>
    Public myMenStrip As myMenuStrip
    Public myButton4 As myButton
    Public myButton5 As myButton
    Public myButton6 As myButton
    Public myButton15 As myButton
    Public myCheckBox2 As myCheckBox
    Public myLabel11 As myLabel
    Public myLabel12 As myLabel
    Public myDataGridView2 As myDataGridView
    Public myComboBox1 As myComboBox
    Public myProgressBar1 As myProgressBar
    Public myListBox2 As myListBox
    Public myPanel1 As myPanel
    Public myPanel2 As myPanel
    Public myGroupBox2 As myGroupBox
    ''' <summary>
    ''' The status strip and its label are not created in this file; FillOutputbox, FillCurrentUser
    ''' and FillCurrentUsers add the label to the strip's Items, so both must be assigned first.
    ''' </summary>
    Public myStatusStrip1 As StatusStrip
    Public myToolStripStatusLabel1 As ToolStripStatusLabel
    Public myOutputBox2 As myOutPutBox
    ''' <summary>
    ''' Lays out the filter editor: a top group box with a property list on the left and value entry
    ''' on the right, a list view below it, and a row of buttons along the bottom. myListBox2 is
    ''' created fresh, replacing any earlier instance.
    ''' </summary>
    Public Sub FillExtendFilter()
        Me.myListBox2 = New myListBox
        Me.ClientSize = New Size(500, 435)
        Me.MinimumSize = New Size(500, 435)
        Me.Text = strFrInterfaceSpaceExtendFilter
        ' Group box coordinates are relative to the form: it spans y 32 to 262, just under the
        ' menu strip. The list view starts at y 270, below it.
        myGroupBox1.FScs.SetControl(New Point(0, 32), New Size(500, 230), AnchorTopLeftRight, strFrInterfaceFilteronpropertycontaining, FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New Point(13, 24), New Size(70, 20), AnchorTopLeft, strFrInterfacePropertyDP)
        myListBox1.FScs.SetControl(New Point(12, 42), New Size(196, 175), AnchorTopLeft)
        myLabel2.ControlBuilder.SetControl(New Point(229, 24), New Size(260, 20), AnchorTopLeft, strFrInterfaceEnterfiltervalueDP)
        ' The text box and combo box share the same position at (228, 42). The combo box is hidden
        ' further down, so the text box is the visible entry control until someone changes
        ' Visible.
        myTextbox1.Builder.SetControl(New Point(228, 42), New Size(236, 27), AnchorTopLeftRight)
        myComboBox1.ControlBuilder.SetControl(New Point(228, 42), New Size(236, 18), AnchorTopLeftRight)
        myLabel3.ControlBuilder.SetControl(New Point(229, 68), New Size(236, 20), AnchorTopLeft)
        ' These coordinates are relative to myGroupBox1, because this list and its neighbours are
        ' added to the group box's Controls below. It is the only child anchored on all sides, so
        ' it absorbs the group box's growth in width.
        myListBox2.FScs.SetControl(New Point(228, 85), New Size(236, 96), AnchorAllSides)
        myButton3.ControlBuilder.SetControl(New Point(350, 194), New Size(114, 23), AnchorBottomRight, strFrInterfaceAddToFilter)

        myListView1.ControlBuilder.SetControl(New Point(0, 270), New Size(500, 90), AnchorAllSides)
        ' Remove and Remove All sit at x 20 and 96, and OK, Cancel and Apply at 238, 314 and 390.
        ' Each step is 76: a 74-wide button plus a 2-pixel gap. All are anchored bottom right, so
        ' they move together when the form is resized.
        myButton5.ControlBuilder.SetControl(New Point(20, 389), New Size(74, 23), AnchorBottomRight, strFrInterfaceRemove)
        myButton4.ControlBuilder.SetControl(New Point(96, 389), New Size(74, 23), AnchorBottomRight, strFrInterfaceRemoveAll)
        myButton1.ControlBuilder.SetControl(New Point(238, 389), New Size(74, 23), AnchorBottomRight, strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(314, 389), New Size(74, 23), AnchorBottomRight, strFrInterfaceCancel)
        myButton6.ControlBuilder.SetControl(New Point(390, 389), New Size(74, 23), AnchorBottomRight, strFrInterfaceApply)

        myComboBox1.Visible = False
        ' Matching the form's background makes the added-values list read as a display area rather
        ' than an input.
        myListBox2.BackColor = Me.BackColor
        myListBox2.BorderStyle = Windows.Forms.BorderStyle.Fixed3D

        myGroupBox1.Controls.Add(myLabel1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myLabel3)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myListBox1)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox1.Controls.Add(myListBox2)
        myGroupBox1.Controls.Add(myButton3)
        ' Tab order is kept per container. myButton3's index 4 orders it among the group box's
        ' children, while the other buttons are ordered among the form's controls.
        myGroupBox1.TabIndex = 1

        myButton4.TabIndex = 3
        myButton3.TabIndex = 4
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        ' Controls.Add appends, and in WinForms the earlier-added child sits higher in z-order.
        ' The menu strip added first is therefore drawn above anything that overlaps it.
        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myListView1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton4)
        Me.Controls.Add(Me.myButton5)
        Me.Controls.Add(Me.myButton6)

        ' The outer size is set after the controls are added. The form opens at 614 by 560, larger
        ' than the 500 by 435 client minimum set at the top, so anchored controls stretch or shift
        ' by the difference.
        Me.Width = 614
        Me.Height = 560

        Me.PerformLayout()
    End Sub
#End Region
#Region "Fill Text property"
    ''' <summary>
    ''' Lays out the properties dialog. It creates three extra buttons, calls InitializeLayout
    ''' between sizing and positioning, and adds two labels and two grids that this method does not
    ''' position.
    ''' </summary>
    Public Sub FillProperties()
        myButton15 = New myButton
        myButton16 = New myButton
        myButton17 = New myButton
        Me.ClientSize = New Size(421, 677)
        ' MinimumSize is an outer size and ClientSize is an inner one. A 700-pixel minimum against
        ' a 677-pixel client height leaves 23 pixels for the window frame.
        Me.MinimumSize = New Size(421, 700)

        InitializeLayout()

        ' The three extra buttons form one row at y 324: 11 to 218, 222 to 337 and 341 to 452.
        ' They are anchored bottom left, so they follow the bottom edge but not the right edge.
        myButton15.ControlBuilder.SetControl(New Point(11, 324), New Size(207, 22), AnchorBottomLeft)
        myButton16.ControlBuilder.SetControl(New Point(222, 324), New Size(115, 22), AnchorBottomLeft)
        myButton17.ControlBuilder.SetControl(New Point(341, 324), New Size(111, 22), AnchorBottomLeft, strFrInterfaceSecurity)

        myButton1.ControlBuilder.SetControl(New Point(135, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(216, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceCancel)
        myButton3.ControlBuilder.SetControl(New Point(297, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceApply)

        ' Tab order runs OK, Apply, Cancel, which differs from the visual left-to-right order of
        ' OK, Cancel, Apply.
        myButton1.TabIndex = 1
        myButton3.TabIndex = 2
        myButton2.TabIndex = 3

        ' The buttons start hidden but are still added to Controls below, so changing Visible
        ' later is enough to show them without re-parenting.
        myButton15.Visible = False
        myButton16.Visible = False
        myButton17.Visible = False

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myLabel11)
        Me.Controls.Add(Me.myLabel12)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton3)
        Me.Controls.Add(Me.myButton15)
        Me.Controls.Add(Me.myButton16)
        Me.Controls.Add(Me.myButton17)
        Me.Controls.Add(Me.myDataGridView1)
        Me.Controls.Add(Me.myDataGridView2)

        ' Widening the outer form to 480 after anchoring moves the bottom-right anchored OK,
        ' Cancel and Apply buttons right by as much as the form grows. The bottom-left row stays
        ' in place.
        Me.Width = 480
        Me.PerformLayout()
    End Sub
#End Region
#Region "Rename"
    ''' <summary>
    ''' Lays out the rename dialog around one editable grid. The second grid and its label are
    ''' positioned and named but never added to Controls here, so they do not appear on the form.
    ''' </summary>
    Public Sub FillRename()
        Me.ClientSize = New Size(421, 677)
        Me.MinimumSize = New Size(421, 680)
        myButton1.ControlBuilder.SetControl(New Point(135, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(216, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceCancel)
        myButton3.ControlBuilder.SetControl(New Point(297, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceApply)

        myLabel1.ControlBuilder.SetControl(New Point(9, 33), New Size(75, 22), AnchorTopLeft, strFrInterfaceChange, FontStyle.Bold)
        ' The editable grid runs from y 52 to 336. The read-only grid would start at 368, leaving
        ' room between them for myLabel2 at y 349.
        myDataGridView1.ControlBuilder.SetControl(New Point(4, 52), New Size(413, 284), AnchorAllSides)

        myLabel2.ControlBuilder.SetControl(New Point(9, 349), New Size(75, 22), AnchorBottomLeft, strFrInterfaceReadOnlyproperties)
        myDataGridView2.ControlBuilder.SetControl(New Point(4, 368), New Size(413, 240), AnchorBottomLeftRight)
        ' Grid names come from the localization string table rather than literals, so both grids
        ' get their names from LabelStrings.
        myDataGridView1.Name = LabelStrings.LabelText050
        myDataGridView2.Name = LabelStrings.LabelText051

        ' Tab order here is Apply, Cancel, OK, the reverse of the button positions and unlike the
        ' other dialogs.
        myButton3.TabIndex = 1
        myButton2.TabIndex = 2
        myButton1.TabIndex = 3

        myDataGridView1.AllowUserToOrderColumns = False
        myDataGridView2.AllowUserToOrderColumns = False

        myLabel2.Visible = False
        myDataGridView2.Visible = False

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton3)
        Me.Controls.Add(Me.myDataGridView1)

        Me.Width = 480
        Me.PerformLayout()
    End Sub
#End Region
#Region "Del Object"
    ''' <summary>
    ''' Lays out the delete-object dialog with a single properties grid and the OK, Cancel and Apply
    ''' row. It still sets a flag on myDataGridView2, so that field must exist even though the grid
    ''' is not shown.
    ''' </summary>
    Public Sub FillDelObject()
        Me.ClientSize = New Size(421, 677)
        Me.MinimumSize = New Size(421, 680)
        myButton1.ControlBuilder.SetControl(New Point(135, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(216, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceCancel)
        myButton3.ControlBuilder.SetControl(New Point(297, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceApply)

        myLabel1.ControlBuilder.SetControl(New Point(9, 33), New Size(75, 22), AnchorTopLeft, strFrInterfaceProperties, FontStyle.Bold)
        myDataGridView1.ControlBuilder.SetControl(New Point(4, 52), New Size(413, 284), AnchorAllSides)
        myDataGridView1.Name = LabelStrings.LabelText050

        myButton1.TabIndex = 1
        myButton3.TabIndex = 2
        myButton2.TabIndex = 3

        myDataGridView1.AllowUserToOrderColumns = False
        myDataGridView2.AllowUserToOrderColumns = False

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton3)
        Me.Controls.Add(Me.myDataGridView1)

        Me.Width = 480
        Me.PerformLayout()
    End Sub
#End Region
#Region "Create"
    ''' <summary>
    ''' Lays out the create dialog. It is like FillProperties, but positions the labels and grids
    ''' itself and adds the read-only grid and its label, hidden, so they can be shown later.
    ''' </summary>
    Public Sub FillCreate()
        myButton15 = New myButton
        myButton16 = New myButton
        myButton17 = New myButton

        Me.ClientSize = New Size(421, 677)
        Me.MinimumSize = New Size(421, 680)
        myButton15.ControlBuilder.SetControl(New Point(11, 324), New Size(207, 22), AnchorBottomLeft)
        myButton16.ControlBuilder.SetControl(New Point(224, 324), New Size(111, 22), AnchorBottomLeft)
        myButton17.ControlBuilder.SetControl(New Point(341, 324), New Size(111, 22), AnchorBottomLeft, strFrInterfaceSecurity)

        myButton1.ControlBuilder.SetControl(New Point(135, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(216, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceCancel)
        myButton3.ControlBuilder.SetControl(New Point(297, 633), New Size(75, 22), AnchorBottomRight, strFrInterfaceApply)

        myLabel1.ControlBuilder.SetControl(New Point(9, 33), New Size(75, 22), AnchorTopLeft, strFrInterfaceEnterProperties, FontStyle.Bold)
        ' The editable grid is 265 high here instead of 284, so it ends at y 317, just above the
        ' extra button row at y 324.
        myDataGridView1.ControlBuilder.SetControl(New Point(4, 52), New Size(413, 265), AnchorAllSides)

        myLabel2.ControlBuilder.SetControl(New Point(9, 349), New Size(75, 22), AnchorBottomLeft, strFrInterfaceReadOnlyproperties, FontStyle.Bold)
        myDataGridView2.ControlBuilder.SetControl(New Point(4, 368), New Size(413, 240), AnchorBottomLeftRight)

        myButton2.TabIndex = 1
        myButton3.TabIndex = 2
        myButton1.TabIndex = 3

        myDataGridView1.AllowUserToOrderColumns = False
        myDataGridView2.AllowUserToOrderColumns = False

        myLabel2.Visible = False
        Me.myDataGridView2.Visible = False

        ' myButton4 is hidden but not added to Controls in this method, so the setting only
        ' matters if it sits in some container already.
        Me.myButton4.Visible = False
        myButton15.Visible = False
        myButton16.Visible = False
        myButton17.Visible = False
        myDataGridView1.Name = LabelStrings.LabelText050
        myDataGridView2.Name = LabelStrings.LabelText051
        ' The second grid is marked ReadOnly so its cells cannot be edited even after it is made
        ' visible.
        myDataGridView2.ReadOnly = True

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton3)
        Me.Controls.Add(Me.myButton15)
        Me.Controls.Add(Me.myButton16)
        Me.Controls.Add(Me.myButton17)
        Me.Controls.Add(Me.myDataGridView1)
        Me.Controls.Add(Me.myLabel2)
        Me.Controls.Add(Me.myDataGridView2)

        Me.Width = 480

        Me.PerformLayout()
    End Sub
#End Region
#Region "Outputbox"
    ''' <summary>
    ''' Shows an output window. A new output box fills the client area, and a status strip sits
    ''' beneath it.
    ''' </summary>
    Public Sub FillOutputbox()
        Me.ClientSize = New Size(465, 560)
        Me.Text = strFrInterfaceSpaceOutput
        myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})
        myStatusStrip1.Location = New Point(0, 609)
        myToolStripStatusLabel1.Size = New Size(111, 17)

        myOutputBox2 = New myOutPutBox(True)
        myOutputBox2.Dock = DockStyle.Fill
        myOutputBox2.HorizontalScrollbar = True
        myOutputBox2.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        ' The Fill-docked box is added before the status strip. WinForms docks from the back of
        ' the z-order forward, so the later-added strip takes its edge first and the box fills the
        ' space that remains.
        Me.Controls.Add(Me.myOutputBox2)
        Me.Controls.Add(Me.myStatusStrip1)

        Me.PerformLayout()
    End Sub
#End Region
#Region "TestRun"
    ''' <summary>
    ''' Shows test-run output under a one-line hint label. This output box is constructed with False
    ''' and is positioned and anchored, not docked.
    ''' </summary>
    Public Sub FillTestRun()
        Me.ClientSize = New Size(465, 548)
        Me.Text = strFrInterfaceSpaceTestRunOutput
        myLabel1.ControlBuilder.SetControl(New Point(1, 1), New Size(460, 20), AnchorTopLeft, strFrInterfaceRightclicktogotolineTP)

        myOutputBox2 = New myOutPutBox(False)
        ' The box starts at y 20, directly under the 20-pixel label at y 1, and its 530 height
        ' stretches on all sides when the form resizes.
        myOutputBox2.Location = New Point(1, 20)
        myOutputBox2.Size = New Size(463, 530)
        myOutputBox2.Anchor = AnchorAllSides
        myOutputBox2.HorizontalScrollbar = True
        myOutputBox2.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myOutputBox2)

        Me.PerformLayout()
    End Sub
#End Region
#Region "CurrentUser"
    ''' <summary>
    ''' Lays out the current-user search: an input group at the top, a status label, a 10-pixel
    ''' progress bar from y 168 to 178, and the list view from y 178 down.
    ''' </summary>
    Public Sub FillCurrentUser()
        Me.ClientSize = New Size(600, 400)
        Me.MinimumSize = New Size(600, 400)
        ' AndAlso means InheritedItem.IsComputer is read only when exactly one item is inherited.
        ' With three items, for example, the generic title is used without checking InheritedItem.
        If InheritedarrLitems.Count = 1 AndAlso Not InheritedItem.IsComputer Then
            Me.Text = strFrInterfaceFindCurrentUserin(Me.InheritedItem.Text)
        Else
            Me.Text = strFrInterfaceSpaceFindCurrentUser
        End If

        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(600, 102), AnchorTopLeftRight, strFrInterfaceEnterUserName, FontStyle.Bold)
        myTextbox1.Builder.SetControl(New Point(16, 29), New Size(490, 20), AnchorTopLeftRight)
        myButton2.ControlBuilder.SetControl(New Point(509, 28), New Size(75, 22), AnchorTopRight, strFrInterfaceFind)
        myCheckBox1.ControlBuilder.SetControl(New Point(26, 58), New Size(75, 20), AnchorTopLeft, strFrInterfacestoponfirstfound)
        myCheckBox2.ControlBuilder.SetControl(New Point(26, 76), New Size(75, 20), AnchorTopLeft, strFrInterfacerefreshonrerun)
        myButton1.ControlBuilder.SetControl(New Point(362, 66), New Size(145, 23), AnchorTopRight, strFrInterfaceSearchComputers)
        myButton3.ControlBuilder.SetControl(New Point(509, 66), New Size(75, 23), AnchorTopRight, strFrInterfaceCancel)

        myLabel2.ControlBuilder.SetControl(New Point(10, 138), New Size(420, 20), AnchorTopLeftRight)
        myProgressBar1.Builder.SetControl(New Point(0, 168), New Size(600, 10), AnchorTopLeftRight)
        myListView1.ControlBuilder.SetControl(New Point(0, 178), New Size(600, 200), AnchorAllSides)

        ' The loading group uses the same bounds as myGroupBox1. Because myGroupBox1 is added
        ' first it sits above in z-order, so the loading group shows only where myGroupBox1 is
        ' hidden or moved.
        myGroupBox2.FScs.SetControl(New Point(0, 26), New Size(600, 102), AnchorTopLeftRight, strFrInterfaceLoading, FontStyle.Bold)
        ' myLabel1 is reused as the loading message inside myGroupBox2, not as a top-level label.
        myLabel1.ControlBuilder.SetControl(New Point(13, 50), New Size(400, 14), AnchorTopLeft, strFrInterfaceLoadingcomputerdataPleasebepatientTP)

        myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})

        myTextbox1.TabIndex = 1
        myButton2.TabIndex = 2
        myButton1.TabIndex = 3
        myButton3.TabIndex = 4
        myGroupBox1.Controls.Add(myButton1)
        myGroupBox1.Controls.Add(myButton2)
        myGroupBox1.Controls.Add(myButton3)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myCheckBox1)
        myGroupBox1.Controls.Add(myCheckBox2)
        myGroupBox2.Controls.Add(myLabel1)

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myLabel2)
        Me.Controls.Add(Me.myProgressBar1)
        Me.Controls.Add(Me.myListView1)
        Me.Controls.Add(Me.myStatusStrip1)

        ' Stopping on the first match is on by default.
        Me.myCheckBox1.Checked = True
        Me.PerformLayout()
    End Sub
#End Region
#Region "CurrentUsers"
    ''' <summary>
    ''' Lays out the list of computers and their current users. From top to bottom it places a group
    ''' with the Get button, a panel holding the progress bar and refresh option, and a panel
    ''' holding the list view.
    ''' </summary>
    Public Sub FillCurrentUsers()
        Me.ClientSize = New Size(480, 700)
        Me.MinimumSize = New Size(488, 700)
        If InheritedarrLitems.Count = 1 AndAlso Not InheritedItem.IsComputer Then
            Me.Text = strFrInterfaceComputersandtheircurrentusersin(Me.InheritedItem.Text)
        Else
            Me.Text = strFrInterfaceSpaceComputersandtheircurrentusers
        End If
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(480, 90), AnchorTopLeftRight)
        ' This label and the Get button are anchored only left or right, without Top or Bottom.
        ' Their vertical position inside the fixed-height group therefore stays where it is set.
        myLabel2.ControlBuilder.SetControl(New Point(20, 40), New Size(49, 13), AnchorStyles.Left, strFrInterfaceListcomputersandtheircurrentlyloggedonusers)
        myButton1.ControlBuilder.SetControl(New Point(280, 36), New Size(156, 22), AnchorStyles.Right, strFrInterfaceGet)
        myLabel1.ControlBuilder.SetControl(New Point(12, 3), New Size(52, 13), AnchorStyles.Left)

        ' The first panel spans y 117 to 160 and the second starts at 161 and is anchored on all
        ' sides. The second panel takes all vertical growth, and the list view inside it follows.
        myPanel1.FScs.SetControl(New Point(0, 117), New Size(480, 43), AnchorTopLeftRight)
        myCheckBox2.ControlBuilder.SetControl(New Point(370, 3), New Size(75, 20), AnchorTopRight, strFrInterfacerefreshonrerun)
        myPanel2.FScs.SetControl(New Point(0, 161), New Size(480, 517), AnchorAllSides)
        myGroupBox2.FScs.SetControl(New Point(0, 26), New Size(480, 90), AnchorTopLeftRight, strFrInterfaceLoading, FontStyle.Bold)
        myLabel3.ControlBuilder.SetControl(New Point(13, 39), New Size(230, 14), AnchorTopLeft, strFrInterfaceLoadingcomputerdataPleasebepatientTP)
        myGroupBox1.Controls.Add(myButton1)
        myGroupBox1.Controls.Add(myLabel2)
        myPanel1.Controls.Add(myLabel1)
        myPanel1.Controls.Add(myProgressBar1)
        myPanel1.Controls.Add(myCheckBox2)
        myPanel2.Controls.Add(myListView1)
        myGroupBox2.Controls.Add(myLabel3)

        ' Docking to the bottom of myPanel1 overrides any bounds the progress bar had, which is
        ' why it is never positioned here.
        myProgressBar1.Dock = DockStyle.Bottom
        myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})
        myButton1.TabIndex = 1
        ' Unlike the other methods, the status strip is added first, so it sits in front of the
        ' panels in z-order.
        Me.Controls.Add(Me.myStatusStrip1)
        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myPanel1)
        Me.Controls.Add(Me.myPanel2)
        Me.PerformLayout()

    End Sub
#End Region
#End Region
End Class
End Namespace

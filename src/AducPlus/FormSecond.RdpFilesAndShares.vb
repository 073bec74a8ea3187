' Builds the window variants of one shared form: RDP file upload and exchange, an RDP file list,
' share management for a directory or a home/profile folder, a share property editor, and small
' find and input dialogs. Each method sets the client size and title, places shared control fields
' through their builder's SetControl with a point, a size, an anchor and sometimes a caption and
' font style, and nests child controls in group boxes or panels. It then adds the top-level
' controls to the form and calls PerformLayout. Every method positions the same shared fields, so
' whichever method ran last decides where those controls sit.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form



    ''' <summary>
    ''' Shared controls that several layout methods place, caption and parent differently. They are
    ''' not created here, so each must be assigned before any method below uses it, or the first
    ''' SetControl call on it throws NullReferenceException.
    ''' </summary>
    Public myButton1 As myButton
    Public myTextbox1 As myTextbox

    ''' <summary>
    ''' Serves as a heading, a line of text or a field caption, depending on which layout method
    ''' placed it last.
    ''' </summary>
    Public myLabel1 As myLabel


    ''' <summary>
    ''' Top-level group box in the exchange and share layouts, and the naming page in
    ''' FillShareProps.
    ''' </summary>
    Public myGroupBox1 As myGroupBox


    ''' <summary>
    ''' Lays out two side-by-side trees for drag-and-drop copying. myTreeView2 is replaced with a
    ''' fresh instance on every call, while myTreeView1 is reused. The widths add up to the client
    ''' width: 0 + 400, a 10 px gap, then 410 + 400 = 810. Both trees run from y 26 down to 26 + 574
    ''' = 600, the bottom of the client area.
    ''' </summary>
    Public Sub FillRDPUploadFiles()
        myTreeView2 = New myTreeView
        Me.ClientSize = New System.Drawing.Size(810, 600)
        ' MinimumSize limits the outer window, borders and title bar included. So the client area
        ' can shrink a little below 810x600, but not by much.
        Me.MinimumSize = New System.Drawing.Size(800, 600)

        Me.Text = InterfaceStrings2.strFrInterfaceRDPUploadFiles(InheritedItem.Text)

        ' Bold hint text sits top-right (335 + 260 = 595) and is anchored there, so it moves with
        ' the right edge when the form widens.
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(335, 8), New System.Drawing.Size(260, 18), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceDragDroptoCopy, System.Drawing.FontStyle.Bold)
        ' The left tree is anchored on all sides and takes up all extra width and height. The
        ' right tree below is anchored top, bottom and right, so it keeps its 400 px width and
        ' slides right.
        Me.myTreeView1.ControlBuilder.SetControl(New System.Drawing.Point(0, 26), New System.Drawing.Size(400, 574), AnchorLayouts.AnchorAllSides)
        Me.myTreeView2.ControlBuilder.SetControl(New System.Drawing.Point(410, 26), New System.Drawing.Size(400, 574), AnchorLayouts.AnchorTopBottomRight)

        ' Each tree gets a Name taken from LabelStrings, not a literal string.
        Me.myTreeView1.Name = LabelStrings.LabelText069
        Me.myTreeView2.Name = LabelStrings.LabelText070

        ' AllowDrop on both trees lets items be dropped onto either one, so dragging works in both
        ' directions.
        Me.myTreeView1.AllowDrop = True
        Me.myTreeView2.AllowDrop = True

        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myTreeView1)
        Me.Controls.Add(Me.myTreeView2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Compact copy dialog: three status labels inside a group box, an overwrite checkbox, and
    ''' Copy/Cancel buttons, with a hidden progress bar at the bottom. The buttons end at 279 and
    ''' 359, which lines their right edge up with the labels (10 + 349 = 359) inside the group box.
    ''' </summary>
    Public Sub FillRDPExchangeFiles()
        Me.ClientSize = New System.Drawing.Size(375, 175)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceExchangeFiles

        ' Group boxes are placed through FScs instead of ControlBuilder, but they take the same
        ' point, size and anchor arguments.
        Me.myGroupBox1.FScs.SetControl(New System.Drawing.Point(3, 3), New System.Drawing.Size(369, 100), AnchorLayouts.AnchorTopLeft)
        ' The three labels are stacked 20 px apart at y 20, 40 and 60. The third one is 50 px tall
        ' so that longer text can wrap.
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(10, 20), New System.Drawing.Size(349, 20), AnchorLayouts.AnchorTopRight)
        Me.myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(10, 40), New System.Drawing.Size(349, 20), AnchorLayouts.AnchorTopRight)
        Me.myLabel3.ControlBuilder.SetControl(New System.Drawing.Point(10, 60), New System.Drawing.Size(349, 50), AnchorLayouts.AnchorTopRight)
        Me.myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(17, 123), New System.Drawing.Size(120, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceOverwrite)

        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(204, 120), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCopy)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(284, 120), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        ' The bar is placed 10 px high and then set to 15 px just below. The later assignment
        ' wins, so the bar ends up 15 px high, running from y 157 to 172 of the 175 px client
        ' area.
        Me.myProgressBar1.Builder.SetControl(New System.Drawing.Point(3, 157), New System.Drawing.Size(369, 10), AnchorLayouts.AnchorBottomLeft)

        ' AutoSize is turned off so the first label keeps its fixed 349 px width and does not grow
        ' to fit its text.
        Me.myLabel1.AutoSize = False

        ' Hidden at first; nothing in this method makes it visible again.
        Me.myProgressBar1.Visible = False
        Me.myProgressBar1.Height = 15

        ' Copy gets tab index 1 and Cancel gets 2, so Tab reaches Copy first.
        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        ' The labels go into the group box, so their positions are measured from the group box,
        ' not from the form.
        Me.myGroupBox1.Controls.Add(Me.myLabel1)
        Me.myGroupBox1.Controls.Add(Me.myLabel2)
        Me.myGroupBox1.Controls.Add(Me.myLabel3)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myCheckBox1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myProgressBar1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' List window for the files under a directory: a list view in a panel below a bold
    ''' drag-and-drop hint, with a status strip. The panel runs from y 24 to 24 + 525 = 549, which
    ''' leaves the bottom 21 px of the 570 px client area for the status strip.
    ''' </summary>
    Public Sub FillRDPfileWindow()

        Me.ClientSize = New System.Drawing.Size(465, 570)
        Me.Text = InterfaceStrings2.strFrInterfaceFilesUnderDir(InheritedItem.Text)

        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(180, 4), New System.Drawing.Size(265, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDragDroptoCopy, System.Drawing.FontStyle.Bold)
        Me.myPanel1.FScs.SetControl(New System.Drawing.Point(0, 24), New System.Drawing.Size(465, 525), AnchorLayouts.AnchorAllSides)

        Me.myPanel1.Controls.Add(Me.myListView1)

        ' SortOrder.None keeps items in the order they are added.
        Me.myListView1.Sorting = System.Windows.Forms.SortOrder.None

        ' AddRange adds the status label each time this method runs; items already in the strip
        ' are not cleared first.
        Me.myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {myToolStripStatusLabel1})

        Me.Controls.Add(Me.myStatusStrip1)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myPanel1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Share management window built from three stacked group boxes: existing shares (a combo box
    ''' with Change/Remove), a new share, and subfolders. Cancel sits at the bottom right. The first
    ''' group box starts at y 42, below the menu strip that is added to the form.
    ''' </summary>
    Public Sub FillShareDir()

        Me.ClientSize = New System.Drawing.Size(450, 346)
        Me.MinimumSize = New System.Drawing.Size(460, 325)

        ' The group boxes are anchored top, left and right, so they widen with the form but stay
        ' at the top. Cancel is anchored bottom-right and follows the lower corner.
        Me.myGroupBox1.FScs.SetControl(New System.Drawing.Point(0, 42), New System.Drawing.Size(450, 95), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceExistingShares, System.Drawing.FontStyle.Bold)
        ' Child coordinates are measured from the group box: the combo box is 12 px in and 27 px
        ' down from its top-left corner.
        Me.myComboBox1.ControlBuilder.SetControl(New System.Drawing.Point(12, 27), New System.Drawing.Size(426, 20), AnchorLayouts.AnchorTopLeftRight)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(12, 57), New System.Drawing.Size(120, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceChange)
        Me.myButton3.ControlBuilder.SetControl(New System.Drawing.Point(135, 57), New System.Drawing.Size(120, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceRemove)

        Me.myGroupBox2.FScs.SetControl(New System.Drawing.Point(0, 152), New System.Drawing.Size(450, 66), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceNewShareName, System.Drawing.FontStyle.Bold)
        Me.myButton4.ControlBuilder.SetControl(New System.Drawing.Point(12, 25), New System.Drawing.Size(426, 23), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceNew)

        Me.myGroupBox3.FScs.SetControl(New System.Drawing.Point(0, 223), New System.Drawing.Size(450, 66), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSubfolders, System.Drawing.FontStyle.Bold)
        Me.myButton5.ControlBuilder.SetControl(New System.Drawing.Point(12, 25), New System.Drawing.Size(426, 23), AnchorLayouts.AnchorBottomLeftRight, MenuText.strFrMenuShareSubfolders)

        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(320, 306), New System.Drawing.Size(100, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        ' Button names are set from LabelStrings entries 035 to 039. FillShareDirHomeOrProf and
        ' FillShareProps assign the same names to the same buttons.
        Me.myButton1.Name = LabelStrings.LabelText035
        Me.myButton2.Name = LabelStrings.LabelText036
        Me.myButton3.Name = LabelStrings.LabelText037
        Me.myButton4.Name = LabelStrings.LabelText038
        Me.myButton5.Name = LabelStrings.LabelText039

        Me.myGroupBox1.Controls.Add(Me.myComboBox1)
        Me.myGroupBox1.Controls.Add(Me.myButton2)
        Me.myGroupBox1.Controls.Add(Me.myButton3)

        Me.myGroupBox2.Controls.Add(Me.myButton4)

        Me.myGroupBox3.Controls.Add(Me.myButton5)

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myGroupBox3)
        Me.Controls.Add(Me.myButton1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Same layout as FillShareDir, with a read-only folder-properties grid added at the top.
    ''' Everything below it moves down 150 px: group boxes at 192, 292 and 363 instead of 42, 152
    ''' and 223, Cancel at 456 instead of 306, and a client height of 496 instead of 346. A new grid
    ''' is built from FormType on each call.
    ''' </summary>
    Public Sub FillShareDirHomeOrProf()
        myDataGridView1 = New myDataGridView(FormType)

        Me.ClientSize = New System.Drawing.Size(450, 496)
        Me.MinimumSize = New System.Drawing.Size(460, 475)
        ' The properties box is anchored on all sides, and the boxes below it are anchored to the
        ' bottom. So when the form is resized, the grid takes the extra height and the lower boxes
        ' move with the bottom edge.
        Me.myGroupBox4.FScs.SetControl(New System.Drawing.Point(0, 32), New System.Drawing.Size(450, 155), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceFolderProperties, System.Drawing.FontStyle.Bold)
        Me.myDataGridView1.ControlBuilder.SetControl(New System.Drawing.Point(5, 15), New System.Drawing.Size(440, 133), AnchorLayouts.AnchorAllSides)

        Me.myGroupBox1.FScs.SetControl(New System.Drawing.Point(0, 192), New System.Drawing.Size(450, 95), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceExistingShares, System.Drawing.FontStyle.Bold)
        Me.myComboBox1.ControlBuilder.SetControl(New System.Drawing.Point(12, 27), New System.Drawing.Size(426, 20), AnchorLayouts.AnchorTopLeftRight)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(12, 57), New System.Drawing.Size(120, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceChange)
        Me.myButton3.ControlBuilder.SetControl(New System.Drawing.Point(135, 57), New System.Drawing.Size(120, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceRemove)

        Me.myGroupBox2.FScs.SetControl(New System.Drawing.Point(0, 292), New System.Drawing.Size(450, 66), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceNewShareName, System.Drawing.FontStyle.Bold)
        Me.myButton4.ControlBuilder.SetControl(New System.Drawing.Point(12, 25), New System.Drawing.Size(426, 23), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceNew)

        Me.myGroupBox3.FScs.SetControl(New System.Drawing.Point(0, 363), New System.Drawing.Size(450, 66), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceSubfolders, System.Drawing.FontStyle.Bold)
        Me.myButton5.ControlBuilder.SetControl(New System.Drawing.Point(12, 25), New System.Drawing.Size(426, 23), AnchorLayouts.AnchorBottomLeftRight, MenuText.strFrMenuShareSubfolders)

        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(320, 456), New System.Drawing.Size(100, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        ' ReadOnly keeps the folder properties display-only in this layout.
        Me.myDataGridView1.ReadOnly = True

        Me.myButton1.Name = LabelStrings.LabelText035
        Me.myButton2.Name = LabelStrings.LabelText036
        Me.myButton3.Name = LabelStrings.LabelText037
        Me.myButton4.Name = LabelStrings.LabelText038
        Me.myButton5.Name = LabelStrings.LabelText039

        Me.myGroupBox4.Controls.Add(Me.myDataGridView1)

        Me.myGroupBox1.Controls.Add(Me.myComboBox1)
        Me.myGroupBox1.Controls.Add(Me.myButton2)
        Me.myGroupBox1.Controls.Add(Me.myButton3)

        Me.myGroupBox2.Controls.Add(Me.myButton4)

        Me.myGroupBox3.Controls.Add(Me.myButton5)

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myGroupBox4)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myGroupBox3)
        Me.Controls.Add(Me.myButton1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Share property editor: a tree on the left and five page group boxes (naming, comment,
    ''' maximum users, permissions, subfolders) on the right. Group boxes 5 to 11 and the grid are
    ''' created fresh on each call, replacing any earlier instances. A hidden progress bar and
    ''' OK/Cancel buttons sit below.
    ''' </summary>
    Public Sub FillShareProps()
        myDataGridView1 = New myDataGridView(FormType)
        myGroupBox5 = New myGroupBox
        myGroupBox6 = New myGroupBox
        myGroupBox7 = New myGroupBox
        myGroupBox8 = New myGroupBox
        myGroupBox9 = New myGroupBox
        myGroupBox10 = New myGroupBox
        myGroupBox11 = New myGroupBox

        Me.ClientSize = New System.Drawing.Size(600, 544)
        ' FixedSingle stops the user from resizing the window, so the anchors below only take
        ' effect if the size is changed in code.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.myTreeView1.ControlBuilder.SetControl(New System.Drawing.Point(4, 45), New System.Drawing.Size(190, 435), AnchorLayouts.AnchorAllSides)

        ' The five page boxes all share the same bounds (200, 39, 392x442), so they overlap
        ' exactly and any visible page covers the others.
        Me.myGroupBox1.FScs.SetControl(New System.Drawing.Point(200, 39), New System.Drawing.Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceNaming, System.Drawing.FontStyle.Bold)
        Me.myGroupBox2.FScs.SetControl(New System.Drawing.Point(10, 20), New System.Drawing.Size(372, 60), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceShareName)
        Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(10, 21), New System.Drawing.Size(352, 18), AnchorLayouts.AnchorTopLeftRight)

        Me.myGroupBox3.FScs.SetControl(New System.Drawing.Point(200, 39), New System.Drawing.Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceComment, System.Drawing.FontStyle.Bold)
        Me.myGroupBox4.FScs.SetControl(New System.Drawing.Point(10, 20), New System.Drawing.Size(372, 200), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceShareComment)
        Me.myTextbox2.Builder.SetControl(New System.Drawing.Point(10, 21), New System.Drawing.Size(352, 162), AnchorLayouts.AnchorTopLeftRight)

        Me.myGroupBox5.FScs.SetControl(New System.Drawing.Point(200, 39), New System.Drawing.Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceMaximumAllowed, System.Drawing.FontStyle.Bold)
        Me.myGroupBox6.FScs.SetControl(New System.Drawing.Point(10, 20), New System.Drawing.Size(372, 115), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceShareMaximumAllowed)
        Me.myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(10, 30), New System.Drawing.Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceShareNoLimit)
        ' The label and the user-limit text box sit on the same row (y 69 and 67). The text box
        ' starts at 222, just after the label ends at 10 + 210 = 220.
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(10, 69), New System.Drawing.Size(210, 14), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceLimitUsersTo)
        Me.myTextbox3.Builder.SetControl(New System.Drawing.Point(222, 67), New System.Drawing.Size(66, 20), AnchorLayouts.AnchorBottomRight)

        Me.myGroupBox7.FScs.SetControl(New System.Drawing.Point(200, 39), New System.Drawing.Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfacePermissions, System.Drawing.FontStyle.Bold)
        Me.myGroupBox8.FScs.SetControl(New System.Drawing.Point(10, 20), New System.Drawing.Size(372, 266), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceSharePermissionHolders)
        Me.myListView1.ControlBuilder.SetControl(New System.Drawing.Point(4, 20), New System.Drawing.Size(364, 205), AnchorLayouts.AnchorAllSides)
        ' myButton5 is placed at the left of the permission-holder row but is hidden further down,
        ' so only Add and Remove show at first.
        Me.myButton5.ControlBuilder.SetControl(New System.Drawing.Point(10, 235), New System.Drawing.Size(120, 21), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceAddOldername)
        Me.myButton3.ControlBuilder.SetControl(New System.Drawing.Point(205, 235), New System.Drawing.Size(77, 21), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceAdd)
        Me.myButton4.ControlBuilder.SetControl(New System.Drawing.Point(285, 235), New System.Drawing.Size(77, 21), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRemove)

        Me.myGroupBox9.FScs.SetControl(New System.Drawing.Point(10, 290), New System.Drawing.Size(372, 133), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceSharePermissions)
        Me.myDataGridView1.ControlBuilder.SetControl(New System.Drawing.Point(4, 20), New System.Drawing.Size(364, 104), AnchorLayouts.AnchorAllSides)

        Me.myGroupBox10.FScs.SetControl(New System.Drawing.Point(200, 39), New System.Drawing.Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceSubfolders, System.Drawing.FontStyle.Bold)
        Me.myGroupBox11.FScs.SetControl(New System.Drawing.Point(10, 20), New System.Drawing.Size(372, 403), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceSubfolders)
        Me.myListView2.ControlBuilder.SetControl(New System.Drawing.Point(4, 20), New System.Drawing.Size(364, 335), AnchorLayouts.AnchorAllSides)
        Me.myButton6.ControlBuilder.SetControl(New System.Drawing.Point(225, 370), New System.Drawing.Size(137, 21), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRemoveFromList)
        Me.myProgressBar1.Builder.SetControl(New System.Drawing.Point(4, 481), New System.Drawing.Size(588, 10), AnchorLayouts.AnchorBottomLeftRight)
        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(410, 504), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(494, 504), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        ' Multiline with a vertical scrollbar lets the 162 px comment box hold several lines of
        ' text.
        Me.myTextbox2.Multiline = True
        Me.myTextbox2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.myTextbox2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

        Me.myLabel1.AutoSize = False
        ' With no checkboxes, root lines, plus/minus glyphs or images, and a 10 px indent, the
        ' tree looks like a plain list of page titles. AllowDrop is off because nothing is dragged
        ' here.
        Me.myTreeView1.CheckBoxes = False
        Me.myTreeView1.ShowRootLines = False
        Me.myTreeView1.ShowPlusMinus = False
        Me.myTreeView1.ImageList = Nothing
        Me.myTreeView1.Indent = 10
        Me.myTreeView1.HideSelection = True
        Me.myTreeView1.AllowDrop = False

        ' HideSelection off keeps the selected permission holder highlighted while focus moves to
        ' the buttons or the grid.
        Me.myListView1.HideSelection = False

        ' Every page box starts hidden, so the area to the right of the tree is empty until one of
        ' them is made visible.
        Me.myGroupBox1.Visible = False
        Me.myGroupBox3.Visible = False
        Me.myGroupBox5.Visible = False
        Me.myGroupBox7.Visible = False
        Me.myGroupBox10.Visible = False
        Me.myButton5.Visible = False
        Me.myProgressBar1.Visible = False

        Me.myButton1.Name = LabelStrings.LabelText035
        Me.myButton2.Name = LabelStrings.LabelText036
        Me.myButton3.Name = LabelStrings.LabelText037
        Me.myButton4.Name = LabelStrings.LabelText038
        Me.myButton5.Name = LabelStrings.LabelText039
        ' myButton6 (Remove from list) gets the LabelText001 name, which is separate from the
        ' 035–039 names used by the other buttons.
        Me.myButton6.Name = LabelStrings.LabelText001

        ' The nesting is page box, then inner box, then controls. Hiding a page box hides
        ' everything inside it.
        Me.myGroupBox1.Controls.Add(Me.myGroupBox2)
        Me.myGroupBox2.Controls.Add(Me.myTextbox1)
        Me.myGroupBox3.Controls.Add(Me.myGroupBox4)
        Me.myGroupBox4.Controls.Add(Me.myTextbox2)
        Me.myGroupBox5.Controls.Add(Me.myGroupBox6)
        Me.myGroupBox6.Controls.Add(Me.myCheckBox1)
        Me.myGroupBox6.Controls.Add(Me.myLabel1)
        Me.myGroupBox6.Controls.Add(Me.myTextbox3)
        Me.myGroupBox7.Controls.Add(Me.myGroupBox8)
        Me.myGroupBox8.Controls.Add(Me.myListView1)
        Me.myGroupBox8.Controls.Add(Me.myButton5)
        Me.myGroupBox8.Controls.Add(Me.myButton3)
        Me.myGroupBox8.Controls.Add(Me.myButton4)
        Me.myGroupBox7.Controls.Add(Me.myGroupBox9)
        Me.myGroupBox9.Controls.Add(Me.myDataGridView1)
        Me.myGroupBox10.Controls.Add(Me.myGroupBox11)
        Me.myGroupBox11.Controls.Add(Me.myListView2)
        Me.myGroupBox11.Controls.Add(Me.myButton6)

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myTreeView1)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox3)
        Me.Controls.Add(Me.myGroupBox5)
        Me.Controls.Add(Me.myGroupBox7)
        Me.Controls.Add(Me.myGroupBox10)
        Me.Controls.Add(Me.myProgressBar1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Small find dialog with a caption label, a text box, and Find/OK/Cancel buttons. The caller
    ''' supplies the title and caption text. Unlike ShowInputDialog, it sets no MinimumSize and
    ''' anchors everything top-left, so resizing moves nothing.
    ''' </summary>
    Private Sub ShowFindDialog(ByVal title As String, ByVal labelText As String)
        Me.Text = title
        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.myButton3.ControlBuilder.SetControl(New System.Drawing.Point(21, 81), New System.Drawing.Size(60, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFind)
        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(105, 81), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(184, 81), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
        Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(16, 29), New System.Drawing.Size(243, 20), AnchorLayouts.AnchorTopLeft)
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(13, 13), New System.Drawing.Size(75, 20), AnchorLayouts.AnchorTopLeft, labelText)

        ' The tab order starts in the text box, then goes to OK and Cancel, and reaches Find last,
        ' even though Find is the leftmost button.
        Me.myTextbox1.TabIndex = 1
        Me.myButton1.TabIndex = 2
        Me.myButton2.TabIndex = 3
        Me.myButton3.TabIndex = 4

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton3)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myLabel1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Single-field input dialog with an OK/Cancel pair and a progress bar along the bottom. The
    ''' caller supplies the title and the caption text.
    ''' </summary>
    Private Sub ShowInputDialog(ByVal title As String, ByVal labelText As String)
        Me.Text = title
        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.MinimumSize = New System.Drawing.Size(275, 125)

        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(104, 70), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(184, 70), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCancel)
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(13, 13), New System.Drawing.Size(75, 20), AnchorLayouts.AnchorTopLeft, labelText)
        Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(16, 29), New System.Drawing.Size(243, 20), AnchorLayouts.AnchorTopLeftRight)
        ' The bar runs from y 112 to 122 of the 125 px client area and is anchored
        ' bottom-left-right, so it stays on the bottom edge and stretches with the width.
        Me.myProgressBar1.Builder.SetControl(New System.Drawing.Point(3, 112), New System.Drawing.Size(269, 10), AnchorLayouts.AnchorBottomLeftRight)

        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myProgressBar1)
        ' Width and Height set the outer size after ClientSize was set, so they decide the final
        ' size. The anchored controls then adjust: OK and Cancel follow the right edge, and the
        ' text box stretches and keeps its 275 - 259 = 16 px right margin. The MinimumSize of
        ' 275x125 is smaller than this, so it does not limit the result.
        Me.Width = 350
        Me.Height = 150
        Me.PerformLayout()
    End Sub


End Class
End Namespace

' Each public Fill method turns this form into one dialog layout: found-object lists, an event
' viewer, a rollback picker, an event search, merge and compare pickers, a clear/delete prompt and
' a read-only event copy. The methods share one set of control fields, so the same button is OK in
' one layout and Find or Up in another. Each method follows the same order: size and title the
' form, place controls through their SetControl builders (location, size, anchor, optional caption
' and font style), set tab order, add the controls to the form or a group box, then call
' PerformLayout. Only one Fill method should build a given form instance.
Imports Localization

Namespace AducPlus
    Partial Public Class FormSecond
        Inherits Form

#Region "Define all controls in class"

#End Region


#Region "Controls for ListOf... objects"
        ''' <summary>
        ''' Builds a chooser with a wrapping caption on top, a list filling the middle and OK/Cancel
        ''' at the bottom right. OK is disabled here, so the dialog cannot be accepted until other
        ''' code enables it.
        ''' </summary>
        Public Sub FillMultipleFound()
            ' MinimumSize limits the outer size, borders and title bar included, while ClientSize
            ' sets only the inner area. The form therefore opens slightly larger than its minimum
            ' and can be shrunk by about the size of its frame.
            ClientSize = New Size(465, 570)
            Text = InterfaceStrings2.strFrInterfaceSpaceFoundObjects
            MinimumSize = New Size(465, 570)

            ' --- Set labels, listview
            myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(440, 40), AnchorLayouts.AnchorTopLeft)

            ' With x = 0 and width 465, the list spans the full client width. It runs from y 74 to
            ' 474, 26 px above the buttons, and grows with the form on every side.
            myListView1.ControlBuilder.SetControl(New Point(0, 74), New Size(465, 400), AnchorLayouts.AnchorAllSides)

            ' OK covers x 264 to 339 and Cancel covers 345 to 420, with a 6 px gap. Anchoring them
            ' bottom-right keeps that 45 px right margin when the form is resized.
            myButton1.ControlBuilder.SetControl(New Point(264, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
            myButton2.ControlBuilder.SetControl(New Point(345, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)


            ' A disabled button takes no clicks or Enter presses, so only Cancel can close this
            ' layout at first.
            myButton1.Enabled = False

            ' --- Set form buttons, statusbar, TabIndex
            myButton1.DialogResult = DialogResult.OK
            ' Because DialogResult is set, clicking either button closes a modally shown form with
            ' that result, and no Click handler is needed.
            myButton2.DialogResult = DialogResult.Cancel
            myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
            ' With AutoSize off, the label keeps its 440x40 box and wraps long text instead of
            ' growing onto one line.
            myLabel1.AutoSize = False

            myButton1.TabIndex = 0
            myButton2.TabIndex = 1
            ' The list is left out of the tab cycle, so Tab moves only between OK (0) and Cancel
            ' (1).
            myListView1.TabStop = False


            ' --- Add controls to form
            Controls.Add(myStatusStrip1)
            Controls.Add(myListView1)
            Controls.Add(myLabel1)
            Controls.Add(myButton1)
            Controls.Add(myButton2)

            ' Anchors and bounds set above are applied in one layout pass here instead of after
            ' every change.
            PerformLayout()
        End Sub

        ' --- Controls on form with a large amount of found objects
        Public Sub FillTooManyFound()
            ' This variant fixes the border, so the anchors never fire on a user resize. It sets
            ' no Text, so the title is whatever the form already had.
            ClientSize = New Size(465, 570)
            MinimumSize = New Size(465, 570)
            FormBorderStyle = FormBorderStyle.FixedSingle

            ' The caption is 20 px taller than in the multiple-found layout, and the list starts
            ' lower (y 94) and is shorter (380) to make room, so both still end at y 474.
            myLabel1.ControlBuilder.SetControl(New Point(13, 20), New Size(440, 60), AnchorLayouts.AnchorTopLeft)

            myListView1.ControlBuilder.SetControl(New Point(0, 94), New Size(465, 380), AnchorLayouts.AnchorAllSides)

            ' The lone OK button sits at x 345, the Cancel position of the other layout, so it
            ' stays right-aligned.
            myButton1.ControlBuilder.SetControl(New Point(345, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)

            ' With no control box there is no title-bar close button. The OK button, whose
            ' DialogResult closes the form, is the visible way out.
            ControlBox = False
            myLabel1.AutoSize = False
            myButton1.DialogResult = DialogResult.OK
            myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})
            myLabel1.AutoSize = False
            myButton1.TabIndex = 0
            myListView1.TabStop = False


            Controls.Add(myStatusStrip1)
            Controls.Add(myListView1)
            Controls.Add(myLabel1)
            Controls.Add(myButton1)

            PerformLayout()
        End Sub
#End Region


#Region "FormOpenEvent"
        ''' <summary>
        ''' Builds a resizable event viewer: a panel under the menu strip holds the list view, with
        ''' a status strip below. No MinimumSize is set, so the form can be shrunk freely.
        ''' </summary>
        Public Sub FillEventViewer()

            ClientSize = New Size(465, 570)
            Text = InterfaceStrings2.strFrInterfaceEventvieweron

            ' --- Panel for EventViewer visualization
            myPanel1.FScs.SetControl(New Point(0, 24), New Size(465, 525), AnchorLayouts.AnchorAllSides)

            ' The list view gets no bounds here. It is only parented to the panel, and the panel's
            ' all-sides anchor drives resizing.
            myPanel1.Controls.Add(myListView1)

            ' --- Set statusbar
            myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

            ' --- Add controls to form
            Controls.Add(myStatusStrip1)
            Controls.Add(myMenStrip)
            Controls.Add(myPanel1)

            ' Width sets the outer width after ClientSize has fixed the height, so the form ends
            ' up 813 px wide and 570 px high inside. Because this runs before PerformLayout, the
            ' anchored panel stretches to the new width in the same pass.
            Width = 813
            PerformLayout()
        End Sub

        ' --- Controls on form for rollback eventviewer
        Public Sub FillOpenEvent()

            ' Builds the rollback dialog. A bold group box at the top shows an event's properties,
            ' with captions at x 15 and values at x 100, plus Up/Down buttons. Below it is a tree
            ' view with check boxes for picking items, then All/None/Copy, RollBack/Cancel, and a
            ' status label with a progress bar.
            ClientSize = New Size(450, 525)
            Text = InterfaceStrings2.strFrInterfaceSpaceRollBackEvent
            MinimumSize = New Size(450, 525)

            ' --- Set labels, listview, progressbar
            myGroupBox1.FScs.SetControl(New Point(0, 30), New Size(450, 122), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfacePropertiesDP, FontStyle.Bold)

            ' The rows are 20 px apart (y 30, 50, 70, 90) but each label is 23 px high, so
            ' neighbouring label boxes overlap by 3 px.
            myLabel10.ControlBuilder.SetControl(New Point(15, 30), New Size(74, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacePropertiesDP)

            myLabel2.ControlBuilder.SetControl(New Point(15, 50), New Size(74, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEventDP)

            myLabel3.ControlBuilder.SetControl(New Point(15, 70), New Size(74, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDateDP)

            myLabel4.ControlBuilder.SetControl(New Point(15, 90), New Size(74, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceTimeDP)

            ' The value labels get no caption here, so they stay blank until other code writes
            ' into them.
            myLabel5.ControlBuilder.SetControl(New Point(100, 30), New Size(74, 23), AnchorLayouts.AnchorTopLeft)

            myLabel6.ControlBuilder.SetControl(New Point(100, 50), New Size(74, 23), AnchorLayouts.AnchorTopLeft)

            myLabel7.ControlBuilder.SetControl(New Point(100, 70), New Size(74, 23), AnchorLayouts.AnchorTopLeft)

            myLabel8.ControlBuilder.SetControl(New Point(100, 90), New Size(74, 23), AnchorLayouts.AnchorTopLeft)

            ' These buttons sit inside the group box at x 380 and are anchored top-right, so they
            ' follow the box's right edge when it widens.
            myButton1.ControlBuilder.SetControl(New Point(380, 32), New Size(35, 30), AnchorLayouts.AnchorTopRight)

            myButton2.ControlBuilder.SetControl(New Point(380, 67), New Size(35, 30), AnchorLayouts.AnchorTopRight)

            myLabel9.ControlBuilder.SetControl(New Point(3, 164), New Size(74, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacePickoneormoreitemstoRollBackDP, FontStyle.Bold)

            myTreeView1.ControlBuilder.SetControl(New Point(0, 179), New Size(450, 254), AnchorLayouts.AnchorAllSides)

            ' All covers x 16 to 70 and None starts at 73. Copy is set apart at 182, with RollBack
            ' (280 to 354) and Cancel (357 to 431) held at the bottom right.
            myButton5.ControlBuilder.SetControl(New Point(16, 457), New Size(54, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceAll)

            myButton6.ControlBuilder.SetControl(New Point(73, 457), New Size(54, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceNone)

            myButton7.ControlBuilder.SetControl(New Point(182, 457), New Size(54, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceCopy)

            myButton3.ControlBuilder.SetControl(New Point(280, 457), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRollBack)

            myButton4.ControlBuilder.SetControl(New Point(357, 457), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

            ' The status label spans x 2 to 320, which is where the progress bar begins on the
            ' same bottom row.
            myLabel1.ControlBuilder.SetControl(New Point(2, 507), New Size(318, 16), AnchorLayouts.AnchorBottomLeftRight)

            myProgressBar1.Builder.SetControl(New Point(320, 509), New Size(115, 14), AnchorLayouts.AnchorBottomLeftRight)


            ' RollBack is enabled unless the application setting turns rollback off. None of these
            ' buttons has a DialogResult, so their effects come from handlers elsewhere.
            myButton3.Enabled = Not Helpers.AppHelper.SettingDisableRollBack


            ' --- Add control to the groupbox
            myGroupBox1.Controls.Add(myLabel10)
            myGroupBox1.Controls.Add(myLabel2)
            myGroupBox1.Controls.Add(myLabel3)
            myGroupBox1.Controls.Add(myLabel4)
            myGroupBox1.Controls.Add(myLabel5)
            myGroupBox1.Controls.Add(myLabel6)
            myGroupBox1.Controls.Add(myLabel7)
            myGroupBox1.Controls.Add(myLabel8)
            myGroupBox1.Controls.Add(myButton1)
            myGroupBox1.Controls.Add(myButton2)

            ' --- Set treeview form property's
            myTreeView1.CheckBoxes = True
            ' Check boxes let each node be ticked for rollback, and with no image list the nodes
            ' are drawn without icons.
            myTreeView1.ImageList = Nothing

            ' --- Set button image
            myButton1.Image = My.Resources.Resource1.up
            myButton2.Image = My.Resources.Resource1.down

            ' --- Set button name
            myButton1.Name = LabelStrings.LabelText002
            ' The Up/Down buttons take their Name values from LabelStrings, so any code that tells
            ' them apart by Name must use the same constants.
            myButton2.Name = LabelStrings.LabelText003

            ' --- Set statusbar
            myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

            ' The tree view and the arrow buttons are out of the tab cycle, so Tab runs All, None,
            ' Copy, RollBack, Cancel (TabIndex 1 to 5).
            myTreeView1.TabStop = False
            myButton1.TabStop = False
            myButton2.TabStop = False

            ' --- Set TabIndex
            myButton5.TabIndex = 1
            myButton6.TabIndex = 2
            myButton7.TabIndex = 3
            myButton3.TabIndex = 4
            myButton4.TabIndex = 5


            ' --- Add controls to dialog
            Controls.Add(myMenStrip)
            Controls.Add(myProgressBar1)
            Controls.Add(myLabel1)
            Controls.Add(myStatusStrip1)
            Controls.Add(myTreeView1)
            Controls.Add(myGroupBox1)
            Controls.Add(myButton3)
            Controls.Add(myButton4)
            Controls.Add(myButton5)
            Controls.Add(myButton6)
            Controls.Add(myButton7)
            Controls.Add(myLabel9)

            PerformLayout()
        End Sub
        ''' <summary>
        ''' Builds the event-search dialog: a description text box in a group box, then Change Event
        ''' Log, Search and Cancel buttons, a "Found" caption and a results list filling the rest.
        ''' </summary>
        Public Sub FillSearchEvent()
            ClientSize = New Size(550, 450)
            Text = InterfaceStrings2.strFrInterfaceSpaceSearchanEventviewerEvent
            MinimumSize = New Size(550, 450)

            ' --- Set textbox, labels, listview
            myGroupBox1.FScs.SetControl(New Point(0, 28), New Size(550, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSearchonDescription, FontStyle.Bold)

            ' The box covers x 20 to 529 in the 550 px group box. Its left-right anchor widens it
            ' with the group box, which is itself anchored left and right.
            myTextbox1.Builder.SetControl(New Point(20, 28), New Size(509, 20), AnchorLayouts.AnchorLeftRight)

            ' The three buttons sit on one row at y 118 (x 210, 350, 430), just under the group
            ' box that ends at y 98, and follow the right edge.
            myButton1.ControlBuilder.SetControl(New Point(210, 118), New Size(134, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceChangeEventLog)

            myButton2.ControlBuilder.SetControl(New Point(350, 118), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceSearch)

            myButton3.ControlBuilder.SetControl(New Point(430, 118), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCancel)

            myLabel1.ControlBuilder.SetControl(New Point(3, 144), New Size(74, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFoundDP, FontStyle.Bold)

            ' This two-line caption (80x40) sits left of the button row at y 103.
            myLabel2.ControlBuilder.SetControl(New Point(7, 103), New Size(80, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSearchinEventLog)

            myListView1.ControlBuilder.SetControl(New Point(0, 160), New Size(550, 268), AnchorLayouts.AnchorAllSides)


            ' --- Add control to the groupbox
            myGroupBox1.Controls.Add(myTextbox1)
            ' --- Set statusbar
            myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

            ' --- Add controls to form
            Controls.Add(myMenStrip)
            Controls.Add(myStatusStrip1)
            Controls.Add(myListView1)
            Controls.Add(myGroupBox1)
            Controls.Add(myButton1)
            Controls.Add(myButton2)
            Controls.Add(myButton3)
            Controls.Add(myLabel1)
            Controls.Add(myLabel2)

            ' The group box takes TabIndex 1, so Tab enters the search text box before the three
            ' buttons.
            myListView1.TabStop = False
            myGroupBox1.TabIndex = 1
            myButton1.TabIndex = 2
            myButton2.TabIndex = 3
            myButton3.TabIndex = 4

            PerformLayout()
        End Sub

#End Region


#Region "FormMergeEventViewers"
        ''' <summary>
        ''' Builds the merge dialog with Source and Target group boxes, each holding a path text box
        ''' and a Find button, plus Merge and Cancel. No status strip or menu strip is added to this
        ''' layout.
        ''' </summary>
        Public Sub FillMergeViewers()
            ClientSize = New Size(400, 250)
            MinimumSize = New Size(400, 250)
            Text = InterfaceStrings2.strFrInterfaceSpaceMergeEventViewers


            ' --- Set group box, labels, textbox
            myGroupBox1.FScs.SetControl(New Point(0, 22), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSource, FontStyle.Bold)

            ' In each group the text box covers x 12 to 292 and Find covers 307 to 381, leaving a
            ' 19 px right margin in the 400 px box.
            myTextbox1.Builder.SetControl(New Point(12, 27), New Size(280, 20), AnchorLayouts.AnchorTopLeftRight)

            myButton1.ControlBuilder.SetControl(New Point(307, 26), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)

            myGroupBox2.FScs.SetControl(New Point(0, 102), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceTarget, FontStyle.Bold)

            myTextbox2.Builder.SetControl(New Point(12, 27), New Size(280, 20), AnchorLayouts.AnchorTopLeftRight)

            myButton2.ControlBuilder.SetControl(New Point(307, 26), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)

            ' Merge (x 200 to 284) and Cancel (290 to 364) end at y 223, 27 px above the 250 px
            ' client bottom, and stay pinned there when the form grows.
            myButton3.ControlBuilder.SetControl(New Point(200, 200), New Size(84, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceMerge)

            myButton4.ControlBuilder.SetControl(New Point(290, 200), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)


            myGroupBox1.Controls.Add(myButton1)
            myGroupBox1.Controls.Add(myTextbox1)

            myGroupBox2.Controls.Add(myButton2)
            myGroupBox2.Controls.Add(myTextbox2)


            ' --- Set TabIndex property
            myTextbox1.TabIndex = 1
            ' TabIndex is compared only among controls in the same container. Each text box comes
            ' before its Find button inside its group box, and Merge and Cancel follow on the
            ' form.
            myButton1.TabIndex = 2
            myTextbox2.TabIndex = 3
            myButton2.TabIndex = 4
            myButton3.TabIndex = 5
            myButton4.TabIndex = 6

            ' --- Set find button names
            myButton1.Name = LabelStrings.LabelText064
            ' Both Find buttons get distinct Name values from LabelStrings, so code handling both
            ' can tell which group was clicked. FillCompare uses the same two constants.
            myButton2.Name = LabelStrings.LabelText065


            Controls.Add(myGroupBox1)
            Controls.Add(myGroupBox2)
            Controls.Add(myButton3)
            Controls.Add(myButton4)

            PerformLayout()
        End Sub
#End Region


#Region "FormCompare"
        ''' <summary>
        ''' Builds the two-group comparison dialog. It reuses the merge dialog's group-box pattern
        ''' and adds a caption and a list of shared members between the groups and OK/Cancel, with a
        ''' menu strip and a status strip.
        ''' </summary>
        Public Sub FillCompare()
            ClientSize = New Size(400, 550)
            MinimumSize = New Size(400, 550)
            Text = InterfaceStrings2.strFrInterfaceSpaceCompareEffmemOfTwoGroups

            ' --- Set group box, labels, textbox

            myGroupBox1.FScs.SetControl(New Point(0, 25), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceGroupOne, FontStyle.Bold)

            myTextbox1.Builder.SetControl(New Point(12, 27), New Size(280, 20), AnchorLayouts.AnchorTopLeftRight)

            myButton1.ControlBuilder.SetControl(New Point(307, 26), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)

            ' --- ----------------- Group one -------------------

            myGroupBox2.FScs.SetControl(New Point(0, 100), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceGroupTwo, FontStyle.Bold)

            myTextbox2.Builder.SetControl(New Point(12, 27), New Size(280, 20), AnchorLayouts.AnchorTopLeftRight)

            myButton2.ControlBuilder.SetControl(New Point(307, 26), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)

            ' --- ----------------- Group two -------------------

            myLabel1.ControlBuilder.SetControl(New Point(13, 180), New Size(440, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceTheGroupsHaveEffMembersInCommon)

            ' The result list runs from y 200 to 472, leaving room for OK and Cancel at y 490, and
            ' grows on every side with the form.
            myListView1.ControlBuilder.SetControl(New Point(0, 200), New Size(400, 272), AnchorLayouts.AnchorAllSides)

            myButton3.ControlBuilder.SetControl(New Point(200, 490), New Size(84, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)

            myButton4.ControlBuilder.SetControl(New Point(290, 490), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

            ' --- Set statusbar
            myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

            ' --- Add control to the groupbox
            myGroupBox1.Controls.Add(myButton1)
            myGroupBox1.Controls.Add(myTextbox1)

            myGroupBox2.Controls.Add(myButton2)
            myGroupBox2.Controls.Add(myTextbox2)

            ' --- Set TabIndex property
            myTextbox1.TabIndex = 1
            myButton1.TabIndex = 2
            myTextbox2.TabIndex = 3
            myButton2.TabIndex = 4
            myButton3.TabIndex = 5
            myButton4.TabIndex = 6

            ' --- Set find button names
            myButton1.Name = LabelStrings.LabelText064
            myButton2.Name = LabelStrings.LabelText065


            Controls.Add(myStatusStrip1)
            Controls.Add(myMenStrip)
            Controls.Add(myGroupBox1)
            Controls.Add(myGroupBox2)
            Controls.Add(myLabel1)
            Controls.Add(myListView1)
            Controls.Add(myButton3)
            Controls.Add(myButton4)

            PerformLayout()
        End Sub
#End Region


#Region "FormClearDeleteEventViewer"
        ''' <summary>
        ''' Builds one dialog for both clearing and deleting a log. FormType selects the action text
        ''' and title, and the check box reuses that title as its caption.
        ''' </summary>
        Public Sub FillClearDeleteEventViewer()

            ClientSize = New Size(400, 158)
            MinimumSize = New Size(400, 158)

            ' If neither FormType flag is set, the action button stays blank and the form keeps
            ' whatever title it already had.
            Dim actionButtonText As String = String.Empty
            ' Clear is tested first, so if both flags were set the dialog would read as Clear.
            If FormType.TypeIsEventViewerAndClear Then
                actionButtonText = InterfaceStrings2.strFrInterfaceClear
                Text = InterfaceStrings2.strFrInterfaceSpaceClearEventViewer
            ElseIf FormType.TypeIsEventViewerAndDelete Then
                actionButtonText = InterfaceStrings2.strFrInterfaceDelete
                Text = InterfaceStrings2.strFrInterfaceSpaceDeleteEventViewer
            End If

            ' --- Set group box, labels, textbox
            myGroupBox1.FScs.SetControl(New Point(0, 22), New Size(400, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceLogfileonComputerDP, FontStyle.Bold)

            myTextbox1.Builder.SetControl(New Point(12, 27), New Size(280, 20), AnchorLayouts.AnchorTopLeftRight)

            myButton1.ControlBuilder.SetControl(New Point(307, 26), New Size(74, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)

            ' The action caption chosen above is passed in here, so this call must stay after the
            ' If block.
            myButton3.ControlBuilder.SetControl(New Point(210, 112), New Size(74, 23), AnchorLayouts.AnchorBottomRight, actionButtonText)

            myButton4.ControlBuilder.SetControl(New Point(290, 112), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

            ' The log is cleared or deleted only while this box is ticked.
            myCheckBox1.ControlBuilder.SetControl(New Point(12, 115), New Size(190, 20), AnchorLayouts.AnchorBottomLeft, Text)

            ' --- Add control to the groupbox
            myGroupBox1.Controls.Add(myButton1)
            myGroupBox1.Controls.Add(myTextbox1)

            ' --- Set TabIndex property
            myGroupBox1.TabIndex = 1
            ' The Find button sits inside the group box, so its index orders it only there. On the
            ' form, the action button (3) and Cancel (4) follow the group box (1).
            myButton1.TabIndex = 2
            myButton3.TabIndex = 3
            myButton4.TabIndex = 4

            ' --- Add control to form
            Controls.Add(myGroupBox1)
            Controls.Add(myButton3)
            Controls.Add(myButton4)
            Controls.Add(myCheckBox1)
            PerformLayout()

        End Sub
#End Region


#Region "FormEventCopy"
        ''' <summary>
        ''' Builds a read-only view for copying an event's text: a rich text box fills the area
        ''' under the menu strip.
        ''' </summary>
        Public Sub FillEventCopy()
            ' This is the only layout that constructs its control. Each call makes a new rich text
            ' box before giving it bounds.
            myRichTextBox1 = New myRichTextBox
            ClientSize = New Size(465, 570)
            Text = InterfaceStrings2.strFrInterfaceSpaceEventopenedforCopy

            ' --- Set richtext box
            myRichTextBox1.Builder.SetControl(New Point(0, 24), New Size(465, 545), AnchorLayouts.AnchorAllSides)

            myRichTextBox1.Multiline = True
            myRichTextBox1.ReadOnly = True
            ' With wrapping off and both scroll bars on, long lines keep their layout and scroll
            ' sideways instead of reflowing.
            myRichTextBox1.WordWrap = False
            myRichTextBox1.ScrollBars = RichTextBoxScrollBars.Both
            ' Read-only text boxes draw with the system control colour unless BackColor is set, so
            ' white keeps the text on a plain page.
            myRichTextBox1.BackColor = Color.White

            ' --- Add controls to dialog
            Controls.Add(myMenStrip)
            Controls.Add(myRichTextBox1)

            PerformLayout()
        End Sub
#End Region
    End Class
End Namespace

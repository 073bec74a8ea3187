' Builds the contents of FormSecond's prompt dialogs, with one Fill method for each kind of
' prompt. Each method sets the client size (usually also a minimum size), places controls through
' their SetControl builders at fixed pixel positions with anchors, and takes button captions from
' InterfaceStrings2. It gives every button a DialogResult, so a click closes a form shown with
' ShowDialog and leaves that value for the caller to read. Every method hides the title-bar
' control box, so the buttons are the only way out. Nothing clears Controls first, so each layout
' assumes one Fill call on a fresh form instance.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These fields are declared without New, so each is Nothing until assigned, and any Fill
    ''' method that touches one needs it set first. They are Public; the Fill methods only place and
    ''' add them, and none puts items into myListView1 or myListBox1.
    ''' </summary>
    Public myListView1 As myListView
    Public myButton3 As myButton
    Public myCheckBox1 As myCheckBox
    Public myLabel3 As myLabel
    Public myLabel4 As myLabel
    Public myListBox1 As myListBox
    Public myLinkLabel1 As myLinkLabel

#Region "Procedires de creare a elementelor in forme"

    ''' <summary>
    ''' This three-way prompt returns a different DialogResult per button (buy = Yes, enter license
    ''' = Cancel, continue trial = OK), so callers must tell the outcomes apart by those values
    ''' rather than by captions.
    ''' </summary>
    Public Sub FillAskReminder()
        Me.ClientSize = New Size(464, 250) ' width, height
        ' FixedSingle and no MinimumSize mean this dialog is not resizable, unlike most layouts
        ' below, so its anchors only matter if the size is changed in code.
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceReminder

        Dim myPictureBox1 As New myPictureBox
        Dim myPictureBox2 As New myPictureBox
        ' The two picture boxes are created here rather than kept in fields, so the logo and
        ' divider exist only inside this form's Controls.
        myPictureBox1.Builder.SetControl(New Point(4, 4), New Size(456, 81), AnchorLayouts.AnchorTopLeftRight)
        myLabel1.ControlBuilder.SetControl(New Point(12, 110), New Size(435, 70), AnchorLayouts.AnchorTopLeftRight)
        ' The buttons are 104 wide at x 128, 234 and 340, which leaves 2 px gaps; the last ends at
        ' 444, 20 px inside the 464 client width.
        myButton1.ControlBuilder.SetControl(New Point(128, 202), New Size(104, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceBuyLicenses)
        myButton2.ControlBuilder.SetControl(New Point(234, 202), New Size(104, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceEnterLicense)
        myButton3.ControlBuilder.SetControl(New Point(340, 202), New Size(104, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceContinueTrial)
        myPictureBox2.Builder.SetControl(New Point(4, 176), New Size(456, 4), AnchorLayouts.AnchorTopLeftRight)

        myButton1.DialogResult = Windows.Forms.DialogResult.Yes
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel
        myButton3.DialogResult = Windows.Forms.DialogResult.OK

        ' Without the control box the user cannot dismiss the prompt from the title bar and must
        ' choose one of the three buttons.
        ControlBox = False
        ' AutoSize is off so the label keeps its 435 x 70 box and wraps long text instead of
        ' growing past the form edge.
        myLabel1.AutoSize = False

        myPictureBox1.BorderStyle = BorderStyle.Fixed3D
        myPictureBox1.Image = My.Resources.Resource1.aduc_logo
        myPictureBox2.Image = My.Resources.Resource1.BlueLine

        ' Tab order starts at the buy button, so it is the first button reached by Tab among the
        ' three.
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        myButton3.TabIndex = 3

        Me.Controls.Add(myPictureBox1)
        Me.Controls.Add(myPictureBox2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)

        Me.PerformLayout()
    End Sub

    ' realizeaza formu-l de categorie PickPath
    Public Sub FillPickPath()
        Me.ClientSize = New Size(465, 553) ' width, height
        Me.MinimumSize = New Size(465, 553) ' width, height

        ' labels and textboxes -----------------------------
        myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(230, 14), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceARestoreLocationcouldnotbeestablished)
        ' The tree view spans the full 465 px width from y 74 to 474 and is anchored on all sides.
        ' As the form grows, it stretches while the bottom-anchored buttons move down, so the 26
        ' px gap to the buttons at y 500 stays the same.
        myTreeView1.ControlBuilder.SetControl(New Point(0, 74), New Size(465, 400), AnchorLayouts.AnchorAllSides)

        ' buttons ------------------------
        myButton1.ControlBuilder.SetControl(New Point(264, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        ' 264 + 75 = 339 leaves a 6 px gap before Cancel at 345, and 345 + 75 = 420 leaves a 45 px
        ' right margin that the right anchor preserves on resize.
        myButton2.ControlBuilder.SetControl(New Point(345, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        ' seteaza proprietatile

        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        ' Taking the tree view out of the tab order makes Tab cycle only between the two buttons.
        myTreeView1.TabStop = False

        ' adding fields
        Me.ControlBox = False


        ' Controls added earlier sit higher in the z-order, so the tree view is drawn above the
        ' label and buttons wherever they overlap.
        Me.Controls.Add(myTreeView1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub ' realizeaza formu-l de categorie AdFound

    ''' <summary>
    ''' Uses the same geometry as FillPickPath, with a list view in place of the tree view plus a
    ''' window title; the list is anchored on all sides and the buttons bottom-right, so both follow
    ''' a resize.
    ''' </summary>
    Public Sub FillAdFound()
        Me.ClientSize = New Size(465, 553) ' width, height
        Me.MinimumSize = New Size(465, 553) ' width, height
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceFoundasanActiveObjectinyourActiveDirectory


        myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(230, 14), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceThefollowingobjectwasfoundasanactiveobject)
        myListView1.ControlBuilder.SetControl(New Point(0, 74), New Size(465, 400), AnchorLayouts.AnchorAllSides)

        myButton1.ControlBuilder.SetControl(New Point(264, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(345, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        ' As in FillPickPath, keyboard focus moves only between OK and Cancel, not into the list.
        myListView1.TabStop = False

        ' adding fields
        Me.ControlBox = False
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' The layout matches FillAdFound, but the first button is captioned Restore while still
    ''' returning OK, so callers treat OK as the restore choice.
    ''' </summary>
    Public Sub FillDelFound()
        Me.ClientSize = New Size(465, 553) ' width, height
        Me.MinimumSize = New Size(465, 553) ' width, height
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceFoundasDeletedObjectinyourActiveDirectory

        myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(230, 14), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceheobjectwasfoundasadeletedobject)
        myListView1.ControlBuilder.SetControl(New Point(0, 74), New Size(465, 400), AnchorLayouts.AnchorAllSides)

        myButton1.ControlBuilder.SetControl(New Point(264, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRestore)
        myButton2.ControlBuilder.SetControl(New Point(345, 500), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1


        myListView1.TabStop = False
        ' adding fields
        Me.ControlBox = False
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Shows text in a read-only, scrollable text box with a single OK button.
    ''' </summary>
    Public Sub FillOutputboxMessage()
        Me.ClientSize = New Size(400, 300) ' width, height
        Me.MinimumSize = New Size(400, 300) ' width, height


        ' 31.12.08
        myTextbox1.Builder.SetControl(New Point(10, 30), New Size(380, 200), AnchorLayouts.AnchorAllSides)
        ' The button ends at x 375 (25 px from the 400 px edge) and at y 274 (26 px above the
        ' bottom), and its bottom-right anchor keeps those margins when the form is enlarged.
        myButton1.ControlBuilder.SetControl(New Point(290, 251), New Size(85, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        ' 31.12.08

        ' seteaza proprietatile
        myTextbox1.Multiline = True
        myTextbox1.ReadOnly = True
        ' Matching the form's background makes the read-only box look like part of the dialog
        ' surface rather than an editable field.
        myTextbox1.BackColor = Me.BackColor
        ' Multiline text taller than the 200 px box scrolls vertically; there is no horizontal
        ' bar, so long lines wrap.
        myTextbox1.ScrollBars = ScrollBars.Vertical

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        ' With one button at TabIndex 0, it is the first control reached by Tab.
        myButton1.TabIndex = 0

        ' adding fields
        Me.Controls.Add(myTextbox1)
        Me.Controls.Add(myButton1)
        Me.PerformLayout()
    End Sub ' realizeaza formu-l de categorie Message box

    ''' <summary>
    ''' Builds the same read-only text box and OK button layout as FillOutputboxMessage, with
    ''' identical sizes, anchors and properties.
    ''' </summary>
    Public Sub FillMessageBox()
        Me.ClientSize = New Size(400, 300) ' width, height
        Me.MinimumSize = New Size(400, 300) ' width, height

        '-----------------------------
        myTextbox1.Builder.SetControl(New Point(10, 30), New Size(380, 200), AnchorLayouts.AnchorAllSides)
        myButton1.ControlBuilder.SetControl(New Point(290, 251), New Size(85, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)

        ' seteaza proprietatile
        myTextbox1.Multiline = True
        myTextbox1.ReadOnly = True
        myTextbox1.BackColor = Me.BackColor
        myTextbox1.ScrollBars = ScrollBars.Vertical

        Me.ControlBox = False
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton1.TabIndex = 0

        ' adding fields
        Me.Controls.Add(myTextbox1)
        Me.Controls.Add(myButton1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' A Yes/No question whose Yes button returns OK and No returns Cancel, so callers must test
    ''' for OK and Cancel, not Yes and No.
    ''' </summary>
    Public Sub FillIsFilled()
        Me.ClientSize = New Size(280, 200) ' width, height
        Me.MinimumSize = New Size(280, 200) ' width, height

        myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(230, 100), AnchorLayouts.AnchorTopLeft)
        ' All controls are anchored top-left, so enlarging the form past 280 x 200 only adds empty
        ' space to the right and bottom.
        myButton1.ControlBuilder.SetControl(New Point(104, 141), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        myButton2.ControlBuilder.SetControl(New Point(184, 141), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNo)

        ' Without AutoSize the label keeps its 230 x 100 area and wraps the question text inside
        ' it.
        myLabel1.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1


        ' adding fields
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub ' realizeaza formu-l de categorie IsFillEd

    ''' <summary>
    ''' Stacks a heading, a list box, three text labels and the buttons down the form: label1 at
    ''' 30-70, list 80-240, label2 250-310, label3 330-390, label4 390-410 and buttons 420-443
    ''' inside the 460 px height.
    ''' </summary>
    Public Sub FillAskRules()
        Me.ClientSize = New Size(380, 460) ' width, height
        Me.MinimumSize = New Size(380, 460) ' width, height


        myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(354, 40), AnchorLayouts.AnchorTopLeft)
        ' The list box is placed through FScs.SetControl with the same point, size and anchor
        ' arguments the other controls pass to ControlBuilder.SetControl.
        myListBox1.FScs.SetControl(New Point(13, 80), New Size(354, 160), AnchorLayouts.AnchorTopLeft)
        myLabel2.ControlBuilder.SetControl(New Point(13, 250), New Size(354, 60), AnchorLayouts.AnchorTopLeft)
        myLabel3.ControlBuilder.SetControl(New Point(13, 330), New Size(354, 60), AnchorLayouts.AnchorTopLeft)
        myLabel4.ControlBuilder.SetControl(New Point(13, 390), New Size(354, 20), AnchorLayouts.AnchorTopLeft)
        myButton1.ControlBuilder.SetControl(New Point(194, 420), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        myButton2.ControlBuilder.SetControl(New Point(284, 420), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)


        ' The list box is given a white background.
        myListBox1.BackColor = Color.White
        myLabel1.AutoSize = False

        myLabel2.AutoSize = False
        myLabel3.AutoSize = False
        ' All four labels have AutoSize off so each keeps its fixed height and the stacked
        ' positions above do not shift when text is longer.
        myLabel4.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myListBox1)
        Me.Controls.Add(myLabel2)
        Me.Controls.Add(myLabel3)
        Me.Controls.Add(myLabel4)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' A three-way choice for clearing inheritance: Copy returns OK, Remove returns Yes and Cancel
    ''' returns Cancel.
    ''' </summary>
    Public Sub FillClearInheritance()
        Me.ClientSize = New Size(320, 220) ' width, height
        Me.MinimumSize = New Size(320, 220) ' width, height

        myLabel1.ControlBuilder.SetControl(New Point(13, 30), New Size(280, 150), AnchorLayouts.AnchorTopLeft)
        myButton1.ControlBuilder.SetControl(New Point(44, 181), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCopy)
        myButton2.ControlBuilder.SetControl(New Point(124, 181), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceRemove)
        myButton3.ControlBuilder.SetControl(New Point(204, 181), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        ' Four localized sentences are joined with vbCrLf and two Chr(13) between each pair. Since
        ' + binds tighter than & in VB, "Chr(13) + next string" is joined first, but the result is
        ' the same character sequence.
        myLabel1.Text = InterfaceStrings2.strFrInterfacechildobjectswillnolongerbeappliedtothisobject & _
            vbCrLf + Chr(13) & Chr(13) + InterfaceStrings2.strFrInterfaceTocopythepermissionentriesthatwerepreviouslyapplied & _
            vbCrLf + Chr(13) & Chr(13) + InterfaceStrings2.strFrInterfaceToremovethepermissionentriesthatwerepreviouslyapplied & _
            vbCrLf + Chr(13) & Chr(13) + InterfaceStrings2.strFrInterfaceTocancelthisactionclickCancel
        ' The 280 x 150 label is fixed so the multi-paragraph text wraps inside it above the
        ' buttons at y 181.
        myLabel1.AutoSize = False

        Me.ControlBox = False

        'buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        ' Callers have to read Yes, not OK, as the remove choice, because the captions and result
        ' values do not match by name.
        myButton2.DialogResult = Windows.Forms.DialogResult.Yes
        myButton3.DialogResult = Windows.Forms.DialogResult.Cancel


        myButton1.TabIndex = 0
        myButton2.TabIndex = 1
        myButton3.TabIndex = 2

        'formam
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)
        Me.PerformLayout()

    End Sub ' realizeaza formu-l de categorie Dialog

    ''' <summary>
    ''' A warning with a "find out more" link and a "don't ask again" checkbox beside OK and Cancel.
    ''' </summary>
    Public Sub FillAskObsoleteWarning()
        Me.ClientSize = New Size(400, 220) ' width, height
        Me.MinimumSize = New Size(400, 220) ' width, height

        myLabel1.ControlBuilder.SetControl(New Point(13, 20), New Size(374, 120), AnchorLayouts.AnchorTopLeft)
        ' This call passes AnchorStyles.Left directly instead of an AnchorLayouts value; the link
        ' sits at x 160-220, y 142, just below the 20-140 label.
        myLinkLabel1.FScs.SetControl(New Point(160, 142), New Size(60, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceFindOutMore)
        ' The checkbox at y 186 sits level with the buttons at y 181 on the left side of the same
        ' row.
        myCheckBox1.ControlBuilder.SetControl(New Point(20, 186), New Size(70, 17), AnchorStyles.Left, InterfaceStrings2.strFrInterfaceDontAskAgain)
        myButton1.ControlBuilder.SetControl(New Point(224, 181), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(304, 181), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        myLabel1.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        ' adding fields to form Obsolete dialog
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myLinkLabel1)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' A notice with a framed message and a single OK button.
    ''' </summary>
    Public Sub FillAskSubnet()
        Me.ClientSize = New Size(400, 190) ' width, height
        Me.MinimumSize = New Size(400, 190) ' width, height

        myGroupBox1.FScs.SetControl(New Point(2, 2), New Size(396, 120), AnchorLayouts.AnchorTopLeft)
        myLabel1.ControlBuilder.SetControl(New Point(13, 25), New Size(374, 90), AnchorLayouts.AnchorTopLeft)
        myButton1.ControlBuilder.SetControl(New Point(304, 151), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceOk)

        myLabel1.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        ' Once the label is added to the group box, its location is relative to the box, so (13,
        ' 25) inside a box at (2, 2) appears at (15, 27) on the form.
        myGroupBox1.Controls.Add(myLabel1)


        ' adding fields
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myButton1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' A confirmation with a framed message, a "don't ask this question again" checkbox below the
    ''' frame, and Continue (OK) and Cancel buttons.
    ''' </summary>
    Public Sub FillAsk()
        Me.ClientSize = New Size(320, 260) ' width, height
        Me.MinimumSize = New Size(320, 260) ' width, height

        ' The group box fills y 10-160 and the label inside it takes 10-140 of its 150 px. The
        ' checkbox is at 170 and the buttons at 211-234, leaving 26 px to the 260 px bottom.
        myGroupBox1.FScs.SetControl(New Point(3, 10), New Size(314, 150), AnchorLayouts.AnchorAllSides)
        myLabel1.ControlBuilder.SetControl(New Point(13, 10), New Size(290, 130), AnchorLayouts.AnchorTopBottomLeft)
        myCheckBox1.ControlBuilder.SetControl(New Point(13, 170), New Size(280, 20), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfacedontaskthisquestionagain)
        myButton1.ControlBuilder.SetControl(New Point(134, 211), New Size(77, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceContinue)
        ' The buttons and checkbox are anchored bottom-left, so on resize they stay a fixed
        ' distance above the bottom edge while the group box stretches.
        myButton2.ControlBuilder.SetControl(New Point(214, 211), New Size(75, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceCancel)

        myLabel1.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        ' The label is parented to the group box and its top-bottom-left anchor is measured
        ' against the box, so it grows in height with the frame.
        myGroupBox1.Controls.Add(myLabel1)

        ' adding fields
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub
    ''' <summary>
    ''' A small Yes/No prompt that returns Yes and No directly, with no minimum size set.
    ''' </summary>
    Public Sub FillDeleteShare()
        Me.ClientSize = New Size(275, 115)

        myButton1.ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        myButton2.ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNo)
        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)


        myLabel1.AutoSize = False
        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.Yes
        myButton2.DialogResult = Windows.Forms.DialogResult.No

        ' Tab order starts at 1 here instead of 0; the relative order still puts Yes before No.
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        ' adding fields
        Me.Controls.Add(myButton1)

        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Uses FillAsk's frame and button geometry without the checkbox; Yes and No return OK and
    ''' Cancel.
    ''' </summary>
    Public Sub FillAskProhibit()

        Me.ClientSize = New Size(320, 260) ' width, height
        Me.MinimumSize = New Size(320, 260) ' width, height

        myGroupBox1.FScs.SetControl(New Point(3, 10), New Size(314, 150), AnchorLayouts.AnchorAllSides)
        myLabel1.ControlBuilder.SetControl(New Point(13, 10), New Size(290, 130), AnchorLayouts.AnchorTopBottomLeft)
        myButton1.ControlBuilder.SetControl(New Point(134, 211), New Size(77, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceYes)
        myButton2.ControlBuilder.SetControl(New Point(214, 211), New Size(75, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceNo)

        myLabel1.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        myGroupBox1.Controls.Add(myLabel1)

        ' adding fields
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub


    ''' <summary>
    ''' Uses the same frame as FillAskProhibit but only one button, OK, placed at the right-hand
    ''' position x 214.
    ''' </summary>
    Public Sub FillAskSendMessage()

        Me.ClientSize = New Size(320, 260) ' width, height
        Me.MinimumSize = New Size(320, 260) ' width, height


        myGroupBox1.FScs.SetControl(New Point(3, 10), New Size(314, 150), AnchorLayouts.AnchorAllSides)
        myLabel1.ControlBuilder.SetControl(New Point(13, 10), New Size(290, 130), AnchorLayouts.AnchorTopBottomLeft)
        myButton1.ControlBuilder.SetControl(New Point(214, 211), New Size(75, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceOk)

        myLabel1.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        myGroupBox1.Controls.Add(myLabel1)

        ' adding fields
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myButton1)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' A shorter version of the framed prompt: the group box is 130 tall, so the buttons sit at y
    ''' 171-194 within the 220 px height. OK returns OK and Cancel returns Cancel.
    ''' </summary>
    Public Sub FillAskInstallPrinter()

        Me.ClientSize = New Size(320, 220) ' width, height
        Me.MinimumSize = New Size(320, 220) ' width, height

        myGroupBox1.FScs.SetControl(New Point(3, 10), New Size(314, 130), AnchorLayouts.AnchorAllSides)
        ' The label starts 20 px into the box and ends at 120, 10 px above the group box's bottom
        ' edge.
        myLabel1.ControlBuilder.SetControl(New Point(13, 20), New Size(290, 100), AnchorLayouts.AnchorTopBottomLeft)
        myButton1.ControlBuilder.SetControl(New Point(134, 171), New Size(77, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(214, 171), New Size(75, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceCancel)

        myLabel1.AutoSize = False

        Me.ControlBox = False
        ' buttons
        myButton1.DialogResult = Windows.Forms.DialogResult.OK
        myButton2.DialogResult = Windows.Forms.DialogResult.Cancel

        myButton1.TabIndex = 0
        myButton2.TabIndex = 1

        myGroupBox1.Controls.Add(myLabel1)

        ' adding fields
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub ' realizeaza formu-l de categorie Dialog

#End Region

End Class
End Namespace

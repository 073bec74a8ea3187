' Builds the layouts for several Exchange-related variants of the shared FormSecond dialog: a
' resizable recipient preview for a dynamic distribution list, delivery restrictions for users and
' for other recipients, delivery options, and storage limits. Each method follows the same order:
' size and title the form, place shared control fields through their builder SetControl calls,
' give the option controls names from LabelStrings, nest them inside group boxes, then add the
' groups and buttons to the form and call PerformLayout. The methods draw on one shared set of
' fields (group boxes, list view, text boxes, buttons), so running two of them on one instance
' would move the same controls into new containers.
Imports System.ComponentModel
Imports System.Management
Imports Microsoft.Win32
Imports System.DirectoryServices

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lays out the recipient preview: a caption naming the inherited item, one list that fills
    ''' most of the window, an OK button and the status and menu strips. Unlike the other layouts
    ''' here, this one can be resized.
    ''' </summary>
    Public Sub FillExchangeDisListPreview()

        ' The window opens at 500 by 500 and the minimum size keeps it from being shrunk below
        ' that, so the controls placed below never overlap at the smallest size.
        Me.ClientSize = New System.Drawing.Size(500, 500)
        Me.MinimumSize = New System.Drawing.Size(500, 500)

        Me.Text = Localization.InterfaceStrings2.strFrInterfaceRecipientsof(InheritedItem.Text)

        ' The label is 20 high at y 30, so the list starting at y 50 sits right below it and runs
        ' down to y 430. The OK button at y 445 therefore clears the bottom of the list.
        myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(10, 30), New System.Drawing.Size(480, 20), Localization.AnchorLayouts.AnchorTopLeft, _
            Localization.InterfaceStrings2.strFrInterfaceThisdynamicdistributionlistcontainsDP)
        ' The list is anchored on all sides, so it takes up all the growth when the window is
        ' enlarged, while the OK button stays pinned to the bottom-right corner.
        myListView1.ControlBuilder.SetControl(New System.Drawing.Point(10, 50), New System.Drawing.Size(480, 380), Localization.AnchorLayouts.AnchorAllSides)
        myButton1.ControlBuilder.SetControl(New System.Drawing.Point(410, 445), New System.Drawing.Size(72, 21), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)

        ' The status label is put into the strip before the strip itself is added to the form.
        myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {myToolStripStatusLabel1})

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myButton1)
        ' PerformLayout runs once after every control is in place, so the anchor layouts are
        ' applied in a single pass.
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Lays out delivery restrictions with three stacked groups: sending size (radio buttons 1 and
    ''' 2 plus text box 1), receiving size (radio buttons 3 and 4 plus text box 2), and message
    ''' restrictions (label, check box, radio buttons 5 to 7, a list, and Add and Remove buttons).
    ''' </summary>
    Public Sub FillExchangeDelRestUser()
        ' Radio buttons 3 to 7 get new instances before any SetControl call touches them. Radio
        ' buttons 1 and 2 and the other controls are used in whatever state they already have.
        myRadioButton3 = New myRadioButton
        myRadioButton4 = New myRadioButton
        myRadioButton5 = New myRadioButton
        myRadioButton6 = New myRadioButton
        myRadioButton7 = New myRadioButton

        ' The fixed 384 by 460 client area and the FixedSingle border stop the user from resizing,
        ' so the pixel positions below are final.
        Me.ClientSize = New System.Drawing.Size(384, 460)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceDeliveryRestrictions

        ' The groups are stacked with 6-pixel gaps: y 4 to 64, y 70 to 130, and y 136 to 402. The
        ' OK and Cancel row at y 420 therefore sits below the last group.
        myGroupBox1.FScs.SetControl(New System.Drawing.Point(4, 4), New System.Drawing.Size(376, 60), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSendingmessagesize, System.Drawing.FontStyle.Bold)
        ' Within each size group, the default-limit choice sits at x 20, the maximum choice at x
        ' 180, and its kilobyte text box at x 280. The box is set 2 pixels higher than the radio
        ' button so the two line up.
        myRadioButton1.Builder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(81, 17), Localization.InterfaceStrings2.strFrInterfaceUsedefaultlimit)
        myRadioButton2.Builder.SetControl(New System.Drawing.Point(180, 25), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceMaximumKBDP)
        myTextbox1.Builder.SetControl(New System.Drawing.Point(280, 23), New System.Drawing.Size(66, 17))

        myGroupBox2.FScs.SetControl(New System.Drawing.Point(4, 70), New System.Drawing.Size(376, 60), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceReceivingmessagesize, System.Drawing.FontStyle.Bold)
        myRadioButton3.Builder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(81, 17), Localization.InterfaceStrings2.strFrInterfaceUsedefaultlimit)
        myRadioButton4.Builder.SetControl(New System.Drawing.Point(180, 25), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceMaximumKBDP)
        myTextbox2.Builder.SetControl(New System.Drawing.Point(280, 23), New System.Drawing.Size(66, 17))

        myGroupBox3.FScs.SetControl(New System.Drawing.Point(4, 136), New System.Drawing.Size(376, 266), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceMessageRestrictions, System.Drawing.FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(65, 12), Localization.InterfaceStrings2.strFrInterfaceAcceptmessagesDP)
        myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 50), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfacefromauthenticatedusersonly)
        myRadioButton5.Builder.SetControl(New System.Drawing.Point(20, 70), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfacefromeveryone)
        myRadioButton6.Builder.SetControl(New System.Drawing.Point(20, 90), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceonlyfromDP)
        myRadioButton7.Builder.SetControl(New System.Drawing.Point(20, 110), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfacefromeveryoneexceptDP)
        ' The list spans x 20 to 290, so the Add and Remove buttons at x 300 sit 10 pixels to its
        ' right. Its bottom edge at y 250 stays inside the group's height of 266.
        myListView1.ControlBuilder.SetControl(New System.Drawing.Point(20, 130), New System.Drawing.Size(270, 120), Localization.AnchorLayouts.AnchorBottomRight)
        myButton3.ControlBuilder.SetControl(New System.Drawing.Point(300, 160), New System.Drawing.Size(64, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceAdd)
        myButton4.ControlBuilder.SetControl(New System.Drawing.Point(300, 200), New System.Drawing.Size(64, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceRemove)

        myButton1.ControlBuilder.SetControl(New System.Drawing.Point(219, 420), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New System.Drawing.Point(299, 420), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)

        ' Names come from LabelStrings keys, not literals. The same keys, LabelText004 to 010, go
        ' to the same radio button fields in the other two delivery layouts, so a name always
        ' identifies the same field.
        myRadioButton1.Name = Localization.LabelStrings.LabelText004
        myRadioButton2.Name = Localization.LabelStrings.LabelText005
        myRadioButton3.Name = Localization.LabelStrings.LabelText006
        myRadioButton4.Name = Localization.LabelStrings.LabelText007
        myRadioButton5.Name = Localization.LabelStrings.LabelText008
        myRadioButton6.Name = Localization.LabelStrings.LabelText009
        myRadioButton7.Name = Localization.LabelStrings.LabelText010

        ' WinForms makes radio buttons exclusive only among siblings in one container. Putting 1
        ' and 2, 3 and 4, and 5 to 7 in separate group boxes gives three independent choices
        ' instead of one seven-way choice.
        myGroupBox1.Controls.Add(myRadioButton1)
        myGroupBox1.Controls.Add(myRadioButton2)
        myGroupBox1.Controls.Add(myTextbox1)

        myGroupBox2.Controls.Add(myRadioButton3)
        myGroupBox2.Controls.Add(myRadioButton4)
        myGroupBox2.Controls.Add(myTextbox2)

        myGroupBox3.Controls.Add(myLabel1)
        myGroupBox3.Controls.Add(myCheckBox1)
        myGroupBox3.Controls.Add(myRadioButton5)
        myGroupBox3.Controls.Add(myRadioButton6)
        myGroupBox3.Controls.Add(myRadioButton7)
        myGroupBox3.Controls.Add(myListView1)
        myGroupBox3.Controls.Add(myButton3)
        myGroupBox3.Controls.Add(myButton4)

        ' Tab order puts OK (1) before Cancel (2).
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        ' Each group box is filled before it is added to the form, so the children appear with
        ' their parent.
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myGroupBox3)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' A variant of the restrictions layout for recipients other than users. It has no sending-size
    ''' group; the receiving-size controls go into myGroupBox1, and myGroupBox2 is not used.
    ''' </summary>
    Public Sub FillExchangeDelRestOther()
        myRadioButton3 = New myRadioButton
        myRadioButton4 = New myRadioButton
        myRadioButton5 = New myRadioButton
        myRadioButton6 = New myRadioButton
        myRadioButton7 = New myRadioButton

        Me.ClientSize = New System.Drawing.Size(384, 460)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceDeliveryRestrictions

        ' The text of the first receiving-size choice depends on the item kind. A group shows the
        ' no-limit string, and a contact or dynamic distribution list shows the default-limit
        ' string. For example, a contact that is not a group reaches the ElseIf branch, so radio
        ' button 3 reads as the default limit. Any other kind keeps the initial value.
        Dim strTmp As String = String.Empty
        If InheritedItem.IsGroup Then
            strTmp = Localization.InterfaceStrings2.strFrInterfaceNoLimit
        ElseIf InheritedItem.IsContact Or InheritedItem.IsDynamicDistributionList Then
            strTmp = Localization.InterfaceStrings2.strFrInterfaceUsedefaultlimit
        End If

        ' The receiving-size group takes the top slot at y 4 to 64, in myGroupBox1 rather than the
        ' myGroupBox2 used by the user layout.
        myGroupBox1.FScs.SetControl(New System.Drawing.Point(4, 4), New System.Drawing.Size(376, 60), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceReceivingmessagesize, System.Drawing.FontStyle.Bold)
        myRadioButton3.Builder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(81, 17), strTmp)
        myRadioButton4.Builder.SetControl(New System.Drawing.Point(180, 25), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceMaximumKBDP)
        myTextbox2.Builder.SetControl(New System.Drawing.Point(280, 23), New System.Drawing.Size(66, 17))

        ' The message-restrictions group keeps the same position and size as in the user layout, y
        ' 136 to 402, so its contents line up with that layout.
        myGroupBox3.FScs.SetControl(New System.Drawing.Point(4, 136), New System.Drawing.Size(376, 266), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceMessageRestrictions, System.Drawing.FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(65, 12), Localization.InterfaceStrings2.strFrInterfaceAcceptmessagesDP)
        myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 50), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfacefromauthenticatedusersonly)
        myRadioButton5.Builder.SetControl(New System.Drawing.Point(20, 70), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfacefromeveryone)
        myRadioButton6.Builder.SetControl(New System.Drawing.Point(20, 90), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceonlyfromDP)
        myRadioButton7.Builder.SetControl(New System.Drawing.Point(20, 110), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfacefromeveryoneexceptDP)
        myListView1.ControlBuilder.SetControl(New System.Drawing.Point(20, 130), New System.Drawing.Size(270, 120), Localization.AnchorLayouts.AnchorBottomRight)
        myButton3.ControlBuilder.SetControl(New System.Drawing.Point(300, 160), New System.Drawing.Size(64, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceAdd)
        myButton4.ControlBuilder.SetControl(New System.Drawing.Point(300, 200), New System.Drawing.Size(64, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceRemove)

        myButton1.ControlBuilder.SetControl(New System.Drawing.Point(219, 420), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New System.Drawing.Point(299, 420), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)

        ' These reuse LabelText006 to 010, the same keys the user layout gives radio buttons 3 to
        ' 7.
        myRadioButton3.Name = Localization.LabelStrings.LabelText006
        myRadioButton4.Name = Localization.LabelStrings.LabelText007
        myRadioButton5.Name = Localization.LabelStrings.LabelText008
        myRadioButton6.Name = Localization.LabelStrings.LabelText009
        myRadioButton7.Name = Localization.LabelStrings.LabelText010

        ' Radio buttons 3 and 4 form one exclusive pair inside myGroupBox1. Radio buttons 5 to 7
        ' form a separate set in myGroupBox3.
        myGroupBox1.Controls.Add(myRadioButton3)
        myGroupBox1.Controls.Add(myRadioButton4)
        myGroupBox1.Controls.Add(myTextbox2)

        myGroupBox3.Controls.Add(myLabel1)
        myGroupBox3.Controls.Add(myCheckBox1)
        myGroupBox3.Controls.Add(myRadioButton5)
        myGroupBox3.Controls.Add(myRadioButton6)
        myGroupBox3.Controls.Add(myRadioButton7)
        myGroupBox3.Controls.Add(myListView1)
        myGroupBox3.Controls.Add(myButton3)
        myGroupBox3.Controls.Add(myButton4)

        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox3)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out delivery options with three groups: send-on-behalf permission (label, list, Add and
    ''' Remove), forwarding address (None or Forward-to choices, a text box with a Modify button, a
    ''' deliver-to-both check box), and recipient limits (default or maximum, with a count box).
    ''' </summary>
    Public Sub FillExchangeDelOpt()
        ' Only radio buttons 3 and 4 get new instances here. Radio buttons 1 and 2 are used as
        ' already assigned.
        myRadioButton3 = New myRadioButton
        myRadioButton4 = New myRadioButton

        Me.ClientSize = New System.Drawing.Size(384, 460)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceDeliveryOptions

        ' The groups are 162, 162 and 60 high at y 4, 172 and 340, so the last one ends at y 400,
        ' above the button row at y 420.
        myGroupBox1.FScs.SetControl(New System.Drawing.Point(4, 4), New System.Drawing.Size(376, 162), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSendonbehalf, System.Drawing.FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(65, 12), Localization.InterfaceStrings2.strFrInterfaceGrantthispermissiontoDP)
        myListView1.ControlBuilder.SetControl(New System.Drawing.Point(20, 40), New System.Drawing.Size(270, 108), Localization.AnchorLayouts.AnchorBottomRight)
        myButton3.ControlBuilder.SetControl(New System.Drawing.Point(300, 60), New System.Drawing.Size(64, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceAdd)
        myButton4.ControlBuilder.SetControl(New System.Drawing.Point(300, 100), New System.Drawing.Size(64, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceRemove)

        myGroupBox2.FScs.SetControl(New System.Drawing.Point(4, 172), New System.Drawing.Size(376, 162), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceForwardingAddress, System.Drawing.FontStyle.Bold)
        ' The forwarding choices sit lower than in the other groups, at y 35 and 55, with the
        ' address box at y 85 and the check box at y 120 stacked beneath them.
        myRadioButton1.Builder.SetControl(New System.Drawing.Point(20, 35), New System.Drawing.Size(81, 17), Localization.InterfaceStrings2.strFrInterfaceNone)
        myRadioButton2.Builder.SetControl(New System.Drawing.Point(20, 55), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceForwardtoDP)
        myTextbox1.Builder.SetControl(New System.Drawing.Point(20, 85), New System.Drawing.Size(270, 19))
        ' The Modify button is 22 high at y 84, so it lines up with the 19-high address box at y
        ' 85.
        myButton5.ControlBuilder.SetControl(New System.Drawing.Point(300, 84), New System.Drawing.Size(64, 22), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceModify)
        myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 120), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfacedelivermessagestobothforwardingaddressandmailbox)

        myGroupBox3.FScs.SetControl(New System.Drawing.Point(4, 340), New System.Drawing.Size(376, 60), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceRecipientlimits, System.Drawing.FontStyle.Bold)
        myRadioButton3.Builder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(81, 17), Localization.InterfaceStrings2.strFrInterfaceUsedefaultlimit)
        ' The maximum-recipients choice starts at x 170 rather than 180, and its box at x 300, so
        ' the box lines up with the Add and Remove column above.
        myRadioButton4.Builder.SetControl(New System.Drawing.Point(170, 25), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceMaximumrecipientsDP)
        myTextbox2.Builder.SetControl(New System.Drawing.Point(300, 23), New System.Drawing.Size(64, 17))

        myButton1.ControlBuilder.SetControl(New System.Drawing.Point(219, 420), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New System.Drawing.Point(299, 420), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)

        ' The same LabelText004 to 007 keys as in the restrictions layouts, applied here to the
        ' forwarding and recipient-limit choices.
        myRadioButton1.Name = Localization.LabelStrings.LabelText004
        myRadioButton2.Name = Localization.LabelStrings.LabelText005
        myRadioButton3.Name = Localization.LabelStrings.LabelText006
        myRadioButton4.Name = Localization.LabelStrings.LabelText007

        myGroupBox1.Controls.Add(myLabel1)
        myGroupBox1.Controls.Add(myListView1)
        myGroupBox1.Controls.Add(myButton3)
        myGroupBox1.Controls.Add(myButton4)

        myGroupBox2.Controls.Add(myRadioButton1)
        myGroupBox2.Controls.Add(myRadioButton2)
        myGroupBox2.Controls.Add(myTextbox1)
        myGroupBox2.Controls.Add(myCheckBox1)
        myGroupBox2.Controls.Add(myButton5)

        myGroupBox3.Controls.Add(myRadioButton3)
        myGroupBox3.Controls.Add(myRadioButton4)
        myGroupBox3.Controls.Add(myTextbox2)

        ' The forwarding address cannot be typed into, and the grey background marks it as
        ' read-only. Modify is the control placed beside it.
        myTextbox1.ReadOnly = True
        myTextbox1.BackColor = Color.LightGray

        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myGroupBox3)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Lays out storage limits: a mailbox-size group with a use-defaults check box and three
    ''' threshold rows (warning, prohibit send, prohibit send and receive), and a
    ''' deleted-item-retention group with a use-defaults check box, a days box, and a check box
    ''' whose caption is a separate label.
    ''' </summary>
    Public Sub FillExchangeStoLim()
        ' Check boxes 3 to 6 get new instances first. Check boxes 1 and 2 are used as already
        ' assigned.
        myCheckBox3 = New myCheckBox
        myCheckBox4 = New myCheckBox
        myCheckBox5 = New myCheckBox
        myCheckBox6 = New myCheckBox

        ' At 360 high, this layout is shorter than the delivery layouts. Its groups end at y 300
        ' and its buttons sit at y 320.
        Me.ClientSize = New System.Drawing.Size(384, 360)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceStorageLimits

        myGroupBox1.FScs.SetControl(New System.Drawing.Point(4, 4), New System.Drawing.Size(376, 162), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceStoragelimits, System.Drawing.FontStyle.Bold)
        myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceUsemailboxstoredefaults)
        myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 60), New System.Drawing.Size(65, 12), Localization.InterfaceStrings2.strFrInterfaceWhenthemailboxsizeexceedsDP)
        ' The threshold rows are 22 pixels apart: check boxes at y 82, 104 and 126, each with its
        ' text box at x 270, 2 pixels higher to line up. For example, the second row puts check
        ' box 3 at y 104 and text box 2 at y 102.
        myCheckBox2.ControlBuilder.SetControl(New System.Drawing.Point(40, 82), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceissuewarningatDP)
        myTextbox1.Builder.SetControl(New System.Drawing.Point(270, 80), New System.Drawing.Size(64, 17))
        myCheckBox3.ControlBuilder.SetControl(New System.Drawing.Point(40, 104), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceprohibitsendatDP)
        myTextbox2.Builder.SetControl(New System.Drawing.Point(270, 102), New System.Drawing.Size(64, 17))
        myCheckBox4.ControlBuilder.SetControl(New System.Drawing.Point(40, 126), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceprohibitsendandreceiveDP)
        myTextbox3.Builder.SetControl(New System.Drawing.Point(270, 124), New System.Drawing.Size(64, 17))

        myGroupBox2.FScs.SetControl(New System.Drawing.Point(4, 172), New System.Drawing.Size(376, 128), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceDeleteditemretention, System.Drawing.FontStyle.Bold)
        myCheckBox5.ControlBuilder.SetControl(New System.Drawing.Point(20, 25), New System.Drawing.Size(65, 17), Localization.InterfaceStrings2.strFrInterfaceUsemailboxstoredefaults)
        myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(40, 62), New System.Drawing.Size(65, 12), Localization.InterfaceStrings2.strFrInterfaceKeepdeleteditemsfordaysDP)
        myTextbox4.Builder.SetControl(New System.Drawing.Point(270, 60), New System.Drawing.Size(64, 17))
        ' Check box 6 gets no caption. Its text comes from label 3, placed at x 53 just right of
        ' the box and 300 by 30, so a long caption can run over two lines.
        myCheckBox6.ControlBuilder.SetControl(New System.Drawing.Point(40, 94), New System.Drawing.Size(65, 17))
        myLabel3.ControlBuilder.SetControl(New System.Drawing.Point(53, 92), New System.Drawing.Size(300, 30), Localization.InterfaceStrings2.strFrInterfacedonotpermanentlydeleteitems)

        myButton1.ControlBuilder.SetControl(New System.Drawing.Point(219, 320), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New System.Drawing.Point(299, 320), New System.Drawing.Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)

        ' Only check boxes 1 to 5 get names, from LabelText011 to 015. This continues the
        ' numbering after the 004 to 010 keys used for radio buttons.
        myCheckBox1.Name = Localization.LabelStrings.LabelText011
        myCheckBox2.Name = Localization.LabelStrings.LabelText012
        myCheckBox3.Name = Localization.LabelStrings.LabelText013
        myCheckBox4.Name = Localization.LabelStrings.LabelText014
        myCheckBox5.Name = Localization.LabelStrings.LabelText015

        myGroupBox1.Controls.Add(myCheckBox1)
        myGroupBox1.Controls.Add(myLabel1)
        myGroupBox1.Controls.Add(myCheckBox2)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myCheckBox3)
        myGroupBox1.Controls.Add(myTextbox2)
        myGroupBox1.Controls.Add(myCheckBox4)
        myGroupBox1.Controls.Add(myTextbox3)

        myGroupBox2.Controls.Add(myCheckBox5)
        myGroupBox2.Controls.Add(myLabel2)
        myGroupBox2.Controls.Add(myTextbox4)
        myGroupBox2.Controls.Add(myCheckBox6)
        myGroupBox2.Controls.Add(myLabel3)

        ' With AutoSize off, label 3 keeps the 300 by 30 bounds set above instead of sizing itself
        ' to its text, which lets the caption wrap beside check box 6.
        myLabel3.AutoSize = False

        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        ' The groups are added only after their children, followed by the OK and Cancel row, and
        ' PerformLayout then applies the final layout once.
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.PerformLayout()
    End Sub

End Class
End Namespace

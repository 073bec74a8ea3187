' Builds three layouts for the remote desktop forms of FormSecond, one per fill method: a
' multi-page settings dialog, a distribute/change runner and a remove runner. Each method creates
' or reuses the form's shared control fields, then positions them through the custom SetControl
' builders with a location, a size, an anchor layout and a localized caption. Each one sets
' defaults, nests the controls into their group boxes and adds the top-level ones to the form. It
' ends with PerformLayout. Only one of these methods should fill a given form instance, because
' all three write to the same fields and to the same Controls collection.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "FORM BUILDERS"

#Region "REMOTE DESTOP"

    ''' <summary>
    ''' Only the controls listed first are created here. myGroupBox1 to 4, myButton1 to 7, the list
    ''' views, the tree view, myTextbox2 to 6, myLabel1/2, the check boxes 1 to 3 and radio buttons
    ''' 1/2 are used as they are. They must already hold instances when this runs, or the first
    ''' SetControl on them throws.
    ''' </summary>
    Public Sub FillRdpInstall()
        myGroupBox5 = New myGroupBox
        myGroupBox6 = New myGroupBox
        myGroupBox7 = New myGroupBox
        myGroupBox8 = New myGroupBox
        myGroupBox9 = New myGroupBox
        myGroupBox10 = New myGroupBox
        myGroupBox11 = New myGroupBox
        myGroupBox12 = New myGroupBox
        myGroupBox13 = New myGroupBox
        myGroupBox14 = New myGroupBox
        myGroupBox15 = New myGroupBox
        myGroupBox16 = New myGroupBox
        myGroupBox17 = New myGroupBox
        myGroupBox18 = New myGroupBox
        myGroupBox19 = New myGroupBox

        myButton8 = New myButton
        myButton9 = New myButton
        myButton10 = New myButton
        myButton11 = New myButton
        myCheckBox4 = New myCheckBox
        myRadioButton3 = New myRadioButton
        myRadioButton4 = New myRadioButton
        myRadioButton5 = New myRadioButton
        myTextBox7 = New myTextbox
        myTextBox8 = New myTextbox
        myTextBox9 = New myTextbox


        ' The 600x505 client area holds a 190-pixel tree on the left, a 392x442 page at x=200
        ' (ending at 592) and the OK/Cancel row at y=465, which stays inside the 505-pixel height.
        ClientSize = New Size(600, 505)
        myTreeView1.ControlBuilder.SetControl(New Point(4, 10), New Size(190, 435), AnchorLayouts.AnchorAllSides)
        'SERVICE NAME TITLE GROUPBOX 
        myGroupBox1.FScs.SetControl(New Point(200, 4), New Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceServiceproperties, FontStyle.Bold)

        ' myGroupBox1, 2, 3, 8, 10 and 13 are pages, each placed at exactly (200,4) with size
        ' 392x442. They overlap completely, so only the one in front of the z-order is visible at
        ' a time.
        myGroupBox4.FScs.SetControl(New Point(10, 20), New Size(372, 60), AnchorLayouts.AnchorTopLeftRight, WmiLabels.strFrStartMode)
        myComboBox1.ControlBuilder.SetControl(New Point(10, 21), New Size(352, 18), AnchorLayouts.AnchorTopLeftRight)

        myGroupBox10.FScs.SetControl(New Point(200, 4), New Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceServiceListenPorts, FontStyle.Bold)

        ' No caption is passed, so this inner box only frames the explanatory label placed below.
        myGroupBox9.FScs.SetControl(New Point(10, 20), New Size(372, 60), AnchorLayouts.AnchorTopLeftRight)

        myLabel1.ControlBuilder.SetControl(New Point(8, 20), New Size(352, 35), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterFacePortWillInclude)

        ' Both radio buttons sit inside myGroupBox11, which makes them one exclusive pair apart
        ' from the three in myGroupBox15.
        myGroupBox11.FScs.SetControl(New Point(10, 85), New Size(372, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSelect)
        myRadioButton1.Builder.SetControl(New Point(10, 20), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceDefaultPort)
        myRadioButton2.Builder.SetControl(New Point(10, 40), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceEnterPorts)

        ' The three port text boxes are spaced 30 pixels apart (y = 20, 50, 80) inside a
        ' 115-pixel-high box, leaving about 15 pixels under the last one.
        myGroupBox12.FScs.SetControl(New Point(10, 160), New Size(372, 115), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceEnterPorts)

        myTextbox3.Builder.SetControl(New Point(16, 20), New Size(340, 20), AnchorLayouts.AnchorTopLeftRight)
        myTextbox4.Builder.SetControl(New Point(16, 50), New Size(340, 20), AnchorLayouts.AnchorTopLeftRight)
        myTextbox5.Builder.SetControl(New Point(16, 80), New Size(340, 20), AnchorLayouts.AnchorTopLeftRight)

        myGroupBox2.FScs.SetControl(New Point(200, 4), New Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceSessionRestrictions, FontStyle.Bold)

        ' The three boxes on the session restrictions page stack vertically: 20 to 135, 140 to 255
        ' and 260 to 435. That fits within the 442-pixel page with 5-pixel gaps.
        myGroupBox5.FScs.SetControl(New Point(10, 20), New Size(372, 115), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceOnlythefollowinguserscanstartasession)
        ' The list views and their Add/Remove buttons are anchored bottom-right, unlike the
        ' top-left-right anchoring of most of this page. They therefore keep their distance to the
        ' bottom-right corner of their group box rather than stretching with it.
        myListView1.ControlBuilder.SetControl(New Point(16, 17), New Size(260, 90), AnchorLayouts.AnchorBottomRight)
        myButton3.ControlBuilder.SetControl(New Point(290, 30), New Size(64, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceAdd)
        myButton4.ControlBuilder.SetControl(New Point(290, 70), New Size(64, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRemove)

        myGroupBox6.FScs.SetControl(New Point(10, 140), New Size(372, 115), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceOnlythefollowingcomputerscanstartasession)
        myListView2.ControlBuilder.SetControl(New Point(16, 17), New Size(260, 90), AnchorLayouts.AnchorBottomRight)
        myButton5.ControlBuilder.SetControl(New Point(290, 30), New Size(64, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceAdd)
        myButton6.ControlBuilder.SetControl(New Point(290, 70), New Size(64, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRemove)

        myGroupBox7.FScs.SetControl(New Point(10, 260), New Size(372, 175), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceOnlycomputersinthefollowingsubnetscanstartasession)

        myTextbox2.Builder.SetControl(New Point(16, 20), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight)
        myButton7.ControlBuilder.SetControl(New Point(292, 20), New Size(72, 20), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceAdd)


        ' The list box spans y 50 to 140. That is why the three buttons below start at y=143.
        myListBox1.FScs.SetControl(New Point(16, 50), New Size(346, 90), AnchorLayouts.AnchorTopLeftRight)


        ' The three buttons are laid out right to left from x=292 in steps of about 75 pixels.
        ' Each is 72 wide, so they stay about 3 pixels apart and end at 364 inside the 372-wide
        ' box.
        myButton10.ControlBuilder.SetControl(New Point(140, 143), New Size(72, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceMyIps)
        myButton9.ControlBuilder.SetControl(New Point(217, 143), New Size(72, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceSyntax)
        myButton8.ControlBuilder.SetControl(New Point(292, 143), New Size(72, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceRemove)

        myGroupBox8.FScs.SetControl(New Point(200, 4), New Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceOnSessionNotify, FontStyle.Bold)
        myCheckBox4.ControlBuilder.SetControl(New Point(10, 30), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceIfauserisloggedonnotify)

        myGroupBox3.FScs.SetControl(New Point(200, 4), New Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceOnSessionEnd, FontStyle.Bold)
        myCheckBox1.ControlBuilder.SetControl(New Point(10, 30), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceStopServiceAfterSession)
        myCheckBox2.ControlBuilder.SetControl(New Point(10, 50), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceDisableServiceAfterSession)
        myCheckBox3.ControlBuilder.SetControl(New Point(10, 70), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceRemoveServiceAfterSession)

        ' The security type page stacks six boxes: the explanation, the radio choice and four
        ' 57-pixel input boxes at y = 180, 242, 304 and 366. The last one ends at 423.
        myGroupBox13.FScs.SetControl(New Point(200, 4), New Size(392, 442), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterfaceIconSecurityType, FontStyle.Bold)

        myGroupBox14.FScs.SetControl(New Point(10, 20), New Size(372, 60), AnchorLayouts.AnchorTopLeftRight)
        myLabel2.ControlBuilder.SetControl(New Point(8, 20), New Size(352, 35), AnchorLayouts.AnchorAllSides, InterfaceStrings2.strFrInterFaceSecurityTypeText)

        myGroupBox15.FScs.SetControl(New Point(10, 85), New Size(372, 90), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSelect)
        ' These three radio buttons form their own exclusive group inside myGroupBox15. Checking
        ' one clears only the other two, never myRadioButton1 or 2.
        myRadioButton3.Builder.SetControl(New Point(10, 20), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceHasLocalAdminRights)
        myRadioButton4.Builder.SetControl(New Point(10, 40), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceOnlyWriteToProfile)
        myRadioButton5.Builder.SetControl(New Point(10, 60), New Size(270, 20), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceUNCBothAccess)


        myGroupBox16.FScs.SetControl(New Point(10, 180), New Size(372, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceEnterClientUserName)
        ' The user name box is narrower (265) than the other inputs (340) to make room for the
        ' Find button at x=286.
        myTextbox6.Builder.SetControl(New Point(16, 23), New Size(265, 20), AnchorLayouts.AnchorTopLeftRight)
        myButton11.ControlBuilder.SetControl(New Point(286, 22), New Size(70, 22), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)

        myGroupBox17.FScs.SetControl(New Point(10, 242), New Size(372, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfacetargetCompUserEmail)
        myTextBox7.Builder.SetControl(New Point(16, 23), New Size(340, 20), AnchorLayouts.AnchorTopLeftRight)

        myGroupBox18.FScs.SetControl(New Point(10, 304), New Size(372, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceDnsSmtpHost)
        myTextBox8.Builder.SetControl(New Point(16, 23), New Size(340, 20), AnchorLayouts.AnchorTopLeftRight)

        myGroupBox19.FScs.SetControl(New Point(10, 366), New Size(372, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSharedAccessFolder)
        myTextBox9.Builder.SetControl(New Point(16, 23), New Size(340, 20), AnchorLayouts.AnchorTopLeftRight)

        myButton1.ControlBuilder.SetControl(New Point(410, 465), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(494, 465), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        'DEFAULT PROPERTIES ***************
        myTextbox6.BackColor = Color.LightGray
        ' The client user name box starts disabled and gray. Its text is not meant to be typed
        ' here at first.
        myTextbox6.Enabled = False
        myCheckBox3.Visible = False
        myTreeView1.CheckBoxes = False
        myTreeView1.ShowRootLines = False
        myTreeView1.ShowPlusMinus = False
        myTreeView1.ImageList = Nothing
        myTreeView1.Indent = 10
        myTreeView1.HideSelection = True
        myTreeView1.AllowDrop = False

        ' AutoSize is turned off so the labels keep the fixed 352x35 size given above and their
        ' longer texts wrap inside it instead of growing the label.
        myLabel1.AutoSize = False
        myLabel2.AutoSize = False

        ' The defaults select the first option in each radio group. This matches the
        ' hidden-by-default boxes that follow: the manual port entry box and the four input boxes
        ' of the security page start out invisible.
        myRadioButton1.Checked = True
        myRadioButton3.Checked = True

        myGroupBox12.Visible = False
        myGroupBox16.Visible = False
        myGroupBox17.Visible = False
        myGroupBox18.Visible = False
        myGroupBox19.Visible = False
        'FORM TREE ONE *************************


        'FILL TREE ONE ADD CONTROLS
        myGroupBox1.Controls.Add(myGroupBox4)
        ' Nesting happens after positioning, so every location set above is relative to the parent
        ' group box that receives the control here, not to the form.
        myGroupBox4.Controls.Add(myComboBox1)
        myGroupBox10.Controls.Add(myGroupBox9)
        myGroupBox10.Controls.Add(myGroupBox11)
        myGroupBox10.Controls.Add(myGroupBox12)

        myGroupBox9.Controls.Add(myLabel1)

        myGroupBox2.Controls.Add(myGroupBox5)
        myGroupBox2.Controls.Add(myGroupBox6)
        myGroupBox2.Controls.Add(myGroupBox7)

        myGroupBox5.Controls.Add(myListView1)
        myGroupBox5.Controls.Add(myButton3)
        myGroupBox5.Controls.Add(myButton4)

        myGroupBox6.Controls.Add(myListView2)
        myGroupBox6.Controls.Add(myButton5)
        myGroupBox6.Controls.Add(myButton6)

        myGroupBox7.Controls.Add(myTextbox2)
        myGroupBox7.Controls.Add(myButton7)
        myGroupBox7.Controls.Add(myListBox1)
        ' myButton8, 9 and 10 were created at the top of this method, so adding them here places
        ' new instances rather than reused ones.
        myGroupBox7.Controls.Add(myButton8)
        myGroupBox7.Controls.Add(myButton9)
        myGroupBox7.Controls.Add(myButton10)

        myGroupBox3.Controls.Add(myCheckBox1)
        myGroupBox3.Controls.Add(myCheckBox2)
        myGroupBox3.Controls.Add(myCheckBox3)

        myGroupBox8.Controls.Add(myCheckBox4)

        myGroupBox11.Controls.Add(myRadioButton1)
        myGroupBox11.Controls.Add(myRadioButton2)

        myGroupBox12.Controls.Add(myTextbox3)
        myGroupBox12.Controls.Add(myTextbox4)
        myGroupBox12.Controls.Add(myTextbox5)

        myGroupBox13.Controls.Add(myGroupBox14)
        myGroupBox13.Controls.Add(myGroupBox15)
        myGroupBox13.Controls.Add(myGroupBox16)
        myGroupBox13.Controls.Add(myGroupBox17)
        myGroupBox13.Controls.Add(myGroupBox18)
        myGroupBox13.Controls.Add(myGroupBox19)

        myGroupBox14.Controls.Add(myLabel2)
        myGroupBox15.Controls.Add(myRadioButton3)
        myGroupBox15.Controls.Add(myRadioButton4)
        myGroupBox15.Controls.Add(myRadioButton5)
        myGroupBox16.Controls.Add(myTextbox6)
        myGroupBox16.Controls.Add(myButton11)

        myGroupBox17.Controls.Add(myTextBox7)

        myGroupBox18.Controls.Add(myTextBox8)

        myGroupBox19.Controls.Add(myTextBox9)

        'FILL TRE ONE ADD CONTROLS *******************

        'NAMMING FORM *********************
        myButton1.Name = LabelStrings.LabelText035
        ' Control names are taken from the LabelStrings table rather than literals, so each Name
        ' follows whatever value that table holds.
        myButton2.Name = LabelStrings.LabelText036
        myButton3.Name = LabelStrings.LabelText037
        myButton4.Name = LabelStrings.LabelText038
        myButton5.Name = LabelStrings.LabelText039
        myButton6.Name = LabelStrings.LabelText001
        myButton7.Name = LabelStrings.LabelText040
        myButton8.Name = LabelStrings.LabelText041
        myButton9.Name = LabelStrings.LabelText042
        myButton10.Name = LabelStrings.LabelText043
        myButton11.Name = LabelStrings.LabelText044
        myRadioButton1.Name = LabelStrings.LabelText004
        myRadioButton2.Name = LabelStrings.LabelText005
        myRadioButton3.Name = LabelStrings.LabelText006
        myRadioButton4.Name = LabelStrings.LabelText007
        myRadioButton5.Name = LabelStrings.LabelText008


        ' In WinForms the first control added sits at the top of the z-order. Adding the tree view
        ' and then myGroupBox1 first therefore puts the service properties page in front of the
        ' other overlapping pages.
        Controls.Add(Me.myTreeView1)
        Controls.Add(Me.myGroupBox1)
        Controls.Add(Me.myGroupBox2)
        Controls.Add(Me.myGroupBox3)
        Controls.Add(Me.myGroupBox8)
        Controls.Add(Me.myGroupBox10)
        Controls.Add(Me.myGroupBox13)
        Controls.Add(Me.myButton1)
        Controls.Add(Me.myButton2)

        ' PerformLayout runs once, after all sizes, anchors and parents are in place. This applies
        ' the anchoring to the final control tree in one pass.
        PerformLayout()

    End Sub
    ''' <summary>
    ''' Lays out the distribute/change runner: a service settings button on top, two list views, a
    ''' progress bar, Run/Cancel and a status strip. It reuses fields that must already exist.
    ''' </summary>
    Public Sub FillRDPDistribute()
        ClientSize = New Size(400, 400)
        MinimumSize = New Size(400, 400)

        ' AndAlso makes InheritedItem read only when exactly one item is inherited. The three
        ' category checks use Or, so all three comparisons are evaluated. For one item of a
        ' matching category the title includes that item's text; otherwise a generic title is
        ' used.
        If InheritedarrLitems.Count = 1 AndAlso (InheritedItem.ObjCategory = StringTableTwo.Message10 Or InheritedItem.ObjCategory = StringTableTwo.Message06 Or InheritedItem.ObjCategory = StringTableTwo.Message09) Then
            ' If neither form type flag is set, the window title keeps its current value.
            If FormType.TypeIsRemoteDesktopAndDistributeServices Then
                Text = InterfaceStrings2.strFrInterfaceDistributeRDP(InheritedItem.Text)
            ElseIf FormType.TypeIsRemoteDesktopAndChangeServices Then
                Text = InterfaceStrings2.strFrInterfaceChangeRDPs(InheritedItem.Text)
            End If
        Else
            If FormType.TypeIsRemoteDesktopAndDistributeServices Then
                Text = InterfaceStrings2.strFrInterfaceDistributeRDP
            ElseIf FormType.TypeIsRemoteDesktopAndChangeServices Then
                Text = InterfaceStrings2.strFrInterfaceChangeRDPs
            End If
        End If

        ' myGroupBox1 and myGroupBox2 share the rectangle from (0,26) to 400x57 below the menu
        ' strip. myGroupBox1 is added to the form first, so it sits in front of the loading box.
        myGroupBox1.FScs.SetControl(New Point(00, 26), New Size(400, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceServiceproperties, FontStyle.Bold)
        myButton3.ControlBuilder.SetControl(New Point(20, 22), New Size(360, 22), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceServiceSettings)

        ' The vertical bands follow each other: the first list view runs 92 to 125, the second 127
        ' to 316, the progress bar 316 to 326, and the buttons start at 340.
        myListView1.ControlBuilder.SetControl(New Point(0, 92), New Size(400, 33), AnchorLayouts.AnchorAllSides)
        myListView2.ControlBuilder.SetControl(New Point(0, 127), New Size(400, 189), AnchorLayouts.AnchorBottomLeftRight)
        myProgressBar1.Builder.SetControl(New Point(0, 316), New Size(400, 10), AnchorLayouts.AnchorBottomLeftRight)

        myButton1.ControlBuilder.SetControl(New Point(210, 340), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)
        myButton2.ControlBuilder.SetControl(New Point(290, 340), New Size(80, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        myGroupBox2.FScs.SetControl(New Point(00, 26), New Size(400, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceLoading, FontStyle.Bold)
        myLabel2.ControlBuilder.SetControl(New Point(13, 27), New Size(230, 14), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceLoadingcomputerdataPleasebepatientTP)

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        'INSTANCE CREATE ******************
        myListView1.IsWmi = True
        myListView1.IsAd = False
        myListView2.IsAd = True
        myListView2.IsWmi = False

        'FILL ADD CONTROLS *************
        myGroupBox1.Controls.Add(myButton3)
        myGroupBox2.Controls.Add(myLabel2)
        '****** include itms *************
        Controls.Add(myMenStrip)
        Controls.Add(myGroupBox1)
        Controls.Add(myGroupBox2)
        Controls.Add(myListView1)
        Controls.Add(myListView2)
        Controls.Add(myProgressBar1)
        Controls.Add(myButton1)
        Controls.Add(myButton2)
        Controls.Add(Me.myStatusStrip1)

        ' Width and Height are set after ClientSize and MinimumSize, so the window opens at
        ' 1000x750. The anchored controls then stretch from their 400x400 layout, and the user can
        ' shrink the window back only to 400x400.
        Me.Width = 1000
        Me.Height = 750
        PerformLayout()
    End Sub
    ''' <summary>
    ''' Lays out the remove runner: one list view fills most of the form above the progress bar,
    ''' with Run/Cancel and a status strip below. The title depends on the inherited items.
    ''' </summary>
    Public Sub FillRDPRemove()

        ClientSize = New Size(400, 400)
        MinimumSize = New Size(400, 400)

        ' The title test is the same as in FillRDPDistribute. A single item of one of the three
        ' categories puts its text into the title; any other count or category gives the generic
        ' title.
        If InheritedarrLitems.Count = 1 AndAlso (InheritedItem.ObjCategory = StringTableTwo.Message10 Or InheritedItem.ObjCategory = StringTableTwo.Message06 Or InheritedItem.ObjCategory = StringTableTwo.Message09) Then
            Text = InterfaceStrings2.strFrInterfaceRemoveRDPs(InheritedItem.Text)
        Else
            Text = InterfaceStrings2.strFrInterfaceRemoveRDPs
        End If

        ' The list view takes the full band from 26 to 316, which the distribute layout splits
        ' between two list views.
        myListView2.ControlBuilder.SetControl(New Point(0, 26), New Size(400, 290), AnchorLayouts.AnchorAllSides)
        myProgressBar1.Builder.SetControl(New Point(0, 316), New Size(400, 10), AnchorLayouts.AnchorBottomLeftRight)

        myButton1.ControlBuilder.SetControl(New Point(210, 340), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)
        myButton2.ControlBuilder.SetControl(New Point(290, 340), New Size(80, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        'INSTANCE CREATE ******************

        myListView2.IsAd = True
        myListView2.IsWmi = False


        'FILL ADD CONTROLS *************
        myGroupBox1.Controls.Add(myButton3)
        myGroupBox2.Controls.Add(myLabel2)
        '****** include itms *************
        Controls.Add(myMenStrip)
        Controls.Add(myListView2)
        Controls.Add(myProgressBar1)
        Controls.Add(myButton1)
        Controls.Add(myButton2)
        Controls.Add(Me.myStatusStrip1)
        ' Setting Width and Height after the 400x400 minimum enlarges the window to 1000x750, and
        ' the anchored list view, progress bar and buttons grow with it.
        Me.Width = 1000
        Me.Height = 750
        PerformLayout()
    End Sub

#End Region

#End Region

End Class
End Namespace

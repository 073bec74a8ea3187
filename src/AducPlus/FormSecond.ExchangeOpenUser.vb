' Builds the Exchange settings layout of FormSecond. It creates the extra controls this layout
' needs, then places and labels each control through its builder, then parents the controls into
' four tab pages, and finally attaches the tab control and the OK/Cancel/Apply buttons to the
' form. The steps must run in that order: a control is created before it is positioned, and it is
' positioned and given text before it is parented. All visible text comes from InterfaceStrings2,
' and the window title is formatted from InheritedItem.Text. Controls not created here are used
' directly, so they must already refer to instances when the method runs.
Imports Localization

Namespace AducPlus
    Partial Public Class FormSecond
        Inherits Form

        ' ===========================================================================
        ' BEGIN GUI PART: ExchangeOpenUser Dialog
        ' ===========================================================================

        Public Sub FillExchangeOpenUser()

            'initialize missing objects
            myTabPage3 = New myTabPage
            ' Only these tab pages, buttons and labels are created here. myTabPage1, myTabPage2,
            ' myButton1 to myButton7, myLabel1 to myLabel11, the text boxes, check boxes, list
            ' view, grids and myTabControl1 are used as they already are. If any of those is
            ' Nothing, the member access on it throws.
            myTabPage4 = New myTabPage
            myButton8 = New myButton
            myButton9 = New myButton
            myButton10 = New myButton
            myButton11 = New myButton
            myButton12 = New myButton
            myButton13 = New myButton
            myButton14 = New myButton
            myButton15 = New myButton
            myLabel12 = New myLabel
            myLabel13 = New myLabel
            myLabel14 = New myLabel
            myLabel15 = New myLabel

            'BEGIN 2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=BEGIN
            'general settings
            Me.ClientSize = New System.Drawing.Size(465, 570)
            ' ClientSize measures the inner area, but MinimumSize limits the outer window
            ' including its borders and title bar.
            Me.MinimumSize = New System.Drawing.Size(465, 580)
            ' The title is not a fixed string. It is produced by passing the text of InheritedItem
            ' into the localized formatter, so InheritedItem must be set before this call.
            Me.Text = InterfaceStrings2.strFrInterfaceExchangesettingsof(InheritedItem.Text)
            Me.myTabPage1.Text = InterfaceStrings2.strFrInterfaceGeneral
            Me.myTabPage2.Text = InterfaceStrings2.strFrInterfaceAdvanced
            Me.myTabPage3.Text = InterfaceStrings2.strFrInterfaceEmailAddresses
            Me.myTabPage4.Text = InterfaceStrings2.strFrInterfacePropertyList

            'BEGIN 1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-BEGIN
            'initialize GUI
            myTabControl1.Builder.SetControl(New System.Drawing.Point(3, 3), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
            ' Each tab page gets the same 459x500 box as the tab control. The tab control starts
            ' at (3,3), so it ends at x=462 and y=503. That stays inside the 465x570 client area
            ' and leaves a strip below it for the common buttons at y=525.
            myTabPage1.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)

            myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAliasDP)
            ' Every label/textbox row follows the same pattern: the label sits at y and the text
            ' box at y+14, with rows 40 px apart (20/34, 60/74, 100/114). Each text box ends at
            ' x=430, and AnchorTopLeftRight stretches it when the form widens.
            myTextbox2.Builder.SetControl(New System.Drawing.Point(20, 34), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
            myLabel15.ControlBuilder.SetControl(New System.Drawing.Point(20, 60), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceServerDP)
            myTextbox5.Builder.SetControl(New System.Drawing.Point(20, 74), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
            myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 100), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceMailboxStoreDP)
            myTextbox1.Builder.SetControl(New System.Drawing.Point(20, 114), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
            ' The action buttons sit at x=290 with width 140, so their right edge is 430, lining
            ' up with the text boxes. AnchorTopRight keeps them on that edge during resizing.
            myButton4.ControlBuilder.SetControl(New System.Drawing.Point(290, 180), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceDeliveryRestrictionsTP)
            myButton5.ControlBuilder.SetControl(New System.Drawing.Point(290, 250), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceDeliveryOptionsTP)
            myButton6.ControlBuilder.SetControl(New System.Drawing.Point(290, 320), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceStorageLimitsTP)
            ' Each 230x40 description label shares its y with the button beside it (180, 250,
            ' 320), so the label describes that button.
            myLabel3.ControlBuilder.SetControl(New System.Drawing.Point(20, 180), New System.Drawing.Size(230, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSetthemaximummessagesize)
            myLabel4.ControlBuilder.SetControl(New System.Drawing.Point(20, 250), New System.Drawing.Size(230, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDesignatedelegatedpermissions)
            myLabel5.ControlBuilder.SetControl(New System.Drawing.Point(20, 320), New System.Drawing.Size(230, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSpecifythemailboxwarning)
            ' This button sits alone at y=420, below the three label/button pairs, and uses the
            ' same right-edge alignment.
            myButton15.ControlBuilder.SetControl(New System.Drawing.Point(290, 420), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceDeleteMailbox)
            myTabPage2.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
            myLabel6.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAdministrativegroupDP)
            myTextbox3.Builder.SetControl(New System.Drawing.Point(20, 34), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
            myLabel7.ControlBuilder.SetControl(New System.Drawing.Point(20, 60), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSimpledisplaynameDP)
            myTextbox4.Builder.SetControl(New System.Drawing.Point(20, 74), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
            ' Both check boxes are positioned here, but only myCheckBox1 is added to myTabPage2
            ' further down.
            myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 114), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceHidefromExchange)
            myCheckBox2.ControlBuilder.SetControl(New System.Drawing.Point(20, 134), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDowngradehighpriority)
            myButton7.ControlBuilder.SetControl(New System.Drawing.Point(290, 200), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCustomAttributesTP)
            myLabel8.ControlBuilder.SetControl(New System.Drawing.Point(20, 200), New System.Drawing.Size(230, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceViewandmodifycustomattributes)
            myButton8.ControlBuilder.SetControl(New System.Drawing.Point(290, 280), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceILSsettingsTP)
            myLabel9.ControlBuilder.SetControl(New System.Drawing.Point(20, 280), New System.Drawing.Size(230, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceConfigureserverandaccount)
            myTabPage3.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)

            myLabel11.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(410, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacedefaultreplyaddress)
            myLabel12.ControlBuilder.SetControl(New System.Drawing.Point(20, 70), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEmailaddressesDP)
            ' The list view runs from y=84 to 414 and is anchored on all sides, so it takes up any
            ' extra height or width. The buttons below it are anchored to the bottom and move with
            ' the lower edge.
            myListView1.ControlBuilder.SetControl(New System.Drawing.Point(20, 84), New System.Drawing.Size(419, 330), AnchorLayouts.AnchorAllSides)
            ' The New, Edit and Remove buttons step 83 px apart (20, 103, 186), which is their 74
            ' px width plus a 9 px gap. Set as Primary is pinned so its right edge falls at 430.
            myButton10.ControlBuilder.SetControl(New System.Drawing.Point(20, 434), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceNew)
            myButton11.ControlBuilder.SetControl(New System.Drawing.Point(103, 434), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceEdit)
            myButton12.ControlBuilder.SetControl(New System.Drawing.Point(186, 434), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceRemove)
            myButton13.ControlBuilder.SetControl(New System.Drawing.Point(330, 434), New System.Drawing.Size(100, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceSetasPrimary)

            myTabPage4.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
            myLabel13.ControlBuilder.SetControl(New System.Drawing.Point(0, 20), New System.Drawing.Size(410, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceExchangeConfigurablePropertiesDP, Drawing.FontStyle.Bold)
            ' The first grid spans y=35 to 265 and is anchored on all sides, so it absorbs extra
            ' height. The label and grid beneath it are anchored to the bottom, so they shift down
            ' rather than stretch vertically.
            myDataGridView1.ControlBuilder.SetControl(New System.Drawing.Point(0, 35), New System.Drawing.Size(459, 230), AnchorLayouts.AnchorAllSides)
            myLabel14.ControlBuilder.SetControl(New System.Drawing.Point(0, 283), New System.Drawing.Size(410, 12), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceExchangeReadOnlyPropertiesDP, Drawing.FontStyle.Bold)
            ' The second grid ends at y=456. The button below it ends at 489 (468+21), still
            ' inside the 500-high page.
            myDataGridView2.ControlBuilder.SetControl(New System.Drawing.Point(0, 298), New System.Drawing.Size(459, 158), AnchorLayouts.AnchorBottomLeftRight)
            myButton14.ControlBuilder.SetControl(New System.Drawing.Point(296, 468), New System.Drawing.Size(138, 21), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceShowdatabasenames)
            'END 1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-1-END

            'BEGIN 3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-BEGIN
            'relocate common buttons
            myButton1.ControlBuilder.SetControl(New System.Drawing.Point(200, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
            ' OK, Cancel and Apply start 80 px apart (200, 280, 360). They sit on the form rather
            ' than a tab page, so they stay visible on every tab, and their bottom-right anchoring
            ' keeps them in the corner.
            myButton2.ControlBuilder.SetControl(New System.Drawing.Point(280, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
            myButton3.ControlBuilder.SetControl(New System.Drawing.Point(360, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)
            'END 3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-3-END

            'BEGIN 4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-BEGIN
            'recreate controls hierarchy
            myTabPage1.Controls.Add(myLabel1)
            myTabPage1.Controls.Add(myLabel2)
            myTabPage1.Controls.Add(myLabel3)
            myTabPage1.Controls.Add(myLabel4)
            myTabPage1.Controls.Add(myLabel5)
            ' myLabel15 is the label for the server text box myTextbox5 on the first page.
            myTabPage1.Controls.Add(myLabel15)
            myTabPage1.Controls.Add(myTextbox1)
            myTabPage1.Controls.Add(myTextbox2)
            myTabPage1.Controls.Add(myTextbox5)
            myTabPage1.Controls.Add(myButton4)
            myTabPage1.Controls.Add(myButton5)
            myTabPage1.Controls.Add(myButton6)
            myTabPage1.Controls.Add(myButton15)
            myTabPage2.Controls.Add(myLabel6)
            myTabPage2.Controls.Add(myLabel7)
            myTabPage2.Controls.Add(myLabel8)
            myTabPage2.Controls.Add(myLabel9)
            myTabPage2.Controls.Add(myTextbox3)
            myTabPage2.Controls.Add(myTextbox4)
            myTabPage2.Controls.Add(myButton7)
            myTabPage2.Controls.Add(myButton8)
            myTabPage2.Controls.Add(myCheckBox1)
            ' The third page holds the reply-address explanation, the address list and its four
            ' buttons.
            myTabPage3.Controls.Add(myLabel11)
            myTabPage3.Controls.Add(myLabel12)
            myTabPage3.Controls.Add(myButton10)
            myTabPage3.Controls.Add(myButton11)
            myTabPage3.Controls.Add(myButton12)
            myTabPage3.Controls.Add(myButton13)
            myTabPage3.Controls.Add(myListView1)
            ' The fourth page holds the two bold captions, the two grids and the database-names
            ' button.
            myTabPage4.Controls.Add(myLabel13)
            myTabPage4.Controls.Add(myDataGridView1)
            myTabPage4.Controls.Add(myLabel14)
            myTabPage4.Controls.Add(myDataGridView2)
            myTabPage4.Controls.Add(myButton14)
            'END 4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-4-END

            'BEGIN 5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-BEGIN
            'additional GUI setting
            myTextbox1.ReadOnly = True
            ' These three text boxes are display-only: ReadOnly blocks typing, and the gray
            ' background marks them as not editable.
            myTextbox1.BackColor = Color.LightGray
            myTextbox3.ReadOnly = True
            myTextbox3.BackColor = Color.LightGray
            myTextbox5.ReadOnly = True
            myTextbox5.BackColor = Color.LightGray
            ' AutoSize is turned off so the labels keep their fixed 230x40 or 410x40 boxes,
            ' letting long localized text wrap instead of resizing the label to a single line.
            myLabel3.AutoSize = False
            myLabel4.AutoSize = False
            myLabel5.AutoSize = False
            myLabel8.AutoSize = False
            myLabel9.AutoSize = False
            myLabel10.AutoSize = False
            myLabel11.AutoSize = False
            ' Clearing Dock lets the list view use the bounds and anchors given earlier instead of
            ' filling its parent. Sorting None keeps its items in the order they were added.
            myListView1.Dock = DockStyle.None
            myListView1.Sorting = SortOrder.None
            ' Turning off column ordering stops users from dragging the grid columns into a
            ' different order.
            myDataGridView1.AllowUserToOrderColumns = False
            myDataGridView2.AllowUserToOrderColumns = False
            ' Edit, Remove and Set as Primary start disabled, and nothing in this method enables
            ' them.
            myButton11.Enabled = False
            myButton12.Enabled = False
            myButton13.Enabled = False
            ' The grid names come from the shared LabelStrings constants rather than literals, so
            ' any lookup by Name must use the same constants.
            myDataGridView1.Name = LabelStrings.LabelText050
            myDataGridView2.Name = LabelStrings.LabelText051
            ' Only the second grid is made read-only, matching its caption. The first grid stays
            ' editable.
            myDataGridView2.ReadOnly = True
            ' The tab pages are added in this order, which sets their tab order from left to
            ' right.
            myTabControl1.Controls.Add(myTabPage1)
            myTabControl1.Controls.Add(myTabPage2)
            myTabControl1.Controls.Add(myTabPage3)
            myTabControl1.Controls.Add(myTabPage4)
            ' The tab control and the common buttons are attached to the form last, after their
            ' contents are complete, and the layout pass follows once everything is in place.
            Me.Controls.Add(myTabControl1)
            Me.Controls.Add(myButton1)
            Me.Controls.Add(myButton2)
            Me.Controls.Add(myButton3)
            'END 5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-5-END

            'END 2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=2=END
            Me.PerformLayout()

        End Sub 'FillExchangeOpenUser

        ' ===========================================================================
        ' END GUI PART: ExchangeOpenUser Dialog
        ' ===========================================================================

    End Class 'FormSecond
End Namespace

' Builds the Exchange settings dialog for a group. It creates the controls that only this layout
' needs, sizes the window and sets a localized title. Each control is placed on one of four tab
' pages through builder SetControl calls that take a location, a size, an anchor and, for
' captioned controls, localized text. It then adds the controls to their pages, sets read-only and
' disabled states, binds the combo box to the domain's home MTA list, and attaches the pages and
' the OK/Cancel/Apply buttons before running layout. Controls that this method positions but does
' not create must already exist when it is called.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form
    Public Sub FillExchangeOpenGroup()
        ' Only these controls are created here; every other control used below is an existing
        ' field, and calling SetControl on one that is Nothing would throw.
        myRadioButton3 = New myRadioButton
        myTabPage3 = New myTabPage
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
        ' ClientSize sets the interior area, while MinimumSize limits the outer window, title bar
        ' and borders included, so the user can shrink the form only down to roughly its starting
        ' size.
        Me.ClientSize = New System.Drawing.Size(465, 570)
        Me.MinimumSize = New System.Drawing.Size(465, 580)
        ' The caption is formatted around InheritedItem.Text, so it names the group being edited.
        Me.Text = InterfaceStrings2.strFrInterfaceExchangesettingsof(InheritedItem.Text)
        myTabPage1.Text = InterfaceStrings2.strFrInterfaceGeneral
        myTabPage2.Text = InterfaceStrings2.strFrInterfaceAdvanced
        myTabPage3.Text = InterfaceStrings2.strFrInterfaceEmailAddresses
        myTabPage4.Text = InterfaceStrings2.strFrInterfacePropertyList
        ' The tab control runs from x=3 to 462 and from y=3 to 503, leaving a strip below for the
        ' button row at y=525. Anchoring on all sides makes it grow with the form.
        myTabControl1.Builder.SetControl(New System.Drawing.Point(3, 3), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
        ' Each page gets the tab control's own size at origin (0,0), and the tab control then fits
        ' the page into its display area.
        myTabPage1.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
        ' Each field is laid out as a 12-pixel label at y, with the 20-pixel input at y+14, and
        ' rows repeat every 40 pixels (20, 60, 100). For example, the label at 20 sits above the
        ' text box at 34.
        myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAliasDP)
        ' Text fields span x=20 to 430 and use TopLeftRight anchoring, so they widen when the form
        ' does.
        myTextbox2.Builder.SetControl(New System.Drawing.Point(20, 34), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
        myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 60), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAdministrativeOrganizationDP)
        myTextbox1.Builder.SetControl(New System.Drawing.Point(20, 74), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
        myLabel15.ControlBuilder.SetControl(New System.Drawing.Point(20, 100), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDisplayNameDP)
        myTextbox5.Builder.SetControl(New System.Drawing.Point(20, 114), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
        ' At x=290 with width 140 the button ends at 430, in line with the text boxes' right edge.
        ' AnchorTopRight keeps it on that edge while the fields stretch.
        myButton4.ControlBuilder.SetControl(New System.Drawing.Point(290, 180), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceDeliveryRestrictionsTP)
        myLabel3.ControlBuilder.SetControl(New System.Drawing.Point(20, 180), New System.Drawing.Size(230, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSetthemaximummessagesizeandspecify)
        myButton15.ControlBuilder.SetControl(New System.Drawing.Point(290, 420), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceDeleteEmailAddresses)
        myTabPage2.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
        myLabel6.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAdministrativegroupDP)
        myTextbox3.Builder.SetControl(New System.Drawing.Point(20, 34), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
        myLabel7.ControlBuilder.SetControl(New System.Drawing.Point(20, 60), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSimpledisplaynameDP)
        myTextbox4.Builder.SetControl(New System.Drawing.Point(20, 74), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
        myLabel5.ControlBuilder.SetControl(New System.Drawing.Point(20, 100), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceExpansionserverDP)
        myComboBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 114), New System.Drawing.Size(410, 20), AnchorLayouts.AnchorTopLeftRight)
        myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 154), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceHidefromExchange)
        myCheckBox2.ControlBuilder.SetControl(New System.Drawing.Point(20, 174), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSendoutofofficemessages)
        ' The three radio buttons sit 20 pixels apart (220, 240, 260) on the same page.
        myRadioButton1.Builder.SetControl(New System.Drawing.Point(20, 220), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSenddeliveryreportstogroupowner)
        myRadioButton2.Builder.SetControl(New System.Drawing.Point(20, 240), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSenddeliveryreportstomessageoriginator)
        myRadioButton3.Builder.SetControl(New System.Drawing.Point(20, 260), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDonotsenddeliveryreports)
        myButton7.ControlBuilder.SetControl(New System.Drawing.Point(290, 340), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCustomAttributesTP)
        myLabel8.ControlBuilder.SetControl(New System.Drawing.Point(20, 340), New System.Drawing.Size(230, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceViewandmodifycustomattributes)
        myTabPage3.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
        myLabel11.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(410, 40), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacedefaultreplyaddress)
        myLabel12.ControlBuilder.SetControl(New System.Drawing.Point(20, 70), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEmailaddressesDP)
        ' The list view is the only control on this page anchored on all sides, so it takes up any
        ' extra space. The buttons under it, at y=434, are anchored to the bottom so they move
        ' with it.
        myListView1.ControlBuilder.SetControl(New System.Drawing.Point(20, 84), New System.Drawing.Size(419, 330), AnchorLayouts.AnchorAllSides)
        ' The left buttons step by 83 pixels (20, 103, 186), which is a width of 74 plus a gap of
        ' 9.
        myButton10.ControlBuilder.SetControl(New System.Drawing.Point(20, 434), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceNew)
        myButton11.ControlBuilder.SetControl(New System.Drawing.Point(103, 434), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceEdit)
        myButton12.ControlBuilder.SetControl(New System.Drawing.Point(186, 434), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceRemove)
        ' The 100-pixel button starting at 330 ends at 430, aligned with the right margin used on
        ' the other pages.
        myButton13.ControlBuilder.SetControl(New System.Drawing.Point(330, 434), New System.Drawing.Size(100, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceSetasPrimary)
        myTabPage4.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
        ' Unlike the other pages, this one starts at x=0. The configurable grid covers 35 to 265
        ' and stretches on all sides. The read-only label (283), the read-only grid (298 to 456)
        ' and the button (468 to 489) are anchored to the bottom, so they stay below it inside the
        ' 500-pixel page.
        myLabel13.ControlBuilder.SetControl(New System.Drawing.Point(0, 20), New System.Drawing.Size(410, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceExchangeConfigurablePropertiesDP, FontStyle.Bold)
        myDataGridView1.ControlBuilder.SetControl(New System.Drawing.Point(0, 35), New System.Drawing.Size(459, 230), AnchorLayouts.AnchorAllSides)
        myLabel14.ControlBuilder.SetControl(New System.Drawing.Point(0, 283), New System.Drawing.Size(410, 12), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceExchangeReadOnlyPropertiesDP, FontStyle.Bold)
        myDataGridView2.ControlBuilder.SetControl(New System.Drawing.Point(0, 298), New System.Drawing.Size(459, 158), AnchorLayouts.AnchorBottomLeftRight)
        myButton14.ControlBuilder.SetControl(New System.Drawing.Point(296, 468), New System.Drawing.Size(138, 21), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceShowdatabasenames)
        ' The dialog buttons step by 80 pixels (74 plus a 6 gap), ending at 434, and sit on the
        ' form itself below the tab control's bottom edge at 503.
        myButton1.ControlBuilder.SetControl(New System.Drawing.Point(200, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New System.Drawing.Point(280, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myButton3.ControlBuilder.SetControl(New System.Drawing.Point(360, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)
        myTabPage1.Controls.Add(myLabel1)
        myTabPage1.Controls.Add(myLabel2)
        myTabPage1.Controls.Add(myLabel3)
        myTabPage1.Controls.Add(myLabel15)
        myTabPage1.Controls.Add(myTextbox1)
        myTabPage1.Controls.Add(myTextbox2)
        myTabPage1.Controls.Add(myTextbox5)
        myTabPage1.Controls.Add(myButton4)
        myTabPage1.Controls.Add(myButton15)
        myTabPage2.Controls.Add(myLabel5)
        myTabPage2.Controls.Add(myLabel6)
        myTabPage2.Controls.Add(myLabel7)
        myTabPage2.Controls.Add(myLabel8)
        myTabPage2.Controls.Add(myTextbox3)
        myTabPage2.Controls.Add(myTextbox4)
        myTabPage2.Controls.Add(myButton7)
        myTabPage2.Controls.Add(myCheckBox1)
        myTabPage2.Controls.Add(myCheckBox2)
        myTabPage2.Controls.Add(myComboBox1)
        myTabPage2.Controls.Add(myRadioButton1)
        myTabPage2.Controls.Add(myRadioButton2)
        myTabPage2.Controls.Add(myRadioButton3)
        myTabPage3.Controls.Add(myLabel11)
        myTabPage3.Controls.Add(myLabel12)
        myTabPage3.Controls.Add(myButton10)
        myTabPage3.Controls.Add(myButton11)
        myTabPage3.Controls.Add(myButton12)
        myTabPage3.Controls.Add(myButton13)
        myTabPage3.Controls.Add(myListView1)

        myTabPage4.Controls.Add(myLabel13)
        myTabPage4.Controls.Add(myDataGridView1)
        myTabPage4.Controls.Add(myLabel14)
        myTabPage4.Controls.Add(myDataGridView2)
        myTabPage4.Controls.Add(myButton14)

        ' The administrative organization and group fields are made read-only and greyed so they
        ' show values without taking edits.
        myTextbox1.ReadOnly = True
        myTextbox1.BackColor = System.Drawing.Color.LightGray
        myTextbox3.ReadOnly = True
        myTextbox3.BackColor = System.Drawing.Color.LightGray

        ' Turning off AutoSize keeps the 230x40 and 410x40 boxes given above, so longer text stays
        ' inside those bounds instead of the label resizing to fit it.
        myLabel3.AutoSize = False
        myLabel8.AutoSize = False
        myLabel10.AutoSize = False
        myLabel11.AutoSize = False
        ' With Dock cleared, the list view keeps the location, size and anchor set earlier.
        ' Sorting None shows items in the order they are added.
        myListView1.Dock = System.Windows.Forms.DockStyle.None
        myListView1.Sorting = System.Windows.Forms.SortOrder.None
        myDataGridView1.AllowUserToOrderColumns = False
        myDataGridView2.AllowUserToOrderColumns = False

        ' Edit, Remove and Set as Primary start disabled, leaving New as the only usable list
        ' action at first.
        myButton11.Enabled = False
        myButton12.Enabled = False
        myButton13.Enabled = False

        myDataGridView1.Name = LabelStrings.LabelText050
        myDataGridView2.Name = LabelStrings.LabelText051
        ' The second grid is read-only, to go with the read-only properties heading placed above
        ' it.
        myDataGridView2.ReadOnly = True

        myComboBox1.Name = LabelStrings.LabelText027

        ' A separate BindingContext gives the combo box its own currency manager, so its current
        ' item is tracked apart from any other control on the form bound to the same list.
        ' DisplayMember names the member of each arrHomeMTAs item whose value is shown.
        myComboBox1.BindingContext = New BindingContext
        myComboBox1.DataSource = InheritedItem.AddDomain.arrHomeMTAs
        myComboBox1.DisplayMember = ResourceStrings.ResourceString03

        ' Tabs appear in the order they are added: General, Advanced, E-mail Addresses, Property
        ' List.
        myTabControl1.Controls.Add(myTabPage1)
        myTabControl1.Controls.Add(myTabPage2)
        myTabControl1.Controls.Add(myTabPage3)
        myTabControl1.Controls.Add(myTabPage4)

        Me.Controls.Add(myTabControl1)

        ' The three buttons are added to the form rather than to a page, so they stay visible
        ' whichever tab is selected.
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)


        ' PerformLayout applies the anchors now that every control has been placed and parented.
        Me.PerformLayout()
    End Sub
End Class
End Namespace

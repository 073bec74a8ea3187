' Builds the Exchange settings dialog for a contact as four tabs (General, Advanced, E-mail
' Addresses, Property List) plus the OK, Cancel and Apply buttons. It first creates the two extra
' tab pages, eight buttons and four labels. Each control then gets its position, size, anchoring
' and localized caption through its builder's SetControl. Next it adds the controls to their
' pages, sets read-only and disabled states, and attaches the pages and buttons to the form. The
' other controls used here, and InheritedItem, are not created in this method, so they must
' already exist before it is called.
Namespace AducPlus
	Partial Public Class FormSecond
		Inherits System.Windows.Forms.Form

		''' <summary>
		''' <para>Baut die Seiten Exchange Allgemein, Erweitert, E-Mail Adressen und Eigenschaften auf.</para>
		''' </summary>
		Public Sub FillExchangeOpenContact()

			' Only these pages, buttons and labels are created here. Every other control
			' referenced below is reused as it already exists on the form.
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

			' Size, Text, Tabpage - Labels
			Me.ClientSize = New Size(465, 570)
			' ClientSize is the inner area, while MinimumSize covers the whole window including
			' border and title bar, so the two heights differ.
			Me.MinimumSize = New Size(465, 580)
			' The window title is built from the selected item's text, so InheritedItem must be
			' set before this runs.
			Me.Text = Localization.InterfaceStrings2.strFrInterfaceExchangesettingsof(Me.InheritedItem.Text)

			Me.myTabPage1.Text = Localization.InterfaceStrings2.strFrInterfaceGeneral
			Me.myTabPage2.Text = Localization.InterfaceStrings2.strFrInterfaceAdvanced
			Me.myTabPage3.Text = Localization.InterfaceStrings2.strFrInterfaceEmailAddresses
			Me.myTabPage4.Text = Localization.InterfaceStrings2.strFrInterfacePropertyList

			' At (3,3) with width 459, the tab control ends at 462 of the 465-pixel client width.
			' That leaves a 3-pixel margin on each side. It is anchored on all sides, so it grows
			' with the window.
			myTabControl1.Builder.SetControl(New Point(3, 3), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
			myTabPage1.Builder.SetControl(New Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
			' Each General row pairs a 12-pixel label with a 20-pixel textbox placed 14 pixels
			' lower. Rows start 40 pixels apart: 20, 60 and 100. The textboxes anchor left and
			' right so they stretch with the width.
			myLabel2.ControlBuilder.SetControl(New Point(20, 20), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAliasDP)
			myTextbox2.Builder.SetControl(New Point(20, 34), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myLabel15.ControlBuilder.SetControl(New Point(20, 60), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAdministrativeOrganizationDP)
			myTextbox5.Builder.SetControl(New Point(20, 74), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myLabel1.ControlBuilder.SetControl(New Point(20, 100), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceExternalEmailaddressDP)
			myTextbox1.Builder.SetControl(New Point(20, 114), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myButton15.ControlBuilder.SetControl(New Point(290, 140), New Size(140, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceModifyTP)
			' The Delivery Restrictions button and its description below share y=230, with the
			' text on the left and the button on the right. Both are anchored to the top.
			myButton4.ControlBuilder.SetControl(New Point(290, 230), New Size(140, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceDeliveryRestrictionsTP)
			myLabel3.ControlBuilder.SetControl(New Point(20, 230), New Size(230, 40), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSetthemaximummessagesizeandspecify)
			myButton5.ControlBuilder.SetControl(New Point(290, 420), New Size(140, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceDeleteEmailAddresses)

			myTabPage2.Builder.SetControl(New Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
			myLabel6.ControlBuilder.SetControl(New Point(20, 20), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAdministrativegroupDP)
			myTextbox3.Builder.SetControl(New Point(20, 34), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myLabel7.ControlBuilder.SetControl(New Point(20, 60), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSimpledisplaynameDP)
			myTextbox4.Builder.SetControl(New Point(20, 74), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myCheckBox1.ControlBuilder.SetControl(New Point(20, 114), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceHidefromExchange)
			myCheckBox2.ControlBuilder.SetControl(New Point(20, 134), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceUseMAPIrichtextformat)
			' Advanced uses the same pattern as General: the Custom Attributes and ILS settings
			' rows each pair a right-anchored button with a 230 by 40 description at the same
			' height, 200 and 280.
			myButton7.ControlBuilder.SetControl(New Point(290, 200), New Size(140, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceCustomAttributesTP)
			myLabel8.ControlBuilder.SetControl(New Point(20, 200), New Size(230, 40), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceViewandmodifycustomattributes)

			myButton8.ControlBuilder.SetControl(New Point(290, 280), New Size(140, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceILSsettingsTP)
			myLabel9.ControlBuilder.SetControl(New Point(20, 280), New Size(230, 40), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceConfigureserverandaccount)

			myTabPage3.Builder.SetControl(New Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
			myLabel11.ControlBuilder.SetControl(New Point(20, 20), New Size(410, 40), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfacedefaultreplyaddress)
			myLabel12.ControlBuilder.SetControl(New Point(20, 70), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceEmailaddressesDP)
			' The address list is anchored on all sides, so it takes up any extra height when the
			' form is resized.
			myListView1.ControlBuilder.SetControl(New Point(20, 84), New Size(419, 330), Localization.AnchorLayouts.AnchorAllSides)
			' The four buttons are anchored to the bottom so they stay under the list when it
			' grows. The first three are 74 wide at x 20, 103 and 186, which leaves 9-pixel gaps
			' (20+74+9=103). Set as Primary sits on the right edge.
			myButton10.ControlBuilder.SetControl(New Point(20, 434), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceNew)
			myButton11.ControlBuilder.SetControl(New Point(103, 434), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceEdit)
			myButton12.ControlBuilder.SetControl(New Point(186, 434), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceRemove)
			myButton13.ControlBuilder.SetControl(New Point(330, 434), New Size(100, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSetasPrimary)

			myTabPage4.Builder.SetControl(New Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
			' Unlike the other pages, this one starts at x=0 so the grids can span the full
			' 459-pixel page width. The headings are drawn bold.
			myLabel13.ControlBuilder.SetControl(New Point(0, 20), New Size(410, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceExchangeConfigurablePropertiesDP, FontStyle.Bold)
			' The editable grid runs from y 35 to 265 and is anchored on all sides, so it absorbs
			' resizing. The heading, read-only grid and button below are bottom-anchored and
			' follow the lower edge.
			myDataGridView1.ControlBuilder.SetControl(New Point(0, 35), New Size(459, 230), Localization.AnchorLayouts.AnchorAllSides)
			myLabel14.ControlBuilder.SetControl(New Point(0, 283), New Size(410, 12), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceExchangeReadOnlyPropertiesDP, FontStyle.Bold)
			myDataGridView2.ControlBuilder.SetControl(New Point(0, 298), New Size(459, 158), Localization.AnchorLayouts.AnchorBottomLeftRight)
			myButton14.ControlBuilder.SetControl(New Point(296, 468), New Size(138, 21), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceShowdatabasenames)

			' OK, Cancel and Apply are 74 wide at x 200, 280 and 360, ending at 434. They sit at
			' y=525, below the tab control's bottom edge at 503, and are anchored bottom-right.
			myButton1.ControlBuilder.SetControl(New Point(200, 525), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
			myButton2.ControlBuilder.SetControl(New Point(280, 525), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
			myButton3.ControlBuilder.SetControl(New Point(360, 525), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceApply)

			' ---------------------------------------------------------------------------------------------- ADD controls to their Sites

			' TabPage One - Objekt Allgemein
			myTabPage1.Controls.Add(myLabel1)                          ' Externe Email Adresse
			myTabPage1.Controls.Add(myLabel2)                          ' Alias
			myTabPage1.Controls.Add(myLabel3)                          ' Maximale Nachrichtengröße festlegen
			myTabPage1.Controls.Add(myLabel15)                         ' Administrative Organisation:
			myTabPage1.Controls.Add(myTextbox1)                        ' Externe Email Adresse
			myTabPage1.Controls.Add(myTextbox2)                        ' Alias
			myTabPage1.Controls.Add(myTextbox5)                        ' Administrative Organisation:
			myTabPage1.Controls.Add(myButton4)                         ' Liefereinschränkungen...
			myTabPage1.Controls.Add(myButton5)                         ' Löschen
			myTabPage1.Controls.Add(myButton15)                        ' modifizieren

			' TabPage Two - Objekt Advanced
			myTabPage2.Controls.Add(myLabel6)                          ' Administrative Gruppe
			myTabPage2.Controls.Add(myLabel7)                          ' Einfacher Anzeigename
			myTabPage2.Controls.Add(myLabel8)                          ' Benutzerdefinierte Attribute anzeigen und ändern.
			myTabPage2.Controls.Add(myLabel9)
			myTabPage2.Controls.Add(myTextbox3)
			myTabPage2.Controls.Add(myTextbox4)
			myTabPage2.Controls.Add(myButton7)                         ' Benutzerdefinierte Attribute...
			myTabPage2.Controls.Add(myButton8)
			myTabPage2.Controls.Add(myCheckBox1)                       ' Objekt von Exchange-Adresslisten ausblenden
			myTabPage2.Controls.Add(myCheckBox2)

			' TabPage Three - Objekt Email Adressen
			myTabPage3.Controls.Add(myLabel11)
			myTabPage3.Controls.Add(myLabel12)
			myTabPage3.Controls.Add(myButton10)
			myTabPage3.Controls.Add(myButton11)
			myTabPage3.Controls.Add(myButton12)
			myTabPage3.Controls.Add(myButton13)
			myTabPage3.Controls.Add(myListView1)

			' TabPage Four - Objekt Eigenschaften
			myTabPage4.Controls.Add(myLabel13)
			myTabPage4.Controls.Add(myDataGridView1)
			myTabPage4.Controls.Add(myLabel14)
			myTabPage4.Controls.Add(myDataGridView2)
			myTabPage4.Controls.Add(myButton14)

			' ---------------------------------------------------------------------------------------------- Einstellungen der Eigenschaften

			myTextbox1.ReadOnly = True : myTextbox1.BackColor = Color.LightGray
			myTextbox3.ReadOnly = True : myTextbox3.BackColor = Color.LightGray
			myTextbox5.ReadOnly = True : myTextbox5.BackColor = Color.LightGray

			' With AutoSize off, these labels keep their fixed sizes, such as 230 by 40. Their
			' longer descriptions then stay inside that box instead of the label resizing to its
			' text.
			myLabel3.AutoSize = False
			myLabel8.AutoSize = False
			myLabel9.AutoSize = False
			myLabel10.AutoSize = False
			myLabel11.AutoSize = False
			' Without docking, the list view uses the location and size set above. SortOrder.None
			' keeps the items in the order they are added.
			myListView1.Dock = Windows.Forms.DockStyle.None
			myListView1.Sorting = Windows.Forms.SortOrder.None
			myDataGridView1.AllowUserToOrderColumns = False
			myDataGridView2.AllowUserToOrderColumns = False

			' Edit, Remove and Set as Primary start disabled. Of the four address buttons, only
			' New is usable when the page first appears.
			myButton11.Enabled = False
			myButton12.Enabled = False
			myButton13.Enabled = False

			' Name setting for the DataGridView
			myDataGridView1.Name = Localization.LabelStrings.LabelText050
			myDataGridView2.Name = Localization.LabelStrings.LabelText051
			' The second grid is read-only, matching its read-only properties heading.
			myDataGridView2.ReadOnly = True

			' ---------------------------------------------------------------------------------------------- Objekte und Fenster

			' TabControl - Tab Page one ..four
			myTabControl1.Controls.Add(myTabPage1)
			myTabControl1.Controls.Add(myTabPage2)
			myTabControl1.Controls.Add(myTabPage3)
			myTabControl1.Controls.Add(myTabPage4)

			' Form - Controls
			Me.Controls.Add(myTabControl1)
			Me.Controls.Add(myButton1) ' OK
			Me.Controls.Add(myButton2) ' ABBRECHEN
			Me.Controls.Add(myButton3) ' ANWENDEN
			' PerformLayout runs once all controls are attached, so the anchoring set above takes
			' effect against the final form size.
			Me.PerformLayout()

		End Sub

	End Class
End Namespace

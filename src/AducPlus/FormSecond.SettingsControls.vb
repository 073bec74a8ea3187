' Builds the settings dialog's controls, grouped by tab page: event viewer, delimiters, LDAP,
' Active Directory, connect, language, threading and remote control. Each control is first
' positioned, anchored and captioned through its builder's SetControl call, then nested into a
' group box or straight onto a tab page, and the pages are added to myTabControl1 in a fixed
' order. Combo boxes are then bound to delimiter or language arrays, and numeric list boxes are
' filled with descending option values. Most controls used here must already hold instances,
' because only some of them are created with New at the top of the method.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports Microsoft.Win32
Imports AducPlus.PublicSub
Namespace AducPlus
Partial Public Class FormSecond
	Inherits System.Windows.Forms.Form
#Region ":: SUBROUTINES"
		''' <summary>
		''' Precondition: myTabPage1, myTabPage2, myGroupBox1 to myGroupBox4, the labels, myTextbox1
		''' to myTextbox4 and myTextbox6, myButton1, myButton2, myButton6, myButton7, myComboBox1,
		''' myComboBox2, myCheckBox1, myCheckBox2, myListBox1 and both radio buttons are configured
		''' here but never created here, so calling this before they exist throws a
		''' NullReferenceException at the first SetControl on one of them.
		''' </summary>
		Private Sub InitializeSettingsControls()
			' Only tab pages 3 to 8 get fresh instances; pages 1 and 2 are reused as they stand
			' and only receive children and captions further down.
			myTabPage3 = New myTabPage
			myTabPage4 = New myTabPage
			myTabPage5 = New myTabPage
			myTabPage6 = New myTabPage
			myTabPage7 = New myTabPage
			myTabPage8 = New myTabPage

			' myListBox1 is not recreated, so its event viewer log size list is built on whatever
			' instance already exists.
			myListBox2 = New myListBox
			myListBox3 = New myListBox
			myListBox4 = New myListBox
			myListBox5 = New myListBox
			myListBox6 = New myListBox
			myListBox7 = New myListBox
			myListBox8 = New myListBox

			' VB identifiers are case-insensitive, so myGroupbox31 and myGroupBox31 are the same
			' field, just as myCombobox5 is myComboBox5 and myTextBox7 is myTextbox7.
			myGroupBox5 = New myGroupBox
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
			myGroupbox31 = New myGroupBox
			myGroupBox32 = New myGroupBox
			myGroupBox33 = New myGroupBox
			myGroupBox34 = New myGroupBox
			myGroupBox35 = New myGroupBox
			myGroupBox36 = New myGroupBox
			myGroupBox37 = New myGroupBox
			myGroupBox38 = New myGroupBox

			myComboBox4 = New myComboBox
			myCombobox5 = New myComboBox

			myButton8 = New myButton
			myButton9 = New myButton
			myButton10 = New myButton
			myButton19 = New myButton
			myButton21 = New myButton
			myButton22 = New myButton
			myButton23 = New myButton

			myCheckBox3 = New myCheckBox
			myCheckBox4 = New myCheckBox
			myCheckBox22 = New myCheckBox
			myCheckBox23 = New myCheckBox
			myCheckBox24 = New myCheckBox
			myCheckBox25 = New myCheckBox
			myCheckBox26 = New myCheckBox

			' Only text boxes 7 and 8 are created here; myTextbox3, myTextbox4 and myTextbox6 are
			' positioned and parented below without a New.
			myTextBox7 = New myTextbox
			myTextBox8 = New myTextbox

			' SetControl takes location, size, anchor and, optionally, caption text and a font
			' style; group boxes get a bold caption, while myLabel1 gets no text here. Locations
			' are relative to whichever container the control is later added to.
			myGroupBox1.ControlBuilder.SetControl(New Point(12, 22), New Size(175, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceCurrentLocation, FontStyle.Bold)
			myLabel1.ControlBuilder.SetControl(New Point(20, 21), New Size(155, 20), Localization.AnchorLayouts.AnchorTopLeft)

			' The event viewer groups stack vertically: myGroupBox2 spans y 92 to 222 (92 + 130),
			' and myGroupBox3 starts at 240, leaving an 18 px gap.
			myGroupBox2.ControlBuilder.SetControl(New Point(12, 92), New Size(175, 130), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceNewLocation, FontStyle.Bold)
			myGroupBox3.ControlBuilder.SetControl(New Point(12, 240), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceLogFilesize, FontStyle.Bold)
			myLabel2.ControlBuilder.SetControl(New Point(20, 31), New Size(155, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceEnterCompNameDP)
			' Text boxes are laid out through Builder rather than ControlBuilder, but with the
			' same argument order.
			myTextbox1.Builder.SetControl(New Point(23, 50), New Size(130, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			' The Find and Me buttons are each 74 px wide; the second starts at x 80, 6 px after
			' the first ends at 74. Both are anchored bottom-left so they stay at the group's
			' bottom edge when it resizes.
			myButton1.ControlBuilder.SetControl(New Point(0, 85), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceFind)
			myButton2.ControlBuilder.SetControl(New Point(80, 85), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceMe)
			' myListBox1 holds the log size choices, and myLabel3 at x 100 sits to its right as
			' the unit caption.
			myListBox1.ControlBuilder.SetControl(New Point(17, 33), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)
			myLabel3.ControlBuilder.SetControl(New Point(100, 34), New Size(155, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfacesizeinKB)

			' Delimiters tab: the search, save and in-string delimiter groups sit at y 22, 112 and
			' 202; each is 70 high, leaving 20 px between them.
			myGroupBox5.ControlBuilder.SetControl(New Point(12, 22), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSearchDelimiter, FontStyle.Bold)
			myComboBox2.ControlBuilder.SetControl(New Point(30, 27), New Size(116, 20), Localization.AnchorLayouts.AnchorTopLeftRight)

			myGroupBox4.ControlBuilder.SetControl(New Point(12, 112), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSaveDelimiter, FontStyle.Bold)
			myComboBox1.ControlBuilder.SetControl(New Point(30, 27), New Size(116, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myGroupBox14.ControlBuilder.SetControl(New Point(12, 202), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSavePropertyInstringDelimiter, FontStyle.Bold)
			myComboBox4.ControlBuilder.SetControl(New Point(30, 27), New Size(116, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			' Every set-to-default button (myButton7, 8, 9, 10, 21, 22, 23) uses the same point
			' and size. They do not collide because each is added to a different tab page.
			myButton8.ControlBuilder.SetControl(New Point(72, 62), New Size(114, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSettoDefault)

			' LDAP tab: myGroupBox9 shows the current entry point in myLabel7, and myGroupBox13
			' below it holds the path text box and the browse button.
			myGroupBox9.ControlBuilder.SetControl(New Point(12, 20), New Size(175, 45), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceCurrentEntryPoint, FontStyle.Bold)
			myLabel7.ControlBuilder.SetControl(New Point(12, 20), New Size(146, 50), Localization.AnchorLayouts.AnchorTopLeftRight)
			myGroupBox13.ControlBuilder.SetControl(New Point(12, 70), New Size(175, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceChangetoDomainPath, FontStyle.Bold)
			' myTextbox2 is only 67 px wide so the browse button fits at x 85. The box is disabled
			' further down, so the user cannot type into it.
			myTextbox2.Builder.SetControl(New Point(14, 20), New Size(67, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myButton19.ControlBuilder.SetControl(New Point(85, 19), New Size(77, 22), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceBrowse)
			' The Try and set-to-default buttons go directly onto myTabPage3, not into a group
			' box, so their coordinates are relative to the page.
			myButton6.ControlBuilder.SetControl(New Point(0, 62), New Size(67, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceTry)
			myButton7.ControlBuilder.SetControl(New Point(72, 62), New Size(114, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSettoDefault)

			' Active Directory tab: the object list limit group holds myListBox2, which is filled
			' with values from 20000 down to 100 further down.
			myGroupBox10.ControlBuilder.SetControl(New Point(12, 22), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceObjectListLimit, FontStyle.Bold)
			myListBox2.ControlBuilder.SetControl(New Point(17, 33), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)
			myButton9.ControlBuilder.SetControl(New Point(72, 62), New Size(114, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSettoDefault)

			myGroupBox17.ControlBuilder.SetControl(New Point(12, 98), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceGroupRepresentation, FontStyle.Bold)
			' The large group sentence is read left to right: myLabel8 starts it, myListBox5 at x
			' 202 holds the member count, and myLabel9 at x 270 ends it.
			myLabel8.ControlBuilder.SetControl(New Point(12, 30), New Size(200, 40), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceAgroupislargewhenithasmorethanSpace)
			myListBox5.ControlBuilder.SetControl(New Point(202, 30), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)
			myLabel9.ControlBuilder.SetControl(New Point(270, 30), New Size(60, 40), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSpacemembers)

			myGroupBox18.ControlBuilder.SetControl(New Point(12, 174), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceMemberAppearance, FontStyle.Bold)
			' myCheckBox4 is placed in myGroupBox18 and is also given a Name from LabelStrings
			' further down.
			myCheckBox4.ControlBuilder.SetControl(New Point(17, 33), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceShowmembersoflargegroupsasthinobjects)

			' Connect tab groups start at y 22, 80, 138, 236 and 334. Adding each group's height
			' to its start (22 + 50 = 72, 138 + 90 = 228, 236 + 90 = 326) gives a constant 8 px
			' gap between groups.
			myGroupBox11.ControlBuilder.SetControl(New Point(12, 22), New Size(175, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfacePingTimeOuttimeinmilliseconds, FontStyle.Bold)
			myListBox3.ControlBuilder.SetControl(New Point(17, 23), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)

			myGroupBox33.ControlBuilder.SetControl(New Point(12, 80), New Size(175, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfacePingRetries, FontStyle.Bold)
			myListBox6.ControlBuilder.SetControl(New Point(17, 23), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)

			myGroupBox15.ControlBuilder.SetControl(New Point(12, 138), New Size(175, 90), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceConnectOn, FontStyle.Bold)
			' The NetBios and IP address check boxes sit 20 px apart (y 33 and 53); the same
			' spacing is used for the radio buttons and the language options.
			myCheckBox2.ControlBuilder.SetControl(New Point(17, 33), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceTrytoconnectonNetBiosName)
			myCheckBox3.ControlBuilder.SetControl(New Point(17, 53), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceTrytoconnectonIPAddress)

			myGroupBox16.ControlBuilder.SetControl(New Point(12, 236), New Size(175, 90), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceConnectionAttemptOrder, FontStyle.Bold)
			' Both connection order radio buttons are disabled further down, so they start greyed
			' out whatever the check boxes above them show.
			myRadioButton1.ControlBuilder.SetControl(New Point(17, 33), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceFirstonNetBiosName)
			myRadioButton2.ControlBuilder.SetControl(New Point(17, 53), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceFirstonIPAddress)
			myButton10.ControlBuilder.SetControl(New Point(72, 62), New Size(114, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSettoDefault)

			' myListBox4 in this group gets the same 20000 to 100 series as myListBox2.
			myGroupBox12.ControlBuilder.SetControl(New Point(12, 334), New Size(175, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceGetRemoteProcessesRefreshRate, FontStyle.Bold)
			myListBox4.ControlBuilder.SetControl(New Point(17, 23), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)

			' Language tab: myComboBox5 in this group is bound further down to Arrs.ArrLanguages,
			' using a different display member from the delimiter combos.
			myGroupbox31.ControlBuilder.SetControl(New Point(12, 22), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceLanguage, FontStyle.Bold)
			myCombobox5.ControlBuilder.SetControl(New Point(30, 27), New Size(116, 20), Localization.AnchorLayouts.AnchorTopLeftRight)

			' The group is 134 px high so that four check boxes at y 33, 53, 73 and 93 fit with
			' room to spare.
			myGroupBox32.ControlBuilder.SetControl(New Point(12, 112), New Size(175, 134), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceLanguageOptions, FontStyle.Bold)
			myCheckBox22.ControlBuilder.SetControl(New Point(17, 33), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceLanguageInterfaces)
			myCheckBox23.ControlBuilder.SetControl(New Point(17, 53), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceLanguageMenus)
			myCheckBox24.ControlBuilder.SetControl(New Point(17, 73), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceLanguageWmi)
			myCheckBox25.ControlBuilder.SetControl(New Point(17, 93), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceLanguageAD)

			myButton21.ControlBuilder.SetControl(New Point(72, 62), New Size(114, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSettoDefault)

			' Threading tab: the maximum thread list (200 to 50) and the thread add time list (100
			' to 20) each sit in their own 50 px group.
			myGroupBox34.ControlBuilder.SetControl(New Point(12, 22), New Size(175, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceMaximumConcurrentThreads, FontStyle.Bold)
			myListBox7.ControlBuilder.SetControl(New Point(17, 23), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)

			myGroupBox35.ControlBuilder.SetControl(New Point(12, 80), New Size(175, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceThreadAddTimeinmilliseconds, FontStyle.Bold)
			myListBox8.ControlBuilder.SetControl(New Point(17, 23), New Size(66, 20), Localization.AnchorLayouts.AnchorTopLeft)

			myButton22.ControlBuilder.SetControl(New Point(72, 62), New Size(114, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSettoDefault)

			' Remote control tab: three port text boxes sit 30 px apart (y 20, 50, 80) inside a
			' 115 px group.
			myGroupBox36.ControlBuilder.SetControl(New Point(12, 22), New Size(175, 115), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceServiceListenPorts, FontStyle.Bold)
			myTextbox3.Builder.SetControl(New Point(14, 20), New Size(146, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myTextbox4.Builder.SetControl(New Point(14, 50), New Size(146, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myTextbox6.Builder.SetControl(New Point(14, 80), New Size(146, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			' The remote control groups start at y 22, 157 and 247. Since 22 + 115 = 137 and 157 +
			' 70 = 227, each pair is separated by 20 px.
			myGroupBox37.ControlBuilder.SetControl(New Point(12, 157), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceDnsSmtpHost, FontStyle.Bold)
			myTextBox7.Builder.SetControl(New Point(14, 30), New Size(146, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
			myGroupBox38.ControlBuilder.SetControl(New Point(12, 247), New Size(175, 70), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceSharedAccessFolder, FontStyle.Bold)
			myTextBox8.Builder.SetControl(New Point(14, 30), New Size(146, 20), Localization.AnchorLayouts.AnchorTopLeftRight)


			myButton23.ControlBuilder.SetControl(New Point(72, 62), New Size(114, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSettoDefault)

			' Parenting starts here, after layout; the coordinates given above now take effect
			' relative to each new parent.
			myGroupBox36.Controls.Add(myTextbox3)
			myGroupBox36.Controls.Add(myTextbox4)
			myGroupBox36.Controls.Add(myTextbox6)
			myGroupBox37.Controls.Add(myTextBox7)
			myGroupBox38.Controls.Add(myTextBox8)
			myTabPage8.Controls.Add(myGroupBox36)
			myTabPage8.Controls.Add(myGroupBox37)
			myTabPage8.Controls.Add(myGroupBox38)
			myTabPage8.Controls.Add(myButton23)

			myGroupBox34.Controls.Add(myListBox7)
			myGroupBox35.Controls.Add(myListBox8)
			myTabPage7.Controls.Add(myButton22)
			myTabPage7.Controls.Add(myGroupBox34)
			myTabPage7.Controls.Add(myGroupBox35)

			myGroupbox31.Controls.Add(myCombobox5)
			myGroupBox32.Controls.Add(myCheckBox22)
			myGroupBox32.Controls.Add(myCheckBox23)
			myGroupBox32.Controls.Add(myCheckBox24)
			myGroupBox32.Controls.Add(myCheckBox25)
			myTabPage6.Controls.Add(myButton21)
			myTabPage6.Controls.Add(myGroupbox31)
			myTabPage6.Controls.Add(myGroupBox32)

			' Pages appear in the tab strip in the order they are added, so Language (page 6)
			' shows second, after Event Viewer, while Threading and Remote Control come last.
			myTabControl1.Controls.Add(myTabPage1)
			myTabControl1.Controls.Add(myTabPage6)
			myTabControl1.Controls.Add(myTabPage2)
			myTabControl1.Controls.Add(myTabPage3)
			myTabControl1.Controls.Add(myTabPage4)
			myTabControl1.Controls.Add(myTabPage5)
			myTabControl1.Controls.Add(myTabPage7)
			myTabControl1.Controls.Add(myTabPage8)

			' Captions are set after the pages join the tab control; TabPage.Text updates the tab
			' header whenever it is assigned.
			myTabPage1.Text = Localization.InterfaceStrings2.strFrInterfaceEventViewer
			myTabPage2.Text = Localization.InterfaceStrings2.strFrInterfaceDelimiters
			myTabPage3.Text = Localization.InterfaceStrings2.strFrInterfaceLDAP
			myTabPage4.Text = Localization.InterfaceStrings2.strFrInterfaceActiveDirectory
			myTabPage5.Text = Localization.InterfaceStrings2.strFrInterfaceConnect
			myTabPage6.Text = Localization.InterfaceStrings2.strFrInterfaceLanguage
			myTabPage7.Text = Localization.InterfaceStrings2.strFrInterfaceThreading
			myTabPage8.Text = Localization.InterfaceStrings2.strFrInterfaceRemoteControl
			' Button names come from LabelStrings rather than literals, so any lookup of these
			' buttons by Name has to use the same localized strings.
			myButton7.Name = Localization.LabelStrings.LabelText071
			myButton8.Name = Localization.LabelStrings.LabelText072
			myButton9.Name = Localization.LabelStrings.LabelText073
			myButton10.Name = Localization.LabelStrings.LabelText074
			myButton21.Name = Localization.LabelStrings.LabelText075
			myButton22.Name = Localization.LabelStrings.LabelText080
			myButton23.Name = Localization.LabelStrings.LabelText081
			' The path box is disabled, so its text can only be set from code.
			myTextbox2.Enabled = False
			myTabPage1.Controls.Add(myGroupBox1)
			myTabPage1.Controls.Add(myGroupBox2)
			myTabPage1.Controls.Add(myGroupBox3)
			myGroupBox1.Controls.Add(myLabel1)
			myGroupBox2.Controls.Add(myLabel2)
			myGroupBox2.Controls.Add(myTextbox1)
			myGroupBox2.Controls.Add(myButton1)
			myGroupBox2.Controls.Add(myButton2)
			myGroupBox3.Controls.Add(myListBox1)
			myGroupBox3.Controls.Add(myLabel3)
			myGroupBox4.Controls.Add(myComboBox1)
			myGroupBox5.Controls.Add(myComboBox2)
			myTabPage2.Controls.Add(myGroupBox4)
			myTabPage2.Controls.Add(myGroupBox5)
			myTabPage2.Controls.Add(myGroupBox14)
			myTabPage2.Controls.Add(myButton8)
			myTabPage3.Controls.Add(myGroupBox9)
			myTabPage3.Controls.Add(myGroupBox13)
			myTabPage3.Controls.Add(myButton6)
			myTabPage3.Controls.Add(myButton7)
			myGroupBox9.Controls.Add(myLabel7)
			myGroupBox13.Controls.Add(myButton19)
			myGroupBox13.Controls.Add(myTextbox2)
			myTabPage4.Controls.Add(myGroupBox10)
			myTabPage4.Controls.Add(myButton9)
			myGroupBox10.Controls.Add(myListBox2)
			myTabPage5.Controls.Add(myGroupBox11)
			myTabPage5.Controls.Add(myGroupBox33)
			myTabPage5.Controls.Add(myGroupBox12)
			myTabPage5.Controls.Add(myGroupBox15)
			myTabPage5.Controls.Add(myGroupBox16)
			myTabPage5.Controls.Add(myButton10)
			myGroupBox11.Controls.Add(myListBox3)
			myGroupBox33.Controls.Add(myListBox6)
			myGroupBox12.Controls.Add(myListBox4)
			myGroupBox14.Controls.Add(myComboBox4)
			myGroupBox15.Controls.Add(myCheckBox2)
			myGroupBox15.Controls.Add(myCheckBox3)
			myGroupBox16.Controls.Add(myRadioButton1)
			myGroupBox16.Controls.Add(myRadioButton2)
			myTabPage4.Controls.Add(myGroupBox17)
			myGroupBox17.Controls.Add(myLabel8)
			myGroupBox17.Controls.Add(myListBox5)
			myGroupBox17.Controls.Add(myLabel9)
			myTabPage4.Controls.Add(myGroupBox18)
			myGroupBox18.Controls.Add(myCheckBox4)
			' Both radio buttons start disabled regardless of the check box state set elsewhere.
			myRadioButton1.Enabled = False
			myRadioButton2.Enabled = False
			' As with the buttons, text box, combo box and check box names come from LabelStrings.
			myTextbox2.Name = Localization.LabelStrings.LabelText034
			myComboBox1.Name = Localization.LabelStrings.LabelText027
			myComboBox2.Name = Localization.LabelStrings.LabelText028
			myComboBox4.Name = Localization.LabelStrings.LabelText030
			myCheckBox1.Name = Localization.LabelStrings.LabelText011
			myCheckBox2.Name = Localization.LabelStrings.LabelText012
			myCheckBox3.Name = Localization.LabelStrings.LabelText013
			myCheckBox4.Name = Localization.LabelStrings.LabelText014
			myCheckBox22.Name = Localization.LabelStrings.LabelText022
			myCheckBox23.Name = Localization.LabelStrings.LabelText023
			myCheckBox24.Name = Localization.LabelStrings.LabelText024
			myCheckBox25.Name = Localization.LabelStrings.LabelText025
			myCheckBox26.Name = Localization.LabelStrings.LabelText026

			' Each combo gets its own BindingContext, so the three combos bound to delimiter
			' arrays keep independent current positions. With a shared context and the same data
			' source, choosing an item in one would move the others.
			myComboBox1.BindingContext = New BindingContext
			' DisplayMember is the name of the item property shown in the list, taken from a
			' resource string rather than written inline.
			myComboBox1.DataSource = Arrs.ArrDelimiters()
			myComboBox1.DisplayMember = Localization.ResourceStrings.ResourceString06

			myComboBox2.BindingContext = New BindingContext
			myComboBox2.DataSource = Arrs.ArrDelimiters()
			myComboBox2.DisplayMember = Localization.ResourceStrings.ResourceString06

			myComboBox4.BindingContext = New BindingContext
			myComboBox4.DataSource = Arrs.ArrDelimiters()
			myComboBox4.DisplayMember = Localization.ResourceStrings.ResourceString06

			myCombobox5.BindingContext = New BindingContext
			' The language combo shows a different property, ResourceStringUpperC, than the
			' delimiter combos, whose display member is ResourceString06.
			myCombobox5.DataSource = Arrs.ArrLanguages()
			myCombobox5.DisplayMember = Localization.ResourceStrings.ResourceStringUpperC

			' BeginUpdate and EndUpdate suppress repainting while thousands of items are added, so
			' the list redraws once instead of once per item.
			myListBox1.BeginUpdate()
			' Sizes run in 64-step multiples from the largest down: p5 = 2000 gives 128000, then
			' 127936, and so on to 64 for p5 = 1, which is 2000 boxed Integer items.
			For p5 As Integer = 2000 To 1 Step -1
				myListBox1.Items.Add(p5 * 64)
			Next
			myListBox1.EndUpdate()

			myListBox2.BeginUpdate()
			' Object list limits: 200 × 100 = 20000 first, down to 100, which is 200 items in
			' descending order.
			For p5 As Integer = 200 To 1 Step -1
				myListBox2.Items.Add(p5 * 100)
			Next
			myListBox2.EndUpdate()

			myListBox3.BeginUpdate()
			' Ping timeouts: 1000, 990 and so on down to 10 milliseconds, which is 100 items.
			For p5 As Integer = 100 To 1 Step -1
				myListBox3.Items.Add(p5 * 10)
			Next
			myListBox3.EndUpdate()

			myListBox6.BeginUpdate()
			' Retry counts are added as plain values from 100 down to 1.
			For p7 As Integer = 100 To 1 Step -1
				myListBox6.Items.Add(p7)
			Next
			myListBox6.EndUpdate()

			myListBox7.BeginUpdate()
			' The loop runs from 200 to 50 inclusive, so the thread list holds 151 entries with no
			' value below 50.
			For p7 As Integer = 200 To 50 Step -1
				myListBox7.Items.Add(p7)
			Next
			myListBox7.EndUpdate()

			myListBox8.BeginUpdate()
			' Thread add times run from 100 to 20 inclusive, which is 81 items.
			For p7 As Integer = 100 To 20 Step -1
				myListBox8.Items.Add(p7)
			Next
			myListBox8.EndUpdate()

			myListBox4.BeginUpdate()
			' Refresh rates repeat the object limit series: 20000 down to 100 in steps of 100.
			For p5 As Integer = 200 To 1 Step -1
				myListBox4.Items.Add(p5 * 100)
			Next
			myListBox4.EndUpdate()

			myListBox5.BeginUpdate()
			' Large group thresholds run from 10000 down to 100 in steps of 100, which is 100
			' items.
			For p5 As Integer = 100 To 1 Step -1
				myListBox5.Items.Add(p5 * 100)
			Next
			myListBox5.EndUpdate()
		End Sub
#End Region
End Class
End Namespace

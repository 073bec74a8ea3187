' Builds two window layouts on the partial FormSecond: a tabbed properties dialog and a smaller
' condition editor. FillExchangeOpenDynamicList creates the controls only it needs and places
' every control through a builder SetControl call with a location, a size, an anchor value and,
' for captioned controls, a string from Localization.InterfaceStrings2. It then parents the
' controls to their tab pages, sets display properties, and adds the pages to myTabControl1 in
' display order. InheritedItem.IsExch2003 decides whether the conditions page is shown and which
' page holds myButton17. FillExchangeCondition reuses several of the same fields for a flat
' layout, and both methods end with PerformLayout.
Option Strict On
Option Explicit On
Option Infer Off

Namespace AducPlus
Partial Public Class FormSecond
  Inherits System.Windows.Forms.Form

#Region "My Inherited Variables"
  'To expose variables

  'I define all variable before "OpenDynamicList" function

#End Region

#Region "FillExchangeOpenDynamicList"
  ''' <summary>
  ''' Precondition: InheritedItem, myTabControl1, myTabPage1, myTabPage2, myListView1, myTreeView1,
  ''' myComboBox1, both grids and the lower-numbered labels, text boxes, buttons and check boxes are
  ''' used here but never created, so they must exist before this call. Otherwise the first member
  ''' access on one of them throws a NullReferenceException. The work runs in order: create,
  ''' position, parent, configure, add pages, lay out.
  ''' </summary>
  Sub FillExchangeOpenDynamicList()
    Me.myRadioButton3 = New myRadioButton
    Me.myRadioButton4 = New myRadioButton
    Me.myRadioButton5 = New myRadioButton

    Me.myTabPage3 = New myTabPage
    Me.myTabPage4 = New myTabPage
    Me.myTabPage5 = New myTabPage
    ' These two pages are locals rather than fields. Once the method returns, they can be reached
    ' only through myTabControl1's collection or through a child's Parent.
    Dim myTabPage6 As New myTabPage
    Dim myTabPage7 As New myTabPage

    Me.myButton8 = New myButton
    Me.myButton9 = New myButton
    Me.myButton10 = New myButton
    Me.myButton11 = New myButton
    Me.myButton12 = New myButton
    Me.myButton13 = New myButton
    Me.myButton14 = New myButton
    Me.myButton15 = New myButton
    Me.myButton16 = New myButton
    Me.myButton17 = New myButton

    Me.myTextBox7 = New myTextbox
    Me.myTextBox8 = New myTextbox

    Me.myLabel12 = New myLabel
    Me.myLabel13 = New myLabel
    Me.myLabel14 = New myLabel
    Me.myLabel15 = New myLabel
    Me.myLabel21 = New myLabel
    Me.myLabel16 = New myLabel
    Me.myLabel17 = New myLabel
    Me.myLabel18 = New myLabel
    Me.myLabel19 = New myLabel
    Me.myLabel20 = New myLabel
    Me.myLabel22 = New myLabel

    Me.myCheckBox4 = New myCheckBox
    Me.myCheckBox5 = New myCheckBox
    Me.myCheckBox6 = New myCheckBox
    Me.myCheckBox7 = New myCheckBox

    Me.myRichTextBox1 = New myRichTextBox

    'Also form size must be defined here for object creation
    Me.ClientSize = New System.Drawing.Size(465, 570)
    ' ClientSize excludes the borders and title bar, but MinimumSize limits the whole window, so
    ' the two pairs of numbers describe different rectangles.
    Me.MinimumSize = New System.Drawing.Size(465, 580)

    ' The title is produced by a localized formatting function from InheritedItem.Text, so
    ' InheritedItem must already be set here.
    Me.Text = Localization.InterfaceStrings2.strFrInterfaceExchangesettingsof(Me.InheritedItem.Text)
    Me.myTabPage1.Text = Localization.InterfaceStrings2.strFrInterfaceGeneral
    Me.myTabPage2.Text = Localization.InterfaceStrings2.strFrInterfaceAdvanced
    Me.myTabPage3.Text = Localization.InterfaceStrings2.strFrInterfaceEmailAddresses
    Me.myTabPage5.Text = Localization.InterfaceStrings2.strFrInterfaceFilter
    myTabPage6.Text = Localization.InterfaceStrings2.strFrInterfaceConditions
    myTabPage7.Text = Localization.InterfaceStrings2.strFrInterfaceQueries
    Me.myTabPage4.Text = Localization.InterfaceStrings2.strFrInterfacePropertyList

    ' The tab control spans 3 + 459 = 462 of the 465-pixel client width and reaches y 3 + 500 =
    ' 503. That leaves room for the button row at y 525.
    Me.myTabControl1.Builder.SetControl(New System.Drawing.Point(3, 3), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    ' Each tab page gets the same 459 x 500 rectangle at 0,0. Controls placed below are positioned
    ' relative to their page.
    Me.myTabPage1.Builder.SetControl(New System.Drawing.Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    ' The rows of the first page pair a label at y with a text box at y + 14, with rows 40 apart
    ' (20, 60, 100). Each text box ends at 20 + 410 = 430.
    Me.myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAliasDP)
    Me.myTextbox2.Builder.SetControl(New System.Drawing.Point(20, 34), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 60), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAdministrativeOrganizationDP)
    Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(20, 74), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myLabel15.ControlBuilder.SetControl(New System.Drawing.Point(20, 100), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceDisplayNameDP)
    Me.myTextbox5.Builder.SetControl(New System.Drawing.Point(20, 114), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    ' myButton4 ends at 290 + 140 = 430, aligned with the text boxes. myLabel3 beside it keeps its
    ' 230 x 40 box because its AutoSize is turned off further down.
    Me.myButton4.ControlBuilder.SetControl(New System.Drawing.Point(290, 180), New Size(140, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceDeliveryRestrictionsTP)
    Me.myLabel3.ControlBuilder.SetControl(New System.Drawing.Point(20, 180), New Size(230, 40), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSetthemaximummessagesizeandspecify)
    Me.myTabPage2.Builder.SetControl(New System.Drawing.Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    Me.myLabel6.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAdministrativegroupDP)
    Me.myTextbox3.Builder.SetControl(New System.Drawing.Point(20, 34), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myLabel7.ControlBuilder.SetControl(New System.Drawing.Point(20, 60), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSimpledisplaynameDP)
    Me.myTextbox4.Builder.SetControl(New System.Drawing.Point(20, 74), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myLabel5.ControlBuilder.SetControl(New System.Drawing.Point(20, 100), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceExpansionserverDP)
    Me.myComboBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 114), New Size(410, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    ' The two check boxes sit at 154 and 174. The three radio buttons follow 20 pixels apart at
    ' 220, 240 and 260.
    Me.myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(20, 154), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceHidefromExchange)
    Me.myCheckBox2.ControlBuilder.SetControl(New System.Drawing.Point(20, 174), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSendoutofofficemessages)
    ' myRadioButton1 to 3 are all parented to myTabPage2, while myRadioButton4 and 5 go on
    ' myTabPage5. WinForms makes radio buttons mutually exclusive per parent container, so the two
    ' sets behave as separate groups.
    Me.myRadioButton1.Builder.SetControl(New System.Drawing.Point(20, 220), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSenddeliveryreportstogroupowner)
    Me.myRadioButton2.Builder.SetControl(New System.Drawing.Point(20, 240), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSenddeliveryreportstomessageoriginator)
    Me.myRadioButton3.Builder.SetControl(New System.Drawing.Point(20, 260), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceDonotsenddeliveryreports)

    Me.myButton7.ControlBuilder.SetControl(New System.Drawing.Point(290, 340), New Size(140, 23), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceCustomAttributesTP)
    Me.myLabel8.ControlBuilder.SetControl(New System.Drawing.Point(20, 340), New Size(230, 40), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceViewandmodifycustomattributes)
    Me.myTabPage3.Builder.SetControl(New System.Drawing.Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    Me.myLabel11.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New Size(410, 40), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfacedefaultreplyaddress)
    Me.myLabel12.ControlBuilder.SetControl(New System.Drawing.Point(20, 70), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceEmailaddressesDP)
    Me.myListView1.ControlBuilder.SetControl(New System.Drawing.Point(20, 84), New Size(419, 330), Localization.AnchorLayouts.AnchorAllSides)
    ' The buttons start at x 20, 103 and 186 and are each 74 wide, giving a 9-pixel gap (20 + 74 =
    ' 94, 103 - 94 = 9). myButton13 ends at 330 + 100 = 430. The row sits at 434, 20 pixels below
    ' the list view's bottom at 84 + 330 = 414.
    Me.myButton10.ControlBuilder.SetControl(New System.Drawing.Point(20, 434), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceNew)
    Me.myButton11.ControlBuilder.SetControl(New System.Drawing.Point(103, 434), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceEdit)
    Me.myButton12.ControlBuilder.SetControl(New System.Drawing.Point(186, 434), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceRemove)
    Me.myButton13.ControlBuilder.SetControl(New System.Drawing.Point(330, 434), New Size(100, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSetasPrimary)

    Me.myTabPage5.Builder.SetControl(New System.Drawing.Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    Me.myLabel16.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceSelecttherecipientcontainerDP)
    ' The text box runs from 20 to 358 and myButton16 from 360 to 434, leaving a 2-pixel gap. The
    ' button starts one pixel higher (y 33, height 21), so both end at y 54.
    Me.myTextbox6.Builder.SetControl(New System.Drawing.Point(20, 34), New Size(338, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myButton16.ControlBuilder.SetControl(New System.Drawing.Point(360, 33), New Size(74, 21), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceBrowse)
    Me.myLabel18.ControlBuilder.SetControl(New System.Drawing.Point(20, 94), New Size(230, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceIncludetheserecipienttypesDP)
    Me.myRadioButton4.Builder.SetControl(New System.Drawing.Point(20, 130), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAllrecipienttypes)
    Me.myRadioButton5.Builder.SetControl(New System.Drawing.Point(20, 151), New Size(150, 16), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceThefollowingspecifictypesDP)
    ' These check boxes are indented to x 40 under myRadioButton5 and step 20 pixels from 181 to
    ' 261, so the last one ends at 281.
    Me.myCheckBox3.ControlBuilder.SetControl(New System.Drawing.Point(40, 181), New Size(350, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceUserswithExchangemailboxes)
    Me.myCheckBox4.ControlBuilder.SetControl(New System.Drawing.Point(40, 201), New Size(350, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceUserswithexternalemailaddresses)
    Me.myCheckBox5.ControlBuilder.SetControl(New System.Drawing.Point(40, 221), New Size(350, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceResourcemailboxes)
    Me.myCheckBox6.ControlBuilder.SetControl(New System.Drawing.Point(40, 241), New Size(350, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceContactswithexternalemailaddresses)
    Me.myCheckBox7.ControlBuilder.SetControl(New System.Drawing.Point(40, 261), New Size(350, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceMailEnabledgroups)
    ' No caption is passed for myLabel22. Its AutoSize is turned off later, so it keeps this 400 x
    ' 60 box.
    Me.myLabel22.ControlBuilder.SetControl(New System.Drawing.Point(20, 350), New Size(400, 60), Localization.AnchorLayouts.AnchorBottomLeft)

    myTabPage6.Builder.SetControl(New System.Drawing.Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    ' The page stacks its contents top to bottom: label at 8, tree from 24 to 270, label at 278,
    ' rich text box from 294 to 460, and myButton17 from 470 to 493, all inside the 500-high page.
    Me.myLabel19.ControlBuilder.SetControl(New System.Drawing.Point(10, 8), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceStep1SelectconditionsDP)
    Me.myTreeView1.ControlBuilder.SetControl(New System.Drawing.Point(10, 24), New Size(439, 246), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myLabel20.ControlBuilder.SetControl(New System.Drawing.Point(10, 278), New Size(74, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceStep2EdittheconditionsDP)
    Me.myRichTextBox1.Builder.SetControl(New System.Drawing.Point(10, 294), New Size(439, 166), Localization.AnchorLayouts.AnchorAllSides)
    ' myButton17 is positioned only once. It keeps these coordinates on whichever page the
    ' IsExch2003 branches below choose.
    Me.myButton17.ControlBuilder.SetControl(New System.Drawing.Point(290, 470), New Size(140, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfacePreview)

    myTabPage7.Builder.SetControl(New System.Drawing.Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    Me.myLabel17.ControlBuilder.SetControl(New System.Drawing.Point(20, 22), New Size(400, 24), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceThefollowingLDAPqueryDP)
    ' This box ends at 40 + 210 = 250, just above the second label at 252. The second box ends at
    ' 270 + 190 = 460.
    Me.myTextBox7.Builder.SetControl(New System.Drawing.Point(20, 40), New Size(419, 210), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myLabel21.ControlBuilder.SetControl(New System.Drawing.Point(20, 252), New Size(400, 24), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceThefollowingExchangequerywillberunDP)
    Me.myTextBox8.Builder.SetControl(New System.Drawing.Point(20, 270), New Size(419, 190), Localization.AnchorLayouts.AnchorAllSides)

    Me.myTabPage4.Builder.SetControl(New System.Drawing.Point(0, 0), New Size(459, 500), Localization.AnchorLayouts.AnchorAllSides)
    ' This page uses x 0 and the full 459 width. The first grid runs from 35 to 265, myLabel14
    ' sits at 283, the second grid runs from 298 to 456, and myButton14 from 468 to 489. The extra
    ' FontStyle.Bold argument applies only to the two heading labels.
    Me.myLabel13.ControlBuilder.SetControl(New System.Drawing.Point(0, 20), New Size(410, 12), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceExchangeConfigurablePropertiesDP, FontStyle.Bold)
    Me.myDataGridView1.ControlBuilder.SetControl(New System.Drawing.Point(0, 35), New Size(459, 230), Localization.AnchorLayouts.AnchorAllSides)
    Me.myLabel14.ControlBuilder.SetControl(New System.Drawing.Point(0, 283), New Size(410, 12), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceExchangeReadOnlyPropertiesDP, FontStyle.Bold)
    Me.myDataGridView2.ControlBuilder.SetControl(New System.Drawing.Point(0, 298), New Size(459, 158), Localization.AnchorLayouts.AnchorBottomLeftRight)

    Me.myButton14.ControlBuilder.SetControl(New System.Drawing.Point(296, 468), New Size(138, 21), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceShowdatabasenames)

    ' The bottom row starts at 200, 280 and 360 with buttons 74 wide, giving 6-pixel gaps. The
    ' last button ends at 434, and 525 + 23 = 548 stays inside the 570-pixel client height. These
    ' buttons go on the form itself, not on a tab page.
    Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(200, 525), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
    Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(280, 525), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
    Me.myButton3.ControlBuilder.SetControl(New System.Drawing.Point(360, 525), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceApply)
    myTabPage6.Controls.Add(Me.myLabel19)
    myTabPage6.Controls.Add(Me.myTreeView1)
    myTabPage6.Controls.Add(Me.myLabel20)
    myTabPage6.Controls.Add(Me.myRichTextBox1)
    ' A control has only one parent, and the conditions here and on the Queries page are
    ' opposites, so exactly one Add runs for myButton17. When IsExch2003 is true it lands on
    ' myTabPage7; otherwise it lands on myTabPage6.
    If Not Me.InheritedItem.IsExch2003 Then myTabPage6.Controls.Add(Me.myButton17)
    myTabPage7.Controls.Add(Me.myLabel17)
    myTabPage7.Controls.Add(Me.myTextBox7)
    myTabPage7.Controls.Add(Me.myLabel21)
    myTabPage7.Controls.Add(Me.myTextBox8)
    If Me.InheritedItem.IsExch2003 Then myTabPage7.Controls.Add(Me.myButton17)
    Me.myTabPage5.Controls.Add(Me.myLabel16)
    Me.myTabPage5.Controls.Add(Me.myTextbox6)
    Me.myTabPage5.Controls.Add(Me.myButton16)
    Me.myTabPage5.Controls.Add(Me.myLabel18)
    Me.myTabPage5.Controls.Add(Me.myRadioButton4)
    Me.myTabPage5.Controls.Add(Me.myRadioButton5)
    Me.myTabPage5.Controls.Add(Me.myCheckBox3)
    Me.myTabPage5.Controls.Add(Me.myCheckBox4)
    Me.myTabPage5.Controls.Add(Me.myCheckBox5)
    Me.myTabPage5.Controls.Add(Me.myCheckBox6)
    Me.myTabPage5.Controls.Add(Me.myCheckBox7)
    Me.myTabPage5.Controls.Add(Me.myLabel22)

    Me.myTabPage1.Controls.Add(Me.myLabel1)
    Me.myTabPage1.Controls.Add(Me.myLabel2)
    Me.myTabPage1.Controls.Add(Me.myLabel3)
    Me.myTabPage1.Controls.Add(Me.myLabel15)
    Me.myTabPage1.Controls.Add(Me.myTextbox1)
    Me.myTabPage1.Controls.Add(Me.myTextbox2)
    Me.myTabPage1.Controls.Add(Me.myTextbox5)
    Me.myTabPage1.Controls.Add(Me.myButton4)

    Me.myTabPage2.Controls.Add(Me.myLabel5)
    Me.myTabPage2.Controls.Add(Me.myLabel6)
    Me.myTabPage2.Controls.Add(Me.myLabel7)
    Me.myTabPage2.Controls.Add(Me.myLabel8)
    Me.myTabPage2.Controls.Add(Me.myTextbox3)
    Me.myTabPage2.Controls.Add(Me.myTextbox4)
    Me.myTabPage2.Controls.Add(Me.myButton7)
    Me.myTabPage2.Controls.Add(Me.myCheckBox1)
    Me.myTabPage2.Controls.Add(Me.myCheckBox2)
    Me.myTabPage2.Controls.Add(Me.myComboBox1)
    Me.myTabPage2.Controls.Add(Me.myRadioButton1)
    Me.myTabPage2.Controls.Add(Me.myRadioButton2)
    Me.myTabPage2.Controls.Add(Me.myRadioButton3)

    Me.myTabPage3.Controls.Add(Me.myLabel11)
    Me.myTabPage3.Controls.Add(Me.myLabel12)
    Me.myTabPage3.Controls.Add(Me.myButton10)
    Me.myTabPage3.Controls.Add(Me.myButton11)
    Me.myTabPage3.Controls.Add(Me.myButton12)
    Me.myTabPage3.Controls.Add(Me.myButton13)
    Me.myTabPage3.Controls.Add(Me.myListView1)

    Me.myTabPage4.Controls.Add(Me.myLabel13)
    Me.myTabPage4.Controls.Add(Me.myDataGridView1)
    Me.myTabPage4.Controls.Add(Me.myLabel14)
    Me.myTabPage4.Controls.Add(Me.myDataGridView2)
    Me.myTabPage4.Controls.Add(Me.myButton14)

    ' With AutoSize off, the label keeps the width and height given to SetControl instead of
    ' resizing to its text.
    Me.myLabel22.AutoSize = False

    ' BackColor is set explicitly because a read-only text box otherwise takes the system control
    ' color instead of white.
    Me.myRichTextBox1.ReadOnly = True
    Me.myRichTextBox1.BackColor = Color.White

    Me.myTreeView1.ImageList = Nothing
    Me.myTreeView1.BorderStyle = BorderStyle.Fixed3D
    ' The tree shows a check box on each node, uses no images, and has rows 18 pixels high.
    Me.myTreeView1.CheckBoxes = True
    Me.myTreeView1.ItemHeight = 18

    ' myTextbox6, myTextbox1 and myTextbox3 are read-only with a gray background, while the two
    ' multi-line query boxes are read-only but white. myTextbox2, 4 and 5 stay editable.
    Me.myTextbox6.BackColor = Color.LightGray
    Me.myTextbox6.ReadOnly = True

    Me.myTextBox7.ReadOnly = True
    Me.myTextBox7.Multiline = True
    Me.myTextBox7.BackColor = Color.White
    Me.myTextBox8.ReadOnly = True
    Me.myTextBox8.Multiline = True
    Me.myTextBox8.BackColor = Color.White

    Me.myTextbox1.ReadOnly = True
    Me.myTextbox1.BackColor = Color.LightGray
    Me.myTextbox3.ReadOnly = True
    Me.myTextbox3.BackColor = Color.LightGray

    ' These labels keep their fixed boxes: myLabel3 and myLabel8 are 230 x 40, and myLabel11 is
    ' 410 x 40.
    Me.myLabel3.AutoSize = False
    Me.myLabel8.AutoSize = False
    Me.myLabel10.AutoSize = False
    Me.myLabel11.AutoSize = False

    'clear anchors from the controls that don't need it    
    Me.myListView1.Dock = DockStyle.None
    ' With Sorting set to None, list view items stay in the order they are inserted.
    Me.myListView1.Sorting = SortOrder.None

    ' Users cannot drag columns into a new order in either grid.
    Me.myDataGridView1.AllowUserToOrderColumns = False
    Me.myDataGridView2.AllowUserToOrderColumns = False

    ' Edit, Remove and Set as Primary start disabled, while New stays enabled. Nothing in this
    ' method enables them.
    Me.myButton11.Enabled = False
    Me.myButton12.Enabled = False
    Me.myButton13.Enabled = False

    ' Name is set to match each field name, so a lookup by name, such as Controls.Find, returns
    ' these controls.
    Me.myDataGridView1.Name = "myDataGridView1"
    Me.myDataGridView2.Name = "myDataGridView2"
    ' Only the second grid is made read-only; the first stays editable.
    Me.myDataGridView2.ReadOnly = True
    Me.myComboBox1.Name = "myComboBox1"

    ' Giving the combo its own BindingContext keeps its current position separate from any other
    ' control bound through the form's context to the same list. DisplayMember names a property on
    ' each item in arrHomeMTAs.
    Me.myComboBox1.BindingContext = New System.Windows.Forms.BindingContext
    Me.myComboBox1.DataSource = Me.InheritedItem.AddDomain.arrHomeMTAs
    Me.myComboBox1.DisplayMember = "FullAddress"

    ' Tab order follows the order of Add calls: pages 1, 2, 3, 5, then 6, 7 and finally 4. That
    ' gives seven tabs, or six when IsExch2003 is true and myTabPage6 is skipped.
    Me.myTabControl1.Controls.Add(Me.myTabPage1)
    Me.myTabControl1.Controls.Add(Me.myTabPage2)
    Me.myTabControl1.Controls.Add(Me.myTabPage3)
    Me.myTabControl1.Controls.Add(Me.myTabPage5)
    If Not Me.InheritedItem.IsExch2003 Then Me.myTabControl1.Controls.Add(myTabPage6)
    Me.myTabControl1.Controls.Add(myTabPage7)
    Me.myTabControl1.Controls.Add(Me.myTabPage4)

    Me.Controls.Add(Me.myTabControl1)
    Me.Controls.Add(Me.myButton1)
    Me.Controls.Add(Me.myButton2)
    Me.Controls.Add(Me.myButton3)

    ' Layout is forced once, after every control has been parented and configured.
    Me.PerformLayout()

  End Sub
#End Region

#Region "FillExchangeCondition"
  ''' <summary>
  ''' Lays out a flat 400 x 500 editor directly on the form, with no tab control. It reuses
  ''' myTextbox1, myButton1 to 4 and myTreeView1, which are shared with FillExchangeOpenDynamicList,
  ''' at different positions. None of them is created here, so they must already exist.
  ''' </summary>
  Sub FillExchangeCondition()
    'Also form size must be defined here for object creation
    Me.ClientSize = New System.Drawing.Size(400, 500)
    Me.MinimumSize = New System.Drawing.Size(400, 500)

    ' The text box runs from 20 to 380. The first two buttons span 20 to 92 and 100 to 172 (an
    ' 8-pixel gap) at y 50 to 71. The tree runs from y 80 to 460, and the last two buttons sit
    ' from 470 to 491 within the 500-pixel height.
    Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(20, 20), New Size(360, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
    Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(20, 50), New Size(72, 21), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceAdd)
    Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(100, 50), New Size(72, 21), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceRemove)
    ' The tree receives a localized string argument in the same position as the captions of the
    ' other controls.
    Me.myTreeView1.ControlBuilder.SetControl(New System.Drawing.Point(20, 80), New Size(360, 380), Localization.AnchorLayouts.AnchorAllSides, Localization.InterfaceStrings2.strFrInterfaceDelete)
    Me.myButton3.ControlBuilder.SetControl(New System.Drawing.Point(230, 470), New Size(72, 21), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
    Me.myButton4.ControlBuilder.SetControl(New System.Drawing.Point(310, 470), New Size(72, 21), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)

    ' LabelEdit lets the user rename tree nodes in place.
    Me.myTreeView1.LabelEdit = True
    Me.myTreeView1.ImageList = Nothing

    ' All six controls are added directly to the form, and PerformLayout runs only after the last
    ' one is added.
    Me.Controls.Add(Me.myTextbox1)
    Me.Controls.Add(Me.myButton1)
    Me.Controls.Add(Me.myButton2)
    Me.Controls.Add(Me.myTreeView1)
    Me.Controls.Add(Me.myButton3)
    Me.Controls.Add(Me.myButton4)

    Me.PerformLayout()

  End Sub
#End Region

End Class
End Namespace

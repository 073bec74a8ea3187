' Builds the layout of several Exchange-related dialogs on one form, one Fill method per dialog.
' Each Fill method sizes the form, sets its caption from localized strings, places controls
' through their SetControl builders, orders the two buttons in tab order and adds everything to
' the form before calling PerformLayout. Captions for the delete and filter dialogs depend on
' InheritedItem, so it must be assigned first. The methods reuse the same button, label and text
' box fields, so running a second Fill method on one form would overwrite the positions and
' captions set by the first.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "Controls Declare"
    ''' <summary>
    ''' List item the dialog acts on. IsUser picks between mailbox and e-mail-address wording, and
    ''' Text is inserted into the delete message and the filter dialog title. It is read without a
    ''' null check, so it must be set before FillExchangeDelete or FillExchangeLdapAndExchangeFilter
    ''' runs.
    ''' </summary>
    Public InheritedItem As myListViewItem


    ''' <summary>
    ''' Not created in this file; it must already exist before FillExchangeLdapAndExchangeFilter
    ''' places it on the conditions tab.
    ''' </summary>
    Public myTreeView1 As myTreeView
    Public myButton2 As myButton
    Public myButton16 As myButton
    Public myButton17 As myButton
    ''' <summary>
    ''' Used by FillExchangeIlsSet as the account box and never created here, so it must be assigned
    ''' before that method runs.
    ''' </summary>
    Public myTextbox2 As myTextbox
    ''' <summary>
    ''' Recipient container box on the filter tab. The filter method places it but does not create
    ''' it.
    ''' </summary>
    Public myTextbox6 As myTextbox
    ''' <summary>
    ''' In Visual Basic every name in this list gets the type myCheckBox.
    ''' FillExchangeLdapAndExchangeFilter creates myCheckBox4 to 7 itself but not myCheckBox3, which
    ''' must already exist.
    ''' </summary>
    Public myCheckBox3, myCheckBox4, myCheckBox5, myCheckBox6, myCheckBox7 As myCheckBox

    Public myRadioButton4, myRadioButton5 As myRadioButton
    Public myLabel2 As myLabel
    Public myLabel18 As myLabel
    Public myLabel22 As myLabel
    ''' <summary>
    ''' Only used by FillExchangeCusAttr and not created here.
    ''' </summary>
    Public myDataGridView1 As myDataGridView

    Public myTabControl1 As myTabControl
    Public myTabPage5 As myTabPage
    ''' <summary>
    ''' Replaced with a new instance on every call to FillExchangeNew, so any earlier instance is no
    ''' longer referenced by this field.
    ''' </summary>
    Public myOutputBox1 As myOutPutBox
    Public myRichTextBox1 As myRichTextBox
#End Region

 

#Region "fill Form (Exchange)"
    Sub FillExchangeDelete()

        ' The minimum size below is the same as this client size. MinimumSize measures the outer
        ' form, though, so the borders and caption make it a little smaller than the client area.
        Me.ClientSize = New System.Drawing.Size(275, 115)

        ' A user item gets the mailbox caption. Any other item gets the e-mail-addresses caption,
        ' and the message text below follows the same split.
        If Me.InheritedItem.IsUser = True Then
            Text = InterfaceStrings2.strFrInterfaceSpaceDeleteMailbox
        Else
            Text = InterfaceStrings2.strFrInterfaceSpaceDeleteEmailAddresses
        End If

        Me.MinimumSize = New System.Drawing.Size(275, 115)

        ' The buttons sit 5 pixels apart (104 + 75 = 179, next at 184) and end at 259, leaving a
        ' 16-pixel margin on the 275-wide client area.
        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(104, 70), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(184, 70), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNo)
        ' The label runs from y 13 to y 63, just above the buttons at y 70, and holds the
        ' confirmation text chosen below.
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(13, 13), New System.Drawing.Size(260, 50), AnchorLayouts.AnchorTopLeft)

        If Me.InheritedItem.IsUser = True Then
            Me.myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttodeletetheMailbox(Me.InheritedItem.Text)
        Else
            Me.myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttodeletetheEmailAddresses(Me.InheritedItem.Text)
        End If
        ' With AutoSize off, the label keeps its 260x50 box instead of growing to fit a long item
        ' name.
        Me.myLabel1.AutoSize = False

        ' Tab order puts Yes before No.
        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myLabel1)
        ' Applies the positions and anchors set above in one pass.
        Me.PerformLayout()
    End Sub


    Sub FillExchangeCusAttr()

        Me.ClientSize = New System.Drawing.Size(384, 360)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceExchangeCustomAttributes

        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(10, 10), New System.Drawing.Size(150, 12), InterfaceStrings2.strFrInterfaceSelectanattributeandthenenteravalueDP)
        ' Anchored on all sides, the grid stretches with the form while the buttons stay pinned
        ' bottom-right. At 10 + 364 it leaves a 10-pixel margin on the 384-wide client area.
        Me.myDataGridView1.ControlBuilder.SetControl(New System.Drawing.Point(10, 30), New System.Drawing.Size(364, 270), AnchorLayouts.AnchorAllSides)
        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(219, 320), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(299, 320), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        ' The grid's Name comes from a localization string rather than a fixed identifier.
        Me.myDataGridView1.Name = LabelStrings.LabelText050

        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2


        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myDataGridView1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub

    Sub FillExchangeIlsSet()

        Me.ClientSize = New System.Drawing.Size(384, 200)
        ' A fixed single border stops resizing, so the all-sides anchors on the two text boxes
        ' never change their size.
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceExchangeInternetLocatorService

        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(150, 12), InterfaceStrings2.strFrInterfaceILSServerDP)
        Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(20, 35), New System.Drawing.Size(344, 20), AnchorLayouts.AnchorAllSides)
        Me.myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(20, 70), New System.Drawing.Size(150, 12), InterfaceStrings2.strFrInterfaceILSAccountDP)
        Me.myTextbox2.Builder.SetControl(New System.Drawing.Point(20, 85), New System.Drawing.Size(344, 20), AnchorLayouts.AnchorAllSides)
        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(210, 150), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(290, 150), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
         
        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2


        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myLabel2)
        Me.Controls.Add(Me.myTextbox2)

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub

    Sub FillExchangeNew()

        ' The True argument is passed to the control's constructor; the control is built fresh
        ' before it is positioned below.
        myOutputBox1 = New myOutPutBox(True)

        Me.ClientSize = New System.Drawing.Size(324, 280)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceNewEmailAddress

        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(4, 10), New System.Drawing.Size(81, 17), InterfaceStrings2.strFrInterfaceEmailaddresstypeDP)
        ' At x 4 and 316 wide, the box ends at 320 inside the 324-wide client area and stretches
        ' only sideways when anchored.
        Me.myOutputBox1.FScs.SetControl(New System.Drawing.Point(4, 30), New System.Drawing.Size(316, 197), AnchorLayouts.AnchorTopLeftRight)
        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(159, 240), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(239, 240), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
         
        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2


        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myOutputBox1)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub

    Sub FillExchangeCreateNew()

        Me.ClientSize = New System.Drawing.Size(384, 180)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceInternetAddressProperties

        ' The group box gets a bold font. The label and text box are added to it, so their
        ' coordinates are measured from the group box, not the form.
        Me.myGroupBox1.FScs.SetControl(New System.Drawing.Point(4, 4), New System.Drawing.Size(376, 115), AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 51), New System.Drawing.Size(81, 17), InterfaceStrings2.strFrInterfaceEmailaddressDP)
        Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(105, 50), New System.Drawing.Size(247, 23))

        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(219, 140), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(299, 140), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        ' The label and text box must go into the group box, not the form, or they would be
        ' positioned against the form's origin.
        Me.myGroupBox1.Controls.Add(Me.myLabel1)
        Me.myGroupBox1.Controls.Add(Me.myTextbox1)


        Me.Controls.Add(Me.myGroupBox1)

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the same layout as FillExchangeCreateNew, field for field. Keep the two in step so
    ''' the create and edit dialogs look alike.
    ''' </summary>
    Sub FillExchangeEdit()

        Me.ClientSize = New System.Drawing.Size(384, 180)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceInternetAddressProperties

        Me.myGroupBox1.FScs.SetControl(New System.Drawing.Point(4, 4), New System.Drawing.Size(376, 115), AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)
        Me.myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(20, 51), New System.Drawing.Size(81, 17), InterfaceStrings2.strFrInterfaceEmailaddressDP)
        Me.myTextbox1.Builder.SetControl(New System.Drawing.Point(105, 50), New System.Drawing.Size(247, 23))

        Me.myButton1.ControlBuilder.SetControl(New System.Drawing.Point(219, 140), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        Me.myButton2.ControlBuilder.SetControl(New System.Drawing.Point(299, 140), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        Me.myGroupBox1.Controls.Add(Me.myLabel1)
        Me.myGroupBox1.Controls.Add(Me.myTextbox1)


        Me.Controls.Add(Me.myGroupBox1)

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub


    ''' <summary>
    ''' Builds a two-tab dialog. The first tab holds the container box, Browse button, a pair of
    ''' radio buttons and five recipient-type check boxes. The second holds a check-box tree of
    ''' conditions, a read-only text view and a Preview button. OK and Cancel sit below the tabs.
    ''' </summary>
    Sub FillExchangeLdapAndExchangeFilter()
        ' These controls are created anew on every call. Other controls placed here, such as
        ' myTextbox6, myCheckBox3, myTreeView1 and myTabControl1, must already exist.
        myRadioButton4 = New myRadioButton
        myRadioButton5 = New myRadioButton

        myTabPage5 = New myTabPage
        ' The second tab page and the step labels are locals, so after this method they can only
        ' be reached through the tab control's controls.
        Dim myTabPage6 As New myTabPage

        myButton16 = New myButton
        myButton17 = New myButton

        Dim myLabel21 As New myLabel
        Dim myLabel20 As New myLabel
        Dim myLabel19 As New myLabel

        myLabel18 = New myLabel
        myLabel22 = New myLabel

        myCheckBox4 = New myCheckBox
        myCheckBox5 = New myCheckBox
        myCheckBox6 = New myCheckBox
        myCheckBox7 = New myCheckBox

        myRichTextBox1 = New myRichTextBox

        ' MinimumSize covers the outer form including borders, which is why it is set taller than
        ' the 570-pixel client height.
        Me.ClientSize = New System.Drawing.Size(465, 570)
        Me.MinimumSize = New System.Drawing.Size(465, 580)

        Me.Text = InterfaceStrings2.strFrInterfaceLDAPandExchangeFilter(InheritedItem.Text)

        myTabPage5.Text = InterfaceStrings2.strFrInterfaceFilter
        myTabPage6.Text = InterfaceStrings2.strFrInterfaceConditions

        ' The 500-pixel-high tab control ends at y 503, leaving room for the OK and Cancel buttons
        ' at y 525 below it.
        Me.myTabControl1.Builder.SetControl(New System.Drawing.Point(3, 3), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
        Me.myTabPage5.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)

        myLabel21.ControlBuilder.SetControl(New System.Drawing.Point(20, 20), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSelecttherecipientcontainerDP)
        myTextbox6.Builder.SetControl(New System.Drawing.Point(20, 34), New System.Drawing.Size(338, 20), AnchorLayouts.AnchorTopLeftRight)
        myButton16.ControlBuilder.SetControl(New System.Drawing.Point(360, 33), New System.Drawing.Size(74, 21), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceBrowse)


        myLabel18.ControlBuilder.SetControl(New System.Drawing.Point(20, 94), New System.Drawing.Size(230, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceIncludetheserecipienttypesDP)

        ' Both radio buttons are added to the same tab page, so Windows Forms treats them as one
        ' group where checking one clears the other.
        myRadioButton4.Builder.SetControl(New System.Drawing.Point(20, 130), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAllrecipienttypes)
        myRadioButton5.Builder.SetControl(New System.Drawing.Point(20, 151), New System.Drawing.Size(150, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceThefollowingspecifictypesDP)

        ' The check boxes are indented to x 40 under the specific-types radio button and stacked
        ' 20 pixels apart, from y 181 to y 261.
        myCheckBox3.ControlBuilder.SetControl(New System.Drawing.Point(40, 181), New System.Drawing.Size(350, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceUserswithExchangemailboxes)
        myCheckBox4.ControlBuilder.SetControl(New System.Drawing.Point(40, 201), New System.Drawing.Size(350, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceUserswithexternalemailaddresses)
        myCheckBox5.ControlBuilder.SetControl(New System.Drawing.Point(40, 221), New System.Drawing.Size(350, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceResourcemailboxes)
        myCheckBox6.ControlBuilder.SetControl(New System.Drawing.Point(40, 241), New System.Drawing.Size(350, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceContactswithexternalemailaddresses)
        myCheckBox7.ControlBuilder.SetControl(New System.Drawing.Point(40, 261), New System.Drawing.Size(350, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceMailEnabledgroups)

        myTabPage6.Builder.SetControl(New System.Drawing.Point(0, 0), New System.Drawing.Size(459, 500), AnchorLayouts.AnchorAllSides)
        myLabel19.ControlBuilder.SetControl(New System.Drawing.Point(10, 8), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceStep1SelectconditionsDP)
        ' Anchored top, left and right, the tree widens with the form while its height stays at
        ' 246. The text view below takes up any extra height.
        myTreeView1.ControlBuilder.SetControl(New System.Drawing.Point(10, 24), New System.Drawing.Size(439, 246), AnchorLayouts.AnchorTopLeftRight)
        myLabel20.ControlBuilder.SetControl(New System.Drawing.Point(10, 278), New System.Drawing.Size(74, 12), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceStep2EdittheconditionsDP)
        myRichTextBox1.Builder.SetControl(New System.Drawing.Point(10, 294), New System.Drawing.Size(439, 166), AnchorLayouts.AnchorAllSides)
        ' Anchored bottom-right, the Preview button stays under the text view when the form grows.
        myButton17.ControlBuilder.SetControl(New System.Drawing.Point(290, 470), New System.Drawing.Size(140, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfacePreview)
        
        myButton1.ControlBuilder.SetControl(New System.Drawing.Point(280, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New System.Drawing.Point(360, 525), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)


        ' Child controls go onto the tab pages, so their coordinates are relative to the page, not
        ' the form.
        myTabPage6.Controls.Add(myLabel19)
        myTabPage6.Controls.Add(myTreeView1)
        myTabPage6.Controls.Add(myLabel20)
        myTabPage6.Controls.Add(myRichTextBox1)
        myTabPage6.Controls.Add(myButton17)

        myTabPage5.Controls.Add(myLabel21)
        myTabPage5.Controls.Add(myTextbox6)
        myTabPage5.Controls.Add(myButton16)

        myTabPage5.Controls.Add(myLabel18)
        myTabPage5.Controls.Add(myRadioButton4)
        myTabPage5.Controls.Add(myRadioButton5)

        myTabPage5.Controls.Add(myCheckBox3)
        myTabPage5.Controls.Add(myCheckBox4)
        myTabPage5.Controls.Add(myCheckBox5)
        myTabPage5.Controls.Add(myCheckBox6)
        myTabPage5.Controls.Add(myCheckBox7)
         

        ' Setting BackColor explicitly keeps the read-only text view white instead of showing the
        ' gray read-only background.
        myRichTextBox1.ReadOnly = True
        myRichTextBox1.BackColor = Color.White
        ' Clearing the image list leaves the nodes without icons. The tree's check boxes are the
        ' only marks on each condition.
        myTreeView1.ImageList = Nothing
        myTreeView1.BorderStyle = BorderStyle.Fixed3D
        myTreeView1.CheckBoxes = True
        myTreeView1.ItemHeight = 18

        ' The container box is read-only and gray, so the user cannot type into it directly.
        myTextbox6.BackColor = Color.LightGray
        myTextbox6.ReadOnly = True

        ' Preview starts disabled, and nothing in this method enables it.
        myButton17.Enabled = False
 
        ' Pages are added in this order, so the filter tab comes first and the conditions tab
        ' second.
        myTabControl1.Controls.Add(myTabPage5)
        myTabControl1.Controls.Add(myTabPage6)

        ' Only the tab control and the two buttons sit directly on the form. Everything else
        ' reaches it through the tab pages.
        Me.Controls.Add(myTabControl1)
         
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.PerformLayout()
    End Sub

#End Region

End Class
End Namespace

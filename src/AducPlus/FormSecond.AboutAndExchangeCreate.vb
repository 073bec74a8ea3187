' Builds six dialog layouts on the same form instance: an About box, a development-program notice,
' and Exchange forms for creating a mailbox, a group, a dynamic mail list and a contact. Each Fill
' method sets the window size and caption, positions shared control fields through FScs.SetControl
' (location, size, anchor and, where given, caption text), nests child controls in a container,
' binds any combo boxes to lists on InheritedItem.AddDomain, and adds the top-level controls
' before a final PerformLayout. The methods reuse the same fields (myLabel1, myButton1 and so on),
' so each layout is an alternative for one form instance rather than one step in a sequence. Only
' the logo and blue-line picture boxes are created locally, as new instances on every call.
Imports System.ComponentModel
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "Licence. Form.About Me."
    ''' <summary>
    '''  Process "About me" 
    ''' </summary>
    Public Sub FillLicAboutMe()
        '1 Parameters form
        ClientSize = New Size(464, 394)
        ' A fixed single border stops the user from resizing the About box, so the absolute
        ' coordinates below stay valid at the 464x394 client size.
        FormBorderStyle = FormBorderStyle.FixedSingle

        Text = InterfaceStrings2.strFrInterfaceAboutTool
        '2.2 Create elements form
        '   &&& Logo
        Dim aducLogo As New myPictureBox

        ' BlueLine is the thin 456x4 separator placed at y 321, between the link row and the
        ' buttons.
        Dim BlueLine As New myPictureBox
        '   &&&& Marketing message   
        '   Aduc_logo
        aducLogo.FScs.SetControl(New Point(4, 4), New Size(456, 81), AnchorLayouts.AnchorTopLeftRight)
        '   Marketing text
        myLabel1.FScs.SetControl(New Point(4, 90), New Size(456, 60), AnchorLayouts.AnchorTopLeftRight)
        '   &&&& Information panel  
        myLabel2.FScs.SetControl(New Point(4, 158), New Size(456, 72), AnchorLayouts.AnchorTopLeftRight)
        '   myLabel2
        '    ProductNameString
        myLabel4.FScs.SetControl(New Point(0, 8), New Size(456, 12), AnchorLayouts.AnchorTopLeftRight, Helpers.ToolsGeneralHelper.ProductName)
        '    Appversion
        myLabel5.FScs.SetControl(New Point(0, 22), New Size(456, 12), AnchorLayouts.AnchorTopLeftRight, String.Format(StringTable.VersionFormat(), _
                                                                                          Helpers.ToolsGeneralHelper.AppVersion))
        '    Release date
        myLabel7.FScs.SetControl(New Point(0, 36), New Size(456, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfacereleasedate)
        '    Copyright
        myLabel6.FScs.SetControl(New Point(0, 50), New Size(456, 12), AnchorLayouts.AnchorTopLeftRight, Helpers.ToolsGeneralHelper.Copyright)
        '   &&&& Company informtion block   
        myLabel3.FScs.SetControl(New Point(4, 238), New Size(456, 54), AnchorLayouts.AnchorTopLeftRight)
        '   &&&& Link panel 
        '   ADuC admin     
        myLinkLabel1.FScs.SetControl(New Point(50, 305), New Size(50, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAducAdmin)
        '   FAQs
        myLinkLabel2.FScs.SetControl(New Point(153, 305), New Size(50, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceFAQs)
        '   Version history
        If FeatureFlags.HistoryEnabled Then myLinkLabel3.FScs.SetControl(New Point(256, 305), New Size(50, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceHistory)
        '   Support
        myLinkLabel4.FScs.SetControl(New Point(359, 305), New Size(50, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceSupport)
        '   BlueLine
        BlueLine.FScs.SetControl(New Point(4, 321), New Size(456, 4), AnchorLayouts.AnchorTopLeftRight)
        '   &&&& Bottom
        '   Buy
        myButton1.FScs.SetControl(New Point(209, 346), New Size(140, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceBuyLicenses)
        '   Ok
        myButton2.FScs.SetControl(New Point(355, 346), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        '2.3 Additional elements configuration
        '  myLabel2
        myLabel2.Controls.Add(myLabel4)
        ' These four labels become children of myLabel2, so their positions are relative to it;
        ' myLabel5 at (0,22) sits 22 pixels below the top of myLabel2's client area, which begins
        ' at y 158 on the form. The rows are 14 pixels apart (8, 22, 36, 50), which fits inside
        ' myLabel2's 72-pixel height.
        myLabel2.Controls.Add(myLabel5)
        myLabel2.Controls.Add(myLabel7)
        myLabel2.Controls.Add(myLabel6)
        '  Form   
        ControlBox = False

        With myLabel1
            ' With AutoSize off, the label keeps the 456x60 size given to SetControl instead of
            ' shrinking to its text, so the 3D frame keeps a fixed box shape.
            .AutoSize = False
            .BorderStyle = Windows.Forms.BorderStyle.Fixed3D

        End With
        With myLabel2
            ' myLabel2 must keep its full 72-pixel height because its only visible content is the
            ' four nested labels, not its own text.
            .AutoSize = False
            .BorderStyle = Windows.Forms.BorderStyle.Fixed3D

        End With
        With myLabel3
            .AutoSize = False
            .BorderStyle = Windows.Forms.BorderStyle.Fixed3D

        End With
        '    aducLogo
        With aducLogo
            .BorderStyle = Windows.Forms.BorderStyle.Fixed3D
            ' The logo image is read from the embedded resource set on each call.
            .Image = My.Resources.Resource1.aduc_logo
        End With

        '    Blueline
        BlueLine.Image = My.Resources.Resource1.BlueLine

        '    myButton1
        myButton1.TabIndex = 1
        '    myButton2
        myButton2.TabIndex = 2

        '   Added elements
        Controls.Add(aducLogo)
        ' Only these controls are added to the form itself; myLabel4 to myLabel7 reach the screen
        ' through myLabel2.
        Controls.Add(BlueLine)
        Controls.Add(myLabel1)
        Controls.Add(myLabel2)
        Controls.Add(myLabel3)
        ' The four link labels are spaced 103 pixels apart (x 50, 153, 256, 359) across the
        ' 456-pixel width.
        Controls.Add(myLinkLabel1)
        Controls.Add(myLinkLabel2)
        ' This condition must match the one guarding myLinkLabel3's SetControl call, so that the
        ' history link is either positioned and shown, or left out entirely.
        If FeatureFlags.HistoryEnabled Then Controls.Add(myLinkLabel3)
        Controls.Add(myLinkLabel4)
        Controls.Add(myButton1)
        Controls.Add(myButton2)
        ' PerformLayout applies layout, including the anchors, once all controls are in place,
        ' instead of after each Add.
        PerformLayout()
    End Sub

    ''' <summary>
    '''  Process to form join our devopment plan
    ''' </summary>
    Public Sub FillLicJoin()
        '1 Panel form
        ClientSize = New Size(464, 432)
        ' As in the About box, the border is fixed. The size set here is later overridden by Width
        ' and Height at the end of the method.
        FormBorderStyle = FormBorderStyle.FixedSingle
        Text = InterfaceStrings2.strFrInterfaceSpaceJoinourDevelopmentProgram
        '2.2 Create elements form
        '   &&& Logo
        Dim aducLogo As New myPictureBox

        '   Aduc_logo
        aducLogo.FScs.SetControl(New Point(4, 4), New Size(456, 81), AnchorLayouts.AnchorTopLeftRight)

        '   &&&& Marketing message   
        '   mytextbox1
        myTextbox1.FScs.SetControl(New Point(4, 130), New Size(456, 220), AnchorLayouts.AnchorAllSides)

        '   &&&& Bottom
        '   Ok
        myButton1.FScs.SetControl(New Point(320, 380), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)

        '2.3 Additional elements configuration
        '   Form   
        ControlBox = False

        '    aducLogo
        aducLogo.BorderStyle = Windows.Forms.BorderStyle.Fixed3D
        ' The logo is the same 456x81 framed resource as in the About box, at the same position.
        aducLogo.Image = My.Resources.Resource1.aduc_logo

        '    myButton1
        myButton1.TabIndex = 1

        '   Added elements
        Controls.Add(aducLogo)
        ' Only three controls are used; the text box begins at y 130, leaving a gap below the
        ' logo, which ends at y 85.
        Controls.Add(myTextbox1)
        Controls.Add(myButton1)

        'Process form
        myTextbox1.Text = InterfaceStrings2.strFrInterfaceJoinProgram
        ' A read-only TextBox normally paints with the control background colour; setting Window
        ' explicitly keeps it looking like a normal white text area.
        myTextbox1.BackColor = SystemColors.Window
        ' Multiline lets the box use its 220-pixel height and wrap the program text, with a
        ' vertical scroll bar once the text is longer than the box.
        myTextbox1.Multiline = True
        myTextbox1.ReadOnly = True
        myTextbox1.ScrollBars = ScrollBars.Vertical
        ' The caret is placed at the start with no selection, so the text is not shown highlighted
        ' and the view starts at the top.
        myTextbox1.SelectionStart = 0
        myTextbox1.SelectionLength = 0
        ' These outer-window dimensions are set last and replace the ClientSize set at the top.
        ' Because the controls are already added, anchoring applies: the text box, anchored on all
        ' sides, narrows, and the bottom-right OK button moves with the right and bottom edges.
        Width = 400
        Height = 410
        PerformLayout()
    End Sub
#End Region

#Region "User exchange. Form.Creation.User."

    ''' <summary>
    '''  Process . Exchange user creation.Create mailbox.
    ''' </summary>
    Public Sub FillExchangeCreateUser()
        '1 Parameters form
        ClientSize = New Size(464, 300)
        ' MinimumSize measures the whole window, borders included, while ClientSize excludes them,
        ' so the user can shrink the window slightly below its opening size but no further.
        MinimumSize = New Size(464, 300)

        ' The mailbox caption differs from the one shared by the group, dynamic-list and contact
        ' layouts.
        Text = InterfaceStrings2.strFrInterfaceSpaceCreateExchangeMailbox
        '2.2 Create elements form
        '   GroupBox1        
        myGroupBox1.FScs.SetControl(New Point(0, 22), New Size(464, 205), AnchorLayouts.AnchorTopLeftRight)

        '   Label4
        myLabel1.FScs.SetControl(New Point(20, 20), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAliasDP)
        '   Textbox3
        myTextbox1.FScs.SetControl(New Point(20, 35), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)
        '   Label5
        myLabel2.FScs.SetControl(New Point(20, 80), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceServerDP)
        '   Combo1
        myComboBox1.FScs.SetControl(New Point(20, 95), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)
        '   Label6
        myLabel3.FScs.SetControl(New Point(20, 140), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceMailboxStoreDP)
        '   Combo2
        myComboBox2.FScs.SetControl(New Point(20, 155), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)

        '   button1         
        myButton1.FScs.SetControl(New Point(261, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceFinish)
        '   button2
        myButton2.FScs.SetControl(New Point(340, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        '2.3 Additional elements configuration
        '   textBox1
        myTextbox1.TabIndex = 1
        '    combobox1
        myComboBox1.TabIndex = 2
        '   ComboBox2
        myComboBox2.TabIndex = 3
        '   Button1
        myButton1.TabIndex = 4

        '   GroupBox1
        myGroupBox1.Controls.Add(myLabel1)
        ' Positions inside the group box are relative to it: the text box at (20,35) in a box at
        ' (0,22) lands at (20,57) on the form. Its width of 424 ends at 444, which leaves a
        ' 20-pixel margin on the right of the 464-wide group.
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox1.Controls.Add(myLabel3)
        myGroupBox1.Controls.Add(myComboBox2)

        '   ComboBox1
        myComboBox1.Name = LabelStrings.LabelText027
        '   ComboBox2
        myComboBox2.Name = LabelStrings.LabelText028

        '3 Process application
        Dim firstServer As AddExchange
        ' firstServer holds the first bound server, and tmpMailBox is the loop variable for the
        ' store filter.
        Dim tmpMailBox As AddExchange

        '   ComboBox1
        myComboBox1.BindingContext = New BindingContext
        ' The BindingContext created just above gives this combo box its own current position over
        ' the shared arrMailServers list, so its selection is not tied to other controls bound to
        ' the same list. DataSource is then assigned from that list.
        myComboBox1.DataSource = InheritedItem.AddDomain.arrMailServers
        ' DisplayMember names the AddExchange property whose value is shown for each server.
        myComboBox1.DisplayMember = ResourceStrings.ResourceString03

        '   ComboBox2
        firstServer = myComboBox1.Items(0)
        ' firstServer comes from Items(0), so arrMailServers must hold at least one entry before
        ' this method runs. The store list is filled directly rather than bound, keeping only the
        ' stores whose ServerName matches the first server.
        For Each tmpMailBox In InheritedItem.AddDomain.arrMailboxStores
            ' For example, with stores on servers A, B and A, and A as the first server, the
            ' second combo box receives the two stores on A.
            If tmpMailBox.ServerName = firstServer.ServerName Then myComboBox2.Items.Add(tmpMailBox)
        Next

        ' DisplayMember is set after the items are added, and it applies to the items already
        ' present.
        myComboBox2.DisplayMember = ResourceStrings.ResourceString04

        '4 Added elements to form
        '   GroupBox1
        Controls.Add(myGroupBox1)

        '   Button1
        Controls.Add(myButton1)

        '   Button2
        Controls.Add(myButton2)

        ' The layout pass runs after both combo boxes have data, so the bound list is in place
        ' before the form is shown.
        PerformLayout()
    End Sub
#End Region

#Region "Group exchange. Form."

    ''' <summary>
    '''  Process . Exchange group creation.
    ''' </summary>
    Public Sub FillExchangeCreateGroup()
        '1 Parameters form
        ClientSize = New Size(464, 300)
        ' The group layout uses the same size and minimum as the mailbox form, but with only one
        ' combo box.
        MinimumSize = New Size(464, 300)

        ' The group, dynamic-list and contact layouts all use this same caption.
        Text = InterfaceStrings2.strFrInterfaceSpaceEstablishMailAddress
        '2.2 Create elements form
        '   GroupBox1        
        myGroupBox1.FScs.SetControl(New Point(0, 22), New Size(464, 205), AnchorLayouts.AnchorTopLeftRight)

        '   Label4
        myLabel1.FScs.SetControl(New Point(20, 20), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAliasDP)
        '   Textbox3
        myTextbox1.FScs.SetControl(New Point(20, 35), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)
        '   Label5
        myLabel2.FScs.SetControl(New Point(20, 80), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAdministrativeOrganizationDP)
        '   Combo
        myComboBox1.FScs.SetControl(New Point(20, 95), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)

        '   button1         
        myButton1.FScs.SetControl(New Point(261, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceFinish)
        '   button2
        myButton2.FScs.SetControl(New Point(340, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        '2.3 Additional elements configuration
        '   textBox1
        myTextbox1.TabIndex = 1
        '   Button1
        myButton1.TabIndex = 2
        '   Button2
        myButton2.TabIndex = 3

        '   ComboBox1
        myComboBox1.Name = LabelStrings.LabelText027

        '   GroupBox1
        myGroupBox1.Controls.Add(myLabel1)
        ' Tab order runs from the alias text box (1) to Finish (2) and then Cancel (3); the combo
        ' box is given no TabIndex in this method.
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myComboBox1)

        '3 Process application
        '   ComboBox1
        myComboBox1.BindingContext = New BindingContext
        ' The separate BindingContext follows the same reasoning as the server list in
        ' FillExchangeCreateUser; here the combo box lists the administrative organizations.
        myComboBox1.DataSource = InheritedItem.AddDomain.arrAdministrativeOrganizations
        ' The organization lists in these layouts all use ResourceString05 as the display
        ' property.
        myComboBox1.DisplayMember = ResourceStrings.ResourceString05

        '4 Added elements to form
        '   GroupBox1
        Controls.Add(myGroupBox1)

        '   Button1
        Controls.Add(myButton1)

        '   Button2
        Controls.Add(myButton2)

        ' The layout pass runs after the group box and both buttons are on the form.
        PerformLayout()
    End Sub
#End Region

#Region "Exchange dynamic maillist. Form."

    ''' <summary>
    '''  Process . Exchange dynamic maillist creation.
    ''' </summary>
    Public Sub FillExchangeCreateDynamicList()
        '1 Parameters form
        ClientSize = New Size(464, 300)
        ' The frame matches the group layout; the only differences are the filter button and the
        ' initially disabled Finish button.
        MinimumSize = New Size(464, 300)

        Text = InterfaceStrings2.strFrInterfaceSpaceEstablishMailAddress
        '2.2 Create elements form
        '   GroupBox1        
        myGroupBox1.FScs.SetControl(New Point(0, 22), New Size(464, 205), AnchorLayouts.AnchorTopLeftRight)

        '   Label4
        myLabel1.FScs.SetControl(New Point(20, 20), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAliasDP)
        '   Textbox3
        myTextbox1.FScs.SetControl(New Point(20, 35), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)
        '   Label5
        myLabel2.FScs.SetControl(New Point(20, 80), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAdministrativeOrganizationDP)
        '   Combo
        myComboBox1.FScs.SetControl(New Point(20, 95), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)
        '   Button LDAP and Exchange filter
        myButton3.FScs.SetControl(New Point(20, 152), New Size(424, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceLDAPandExchangeFilter)

        '   button1         
        myButton1.FScs.SetControl(New Point(261, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceFinish)
        '   button2
        myButton2.FScs.SetControl(New Point(340, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        '2.3 Additional elements configuration
        '   textBox1
        myTextbox1.TabIndex = 1
        '   Button1
        myButton1.TabIndex = 2
        '   Button2
        myButton2.TabIndex = 3

        '   ComboBox1
        myComboBox1.Name = LabelStrings.LabelText027

        '   Button1
        myButton1.Enabled = False

        '   GroupBox1
        myGroupBox1.Controls.Add(myLabel1)
        ' Finish (myButton1) was disabled a few lines above, and nothing in this method enables
        ' it. The filter button sits inside the group at (20,152) and spans the same 424-pixel
        ' width as the fields above it.
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox1.Controls.Add(myButton3)

        '3 Process application
        '   ComboBox1
        myComboBox1.BindingContext = New BindingContext
        ' The combo box is bound to the same organization list and display property as in the
        ' group layout.
        myComboBox1.DataSource = InheritedItem.AddDomain.arrAdministrativeOrganizations
        myComboBox1.DisplayMember = ResourceStrings.ResourceString05

        '4 Added elements to form
        '   GroupBox1
        Controls.Add(myGroupBox1)

        '   Button1
        Controls.Add(myButton1)

        '   Button2
        Controls.Add(myButton2)

        ' Layout runs once all controls, including the nested filter button, are on the form.
        PerformLayout()
    End Sub
#End Region

#Region "Contact exchange. Form."
    ''' <summary>
    '''  Process . Exchange contact creation.
    ''' </summary>
    Public Sub FillExchangeCreateContact()
        '1 Parameters form
        ClientSize = New Size(464, 300)
        ' This layout adds a third row to the group box for the external address and its Modify
        ' button.
        MinimumSize = New Size(464, 300)

        Text = InterfaceStrings2.strFrInterfaceSpaceEstablishMailAddress
        '2.2 Create elements form
        '   GroupBox1        
        myGroupBox1.FScs.SetControl(New Point(0, 22), New Size(464, 205), AnchorLayouts.AnchorTopLeftRight)

        '   Label4
        myLabel1.FScs.SetControl(New Point(20, 20), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAliasDP)
        '   Textbox3
        myTextbox1.FScs.SetControl(New Point(20, 35), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)
        '   Label5
        myLabel2.FScs.SetControl(New Point(20, 80), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceAdministrativeOrganizationDP)
        '   Combo
        myComboBox1.FScs.SetControl(New Point(20, 95), New Size(424, 20), AnchorLayouts.AnchorTopLeftRight)
        '   Label6
        myLabel3.FScs.SetControl(New Point(20, 140), New Size(100, 12), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceExternalEmailaddressDP)
        '   Textbox4

        myTextbox2.FScs.SetControl(New Point(20, 155), New Size(336, 20), AnchorLayouts.AnchorTopLeftRight)
        '   button3
        myButton3.FScs.SetControl(New Point(364, 154), New Size(80, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceModify)

        '   button1         
        myButton1.FScs.SetControl(New Point(261, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceFinish)
        '   button2
        myButton2.FScs.SetControl(New Point(340, 254), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        '2.3 Additional elements configuration
        '   textBox1
        myTextbox1.TabIndex = 1
        '   Button1
        myButton1.TabIndex = 2
        '   Button2
        myButton2.TabIndex = 3

        '   ComboBox1
        myComboBox1.Name = LabelStrings.LabelText027

        '   GroupBox1
        myGroupBox1.Controls.Add(myLabel1)
        ' All seven field controls live inside the group box, so their coordinates are relative to
        ' it.
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myLabel2)
        myGroupBox1.Controls.Add(myComboBox1)
        myGroupBox1.Controls.Add(myLabel3)
        ' The address box is 336 wide from x 20, ending at 356; the Modify button starts at 364
        ' and ends at 444, the same right edge as the fields above.
        myGroupBox1.Controls.Add(myTextbox2)
        myGroupBox1.Controls.Add(myButton3)

        ' The external address box is disabled and painted light gray, so the user cannot type
        ' into it directly; the Modify button sits beside it.
        myTextbox2.Enabled = False
        myTextbox2.BackColor = Color.LightGray

        '3 Process application
        '   ComboBox1
        myComboBox1.BindingContext = New BindingContext
        ' The combo box is bound to the organization list with the same separate BindingContext
        ' pattern as the other layouts.
        myComboBox1.DataSource = InheritedItem.AddDomain.arrAdministrativeOrganizations
        myComboBox1.DisplayMember = ResourceStrings.ResourceString05

        '4 Added elements to form
        '   GroupBox1
        Controls.Add(myGroupBox1)

        '   Button1
        Controls.Add(myButton1)

        '   Button2
        Controls.Add(myButton2)

        ' Layout runs once the group box and both buttons have been added.
        PerformLayout()
    End Sub
#End Region

End Class
End Namespace

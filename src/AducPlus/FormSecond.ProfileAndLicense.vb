' Builds the control layouts of one dialog class for five modes: a large profile editor and four
' small license windows (entering a code, listing licensed users, terms of use, buying). Each Fill
' method sets the window size, border and title, places controls through their builder objects
' with a location, size, anchor and optional caption and font style, parents them, and ends with
' PerformLayout. The methods reuse control fields shared by the class (myButton1, myLabel1,
' myListView1, myStatusStrip1 and others) and each adds them to the form, so each instance is set
' up by a single Fill call. FillProfile also reads FormType and InheritedItem, which must be set
' before it runs.
Imports System.Security.Permissions
Imports System.DirectoryServices
Imports System.Windows.Forms
Imports System.Drawing
Imports System.runtime.InteropServices
Imports System.ComponentModel
Imports System.threading
Imports Microsoft.win32
Imports System.DirectoryServices.Protocols
Imports System.net

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

   '/// Common ///

    '// Main menu

    '// ListView

    '// TriStateTreeView


    '// Buttons

    '// TextBoxes

    '// myCheckBoxes


    '// Labels

    '// DataGridView

    '// Panel

    '// GroupBoxes
     '// StatusStrip

    '// TabControl

#Region "FillProfile"
    '**************************************************************************
    '*** FillProfile ()
    '*** Create form for Profile element type
    '**************************************************************************

    Public Sub FillProfile()

        '// Initialize new obgects for Profile type (speacial buttons, groupboxes, etc.)
        myTriStateTreeView1 = New myTriStateTreeView
        ' Each call creates new instances and overwrites these fields, so the controls are never
        ' carried over from an earlier call.
        myButton11 = New myButton
        myButton12 = New myButton
        myButton13 = New myButton
        myButton14 = New myButton

        myButton15 = New myButton
        myButton16 = New myButton
        myButton17 = New myButton
        myButton18 = New myButton
        myButton20 = New myButton
        myButton21 = New myButton
        myGroupBox19 = New myGroupBox
        myGroupBox20 = New myGroupBox
        myGroupBox21 = New myGroupBox
        myGroupBox23 = New myGroupBox
        myGroupBox24 = New myGroupBox
        myGroupBox25 = New myGroupBox
        myGroupBox26 = New myGroupBox
        myGroupBox27 = New myGroupBox
        mygroupbox30 = New myGroupBox
        myCheckBox8 = New myCheckBox
        myCheckBox12 = New myCheckBox
        myCheckBox13 = New myCheckBox
        myCheckBox17 = New myCheckBox
        myCheckBox20 = New myCheckBox
        myLabel10 = New myLabel
        myLabel11 = New myLabel

        '// Initialize myDataGridView
        If FormType.TypeIsProfileAndCreate Then
            ' In create mode both grids are seeded from the same localized message string plus
            ' attribute lists looked up by that string: the first grid from the writable list, the
            ' second from the readable list.
            myDataGridView1 = New myDataGridView(Localization.StringTableTwo.Message03, AducPlus.Arrs.ArrAdAttsWrite(Localization.StringTableTwo.Message03), FormType)
            myDataGridView2 = New myDataGridView(Localization.StringTableTwo.Message03, AducPlus.Arrs.ArrAdAttsRead(Localization.StringTableTwo.Message03), FormType)
        Else
            ' For the properties and convert modes both grids are built from InheritedItem and the
            ' form type instead.
            myDataGridView1 = New myDataGridView(InheritedItem, FormType)
            myDataGridView2 = New myDataGridView(InheritedItem, FormType)
        End If

        '// Sets form parameters
        Me.ClientSize = New Size(660, 680)

        '// Sets form header
        If FormType.TypeIsProfileAndProps Then
            ' One of the three mode checks sets the title, each formatting InheritedItem.Text into
            ' a localized string, so InheritedItem must not be Nothing in any profile mode; if
            ' FormType matches none of them the title is left unchanged.
            Me.Text = Localization.InterfaceStrings2.strFrInterfacePropertiesofProfile(InheritedItem.Text)
        ElseIf FormType.TypeIsProfileAndCreate Then
            ' The product name is lowercased with the current culture and tested for a localized
            ' prefix. A match picks one creation-title wording and anything else picks the other,
            ' and both embed the container's text.
            If Localization.Helpers.ToolsGeneralHelper.ProductName.ToLower(System.Globalization.CultureInfo.CurrentCulture).StartsWith(Localization.Separators.ProductPrefix) Then
                Me.Text = Localization.InterfaceStrings2.strFrInterfaceCreateanProfilein(InheritedItem.Text)
            Else
                Me.Text = Localization.InterfaceStrings2.strFrInterfaceCreateaProfilein(InheritedItem.Text)
            End If
        ElseIf FormType.TypeIsProfileAndConvert Then
            Me.Text = Localization.InterfaceStrings2.strFrInterfaceConverttoanProfile(InheritedItem.Text)
        End If

        ' MinimumSize applies to the outer window, while ClientSize excludes borders and title
        ' bar, so the window can still shrink a little below the 660 by 680 client area set above.
        Me.MinimumSize = New Size(660, 680)

        '// Calls BuildControl() function for each control (manual code)
        myTabControl1.Builder.SetControl(New Point(239, 33), New Size(417, 578), Localization.AnchorLayouts.AnchorAllSides)
        ' The panel starts at y 3, thirty pixels above the pages placed at (239, 33), and shares
        ' their bottom edge at 611, since 3 + 608 = 33 + 578.
        myPanel1.FScs.SetControl(New Point(239, 3), New Size(419, 608), Localization.AnchorLayouts.AnchorAllSides)

        ' These two buttons are positioned for myPanel1 and hidden further down; only the second
        ' gets a caption here.
        myButton16.ControlBuilder.SetControl(New Point(202, 332), New Size(90, 22), Localization.AnchorLayouts.AnchorBottomRight)
        myButton17.ControlBuilder.SetControl(New Point(300, 332), New Size(90, 22), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSecurity)
        
        ' These three calls run after the panel and its two buttons are placed but before the
        ' remaining controls are placed, named and parented.
        InitializeSettingsControls()
        Localization.Helpers.ToolsGeneralHelper.SetSettings(Me)
        InitializeLayout()
        ' The two captions sit above the tree view: the labels are at y 35 and the tree starts at
        ' y 55, ending at 611 like the pages.
        myLabel10.ControlBuilder.SetControl(New Point(239, 35), New Size(155, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceProhibitedFunctions, FontStyle.Bold)
        myLabel11.ControlBuilder.SetControl(New Point(487, 35), New Size(200, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceProhibitedFunctionsGrayed)

        myTriStateTreeView1.FScs.SetControl(New Point(239, 55), New Size(417, 556), Localization.AnchorLayouts.AnchorAllSides)
        ' This group box has the same location and size as myTabControl1 and myGroupBox26, so the
        ' three overlap exactly, and which one shows depends on their Visible flags.
        myGroupBox20.FScs.SetControl(New Point(239, 33), New Size(417, 578), Localization.AnchorLayouts.AnchorAllSides, Localization.InterfaceStrings2.strFrInterfaceProhibits, FontStyle.Bold)

        ' From here on the coordinates are relative to the group box each control is later added
        ' to. The setting boxes stack with 10-pixel gaps: 25 + 60 = 85 before 95, and 95 + 60 =
        ' 155 before 165. Inside each box the checkboxes sit at y 12 and y 32.
        myGroupBox24.FScs.SetControl(New Point(14, 25), New Size(390, 60), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceRestrictto, FontStyle.Bold)
        myCheckBox12.ControlBuilder.SetControl(New Point(18, 12), New Size(210, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.UiStrings.strFrInterfaceSettingGivenDomain)
        myCheckBox13.ControlBuilder.SetControl(New Point(18, 32), New Size(210, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.UiStrings.strFrInterfaceSettingGivenLDAPpath)

        myGroupBox23.FScs.SetControl(New Point(14, 95), New Size(390, 60), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceProfiles, FontStyle.Bold)
        myCheckBox17.ControlBuilder.SetControl(New Point(18, 12), New Size(210, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.UiStrings.strFrInterfaceSettingDisableProfileCreation)
        myCheckBox8.ControlBuilder.SetControl(New Point(18, 32), New Size(210, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.UiStrings.strFrInterfaceSettingDisableChangeApplication)

        ' This box is 40 high and holds one checkbox at y 12, so the stack of setting boxes ends
        ' at 165 + 40 = 205.
        mygroupbox30.FScs.SetControl(New Point(14, 165), New Size(390, 40), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceActiveDirectory, FontStyle.Bold)
        myCheckBox20.ControlBuilder.SetControl(New Point(18, 12), New Size(210, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.UiStrings.strFrInterfaceSettingDisableChangeActiveDirectory)

        ' Both bulk buttons are bottom-right anchored inside myGroupBox20, which is 578 high, so
        ' they follow its lower edge when the page grows; 546 + 23 ends at 569.
        myButton14.ControlBuilder.SetControl(New Point(241, 546), New Size(80, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceClearAll)
        myButton15.ControlBuilder.SetControl(New Point(324, 546), New Size(80, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceSelectAll)

        ' A third full-size page at the shared location holds the license-code entry, and its
        ' inner box caption embeds the product label.
        myGroupBox26.FScs.SetControl(New Point(239, 33), New Size(417, 578), Localization.AnchorLayouts.AnchorAllSides, Localization.InterfaceStrings2.strFrInterfaceLicenseCode, FontStyle.Bold)
        myGroupBox27.FScs.SetControl(New Point(14, 30), New Size(390, 75), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceEnteryourLicenseCode(Localization.Labels.ProductLabel), FontStyle.Bold)
        myTextbox5.Builder.SetControl(New Point(18, 30), New Size(354, 20), Localization.AnchorLayouts.AnchorBottomLeftRight)

        ' The left column boxes sit at x 3, 226 wide, at y 33, 193 and 273. They are anchored
        ' top-left, so they keep their size while the pages to their right, starting at x 239,
        ' stretch.
        myGroupBox19.FScs.SetControl(New Point(3, 33), New Size(226, 143), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceConfiguration, FontStyle.Bold)
        ' The buttons step down by 29 pixels (23 high plus a 6-pixel gap): 22, 51, 80, 109, and
        ' the last ends at 132 inside the 143-high box.
        myButton11.ControlBuilder.SetControl(New Point(8, 22), New Size(210, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceGroupProperties)
        myButton12.ControlBuilder.SetControl(New Point(8, 51), New Size(210, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceApplicationProperties)
        myButton13.ControlBuilder.SetControl(New Point(8, 80), New Size(210, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceApplicationProhibits)
        myButton21.ControlBuilder.SetControl(New Point(8, 109), New Size(210, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceFunctionProhibits)

        myGroupBox21.FScs.SetControl(New Point(3, 193), New Size(226, 60), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceProfileUsers, FontStyle.Bold)
        myButton20.ControlBuilder.SetControl(New Point(8, 22), New Size(210, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceAddProfileUsers)

        myGroupBox25.FScs.SetControl(New Point(3, 273), New Size(226, 60), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceLicense, FontStyle.Bold)
        myButton18.ControlBuilder.SetControl(New Point(8, 22), New Size(210, 23), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceEnterLicenseCodes)


        ' The dialog buttons are 78 pixels apart (73 wide plus 5) and stay at the bottom right
        ' when the form is resized.
        myButton3.ControlBuilder.SetControl(New Point(404, 636), New Size(73, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)
        myButton4.ControlBuilder.SetControl(New Point(482, 636), New Size(73, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
        myButton5.ControlBuilder.SetControl(New Point(560, 636), New Size(73, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceApply)

        '// Hides for FormTypeProfileAndCreate element type
        myTabControl1.Visible = False
        myGroupBox20.Visible = False
        myGroupBox26.Visible = False
        myButton16.Visible = False
        myButton17.Visible = False
        myTriStateTreeView1.Visible = False
        myLabel10.Visible = False
        myLabel11.Visible = False

        '// Names for checkboxes conected with registry
        myCheckBox12.Name = Localization.ControlNames.strRegDbNameCheckBox12
        myCheckBox13.Name = Localization.ControlNames.strRegDbNameCheckBox13
        myCheckBox8.Name = Localization.ControlNames.strRegDbNameCheckBox8
        myCheckBox17.Name = Localization.ControlNames.strRegDbNameCheckBox17
        myCheckBox20.Name = Localization.ControlNames.strRegDbNameCheckBox20

        '// Parents for elements
        myGroupBox24.Controls.Add(myCheckBox12)
        myGroupBox24.Controls.Add(myCheckBox13)
        myGroupBox23.Controls.Add(myCheckBox8)
        myGroupBox23.Controls.Add(myCheckBox17)
        mygroupbox30.Controls.Add(myCheckBox20)

        myGroupBox20.Controls.Add(myGroupBox24)
        myGroupBox20.Controls.Add(myGroupBox23)
        myGroupBox20.Controls.Add(mygroupbox30)
        myGroupBox20.Controls.Add(myButton14)
        myGroupBox20.Controls.Add(myButton15)


        myGroupBox26.Controls.Add(myGroupBox27)
        myGroupBox27.Controls.Add(myTextbox5)

        myGroupBox19.Controls.Add(myButton11)
        myGroupBox19.Controls.Add(myButton12)
        myGroupBox19.Controls.Add(myButton13)
        myGroupBox19.Controls.Add(myButton21)

        myGroupBox21.Controls.Add(myButton20)


        myGroupBox25.Controls.Add(myButton18)

        '// Adds new controls to Me.Controls object.
        myPanel1.Controls.Add(myLabel11)
        myPanel1.Controls.Add(myLabel12)
        myPanel1.Controls.Add(myDataGridView1)
        myPanel1.Controls.Add(myButton16)
        myPanel1.Controls.Add(myButton17)
        myPanel1.Controls.Add(myDataGridView2)
        Me.Controls.Add(myMenStrip)

        ' Controls added earlier sit higher in the z-order, so the pages and the tree view draw
        ' over myPanel1 once shown; the panel is added last and covers the same area.
        Me.Controls.Add(myTabControl1)
        Me.Controls.Add(myGroupBox19)
        Me.Controls.Add(myGroupBox21)
        Me.Controls.Add(myGroupBox25)
        Me.Controls.Add(myGroupBox26)
        Me.Controls.Add(myGroupBox20)
        Me.Controls.Add(myLabel10)
        Me.Controls.Add(myLabel11)
        Me.Controls.Add(myTriStateTreeView1)

        Me.Controls.Add(myButton3)
        Me.Controls.Add(myButton4)
        Me.Controls.Add(myButton5)
        Me.Controls.Add(myPanel1)

        '// The size of the form
        Me.Width = 780

        ' Layout runs after every control is added and the outer width is raised to 780, so the
        ' anchored pages and grids stretch to the final size.
        Me.PerformLayout()
    End Sub
#End Region

#Region "FillLicAllow"
    '**************************************************************************
    '*** FillLicAllow ()
    '*** Create form for Allow lic elements (small window)
    '**************************************************************************

    Public Sub FillLicAllow()

        ' The fixed border and the missing control box leave the window without resizing or a
        ' title-bar close button, so the buttons are the way out.
        Me.ClientSize = New Size(464, 320)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceEnterLicenseCode

        ' The picture box is a local variable rather than a field, so only this method can reach
        ' it; the other license windows use the same pattern.
        Dim myPictureBox12 As New myPictureBox

        myPictureBox12.Builder.SetControl(New Point(4, 4), New Size(456, 81), Localization.AnchorLayouts.AnchorTopLeftRight)
        ' The layout stacks vertically: logo from 4 to 85, label from 94 to 146, list from 147 to
        ' 237, buttons at 252. The list is anchored on all sides, so it takes up any size change.
        myLabel1.ControlBuilder.SetControl(New Point(10, 94), New Size(444, 52), Localization.AnchorLayouts.AnchorTopLeftRight)
        myListView1.ControlBuilder.SetControl(New Point(0, 147), New Size(464, 90), Localization.AnchorLayouts.AnchorAllSides)
        myButton1.ControlBuilder.SetControl(New Point(207, 252), New Size(140, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceViewLicensedUsers)
        myButton2.ControlBuilder.SetControl(New Point(350, 252), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)


        ' With AutoSize off the label keeps the 444 by 52 bounds set above, so long text wraps
        ' inside them instead of widening the label.
        myLabel1.AutoSize = False
        Me.ControlBox = False


        myPictureBox12.BorderStyle = BorderStyle.Fixed3D
        myPictureBox12.Image = My.Resources.Resource1.aduc_logo


        ' The shared status label is put into the strip before the strip is added to the form.
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myPictureBox12)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        ' The outer Width and Height set here take over from the ClientSize set at the top, so the
        ' window ends up 560 by 400 overall. The list view, anchored on all sides, and the
        ' right-anchored buttons then stretch or move with the added space.
        Me.Width = 560
        Me.Height = 400

        Me.PerformLayout()
    End Sub
#End Region

#Region "FillLicShowAll"
    '**************************************************************************
    '*** FillLicShowAll ()
    '*** Create window for Show All lic elements (small window)
    '**************************************************************************

    Public Sub FillLicShowAll()

        ' This window uses the same layout as the code-entry window, except that myButton1,
        ' captioned OK, takes the spot (350, 252) that myButton2 has there, and myButton2 is not
        ' added.
        Me.ClientSize = New Size(464, 320)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceAllLicensedUsers

        Dim myPictureBox12 As New myPictureBox

        myPictureBox12.Builder.SetControl(New Point(4, 4), New Size(456, 81), Localization.AnchorLayouts.AnchorTopLeftRight)
        myLabel1.ControlBuilder.SetControl(New Point(10, 94), New Size(444, 52), Localization.AnchorLayouts.AnchorTopLeftRight)
        myListView1.ControlBuilder.SetControl(New Point(0, 147), New Size(464, 90), Localization.AnchorLayouts.AnchorAllSides)
        myButton1.ControlBuilder.SetControl(New Point(350, 252), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)


        myLabel1.AutoSize = False
        Me.ControlBox = False


        myPictureBox12.BorderStyle = BorderStyle.Fixed3D
        myPictureBox12.Image = My.Resources.Resource1.aduc_logo


        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myPictureBox12)
        Me.Controls.Add(myButton1)

        Me.Width = 560
        Me.Height = 400

        Me.PerformLayout()
    End Sub

#End Region

#Region "FillLicTerms"
    '**************************************************************************
    '*** FillLicTerms ()
    '*** Create window for Licieseing Terms of Use (small window)
    '**************************************************************************
    Public Sub FillLicTerms()

        ' The client area is taller (432), and no Width or Height is set later, so this window
        ' keeps the size set here.
        Me.ClientSize = New Size(464, 432)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceTermsofUse

        Dim myPictureBox12 As New myPictureBox

        myPictureBox12.Builder.SetControl(New Point(4, 4), New Size(456, 81), Localization.AnchorLayouts.AnchorTopLeftRight)
        ' The text box starts at y 130, 45 pixels below the logo that ends at 85, and ends at 350,
        ' above the button at 380.
        myTextBox1.Builder.SetControl(New Point(4, 130), New Size(456, 220), Localization.AnchorLayouts.AnchorTopLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(320, 380), New Size(74, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceOk)

        Me.ControlBox = False

        myPictureBox12.BorderStyle = BorderStyle.Fixed3D
        myPictureBox12.Image = My.Resources.Resource1.aduc_logo

        myButton1.TabIndex = 1

        Me.Controls.Add(myPictureBox12)
        Me.Controls.Add(myTextBox1)
        Me.Controls.Add(myButton1)

        ' The terms come from a resource string. Read-only multiline with a vertical scroll bar
        ' lets long text scroll without being edited, and the zeroed selection leaves the caret at
        ' the start with nothing highlighted.
        myTextBox1.Text = My.Resources.Resource1.xTerms
        myTextBox1.BackColor = System.Drawing.SystemColors.Window
        myTextBox1.Multiline = True
        myTextBox1.ReadOnly = True
        myTextBox1.ScrollBars = ScrollBars.Vertical
        myTextBox1.SelectionStart = 0
        myTextBox1.SelectionLength = 0

        Me.PerformLayout()

    End Sub
#End Region

#Region "FillLicBuy"

    '**************************************************************************
    '*** FillLicBuy ()
    '*** Create window for purshase licienses (small window)
    '**************************************************************************
    Public Sub FillLicBuy()

        ' This is the tallest license window at 450: label from 110 to 330, a divider at 376,
        ' buttons at 402.
        Me.ClientSize = New Size(464, 450)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle

        Me.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceBuyLicenses

        Dim myPictureBox12 As New myPictureBox
        Dim myPictureBox21 As New myPictureBox

        myPictureBox12.Builder.SetControl(New Point(4, 4), New Size(456, 81), Localization.AnchorLayouts.AnchorTopLeftRight)
        myLabel1.ControlBuilder.SetControl(New Point(12, 110), New Size(435, 220), Localization.AnchorLayouts.AnchorTopLeftRight)
        ' This 4-pixel-high picture box shows a line image and acts as a divider between the text
        ' and the buttons.
        myPictureBox21.Builder.SetControl(New Point(4, 376), New Size(456, 4), Localization.AnchorLayouts.AnchorTopLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(215, 402), New Size(104, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceBuy)
        myButton2.ControlBuilder.SetControl(New Point(325, 402), New Size(104, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)

        ' The body text depends on the launch argument: the main-program key gives one wording and
        ' any other value gives the tool wording.
        If Localization.ObjectStateFlags.LaunchArgument = Localization.LaunchKeys.MainProgram Then
            myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceBuyText
        Else
            myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceBuyTextTool
        End If

        Me.ControlBox = False
        myLabel1.AutoSize = False

        myPictureBox12.BorderStyle = BorderStyle.Fixed3D
        myPictureBox12.Image = My.Resources.Resource1.aduc_logo

        myPictureBox21.Image = My.Resources.Resource1.BlueLine


        ' The tab order goes from Buy to Cancel.
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myPictureBox12)
        Me.Controls.Add(myPictureBox21)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        Me.PerformLayout()
    End Sub
#End Region

End Class
End Namespace

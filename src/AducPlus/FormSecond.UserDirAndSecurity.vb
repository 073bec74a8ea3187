' Builds this partial form's layout in code, in one of two modes: FillUserDir makes it a home- or
' profile-directory dialog, and FillSecurity makes it a two-tab permissions and owner dialog. Each
' method creates only the controls it alone uses. It then positions and captions them with the
' project's SetControl builders and Localization strings, nests them into group boxes or tab
' pages, adds the containers to the form and calls PerformLayout. Both methods reuse the same
' fields in different roles, such as myGroupBox1 to myGroupBox3, myButton1 to myButton4,
' myCheckBox1 and myTextbox1. What those fields hold therefore depends on which method built the
' form, and since they are used without being created here, they must already exist when either
' method runs.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'TypeFormSpace

    ' Inherited Item

#End Region

#Region "FormModel"
    ''' <summary>
    ''' Lays out the directory dialog as seven stacked group boxes, a progress bar and an
    ''' OK/Cancel/Apply row; FormType picks the title and whether the drive list is visible.
    ''' </summary>
    Public Sub FillUserDir()

        ' Only these seven controls are instantiated here; every other control touched below, such
        ' as myComboBox1, myButton4 or myTextbox1, must already be instantiated or its SetControl
        ' call would hit Nothing.
        myComboBox3 = New myComboBox
        myComboBox4 = New myComboBox
        myGroupBox5 = New myGroupBox
        myGroupBox6 = New myGroupBox
        myGroupBox7 = New myGroupBox
        myCheckBox4 = New myCheckBox
        myCheckBox5 = New myCheckBox

        Me.ClientSize = New Size(523, 658)
        Me.MinimumSize = New Size(523, 658)
        ' The two flags are tested independently: if neither is set the title is left unchanged,
        ' and if both were set the home-directory title would win because it is assigned last.
        If FormType.TypeIsFolderAndProfilePath = True Then Text = InterfaceStrings2.strFrInterfaceSpaceProfileDirectory
        If FormType.TypeIsFolderAndHomeDirectory = True Then Text = InterfaceStrings2.strFrInterfaceSpaceHomeDirectory

        'Me.myGroupBox1
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(523, 72), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceGeneratePathfromOU, FontStyle.Bold)

        'Me.myButton4
        myButton4.ControlBuilder.SetControl(New Point(12, 28), New Size(145, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceGenerate)

        'Me.myComboBox1
        myComboBox1.ControlBuilder.SetControl(New Point(163, 29), New Size(348, 21), AnchorLayouts.AnchorTopLeftRight)

        'Me.myGroupBox2
        myGroupBox2.FScs.SetControl(New Point(0, 105), New Size(523, 72), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceGenerateonproperty, FontStyle.Bold)

        'Me.myComboBox2
        myComboBox2.ControlBuilder.SetControl(New Point(12, 30), New Size(499, 21), AnchorLayouts.AnchorTopLeftRight)

        'Me.myGroupBox4
        myGroupBox4.FScs.SetControl(New Point(0, 184), New Size(523, 77), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfacePath, FontStyle.Bold)

        'Me.myTextbox1
        myTextbox1.Builder.SetControl(New Point(12, 16), New Size(499, 21), AnchorLayouts.AnchorTopLeftRight)

        'Me.myComboBox4
        myComboBox4.ControlBuilder.SetControl(New Point(12, 44), New Size(499, 21), AnchorLayouts.AnchorTopLeftRight)

        'Me.myGroupBox5
        myGroupBox5.FScs.SetControl(New Point(0, 268), New Size(523, 72), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceCreateDirectory, FontStyle.Bold)

        'Me.myCheckBox3
        myCheckBox3.ControlBuilder.SetControl(New Point(12, 29), New Size(499, 17), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceCreate)

        'Me.myGroupBox3
        myGroupBox3.FScs.SetControl(New Point(0, 347), New Size(523, 77), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceRights, FontStyle.Bold)

        'Me.myCheckBox1
        myCheckBox1.ControlBuilder.SetControl(New Point(12, 24), New Size(499, 17), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceMakeOwner)

        'Me.myCheckBox2
        myCheckBox2.ControlBuilder.SetControl(New Point(12, 44), New Size(499, 17), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceCopyandProhibitInheritance)

        'Me.myComboBox3
        myComboBox3.ControlBuilder.SetControl(New Point(200, 32), New Size(311, 21), AnchorLayouts.AnchorTopLeftRight)

        'Me.myGroupBox7
        myGroupBox7.FScs.SetControl(New Point(0, 431), New Size(523, 72), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceCopydata, FontStyle.Bold)

        'Me.myCheckBox5
        myCheckBox5.ControlBuilder.SetControl(New Point(12, 29), New Size(499, 17), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceCopydatatonewfolder)

        'Me.myGroupBox6
        myGroupBox6.FScs.SetControl(New Point(0, 510), New Size(523, 72), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceShareDirectory, FontStyle.Bold)

        'Me.myCheckBox4
        myCheckBox4.ControlBuilder.SetControl(New Point(12, 29), New Size(499, 17), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceShare)

        'Me.myTextbox2
        myTextbox2.Builder.SetControl(New Point(200, 29), New Size(311, 21), AnchorLayouts.AnchorTopLeftRight)

        'Me.myProgressBar1
        myProgressBar1.Builder.SetControl(New Point(0, 580), New Size(523, 10), AnchorLayouts.AnchorTopLeftRight)

        'Me.myButton1
        myButton1.ControlBuilder.SetControl(New Point(233, 610), New Size(75, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)

        'Me.myButton2
        myButton2.ControlBuilder.SetControl(New Point(314, 610), New Size(75, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        'Me.myButton3
        myButton3.ControlBuilder.SetControl(New Point(395, 610), New Size(75, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)

        ' In profile-path mode the drive combo under the path text box is hidden, though it is
        ' still positioned, bound and added to myGroupBox4 below.
        If FormType.TypeIsFolderAndProfilePath = True Then myComboBox4.Visible = False


        'Push Values in Instance Controls
        myComboBox1.Name = LabelStrings.LabelText027
        ' Control names come from LabelStrings rather than literals, so any lookup of these
        ' controls by Name has to use the same constants.
        myComboBox2.Name = LabelStrings.LabelText028
        myComboBox3.Name = LabelStrings.LabelText029
        myComboBox4.Name = LabelStrings.LabelText030

        myCheckBox1.Name = LabelStrings.LabelText011
        myCheckBox2.Name = LabelStrings.LabelText012
        myCheckBox3.Name = LabelStrings.LabelText013
        myCheckBox4.Name = LabelStrings.LabelText014
        myCheckBox5.Name = LabelStrings.LabelText015

        myTextbox1.Name = LabelStrings.LabelText033
        myTextbox2.Name = LabelStrings.LabelText034

        ' Giving each bound combo its own BindingContext gives it its own currency manager, so its
        ' selection does not move together with another control bound to the same array.
        myComboBox3.BindingContext = New BindingContext
        myComboBox3.DataSource = Arrs.ArrHomeRights
        ' Rights items are displayed through the member named by this resource string, while
        ' myComboBox4 sets no DisplayMember and so shows each drive item's ToString text.
        myComboBox3.DisplayMember = ResourceStrings.ResourceString01

        myComboBox4.BindingContext = New BindingContext
        myComboBox4.DataSource = Arrs.ArrHomeDrives

        ' Once a control is added to a group box, the Point given to SetControl above is relative
        ' to that box, not the form; for example, myButton4 at y 28 inside myGroupBox1 at y 26
        ' lands at y 54 on the form.
        With myGroupBox1
            .Controls.Add(myButton4)
            .Controls.Add(myComboBox1)
        End With

        With myGroupBox2
            .Controls.Add(myComboBox2)
        End With

        With myGroupBox3
            .Controls.Add(myCheckBox1)
            .Controls.Add(myCheckBox2)
            .Controls.Add(myComboBox3)
        End With

        With myGroupBox4
            .Controls.Add(myTextbox1)
            .Controls.Add(myComboBox4)
        End With

        With myGroupBox5
            .Controls.Add(myCheckBox3)
        End With

        With myGroupBox6
            .Controls.Add(myCheckBox4)
            .Controls.Add(myTextbox2)
        End With

        With myGroupBox7
            .Controls.Add(myCheckBox5)
        End With


        Me.Controls.Add(Me.myMenStrip)

        ' The boxes are stacked with a 7-pixel gap: 26 + 72 + 7 = 105 for myGroupBox2, 105 + 72 +
        ' 7 = 184 for myGroupBox4, then 268, 347, 431 and 510; the order they are added here
        ' differs from that vertical order.
        Me.Controls.Add(Me.myGroupBox1)

        Me.Controls.Add(Me.myGroupBox2)

        Me.Controls.Add(Me.myGroupBox3)

        Me.Controls.Add(Me.myGroupBox4)

        Me.Controls.Add(Me.myGroupBox5)

        Me.Controls.Add(Me.myGroupBox6)

        Me.Controls.Add(Me.myGroupBox7)


        ' The progress bar is anchored to the top like the group boxes, so on resizing it stays at
        ' y 580 while the buttons below follow the bottom edge.
        Me.Controls.Add(Me.myProgressBar1)

        ' The three buttons are 75 wide and placed 81 apart (233, 314, 395), leaving a 6-pixel
        ' gap; bottom-right anchoring keeps the row at a fixed distance from the lower right
        ' corner when the form is resized.
        Me.Controls.Add(Me.myButton1)

        Me.Controls.Add(Me.myButton2)

        Me.Controls.Add(Me.myButton3)

        ' Layout is forced once every control is placed and parented, so anchors and positions are
        ' applied in a single pass.
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Lays out the security dialog: an Advanced tab with a user list, an inheritance check box and
    ''' a second list, each with its own buttons; an Owner tab with the owner caption, text box and
    ''' change button; and OK/Cancel/Apply plus Reload below the tabs.
    ''' </summary>
    Public Sub FillSecurity()

        myButton8 = New myButton
        myButton9 = New myButton
        myButton10 = New myButton
        myButton11 = New myButton
        myButton12 = New myButton
        myButton13 = New myButton
        myButton14 = New myButton
        myButton15 = New myButton
        myButton16 = New myButton

        ' Height is held to a 10-pixel range (777 to 787) while width may grow to 1185, so in
        ' effect the dialog stretches only sideways.
        Me.ClientSize = New Size(485, 774)
        Me.MinimumSize = New Size(490, 777)
        Me.MaximumSize = New Size(1185, 787)

        ' The title is built from InheritedItem.Text, so InheritedItem must be set before this
        ' method runs.
        Me.Text = InterfaceStrings2.strFrInterfaceSecurityonObject(InheritedItem.Text)

        'MyTabControl1
        myTabControl1.Builder.SetControl(New Point(3, 33), New Size(479, 666), AnchorLayouts.AnchorAllSides)

        'MyGroupBox1
        myGroupBox1.FScs.SetControl(New Point(4, 4), New Size(191, 300), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceGrouporUsernames, FontStyle.Bold)

        myListView1.ControlBuilder.SetControl(New Point(10, 20), New Size(171, 234), AnchorLayouts.AnchorAllSides)
        myButton4.ControlBuilder.SetControl(New Point(10, 265), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAdd)
        myButton5.ControlBuilder.SetControl(New Point(86, 265), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceRemove)
        ' These three buttons start at x 348 and beyond, past the 191-pixel width the box is given
        ' above, so whether they show depends on how far the left-right anchored box widens with
        ' the form.
        myButton9.ControlBuilder.SetControl(New Point(348, 265), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCopy)
        myButton11.ControlBuilder.SetControl(New Point(424, 265), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceReplace)
        myButton14.ControlBuilder.SetControl(New Point(500, 265), New Size(140, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCopytoanotherObject)

        'MyGroupBox2
        myGroupBox2.FScs.SetControl(New Point(4, 307), New Size(191, 50), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceProhibitInheritance, FontStyle.Bold)
        ' The check box gets a 6 by 6 size and no caption; the explanatory text sits in myLabel1
        ' at x 30 beside it.
        myCheckBox1.ControlBuilder.SetControl(New Point(10, 23), New Size(6, 6))
        myLabel1.ControlBuilder.SetControl(New Point(30, 16), New Size(430, 28), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAllowinheritablepermissionsfromtheparent)

        'MyGroupBox3
        myGroupBox3.FScs.SetControl(New Point(4, 360), New Size(191, 274), AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)

        ' Same pattern as the first box: the list follows all four edges of the box, and its first
        ' buttons step 76 pixels apart (10, 86, 162), a 73-pixel button plus a 3-pixel gap.
        myListView2.ControlBuilder.SetControl(New Point(10, 20), New Size(171, 203), AnchorLayouts.AnchorAllSides)
        myButton6.ControlBuilder.SetControl(New Point(10, 235), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAdd)
        myButton7.ControlBuilder.SetControl(New Point(86, 235), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEdit)
        myButton8.ControlBuilder.SetControl(New Point(162, 235), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceRemove)
        myButton12.ControlBuilder.SetControl(New Point(348, 235), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCopy)
        myButton13.ControlBuilder.SetControl(New Point(424, 235), New Size(73, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceReplace)
        myButton15.ControlBuilder.SetControl(New Point(500, 235), New Size(140, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCopytoanotherObject)

        'MyButton1
        myButton1.ControlBuilder.SetControl(New Point(220, 713), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        ' These buttons step 80 pixels apart (220, 300, 380), while myButton16 below is anchored
        ' bottom-left so Reload stays at the left edge as the form widens.
        myButton2.ControlBuilder.SetControl(New Point(300, 713), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myButton3.ControlBuilder.SetControl(New Point(380, 713), New Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)


        'MyButton16
        myButton16.ControlBuilder.SetControl(New Point(10, 713), New Size(74, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceReload)


        'MyLabel2
        myLabel2.ControlBuilder.SetControl(New Point(10, 16), New Size(445, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYoucantakeorassignownership)
        ' On the Owner tab this caption at y 64 sits directly above the text box placed at y 82.
        myLabel3.ControlBuilder.SetControl(New Point(10, 64), New Size(445, 16), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCurrentOwnerofthisitemDP)


        'MyTextbox1:
        myTextbox1.Builder.SetControl(New Point(10, 82), New Size(178, 20), AnchorLayouts.AnchorTopLeftRight)

        'MyButton10
        myButton10.ControlBuilder.SetControl(New Point(10, 118), New Size(123, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceChangeOwner)

        ' With the security setting disabled the dialog still opens, but OK, Apply and both
        ' copy-to-another-object buttons are disabled; Cancel, Reload and the other list buttons
        ' stay usable.
        If Helpers.AppHelper.SettingDisableSecurity = True Then
            myButton1.Enabled = False
            myButton3.Enabled = False
            myButton14.Enabled = False
            myButton15.Enabled = False
        End If

        myTextbox1.BackColor = Color.LightGray


        myButton4.Name = LabelStrings.LabelText038
        myButton5.Name = LabelStrings.LabelText039
        myButton6.Name = LabelStrings.LabelText001
        myButton7.Name = LabelStrings.LabelText040
        myButton8.Name = LabelStrings.LabelText041
        myButton9.Name = LabelStrings.LabelText042

        myButton10.Name = LabelStrings.LabelText043
        myButton11.Name = LabelStrings.LabelText044
        myButton12.Name = LabelStrings.LabelText045
        myButton13.Name = LabelStrings.LabelText046
        myButton14.Name = LabelStrings.LabelText047
        myButton15.Name = LabelStrings.LabelText048
        myButton16.Name = LabelStrings.LabelText049

        myTabPage1.Text = InterfaceStrings2.strFrInterfaceAdvanced
        myTabPage2.Text = InterfaceStrings2.strFrInterfaceOwner

        ' AutoSize is turned off so the labels keep the fixed sizes set above, letting long
        ' localized text wrap inside the 430 or 445 pixel width instead of growing the label.
        myLabel1.AutoSize = False
        myLabel2.AutoSize = False
        myLabel3.AutoSize = False


        ' Pages appear in the order added, so Advanced comes first and Owner second; the three
        ' group boxes go into the first page and the owner controls into the second.
        Me.myTabControl1.Controls.Add(Me.myTabPage1)
        Me.myTabControl1.Controls.Add(Me.myTabPage2)

        Me.myGroupBox1.Controls.Add(Me.myListView1)
        Me.myGroupBox1.Controls.Add(Me.myButton4)
        Me.myGroupBox1.Controls.Add(Me.myButton5)
        Me.myGroupBox1.Controls.Add(Me.myButton9)
        Me.myGroupBox1.Controls.Add(Me.myButton11)
        Me.myGroupBox1.Controls.Add(Me.myButton14)

        Me.myGroupBox2.Controls.Add(Me.myCheckBox1)
        Me.myGroupBox2.Controls.Add(Me.myLabel1)


        Me.myGroupBox3.Controls.Add(Me.myListView2)
        Me.myGroupBox3.Controls.Add(Me.myButton6)
        Me.myGroupBox3.Controls.Add(Me.myButton7)
        Me.myGroupBox3.Controls.Add(Me.myButton8)
        Me.myGroupBox3.Controls.Add(Me.myButton12)
        Me.myGroupBox3.Controls.Add(Me.myButton13)
        Me.myGroupBox3.Controls.Add(Me.myButton15)

        Me.myTabPage1.Controls.Add(Me.myGroupBox1)
        Me.myTabPage1.Controls.Add(Me.myGroupBox2)
        Me.myTabPage1.Controls.Add(Me.myGroupBox3)

        Me.myTabPage2.Controls.Add(Me.myLabel2)
        Me.myTabPage2.Controls.Add(Me.myLabel3)
        Me.myTabPage2.Controls.Add(Me.myTextbox1)
        Me.myTabPage2.Controls.Add(Me.myButton10)

        ' Explicit TabIndex values 1 to 3 put OK, Cancel and Apply in that keyboard order.
        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2
        Me.myButton3.TabIndex = 3
        Me.Controls.Add(Me.myTabControl1)

        Me.Controls.Add(Me.myMenStrip)

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myButton3)

        Me.Controls.Add(Me.myButton16)

        'Ширина формы
        Me.Width = 695

        ' Layout is forced after the width has been set to 695, so the tab control and the
        ' left-right anchored boxes take their widened sizes.
        Me.PerformLayout()

    End Sub

#End Region


End Class
End Namespace

' Builds the layout for several variants of one dialog form, one Fill method per purpose: group
' membership editing, add-objects confirmation, printer path and command line editing, printer
' adding, delete, enable/disable and move confirmations, password reset, and remote computer or
' domain connection. Each method sets the client size and a localized title, places the shared
' control fields with their anchors and captions, assigns tab order, adds the controls to the form
' and ends with PerformLayout. Several methods read their context from AskingForm, InheritedItem,
' InheritedarrLitems and FormType. All methods work on the same control fields, so running two of
' them on one instance repositions and relabels the same controls rather than creating new ones.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

#Region " Declaration "

#End Region

    ''' <summary>
    ''' Chooses the title and group caption from four FormType checks. The AD and SAM variants share
    ''' the same strings, and the check order decides which wins if several flags are true. If none
    ''' match, both texts keep their previous values, and the group box caption passed to SetControl
    ''' below is whatever myGroupBox1.Text already held.
    ''' </summary>
    Public Sub FillMembership()

        If FormType.TypeIsMembershipADAndMember Then
            Me.Text = InterfaceStrings2.strFrInterfaceChangeMembers(AskingForm.InheritedItem.Text)
            myGroupBox1.Text = InterfaceStrings2.strFrInterfaceMembersDP
        ElseIf FormType.TypeIsMembershipADAndMemberOf Then
            Me.Text = InterfaceStrings2.strFrInterfaceChangeMemberOfof(AskingForm.InheritedItem.Text)
            myGroupBox1.Text = InterfaceStrings2.strFrInterfacememberofDP
        ElseIf FormType.TypeIsMembershipSamAndMembers Then
            Me.Text = InterfaceStrings2.strFrInterfaceChangeMembers(AskingForm.InheritedItem.Text)
            myGroupBox1.Text = InterfaceStrings2.strFrInterfaceMembersDP
        ElseIf FormType.TypeIsMembershipSamAndGroups Then
            Me.Text = InterfaceStrings2.strFrInterfaceChangeMemberOfof(AskingForm.InheritedItem.Text)
            myGroupBox1.Text = InterfaceStrings2.strFrInterfacememberofDP
        End If

        ' MinimumSize applies to the outer form size while ClientSize excludes borders and title
        ' bar, so the same numbers let the window shrink slightly below its starting client area.
        Me.ClientSize = New System.Drawing.Size(384, 474)
        Me.MinimumSize = New System.Drawing.Size(384, 474)

        ' The group box spans y 27 to 369. This leaves the band from 380 to 433 for the primary
        ' group label and the bottom buttons, all within the 474 client height.
        myGroupBox1.FScs.SetControl(New Point(2, 27), New Size(380, 342), AnchorLayouts.AnchorAllSides, myGroupBox1.Text, FontStyle.Bold)

        ' Add and Remove are added to the group box below, so their coordinates are relative to
        ' it. At y 304 plus 23 they end at 327, inside the box height of 342.
        myButton1.ControlBuilder.SetControl(New Point(10, 304), New Size(75, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceAdd)
        myButton2.ControlBuilder.SetControl(New Point(91, 304), New Size(75, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceRemove)
        myPanel1.FScs.SetControl(New Point(10, 20), New Size(360, 268), AnchorLayouts.AnchorAllSides)

        myLabel1.ControlBuilder.SetControl(New Point(10, 380), New Size(75, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfacePrimaryGroupDP)
        myLabel2.ControlBuilder.SetControl(New Point(85, 380), New Size(250, 23), AnchorLayouts.AnchorBottomLeft)

        myButton6.ControlBuilder.SetControl(New Point(11, 410), New Size(115, 23), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceSetasPrimaryGroup)

        ' OK, Cancel and Apply are bottom-right anchored and sit 4 px apart (142, 221, 300 with
        ' width 75). The primary-group button stays bottom-left.
        myButton3.ControlBuilder.SetControl(New Point(142, 410), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        myButton4.ControlBuilder.SetControl(New Point(221, 410), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myButton5.ControlBuilder.SetControl(New Point(300, 410), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceApply)

        ' The status label only appears once it is placed in the strip's item collection. The
        ' strip itself is added to the form further down.
        myStatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {myToolStripStatusLabel1})


        ' Nests the controls as form, then group box, then panel, then list view. The list view
        ' therefore moves with the panel, which is anchored on all sides inside the group box.
        myPanel1.Controls.Add(myListView1)
        myGroupBox1.Controls.Add(myPanel1)

        myGroupBox1.Controls.Add(myButton2)
        myGroupBox1.Controls.Add(myButton1)

        ' Tab order runs from the list view through Add, Remove, OK, Cancel and Apply. The
        ' set-as-primary button gets no index here.
        myListView1.TabIndex = 1

        myButton1.TabIndex = 2
        myButton2.TabIndex = 3
        myButton3.TabIndex = 4
        myButton4.TabIndex = 5
        myButton5.TabIndex = 6

        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myLabel2)
        Me.Controls.Add(myButton5)
        Me.Controls.Add(myButton4)
        Me.Controls.Add(myButton3)
        Me.Controls.Add(myButton6)
        Me.Controls.Add(myMenStrip)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the yes/no prompt shown before adding objects. The wording depends on the kind of
    ''' item being handled.
    ''' </summary>
    Public Sub FillAddObjects()

        Me.ClientSize = New System.Drawing.Size(285, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceAdd

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)
        myLabel1.AutoSize = False
        ' Users, computers, contacts, foreign security principals and dynamic distribution lists
        ' get the "make member of these objects" text. Any other item gets the "add members to"
        ' text. Or evaluates all five properties, unlike OrElse.
        If InheritedItem.IsUser Or _
        InheritedItem.IsComputer Or _
        InheritedItem.IsContact Or _
        InheritedItem.IsForeignSecurityPrincipal Or _
        InheritedItem.IsDynamicDistributionList Then
            myLabel1.Text = InterfaceStrings2.strFrInterfaceMakememberoftheseobjects(InheritedItem.Text)
        Else
            myLabel1.Text = InterfaceStrings2.strFrInterfaceAddmembersto(InheritedItem.Text)
        End If

        myButton1.ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        myButton2.ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNo)

        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        ' Disables the calling form while this prompt is built, so the user cannot interact with
        ' it. This method leaves it disabled when it returns.
        AskingForm.Enabled = False

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the printer UNC path editor with an optional connection check.
    ''' </summary>
    Public Sub FillChangeUnc()

        Me.ClientSize = New System.Drawing.Size(350, 150)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceChangeUNCpath

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceUNCpathprinterDP)
        myTextbox1.Builder.SetControl(New Point(16, 29), New Size(323, 20), AnchorLayouts.AnchorTopLeft)
        myCheckBox1.ControlBuilder.SetControl(New Point(16, 61), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacecheckconnection)

        myButton1.ControlBuilder.SetControl(New Point(179, 106), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceChange)
        myButton2.ControlBuilder.SetControl(New Point(264, 106), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        myTextbox1.TabIndex = 1
        myCheckBox1.TabIndex = 2
        myButton1.TabIndex = 3
        myButton2.TabIndex = 4

        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myTextbox1)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        ' Prefills the path from the asking form's second list view. A selected item with printer
        ' data must exist when this runs, or the property chain fails.
        myTextbox1.Text = AskingForm.myListView2.SelectedItem.PrinterData.PrinterPath

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the command line editor. The text box stretches horizontally and the buttons follow
    ''' the right edge.
    ''' </summary>
    Public Sub FillChangeCommandLine()

        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceChangeCommandLine

        myTextbox1.Builder.SetControl(New Point(16, 29), New Size(243, 20), AnchorLayouts.AnchorTopLeftRight)
        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCommandLineDP)
        myButton1.ControlBuilder.SetControl(New Point(104, 81), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceChange)
        myButton2.ControlBuilder.SetControl(New Point(184, 81), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCancel)

        myTextbox1.TabIndex = 1
        myButton1.TabIndex = 2
        myButton2.TabIndex = 3
        ' Hiding the control box removes the title bar buttons, so the dialog can only be closed
        ' through its own Change and Cancel buttons.
        Me.ControlBox = False
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myTextbox1)

        ' Starts from the command line currently stored on the asking form's item.
        myTextbox1.Text = AskingForm.InheritedItem.Data.CommandLine

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Uses the same layout as the command line editor, but every control is anchored top-left and
    ''' the title bar buttons stay visible. The confirm caption is Write.
    ''' </summary>
    Public Sub FillWriteProcessToReg()
        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceWriteCommandLinetoRegistry

        myTextbox1.Builder.SetControl(New Point(16, 29), New Size(243, 20), AnchorLayouts.AnchorTopLeft)
        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCommandLineDP)
        myButton1.ControlBuilder.SetControl(New Point(104, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceWrite)
        myButton2.ControlBuilder.SetControl(New Point(184, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        myTextbox1.TabIndex = 1
        myButton1.TabIndex = 2
        myButton2.TabIndex = 3

        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myTextbox1)

        myTextbox1.Text = AskingForm.InheritedItem.Data.CommandLine

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the network printer picker with Find, Add, Cancel and a connection check box.
    ''' </summary>
    Public Sub FillAddPrinter()
        Me.ClientSize = New System.Drawing.Size(275, 170)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceAddaNetworkPrintertothisuser

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceChooseaPrinterDP)
        myComboBox1.ControlBuilder.SetControl(New Point(16, 29), New Size(243, 21), AnchorLayouts.AnchorTopLeftRight)
        myCheckBox1.ControlBuilder.SetControl(New Point(16, 61), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacecheckconnection)
        myButton3.ControlBuilder.SetControl(New Point(16, 96), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFind)
        myButton1.ControlBuilder.SetControl(New Point(104, 96), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceAdd)
        myButton2.ControlBuilder.SetControl(New Point(184, 96), New Size(75, 23), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceCancel)

        ' DropDown style lets the user type a path that is not among the list entries. The open
        ' list is capped at 400 px tall.
        myComboBox1.DropDownStyle = ComboBoxStyle.DropDown
        myComboBox1.DropDownHeight = 400

        myComboBox1.TabIndex = 1
        myCheckBox1.TabIndex = 2
        myButton3.TabIndex = 3
        myButton1.TabIndex = 4
        myButton2.TabIndex = 5

        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myComboBox1)
        Me.Controls.Add(myCheckBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)
        ' Width is the outer width and is set after the controls are added. It overrides the
        ' client width of 275 chosen above while keeping the height, and the anchored combo box
        ' and right-anchored buttons are adjusted by that resize.
        Me.Width = 350

        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the delete confirmation with a progress bar. Button captions and the message depend
    ''' on the form type and on how many items are selected.
    ''' </summary>
    Public Sub FillDeleteObject()
        Dim no As String
        Dim yes As String
        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceDeleteObjects

        yes = InterfaceStrings2.strFrInterfaceYes
        no = InterfaceStrings2.strFrInterfaceNo

        ' The threaded delete-from-scan variant swaps Yes/No for OK/Cancel. Every other type keeps
        ' Yes/No.
        If FormType.TypeIsThreadedAndDeleteFromScan Then
            yes = InterfaceStrings2.strFrInterfaceOk
            no = InterfaceStrings2.strFrInterfaceCancel
        End If

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)
        myButton1.ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, yes)
        myButton2.ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, no)

        ' The bar runs from y 112 to 122, just inside the 125 px client height. Being bottom
        ' anchored, it stays on the bottom edge if the form grows.
        myProgressBar1.Builder.SetControl(New Point(3, 112), New Size(269, 10), AnchorLayouts.AnchorBottomLeft)

        ' Exactly one item gets a message naming it. Any other count, including zero, gets the
        ' plural text, yet the category test still reads InheritedItem.
        If InheritedarrLitems.Count = 1 Then
            ' Items whose category equals either of the two table values get the message without
            ' the Active Directory wording. Every other category mentions Active Directory.
            If InheritedItem.ObjCategory = StringTableTwo.Message63 Or InheritedItem.ObjCategory = StringTableTwo.Message64 Then
                myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttodeleteObject(InheritedItem.Text)
            Else
                myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttodeletefromyourActiveDirectory(InheritedItem.Text)
            End If
        Else
            If InheritedItem.ObjCategory = StringTableTwo.Message63 Or InheritedItem.ObjCategory = StringTableTwo.Message64 Then
                myLabel1.Text = InterfaceStrings2.strFrInterfacesureyouwanttodeletetheseobjects
            Else
                myLabel1.Text = InterfaceStrings2.strFrInterfacesureyouwanttodeletetheseobjectsfromyourActiveDirectory
            End If
        End If

        myLabel1.AutoSize = False
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myProgressBar1)
        Me.PerformLayout()
    End Sub

    ''' <summary>
    ''' Builds the enable/disable confirmation with the same geometry as the delete dialog. It names
    ''' the item when exactly one is selected and uses plural wording otherwise.
    ''' </summary>
    Public Sub FillEnableDisableObject()

        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceEnableDisableObject
        ' As in the membership form, this outer-size minimum is the same number as the client
        ' size, so it allows slightly less room than the starting layout.
        Me.MinimumSize = New System.Drawing.Size(275, 125)

        myButton1.ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceOk)
        myButton2.ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)
        If InheritedarrLitems.Count = 1 Then
            myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttoenabledisable(InheritedItem.Text)
        Else
            myLabel1.Text = InterfaceStrings2.strFrInterfacesureyouwanttoenabledisabletheseobjects
        End If

        myProgressBar1.Builder.SetControl(New Point(3, 112), New Size(269, 10), AnchorLayouts.AnchorBottomLeft)
        myLabel1.AutoSize = False
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myProgressBar1)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds the move confirmation layout. The label is sized here but given no text, so its
    ''' content must be set outside this method.
    ''' </summary>
    Public Sub FillMoveObject()

        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceMoveObject

        myButton1.ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceMove)
        myButton2.ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)

        myProgressBar1.Builder.SetControl(New Point(3, 112), New Size(269, 10), AnchorLayouts.AnchorBottomLeft)
        myLabel1.AutoSize = False
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2

        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myProgressBar1)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Sets the size and a title naming the item, then hands the control layout to LayoutControls
    ''' with the Reset caption and False.
    ''' </summary>
    Public Sub FillPassword()

        Me.ClientSize = New System.Drawing.Size(324, 156)
        Me.Text = InterfaceStrings2.strFrInterfaceResetPasswordof(InheritedItem.Text)

        LayoutControls(InterfaceStrings2.strFrInterfaceReset, False)

    End Sub

    ''' <summary>
    ''' Builds the scan variant: 12 px taller, a generic title without an item name, and
    ''' LayoutControls called with OK and True.
    ''' </summary>
    Public Sub FillPasswordFromScan()
        Me.ClientSize = New System.Drawing.Size(324, 168)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceResetPassword

        LayoutControls(InterfaceStrings2.strFrInterfaceOk, True)
    End Sub

    ''' <summary>
    ''' Builds the computer name prompt. The same layout serves two purposes: with the change-log
    ''' form type it is titled as an event log change, otherwise as a remote computer connection.
    ''' </summary>
    Public Sub FillConnect()

        Me.ClientSize = New System.Drawing.Size(275, 125)
        If FormType.TypeIsEnterAndChangeLog Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceChangeEventLog
        Else
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceConnecttoremoteComputer
        End If

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEnterCompNameDP)
        myTextbox1.Builder.SetControl(New Point(16, 29), New Size(243, 20), AnchorLayouts.AnchorTopLeft)
        myButton3.ControlBuilder.SetControl(New Point(21, 81), New Size(60, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFind)
        myButton1.ControlBuilder.SetControl(New Point(105, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceConnect)
        myButton2.ControlBuilder.SetControl(New Point(184, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        ' Find is placed leftmost but comes last in the tab order, after the text box, Connect and
        ' Cancel.
        myTextbox1.TabIndex = 1
        myButton1.TabIndex = 2
        myButton2.TabIndex = 3
        myButton3.TabIndex = 4

        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)
        Me.Controls.Add(myTextbox1)
        Me.Controls.Add(myLabel1)
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds the domain picker, filled from the application's domain list.
    ''' </summary>
    Public Sub FillConToDomain()

        Me.ClientSize = New System.Drawing.Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceConnecttoAnotherDomain

        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceChooseaDomainDP)
        myComboBox1.ControlBuilder.SetControl(New Point(16, 29), New Size(243, 21), AnchorLayouts.AnchorTopLeft)
        myButton1.ControlBuilder.SetControl(New Point(104, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceConnect)
        myButton2.ControlBuilder.SetControl(New Point(184, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

        ' Binds the combo box to the shared domain collection. The resource string names the
        ' property shown for each entry, so it must match a member of the list's items.
        myComboBox1.DataSource = Helpers.AppHelper.ArrDomains
        myComboBox1.DisplayMember = ResourceStrings.ResourceString09

        myComboBox1.TabIndex = 1
        myButton1.TabIndex = 2
        myButton2.TabIndex = 3

        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myComboBox1)

        Me.PerformLayout()
    End Sub

End Class
End Namespace

' Handles the confirm action of a FormSecond whose FormType selects one task. The tasks are
' opening an event log, starting or pushing a process, opening a follow-up form, setting a
' password, switching domain, editing a command line, writing registry values or deleting
' services. DoEnter first resolves the text box entry into selectedItem when the type needs one.
' It then calls every task method in a fixed order, and each method returns at once unless its own
' FormType flag is set. Localization.ListCaches.Cache3 carries items to the next form or to
' service deletion, and AskingForm and InheritedItem link the owner to the form that opened it.
Namespace AducPlus

    Public Class FormConnect

        Sub New(ByVal sForm As FormSecond)
            ownerForm = sForm
        End Sub

        Private ownerForm As FormSecond
        Private selectedItem As myListViewItem

#Region " Main Run "

        ''' <summary>
        ''' Calling every step costs little because only the step whose flag is set does work. A
        ''' selection failure stops the whole chain before any step runs.
        ''' </summary>
        Public Sub DoEnter()
            If HasInvalidSelection() Then
                Exit Sub
            End If
            ChangeEventLog()
            StartProcess()
            PushProcess()
            OpenNextForm()
            ChangePassword()
            ConnectToDomain()
            ChangeCommandLine()
            WriteProcessToRegistry()
            DeleteServices()
        End Sub

        Private Sub ChangeEventLog()
            Try
                If Not ownerForm.FormType.TypeIsEnterAndChangeLog Then
                    Exit Sub
                End If
                Dim oForm As FormSecond = ownerForm.AskingForm
                Dim oListView As myListView = oForm.myListView1
                ' Nothing happens unless WMI to the selected computer is connected and its event
                ' log exists. In those cases the owner stays open.
                If Not selectedItem.Checker.IsWmiConnected Then
                    Exit Sub
                End If
                If Not EventViewer.CheckLogExists(selectedItem.Text, True) Then
                    Exit Sub
                End If
                ' The asking form receives the event entries and a heading naming the upper-cased
                ' computer, and only then is the owner closed.
                oForm.ArrEvents = EventViewer.AddItemsToArray(selectedItem.Text)
                CType(oForm.myLabel2, Control).Text = Localization.InterfaceStrings2.strFrInterfaceSearchinEventLogof(selectedItem.Text.ToUpper(Globalization.CultureInfo.CurrentCulture))
                ownerForm.Close()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub OpenNextForm()
            Try
                ' Select Case False with a single Case enters that Case when the combined Or is
                ' False, meaning none of the eight flags is set, and then exits. Or evaluates
                ' every operand.
                Select Case False
                    Case ownerForm.FormType.TypeIsToolGetAcls Or ownerForm.FormType.TypeIsEnterAndConnectToRemoteFileSystem Or ownerForm.FormType.TypeIsEnterAndusersandgroups Or ownerForm.FormType.TypeIsEnterAndPrinters Or ownerForm.FormType.TypeIsEnterAndPrintersAddOnly Or ownerForm.FormType.TypeIsEnterAndWin32_Process Or ownerForm.FormType.TypeIsEnterAndWin32_Service Or ownerForm.FormType.TypeIsEnterAndWin32_BaseService
                        Exit Sub
                End Select
                ' Cache3 is reset to hold only the selected item before the next form is built.
                ' The owner form is not closed here.
                Localization.ListCaches.Cache3.Clear()
                Localization.ListCaches.Cache3.Add(selectedItem)
                ' The first matching flag wins. The GetAcls and remote file system types both
                ' build the form with Text095.
                If ownerForm.FormType.TypeIsToolGetAcls Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text095)
                    Exit Sub
                End If
                If ownerForm.FormType.TypeIsEnterAndConnectToRemoteFileSystem Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text095)
                    Exit Sub
                End If
                If ownerForm.FormType.TypeIsEnterAndusersandgroups Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text193)
                    Exit Sub
                End If
                If ownerForm.FormType.TypeIsEnterAndPrinters Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text142)
                    Exit Sub
                End If
                If ownerForm.FormType.TypeIsEnterAndPrintersAddOnly Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text138)
                    Exit Sub
                End If
                If ownerForm.FormType.TypeIsEnterAndWin32_Service Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text191)
                    Exit Sub
                End If
                If ownerForm.FormType.TypeIsEnterAndWin32_BaseService Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text192)
                    Exit Sub
                End If
                If ownerForm.FormType.TypeIsEnterAndWin32_Process Then
                    Dim oForm As New FormSecond(ownerForm)
                    oForm.BuildForm(Localization.PrimaryStrings.Text194)
                    Exit Sub
                End If
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub ChangePassword()
            Try
                If Not ownerForm.FormType.TypeIsEnterAndPassword Then
                    Exit Sub
                End If
                Dim sMyList As myListViewItem
                Dim bFlag As Boolean = False
                ' Both boxes empty is a no-op that leaves the form open, yet the Finally below
                ' still calls DoFinish.
                If ownerForm.myTextbox1.Text = String.Empty AndAlso ownerForm.myTextbox2.Text = String.Empty Then
                    Exit Sub
                End If
                If ownerForm.myTextbox1.Text <> ownerForm.myTextbox2.Text Then
                    Dim qMsg As New MessageAsker(ownerForm)
                    qMsg.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceThepasswordsarenotthesame, Localization.InterfaceStrings2.strFrInterfaceInformation)
                    Exit Sub
                End If
                sMyList = ownerForm.InheritedItem
                ' Items whose ObjCategory equals Message63 go through FormRemoteSam with both text
                ' box values. All other items get ADChange.SetPassword with the second box, which
                ' at this point equals the first.
                If sMyList.ObjCategory = Localization.StringTableTwo.Message63 Then
                    bFlag = ownerForm.FormRemoteSam.ChangePassword(sMyList, ownerForm.myTextbox1.Text, ownerForm.myTextbox2.Text)
                    If bFlag AndAlso ownerForm.myCheckBox1.Checked Then
                        ' The next-logon change runs only after the password is set, so when the
                        ' box is checked the form closes only if both changes succeed.
                        bFlag = ownerForm.FormRemoteSam.ChangePasswordOnNextLogon(sMyList, Localization.ConfigTexts.ConfigTextSix)
                    End If
                Else
                    Dim qAdChange As New ADChange(sMyList, True, False)
                    bFlag = qAdChange.SetPassword(ownerForm.myTextbox2.Text)
                    If bFlag AndAlso ownerForm.myCheckBox1.Checked Then
                        ' A fresh ADChange, built with a different constructor, performs the
                        ' follow-up property change with ConfigTextSix.
                        qAdChange = New ADChange(sMyList, True)
                        bFlag = qAdChange.Change(New AddProp(Localization.LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon), Localization.ConfigTexts.ConfigTextSix)
                    End If
                End If
                ' Any failed step keeps the form open so the user can try again.
                If Not bFlag Then
                    Exit Sub
                End If
                ownerForm.Close()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            Finally
                ' Finally runs even after the Exit Sub paths above and after a caught exception,
                ' so DoFinish follows every password attempt of this form type.
                If ownerForm.FormType.TypeIsEnterAndPassword Then
                    Dim qFinish As New Finish
                    qFinish.DoFinish()
                End If
            End Try
        End Sub

        Private Sub ConnectToDomain()
            Try
                If Not ownerForm.FormType.TypeIsEnterAndConToDomain Then
                    Exit Sub
                End If
                ' SelectedItem is converted to AddDomain. An entry with an empty DnsDomain shows a
                ' message instead of loading.
                Dim sDomain As AddDomain = ownerForm.myComboBox1.SelectedItem
                If sDomain.DnsDomain = String.Empty Then
                    Dim qMsg As New MessageAsker(ownerForm)
                    qMsg.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYouhavenotselectedaDomain, Localization.InterfaceStrings2.strFrInterfaceInformation)
                    Exit Sub
                End If
                ' The form closes only when LoadOtherDomain reports success.
                If ownerForm.FormRoot.LoadOtherDomain(sDomain, sDomain.LdapDom) Then
                    ownerForm.Close()
                End If
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub StartProcess()
            Try
                If Not ownerForm.FormType.TypeIsEnterAndAddProcess Then
                    Exit Sub
                End If
                If Not ownerForm.InheritedItem.Checker.IsWmiConnected Then
                    Exit Sub
                End If
                Dim qWMICreate As New WMIcreate(ownerForm.InheritedItem.Checker)
                ' Starts the inherited executable with its command line and the window style
                ' chosen in the checked list box. DoFinish in Finally runs whether or not WMI was
                ' connected.
                qWMICreate.WmiCreateProcess(ownerForm.InheritedItem.Data.PathToExe, ownerForm.InheritedItem.Data.CommandLine, ownerForm.myCheckedListBox1.IntShowWindow)
                ownerForm.Close()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            Finally
                If ownerForm.FormType.TypeIsEnterAndAddProcess Then
                    Dim qFinish As New Finish
                    qFinish.DoFinish()
                End If
            End Try
        End Sub

        Private Sub PushProcess()
            Try
                If Not ownerForm.FormType.TypeIsEnterAndPushProcess Then
                    Exit Sub
                End If
                ' Resolves the target computer from the text box. An unknown name or a computer
                ' without WMI leaves the form open with no message.
                Dim qMyList As myListViewItem = New Naming(CType(ownerForm.myTextbox1, Control).Text).ReturnItem
                If qMyList Is Nothing Then
                    Exit Sub
                End If
                If Not qMyList.Checker.IsWmiConnected Then
                    Exit Sub
                End If
                ' The target item receives new data built from the inherited item's attributes,
                ' computer and executable path, plus the inherited Computer value. The next form
                ' therefore works with the source settings on the new target.
                qMyList.Data = New AddData(ownerForm.InheritedItem.Data.arrAddPropAttrs, ownerForm.InheritedItem.Data.Computer, ownerForm.InheritedItem.Data.PathToExe)
                qMyList.Computer = ownerForm.InheritedItem.Computer
                Localization.ListCaches.Cache3.Clear()
                Localization.ListCaches.Cache3.Add(qMyList)
                ' The follow-up form is built before the owner closes.
                Dim oForm As New FormSecond(ownerForm)
                oForm.BuildForm(Localization.PrimaryStrings.Text251)
                ownerForm.Close()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub ChangeCommandLine()
            If Not ownerForm.FormType.TypeIsEnterAndChangeCommandLine Then
                Exit Sub
            End If
            ' Writes straight into the item of the form that opened this one, so the edit is
            ' visible there after closing. There is no Try here, so errors reach the caller of
            ' DoEnter.
            ownerForm.AskingForm.InheritedItem.Data.CommandLine = ownerForm.myTextbox1.Text
            ownerForm.Close()
        End Sub

        Private Sub WriteProcessToRegistry()
            Try
                If Not ownerForm.FormType.TypeIsWriteProcessToReg Then
                    Exit Sub
                End If
                ' Three subkeys are created in turn and then the value is written. The first False
                ' stops the chain and keeps the form open.
                If Not Reg.CreateSubkey(Localization.Helpers.AppHelper.AppComputer.Computer, Microsoft.Win32.RegistryHive.LocalMachine, Localization.ObjectStateFlags.hgn, Localization.Helpers.AppHelper.Root.DnsDomain) Then
                    Exit Sub
                End If
                If Not Reg.CreateSubkey(Localization.Helpers.AppHelper.AppComputer.Computer, Microsoft.Win32.RegistryHive.LocalMachine, Localization.ObjectStateFlags.hgo, Localization.Helpers.AppHelper.Root.DnsDomain) Then
                    Exit Sub
                End If
                If Not Reg.CreateSubkey(Localization.Helpers.AppHelper.AppComputer.Computer, Microsoft.Win32.RegistryHive.LocalMachine, Localization.ControlNames.ibp, Localization.Helpers.AppHelper.Root.DnsDomain) Then
                    Exit Sub
                End If
                ' The value written under ibp uses the first text box and the computer of the
                ' asking form's inherited item.
                If Not Reg.SetSubkeyValue(Localization.Helpers.AppHelper.AppComputer.Computer, Microsoft.Win32.RegistryHive.LocalMachine, Localization.ControlNames.ibp, ownerForm.myTextbox1.Text, String.Empty, ownerForm.AskingForm.InheritedItem.Computer, Localization.Helpers.AppHelper.Root.DnsDomain) Then
                    Exit Sub
                End If
                ownerForm.Close()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub DeleteServices()
            If Not ownerForm.FormType.TypeIsEnterAndDeleteService Then
                Exit Sub
            End If
            ' Deletes the services of every item now in Cache3, then closes without checking the
            ' outcome.
            WMIservice.WmiMultiple(Localization.ListCaches.Cache3, Localization.MenuStrings.strFrMenuDeleteService)
            ownerForm.Close()
        End Sub

#End Region '(Fertig)

#Region " Helper "

        Private Function HasInvalidSelection() As Boolean
            ' Only these form types need a resolved item. For all other types the function ends
            ' with the Boolean default, False, and selectedItem stays Nothing.
            If Not (ownerForm.FormType.TypeIsToolGetAcls Or _
                ownerForm.FormType.TypeIsEnterAndConnectToRemoteFileSystem Or _
            ownerForm.FormType.TypeIsEnterAndChangeLog Or _
            ownerForm.FormType.TypeIsEnterAndusersandgroups Or _
            ownerForm.FormType.IsPrinters Or _
            ownerForm.FormType.TypeIsEnterAndWin32_Service Or _
            ownerForm.FormType.TypeIsEnterAndWin32_BaseService Or _
            ownerForm.FormType.TypeIsEnterAndWin32_Process) Then
                Exit Function
            End If
            ' An empty box fails only when it is visible. A hidden empty box falls through to
            ' Naming with an empty string.
            If ownerForm.myTextbox1.Text = String.Empty Then
                If ownerForm.myTextbox1.Visible Then
                    Return True
                End If
            End If
            ' Message04 is passed to Naming along with the text. A Nothing result fails the
            ' selection.
            Dim qNamingItem As New Naming(ownerForm.myTextbox1.Text, True, False, Localization.StringTableTwo.Message04)
            selectedItem = qNamingItem.ReturnItem()
            If selectedItem Is Nothing Then
                Return True
            End If
            ' On success the box is rewritten with the name returned by
            ' ReturnDomainNamePlusSamAccountName for the resolved item.
            ownerForm.myTextbox1.Text = qNamingItem.ReturnDomainNamePlusSamAccountName()
        End Function

#End Region 'Fertig

    End Class

End Namespace

' Moves application settings between a list of AddProfileProp records and the controls of a
' FormSecond dialog, keeping each record's committed Value apart from its pending NewValue.
' LoadToForm copies Value into NewValue and shows NewValue in the matching control, and
' LoadDefaults overwrites chosen NewValues with ControlNames constants and redraws their controls.
' OkRoot and ApplyRoot first run the ValidateForms checks, then SaveSettings reads every control
' back into NewValue, optionally removes or writes the registry copy, and DoSaveAndRefresh commits
' NewValue to Value and reloads the dialog. The domainChanged and languageChanged fields are set
' while controls are read and decide, after the commit, whether the domain is reloaded or the
' language reset.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports Localization

Namespace AducPlus

    Public Class FormSettings
        '*** Classfield
        Private settingsForm As FormSecond
        '*** Classfield
        Private settingsProps As ArrayList
        '*** Classfield
        Private domainChanged As Boolean
        '*** Classfield
        Private languageChanged As Boolean
        '*** Classfield
        Private logSizeText As String
        '*** Classfield
        Private insertText As String
        '*** MM
        Public Sub New(ByVal sForm As FormSecond)
            ' The dialog passed here is the only one every later method reads and writes. The
            ' record list, the two change flags, the cached log size text and the insert text all
            ' start empty, so LoadToForm must run before any method that walks settingsProps; on a
            ' null list the For Each loops throw.
            settingsForm = sForm
        End Sub
        '*** MM
        Public Sub LoadToForm(ByVal sArrSettingsProps As ArrayList)
            ' The list is kept by reference, so later NewValue and Value assignments change the
            ' caller's records directly.
            settingsProps = sArrSettingsProps
            ' Runs on every load, including the reload after a save, so myButton7 always follows
            ' the current restriction settings.
            SetTestButtonState()
            ' Each load starts with NewValue equal to Value. The Show methods display NewValue, so
            ' without this step the controls would show what an earlier unsaved edit or
            ' LoadDefaults left behind.
            CopyValuesToNewValues()
            ' Tab removal comes before the controls are filled, so the fill order does not depend
            ' on which pages are present.
            RemoveLanguageTab()
            SetTabPages()
            ' On the reload after a save this also refreshes myLabel7 with the committed entry
            ' point, which ExitOnEntryPointConnect uses as its baseline.
            LoadPropsToControls()
            ' Must follow LoadPropsToControls, because it reads the myCombobox5 selection that
            ' ShowLanguage has just set.
            DisableLanguageGroupIfDefault()
            ' Runs last, so the remove option reflects the registry as it is after any removal or
            ' write in the save just done.
            DisableRegistryRemoveIfMissing()
        End Sub
        '*** MM
        Private Sub SetTestButtonState()
            ' The non-short-circuit Or reads both settings; myButton7 is disabled if either
            ' restriction is on and enabled again on a later load when both are off.
            If Helpers.AppHelper.SettingRestrictToLdapPath Or Helpers.AppHelper.SettingRestrictToDomain Then
                settingsForm.myButton7.Enabled = False
            Else
                settingsForm.myButton7.Enabled = True
            End If
        End Sub
        '*** MM
        Private Sub CopyValuesToNewValues()
            ' Runs before any Show method; with an empty list this and every later per-record step
            ' does nothing.
            For Each Item_AddProfileProp As AddProfileProp In settingsProps
                Item_AddProfileProp.NewValue = Item_AddProfileProp.Value
            Next
        End Sub
        '*** MM
        Private Sub RemoveLanguageTab()
            ' myTabPage8 stays only while qu.icm or qu.icp is True. Otherwise it is taken out of
            ' myTabControl1, and nothing in this class adds it back, so later loads leave it out.
            If qu.icm Or qu.icp Then
                ' do nothing
            Else
                settingsForm.myTabControl1.Controls.Remove(settingsForm.myTabPage8)
            End If
        End Sub
        '*** MM
        Private Sub SetTabPages()
            ' When the dialog carries a FormProfile the tab set is left exactly as it is; only the
            ' plain settings dialog adjusts myTabPage1 and myTabPage3.
            If settingsForm.FormProfile Is Nothing Then
                ' do nothing
            Else
                Exit Sub
            End If
            ' myTabPage1 is removed while SettingChangeEventViewer is on and added back when it is
            ' off. The Contains checks make each branch safe to repeat on every load, and a page
            ' added back is appended after the tabs already present.
            If Helpers.AppHelper.SettingChangeEventViewer Then
                If settingsForm.myTabControl1.Controls.Contains(settingsForm.myTabPage1) Then
                    settingsForm.myTabControl1.Controls.Remove(settingsForm.myTabPage1)
                End If
            Else
                If settingsForm.myTabControl1.Controls.Contains(settingsForm.myTabPage1) Then
                    ' continue
                Else
                    settingsForm.myTabControl1.Controls.Add(settingsForm.myTabPage1)
                End If
            End If
            ' Same pattern for myTabPage3, driven by SettingRestrictToLdapPath.
            If Helpers.AppHelper.SettingRestrictToLdapPath Then
                If settingsForm.myTabControl1.Controls.Contains(settingsForm.myTabPage3) Then
                    settingsForm.myTabControl1.Controls.Remove(settingsForm.myTabPage3)
                End If
            Else
                If settingsForm.myTabControl1.Controls.Contains(settingsForm.myTabPage3) Then
                    ' continue
                Else
                    settingsForm.myTabControl1.Controls.Add(settingsForm.myTabPage3)
                End If
            End If
        End Sub
        '*** Separate
        Private Sub LoadPropsToControls()
            ' Each record is offered to every Show method, and each method ignores records whose
            ' PropName is not its own key, so the order of records in the list does not decide
            ' which control gets which value.
            For Each Item_AddProfileProp As AddProfileProp In settingsProps
                LoadPropToControls(Item_AddProfileProp)
            Next
        End Sub
        '*** Separate
        Private Sub DisableLanguageGroupIfDefault()
            ' Disables myGroupBox32 when the selected AddLanguage's Language equals
            ' TertiaryStrings.Text001; on any other language the group keeps the enabled state it
            ' had. The cast expects myCombobox5 to have a selection.
            If DirectCast(settingsForm.myCombobox5.SelectedItem, AddLanguage).Language = TertiaryStrings.Text001 Then
                ' continue
            Else
                Exit Sub
            End If
            SetLanguageGroupEnabled(False)
        End Sub
        '*** MM
        Private Sub DisableRegistryRemoveIfMissing()
            ' Looks for subkey ObjectStateFlags.hgn under UiControls.RegistryRoot on the
            ' application computer. When it is absent myCheckBox26 is disabled, and only
            ' EnableRegistryRemove turns it on again after a registry write.
            If Reg.SubkeyExists(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, ObjectStateFlags.hgn) Then
                ' do nothing
            Else
                settingsForm.myCheckBox26.Enabled = False
            End If
        End Sub
        '*** M
        Public Sub OkRoot()
            ' A failing check leaves the dialog open with nothing read or saved; each check shows
            ' its own message or, for the log checks, relies on EventViewer.
            Try
                If Not ValidateForms() Then
                    Exit Sub
                Else
                    ' do nothing
                End If
                ' Flags are cleared before SaveSettings, so domainChanged and languageChanged
                ' reflect only values read in this save.
                ResetChangeFlags()
                SaveSettings()
                ' Reached whether or not the save steps succeeded, because SaveSettings handles
                ' and reports its own exceptions.
                settingsForm.Close()
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Public Sub ApplyRoot()
            ' Same sequence as OkRoot without closing; the dialog stays open and, when something
            ' changed, DoSaveAndRefresh reloads it with the committed values.
            Try
                If Not ValidateForms() Then
                    Exit Sub
                Else
                    ' do nothing
                End If
                ResetChangeFlags()
                SaveSettings()
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** MMM
        Private Sub SaveSettings()
            Try
                ' Controls are read into NewValue first, so the registry write and the commit both
                ' use what the user entered. The subkey removal comes before the write, so with
                ' both myCheckBox26 and myCheckBox1 checked the tree is removed and then written
                ' again from NewValue.
                CatchFromTabControl()
                ' On success this clears myCheckBox26, which DoSaveAndRefresh later reads through
                ' NothingChanged.
                RemoveRegistryIfChecked()
                SaveToRegistryIfChecked()
                DoSaveAndRefresh()
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            Finally
                ' Finish.DoFinish runs after every save attempt, whether the steps completed or
                ' one raised an exception.
                Dim sFinish As New Finish : sFinish.DoFinish()
            End Try
        End Sub
        '*** MM
        Private Sub ResetChangeFlags()
            ' Only the Catch methods set these flags to True, so without this reset a change from
            ' an earlier Apply would trigger another domain reload or language reset.
            domainChanged = False
            languageChanged = False
        End Sub
        '*** M
        Public Sub DoSaveAndRefresh()
            Try
                ' NothingChanged returns False when myCheckBox26 is still checked or any record's
                ' Value differs from its NewValue; with no difference the commit, reloads and form
                ' refresh are all skipped.
                If NothingChanged() Then
                    Exit Sub
                Else
                    ' Value is overwritten before the domain reload and language reset; LoadToForm
                    ' then copies Value back into NewValue, so afterwards both fields match and
                    ' NothingChanged returns True until the next edit.
                    CommitNewValues()
                    ReloadDomainIfChanged()
                    ResetLanguageIfChanged()
                    LoadToForm(settingsProps)
                End If
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** Main
        Public Sub CatchFromTabControl()
            ' Reads the whole dialog into NewValue. It is also the only step that sets
            ' domainChanged and languageChanged, so DoSaveAndRefresh depends on it having run
            ' first.
            For Each Item_AddProfileProp As AddProfileProp In settingsProps
                CatchProp(Item_AddProfileProp)
            Next
        End Sub
        '*** Separate
        Private Sub CatchProp(ByVal sAddProfileProp As AddProfileProp)
            Try
                ' Each record passes through all 26 Catch methods and only the one whose
                ' ControlNames key equals PropName acts. Every Catch method has its own Try, so a
                ' failure reading one control is reported and the rest still run; this outer
                ' handler only sees errors raised outside them.
                CatchEntryPoint(sAddProfileProp)
                CatchEventViewerComputer(sAddProfileProp)
                CatchSaveDelimiter(sAddProfileProp)
                CatchSearchDelimiter(sAddProfileProp)
                CatchInstringDelimiter(sAddProfileProp)
                CatchNetBiosName(sAddProfileProp)
                CatchIpAddress(sAddProfileProp)
                CatchMemberAppearance(sAddProfileProp)
                CatchNetBiosFirst(sAddProfileProp)
                CatchObjectListLimit(sAddProfileProp)
                CatchPingTimeout(sAddProfileProp)
                CatchPingRetries(sAddProfileProp)
                CatchGroupRepresentation(sAddProfileProp)
                CatchRefreshRate(sAddProfileProp)
                CatchLanguage(sAddProfileProp)
                CatchInterfaceLanguage(sAddProfileProp)
                CatchMenusLanguage(sAddProfileProp)
                CatchWmiLanguage(sAddProfileProp)
                CatchAdLanguage(sAddProfileProp)
                CatchThreadMax(sAddProfileProp)
                CatchFireTime(sAddProfileProp)
                CatchDefaultPort1(sAddProfileProp)
                CatchDefaultPort2(sAddProfileProp)
                CatchDefaultPort3(sAddProfileProp)
                CatchMailServer(sAddProfileProp)
                CatchUncFolder(sAddProfileProp)
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** Separate
        Private Sub CommitNewValues()
            ' After this loop Value and NewValue are equal for every record.
            For Each Item_AddProfileProp As AddProfileProp In settingsProps
                Item_AddProfileProp.Value = Item_AddProfileProp.NewValue
            Next
        End Sub
        '*** MM
        Private Sub ReloadDomainIfChanged()
            ' Runs only when CatchEntryPoint saw a new entry point in the plain settings dialog.
            If domainChanged Then
                ' continue
            Else
                Exit Sub
            End If
            ' The domain is derived from Helpers.AppHelper.SettingEntryPoint rather than from the
            ' record, so it uses whatever that setting holds at this point in the save.
            UiControls.SecondForm.FormRoot.LoadOtherDomain(New ADDomain().GetDomainFromPath(Helpers.AppHelper.SettingEntryPoint), Helpers.AppHelper.SettingEntryPoint)
        End Sub
        '*** MM
        Private Sub ResetLanguageIfChanged()
            ' Runs once per save even when several language records changed, since they all set
            ' the same flag.
            If languageChanged Then
                ' continue
            Else
                Exit Sub
            End If
            Helpers.AppHelper.ResetLanguage()
        End Sub
        '*** M
        Public Sub LoadDefaults(ByVal strButtonName As String)
            Try
                ' strButtonName picks one group of settings by matching a LabelStrings label.
                ' Inside the loop each record is tested against that group's ControlNames keys; a
                ' match gets its default NewValue and its control redrawn. Value is untouched, so
                ' defaults only take effect when OK or Apply reads the controls back. A name
                ' matching no label changes nothing.
                For Each Item_AddProfileProp As AddProfileProp In settingsProps
                    If strButtonName = LabelStrings.LabelText071 Then
                        If Item_AddProfileProp.PropName = ControlNames.hzl Then
                            ' The entry point default comes from Helpers.AppHelper.Root.LdapDom.
                            ' Passing False keeps myLabel7 on the loaded entry point, so if the
                            ' two differ, ExitOnEntryPointConnect tests a connection on save.
                            Item_AddProfileProp.NewValue = Helpers.AppHelper.Root.LdapDom
                            ShowEntryPoint(Item_AddProfileProp, False)
                        End If
                    ElseIf strButtonName = LabelStrings.LabelText072 Then
                        ' LabelText072 resets the three delimiter records hzo, hzn and hzp to hwg,
                        ' hwf and hwh, assigned without conversion; the Show methods then pick the
                        ' AddDelimiters item with that PropName.
                        If Item_AddProfileProp.PropName = ControlNames.hzo Then
                            Item_AddProfileProp.NewValue = ControlNames.hwg
                            ShowSaveDelimiter(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzn Then
                            Item_AddProfileProp.NewValue = ControlNames.hwf
                            ShowSearchDelimiter(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzp Then
                            Item_AddProfileProp.NewValue = ControlNames.hwh
                            ShowInstringDelimiter(Item_AddProfileProp)
                        End If
                    ElseIf strButtonName = LabelStrings.LabelText074 Then
                        ' LabelText074 covers six records, hzq to hzv, across check boxes, radio
                        ' buttons and list boxes.
                        If Item_AddProfileProp.PropName = ControlNames.hzq Then
                            ' Defaults are turned into text because NewValue is later compared as
                            ' text with list item text and with Checked.ToString() results;
                            ' ShowNetBiosName converts this text back with CBool.
                            Item_AddProfileProp.NewValue = ControlNames.hwm.ToString()
                            ShowNetBiosName(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzr Then
                            Item_AddProfileProp.NewValue = ControlNames.hwn.ToString()
                            ShowIpAddress(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzs Then
                            Item_AddProfileProp.NewValue = ControlNames.hwo.ToString()
                            ShowNetBiosFirst(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzt Then
                            Item_AddProfileProp.NewValue = ControlNames.hwp.ToString()
                            ShowPingTimeout(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzu Then
                            Item_AddProfileProp.NewValue = ControlNames.hwq.ToString()
                            ShowPingRetries(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzv Then
                            Item_AddProfileProp.NewValue = ControlNames.hwk.ToString()
                            ShowRefreshRate(Item_AddProfileProp)
                        End If
                    ElseIf strButtonName = LabelStrings.LabelText073 Then
                        ' LabelText073 covers hzw, hzx and hzy: the member check box and two list
                        ' boxes.
                        If Item_AddProfileProp.PropName = ControlNames.hzw Then
                            Item_AddProfileProp.NewValue = ControlNames.hwu.ToString()
                            ShowMemberAppearance(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzx Then
                            Item_AddProfileProp.NewValue = ControlNames.hwj.ToString()
                            ShowObjectListLimit(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzy Then
                            Item_AddProfileProp.NewValue = ControlNames.hwl.ToString()
                            ShowGroupRepresentation(Item_AddProfileProp)
                        End If
                    ElseIf strButtonName = LabelStrings.LabelText075 Then
                        ' LabelText075 resets the language record hzg to hwt and the four language
                        ' flags hzh to hzk.
                        If Item_AddProfileProp.PropName = ControlNames.hzg Then
                            Item_AddProfileProp.NewValue = ControlNames.hwt
                            ShowLanguage(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzh Then
                            Item_AddProfileProp.NewValue = ControlNames.hwv.ToString()
                            ShowInterfaceLanguage(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzi Then
                            Item_AddProfileProp.NewValue = ControlNames.hww.ToString()
                            ShowMenusLanguage(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzj Then
                            Item_AddProfileProp.NewValue = ControlNames.hwx.ToString()
                            ShowWmiLanguage(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.hzk Then
                            Item_AddProfileProp.NewValue = ControlNames.hwy.ToString()
                            ShowAdLanguage(Item_AddProfileProp)
                        End If
                    ElseIf strButtonName = LabelStrings.LabelText080 Then
                        ' LabelText080 covers iaa and iab, shown in myListBox7 and myListBox8.
                        If Item_AddProfileProp.PropName = ControlNames.iaa Then
                            Item_AddProfileProp.NewValue = ControlNames.hwr.ToString()
                            ShowThreadMax(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.iab Then
                            Item_AddProfileProp.NewValue = ControlNames.hws.ToString()
                            ShowFireTime(Item_AddProfileProp)
                        End If
                    ElseIf strButtonName = LabelStrings.LabelText081 Then
                        ' LabelText081 resets the three port records; iaf, iag and hzm have no
                        ' defaults in this method.
                        If Item_AddProfileProp.PropName = ControlNames.iac Then
                            Item_AddProfileProp.NewValue = ControlNames.hwz.ToString()
                            ShowDefaultPort1(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.iad Then
                            Item_AddProfileProp.NewValue = ControlNames.hxa.ToString()
                            ShowDefaultPort2(Item_AddProfileProp)
                        ElseIf Item_AddProfileProp.PropName = ControlNames.iae Then
                            Item_AddProfileProp.NewValue = ControlNames.hxb.ToString()
                            ShowDefaultPort3(Item_AddProfileProp)
                        End If
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Public Sub LoadTryLdap(ByVal sForm As FormSecond)
            ' Only reports whether the current myTextbox2 text connects through MustHaveTestLdap.
            ' No setting is read or changed, and the message box is owned by sForm rather than
            ' settingsForm.
            Dim ldapTest As New MustHaveTestLdap(DirectCast(settingsForm.myTextbox2, System.Windows.Forms.TextBox).Text)
            If ldapTest.IsConnected Then
                Dim sAsk As New MessageAsker(sForm) : sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceisavalidLDAPPath(DirectCast(settingsForm.myTextbox2, System.Windows.Forms.TextBox).Text), InterfaceStrings2.strFrInterfaceInformation)
            Else
                Dim sAsk As New MessageAsker(sForm) : sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceisNOTavalidLDAPPath(DirectCast(settingsForm.myTextbox2, System.Windows.Forms.TextBox).Text), InterfaceStrings2.strFrInterfaceInformation)
            End If
        End Sub
        '*** Main
        Public Sub ComboBox(ByVal sComboBox As myComboBox)
            ' Only the language combo box is handled; calls for any other combo box return without
            ' effect.
            HandleLanguageComboBox(sComboBox)
        End Sub
        '*** Separate
        Private Sub HandleLanguageComboBox(ByVal sComboBox As myComboBox)
            ' Identity comparison through CObj and Is, so only the myCombobox5 instance itself
            ' qualifies, not an equal-looking control.
            If CObj(sComboBox) Is settingsForm.myCombobox5 Then
                ' continue
            Else
                Exit Sub
            End If
            ' Both calls test the same condition with opposite outcomes, so exactly one acts.
            ' Either way all four language check boxes end up checked; the default language
            ' disables myGroupBox32 and any other enables it.
            ApplyDefaultLanguage()
            ApplyOtherLanguage()
        End Sub
        '*** MM
        Private Sub ApplyDefaultLanguage()
            ' Default language: check all four boxes, then lock the group so they stay as set.
            If DirectCast(settingsForm.myCombobox5.SelectedItem, AddLanguage).Language = TertiaryStrings.Text001 Then
                ' continue
            Else
                Exit Sub
            End If
            SetLanguageCheckBoxes(True)
            SetLanguageGroupEnabled(False)
        End Sub
        '*** MM
        Private Sub ApplyOtherLanguage()
            ' Any non-default language: check all four boxes and unlock the group so they can be
            ' changed.
            If DirectCast(settingsForm.myCombobox5.SelectedItem, AddLanguage).Language = TertiaryStrings.Text001 Then
                Exit Sub
            Else
                ' continue
            End If
            SetLanguageCheckBoxes(True)
            SetLanguageGroupEnabled(True)
        End Sub
        '*** MM
        Private Sub SetLanguageCheckBoxes(ByVal isChecked As Boolean)
            ' The four boxes correspond to the hzh, hzi, hzj and hzk records read by the Catch
            ' language methods.
            settingsForm.myCheckBox22.Checked = isChecked
            settingsForm.myCheckBox23.Checked = isChecked
            settingsForm.myCheckBox24.Checked = isChecked
            settingsForm.myCheckBox25.Checked = isChecked
        End Sub
        '*** MM
        Private Sub SetLanguageGroupEnabled(ByVal isEnabled As Boolean)
            settingsForm.myGroupBox32.Enabled = isEnabled
        End Sub
        '*** Separate
        Public Sub RegistryCheckBoxes(ByVal sCheckBox As myCheckBox)
            ' The sender is matched by Name against LabelStrings.LabelText011 and LabelText026.
            ' Checking the first clears myCheckBox26 and checking the second clears myCheckBox1;
            ' unchecking either leaves the other alone, and other names are ignored.
            If sCheckBox.Name = LabelStrings.LabelText011 Then
                If sCheckBox.Checked Then
                    settingsForm.myCheckBox26.Checked = False
                End If
            ElseIf sCheckBox.Name = LabelStrings.LabelText026 Then
                If sCheckBox.Checked Then
                    settingsForm.myCheckBox1.Checked = False
                End If
            End If
        End Sub
        '*** Separate
        Public Sub LanguageCheckboxes()
            ' When none of myCheckBox22 to myCheckBox25 is checked, myCombobox5 is switched to the
            ' default language item.
            If NoLanguageCheckBoxChecked() Then
                ' continue
            Else
                Exit Sub
            End If
            ' Stops at the first item whose Language equals TertiaryStrings.Text001; if no item
            ' matches, the selection stays as it was.
            For Each Item_myItem As AddLanguage In settingsForm.myCombobox5.Items
                If Item_myItem.Language = TertiaryStrings.Text001 Then
                    settingsForm.myCombobox5.SelectedItem = Item_myItem
                    Exit For
                End If
            Next
        End Sub
        '*** MM
        Private Function NoLanguageCheckBoxChecked() As Boolean
            ' Exit Function returns the Boolean default False, so any checked box gives False and
            ' only four unchecked boxes reach Return True.
            If settingsForm.myCheckBox22.Checked Then
                Exit Function
            ElseIf settingsForm.myCheckBox23.Checked Then
                Exit Function
            ElseIf settingsForm.myCheckBox24.Checked Then
                Exit Function
            ElseIf settingsForm.myCheckBox25.Checked Then
                Exit Function
            End If
            Return True
        End Function
        '*** MM
        Private Sub SaveToRegistryIfChecked()
            ' Registry writing is opt-in per save through myCheckBox1; unchecked, only the
            ' in-memory values are committed.
            If settingsForm.myCheckBox1.Checked Then
                ' continue
            Else
                Exit Sub
            End If
            ' After writing, myCheckBox26 is enabled again, undoing the disabling by
            ' DisableRegistryRemoveIfMissing or RemoveRegistryIfChecked.
            SavePropsToRegistry()
            EnableRegistryRemove()
        End Sub
        '*** MM
        Private Sub SavePropsToRegistry()
            For Each Item_AddProfileProp As AddProfileProp In settingsProps
                SavePropToRegistry(Item_AddProfileProp)
            Next
        End Sub
        '*** MM
        Private Sub SavePropToRegistry(ByVal sAddProfileProp As AddProfileProp)
            ' The ControlNames.hzm record is skipped while SettingChangeAppSettings is on.
            If IsLockedEventComputer(sAddProfileProp) Then
                Exit Sub
            End If
            ' A PropName without Separators.iyw is skipped, because the two helpers below need at
            ' least two parts.
            If HasNoBackslash(sAddProfileProp) Then
                Exit Sub
            Else
                ' continue
            End If
            ' Writes NewValue, not Value, since this runs before DoSaveAndRefresh commits; both
            ' the value name and the key path are taken from PropName.
            Reg.SetRegistry(GetRegistryValueName(sAddProfileProp), GetRegistryKeyPath(sAddProfileProp), sAddProfileProp.NewValue)
        End Sub
        '*** SM
        Private Function GetRegistryValueName(ByVal sAddProfileProp As AddProfileProp) As String
            ' Returns the last Separators.iyw-separated part of PropName. For "A", separator, "B",
            ' separator, "C", Split yields three parts and the value name is "C".
            Dim strArr() As String = Split(sAddProfileProp.PropName, Separators.iyw)
            Return strArr(strArr.Length - 1)
        End Function
        '*** SM
        Private Function GetRegistryKeyPath(ByVal sAddProfileProp As AddProfileProp) As String
            ' The second-to-last part becomes the key name behind ObjectStateFlags.hgo and the
            ' separator; for the same example the path is ObjectStateFlags.hgo, separator, "B".
            ' With one part, index Length - 2 is -1, which is why HasNoBackslash filters first.
            Dim strArr() As String = Split(sAddProfileProp.PropName, Separators.iyw)
            Dim keyName As String = strArr(strArr.Length - 2)
            Return ObjectStateFlags.hgo & Separators.iyw & keyName
        End Function
        '*** MM
        Private Sub EnableRegistryRemove()
            ' Called only after a registry write.
            settingsForm.myCheckBox26.Enabled = True
        End Sub
        '*** Main
        Private Sub RemoveRegistryIfChecked()
            ' Acts only while myCheckBox26 is checked.
            If settingsForm.myCheckBox26.Checked Then
                ' continue
            Else
                Exit Sub
            End If
            ' Removes the ObjectStateFlags.hgn subkey tree on the application computer, passing
            ' the current DNS domain; a False result leaves the check box checked and enabled.
            If Reg.RemoveSubkeyTreeAction(Helpers.AppHelper.AppComputer.Computer, UiControls.RegistryRoot, ObjectStateFlags.hgn, Helpers.AppHelper.AppComputer.Litem.AddDomain.DnsDomain) Then
                ' continue
            Else
                Exit Sub
            End If
            ' On success the box is cleared and disabled, matching what
            ' DisableRegistryRemoveIfMissing shows once the subkey is gone. Clearing it also stops
            ' NothingChanged, which runs next, from counting it as a change.
            settingsForm.myCheckBox26.Checked = False
            settingsForm.myCheckBox26.Enabled = False
        End Sub
        '*** Separate
        Private Sub LoadPropToControls(ByVal sAddProfileProp As AddProfileProp)
            ' Mirror of CatchProp: every Show method receives the record and only the owner of its
            ' PropName acts. ShowEventLogName and ShowEventLogSize both act on ControlNames.hzm,
            ' so that one record fills myLabel1 and myListBox1.
            Try
                ShowEntryPoint(sAddProfileProp, True)
                ShowEventLogName(sAddProfileProp)
                ShowEventLogSize(sAddProfileProp)
                ShowObjectListLimit(sAddProfileProp)
                ShowSaveDelimiter(sAddProfileProp)
                ShowSearchDelimiter(sAddProfileProp)
                ShowInstringDelimiter(sAddProfileProp)
                ShowPingTimeout(sAddProfileProp)
                ShowPingRetries(sAddProfileProp)
                ShowRefreshRate(sAddProfileProp)
                ShowNetBiosName(sAddProfileProp)
                ShowIpAddress(sAddProfileProp)
                ShowNetBiosFirst(sAddProfileProp)
                ShowGroupRepresentation(sAddProfileProp)
                ShowMemberAppearance(sAddProfileProp)
                ShowLanguage(sAddProfileProp)
                ShowInterfaceLanguage(sAddProfileProp)
                ShowMenusLanguage(sAddProfileProp)
                ShowWmiLanguage(sAddProfileProp)
                ShowAdLanguage(sAddProfileProp)
                ShowThreadMax(sAddProfileProp)
                ShowFireTime(sAddProfileProp)
                ShowDefaultPort1(sAddProfileProp)
                ShowDefaultPort2(sAddProfileProp)
                ShowDefaultPort3(sAddProfileProp)
                ShowMailServer(sAddProfileProp)
                ShowUncFolder(sAddProfileProp)
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowEntryPoint(ByVal sAddProfileProp As AddProfileProp, ByVal sBoolean As Boolean)
            Try
                ' Only the ControlNames.hzl record is shown here.
                If sAddProfileProp.PropName = ControlNames.hzl Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' sBoolean is True only from LoadPropToControls; LoadDefaults passes False so
                ' myLabel7 keeps the loaded entry point.
                If sBoolean Then
                    settingsForm.myLabel7.Text = sAddProfileProp.NewValue
                End If
                settingsForm.myTextbox2.Text = sAddProfileProp.NewValue
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowDefaultPort1(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iac Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' The three port records are shown as raw text; ExitOnPorts and
                ' ExitOnPortsIsNotInteger judge them only on OK or Apply.
                settingsForm.myTextbox3.Text = sAddProfileProp.NewValue
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowDefaultPort2(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iad Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Second port box, iad.
                settingsForm.myTextbox4.Text = sAddProfileProp.NewValue
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowDefaultPort3(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iae Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Third port box, iae.
                settingsForm.myTextbox6.Text = sAddProfileProp.NewValue
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowMailServer(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iaf Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' The mail server text is checked on save only by ExitOnNoSmtpHost.
                settingsForm.myTextBox7.Text = sAddProfileProp.NewValue
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowUncFolder(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iag Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' The folder text is checked on save by ExitOnUncPath.
                settingsForm.myTextBox8.Text = sAddProfileProp.NewValue
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowEventLogName(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzm Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' The label first shows NewValue as it is; when EventViewer.CheckLogExists reports
                ' no such log, the text is replaced by strFrInterfaceNoneNoExistNoCreate built
                ' from that name. ExitOnLogFileSetSize later reads this label text.
                DirectCast(settingsForm.myLabel1, System.Windows.Forms.Label).Text = sAddProfileProp.NewValue
                If EventViewer.CheckLogExists(sAddProfileProp.NewValue, False) Then
                    ' continue
                Else
                    DirectCast(settingsForm.myLabel1, System.Windows.Forms.Label).Text = InterfaceStrings2.strFrInterfaceNoneNoExistNoCreate(sAddProfileProp.NewValue)
                End If
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowEventLogSize(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzm Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Item 0 is selected first, so when the log does not exist or its size matches no
                ' list item, the first entry stays selected.
                settingsForm.myListBox1.SetSelected(0, True)
                If EventViewer.CheckLogExists(sAddProfileProp.NewValue, False) Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' logSizeText keeps the loaded size as text for ExitOnLogFileSetSize, which skips
                ' the resize while the selection still matches it. It is only updated when the log
                ' exists; otherwise it keeps what an earlier load stored.
                Me.logSizeText = EventViewer.GetSize(sAddProfileProp.NewValue).ToString()
                Dim hits As Integer : hits = 0
                ' hits counts items passed, so at a match it equals the index: for items 512, 1024
                ' and 2048 and a size of 1024 the loop stops with hits 1 and selects index 1.
                For Each Item_object In settingsForm.myListBox1.Items
                    If settingsForm.myListBox1.GetItemText(Item_object) = logSizeText Then
                        settingsForm.myListBox1.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowObjectListLimit(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzx Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' The loop casts each item to Integer, so myListBox2 must hold integers; the match
                ' is on item text. NewValue "500" with items 100, 500 and 1000 selects index 1.
                ' With no match the earlier selection stays.
                Dim hits As Integer : hits = 0
                For Each Item_Integer As Integer In settingsForm.myListBox2.Items
                    If settingsForm.myListBox2.GetItemText(Item_Integer) = sAddProfileProp.NewValue Then
                        settingsForm.myListBox2.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowSaveDelimiter(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzo Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Matched on AddDelimiters.PropName, the same field CatchSaveDelimiter stores, so
                ' a value read from the dialog and shown again selects the same item; with no
                ' match the selection is unchanged.
                For Each Item_AddDelimiters As AddDelimiters In settingsForm.myComboBox1.Items
                    If Item_AddDelimiters.PropName = sAddProfileProp.NewValue Then
                        settingsForm.myComboBox1.SelectedItem = Item_AddDelimiters
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowSearchDelimiter(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzn Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same matching as ShowSaveDelimiter, on myComboBox2.
                For Each Item_AddDelimiters As AddDelimiters In settingsForm.myComboBox2.Items
                    If Item_AddDelimiters.PropName = sAddProfileProp.NewValue Then
                        settingsForm.myComboBox2.SelectedItem = Item_AddDelimiters
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowInstringDelimiter(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzp Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same matching again, on myComboBox4.
                For Each Item_AddDelimiters As AddDelimiters In settingsForm.myComboBox4.Items
                    If Item_AddDelimiters.PropName = sAddProfileProp.NewValue Then
                        settingsForm.myComboBox4.SelectedItem = Item_AddDelimiters
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowPingTimeout(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzt Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same text-based index search as ShowObjectListLimit, on myListBox3.
                Dim hits As Integer : hits = 0
                For Each Item_Integer As Integer In settingsForm.myListBox3.Items
                    If settingsForm.myListBox3.GetItemText(Item_Integer) = sAddProfileProp.NewValue Then
                        settingsForm.myListBox3.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowPingRetries(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzu Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same index search, on myListBox6.
                Dim hits As Integer : hits = 0
                For Each Item_Integer As Integer In settingsForm.myListBox6.Items
                    If settingsForm.myListBox6.GetItemText(Item_Integer) = sAddProfileProp.NewValue Then
                        settingsForm.myListBox6.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowRefreshRate(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzv Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same index search, on myListBox4.
                Dim hits As Integer : hits = 0
                For Each Item_Integer As Integer In settingsForm.myListBox4.Items
                    If settingsForm.myListBox4.GetItemText(Item_Integer) = sAddProfileProp.NewValue Then
                        settingsForm.myListBox4.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowNetBiosName(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzq Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' NewValue holds text such as "True" or "False", as written by CatchNetBiosName
                ' through Checked.ToString(), and CBool turns it back. Text that is not a Boolean
                ' raises an error that the local handler reports, leaving the box unchanged.
                settingsForm.myCheckBox2.Checked = CBool(CType(sAddProfileProp.NewValue, Object))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowIpAddress(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzr Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same conversion as ShowNetBiosName, for myCheckBox3.
                settingsForm.myCheckBox3.Checked = CBool(CType(sAddProfileProp.NewValue, Object))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowNetBiosFirst(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzs Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' One Boolean drives two radio buttons: True checks myRadioButton1 and False
                ' checks myRadioButton2. CatchNetBiosFirst stores only myRadioButton1's state.
                If CBool(CType(sAddProfileProp.NewValue, Object)) Then
                    settingsForm.myRadioButton1.Checked = True
                Else
                    settingsForm.myRadioButton2.Checked = True
                End If
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowGroupRepresentation(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzy Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same index search, on myListBox5.
                Dim hits As Integer : hits = 0
                For Each Item_Integer As Integer In settingsForm.myListBox5.Items
                    If settingsForm.myListBox5.GetItemText(Item_Integer) = sAddProfileProp.NewValue Then
                        settingsForm.myListBox5.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowMemberAppearance(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzw Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same Boolean text conversion, for myCheckBox4.
                settingsForm.myCheckBox4.Checked = CBool(CType(sAddProfileProp.NewValue, Object))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzg Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Selects the AddLanguage whose Language equals NewValue;
                ' DisableLanguageGroupIfDefault reads this selection after all Show calls.
                For Each Item_AddLanguage As AddLanguage In settingsForm.myCombobox5.Items
                    If Item_AddLanguage.Language = sAddProfileProp.NewValue Then
                        settingsForm.myCombobox5.SelectedItem = Item_AddLanguage
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowInterfaceLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzh Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' hzh maps to myCheckBox22, matching CatchInterfaceLanguage.
                settingsForm.myCheckBox22.Checked = CBool(CType(sAddProfileProp.NewValue, Object))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowMenusLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzi Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' hzi maps to myCheckBox23.
                settingsForm.myCheckBox23.Checked = CBool(CType(sAddProfileProp.NewValue, Object))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowWmiLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzj Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' hzj maps to myCheckBox24.
                settingsForm.myCheckBox24.Checked = CBool(CType(sAddProfileProp.NewValue, Object))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowAdLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzk Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' hzk maps to myCheckBox25.
                settingsForm.myCheckBox25.Checked = CBool(CType(sAddProfileProp.NewValue, Object))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowThreadMax(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iaa Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same index search, on myListBox7.
                Dim hits As Integer : hits = 0
                For Each Item_Integer As Integer In settingsForm.myListBox7.Items
                    If settingsForm.myListBox7.GetItemText(Item_Integer) = sAddProfileProp.NewValue Then
                        settingsForm.myListBox7.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub ShowFireTime(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iab Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same index search, on myListBox8.
                Dim hits As Integer : hits = 0
                For Each Item_Integer As Integer In settingsForm.myListBox8.Items
                    If settingsForm.myListBox8.GetItemText(Item_Integer) = sAddProfileProp.NewValue Then
                        settingsForm.myListBox8.SetSelected(hits, True)
                        Exit For
                    Else
                        hits += 1
                    End If
                Next
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchEntryPoint(ByVal sAddProfileProp As AddProfileProp)
            Try
                ' Only the ControlNames.hzl record is read here, from myTextbox2.
                If sAddProfileProp.PropName = ControlNames.hzl Then
                    ' continue
                Else
                    Exit Sub
                End If
                sAddProfileProp.NewValue = DirectCast(settingsForm.myTextbox2, System.Windows.Forms.TextBox).Text
                ' Unchanged text ends the method with no output and no flag.
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                ' In a dialog opened with a FormProfile, a changed value is kept in NewValue but
                ' not announced, and domainChanged stays False.
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' The output line names the DNS domain that ADDomain derives from the new path,
                ' and the path itself. If deriving the domain throws, the handler reports it and
                ' domainChanged stays False, while NewValue already holds the new text.
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomainissetto(InsertString, New ADDomain().GetDomainFromPath(sAddProfileProp.NewValue).DnsDomain, sAddProfileProp.NewValue))
                domainChanged = True
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchEventViewerComputer(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzm Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' An empty myTextbox1 leaves NewValue as it was, so clearing the box does not
                ' change the stored value; any other text replaces it.
                If DirectCast(settingsForm.myTextbox1, System.Windows.Forms.TextBox).Text = String.Empty Then
                    Exit Sub
                Else
                    sAddProfileProp.NewValue = DirectCast(settingsForm.myTextbox1, System.Windows.Forms.TextBox).Text
                End If
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceEventViewerissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchObjectListLimit(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzx Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Takes the selected item's text. With no selection SelectedItem is Nothing,
                ' ToString throws, the local handler reports it and NewValue keeps its earlier
                ' value.
                sAddProfileProp.NewValue = settingsForm.myListBox2.SelectedItem.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceObjectListLimitissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchSearchDelimiter(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzn Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Stores the selection's AddDelimiters.PropName, the key ShowSearchDelimiter
                ' matches on.
                sAddProfileProp.NewValue = DirectCast(settingsForm.myComboBox2.SelectedItem, AddDelimiters).PropName
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceSearchDelimiterissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchSaveDelimiter(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzo Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same as CatchSearchDelimiter, for myComboBox1.
                sAddProfileProp.NewValue = DirectCast(settingsForm.myComboBox1.SelectedItem, AddDelimiters).PropName
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceSaveDelimiterissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchInstringDelimiter(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzp Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same again, for myComboBox4.
                sAddProfileProp.NewValue = DirectCast(settingsForm.myComboBox4.SelectedItem, AddDelimiters).PropName
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceInstringDelimiterissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchPingTimeout(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzt Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Stored as item text, the form ShowPingTimeout compares against.
                sAddProfileProp.NewValue = settingsForm.myListBox3.SelectedItem.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacePingTimeoutTimeissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchPingRetries(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzu Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same pattern, from myListBox6.
                sAddProfileProp.NewValue = settingsForm.myListBox6.SelectedItem.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacePingretriesissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchRefreshRate(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzv Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same pattern, from myListBox4.
                sAddProfileProp.NewValue = settingsForm.myListBox4.SelectedItem.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceProcessesRefreshRateissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchNetBiosName(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzq Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Checked.ToString() gives "True" or "False", compared with Value as text; a
                ' stored value spelled another way, such as "true", counts as a change.
                sAddProfileProp.NewValue = settingsForm.myCheckBox2.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceConnectonNetBiosNameissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchIpAddress(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzr Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same Boolean text pattern, from myCheckBox3.
                sAddProfileProp.NewValue = settingsForm.myCheckBox3.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceConnectonIPAddressissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchNetBiosFirst(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzs Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Only myRadioButton1 is read; False here means myRadioButton2 was chosen.
                sAddProfileProp.NewValue = settingsForm.myRadioButton1.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceConnectonNetBiosNamefirstissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchGroupRepresentation(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzy Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same list pattern, from myListBox5.
                sAddProfileProp.NewValue = settingsForm.myListBox5.SelectedItem.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceGroupRepresentationissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchMemberAppearance(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzw Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same Boolean text pattern, from myCheckBox4.
                sAddProfileProp.NewValue = settingsForm.myCheckBox4.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceMemberAppearanceissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzg Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Stores the selected AddLanguage's Language. Like the four language flags after
                ' it, this sets languageChanged only when the value differs and no FormProfile is
                ' open.
                sAddProfileProp.NewValue = DirectCast(settingsForm.myCombobox5.SelectedItem, AddLanguage).Language
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceLanguageissetto(InsertString, sAddProfileProp.NewValue))
                languageChanged = True
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchInterfaceLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzh Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Each language flag record reads its own box, myCheckBox22 to myCheckBox25, in
                ' the same order as the Show methods.
                sAddProfileProp.NewValue = settingsForm.myCheckBox22.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceInterfaceLanguageissetto(InsertString, sAddProfileProp.NewValue))
                languageChanged = True
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchMenusLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzi Then
                    ' continue
                Else
                    Exit Sub
                End If
                sAddProfileProp.NewValue = settingsForm.myCheckBox23.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceMenusLanguageissetto(InsertString, sAddProfileProp.NewValue))
                languageChanged = True
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchWmiLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzj Then
                    ' continue
                Else
                    Exit Sub
                End If
                sAddProfileProp.NewValue = settingsForm.myCheckBox24.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceWMILanguageissetto(InsertString, sAddProfileProp.NewValue))
                languageChanged = True
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchAdLanguage(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.hzk Then
                    ' continue
                Else
                    Exit Sub
                End If
                sAddProfileProp.NewValue = settingsForm.myCheckBox25.Checked.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceADLanguageissetto(InsertString, sAddProfileProp.NewValue))
                languageChanged = True
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchThreadMax(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iaa Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same list pattern, from myListBox7.
                sAddProfileProp.NewValue = settingsForm.myListBox7.SelectedItem.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceThreadMaxissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchFireTime(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iab Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same list pattern, from myListBox8.
                sAddProfileProp.NewValue = settingsForm.myListBox8.SelectedItem.ToString()
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceFireTimeissetto(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchDefaultPort1(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iac Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Stored as raw text; when reached through OkRoot or ApplyRoot, ValidateForms has
                ' already required three distinct whole numbers from 1 to 65535, or all three
                ' boxes empty.
                sAddProfileProp.NewValue = settingsForm.myTextbox3.Text
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDefaultPortOne(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchDefaultPort2(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iad Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same as CatchDefaultPort1, from myTextbox4.
                sAddProfileProp.NewValue = settingsForm.myTextbox4.Text
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDefaultPortTwo(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchDefaultPort3(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iae Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Same as CatchDefaultPort1, from myTextbox6.
                sAddProfileProp.NewValue = settingsForm.myTextbox6.Text
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDefaultPortThree(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchMailServer(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iaf Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Stored as typed; ExitOnNoSmtpHost is the only check made on it.
                sAddProfileProp.NewValue = settingsForm.myTextBox7.Text
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceRDPmailserver(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** M
        Private Sub CatchUncFolder(ByVal sAddProfileProp As AddProfileProp)
            Try
                If sAddProfileProp.PropName = ControlNames.iag Then
                    ' continue
                Else
                    Exit Sub
                End If
                ' Stored as typed; ExitOnUncPath is the only check made on it.
                sAddProfileProp.NewValue = settingsForm.myTextBox8.Text
                If sAddProfileProp.Value = sAddProfileProp.NewValue Then
                    Exit Sub
                End If
                If settingsForm.FormProfile Is Nothing Then
                    ' continue
                Else
                    Exit Sub
                End If
                Dim sWriteOutput As New WriteOutput : sWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceRDPUNCfolder(InsertString, sAddProfileProp.NewValue))
            Catch ex As Exception
                Dim sErControl As New ErrControl(ex) : sErControl.FormErCon()
            End Try
        End Sub
        '*** P
        Public Property InsertString() As String
            Get
                ' Rebuilt on every read from myCheckBox1: the strFrInterfaceforthissession text
                ' normally, an empty string when the box is checked. Each output line therefore
                ' reflects the box's state at the moment the message is written.
                insertText = InterfaceStrings.strFrInterfaceforthissession
                If settingsForm.myCheckBox1.Checked Then
                    insertText = String.Empty
                End If
                Return insertText
            End Get
            Set(value As String)
                insertText = value
            End Set
        End Property
        '*** M
        Private Function ValidateForms() As Boolean
            ' Checks run in this order and stop at the first that returns True, in which case Exit
            ' Function returns False. The last checks have side effects: ExitOnEventComputer may
            ' rewrite myTextbox1, and the log checks may create or resize a log, so they only run
            ' after every input check before them passed.
            If IsOkButtonDisabled() Then
                Exit Function
            ElseIf ExitOnPorts() Then
                Exit Function
            ElseIf ExitOnPortsIsNotInteger() Then
                Exit Function
            ElseIf ExitOnNoSmtpHost() Then
                Exit Function
            ElseIf ExitOnUncPath() Then
                Exit Function
            ElseIf ExitOnDelimiters() Then
                Exit Function
            ElseIf ExitOnEntryPointConnect() Then
                Exit Function
            ElseIf ExitOnEventComputer() Then
                Exit Function
            ElseIf ExitOnLogFileCreate() Then
                Exit Function
            ElseIf ExitOnLogFileSetSize() Then
                Exit Function
            End If
            Return True
        End Function
        '*** M
        Private Function IsOkButtonDisabled() As Boolean
            ' True when myButton5 is disabled; when it is enabled the function ends and returns
            ' the default False.
            If settingsForm.myButton5.Enabled = True Then
                ' continue
            Else
                Return True
            End If
        End Function
        '*** M
        Public Function ExitOnPorts() As Boolean
            ' All three boxes empty passes at once.
            If settingsForm.myTextbox3.Text = String.Empty Then
                If settingsForm.myTextbox4.Text = String.Empty Then
                    If settingsForm.myTextbox6.Text = String.Empty Then
                        Exit Function
                    End If
                End If
            End If
            ' Any two equal texts fail, which also catches partly filled input: with only
            ' myTextbox3 filled, myTextbox4 and myTextbox6 are both empty and equal, so the
            ' message asks for three different ports.
            If settingsForm.myTextbox3.Text = settingsForm.myTextbox4.Text Then
                GoTo skip
            ElseIf settingsForm.myTextbox4.Text = settingsForm.myTextbox6.Text Then
                GoTo skip
            ElseIf settingsForm.myTextbox3.Text = settingsForm.myTextbox6.Text Then
                ' continue
            Else
                Exit Function
            End If
skip:
            Dim sAsk As New MessageAsker(settingsForm)
            sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceYoumustenterthreedifferentports, StringResources.LocalizedText01)
            Return True
        End Function
        '*** M
        Public Function ExitOnPortsIsNotInteger() As Boolean
            If settingsForm.myTextbox3.Text = String.Empty Then
                If settingsForm.myTextbox4.Text = String.Empty Then
                    If settingsForm.myTextbox6.Text = String.Empty Then
                        Exit Function
                    End If
                End If
            End If
            ' This runs after ExitOnPorts, so the three texts already differ. Once any box is
            ' filled, all three must be filled and be whole port numbers.
            If settingsForm.myTextbox3.Text = String.Empty Then
                GoTo skip
            ElseIf settingsForm.myTextbox4.Text = String.Empty Then
                GoTo skip
            ElseIf settingsForm.myTextbox6.Text = String.Empty Then
                GoTo skip
            ElseIf IsNotNumeric(settingsForm.myTextbox3.Text) Then
                GoTo skip
            ElseIf IsNotNumeric(settingsForm.myTextbox4.Text) Then
                GoTo skip
            ElseIf IsNotNumeric(settingsForm.myTextbox6.Text) Then
                GoTo skip
            Else
                Exit Function
            End If
skip:
            ' One message covers both a missing box and a number outside the port range.
            Dim sAsk As New MessageAsker(settingsForm)
            sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceYouhaveenteredinvalidport, StringResources.LocalizedText01)
            Return True
        End Function
        '*** SM
        Private Function IsNotNumeric(ByVal sString As String) As Boolean
            ' Each port text must be a whole number from 1 to 65535.
            Dim port As Integer
            ' NumberStyles.None rejects signs, spaces, group separators and decimal points, so
            ' "+80", " 80" and "8,080" all fail, while leading zeros such as "0443" parse as 443.
            If Integer.TryParse(sString, NumberStyles.None, CultureInfo.InvariantCulture, port) AndAlso port >= 1 AndAlso port <= 65535 Then
                Exit Function
            End If
            Return True
        End Function
        '*** M
        Public Function ExitOnNoSmtpHost() As Boolean
            ' An empty host passes, as does any text containing Separators.iyu; anything else is
            ' refused with the strFrInterfaceNoSmtpHostDot message.
            If settingsForm.myTextBox7.Text = String.Empty Then
                Exit Function
            ElseIf settingsForm.myTextBox7.Text.Contains(Separators.iyu) Then
                Exit Function
            End If
            Dim sAsk As New MessageAsker(settingsForm)
            sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceNoSmtpHostDot, StringResources.LocalizedText01)
            Return True
        End Function
        '*** M
        Public Function ExitOnUncPath() As Boolean
            ' An empty folder is allowed. Otherwise the text must start with
            ' StringResources2.UncPrefix.
            If settingsForm.myTextBox8.Text = String.Empty Then
                ' String.StartsWith with one argument compares case-sensitively under the current
                ' culture.
                Exit Function
            ElseIf settingsForm.myTextBox8.Text.StartsWith(StringResources2.UncPrefix) Then
                Exit Function
            End If
            Dim sAsk As New MessageAsker(settingsForm)
            sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceUncSyntax, StringResources.LocalizedText01)
            Return True
        End Function
        Private Function NothingChanged() As Boolean
            ' A checked myCheckBox26 counts as a change even if every value is equal, since the
            ' early exit returns the default False.
            If settingsForm.myCheckBox26.Checked Then
                Exit Function
            End If
            For Each Item_AddProfileProp As AddProfileProp In settingsProps
                ' Values are compared as text, and the first differing record returns False; an
                ' empty list reaches Return True.
                If Item_AddProfileProp.Value.ToString() = Item_AddProfileProp.NewValue.ToString() Then
                    ' continue
                Else
                    Return False
                End If
            Next
            Return True
        End Function
        '*** M
        Public Function ExitOnDelimiters() As Boolean
            ' Only myComboBox4 and myComboBox1 are compared, by AddDelimiters.PropName;
            ' myComboBox2 may share a value with either. Both combo boxes need a selection for the
            ' casts to succeed.
            If DirectCast(settingsForm.myComboBox4.SelectedItem, AddDelimiters).PropName = DirectCast(settingsForm.myComboBox1.SelectedItem, AddDelimiters).PropName Then
                Dim sAsk As New MessageAsker(settingsForm)
                sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceTheSavePropertyInstringDelimiterandSaveDelimitercannothavethesamevalue, InterfaceStrings2.strFrInterfaceInformation)
                Return True
            End If
        End Function
        '*** M
        Public Function ExitOnEntryPointConnect() As Boolean
            ' myLabel7 holds the entry point from the last LoadToForm, so a path equal to it,
            ' ignoring case under the current culture, skips the connection test.
            If DirectCast(settingsForm.myTextbox2, System.Windows.Forms.TextBox).Text.ToLower(CultureInfo.CurrentCulture) = DirectCast(settingsForm.myLabel7, System.Windows.Forms.Label).Text.ToLower(CultureInfo.CurrentCulture) Then
                ' continue
            Else
                ' A changed path must connect through MustHaveTestLdap, or the save is refused
                ' with a message naming the path.
                Dim ldapTest As New MustHaveTestLdap(DirectCast(settingsForm.myTextbox2, System.Windows.Forms.TextBox).Text)
                If ldapTest.IsConnected Then
                    Exit Function
                Else
                    Dim sAsk As New MessageAsker(settingsForm) : sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceUnabletoconnectto(DirectCast(settingsForm.myTextbox2, System.Windows.Forms.TextBox).Text), InterfaceStrings2.strFrInterfaceInformation)
                    Return True
                End If
            End If
        End Function
        '*** M
        Public Function ExitOnEventComputer() As Boolean
            ' An empty box passes. Otherwise Naming resolves the text, and a resolved item passes
            ' as well.
            If settingsForm.myTextbox1.Text = String.Empty Then
                Exit Function
            Else
                Dim sNaming As New Naming(settingsForm.myTextbox1.Text, True, False)
                If sNaming.ReturnItem() Is Nothing Then
                    ' When nothing resolves, the box is rewritten and the save refused without a
                    ' message. The whole text is uppercased and the uppercased Root.DomainName
                    ' plus Separators.iyw removed: with DomainName "corp", "corp" followed by the
                    ' separator and "pc1" becomes "PC1".
                    settingsForm.myTextbox1.Text = settingsForm.myTextbox1.Text.ToUpper(CultureInfo.CurrentCulture).Replace(Helpers.AppHelper.Root.DomainName.ToUpper(CultureInfo.CurrentCulture) & Separators.iyw, String.Empty)
                    Return True
                Else
                    Exit Function
                End If
            End If
        End Function
        '*** M
        Public Function ExitOnLogFileCreate() As Boolean
            ' Only a non-empty myTextbox1, already accepted by ExitOnEventComputer, is passed to
            ' EventViewer.CreateLog; a False result refuses the save, with no message shown here.
            If settingsForm.myTextbox1.Text = String.Empty Then
                Exit Function
            End If
            If EventViewer.CreateLog(settingsForm.myTextbox1.Text, True) Then
                Exit Function
            Else
                Return True
            End If
        End Function
        '*** M
        Public Function ExitOnLogFileSetSize() As Boolean
            ' With myTextbox1 filled, that log gets the selected size.
            Dim strString As String = settingsForm.myTextbox1.Text
            If strString = String.Empty Then
                ' With the box empty, the label's log is used instead, but only when the selection
                ' differs from logSizeText and the label text has no Separators.c; either of those
                ' cases passes without resizing.
                If settingsForm.myListBox1.SelectedItem.ToString() = logSizeText Then
                    Exit Function
                ElseIf settingsForm.myLabel1.Text.Contains(Separators.c) Then
                    Exit Function
                Else
                    strString = settingsForm.myLabel1.Text
                End If
            End If
            ' The selected item goes through CLng, so the list items must be numeric; a False
            ' result from EventViewer.SetSize refuses the save.
            If EventViewer.SetSize(strString, CLng(settingsForm.myListBox1.SelectedItem), True) Then
                Exit Function
            Else
                Return True
            End If
        End Function
        '*** Main
        Private Function IsRestrictedEntryPoint(ByVal sAddProfileProp As AddProfileProp) As Boolean
            If sAddProfileProp.PropName = ControlNames.hzl Then
                ' continue
            Else
                Exit Function
            End If
            If Helpers.AppHelper.SettingChangeAppSettings Then
                Return True
            End If
            If Helpers.AppHelper.SettingRestrictToDomain Or Helpers.AppHelper.SettingRestrictToLdapPath Then
                Return True
            End If
        End Function
        '*** Main
        Private Function IsLockedEventComputer(ByVal sAddProfileProp As AddProfileProp) As Boolean
            ' True only for the ControlNames.hzm record while SettingChangeAppSettings is on;
            ' SavePropToRegistry then skips that record.
            If sAddProfileProp.PropName = ControlNames.hzm Then
                ' continue
            Else
                Exit Function
            End If
            If Not Helpers.AppHelper.SettingChangeAppSettings Then
                Exit Function
            End If
            Return True
        End Function
        '*** MM
        Private Function HasNoBackslash(ByVal sAddProfileProp As AddProfileProp) As Boolean
            ' True when PropName lacks Separators.iyw, otherwise the default False;
            ' GetRegistryValueName and GetRegistryKeyPath rely on this filter.
            If sAddProfileProp.PropName.Contains(Separators.iyw) Then
                ' continue
            Else
                Return True
            End If
        End Function
    End Class

End Namespace

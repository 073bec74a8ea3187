Imports Localization

Namespace AducPlus
''' <summary>
''' This class applies one menu action to one scanned local account or group. Each change records an
''' undo entry in Cache2 and writes a message.
''' </summary>
Public Class SamChangeFromScan

#Region " Validations "

    ''' <summary>
    ''' A constructor.
    ''' </summary>
    ''' <param name="sForm">The form that is calling this class.</param>
    ''' <param name="sSamItem">The object that is calling this class.</param>
    ''' <remarks></remarks>
    Sub New(ByVal sForm As FormSecond, ByVal sSamItem As myListViewItem)
        ' One instance serves one list item. The cached entries and checker belong to that item.
        callingForm = sForm
        samItem = sSamItem
    End Sub

#End Region

#Region " Enable Or Disable "

    ''' <summary>
    ''' Enables Or Disables user from the menu.
    ''' </summary>
    ''' <param name="sFSAllThreads">An object of AllThreads with a synchroniser to Me.</param>
    ''' <remarks></remarks>
    Sub EnaDisFromMenu(ByVal sFSAllThreads As AllThreads)

        Try
            ' IsDone is set only after a successful commit. A second menu action on the same item
            ' does nothing, and this flag is shared with the delete path.
            If samItem.IsDone = True Then
                Exit Sub
            End If

            ' The checks run in this order. Contact is checked first, then existence through the
            ' root entry. GetEnableDisable sets objectName before Conn is first read.
            If IsComputerNotContactable() = True Then : Exit Sub : End If
            If IsObjectMissing() = True Then : Exit Sub : End If
            If GetEnableDisable() = False Then : Exit Sub : End If

            CreateUndoEnaDis()
            MessageEnaDis()
        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        Finally
            ' The entries are freed on every path, the object entry before the root it came from.
            FreeDirectoryEntry(objectEntry)
            FreeDirectoryEntry(rootEntry)
            ' Progress is the 1-based position of this item in the list as a percentage. For
            ' example, the 3rd of 8 items gives 3 / 8 * 100 = 37.5, and CInt rounds that to 38.
            ' This runs in Finally, so progress is reported even when a check exits early.
            sFSAllThreads.NotifyUIDefault(CInt((callingForm.InheritedarrLitems.IndexOf(samItem) + 1) / callingForm.InheritedarrLitems.Count * 100), samItem)
        End Try

    End Sub

    ''' <summary>
    ''' Gets and sets the enable/disable value in the relevant directory entry.
    ''' </summary>
    ''' <returns>A boolean indicating success or failure of setting value.</returns>
    ''' <remarks></remarks>
    Private Function GetEnableDisable() As Boolean

        Try
            GetEnaDisNecessaries()

            'sets disabled property
            Conn.InvokeSet(membershipProp.PropName, New Object() {enabledValue})
            Conn.CommitChanges()

            ' This is reached only when CommitChanges did not throw. On an exception the function
            ' returns False, and the undo entry and message are skipped.
            samItem.IsDone = True

            Return True

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Function

    ''' <summary>
    ''' Sets up the variables needed to enable or disable the object.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetEnaDisNecessaries()

        objectName = samItem.Text
        membershipProp = New AddProp(LocalizedStrings.strFrSamAccountisdisabled)
        ' This writes the opposite of the item's current state, so each call toggles the account.
        ' For example, an item with IsDisabled = True writes "False" to the disabled property.
        enabledValue = (Not samItem.IsDisabled).ToString

    End Sub

    ''' <summary>
    ''' Gets the enable/disable value and adds an undo object.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateUndoEnaDis()

        Dim undoItem As AddAdjust

        Try
            undoItem = New AddAdjust(membershipProp, samItem.Text, Checker.Computer)

            ' The undo entry stores the value just written and is flagged as an enable/disable
            ' change.
            undoItem.PropData.NewValue = enabledValue : undoItem.IsEnaDis = True
            undoItem.IsAttribute = True
            undoItem.SID = samItem.SID

            ListCaches.Cache2.Add(undoItem)

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Adds a message about the SamAccountItem to the output box.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MessageEnaDis()

        Dim msg As Messaging

        Try
            msg = New Messaging(Checker.Computer, samItem.Text, String.Empty, enabledValue, String.Empty, StringTableOne.Text25, Checker.AddDomain.DnsDomain)
            msg.DoAddMessage()

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Sub

#End Region

#Region " Delete "

    ''' <summary>
    ''' Deletes object from the menu.
    ''' </summary>
    ''' <param name="sFSAllThreads">An object of AllThreads with a synchroniser to Me.</param>
    ''' <remarks></remarks>
    Sub DeleteFromMenu(ByVal sFSAllThreads As AllThreads)

        Try
            If samItem.IsDone = True Then
                Exit Sub
            End If

            If IsComputerNotContactable() = True Then : Exit Sub : End If
            If IsObjectMissing() = True Then : Exit Sub : End If
            If GetDeleteEntry() = False Then : Exit Sub : End If

            CreateUndoDelete()
            MessageDelete()
        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        Finally
            FreeDirectoryEntry(objectEntry)
            FreeDirectoryEntry(rootEntry)
            sFSAllThreads.NotifyUIDefault(CInt((callingForm.InheritedarrLitems.IndexOf(samItem) + 1) / callingForm.InheritedarrLitems.Count * 100), samItem)
        End Try

    End Sub

    ''' <summary>
    ''' Let the delete go ahead.  No value needs set prior to delete.
    ''' </summary>
    ''' <returns>A boolean indicating success or failure of the delete.</returns>
    ''' <remarks></remarks>
    Private Function GetDeleteEntry() As Boolean

        Try

            GetDeleteNecessaries()
            ' The object is removed through its parent. Conn must already resolve from objectName,
            ' which GetDeleteNecessaries sets just before.
            ConnRoot.Children.Remove(Conn)

            samItem.IsDone = True

            Return True

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Function

    ''' <summary>
    ''' Sets up the variables needed for the delete.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetDeleteNecessaries()

        objectName = samItem.Text

    End Sub

    ''' <summary>
    ''' Adds an undo object for the delete.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CreateUndoDelete()

        Dim undoItem As AddAdjust

        Try
            ' A delete changes no attribute, so the undo entry holds an empty AddProp.
            undoItem = New AddAdjust(New AddProp, samItem.Text, Checker.Computer)
            undoItem.IsDeleted = True
            undoItem.SID = samItem.SID

            ListCaches.Cache2.Add(undoItem)

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Writes a message about the delete to the output box.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub MessageDelete()

        Dim msg As Messaging

        Try
            ' Only local users and local groups produce a message. Other kinds are deleted
            ' silently.
            If samItem.IsLocalUser = True Then
                msg = New Messaging(Checker.Computer, samItem.Text, StringTableTwo.Message02, String.Empty, String.Empty, StringTableOne.Text48, Checker.AddDomain.DnsDomain)
                msg.DoAddMessage()
            ElseIf samItem.IsLocalGroup = True Then
                msg = New Messaging(Checker.Computer, samItem.Text, StringTableTwo.Message03, String.Empty, String.Empty, StringTableOne.Text48, Checker.AddDomain.DnsDomain)
                msg.DoAddMessage()
            End If

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Sub

#End Region

#Region " Change Password "

    ''' <summary>
    ''' Changes the user password.
    ''' </summary>
    ''' <param name="sFSAllThreads">An object of AllThreads with a synchroniser to Me.</param>
    ''' <remarks></remarks>
    Sub PasswordFromMenu(ByVal sFSAllThreads As AllThreads)

        Try

            ' The password input is checked before the computer is contacted.
            If Exits.ExitOnPassword(callingForm.myTextbox1.Text, callingForm.myTextbox2.Text, True) = True Then : Exit Sub : End If
            If IsComputerNotContactable() = True Then : Exit Sub : End If
            If IsObjectMissing() = True Then : Exit Sub : End If

            ' Conn is resolved from objectName, so these fields must be set before the password
            ' calls.
            GetPasswordAllNecessaries()
            GetPasswordAll()
        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        Finally
            FreeDirectoryEntry(objectEntry)
            FreeDirectoryEntry(rootEntry)
            sFSAllThreads.NotifyUIDefault(CInt((callingForm.InheritedarrLitems.IndexOf(samItem) + 1) / callingForm.InheritedarrLitems.Count * 100), samItem)
        End Try

    End Sub

    ''' <summary>
    ''' Gets all base variables, for both password and check user must change password at next logon.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetPasswordAllNecessaries()

        objectName = samItem.Text
        inputText = callingForm.myTextbox1.Text
        confirmText = callingForm.myTextbox2.Text
        mustChange = callingForm.myCheckBox1.Checked

    End Sub

    ''' <summary>
    ''' Sets up the password/MustChange variables and starts the process to change them.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetPasswordAll()

        ' The must-change flag is attempted even when the password reset failed.
        GetSetPassword()
        GetSetMustChange()

    End Sub

#Region " Set Password "

    ''' <summary>
    ''' Sets a user password, writes output records, as per the rules.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSetPassword()

        If GetSetPasswordAttribute() = False Then
            Dim write As New WriteOutput
            write.WriteToOutputBox(InterfaceStrings.strFrInterfaceThePasswordofoncouldnotbereset(samItem.Text, Checker.Computer))
        End If

    End Sub

    ''' <summary>
    ''' Gets and sets the password of the current user.
    ''' </summary>
    ''' <returns>A boolean indicating successful or otherwise change of password.</returns>
    ''' <remarks></remarks>
    Private Function GetSetPasswordAttribute() As Boolean

        Dim msg As Messaging

        Try
            'sets password
            Conn.AuthenticationType = DirectoryServices.AuthenticationTypes.Secure

            Conn.Invoke(New AddProp(LocalizedStrings.strFrPassword).PropName, New Object() {inputText})
            Conn.CommitChanges()

            msg = New Messaging(Checker.Computer, samItem.Text, String.Empty, String.Empty, String.Empty, StringTableOne.Text26, Checker.AddDomain.DnsDomain)
            msg.DoAddMessage()
            ' Only a successful commit writes the success message.
            Return True

        Catch ex As Exception
            ' An exception whose lower-cased message contains either string is reported as a
            ' password-requirements failure. All other exceptions go to the general error handler.
            If ex.Message.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.PasswordDoesNotMeet) = True Or _
               ex.Message.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.PasswordPolicy) = True Then
                Exits.PasswordRequirementsFailure(True)
            Else
                Dim err As New ErrControl(ex) : err.FormErCon()
            End If
        End Try

    End Function

#End Region

#Region " Set Must Change "

    ''' <summary>
    ''' Sets "User must change password at the next logon" when it has been checked.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSetMustChange()

        ' An unchecked box leaves the account's flag unchanged. The flag is never cleared here.
        If mustChange = False Then : Exit Sub : End If

        If GetSetMustChangeAttribute() = False Then
            Dim write As New WriteOutput
            write.WriteToOutputBox(InterfaceStrings.strFrInterfaceUserMustchangepasswordatnextlogonofoncouldnotbeset(samItem.Text, Checker.Computer))
        End If

    End Sub

    ''' <summary>
    ''' Gets and sets the checkbox "User must change password at the next logon".
    ''' </summary>
    ''' <returns>A boolean indicating success or failure of setting value.</returns>
    ''' <remarks></remarks>
    Private Function GetSetMustChangeAttribute() As Boolean

        Dim intMustChangePassword As Integer

        Try
            ' Because of the early exit in GetSetMustChange, only 1 is written in practice.
            intMustChangePassword = 0

            If mustChange = True Then
                intMustChangePassword = 1
            End If

            Conn.InvokeSet(New AddProp(LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon).PropName, New Object() {intMustChangePassword})
            Conn.CommitChanges()

            AddAttributeUndo(New AddProp(LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon), mustChange.ToString)

            ' The old value shown is the inverse of the new one. It is not read from the account.
            Dim msg As New Messaging(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon, samItem.Text, (Not mustChange).ToString, mustChange.ToString, Checker.Computer, StringTableOne.Text24, Checker.AddDomain.DnsDomain)
            msg.DoAddMessage()

            Return True

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Function

#End Region

#End Region

#Region " Group Membership "

    ''' <summary>
    ''' Adds or removes object's group membership from the menu.
    ''' </summary>
    ''' <param name="sFSAllThreads">An object of AllThreads with a synchroniser to Me.</param>
    ''' <remarks></remarks>
    Sub MembershipFromMenu(ByVal sFSAllThreads As AllThreads)

        Try
            ' Membership changes need text in the input box. Without it, nothing is contacted.
            If IsTextBoxEmpty() = True Then : Exit Sub : End If
            If IsComputerNotContactable() = True Then : Exit Sub : End If
            If IsObjectMissing() = True Then : Exit Sub : End If

            GetGroupAllNecessaries()
            GetSetGroup()
        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        Finally
            FreeDirectoryEntry(objectEntry)
            FreeDirectoryEntry(rootEntry)
            sFSAllThreads.NotifyUIDefault(CInt((callingForm.InheritedarrLitems.IndexOf(samItem) + 1) / callingForm.InheritedarrLitems.Count * 100), samItem)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up all of the necessary variables for this class.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetGroupAllNecessaries()

        Dim ySys As Boolean

        ySys = True

        ' Each form-type flag is compared with True, and the first flag that is set wins. Text30
        ' means add and Text54 means remove. The same string is later the method name invoked in
        ' SetAndAddGroup. isItemGroup means the selected item is the group and the input is the
        ' member. isItemMember means the reverse.
        If ySys = callingForm.FormType.TypeIsThreadedAndMakeLocalUserMember Then
            membershipMethod = StringTableOne.Text30 : isItemGroup = True
        ElseIf ySys = callingForm.FormType.TypeIsThreadedAndRemoveLocalUserFromGroup Then
            membershipMethod = StringTableOne.Text54 : isItemGroup = True
        ElseIf ySys = callingForm.FormType.TypeIsThreadedAndAddToLocalGroup Then
            membershipMethod = StringTableOne.Text30 : isItemMember = True
        ElseIf ySys = callingForm.FormType.TypeIsThreadedAndRemoveFromLocalGroup Then
            membershipMethod = StringTableOne.Text54 : isItemMember = True
        End If

        inputText = callingForm.myTextbox1.Text

        membershipProp = New AddProp(LocalizedStrings.strFrSamMembers)

        ' objectName is the member name with any prefix stripped. Conn is later resolved from this
        ' value.
        objectName = GetUserFromMembership()
        ' groupName always carries a prefix. A bare name gets the computer name and the separator
        ' put in front of it.
        groupName = GetGroupFromMembership()

    End Sub

    ''' <summary>
    ''' Gets or removes an object membership.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSetGroup()

        Try
            ' The prefix checks run before the existence checks, so unknown or disallowed prefixes
            ' are refused without a lookup.
            If IsDomainPrefixUnknown(inputText) = True Then : Exit Sub : End If
            If IsDomainPrefixNotAllowed(inputText) = True Then : Exit Sub : End If
            If IsLocalGroupMissing() = True Then : Exit Sub : End If
            If IsDomainObjectMissing() = True Then : Exit Sub : End If

            ' The current membership is normalised to prefixed names, so it can be compared with
            ' the prefixed groupName.
            oldGroups = GetFullMembership(GetMembershipString(membershipProp, Conn))
            newGroups = GetMinusDuplicatedNewGroup()

            If IsAlreadyMember() = True Then : Exit Sub : End If
            If IsRemovingNotMember() = True Then : Exit Sub : End If

            GetSetGroupMembership()
        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Gets the adjusted new group.
    ''' </summary>
    ''' <returns>A string containing the adjusted new group.</returns>
    ''' <remarks></remarks>
    Private Function GetMinusDuplicatedNewGroup() As String

        Dim strNewGroup As String = String.Empty

        Try
            If membershipMethod = StringTableOne.Text30 Then
                strNewGroup = oldGroups & Helpers.AppHelper.SettingInstringDelimiter & groupName
            ElseIf membershipMethod = StringTableOne.Text54 Then
                ' For a removal, every case-insensitive entry equal to the group name is cut out of
                ' the old list. The result is therefore lower-cased.
                strNewGroup = (Helpers.AppHelper.SettingInstringDelimiter & oldGroups.ToLower(Globalization.CultureInfo.CurrentCulture) & Helpers.AppHelper.SettingInstringDelimiter).Replace(Helpers.AppHelper.SettingInstringDelimiter & groupName.ToLower(Globalization.CultureInfo.CurrentCulture) & Helpers.AppHelper.SettingInstringDelimiter, Helpers.AppHelper.SettingInstringDelimiter)
            End If

            strNewGroup = Misc.DoString(strNewGroup)

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return strNewGroup

    End Function

    ''' <summary>
    ''' Adds a new group and adjusts group membership.  Writes results of change to output record.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSetGroupMembership()

        If DoAddingRemoving() = True Then : Exit Sub : End If

        If membershipMethod = StringTableOne.Text30 Then
            Dim write As New WriteOutput
            write.WriteToOutputBox(InterfaceStrings.strFrInterfacecouldnotbeaddedtoon(groupName, objectName, Checker.Computer))
        ElseIf membershipMethod = StringTableOne.Text54 Then
            Dim write As New WriteOutput
            write.WriteToOutputBox(InterfaceStrings.strFrInterfacecouldnotberemovedfromon(groupName, objectName, Checker.Computer))
        End If

    End Sub

    ''' <summary>
    ''' Adds and removes the changed group memberships and records the change.
    ''' </summary>
    ''' <returns>A boolean indicating failure or success of removal or addition.</returns>
    ''' <remarks></remarks>
    Private Function DoAddingRemoving() As Boolean

        Dim intFlag As Boolean

        Try

            ' The membership is compared in both directions. Items in the new list but not the old
            ' become additions, and items in the old list but not the new become removals. For
            ' example, old "a,b" and new "a,b,c" give ArrAdd = [c] and ArrRemove = []. Both lists
            ' hold lower-cased names.
            ArrAdd = CheckAgainstGroupMembership(newGroups, oldGroups)
            ArrRemove = CheckAgainstGroupMembership(oldGroups, newGroups)

            If ArrAdd.Count > 0 Then
                For Each item As String In ArrAdd
                    If SetAndAddGroup(item, StringTableOne.Text30) = True Then : intFlag = True : End If
                Next
            End If


            If ArrRemove.Count > 0 Then
                For Each item As String In ArrRemove
                    If SetAndAddGroup(item, StringTableOne.Text54) = True Then : intFlag = True : End If
                Next
            End If

            ' When no single add or remove succeeded, this returns False. No message or undo entry
            ' is written, and the caller reports the change as failed.
            If intFlag = False Then : Exit Function : End If

            ' Membership is read again after the commits, so the message and the undo entry hold
            ' what is actually stored rather than what was requested.
            Dim strValueRemoved As String = GetMembershipString(membershipProp, Conn)
            Dim msg As New Messaging(membershipProp.Identifier, objectName, oldGroups, strValueRemoved, Checker.Computer, StringTableOne.Text24, Checker.AddDomain.DnsDomain)
            msg.DoAddMessage()
            AddAttributeUndo(membershipProp, strValueRemoved)

            ' A memberOf undo entry is added only when the selected item is the group.
            AddUserMembership(New AddProp(LocalizedStrings.strFrSamMemberOf))

            Return True

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Function

    ''' <summary>
    ''' Compares two delimited group membership strings.
    ''' </summary>
    ''' <param name="strNewGroup">A string containing the new group membership.</param>
    ''' <param name="strOldGroup">A string containing the old group membership.</param>
    ''' <returns>An ArrayList containing the new array items in the new groups which are not in the old groups.</returns>
    ''' <remarks>This function returns an array list of group membership objects in the string1 array that are not in the old group membership.</remarks>
    Private Function CheckAgainstGroupMembership(ByVal strNewGroup As String, ByVal strOldGroup As String) As ArrayList

        Dim ErrorDir As New ArrayList
        Dim strArrayOld As String()
        Dim strArrayNew As String()
        Dim strFound As Boolean
        Dim strItemNew As String
        Dim intFoundCurOld As Integer
        Dim strCurrentOld As String

        Try
            strArrayOld = Split(strOldGroup.ToLower(Globalization.CultureInfo.CurrentCulture), Helpers.AppHelper.SettingInstringDelimiter, , CompareMethod.Binary)
            strArrayNew = Split(strNewGroup.ToLower(Globalization.CultureInfo.CurrentCulture), Helpers.AppHelper.SettingInstringDelimiter, , CompareMethod.Binary)

            ' Each new item is compared with every old item, and the inner loop stops at the first
            ' match. Empty items are never returned.
            For intFoundNewCount As Integer = 0 To strArrayNew.Length - 1
                strFound = False
                strItemNew = strArrayNew(intFoundNewCount)

                For intFoundCurOld = 0 To strArrayOld.Length - 1
                    strCurrentOld = strArrayOld(intFoundCurOld)

                    If strItemNew.ToLower(Globalization.CultureInfo.CurrentCulture) = strCurrentOld.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                        strFound = True
                        Exit For
                    End If
                Next

                If strFound = False Then
                    If strItemNew <> String.Empty Then
                        ErrorDir.Add(strItemNew)
                    End If
                End If
            Next

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return ErrorDir

    End Function

    ''' <summary>
    ''' Sets a group, adds an object to a group or removes it.
    ''' </summary>
    ''' <param name="strGroup">A string containing the unadjusted group membership.</param>
    ''' <param name="strMethod">A string containing the method of membership adjustment.</param>
    ''' <returns>A boolean value indicating success or failure of group setting and addition.</returns>
    ''' <remarks></remarks>
    Private Function SetAndAddGroup(ByVal strGroup As String, ByVal strMethod As String) As Boolean

        Try
            ' An object is never added to itself. In that case the function returns False without
            ' invoking anything, so it does not count as a change.
            If CheckIfMemberEqualsObject(strGroup, Checker.Computer & Separators.iyw & objectName) = True Then : Exit Function : End If

            Conn.Invoke(strMethod, New Object() {SetProp(strGroup)})
            Conn.CommitChanges()

            Return True

        Catch ex As Exception
            ' A failure is reported and False is returned, so the remaining items in the loop are
            ' still attempted.
            Exits.SamMembershipGeneralFailure(strMethod, strGroup, objectName, True)
        End Try

    End Function

    ''' <summary>
    ''' Sets the group membership string to an ADsPath format.
    ''' </summary>
    ''' <param name="strStringToSet">A string containing the group membership id.</param>
    ''' <returns>A string containing the group membership ADsPath.</returns>
    ''' <remarks></remarks>
    Private Function SetProp(ByVal strStringToSet As String) As String

        Dim strReturn As String = strStringToSet

        Try
            ' The computer prefix is tested before the domain prefix. The computer-name branch
            ' gives the path: WinNTPrefix, domain, izc, computer, izc, name. A domain prefix drops
            ' the computer part. Any other prefix keeps its original case. A bare name is treated
            ' as local to the computer.
            If strStringToSet.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.iyw) Then
                strReturn = StringResources2.WinNTPrefix & Checker.AddDomain.DomainName.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.izc & Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.izc & ModifyItem(strStringToSet)
            ElseIf strStringToSet.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(Checker.AddDomain.DomainName.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.iyw) Then
                strReturn = StringResources2.WinNTPrefix & Checker.AddDomain.DomainName.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.izc & ModifyItem(strStringToSet)
            Else
                'domain present
                If strStringToSet.Contains(Separators.iyw) Then
                    Dim saSplitStringItem As String() = Split(strStringToSet, Separators.iyw)
                    strReturn = StringResources2.WinNTPrefix & saSplitStringItem(0) & Separators.izc & saSplitStringItem(1)
                Else
                    strReturn = StringResources2.WinNTPrefix & Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.izc & ModifyItem(strStringToSet)
                End If
            End If

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return strReturn

    End Function

    ''' <summary>
    ''' Gets the user from the membership component name.
    ''' </summary>
    ''' <returns>A string containing the user of the SAM Membership value.</returns>
    ''' <remarks></remarks>
    Private Function GetUserFromMembership() As String

        Dim strReturn As String = String.Empty

        Try
            If isItemGroup = True Then
                strReturn = inputText
            ElseIf isItemMember = True Then
                strReturn = samItem.Text
            End If

            If strReturn.Contains(Separators.iyw) = True Then
                Dim sSplitStringItem As String() = Split(strReturn, Separators.iyw)
                ' Only the text after the first separator is kept, which is the name without its
                ' prefix.
                strReturn = sSplitStringItem(1)
            End If

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return strReturn

    End Function

    ''' <summary>
    ''' Converts the membership value into the group value for membership.
    ''' </summary>
    ''' <returns>A string containing the group of the SAM Membership value.</returns>
    ''' <remarks></remarks>
    Private Function GetGroupFromMembership() As String

        Dim strReturn As String = String.Empty

        Try

            If isItemGroup = True Then
                strReturn = samItem.Text
            ElseIf isItemMember = True Then
                strReturn = inputText
            End If

            If Not strReturn.Contains(Separators.iyw) Then
                strReturn = Checker.Computer & Separators.iyw & strReturn
            End If

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return strReturn

    End Function

    ''' <summary>
    ''' Gets all of the groups of the current user with full membership.
    ''' </summary>
    ''' <param name="strValue">A string containing the current user membership.</param>
    ''' <returns>A string containing the current user membership.</returns>
    ''' <remarks></remarks>
    Private Function GetFullMembership(ByVal strValue As String) As String

        Dim strReturned As String = String.Empty
        Dim saSplitMemberOf As String()
        Dim strMemberOfComponent As String
        Dim intCount As Integer

        Try
            saSplitMemberOf = Split(strValue, Helpers.AppHelper.SettingInstringDelimiter)

            For intCount = 0 To saSplitMemberOf.Length - 1
                strMemberOfComponent = CheckItems(saSplitMemberOf(intCount))

                If strMemberOfComponent <> String.Empty Then
                    strReturned = strReturned & Helpers.AppHelper.SettingInstringDelimiter & strMemberOfComponent
                End If
            Next

            ' Every kept item was added with a leading delimiter. Only the first delimiter is
            ' removed, so an empty input gives an empty string.
            If strReturned.StartsWith(Helpers.AppHelper.SettingInstringDelimiter) Then
                strReturned = Replace(strReturned, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            End If

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return strReturned

    End Function

    ''' <summary>
    ''' Converts a group membership component into a full name.
    ''' </summary>
    ''' <param name="strItem">A string containing a single component of group membership.</param>
    ''' <returns>A string containing a single component of group membership with its prefix.</returns>
    ''' <remarks></remarks>
    Private Function CheckItems(ByVal strItem As String) As String

        Try
            If strItem = String.Empty Then : Return strItem : End If

            ' A bare name gets the lower-cased computer name as its prefix. A name that starts
            ' with the computer name is left as it is. A name with another prefix is rewritten
            ' through Naming.
            If strItem.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture)) = False AndAlso Not strItem.Contains(Separators.iyw) Then
                'item is merely group name
                strItem = Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.iyw & strItem
            ElseIf strItem.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture)) = False AndAlso strItem.Contains(Separators.iyw) = True Then
                'item contains a domain, which is not ComputerName.
                Dim nameItem As New Naming(strItem, True, True)
                strItem = nameItem.ReturnDomainNamePlusSamAccountName()
            End If

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return strItem

    End Function

    ''' <summary>
    ''' Gets the SAM membership value from the computer.
    ''' </summary>
    ''' <param name="colAddProp">A SAM Membership AddProp class item.</param>
    ''' <param name="sde">A DirectoryServices.DirectoryEntry containing the relevant object.</param>
    ''' <returns>A string containing the SAM Membership items.</returns>
    ''' <remarks></remarks>
    Private Function GetMembershipString(ByVal colAddProp As AddProp, ByVal sde As System.DirectoryServices.DirectoryEntry) As String

        Dim strValueRemoved As String = String.Empty

        Try
            'membership
            If membershipProp.Identifier = LocalizedStrings.strFrSamMembers Then
                ' Only the members and memberOf identifiers produce a value. Any other identifier,
                ' or any exception, gives an empty string.
                strValueRemoved = NoStrict.GetArrayToString(Checker.AddDomain, Checker.Computer, sde, colAddProp)
            ElseIf membershipProp.Identifier = LocalizedStrings.strFrSamMemberOf Then
                'memberOf
                strValueRemoved = NoStrict.GetArrayToString(Checker.AddDomain, Checker.Computer, sde, colAddProp)
            End If

        Catch ex As Exception
        End Try

        Return strValueRemoved

    End Function

    ''' <summary>
    ''' Returns True only for a local name that is found with the given type and has a non-empty
    ''' Name. Any exception counts as not found.
    ''' </summary>
    Public Function CheckObjectExists(ByVal strNameToCheck As String, ByVal strObjectType As String) As Boolean

        Dim sde As System.DirectoryServices.DirectoryEntry = Nothing

        Try
            If Exits.ExitOnIsNotLocal(strNameToCheck, Checker.Computer) = True Then : Exit Function : End If

            sde = ConnRoot.Children.Find(ModifyItem(strNameToCheck), strObjectType)
            If sde Is Nothing Then : Exit Function : End If

            If sde.Name = String.Empty Then : Exit Function : End If

            Return True

        Catch ex As Exception
        Finally
            FreeDirectoryEntry(sde)
        End Try

    End Function

    ''' <summary>
    ''' Removes the computer name from the string and returns the object.
    ''' </summary>
    ''' <param name="str">A string containing a computer name and object.</param>
    ''' <returns>A string containing the object.</returns>
    ''' <remarks></remarks>
    Private Function ModifyItem(ByVal str As String) As String

        Dim strReturnItem As String = str

        Try
            If str.Contains(Separators.iyw) Then
                Dim saSplitStringItem As String() = Split(str, Separators.iyw)
                strReturnItem = saSplitStringItem(1)
            End If

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

        Return strReturnItem

    End Function

    ''' <summary>
    ''' Sets and adds an attribute adjust undo item.
    ''' </summary>
    ''' <param name="colAddProp">An AddProp containing the attribute AddProp.</param>
    ''' <param name="strValueRemoved">A string containing the attribute value.</param>
    ''' <remarks></remarks>
    Private Sub AddAttributeUndo(ByVal colAddProp As AddProp, ByVal strValueRemoved As String)

        Dim undoItem As AddAdjust

        Try
            undoItem = New AddAdjust(colAddProp, objectName, Checker.Computer)
            undoItem.PropData.NewValue = strValueRemoved : undoItem.IsAttribute = True
            undoItem.SID = samItem.SID
            ListCaches.Cache2.Add(undoItem)

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Sets and adds a SAM membership adjust undo item.
    ''' </summary>
    ''' <param name="propMembership">An AddProp containing the sam membership AddProp.</param>
    ''' <remarks></remarks>
    Private Sub AddUserMembership(ByVal propMembership As AddProp)

        Dim sds As DirectoryServices.DirectoryEntry = Nothing

        Try
            If isItemGroup = False Then : Exit Sub : End If

            Dim undoItem As New AddAdjust(propMembership, samItem.Text, Checker.Computer)
            sds = ConnRoot.Children.Find(samItem.Text)

            undoItem.PropData.NewValue = GetMembershipString(propMembership, sds)

            undoItem.IsAttribute = True
            ' The undo entry takes the SID read from the found entry, not the SID of samItem.
            undoItem.SID = GetSID(sds.InvokeGet(New AddProp(LocalizedStrings.strFrObjectSID).PropName))

            ListCaches.Cache2.Add(undoItem)

        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        Finally
            FreeDirectoryEntry(sds)
        End Try

    End Sub

    Private Function GetSID(ByVal sidBytes As Byte()) As String

        ' The SID bytes are read from offset 0 and converted to the standard string form.
        Dim secNewGroup As New Security.Principal.SecurityIdentifier(sidBytes, 0)
        Return secNewGroup.ToString

    End Function

    ''' <summary>
    ''' Releases and Closes the given DirectoryEntry.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FreeDirectoryEntry(ByVal sDSE As DirectoryServices.DirectoryEntry)

        If sDSE Is Nothing Then : Exit Sub : End If
        ' A Nothing entry is skipped, so this can run in Finally whether or not the entry was ever
        ' created.
        sDSE.Dispose() : sDSE.Close()

    End Sub

#End Region

#Region " Checks "

    ''' <summary>
    ''' Checks whether the input text box is empty.
    ''' </summary>
    ''' <returns>True if the text box is empty.</returns>
    ''' <remarks></remarks>
    Private Function IsTextBoxEmpty() As Boolean

        If callingForm.myTextbox1.Text = String.Empty Then
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks whether the computer could be contacted and writes a message if not.
    ''' </summary>
    ''' <returns>True if the computer could not be contacted.</returns>
    ''' <remarks></remarks>
    Private Function IsComputerNotContactable() As Boolean

        ' The root entry's Name must equal the computer name or the IP address, compared without
        ' case. Any other name is reported as not contactable.
        If (ConnRoot.Name.ToLower(Globalization.CultureInfo.CurrentCulture) = Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) Or _
            ConnRoot.Name.ToLower(Globalization.CultureInfo.CurrentCulture) = Checker.IpAddress.ToLower(Globalization.CultureInfo.CurrentCulture)) = False Then
            Dim write As New WriteOutput
            write.WriteToOutputBox(InterfaceStrings.strFrInterfacecouldnotbecontacted(Checker.Computer))
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks whether the selected object exists as a group or a user on the computer.
    ''' </summary>
    ''' <returns>True if the object does not exist.</returns>
    ''' <remarks></remarks>
    Private Function IsObjectMissing() As Boolean

        ' The object must exist as one of the two types. These are the same strings used for group
        ' and user in the delete message.
        If CheckObjectExists(samItem.Text, StringTableTwo.Message03) = False AndAlso CheckObjectExists(samItem.Text, StringTableTwo.Message02) = False Then
            Dim write As New WriteOutput
            write.WriteToOutputBox(InterfaceStrings.strFrInterfacedoesnotexiston(samItem.Text, Checker.Computer))
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks whether a given prefix names one of the known domains.
    ''' </summary>
    ''' <param name="strValue">A string containing the input value.</param>
    ''' <returns>True if the prefix is not a known domain.</returns>
    ''' <remarks></remarks>
    Private Function IsDomainPrefixUnknown(ByVal strValue As String) As Boolean

        ' A name without a prefix passes this check. A name with a prefix passes only when the
        ' prefix matches a known domain name, without regard to case.
        If strValue.Contains(Separators.iyw) Then
            Dim saSplitStringItem As String() = Split(strValue, Separators.iyw)
            Dim yFound As Boolean = False

            For Each domain As AddDomain In Helpers.AppHelper.ArrDomains
                If saSplitStringItem(0).ToLower(Globalization.CultureInfo.CurrentCulture) = domain.DomainName.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    yFound = True
                    Exit For
                End If
            Next

            If yFound = True Then : Exit Function : End If

            Dim ask As New MessageAsker(callingForm)
            ask.AskMessageBox(InterfaceStrings.strFrInterfacePrefixesareonlyneeded, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks whether a domain prefix is used where only a local object is allowed.
    ''' </summary>
    ''' <param name="strValue">A string containing the input value.</param>
    ''' <returns>True if the prefix is not allowed.</returns>
    ''' <remarks></remarks>
    Private Function IsDomainPrefixNotAllowed(ByVal strValue As String) As Boolean

        ' A prefix is allowed only when the input is the group, that is, when the selected item is
        ' the member.
        If strValue.Contains(Separators.iyw) AndAlso isItemMember = False Then
            Dim ask As New MessageAsker(callingForm)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceLocalUserscannotbemadeMemberOfaDomainGroup, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If

    End Function

    ''' <summary>
    ''' Checks whether a local group exists on the computer.
    ''' </summary>
    ''' <returns>True if the local group does not exist.</returns>
    ''' <remarks></remarks>
    Private Function IsLocalGroupMissing() As Boolean

        ' Only names that start with the computer name are looked up on the computer. Other names
        ' are checked against the domains.
        If groupName.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
            If CheckObjectExists(groupName, StringTableTwo.Message03) = False AndAlso CheckObjectExists(groupName, StringTableTwo.Message02) = False Then
                Dim write As New WriteOutput
                write.WriteToOutputBox(InterfaceStrings.strFrInterfacedoesnotexiston(groupName, Checker.Computer))
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks whether a domain object exists in the known domains.
    ''' </summary>
    ''' <returns>True if the domain object does not exist.</returns>
    ''' <remarks></remarks>
    Private Function IsDomainObjectMissing() As Boolean

        If groupName.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(Checker.Computer.ToLower(Globalization.CultureInfo.CurrentCulture)) = False Then
            If (New Naming(groupName)).ReturnItem() Is Nothing Then
                Dim strDomain As String = (New ADDomain).GetDomainNameFromDomainNameAndName(groupName)
                Dim write As New WriteOutput

                ' The message depends on whether the domain part of the name could be resolved.
                If strDomain Is Nothing Then
                    write.WriteToOutputBox(InterfaceStrings.strFrInterfaceTheobjectwasnotfoundasanActiveObjectinanyoftheknowndomains((New ADDomain).GetDomainsAsString))
                Else
                    write.WriteToOutputBox(InterfaceStrings.strFrInterfacedoesnotexistindomainADDomainGetDomainNameFromName(groupName, strDomain))
                End If

                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks whether the object is already a member when adding.
    ''' </summary>
    ''' <returns>True if the object is already a member.</returns>
    ''' <remarks></remarks>
    Private Function IsAlreadyMember() As Boolean

        If membershipMethod = StringTableOne.Text30 Then
            ' The group name must equal a whole entry of the membership list, ignoring case.
            If CheckAgainstGroupMembership(groupName, oldGroups).Count = 0 Then
                Dim write As New WriteOutput
                write.WriteToOutputBox(InterfaceStrings.strFrInterfaceisalreadymemberofon(groupName, samItem.Text, Checker.Computer))
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks whether the object is not a member when removing.
    ''' </summary>
    ''' <returns>True if the object is not a member.</returns>
    ''' <remarks></remarks>
    Private Function IsRemovingNotMember() As Boolean

        If membershipMethod = StringTableOne.Text54 Then
            If CheckAgainstGroupMembership(groupName, oldGroups).Count > 0 Then
                Dim write As New WriteOutput
                write.WriteToOutputBox(InterfaceStrings.strFrInterfaceisnotamemberofon(groupName, samItem.Text, Checker.Computer))
                Return True
            End If
        End If

    End Function

    ''' <summary>
    ''' Checks whether an object is being added to itself.
    ''' </summary>
    ''' <param name="strMember">A string containing the member.</param>
    ''' <param name="strObject">A string containing the object.</param>
    ''' <returns>True if the object would be added to itself.</returns>
    ''' <remarks></remarks>
    Private Function CheckIfMemberEqualsObject(ByVal strMember As String, ByVal strObject As String) As Boolean

        ' This check applies only when adding. Removals are never blocked by it.
        If membershipMethod = StringTableOne.Text30 Then
            If strMember.ToLower(Globalization.CultureInfo.CurrentCulture) = strObject.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Dim write As New WriteOutput
                write.WriteToOutputBox(InterfaceStrings.strFrInterfacecouldnotbeaddedAnobjectcannotbeaddedtoitself(strMember))
                Return True
            End If
        End If

    End Function

#End Region

    ''' <summary>
    ''' The form that is calling this class.
    ''' </summary>
    ''' <remarks></remarks>
    Private callingForm As FormSecond

    ''' <summary>
    ''' The object containing a user to be set.
    ''' </summary>
    ''' <remarks></remarks>
    Private samItem As myListViewItem


    Private inputText As String

    Private confirmText As String
    Private mustChange As Boolean

    Private isItemMember As Boolean
    Private isItemGroup As Boolean

    ''' <summary>
    ''' The method of adding or removing membership.
    ''' </summary>
    ''' <remarks></remarks>
    Private membershipMethod As String

    ''' <summary>
    ''' The new membership input.
    ''' </summary>
    ''' <remarks></remarks>
    Private newGroups As String

    ''' <summary>
    ''' The membership that already exists in the computer.
    ''' </summary>
    ''' <remarks></remarks>
    Private oldGroups As String

    ''' <summary>
    ''' An AddProp containing the attribute being changed.
    ''' </summary>
    ''' <remarks></remarks>
    Private membershipProp As AddProp


    Private objectName As String
    Private groupName As String
    Private enabledValue As String

    ''' <summary>
    ''' The root directory entry of the computer.
    ''' </summary>
    ''' <remarks></remarks>
    Private rootEntry As System.DirectoryServices.DirectoryEntry

    ''' <summary>
    ''' The directory entry of the object.
    ''' </summary>
    ''' <remarks></remarks>
    Private objectEntry As System.DirectoryServices.DirectoryEntry

    ''' <summary>
    ''' The object containing the used parameters for binding the computer.
    ''' </summary>
    ''' <remarks></remarks>
    Private checkerValue As ConnChecker

    Public Property ConnRoot() As System.DirectoryServices.DirectoryEntry
        Get
            If rootEntry Is Nothing Then
                ' The root entry is built once per instance from WinNTPrefix, ConString and ComputerClassSuffix,
                ' and then reused.
                rootEntry = New System.DirectoryServices.DirectoryEntry(StringResources2.WinNTPrefix & Checker.ConString & StringResources2.ComputerClassSuffix)
            End If
            Return rootEntry
        End Get
        Set(ByVal value As System.DirectoryServices.DirectoryEntry)
            rootEntry = value
        End Set
    End Property

    Public Property Conn() As System.DirectoryServices.DirectoryEntry
        Get
            If objectEntry Is Nothing Then
                ' The object entry is looked up by objectName on first read and then cached. Every
                ' caller must set objectName before the first use of Conn. A later change to
                ' objectName does not rebind the entry.
                objectEntry = ConnRoot.Children.Find(objectName)
            End If
            Return objectEntry
        End Get
        Set(ByVal value As System.DirectoryServices.DirectoryEntry)
            objectEntry = value
        End Set
    End Property

    Public Property Checker() As ConnChecker
        Get
            If checkerValue Is Nothing Then
                ' The checker is taken from the list item on first use and cached.
                checkerValue = samItem.Checker
            End If
            Return checkerValue
        End Get
        Set(ByVal value As ConnChecker)
            checkerValue = value
        End Set
    End Property

    Public Property ArrAdd() As System.Collections.ArrayList
        Get
            ' The list is created on first read, so it is never Nothing when read.
            If addList Is Nothing Then
                addList = New System.Collections.ArrayList
            End If

            Return addList
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            addList = value
        End Set
    End Property

    Public Property ArrRemove() As System.Collections.ArrayList
        Get
            If removeList Is Nothing Then
                removeList = New System.Collections.ArrayList
            End If

            Return removeList
        End Get
        Set(ByVal value As System.Collections.ArrayList)
            removeList = value
        End Set
    End Property

    ''' <summary>
    ''' An array containing an entry for all added membership objects.
    ''' </summary>
    ''' <remarks></remarks>
    Dim addList As System.Collections.ArrayList

    ''' <summary>
    ''' An array containing an entry for all removed membership objects.
    ''' </summary>
    ''' <remarks></remarks>
    Dim removeList As System.Collections.ArrayList

End Class
End Namespace

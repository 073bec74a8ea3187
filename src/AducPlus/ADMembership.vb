Imports System.Globalization
Imports System.Threading
Imports Localization

Namespace AducPlus
Public Class ADMembership
    ''' <summary>
    ''' Path recorded on undo entries for the edited object; read through CachedAdsPath, which
    ''' defaults it to MyItem.AdsPath on first read and keeps any value set by the path-taking
    ''' overloads for later calls on this instance.
    ''' </summary>
    Dim strCachedAdsPath As String
    ''' <summary>
    ''' The object whose attribute is edited; every public call works on it.
    ''' </summary>
    Dim MyItem As myListViewItem
    ''' <summary>
    ''' True sends messages to the output box, False shows them in a message box; the error helpers
    ''' can force the output box for batches.
    ''' </summary>
    Dim mblIsToOutputBox As Boolean
    ''' <summary>
    ''' When True, no messages, undo entries or change notifications are produced; directory writes
    ''' still happen.
    ''' </summary>
    Dim mblIsDoNotNotify As Boolean
    ''' <summary>
    ''' State of the one call in progress; each public entry point replaces it wholesale.
    ''' </summary>
    Dim myWorkingSet As WorkingSet

    ''' <summary>
    ''' Value type holding the inputs, parsed lists and outcome of one change. Because it lives in a
    ''' field, caching getters such as Entry update the field itself when reached through
    ''' myWorkingSet, while a copy taken into a local would keep its own cache.
    ''' </summary>
    Private Structure WorkingSet
        Dim ManagedItem As myListViewItem
        '----------------------------------------------------------
        Dim Identifier As String
        ''' <summary>
        ''' Delimited list to end up with; in add mode FillOldValue turns it into the old value
        ''' followed by the new entries.
        ''' </summary>
        Dim NewValue As String
        ''' <summary>
        ''' Delimited list as currently stored; the first constructor reads it from the directory,
        ''' the test-run constructor takes it from the caller.
        ''' </summary>
        Dim OldValue As String
        ''' <summary>
        ''' ArrOld and ArrNew hold strings in domain\name form, or entries that start with a known
        ''' domain SID.
        ''' </summary>
        Dim ArrOld As ArrayList
        Dim ArrNew As ArrayList
        ''' <summary>
        ''' ArrAdded and ArrRemoved hold resolved myListViewItem objects, not strings.
        ''' </summary>
        Dim ArrAdded As ArrayList
        Dim ArrRemoved As ArrayList
        ''' <summary>
        ''' Set True by any successful write; gates the undo entry in AddRem, FinChange and the
        ''' return value of Remove.
        ''' </summary>
        Dim IsChanged As Boolean
        '----------------------------------------------------------
        Dim IntRow As Integer
        Dim Row As myDataGridViewRow
        ''' <summary>
        ''' True only through the test-run constructor; every write path checks it before touching
        ''' the directory, and the message chain uses it to attach messages to the row.
        ''' </summary>
        Dim IsTestRun As Boolean
        Dim IsAddInsteadOfReplace As Boolean
        ''' <summary>
        ''' Filled by RetGrpType for groups outside test runs.
        ''' </summary>
        Dim GroupType As String
        ''' <summary>
        ''' Last message built by MsgToStrdat, read by PrintOut or MsgBox.
        ''' </summary>
        Dim Message As String
        ''' <summary>
        ''' Passed on to JustPurpose; no code in this class sets it, so it keeps its default False.
        ''' </summary>
        Dim IsFromRollback As Boolean
        ''' <summary>
        ''' Normal-change constructor; reading OldValue goes through Entry, which opens the
        ''' connection that CloseEntry later closes.
        ''' </summary>
        Public Sub New(ByVal sManagedItem As myListViewItem, _
        ByVal strIdentifier As String, _
        ByVal strNewValue As String, _
        ByVal sIsAddInsteadOfReplace As Boolean)

            ManagedItem = sManagedItem
            Identifier = strIdentifier
            NewValue = strNewValue
            IsAddInsteadOfReplace = sIsAddInsteadOfReplace
            OldValue = Entry.RetAttrToString(strIdentifier)
        End Sub
        ''' <summary>
        ''' Test-run constructor: the old value comes from the caller so the directory is not read
        ''' for it, and the group type is placed on the item rather than in GroupType.
        ''' </summary>
        Public Sub New(ByVal sManagedItem As myListViewItem, _
        ByVal strIdentifier As String, _
        ByVal strOldValue As String, _
        ByVal strNewValue As String, _
        ByVal sIsAddInsteadOfReplace As Boolean, _
        ByVal sRow As myDataGridViewRow, _
        ByVal strGroupType As String)

            ManagedItem = sManagedItem
            Identifier = strIdentifier
            OldValue = strOldValue
            NewValue = strNewValue
            IsAddInsteadOfReplace = sIsAddInsteadOfReplace
            Row = sRow
            ' Row.Index is zero-based; adding 1 gives the number a user sees, so index 4 is
            ' reported as row 5.
            IntRow = Row.Index + 1
            IsTestRun = True
            ManagedItem.GroupType = strGroupType
            sManagedItem.GroupType = strGroupType
        End Sub
        ''' <summary>
        ''' Lazily opened entry for ManagedItem, reused until the structure is replaced.
        ''' </summary>
        Private myEntry As ADEntry
        Public Property Entry() As ADEntry
            Get
                ' Opens the entry on first read when an item is set; with no item the getter
                ' returns Nothing.
                If myEntry Is Nothing AndAlso ManagedItem IsNot Nothing Then
                    myEntry = New ADEntry(ManagedItem.AdsPath, True)
                End If
                Return myEntry
            End Get

            Set(ByVal value As ADEntry)
                myEntry = value
            End Set
        End Property
        Private myConn As DirectoryServices.DirectoryEntry
        ''' <summary>
        ''' Prefers the cached entry's connection; without one it builds a new ADEntry on each read
        ''' rather than filling myEntry. In the normal flow the constructor has already filled
        ''' myEntry, so the first branch applies.
        ''' </summary>
        Public Property Conn() As DirectoryServices.DirectoryEntry
            Get
                If myEntry IsNot Nothing Then
                    myConn = myEntry.RetConn()
                ElseIf ManagedItem IsNot Nothing Then
                    myConn = New ADEntry(ManagedItem.AdsPath, True).RetConn()
                End If
                Return myConn
            End Get
            Set(ByVal value As System.DirectoryServices.DirectoryEntry)
                myConn = value
            End Set
        End Property

    End Structure
    ''' <summary>
    ''' Resolves the item for strAdsPath through the grid's ConvertToItem.
    ''' </summary>
    Public Sub New(ByVal strAdsPath As String, ByVal sDataGrid As myDataGridView, ByVal sIsToOutPutBox As Boolean)
        MyItem = sDataGrid.ConvertToItem(strAdsPath)
        mblIsToOutputBox = sIsToOutPutBox
    End Sub
    Public Sub New(ByVal slItem As myListViewItem, ByVal sIsToOutPutBox As Boolean)
        MyItem = slItem
        mblIsToOutputBox = sIsToOutPutBox
    End Sub
    ''' <summary>
    ''' The only constructor that can turn notifications off.
    ''' </summary>
    Public Sub New(ByVal slItem As myListViewItem, ByVal sIsToOutPutBox As Boolean, ByVal sIsDoNotNotify As Boolean)
        MyItem = slItem
        mblIsToOutputBox = sIsToOutPutBox
        mblIsDoNotNotify = sIsDoNotNotify
    End Sub
    ''' <summary>
    ''' Pipeline for replace-style changes, Remove and test runs, in this order: restriction check
    ''' on the edited object, add-mode merge, stripping of message strings from both sides, stop
    ''' when the texts match, group-type read, diff and writes, and an undo entry only when
    ''' something was written.
    ''' </summary>
    Private Sub AddRem()
        ' A restricted object stops before anything is read beyond the old value or written; the
        ' message names the profile.
        If blnIsRestricted(MyItem) Then Exit Sub

        FillOldValue()
        RemoveFspMessages()
        ' Exact, case-sensitive comparison; a case-only difference goes on to the diff, where
        ' case-insensitive matching yields no additions or removals.
        If blnIsSame() Then Exit Sub
        RetGrpType()
        FillOther()
        ' Nothing was written (entries cancelled, rejected, or a test run), so no undo entry is
        ' recorded.
        If blnIsNotChanged() Then Exit Sub
        ' Records the edited object's attribute under CachedAdsPath, which can differ from
        ' MyItem.AdsPath when a path-taking overload was used.
        JustPurpose(CachedAdsPath, MyItem, myWorkingSet.Identifier, myWorkingSet.IsFromRollback)

    End Sub
    ''' <summary>
    ''' Outside test runs, a group's type is read from the directory into the working set.
    ''' </summary>
    Private Sub RetGrpType()
        If myWorkingSet.IsTestRun Then Exit Sub
        If Not MyItem.IsGroup Then Exit Sub
        myWorkingSet.GroupType = myWorkingSet.Entry.RetAttrToString(LocalizedStrings.strFrGroupType)
    End Sub
    ''' <summary>
    ''' Closes the entry the working set opened for reading; test runs skip it.
    ''' </summary>
    Private Sub CloseEntry()
        If myWorkingSet.IsTestRun Then Exit Sub
        If myWorkingSet.Entry Is Nothing Then Exit Sub
        myWorkingSet.Entry.DoCloseConn()
    End Sub
    ''' <summary>
    ''' Path for AddValue and RemoveValue: like AddRem but without the restriction check on the
    ''' edited object, the group-type read, the IsChanged test and the undo entry.
    ''' </summary>
    Private Sub DoAdd()
        FillOldValue()
        RemoveFspMessages()

        If blnIsSame() Then Exit Sub
        FillOther()

    End Sub
    ''' <summary>
    ''' Order: parse and diff, drop duplicates, cancel items both added and removed, drop additions
    ''' already present, then the three write paths; each write path checks the identifier, so at
    ''' most one of them acts.
    ''' </summary>
    Private Sub FillOther()
        FillArrayList()
        RetAdded()
        RetRem()
        RetExists()
        RetAddedRemoved()
        RetAdMemberOf()
        RedSendBehalf()
    End Sub
    ''' <summary>
    ''' Add mode keeps every old entry: with old entries A and B and new entry C, NewValue becomes
    ''' A, B, C joined by the delimiter, so only C can come out as added and nothing as removed.
    ''' </summary>
    Private Sub FillOldValue()
        If Not myWorkingSet.IsAddInsteadOfReplace Then Exit Sub
        myWorkingSet.NewValue = myWorkingSet.OldValue & Helpers.AppHelper.SettingInstringDelimiter & myWorkingSet.NewValue

    End Sub
    ''' <summary>
    ''' Each string from Arrs.ArrFSPmessages is cut from both values so it takes no part in the
    ''' comparison or the diff.
    ''' </summary>
    Private Sub RemoveFspMessages()
        Dim strArrPSPMsg As String
        For Each strArrPSPMsg In Arrs.ArrFSPmessages()
            myWorkingSet.OldValue = myWorkingSet.OldValue.Replace(strArrPSPMsg, String.Empty)
            myWorkingSet.NewValue = myWorkingSet.NewValue.Replace(strArrPSPMsg, String.Empty)
        Next
    End Sub
    ''' <summary>
    ''' The diff runs both ways with one function: new minus old gives ArrAdded, old minus new gives
    ''' ArrRemoved, both resolved to list items.
    ''' </summary>
    Private Sub FillArrayList()
        myWorkingSet.ArrOld = StrToArr(myWorkingSet.OldValue)
        myWorkingSet.ArrNew = StrToArr(myWorkingSet.NewValue)
        myWorkingSet.ArrAdded = RetAdded(myWorkingSet.ArrNew, myWorkingSet.ArrOld)
        myWorkingSet.ArrRemoved = RetAdded(myWorkingSet.ArrOld, myWorkingSet.ArrNew)
    End Sub
    ''' <summary>
    ''' Splits on the app delimiter, drops empty entries and qualifies bare names with the edited
    ''' item's domain name: with domain D, "bob" becomes "D\bob", while "E\bob" and entries starting
    ''' with a known domain SID stay unchanged.
    ''' </summary>
    Private Function StrToArr(ByVal strCon As String) As ArrayList
        Dim arrRet As New ArrayList
        Dim strEle As String
        For Each strEle In Split(strCon, Helpers.AppHelper.SettingInstringDelimiter)
            If strEle <> String.Empty Then
                If Not strEle.Contains(Separators.BackSlash) AndAlso _
                Not IsDomainSid(strEle) Then
                    strEle = MyItem.AddDomain.DomainName + Separators.BackSlash + strEle
                End If
                arrRet.Add(strEle)
            End If
        Next
        Return arrRet
    End Function
    ''' <summary>
    ''' Case-insensitive prefix test against the SID of each domain in Helpers.AppHelper.ArrDomains;
    ''' falls through to the default False when none matches.
    ''' </summary>
    Private Function IsDomainSid(ByVal strCon As String) As Boolean
        Dim myDomain As AddDomain
        For Each myDomain In Helpers.AppHelper.ArrDomains
            If strCon.ToLower(CultureInfo.CurrentCulture).StartsWith(myDomain.SID.ToLower(CultureInfo.CurrentCulture)) Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Only entries that are new, not SID-prefixed and in a known domain are resolved; an entry
    ''' that cannot be resolved is reported and left out, so it is never written.
    ''' </summary>
    Private Function RetAdded(ByVal arrNewValue As ArrayList, ByVal arrOldValue As ArrayList) As ArrayList
        Dim arrRet As New ArrayList
        Dim strEle As String
        Dim lvItem As myListViewItem
        For Each strEle In arrNewValue
            If Not blnIsInArrayList(arrOldValue, strEle) _
            AndAlso Not IsDomainSid(strEle) _
            AndAlso ConvertDoName(strEle) Then
                lvItem = New Naming(strEle).ReturnItem()
                If lvItem IsNot Nothing Then
                    arrRet.Add(lvItem)
                Else
                    ' A missing domain object means the domain could not be contacted; otherwise
                    ' the object was not found in that domain's DNS domain.
                    Dim ad As AddDomain = New ADDomain().GetDomainFromDomainNameAndName2(strEle)
                    If ad Is Nothing Then
                        CreateFuncInterface(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(New ConvertNaming().GetDomainNameFromDomainNamePlusName(strEle)))
                    Else
                        CreateFuncInterface(InterfaceStrings.strFrInterfacewasnotfoundindomain(strEle, ad.DnsDomain))
                    End If
                End If
            End If
        Next
        Return arrRet
    End Function
    ''' <summary>
    ''' True when the entry starts with a known domain's name plus backslash, ignoring case;
    ''' otherwise reports that the domain does not exist and returns the default False.
    ''' </summary>
    Private Function ConvertDoName(ByVal strDoName As String) As Boolean
        Dim myDomain As AddDomain
        For Each myDomain In Helpers.AppHelper.ArrDomains
            If strDoName.ToLower(CultureInfo.CurrentCulture).StartsWith((myDomain.DomainName & Separators.BackSlash).ToLower(CultureInfo.CurrentCulture)) Then
                Return True
            End If
        Next
        CreateFuncInterface(InterfaceStrings.strFrInterfacethedomaindoesnotexist(strDoName))
    End Function
    ''' <summary>
    ''' Case-insensitive string membership; the overload below does the same for list items by
    ''' AdsPath.
    ''' </summary>
    Private Function blnIsInArrayList(ByVal arrList As ArrayList, _
    ByVal strCon As String) As Boolean
        Dim strEle As String
        For Each strEle In arrList
            If strEle.ToLower(CultureInfo.CurrentCulture) = strCon.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Removes repeated items from ArrAdded by AdsPath, keeping the first, so two entries resolving
    ''' to the same object are written once.
    ''' </summary>
    Private Sub RetAdded()

        Dim arrDoubleAdded As New ArrayList
        Dim lvItem As myListViewItem
        For Each lvItem In myWorkingSet.ArrAdded
            If Not blnIsInArrayList(arrDoubleAdded, lvItem) Then
                arrDoubleAdded.Add(lvItem)
            End If
        Next
        myWorkingSet.ArrAdded = arrDoubleAdded
    End Sub
    Private Function blnIsInArrayList(ByVal arrCon As ArrayList, _
    ByVal myCon As myListViewItem) As Boolean
        Dim myEle As myListViewItem
        For Each myEle In arrCon
            If myEle.AdsPath.ToLower(CultureInfo.CurrentCulture) = myCon.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Walks both lists backwards so Remove does not shift indexes still to be visited; a pair with
    ''' equal AdsPath (case-sensitive here) is dropped from both lists, and Exit For lets each added
    ''' item cancel at most one removed item.
    ''' </summary>
    Private Sub RetRem()
        Dim i As Integer
        Dim i2 As Integer
        Dim lvItem As myListViewItem
        Dim lvItem2 As myListViewItem
        For i = myWorkingSet.ArrAdded.Count - 1 To 0 Step -1
            lvItem = myWorkingSet.ArrAdded(i)
            For i2 = myWorkingSet.ArrRemoved.Count - 1 To 0 Step -1
                lvItem2 = myWorkingSet.ArrRemoved(i2)
                If lvItem.AdsPath = lvItem2.AdsPath Then
                    myWorkingSet.ArrAdded.Remove(lvItem)
                    myWorkingSet.ArrRemoved.Remove(lvItem2)
                    Exit For
                End If
            Next
        Next

    End Sub
    ''' <summary>
    ''' Drops additions whose domain\sam form from Naming already appears in the old list, so an
    ''' entry written in another form that resolves to an existing member is not added again.
    ''' </summary>
    Private Sub RetExists()

        Dim arrDoubleAdded As New ArrayList
        Dim lvItem As myListViewItem
        For Each lvItem In myWorkingSet.ArrAdded
            If Not blnIsLisViItem(myWorkingSet.ArrOld, lvItem) Then
                arrDoubleAdded.Add(lvItem)
            End If
        Next
        myWorkingSet.ArrAdded = arrDoubleAdded
    End Sub
    Private Function blnIsLisViItem(ByVal arrCon As ArrayList, _
    ByVal myCon As myListViewItem) As Boolean
        Dim myNaming As New Naming(myCon)
        Dim myEle As String
        Dim strResDN As String = myNaming.ReturnDomainNamePlusSamAccountName()
        For Each myEle In arrCon
            If myEle.ToLower(CultureInfo.CurrentCulture) = strResDN.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Group members path: members are written on the edited group's own connection.
    ''' </summary>
    Private Sub RetAddedRemoved()
        If myWorkingSet.Identifier <> LocalizedStrings.strFrAdMembers Then Exit Sub
        If Not MyItem.IsGroup Then Exit Sub
        DoAdded()
        DoRemoved()
        FinChange()
    End Sub
    ''' <summary>
    ''' Failed writes are caught and reported inside the add helpers, so the loop goes on with the
    ''' next item.
    ''' </summary>
    Private Sub DoAdded()
        If myWorkingSet.ArrAdded.Count = 0 Then Exit Sub
        Dim lvItem As myListViewItem
        For Each lvItem In myWorkingSet.ArrAdded
            JustAdded(lvItem)
        Next
    End Sub
    Private Sub DoRemoved()
        If myWorkingSet.ArrRemoved.Count = 0 Then Exit Sub
        Dim lvItem As myListViewItem
        For Each lvItem In myWorkingSet.ArrRemoved
            JustRemoved(lvItem)
        Next
    End Sub
    ''' <summary>
    ''' Checks in order: profile restriction on the member, group-type compatibility, then test run;
    ''' only after that is the directory touched. On success the member's memberOf is recorded as an
    ''' undo entry under the member's own path.
    ''' </summary>
    Private Sub JustAdded(ByVal myCon As myListViewItem)

        If blnIsRestricted(myCon, StringTableOne.Text57) Then Exit Sub
        Dim myCheck As New CheckOnGroupType(MyItem, myCon)
        If Not myCheck.StayInOnGroupType() Then Exit Sub
        If myWorkingSet.IsTestRun Then Exit Sub
        If adder(LocalizedStrings.strFrAdMembers, myWorkingSet.Conn, MyItem, myCon) Then
            JustPurpose(myCon.AdsPath, myCon, LocalizedStrings.strFrAdMemberOf, myWorkingSet.IsFromRollback)
        End If
    End Sub
    ''' <summary>
    ''' Also refuses when the group is the member's primary group.
    ''' </summary>
    Private Sub JustRemoved(ByVal myCon As myListViewItem)

        If blnIsRestricted(myCon, StringTableOne.Text34) Then Exit Sub
        If blnIsPrimaryGroup(MyItem, myCon) Then Exit Sub

        If myWorkingSet.IsTestRun Then Exit Sub
        If remover(LocalizedStrings.strFrAdMembers, myWorkingSet.Conn, MyItem, myCon) Then
            JustPurpose(myCon.AdsPath, myCon, LocalizedStrings.strFrAdMemberOf, myWorkingSet.IsFromRollback)
        End If
    End Sub
    ''' <summary>
    ''' memberOf path: the edited object is added to or removed from each listed group's members
    ''' attribute on that group's connection, not on the edited object.
    ''' </summary>
    Private Sub RetAdMemberOf()
        If myWorkingSet.Identifier <> LocalizedStrings.strFrAdMemberOf Then Exit Sub

        DoAddedOf()
        DoRemovedOf()

        FinChange()
    End Sub
    Private Sub DoAddedOf()
        If myWorkingSet.ArrAdded.Count = 0 Then Exit Sub
        Dim myCon As myListViewItem
        For Each myCon In myWorkingSet.ArrAdded
            adder(myCon)
        Next
    End Sub
    Private Sub DoRemovedOf()
        If myWorkingSet.ArrRemoved.Count = 0 Then Exit Sub
        Dim myCon As myListViewItem
        For Each myCon In myWorkingSet.ArrRemoved
            remover(myCon)
        Next
    End Sub
    ''' <summary>
    ''' CheckOnGroupType gets its arguments swapped relative to JustAdded because here the listed
    ''' item is the group and MyItem the member; listed items that are not groups are skipped
    ''' silently, and the restriction check is on MyItem.
    ''' </summary>
    Private Function adder(ByVal myCon As myListViewItem) As Boolean
        Dim dirUser As DirectoryServices.DirectoryEntry = Nothing
        Try
            If blnIsRestricted(MyItem, StringTableOne.Text57) Then Exit Function
            Dim myCheck As New CheckOnGroupType(myCon, MyItem)
            If Not myCheck.StayInOnGroupType() Then Exit Function
            If Not myCon.IsGroup Then Exit Function
            If myWorkingSet.IsTestRun Then Exit Function
            ' Null user name and password with Secure authentication bind with the current user's
            ' credentials; the prefix replacement gives the path the LdapPrefix casing.
            dirUser = New DirectoryServices.DirectoryEntry(myCon.AdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, DirectoryServices.AuthenticationTypes.Secure)

            If adder(LocalizedStrings.strFrAdMembers, dirUser, myCon, MyItem) Then
                JustPurpose(myCon.AdsPath, myCon, LocalizedStrings.strFrAdMembers, myWorkingSet.IsFromRollback)
                adder = True
            End If
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        Finally
            ' Runs even when a check exits early, closing the connection only if one was opened.
            DoCloseEntry(dirUser)
        End Try
    End Function
    ''' <summary>
    ''' Mirror of adder(myCon) with the primary-group check in place of the group-type check;
    ''' blnIsPrimaryGroup gets the group as its first argument.
    ''' </summary>
    Private Function remover(ByVal myCon As myListViewItem) As Boolean
        Dim dirUser As DirectoryServices.DirectoryEntry = Nothing
        Try
            If blnIsRestricted(MyItem, StringTableOne.Text34) Then Exit Function
            If blnIsPrimaryGroup(myCon, MyItem) Then Exit Function
            If Not myCon.IsGroup Then Exit Function
            If myWorkingSet.IsTestRun Then Exit Function
            dirUser = New DirectoryServices.DirectoryEntry(myCon.AdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, DirectoryServices.AuthenticationTypes.Secure)
            If remover(LocalizedStrings.strFrAdMembers, dirUser, myCon, MyItem) Then
                JustPurpose(myCon.AdsPath, myCon, LocalizedStrings.strFrAdMembers, myWorkingSet.IsFromRollback)
                remover = True
            End If
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        Finally
            DoCloseEntry(dirUser)
        End Try
    End Function
    ''' <summary>
    ''' Delivery and delegate lists, only for users, groups, contacts and dynamic distribution
    ''' lists; the working set's identifier names the attribute written.
    ''' </summary>
    Private Sub RedSendBehalf()
        If Not (myWorkingSet.Identifier = LocalizedStrings.strFrAcceptmessagesonlyfrom _
        Or myWorkingSet.Identifier = LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept _
        Or myWorkingSet.Identifier = LocalizedStrings.strFrSendonbehalf) Then Exit Sub
        If Not (MyItem.IsUser Or MyItem.IsGroup Or MyItem.IsContact Or MyItem.IsDynamicDistributionList) Then Exit Sub
        DoAddedSendBehalf()
        DoRemovedSendBehalf()
        FinChange()
    End Sub
    Private Function DoAddedSendBehalf() As Boolean
        If myWorkingSet.ArrAdded.Count = 0 Then Exit Function

        Dim lvItem As myListViewItem
        For Each lvItem In myWorkingSet.ArrAdded
            JustAddedBehalf(lvItem)
        Next
    End Function
    Private Sub DoRemovedSendBehalf()
        If myWorkingSet.ArrRemoved.Count = 0 Then Exit Sub

        Dim lvItem As myListViewItem
        For Each lvItem In myWorkingSet.ArrRemoved
            JustRemovedBehalf(lvItem)
        Next
    End Sub
    ''' <summary>
    ''' Additions must pass the profile restriction, not be the item itself, share its DNS domain,
    ''' be an Exchange-enabled user for send-on-behalf and Exchange-enabled for the accept lists.
    ''' Removals only check the restriction, so an entry that could not be added can still be
    ''' removed.
    ''' </summary>
    Private Sub JustAddedBehalf(ByVal myCon As myListViewItem)
        If blnIsRestricted(myCon, StringTableOne.Text57) Then Exit Sub
        If Not ObjIsOk(MyItem, myCon) Then Exit Sub
        If blnIsInvalidDelegate(myCon) Then Exit Sub
        If blnIsNotAcceptRecipient(myCon) Then Exit Sub
        If myWorkingSet.IsTestRun Then Exit Sub
        adder(myWorkingSet.Identifier, myWorkingSet.Conn, MyItem, myCon)
    End Sub
    Private Sub JustRemovedBehalf(ByVal myCon As myListViewItem)
        If blnIsRestricted(myCon, StringTableOne.Text34) Then Exit Sub
        If myWorkingSet.IsTestRun Then Exit Sub
        remover(myWorkingSet.Identifier, myWorkingSet.Conn, MyItem, myCon)
    End Sub
    ''' <summary>
    ''' Uses the same path substitution as the inline connections in adder and remover. The caller
    ''' owns the returned entry and has to close it.
    ''' </summary>
    Private Function GetDirConn(ByVal myCon As myListViewItem) As DirectoryServices.DirectoryEntry
        Return New DirectoryServices.DirectoryEntry(myCon.AdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, DirectoryServices.AuthenticationTypes.Secure)
    End Function
    ''' <summary>
    ''' Two attempts gated by blnIsOtherForest in opposite senses, so exactly one does any work:
    ''' SendIsNew within the forest, SendAuditMail across forests. Returns False in test runs, for
    ''' Nothing and when the attempt fails.
    ''' </summary>
    Private Function adder(ByVal strAttr As String, _
    ByVal dirMail As DirectoryServices.DirectoryEntry, _
    ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        If myWorkingSet.IsTestRun Then Exit Function
        If myCon Is Nothing Then Exit Function
        If SendIsNew(strAttr, dirMail, MyItem, myCon) Then
            Return True
        End If
        If SendAuditMail(strAttr, dirMail, MyItem, myCon) Then Return True
    End Function
    ''' <summary>
    ''' Adds myCon's DN to the property named by AddProp for strAttr, commits, then waits for the
    ''' change to show in memberOf.
    ''' </summary>
    Private Function SendIsNew(ByVal strAttr As String, _
    ByVal dirMail As DirectoryServices.DirectoryEntry, _
    ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        Try
            If blnIsOtherForest(MyItem, myCon) Then Exit Function
            dirMail.Properties(New AddProp(strAttr).PropName).Add(myCon.DistinguishedName)
            dirMail.CommitChanges()

            'wait until the new membership shows up
            CaseMailIsStillOnCache(dirMail.Path, myCon.DistinguishedName)

            myWorkingSet.IsChanged = True
            Return True

        Catch ex As Exception
            ' The empty branches only select which helper reported the error; anything unmatched
            ' goes to ErrControl, and every path here returns False.
            If AddAccessIsDenied(ex.Message, myCon, MyItem) Then
            ElseIf AddObjectNotFound(ex.Message, myCon, MyItem) Then
            Else
                Dim errControl As New ErrControl(ex)
                errControl.FormErCon()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Cross-forest add: binds the member through a path of StringResources2.SidBindPrefix, its SID
    ''' and a closing bracket, and calls the ADSI method named by WmiAdsiNames.AddMethod; no wait
    ''' follows.
    ''' </summary>
    Private Function SendAuditMail(ByVal strAttr As String, _
    ByVal dirMail As DirectoryServices.DirectoryEntry, _
    ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        Try
            If Not blnIsOtherForest(MyItem, myCon) Then Exit Function
            dirMail.Invoke(WmiAdsiNames.AddMethod, StringResources2.SidBindPrefix + myCon.SID _
                                              + Separators.CloseBracket)
            myWorkingSet.IsChanged = True
            Return True
        Catch ex As Exception
            If AddAccessIsDenied(ex.Message, myCon, MyItem) Then
            ElseIf AddObjectNotFound(ex.Message, myCon, MyItem) Then
            Else
                Dim errControl As New ErrControl(ex)
                errControl.FormErCon()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Polls only when group and member are in different DNS domains and the group is not the
    ''' edited item. Each round reads the member's memberOf through a new ADEntry; it stops once the
    ''' group's DN is present or after NumericLimits.ValueLowerC rounds, sleeping
    ''' NumericLimits.ValueUpperB milliseconds between rounds on the calling thread. Running out of
    ''' rounds returns silently.
    ''' </summary>
    Private Sub CaseMailIsStillOnCache(ByVal strLdapConIdx As String, ByVal strDn As String)
        Dim i As Integer
        If LdapIsFromSameDomain(strLdapConIdx, strDn) Then Exit Sub
        If MyItem.AdsPath = strLdapConIdx Then Exit Sub
        Do Until i = NumericLimits.ValueLowerC _
        Or blnIsInStrArr(New ADDomain().GetDistNameFromAdsPath(strLdapConIdx), _
        New ADEntry(New ADDomain().GetAdsPathFromDistName(strDn)).RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True))
            Thread.Sleep(NumericLimits.ValueUpperB)
            i += 1
        Loop

    End Sub
    ''' <summary>
    ''' Case-insensitive by upper-casing both sides; the default False for an empty list.
    ''' </summary>
    Private Function blnIsInStrArr(ByVal strCon As String, ByVal arrCon As ArrayList) As Boolean
        Dim strEle As String
        For Each strEle In arrCon
            If strEle.ToUpper(CultureInfo.CurrentCulture) = strCon.ToUpper(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Mirror of adder: RemoveInSameForest or RemoveFromOtherForest, exactly one of which acts.
    ''' </summary>
    Private Function remover(ByVal strAdP As String, _
    ByVal dirMail As DirectoryServices.DirectoryEntry, _
    ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        If myWorkingSet.IsTestRun Then Exit Function
        If myCon Is Nothing Then Exit Function
        If RemoveInSameForest(strAdP, dirMail, MyItem, myCon) Then
            Return True
        End If
        If RemoveFromOtherForest(strAdP, dirMail, MyItem, myCon) Then Return True
    End Function
    ''' <summary>
    ''' Removes the DN from the property and then waits until memberOf no longer lists the group.
    ''' </summary>
    Private Function RemoveInSameForest(ByVal strAttr As String, _
    ByVal dirMail As DirectoryServices.DirectoryEntry, _
    ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        Try
            If blnIsOtherForest(MyItem, myCon) Then Exit Function
            dirMail.Properties(New AddProp(strAttr).PropName).Remove(myCon.DistinguishedName)
            dirMail.CommitChanges()

            'wait until the removed membership is gone
            CaseMailIsStillOnCacheRemoved(dirMail.Path, myCon.DistinguishedName)

            myWorkingSet.IsChanged = True
            Return True
        Catch ex As Exception
            If RemoveAccessIsDenied(ex.Message, myCon, MyItem) Then
            ElseIf RemoveObjectNotFound(ex.Message, myCon, MyItem) Then
            Else
                Dim errControl As New ErrControl(ex)
                errControl.FormErCon()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Cross-forest removal by the same SID binding, through the ADSI method named by
    ''' WmiAdsiNames.RemoveMethod.
    ''' </summary>
    Private Function RemoveFromOtherForest(ByVal strAttr As String, _
    ByVal dirMail As DirectoryServices.DirectoryEntry, _
    ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        Try
            If Not blnIsOtherForest(MyItem, myCon) Then Exit Function
            dirMail.Invoke(WmiAdsiNames.RemoveMethod, StringResources2.SidBindPrefix + myCon.SID _
                                              + Separators.CloseBracket)
            myWorkingSet.IsChanged = True

            Return True
        Catch ex As Exception

            If RemoveAccessIsDenied(ex.Message, myCon, MyItem) Then
            ElseIf RemoveObjectNotFound(ex.Message, myCon, MyItem) Then
            Else
                Dim errControl As New ErrControl(ex)
                errControl.FormErCon()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Same gates and limits as CaseMailIsStillOnCache, but stops when the group's DN is absent
    ''' from memberOf.
    ''' </summary>
    Private Sub CaseMailIsStillOnCacheRemoved(ByVal strLdapConIdx As String, ByVal strDn As String)
        Dim i As Integer
        If LdapIsFromSameDomain(strLdapConIdx, strDn) Then Exit Sub
        If MyItem.AdsPath = strLdapConIdx Then Exit Sub
        Do Until i = NumericLimits.ValueLowerC _
        Or blnIsNotInStrArr(New ADDomain().GetDistNameFromAdsPath(strLdapConIdx), _
        New ADEntry(New ADDomain().GetAdsPathFromDistName(strDn)).RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True))
            Thread.Sleep(NumericLimits.ValueUpperB)
            i += 1
        Loop
    End Sub
    ''' <summary>
    ''' Inverse of blnIsInStrArr, so an empty list gives True.
    ''' </summary>
    Private Function blnIsNotInStrArr(ByVal strCon As String, ByVal arrCon As ArrayList) As Boolean
        Dim strEle As String
        For Each strEle In arrCon
            If strEle.ToUpper(CultureInfo.CurrentCulture) = strCon.ToUpper(CultureInfo.CurrentCulture) Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Cross-forest only when both the DNS domain and the forest DNS domain differ, so two domains
    ''' of one forest use the DN path; both comparisons are case-sensitive.
    ''' </summary>
    Private Function blnIsOtherForest(ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        If MyItem.AddDomain.DnsDomain = myCon.AddDomain.DnsDomain Then Exit Function
        If MyItem.AddDomain.ForestDnsDomain = myCon.AddDomain.ForestDnsDomain Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' Undo entry: skipped when notifications are off and for the member's domain's Domain
    ''' Computers and Domain Users groups, matched by SID. It reads strAttr from myCon's path now,
    ''' after the write, and queues it in ListCaches.Cache2 under strAdsPath.
    ''' </summary>
    Private Sub JustPurpose(ByVal strAdsPath As String, _
    ByVal myCon As myListViewItem, _
    ByVal strAttr As String, _
    ByVal blnIsFromRollback As Boolean)
        If mblIsDoNotNotify Then Exit Sub
        If myCon.SID = myCon.AddDomain.DomainComputers.SID Or myCon.SID = myCon.AddDomain.DomainUsers.SID Then Exit Sub
        Dim myAdjust As New AddAdjust(New AddProp(strAttr), New ADEntry(myCon.AdsPath).RetAttrToString(strAttr))
        myAdjust.AdsPath = strAdsPath
        myAdjust.IsAttribute = True
        ListCaches.Cache2.Add(myAdjust)
    End Sub
    ''' <summary>
    ''' At most one message per call, since only one write path matches the identifier; it pairs
    ''' OldValue, stripped of the message strings but never merged, with the value re-read from the
    ''' directory now.
    ''' </summary>
    Private Sub FinChange()
        If mblIsDoNotNotify Then Exit Sub
        If Not myWorkingSet.IsChanged Then Exit Sub
        Dim myMessaging As New Messaging(myWorkingSet.Identifier, _
        MyItem.Text, _
        myWorkingSet.OldValue, _
        New ADEntry(MyItem.AdsPath).RetAttrToString(myWorkingSet.Identifier), _
        MyItem.ObjCategory, _
        StringTableOne.Text01, _
        MyItem.AddDomain.DnsDomain)

        myMessaging.DoAddMessage()
    End Sub
    ''' <summary>
    ''' Close then Dispose; Nothing is accepted because a Finally can run before any connection was
    ''' opened.
    ''' </summary>
    Private Sub DoCloseEntry(ByVal dirConn As DirectoryServices.DirectoryEntry)
        If dirConn Is Nothing Then Exit Sub
        dirConn.Close()
        dirConn.Dispose()
    End Sub
    Public Property CachedAdsPath() As String
        Get
            If strCachedAdsPath Is Nothing Then
                strCachedAdsPath = MyItem.AdsPath
            End If
            Return strCachedAdsPath
        End Get

        Set(ByVal value As String)
            strCachedAdsPath = value
        End Set
    End Property
    Private Function blnObjCatNotOk() As Boolean
        If Not (MyItem.IsUser Or MyItem.IsComputer Or MyItem.IsGroup Or MyItem.IsContact Or MyItem.IsForeignSecurityPrincipal Or MyItem.IsDynamicDistributionList) Then
            CreateFuncInterface(InterfaceStrings.strFrInterfaceisnotoftherightObjecttypetobechanged(MyItem.Text))
            Return True
        End If
    End Function
    ''' <summary>
    ''' Exact comparison of the two texts after stripping; see AddRem.
    ''' </summary>
    Private Function blnIsSame() As Boolean
        If myWorkingSet.OldValue = myWorkingSet.NewValue Then Return True
    End Function
    Private Function blnIsNotChanged() As Boolean
        If Not myWorkingSet.IsChanged Then Return True

    End Function
    ''' <summary>
    ''' The four error helpers share one shape: match a lower-cased fragment of the exception text,
    ''' report it and return True to mark it handled. When the list being processed holds more than
    ''' one item the message goes to the output box whatever the instance setting, so a batch does
    ''' not open one box per failure; a single failure follows mblIsToOutputBox.
    ''' </summary>
    Private Function RemoveAccessIsDenied(ByVal strCon As String, _
    ByVal MyList As myListViewItem, _
    ByVal MyItem As myListViewItem) As Boolean
        If Not strCon.ToString.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessIsDenied) Then Exit Function
        If myWorkingSet.ArrRemoved.Count > 1 Then
            [Interface](InterfaceStrings.strFrInterfacecouldnotberemovedfromAccessisdenied(MyList.Text, MyItem.Text), True)
        Else
            CreateFuncInterface(InterfaceStrings.strFrInterfacecouldnotberemovedfromAccessisdenied(MyList.Text, MyItem.Text))
        End If
        Return True
    End Function
    Private Function RemoveObjectNotFound(ByVal strCon As String, _
    ByVal MyList As myListViewItem, ByVal MyItem As myListViewItem) As Boolean
        If Not strCon.ToString.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.NoSuchObjectOnServer) Then Exit Function
        If myWorkingSet.ArrRemoved.Count > 1 Then
            [Interface](InterfaceStrings.strFrInterfacecouldnotberemovedfrom(MyList.Text, MyItem.Text), True)
        Else
            CreateFuncInterface(InterfaceStrings.strFrInterfacecouldnotberemovedfrom(MyList.Text, MyItem.Text))
        End If
        Return True
    End Function
    ''' <summary>
    ''' Counts ArrAdded rather than ArrRemoved to choose between output box and message box.
    ''' </summary>
    Private Function AddAccessIsDenied(ByVal strCon As String, _
    ByVal MyList As myListViewItem, _
    ByVal MyItem As myListViewItem) As Boolean
        If Not strCon.ToString.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessIsDenied) Then Exit Function
        If myWorkingSet.ArrAdded.Count > 1 Then
            [Interface](InterfaceStrings.strFrInterfacecouldnotbeaddedtoAccessisdenied(MyList.Text, MyItem.Text), True)
        Else
            CreateFuncInterface(InterfaceStrings.strFrInterfacecouldnotbeaddedtoAccessisdenied(MyList.Text, MyItem.Text))
        End If
        Return True
    End Function
    Private Function AddObjectNotFound(ByVal strCon As String, _
    ByVal MyList As myListViewItem, _
    ByVal MyItem As myListViewItem) As Boolean
        If Not strCon.ToString.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.NoSuchObjectOnServer) Then Exit Function
        If myWorkingSet.ArrAdded.Count > 1 Then
            [Interface](InterfaceStrings.strFrInterfacecouldnotbeaddedto(MyList.Text, MyItem.Text), True)
        Else
            CreateFuncInterface(InterfaceStrings.strFrInterfacecouldnotbeaddedto(MyList.Text, MyItem.Text))
        End If
        Return True
    End Function
    ''' <summary>
    ''' Applies only to send-on-behalf: the delegate must be Exchange-enabled and a user; OrElse
    ''' skips the user check once the Exchange check failed, so one message is shown.
    ''' </summary>
    Private Function blnIsInvalidDelegate(ByVal myCon As myListViewItem) As Boolean
        If myWorkingSet.Identifier _
        <> LocalizedStrings.strFrSendonbehalf Then Exit Function
        If blnIsNotExchange(myCon) OrElse blnIsNotUser(myCon) Then
            Return True
        End If
    End Function
    Private Function blnIsNotExchange(ByVal myCon As myListViewItem) As Boolean
        If Not myCon.IsExchange Then
            CreateFuncInterface(InterfaceStrings.strFrInterfaceisnotanExchangeEnabledObject(myCon.Text))
            Return True
        End If
    End Function
    Private Function blnIsNotUser(ByVal myCon As myListViewItem) As Boolean
        If Not myCon.IsUser Then
            CreateFuncInterface(InterfaceStrings.strFrInterfaceisnotofobjecttypeUser(myCon.Text))
            Return True
        End If
    End Function
    ''' <summary>
    ''' Applies only to the two accept-messages lists, which need an Exchange-enabled object but not
    ''' a user.
    ''' </summary>
    Private Function blnIsNotAcceptRecipient(ByVal myCon As myListViewItem) As Boolean
        If Not (myWorkingSet.Identifier = LocalizedStrings.strFrAcceptmessagesonlyfrom _
        Or myWorkingSet.Identifier = LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept) Then Exit Function
        If blnIsNotExchange(myCon) Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' Checked only for users and computers: reads the member's primary-group value, finds the
    ''' object in the member's domain whose name attribute matches it and compares its DN with
    ''' MyItem's, ignoring case. On any exception it reports and returns False, so removal goes
    ''' ahead.
    ''' </summary>
    Private Function blnIsPrimaryGroup(ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        Try
            If Not (myCon.IsUser OrElse myCon.IsComputer) Then Exit Function
            Dim strPrimarygr As String = _
            New ADEntry(myCon.AdsPath).RetAttrToString(LocalizedStrings.strFrPrimaryGroup)
            Dim strDNcon As String = New ADFind(myCon.AddDomain.LdapDom, StringTableTwo.Message03, LocalizedStrings.strFrAdName, strPrimarygr).FindOneRetAttrToString(LocalizedStrings.strFrDistinguishedName)
            If Not MyItem.DistinguishedName.ToLower(CultureInfo.CurrentCulture) = strDNcon.ToLower(CultureInfo.CurrentCulture) Then Exit Function
            CreateFuncInterface(InterfaceStrings.strFrInterfacecannotberemovedasaMemberfrombecauseisthePrimaryGroupof(myCon.Text, MyItem.Text, MyItem.Text, myCon.Text))
            Return True
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' True only when the item is not itself and both share a DNS domain, ignoring case; each
    ''' failure reports and returns False, as does an exception.
    ''' </summary>
    Private Function ObjIsOk(ByVal MyItem As myListViewItem, _
    ByVal myCon As myListViewItem) As Boolean
        Try
            If MyItem.AdsPath = myCon.AdsPath Then
                CreateFuncInterface(InterfaceStrings.strFrInterfacecouldnotbeaddedtoitself(myCon.Text))
                Exit Function
            End If
            If MyItem.AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) <> myCon.AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) Then

                CreateFuncInterface(InterfaceStrings.strFrInterfaceisfromanotherDomainandcannotbeadded(myCon.Text))
                Exit Function
            End If

            Return True
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Compares the DNS domains derived from the two paths; in both callers the second argument is
    ''' a DN.
    ''' </summary>
    Private Function LdapIsFromSameDomain(ByVal strLdapCon As String, ByVal strNamingLdapCon As String) As Boolean
        If Not New ADDomain().GetDomainFromPath(strLdapCon).DnsDomain = New ADDomain().GetDomainFromPath(strNamingLdapCon).DnsDomain Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' One-argument form, used for the edited object in AddRem, reports that its membership cannot
    ''' be changed; the two-argument form names the action text passed in.
    ''' </summary>
    Private Function blnIsRestricted(ByVal myCon As myListViewItem) As Boolean
        If Not New AppIsRestricted(myCon.AdsPath).GetIsRestricted() Then Exit Function
        CreateFuncInterface(InterfaceStrings.strFrInterfaceThemembershipofcannotbechangedduetoaccessrestrictionswhichhavebeensetbyprofile(myCon.Text, Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
        Return True
    End Function
    Private Function blnIsRestricted(ByVal myCon As myListViewItem, _
    ByVal strAttr As String) As Boolean
        If Not New AppIsRestricted(myCon.AdsPath).GetIsRestricted() Then Exit Function
        CreateFuncInterface(InterfaceStrings.strFrInterfacecannotbeduetoaccessrestrictionswhichhavebeensetbyprofile(myCon.Text, strAttr, Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
        Return True
    End Function
    ''' <summary>
    ''' Follows the instance's output setting; [Interface] lets the error helpers choose the target
    ''' per call.
    ''' </summary>
    Private Sub CreateFuncInterface(ByVal strCon As String)
        CreateFuncInterface(strCon, mblIsToOutputBox)
    End Sub
    Private Sub [Interface](ByVal strCon As String, ByVal blnIsToOutputBox As Boolean)
        CreateFuncInterface(strCon, blnIsToOutputBox)
    End Sub
    ''' <summary>
    ''' Silent when notifications are off. MsgToStrdat must set Message before PrintOut or MsgBox
    ''' read it, and only one of those two acts for a given flag.
    ''' </summary>
    Private Sub CreateFuncInterface(ByVal strCon As String, _
    ByVal blnIsToOutputBox As Boolean)
        If mblIsDoNotNotify Then Exit Sub
        ErrToStrdat()
        MsgToStrdat(strCon)
        PrintOut(blnIsToOutputBox)
        MsgBox(blnIsToOutputBox)
    End Sub
    Private Sub ErrToStrdat()
        ' Test runs mark the attribute's cell in the grid row.
        If Not myWorkingSet.IsTestRun Then Exit Sub
        myWorkingSet.Row.SetCellColor(myWorkingSet.Identifier)
    End Sub
    Private Sub MsgToStrdat(ByVal strCon As String)
        myWorkingSet.Message = strCon
        If Not myWorkingSet.IsTestRun Then Exit Sub
        ' Test-run messages are prefixed with the row number and AddProp's Identifier for the
        ' attribute, so a message on grid index 4 names row 5.
        myWorkingSet.Message = InterfaceStrings.strFrInterfaceOnrowforThreeTexts(myWorkingSet.IntRow.ToString, New AddProp(myWorkingSet.Identifier).Identifier, strCon)

    End Sub
    Private Sub PrintOut(ByVal blnIsToOutputBox As Boolean)
        If Not blnIsToOutputBox Then Exit Sub
        Dim MyOut As New WriteOutput
        MyOut.WriteToOutputBox(myWorkingSet.Message)
    End Sub
    ''' <summary>
    ''' Shares its name with the VB MsgBox function, so inside this class MsgBox(Boolean) calls this
    ''' method; it shows the message only when the output box is not used.
    ''' </summary>
    Private Sub MsgBox(ByVal blnIsToOutputBox As Boolean)
        If blnIsToOutputBox Then Exit Sub
        Dim myAsk As New MessageAsker(Nothing)
        myAsk.AskMessageBox(myWorkingSet.Message, InterfaceStrings2.strFrInterfaceInformation)
    End Sub
    ''' <summary>
    ''' Replaces (or, in add mode, extends) the attribute with strNewValue. Only the differences
    ''' against the directory are written.
    ''' </summary>
    Public Sub ChangeValue(ByVal strIdentifier As String, ByVal strNewValue As String, ByVal sIsAddInsteadOfReplace As Boolean)
        Try
            myWorkingSet = New WorkingSet(MyItem, strIdentifier, strNewValue, sIsAddInsteadOfReplace)
            AddRem()
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        Finally
            CloseEntry()
        End Try
    End Sub
    ''' <summary>
    ''' As above; the undo entry of the edited object is recorded under strAdsPath.
    ''' </summary>
    Public Sub ChangeValue(ByVal strAdsPath As String, ByVal strIdentifier As String, ByVal strNewValue As String, ByVal sIsAddInsteadOfReplace As Boolean)
        ' Stored in CachedAdsPath and kept for later calls on this instance.
        CachedAdsPath = strAdsPath
        ChangeValue(strIdentifier, strNewValue, sIsAddInsteadOfReplace)
    End Sub
    ''' <summary>
    ''' Applies every membership attribute the item carries (members, memberOf, the two
    ''' accept-messages lists, send-on-behalf). Each is diffed against the directory, so an
    ''' unchanged attribute writes nothing.
    ''' </summary>
    Public Sub ChangeAll(ByVal sIsAddInsteadOfReplace As Boolean)
        ' Each identifier gets a fresh working set and its own ChangeValue call, which catches its
        ' own errors, so one failure does not stop the others; identifiers without a sub-item on
        ' the item are skipped.
        For Each strIdentifier As String In New String() {LocalizedStrings.strFrAdMembers, LocalizedStrings.strFrAdMemberOf, _
        LocalizedStrings.strFrAcceptmessagesonlyfrom, LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, LocalizedStrings.strFrSendonbehalf}
            If Not MyItem.SubItemExists(strIdentifier) Then Continue For
            ChangeValue(strIdentifier, MyItem.GetValue(strIdentifier), sIsAddInsteadOfReplace)
        Next
    End Sub
    Public Sub ChangeAll(ByVal strAdsPath As String, ByVal sIsAddInsteadOfReplace As Boolean)
        CachedAdsPath = strAdsPath
        ChangeAll(sIsAddInsteadOfReplace)
    End Sub
    ''' <summary>
    ''' Adds one value (domain\name) to the attribute, without restriction check or undo entry.
    ''' </summary>
    Public Sub AddValue(ByVal strIdentifier As String, ByVal strValue As String)
        Try
            ' Add mode is forced, so the value is appended to the stored list: entries A and B
            ' with strValue C give A, B, C, and only C can be added.
            myWorkingSet = New WorkingSet(MyItem, strIdentifier, strValue, True)
            DoAdd()
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        Finally
            CloseEntry()
        End Try
    End Sub
    ''' <summary>
    ''' Removes one value (domain\name) from the attribute, without restriction check or undo
    ''' entry.
    ''' </summary>
    Public Sub RemoveValue(ByVal strIdentifier As String, ByVal strValue As String)
        Try
            ' Add mode is off and NewValue comes from ValueWithout; if strValue is not in the list
            ' the diff is empty and nothing is written.
            myWorkingSet = New WorkingSet(MyItem, strIdentifier, String.Empty, False)
            myWorkingSet.NewValue = ValueWithout(myWorkingSet.OldValue, strValue)
            DoAdd()
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        Finally
            CloseEntry()
        End Try
    End Sub
    ''' <summary>
    ''' Removes slItem from the attribute. True when the directory was changed.
    ''' </summary>
    Public Function Remove(ByVal strIdentifier As String, ByVal slItem As myListViewItem) As Boolean
        Try
            myWorkingSet = New WorkingSet(MyItem, strIdentifier, String.Empty, False)
            ' Locates the entry by slItem's domain\sam form; the result is False when nothing was
            ' written or on any error, since the Catch path leaves the default.
            myWorkingSet.NewValue = ValueWithout(myWorkingSet.OldValue, New Naming(slItem).ReturnDomainNamePlusSamAccountName())
            AddRem()
            Return myWorkingSet.IsChanged
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        Finally
            CloseEntry()
        End Try
    End Function
    ''' <summary>
    ''' Bulk test run: the same checks as a change, reported for row sRow, with nothing written.
    ''' </summary>
    Public Sub TestRun(ByVal strIdentifier As String, ByVal strOldValue As String, ByVal strNewValue As String, _
    ByVal sIsAddInsteadOfReplace As Boolean, ByVal sRow As myDataGridViewRow, ByVal strGroupType As String)
        Try
            ' IsTestRun makes every write path stop before the directory, while restriction, name
            ' resolution and type checks still run and report against sRow.
            myWorkingSet = New WorkingSet(MyItem, strIdentifier, strOldValue, strNewValue, sIsAddInsteadOfReplace, sRow, strGroupType)
            AddRem()
        Catch ex As Exception
            Dim errControl As New ErrControl(ex)
            errControl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The delimited value with every entry equal to strValue (ignoring case) left out.
    ''' </summary>
    Private Function ValueWithout(ByVal strOldValue As String, ByVal strValue As String) As String
        ' Empty entries are dropped too: entries "D\a", "D\b" and an empty one with strValue "d\A"
        ' give "D\b".
        Dim arrKeep As New List(Of String)
        For Each strEle As String In Split(strOldValue, Helpers.AppHelper.SettingInstringDelimiter)
            If strEle = String.Empty Then Continue For
            If String.Compare(strEle, strValue, True, CultureInfo.CurrentCulture) = 0 Then Continue For
            arrKeep.Add(strEle)
        Next
        Return String.Join(Helpers.AppHelper.SettingInstringDelimiter, arrKeep.ToArray())
    End Function
End Class
End Namespace

' Applies a requested change to one directory object's SID history, given the old and new values
' as delimited strings. A public entry point stores both strings in mData, which every private
' method reads, so it must run before any of them. The flow checks profile restrictions, turns
' bare names into domain-qualified names and then into SIDs, and splits both strings into lists of
' entries to add and to remove. Each entry to add passes a chain of checks before NoStrict writes
' it. A test run only runs the checks and reports problems against a grid row.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class ADSidHistory
    ''' <summary>
    ''' The destination object whose SID history is changed. It supplies the path, domain, category
    ''' and SID for every check.
    ''' </summary>
    Private mItem As myListViewItem
    ''' <summary>
    ''' Chooses where PropertyNotFound sends its messages: the output box when True, a message box
    ''' when False. The one-argument constructor leaves it False.
    ''' </summary>
    Private WriteToOutputbox As Boolean
    ''' <summary>
    ''' Per-call state, rebuilt by each public entry point. It is shared by the normalization, the
    ''' checks and the final reporting.
    ''' </summary>
    Private mData As Data

#Region "Sub New"
    Sub New(ByVal sDestinationItem As myListViewItem)
        mItem = sDestinationItem
    End Sub
    Sub New(ByVal sDestinationItem As myListViewItem, ByVal IsToOutputbox As Boolean)
        mItem = sDestinationItem
        WriteToOutputbox = IsToOutputbox
    End Sub
#End Region

#Region "CheckAdjust"
    ''' <summary>
    ''' Full run behind CompareAndChange. Each early Return still passes through Finally, but the
    ''' three Finally steps return at once unless IsChanged was set, so nothing is logged or queued
    ''' when no write succeeded.
    ''' </summary>
    Private Sub CheckAdjust()
        Try
            If IsRestricted() Then Return

            If ValueIsChanged() Then Return

            GetGroupType()
            PrepAdjust()

        Catch ex As Exception
            ' An exception is reported here rather than raised, and Finally still runs. The caller
            ' then sees whatever IsChanged held before the failure.
            Dim errKon As New ErrControl(ex)
            errKon.FormErCon()
        Finally
            AttributeNewValue()
            MessageAddAdjust()
            AddAdjust()
        End Try
    End Sub

    Private Sub GetGroupType()

        ' Skipped in a test run because the Data constructor for TestRun already takes the group
        ' type from the row.
        If (mData.IsTestRun) Then Return

        If mItem.IsGroup = False Then Return

        ' Stored so that CheckGroupType can compare each source group against the destination's
        ' group type.
        mData.GroupType = New ADEntry(mItem.AdsPath).RetAttrToString(LocalizedStrings.strFrGroupType)
    End Sub
    Private Sub AttributeNewValue()

        If (mData.IsTestRun) Then Return

        If Not mData.IsChanged Then Return
        ' Reads the value back from the directory after the write. The log and the queued
        ' adjustment therefore show what was stored, not the requested string.
        mData.NewValue = New ADEntry(mItem.AdsPath).RetAttrToString(LocalizedStrings.strFrSIDHistory)
    End Sub

    Private Sub MessageAddAdjust()

        If (mData.IsTestRun) Then Return

        If Not mData.IsChanged Then Return

        ' Uses OldValue, the untouched input, because PrepAdjust rewrites OldString into SID form.
        Dim myAddAdjust As New Messaging(LocalizedStrings.strFrSIDHistory, mItem.Text, mData.OldValue, mData.NewValue, _
        mItem.ObjCategory, StringTableOne.Text01, mItem.AddDomain.DnsDomain)
        myAddAdjust.DoAddMessage()
    End Sub

    Private Sub AddAdjust()

        If (mData.IsTestRun) Then Return

        If Not mData.IsChanged Then Return

        Dim pAddAdjust As New AddAdjust(New AddProp(LocalizedStrings.strFrSIDHistory), mData.NewValue)
        pAddAdjust.AdsPath = mItem.AdsPath
        pAddAdjust.IsAttribute = True

        ' Queued only after a successful write, with the re-read value and flagged as an
        ' attribute.
        ListCaches.Cache2.Add(pAddAdjust)
    End Sub
#End Region

#Region "Prep"
    ''' <summary>
    ''' Test-run counterpart of CheckAdjust. It skips GetGroupType and has no Finally block, so
    ''' nothing is read back, logged or queued.
    ''' </summary>
    Private Sub NewCheckAdjust()
        Try
            If IsRestricted() Then Return

            If ValueIsChanged() Then Return

            PrepAdjust()

        Catch ex As Exception
            Dim errKon As New ErrControl(ex)
            errKon.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. The old string is put into SID form, then the new string gets domain
    ''' prefixes, is checked for unknown domains and is put into SID form too. Only after that can
    ''' the two be compared entry by entry.
    ''' </summary>
    Private Sub PrepAdjust()

        mData.OldString = ReplaceNAwithSID(mData.OldString)
        mData.NewString = AddDomNameToStr(mData.NewString)
        CheckNewDomains()
        ' Domain prefixes must be added before this call, because ReplaceOne only matches entries
        ' that begin with a known domain name and the separator.
        mData.NewString = ReplaceNAwithSID(mData.NewString)


        ' A second equality check on the normalized strings. For example, old "DOM" + separator +
        ' "alice" and new "alice" both become the same SID here, so nothing is done.
        If (ValueIsChanged()) Then Return
        StringToArrays()


        ' Stops when the two lists hold the same entries, for example when only their order
        ' differed.
        If (CheckForChanges()) Then Return
        PrepChanges()

    End Sub

    ''' <summary>
    ''' Entries that already start with a known domain SID, or already contain the domain separator,
    ''' are kept as they are. Bare names get the destination's domain name prepended, so "alice"
    ''' becomes the destination DomainName, the separator, then "alice". Empty segments are kept, so
    ''' the delimiter layout does not change.
    ''' </summary>
    Private Function AddDomNameToStr(ByVal str As String) As String
        If (str = String.Empty) Then Return str

        Dim Value As String
        Dim parts() As String = Split(str, Helpers.AppHelper.SettingInstringDelimiter)

        For i As Integer = 0 To parts.Length - 1
            value = parts(i)
            If (value = String.Empty) Then Continue For
            If (CheckForSID(value)) Then Continue For

            parts(i) = AddDomain(value)

        Next

        Return Join(parts, Helpers.AppHelper.SettingInstringDelimiter)

    End Function

    Private Function AddDomain(ByVal str As String) As String
        If (str = String.Empty) Then Return str
        If (str.Contains(Separators.DomainSeparator)) Then Return str

        str = mItem.AddDomain.DomainName & Separators.DomainSeparator & str

        Return str
    End Function

    ''' <summary>
    ''' Reports each non-SID entry whose prefix matches no known domain. It only reports and does
    ''' not stop the run, so such an entry goes on and is caught again later in AddSid.
    ''' </summary>
    Private Sub CheckNewDomains()
        If (mData.NewString = String.Empty) Then Return
        Dim value As String

        For Each value In Split(mData.NewString, Helpers.AppHelper.SettingInstringDelimiter)
            If (value = String.Empty) Then Continue For
            If (CheckForSID(value)) Then Continue For

            NewDomainCheck(value)

        Next
    End Sub
    Private Sub NewDomainCheck(ByVal str As String)
        Dim pAddDomain As AddDomain
        For Each pAddDomain In Helpers.AppHelper.ArrDomains
            ' Both sides are lowercased, so the match ignores case. The separator is part of the
            ' prefix, so a domain name that only begins another name does not match.
            If str.ToLower(CultureInfo.CurrentCulture) _
                .StartsWith((pAddDomain.DomainName & Separators.DomainSeparator).ToLower(CultureInfo.CurrentCulture)) Then Return
        Next
        PropertyNotFound(InterfaceStrings.strFrInterfacethedomaindoesnotexist(str))

    End Sub

    ''' <summary>
    ''' Case-insensitive prefix match against every known domain SID. It returns False when no
    ''' domain matches or when the input is empty.
    ''' </summary>
    Private Function CheckForSID(ByVal strSID As String) As Boolean
        If (strSID = String.Empty) Then Return Nothing

        Dim pAddDomain As AddDomain
        For Each pAddDomain In Helpers.AppHelper.ArrDomains
            If (strSID.ToLower(CultureInfo.CurrentCulture) _
                .StartsWith(pAddDomain.SID.ToLower(CultureInfo.CurrentCulture))) Then

                Return True
            End If
        Next
    End Function


    ''' <summary>
    ''' Swaps each domain-qualified name for its SID. Entries that are already SIDs, empty, or
    ''' cannot be resolved stay as text.
    ''' </summary>
    Private Function ReplaceNAwithSID(ByVal str As String) As String
        If (str = String.Empty) Then Return str

        Dim value As String
        Dim parts() As String = Split(str, Helpers.AppHelper.SettingInstringDelimiter)

        For i As Integer = 0 To parts.Length - 1
            value = parts(i)
            If (value = String.Empty) Then Continue For
            If (CheckForSID(value)) Then Continue For

            ' The value and the string are the same here, so a successful lookup replaces the
            ' whole entry with the SID.
            parts(i) = ReplaceOne(value, value)

        Next

        Return Join(parts, Helpers.AppHelper.SettingInstringDelimiter)
    End Function

    Private Function ReplaceOne(ByVal value As String, ByVal str As String) As String
        Dim sSid As String = String.Empty
        Dim pAddDomain As AddDomain

        ' Only the first domain whose name and separator prefix the value is tried. If Naming
        ' returns no SID, the entry is returned unchanged.
        For Each pAddDomain In Helpers.AppHelper.ArrDomains
            If value.ToLower(CultureInfo.CurrentCulture) _
                .StartsWith((pAddDomain.DomainName & Separators.DomainSeparator).ToLower(CultureInfo.CurrentCulture)) Then

                If str = String.Empty Then Return str

                Dim myNaming As New Naming(value)
                sSid = myNaming.ReturnSID

                If (sSid = String.Empty) Then Return str

                str = str.Replace(value, sSid)
                Return str

            End If
        Next

        Return str
    End Function

    ''' <summary>
    ''' Returns the entries of the first list that are missing from the second, without duplicates.
    ''' ArrayList.Contains compares strings case-sensitively. StringToArrays calls it both ways:
    ''' with old {A,B} and new {B,C,C} it gives add {C} and remove {A}.
    ''' </summary>
    Private Function ArrAdd(ByVal arrNew As ArrayList, ByVal arrOld As ArrayList) As ArrayList
        Dim arr As New ArrayList

        Try
            For Each value As String In arrNew
                If (arrOld.Contains(value)) Then Continue For
                If arr.Contains(value) Then Continue For

                arr.Add(value)
            Next

        Catch ex As Exception
            Dim errKon As New ErrControl(ex)
            errKon.FormErCon()
        End Try

        Return arr

    End Function
    ''' <summary>
    ''' Empty segments are dropped, so doubled or trailing delimiters produce no entries.
    ''' </summary>
    Private Function ArrToStringArray(ByVal str As String) As ArrayList
        Dim arr As New ArrayList
        Dim strArr() As String
        Dim value As String

        Try
            strArr = Split(str, Helpers.AppHelper.SettingInstringDelimiter)
            For Each value In strArr
                If (value = String.Empty) Then Continue For
                arr.Add(value)
            Next

        Catch ex As Exception
            Dim errKon As New ErrControl(ex)
            errKon.FormErCon()
        End Try

        Return arr

    End Function
#End Region

#Region "Checks"
    Private Sub StringToArrays()
        mData.ArrOld = ArrToStringArray(mData.OldString)
        mData.ArrNew = ArrToStringArray(mData.NewString)

        mData.ArrAdd = ArrAdd(mData.ArrNew, mData.ArrOld)
        mData.ArrRemove = ArrAdd(mData.ArrOld, mData.ArrNew)
    End Sub
    ''' <summary>
    ''' Adds run before removals. Either one that writes successfully sets IsChanged, and a later
    ''' failure does not clear it.
    ''' </summary>
    Private Sub PrepChanges()
        AddSids()
        RemoveSids()
    End Sub

    ''' <summary>
    ''' These three checks stop every add at once: there is nothing to add, the destination itself
    ''' has a well-known SID, or the user is not a domain administrator. They also run in a test run
    ''' and report there.
    ''' </summary>
    Private Sub AddSids()
        If (mData.ArrAdd.Count = 0) Then Return
        If KnownSids() Then Return
        If AllNotAdmin() Then Return

        Dim value As String

        For Each value In mData.ArrAdd
            AddSid(value)
        Next
    End Sub

    ''' <summary>
    ''' The checks run in a fixed order, and the first one that fails reports and skips only this
    ''' entry. Domain is checked before forest, so a source in the same domain gets the more
    ''' specific message.
    ''' </summary>
    Private Sub AddSid(ByVal sid As String)
        If sid = String.Empty Then Return
        ' Despite the name, True means reject. The entry is neither a known-domain SID nor a name
        ' with the domain separator.
        If IsSID(sid) Then Return
        Dim SourceItem As myListViewItem = ItemFromSIDH(sid)
        If ItemNotFound(sid, SourceItem) Then Return
        If CheckDomain(SourceItem) Then Return
        If CheckForest(SourceItem) Then Return
        If CheckObjCategory(SourceItem) Then Return
        If CheckGroupType(SourceItem) Then Return
        If CheckWellKnown(SourceItem) Then Return
        If SidAlreadyExists(SourceItem) Then Return
        AlreadyAddedSIDH(SourceItem)
    End Sub

    ''' <summary>
    ''' A value that starts with a known domain SID is searched by objectSID in that domain.
    ''' Anything else, or a SID search that finds nothing, falls back to resolution through Naming.
    ''' </summary>
    Private Function ItemFromSIDH(ByVal sSid As String) As myListViewItem
        Dim ret As myListViewItem = ItemFromDomainSid(sSid)

        If ret Is Nothing Then ret = FromSIDHNaming(sSid)

        Return ret
    End Function
    Private Function ItemFromDomainSid(ByVal sSid As String) As myListViewItem
        Dim ret As myListViewItem = Nothing
        Dim pAddDomain As AddDomain

        ' Returns after the first domain whose SID prefixes the value, even when the search there
        ' finds nothing, so no other domain is searched.
        For Each pAddDomain In Helpers.AppHelper.ArrDomains
            If sSid.ToLower(CultureInfo.CurrentCulture) _
                .StartsWith(pAddDomain.SID.ToLower(CultureInfo.CurrentCulture)) Then

                Dim myADFind As New ADFind(pAddDomain.LdapDom, String.Empty, _
                LocalizedStrings.strFrObjectSID, sSid)

                ret = myADFind.FindOneRetItem
                Return ret
            End If
        Next

        Return ret
    End Function
    Private Function FromSIDHNaming(ByVal sSid As String) As myListViewItem
        Dim myNaming As New Naming(sSid)
        Return myNaming.ReturnItem
    End Function

    ''' <summary>
    ''' This is where an add is finally written, and in a test run it stops here. IsChanged is set
    ''' only when NoStrict reports success.
    ''' </summary>
    Private Sub AlreadyAddedSIDH(ByVal SourceItem As myListViewItem)
        If (mData.IsTestRun) Then Return
        Dim pWorkingSet As New WorkingSet(SourceItem, mItem)

        If (AddToSIDHFail(pWorkingSet)) Then Return

        If (Not NoStrict.AddToSidHistory(pWorkingSet, WriteToOutputbox)) Then Return
        mData.IsChanged = True
    End Sub

    Private Sub RemoveSids()
        If (mData.IsTestRun) Then Return
        ' In add-only mode, entries missing from the new value are kept, not removed. The whole
        ' remove list goes to NoStrict in one call.
        If mData.IsAddInsteadOfReplace Then Return
        If mData.ArrRemove.Count = 0 Then Return

        If Not NoStrict.RemoveFromSidHistory(mData.ArrRemove, mItem.AdsPath) Then Return
        mData.IsChanged = True

    End Sub
#End Region

#Region "If"
    ''' <summary>
    ''' Despite the name, this returns True when the two strings are equal, ignoring case. Every
    ''' caller treats True as "nothing to do".
    ''' </summary>
    Private Function ValueIsChanged() As Boolean
        If mData.OldString.ToLower(CultureInfo.CurrentCulture) _
        = mData.NewString.ToLower(CultureInfo.CurrentCulture) Then

            Return True
        End If
    End Function

    Private Function CheckForChanges() As Boolean
        If mData.ArrAdd.Count = 0 AndAlso mData.ArrRemove.Count = 0 Then Return True
    End Function

    Private Function ItemNotFound(ByVal sid As String, ByVal pItem As myListViewItem) As Boolean
        If pItem Is Nothing Then
            PropertyNotFound(InterfaceStrings.strFrInterfacewasnotfound(sid))
            Return True
        End If
    End Function

    Private Function CheckObjCategory(ByVal pItem As myListViewItem) As Boolean
        If pItem.ObjCategory <> mItem.ObjCategory Then
            PropertyNotFound(InterfaceStrings.strFrInterfaceASIDfromanobjectofanothertypecannotbeimported(pItem.ObjCategory))
            Return True
        End If
    End Function

    Private Function CheckGroupType(ByVal pItem As myListViewItem) As Boolean
        If pItem.IsGroup Then
            If mItem.IsGroup Then
                ' Reads the source group's group type fresh from the directory and compares it
                ' with mData.GroupType. In a test run that value comes from the grid row. The
                ' message shows the item's GroupType property instead.
                If New ADEntry(pItem.AdsPath).RetAttrToString(LocalizedStrings.strFrGroupType) <> mData.GroupType Then
                    PropertyNotFound(InterfaceStrings.strFrInterfaceTheSIDfromagroupwithanotherGroupTypecannotbeimported(pItem.GroupType))
                    Return True
                End If
            End If
        End If
    End Function

    Private Function CheckDomain(ByVal pItem As myListViewItem) As Boolean
        If pItem.AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) _
        = mItem.AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) Then

            PropertyNotFound(InterfaceStrings.strFrInterfaceASIDfromthesamedomaincannotbeimported)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Reached only for a source in another domain. It rejects a source whose forest root DNS name
    ''' matches the destination's.
    ''' </summary>
    Private Function CheckForest(ByVal pItem As myListViewItem) As Boolean
        If pItem.AddDomain.ForestDnsDomain.ToLower(CultureInfo.CurrentCulture) _
        = mItem.AddDomain.ForestDnsDomain.ToLower(CultureInfo.CurrentCulture) Then

            PropertyNotFound(InterfaceStrings.strFrInterfaceASIDfromanotherdomaininthesameforestcannotbeimported)
            Return True
        End If
    End Function

    Private Function CheckWellKnown(ByVal pItem As myListViewItem) As Boolean
        Dim pAddKnownSids As AddKnownSids
        For Each pAddKnownSids In Arrs.ArrKnownSids
            If pAddKnownSids.SID.ToLower(CultureInfo.CurrentCulture) = pItem.SID.ToLower(CultureInfo.CurrentCulture) Then
                PropertyNotFound(InterfaceStrings.strFrInterfaceAwellknownSIDcannotbeimported)
                Return True
            End If
        Next
    End Function

    Private Function SidAlreadyExists(ByVal pItem As myListViewItem) As Boolean
        ' Searches the destination domain for any object of the source's category that already
        ' holds the source SID in its SID history.
        If New ADFind(mItem.AddDomain.LdapDom, pItem.ObjCategory, LocalizedStrings.strFrSIDHistory, pItem.SID).FindOneCheckExists Then
            PropertyNotFound(InterfaceStrings.strFrInterfacehasalreadybeenaddedtoanotherobjectindomain( _
            New Naming(pItem).ReturnDomainNamePlusSamAccountName, mItem.AddDomain.DnsDomain))
            Return True
        End If
    End Function

    Private Function KnownSids() As Boolean
        Dim pAddKnownSids As AddKnownSids
        For Each pAddKnownSids In Arrs.ArrKnownSids
            ' Compares the destination's own SID, unlike CheckWellKnown, which compares the
            ' source's SID.
            If pAddKnownSids.SID.ToLower(CultureInfo.CurrentCulture) = mItem.SID.ToLower(CultureInfo.CurrentCulture) Then
                PropertyNotFound(InterfaceStrings.strFrInterfaceAwellknownSIDcannotbeadjusted)
                Return True
            End If
        Next
    End Function

    Private Function AllNotAdmin() As Boolean
        If Not Helpers.AppHelper.AppUser.IsMemberOfDomainAdmins Then
            PropertyNotFound(InterfaceStrings.strFrInterfaceYouarenotrunningunderDomainAdmincredentialssoSIDHistoriescannotbeadjustedRestartthistoolviaRunAswithDomainAdministratorrights)
            Return True
        End If
    End Function

    Private Function IsSID(ByVal sid As String) As Boolean
        Dim pAddDomain As AddDomain
        For Each pAddDomain In Helpers.AppHelper.ArrDomains
            If sid.ToLower(CultureInfo.CurrentCulture) _
                .StartsWith(pAddDomain.SID.ToLower(CultureInfo.CurrentCulture)) Then Return False
        Next

        If Not sid.Contains(Separators.DomainSeparator) Then
            PropertyNotFound(InterfaceStrings.strFrInterfaceTheinputstringmustbeeitheraSID( _
            New AddProp(LocalizedStrings.strFrAdName).Identifier, New AddProp(LocalizedStrings.strFrAdName).Identifier, _
            New AddProp(LocalizedStrings.strFrSamAccountName).Identifier, New AddProp(LocalizedStrings.strFrSamAccountName).Identifier))
            Return True
        End If
    End Function

    ''' <summary>
    ''' All six WorkingSet fields must be filled. Any one left empty stops the write: for example, a
    ''' domain with no domain controllers, or a source without a readable account name.
    ''' </summary>
    Private Function AddToSIDHFail(ByVal pWorkingSet As WorkingSet) As Boolean
        If pWorkingSet.SourceDomain = String.Empty Or pWorkingSet.DestinationDomain = String.Empty _
        Or pWorkingSet.SourceDomainController = String.Empty Or pWorkingSet.DestinationDomainController = String.Empty _
        Or pWorkingSet.SourceSamAccountName = String.Empty Or pWorkingSet.DestinationSamAccountName = String.Empty Then

            PropertyNotFound(InterfaceStrings.strFrInterfaceNotenoughthedataisgatheredtocompletetheprocess)
            Return True
        End If
    End Function

    Private Function IsRestricted() As Boolean
        If New AppIsRestricted(mItem.AdsPath).GetIsRestricted Then
            PropertyNotFound(InterfaceStrings.strFrInterfaceTheSIDhistoryofcannotbechangedduetoaccessrestrictionswhichhavebeensetbyprofile( _
            mItem.Text, Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
            Return True
        End If
    End Function
#End Region

#Region "Public"
    ''' <summary>
    ''' Writes the SID history only when the new value differs from the old one; True when the
    ''' directory was changed.
    ''' </summary>
    Public Function CompareAndChange(ByVal strOld As String, ByVal strNew As String) As Boolean
        mData = New Data(strOld, strNew)
        CheckAdjust()
        Return mData.IsChanged
    End Function
    Public Function CompareAndChange(ByVal strOld As String, ByVal strNew As String, ByVal sIsAddInsteadOfReplace As Boolean) As Boolean
        mData = New Data(strOld, strNew, sIsAddInsteadOfReplace)
        CheckAdjust()
        Return mData.IsChanged
    End Function
    ''' <summary>
    ''' Bulk test run: the checks of a change, reported for row sRow, with nothing written. The
    ''' group type comes from the row.
    ''' </summary>
    Public Sub TestRun(ByVal strOld As String, ByVal strNew As String, ByVal sIsAddInsteadOfReplace As Boolean, _
    ByVal sRow As myDataGridViewRow, ByVal strGroupType As String)
        mData = New Data(strOld, strNew, sIsAddInsteadOfReplace, sRow, strGroupType)
        NewCheckAdjust()
    End Sub
#End Region

#Region "TestOrRun"
    ''' <summary>
    ''' In a test run, marks the SID history cell and prefixes the message with the one-based row
    ''' number. Row index 0 is reported as row 1.
    ''' </summary>
    Private Sub PropertyNotFound(ByVal str As String)
        If mData.IsTestRun Then
            mData.Row.SetCellColor(LocalizedStrings.strFrSIDHistory)
            str = InterfaceStrings.strFrInterfaceOnrowforThreeTexts(mData.IntRow.ToString, _
            New AddProp(LocalizedStrings.strFrSIDHistory).Identifier, str)
        End If

        If WriteToOutputbox Then
            Call New WriteOutput().WriteToOutputBox(str)
        Else
            Call New MessageAsker(Nothing).AskMessageBox(str, InterfaceStrings2.strFrInterfaceInformation)
        End If
    End Sub
#End Region

#Region "Structure myData"
    ''' <summary>
    ''' Holds the working values for one call. OldValue keeps the original old string for logging,
    ''' while OldString and NewString are rewritten by PrepAdjust.
    ''' </summary>
    Private Structure Data
        Public OldString As String
        Public NewString As String
        Public NewValue As String
        Public OldValue As String
        Public ArrOld As ArrayList
        Public ArrNew As ArrayList

        Public ArrAdd As ArrayList
        Public ArrRemove As ArrayList
        Public GroupType As String
        ''' <summary>
        ''' Set only by a successful add or remove. The public functions return it, and the Finally
        ''' steps are gated on it.
        ''' </summary>
        Public IsChanged As Boolean
        Public IsAddInsteadOfReplace As Boolean

#Region "TEST"
        Public IsTestRun As Boolean
        Public IntRow As Integer
        Public Row As myDataGridViewRow
#End Region

        Public Sub New(ByVal strOld As String, ByVal strNew As String)
            OldString = strOld
            NewString = strNew
            OldValue = strOld
        End Sub
        Public Sub New(ByVal strOld As String, ByVal strNew As String, _
        ByVal sIsAddInsteadOfReplace As Boolean)

            OldString = strOld
            NewString = strNew
            IsAddInsteadOfReplace = sIsAddInsteadOfReplace
            OldValue = strOld
        End Sub

        Public Sub New(ByVal strOld As String, ByVal strNew As String, _
        ByVal sIsAddInsteadOfReplace As Boolean, ByVal sRow As myDataGridViewRow, ByVal strGroupType As String)

            OldString = strOld
            NewString = strNew
            GroupType = strGroupType
            IsAddInsteadOfReplace = sIsAddInsteadOfReplace
            Row = sRow
            ' Grid rows are zero-based, and the messages count from 1.
            IntRow = Row.Index + 1
            OldValue = strOld
            IsTestRun = True
        End Sub
    End Structure
#End Region

#Region "Structure myDataSidHistory"
    ''' <summary>
    ''' Collects what NoStrict.AddToSidHistory needs for one source and destination pair. The fields
    ''' start empty, and a field stays empty when its value cannot be found.
    ''' </summary>
    Public Structure WorkingSet
        Public DestinationItem As myListViewItem
        Public SourceItem As myListViewItem

        Public SourceDomain As String
        Public DestinationDomain As String
        Public SourceDomainController As String
        Public DestinationDomainController As String
        Public SourceSamAccountName As String
        Public DestinationSamAccountName As String

        Public Sub New(ByVal sSourceItem As myListViewItem, ByVal sDestinationItem As myListViewItem)
            DestinationItem = sDestinationItem
            SourceItem = sSourceItem

            SetEmpty()
            SetProps()
        End Sub
        Private Sub SetEmpty()

            SourceDomain = String.Empty

            SourceDomain = String.Empty
            DestinationDomain = String.Empty
            SourceDomainController = String.Empty
            DestinationDomainController = String.Empty
            SourceSamAccountName = String.Empty
            DestinationSamAccountName = String.Empty
        End Sub

        Private Sub SetProps()
            ' AddSid has already rejected a missing source, so this guard only matters for other
            ' callers. In that case all fields stay empty and AddToSIDHFail rejects the set.
            If SourceItem Is Nothing Then Return

            SetSourceDomain(SourceItem.AddDomain)
            SetDestinationDomain(DestinationItem.AddDomain)
            SetSourceSamAccountName(SourceItem)
            SetDestinationSamAccountName(DestinationItem)
        End Sub

        Private Sub SetSourceDomain(ByVal myAddDomain As AddDomain)
            If myAddDomain.arrDomainControllers.Count = 0 Then Return

            SourceDomain = myAddDomain.DomainName
            ' Takes the first domain controller in the domain's list. The Count check above
            ' prevents an index error on an empty list.
            SourceDomainController = CType(myAddDomain.arrDomainControllers(0),  _
            System.DirectoryServices.ActiveDirectory.DomainController).Name

        End Sub
        Private Sub SetSourceSamAccountName(ByVal item As myListViewItem)
            If item Is Nothing Then Return

            ' The source account name is read from the directory, while the destination's comes
            ' from the item's own property.
            SourceSamAccountName = New ADEntry(item.AdsPath).RetAttrToString(LocalizedStrings.strFrSamAccountName)
        End Sub
        Private Sub SetDestinationDomain(ByVal myAddDomain As AddDomain)
            If myAddDomain.arrDomainControllers.Count = 0 Then Return

            DestinationDomain = myAddDomain.DomainName
            DestinationDomainController = CType(myAddDomain.arrDomainControllers(0), _
            System.DirectoryServices.ActiveDirectory.DomainController).Name
        End Sub
        Private Sub SetDestinationSamAccountName(ByVal item As myListViewItem)
            If item Is Nothing Then Return
            ' A destination without a path keeps an empty account name, which AddToSIDHFail then
            ' reports.
            If item.AdsPath = String.Empty Then Return

            DestinationSamAccountName = item.SamAccountName
        End Sub

    End Structure
#End Region
End Class
End Namespace

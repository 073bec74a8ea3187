' Collects the SIDs for one user or computer object by starting from the object, adding its
' primary group, and then recursively following memberOf and SID history links, with group-type
' and TokenProps settings deciding what is kept. After that it adds a fixed set of built-in SIDs.
' The constructors resolve the distinguished name and the setting domain.
' EffectiveTokenSIDsAsItems (synchronous) or EffectiveTokenSIDsAsItemsDelegated (which also pushes
' each entry to a shared list and the UI) then runs BuildEffectiveTokenSIDs. Every accepted entry
' lands in mArrTokenSIDs, which the read-only properties join or count.
Imports Localization

Namespace AducPlus
Public Class ADTokenSids


#Region "Declarations"
    Private strSADSPUserPath As String
    Private strSADSPUserDN As String
    Private mAddAdTokenSID As AddAdTokenSID
    ''' <summary>
    ''' Ordered result list; a SID is rejected when an entry with the same SID, lowercased under the
    ''' current culture, is already present.
    ''' </summary>
    Private mArrTokenSIDs As New ArrayList
    ''' <summary>
    ''' Set only by EffectiveTokenSIDsAsItemsDelegated; while False, AddTokenSIDstoDomain returns at
    ''' once, so mForm, mAllThreads and mArrDomainItems may stay Nothing.
    ''' </summary>
    Private mIsAsync As Boolean
    Private mArrDomainItems As ArrayList
    Private mAllThreads As AllThreads
    Private mForm As FormSecond
    Private mLogonDomain As AddDomain
    Private mSettingDomain As AddDomain
    Private mComputerItem As myListViewItem
    Private mDefaultPrimaryGroupSid As String
    ''' <summary>
    ''' Created on first read of TokenProps, which the filter functions trigger during the build.
    ''' </summary>
    Private mAddTokenProps As AddTokenProps
#End Region
#Region "Constructor/Destructor"

    Public Sub New(ByVal strUserOrComputerAdsPath As String, ByVal LogonDomain As AddDomain, ByVal ComputerItem As myListViewItem)
        NewHere(strUserOrComputerAdsPath, LogonDomain, Nothing, ComputerItem)
    End Sub
    ''' <summary>
    ''' With this overload mComputerItem is Nothing, so AddBuiltinsOfAllToken adds nothing.
    ''' </summary>
    Public Sub New(ByVal strUserOrComputerAdsPath As String, ByVal sLogonDomain As AddDomain, ByVal sArrMemberOf As ArrayList)
        NewHere(strUserOrComputerAdsPath, sLogonDomain, sArrMemberOf, Nothing)
    End Sub
    ''' <summary>
    ''' Both the distinguished name and mSettingDomain are derived from the same path, so the
    ''' primary group SID is built in the object's own domain.
    ''' </summary>
    Private Sub NewHere(ByVal strUserOrComputerAdsPath As String, ByVal LogonDomain As AddDomain, ByVal arrMemberOf As ArrayList, ByVal ComputerItem As myListViewItem)
        strSADSPUserPath = strUserOrComputerAdsPath
        mLogonDomain = LogonDomain
        strSADSPUserDN = New ADDomain().GetDistNameFromAdsPath(strSADSPUserPath)
        mAddAdTokenSID = New AddAdTokenSID(strSADSPUserDN, arrMemberOf)
        mComputerItem = ComputerItem
        mSettingDomain = New ADDomain().GetDomainFromPath(strSADSPUserPath)
    End Sub
#End Region 'Constructor/Destructor
#Region "Methods"

#Region "Effective TokenSIDs"
    ''' <summary>
    ''' Returns Me so callers can chain into the properties; a repeated call re-runs the build, but
    ''' duplicate checks keep already listed SIDs from being added again.
    ''' </summary>
    Public Function EffectiveTokenSIDsAsItems() As ADTokenSids
        Me.BuildEffectiveTokenSIDs(mAddAdTokenSID)
        Return Me
    End Function
    ''' <summary>
    ''' Does nothing unless the start entry is a user or computer; the primary group goes in first,
    ''' then the object itself with its memberOf and SID history, then built-ins.
    ''' </summary>
    Private Sub BuildEffectiveTokenSIDs(ByVal sAddAdTokenSID As AddAdTokenSID)
        If IsNotUserOrComputer(sAddAdTokenSID) Then
            Return
        End If

        AddPrimaryGroup(sAddAdTokenSID)
        AddTokenSIDstoArrayList2(sAddAdTokenSID)
        AddGroupsOfAllToken(sAddAdTokenSID)
        AddBuiltinsOfAllToken(sAddAdTokenSID)

    End Sub


    Private Sub AddPrimaryGroup(ByVal sAddAdTokenSID As AddAdTokenSID)

        ' The attribute value read from the object is appended to the domain SID after
        ' Separators.SidPartSeparator; the result is kept in mDefaultPrimaryGroupSid.
        mDefaultPrimaryGroupSid = mSettingDomain.SID & Separators.SidPartSeparator & New ADEntry(strSADSPUserPath).RetAttrToString(LocalizedStrings.strFrPrimaryGroup, True)

        ' Uses the recursive add, so the primary group's own memberOf and SID history are expanded
        ' as well.
        Me.AddTokenSIDstoArrayList2(New AddAdTokenSID(sAddAdTokenSID, mDefaultPrimaryGroupSid))


    End Sub
    Private Sub AddGroupsOfAllToken(ByVal sAddAdTokenSID As AddAdTokenSID)
        ' Iterates Arrs.ArrTokenSidsBuiltin and uses the plain add, so these entries get only the
        ' duplicate check, with no group-type filters or expansion.
        For Each strSid As AddKnownSids In Arrs.ArrTokenSidsBuiltin()
            AddTokenSIDstoArrayList(New AddAdTokenSID(strSid, sAddAdTokenSID, True))
        Next
    End Sub
    Private Sub AddBuiltinsOfAllToken(ByVal sAddAdTokenSID As AddAdTokenSID)
        ' Applies only when a computer item was given and it is not a domain computer.
        If mComputerItem Is Nothing Then Exit Sub
        If mComputerItem.IsAddDomainComputer Then Exit Sub
        AddTokenSIDstoArrayList(New AddAdTokenSID(New AddKnownSids(String.Empty, ConfigTexts.ConfigTextTwelve, ConfigTexts.ConfigTextTwelve, StringTableTwo.Message03, True), sAddAdTokenSID, True))
    End Sub

    ''' <summary>
    ''' Non-recursive add: it does the duplicate check, adds the entry and notifies, but does not
    ''' follow memberOf or SID history.
    ''' </summary>
    Private Sub AddTokenSIDstoArrayList(ByVal sAddAdTokenSID As AddAdTokenSID)
        If DoNotAddTokenSidIfIsAlreadyAdded(sAddAdTokenSID) Then Exit Sub
        mArrTokenSIDs.Add(sAddAdTokenSID)
        AddTokenSIDstoDomain(sAddAdTokenSID)

    End Sub
    ''' <summary>
    ''' Filters run in this order: excluded domain-local and universal groups, then duplicates, then
    ''' distribution groups. The entry must be added before AddMemberOf runs, so in a membership
    ''' cycle the revisited group is found as already added and the recursion stops.
    ''' </summary>
    Private Sub AddTokenSIDstoArrayList2(ByVal sAddAdTokenSID As AddAdTokenSID)
        If IsNotTransitiveAndIsDomainLocal(sAddAdTokenSID) Then Exit Sub
        If IsNotTransitiveAndIsUniversal(sAddAdTokenSID) Then Exit Sub
        If DoNotAddTokenSidIfIsAlreadyAdded(sAddAdTokenSID) Then Exit Sub
        If DoNotAddTokenSidIfIsCriteriaNotLevel2(sAddAdTokenSID) Then Exit Sub

        mArrTokenSIDs.Add(sAddAdTokenSID)
        AddTokenSIDstoDomain(sAddAdTokenSID)
        AddMemberOf(sAddAdTokenSID)
        AddSIDhistory(sAddAdTokenSID)
    End Sub
    ''' <summary>
    ''' An entry is listed but not expanded when it came from SID history, is domain-local, or is
    ''' universal and the matching transitive flag in TokenProps is off.
    ''' </summary>
    Private Sub AddMemberOf(ByVal sAddAdTokenSID As AddAdTokenSID)

        If IsNotTransitiveAndIsSidHistory(sAddAdTokenSID) Then Exit Sub
        If IsDomainLocalAndNotTransitive(sAddAdTokenSID) Then Exit Sub
        If IsUniversalAndNotTransitive(sAddAdTokenSID) Then Exit Sub

        If sAddAdTokenSID.MemberOf Is Nothing Then Exit Sub
        For Each strMemberOf As String In sAddAdTokenSID.MemberOf
            ' Each memberOf value goes through ConvertFromFPS before the recursive add, so the
            ' converted SID is the one filtered and deduplicated.
            AddTokenSIDstoArrayList2(New AddAdTokenSID(strMemberOf, sAddAdTokenSID, True).ConvertFromFPS)
        Next

    End Sub

#End Region 'Effective TokenSIDs

#Region "Effective TokenSIDhistory SIDs"
    Private Sub AddSIDhistory(ByVal sAddAdTokenSID As AddAdTokenSID)
        ' Expansion of SID history is skipped entirely unless TokenProps.IsSidHistory is set.
        If DoNotAddSidHistory() Then Exit Sub
        If sAddAdTokenSID.arrSIDhistory Is Nothing Then Exit Sub

        For Each strSIDhistory As String In sAddAdTokenSID.arrSIDhistory
            AddTokenSIDstoArrayList2(New AddAdTokenSID(sAddAdTokenSID, strSIDhistory, True))
        Next

    End Sub
#End Region 'Effective TokenSIDhistory SIDs

    Public Sub EffectiveTokenSIDsAsItemsDelegated(ByVal sForm As FormSecond, ByVal sFSAllThreads As AllThreads, ByVal sArrDomainItems As ArrayList)
        ' These fields must be set before the build, because AddTokenSIDstoDomain reads them for
        ' every accepted entry.
        mIsAsync = True
        mForm = sForm
        mAllThreads = sFSAllThreads
        mArrDomainItems = sArrDomainItems

        ' Starts from a fresh entry built from the DN with Nothing as the member list, not from
        ' the mAddAdTokenSID made in the constructor.
        Me.BuildEffectiveTokenSIDs(New AddAdTokenSID(strSADSPUserDN, Nothing, True))
    End Sub
    Private Sub AddTokenSIDstoDomain(ByVal sAddAdTokenSID As AddAdTokenSID)
        If Not mIsAsync Then Exit Sub

        mArrDomainItems.Add(sAddAdTokenSID)
        ' The list view item is created against mForm.myListView2 and handed to mAllThreads; Close
        ' is called afterwards, while the entry stays referenced in mArrTokenSIDs and
        ' mArrDomainItems.
        mAllThreads.NotifyUIListviewItem(sAddAdTokenSID.lItemInListView(mForm.myListView2))
        sAddAdTokenSID.Close()
    End Sub

#End Region
#Region "Functions"
    Public ReadOnly Property EffectiveTokenSIDsAsSIDsString As String
        Get
            Dim LocalArrTokenSIDs As String
            LocalArrTokenSIDs = String.Empty
            For Each objADTokenSID As AddAdTokenSID In mArrTokenSIDs
                If objADTokenSID.SID <> String.Empty Then
                    ' Empty SIDs are skipped, so the joined string can hold fewer items than
                    ' EffectiveTokenSIDsAsSIDsNumber reports.
                    LocalArrTokenSIDs &= Helpers.AppHelper.SettingInstringDelimiter & objADTokenSID.SID
                End If
            Next
            ' Replace with start 1 and count 1 removes only the leading delimiter; for example,
            ' with ";" as the delimiter, ";A;B" becomes "A;B". An empty list yields an empty
            ' string.
            LocalArrTokenSIDs = Replace(LocalArrTokenSIDs, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            Return LocalArrTokenSIDs

        End Get
    End Property

    Public ReadOnly Property EffectiveTokenSIDsAsSIDsNumber As Integer
        Get
            ' Counts every entry, including built-ins and entries with an empty SID.
            Return mArrTokenSIDs.Count
        End Get
    End Property

    ''' <summary>
    ''' Same join as EffectiveTokenSIDsAsSIDsString, restricted to entries flagged IsFromSidHistory.
    ''' </summary>
    Public ReadOnly Property EffectiveTokenSIDhistorySIDssAsSIDsString As String
        Get
            Dim tmpStrVal As String = String.Empty

            For Each objADTokenSID As AddAdTokenSID In mArrTokenSIDs
                If objADTokenSID.IsFromSidHistory Then
                    If objADTokenSID.SID <> String.Empty Then
                        tmpStrVal &= Helpers.AppHelper.SettingInstringDelimiter & objADTokenSID.SID
                    End If
                End If
            Next
            tmpStrVal = Replace(tmpStrVal, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            Return tmpStrVal
        End Get
    End Property
    Public ReadOnly Property EffectiveTokenSIDhistorySIDssAsSIDsNumber As Integer
        Get
            Dim tmpIntVal As Int32
            For Each objADTokenSID As AddAdTokenSID In mArrTokenSIDs
                ' Counts SID-history entries whether or not their SID is empty.
                If objADTokenSID.IsFromSidHistory Then tmpIntVal += 1
            Next
            EffectiveTokenSIDhistorySIDssAsSIDsNumber = tmpIntVal
        End Get
    End Property

    Public ReadOnly Property EffectiveTokenSIDsAsDomainSamAccountNameString() As String
        Get
            Dim TmpValue1 As String = String.Empty
            For Each objADTokenSID As AddAdTokenSID In mArrTokenSIDs
                ' Joins the DomainSamAccountName values in list order, skipping empty names, with
                ' the same leading-delimiter removal.
                If objADTokenSID.DomainSamAccountName <> String.Empty Then
                    TmpValue1 &= Helpers.AppHelper.SettingInstringDelimiter & objADTokenSID.DomainSamAccountName
                End If
            Next
            TmpValue1 = Replace(TmpValue1, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            Return TmpValue1
        End Get
    End Property
    Public ReadOnly Property EffectiveTokenSIDHistorySIDsAsDomainSamAccountNameString() As String
        Get
            Dim TmpValue1 As String = String.Empty
            For Each objADTokenSID As AddAdTokenSID In mArrTokenSIDs
                If objADTokenSID.IsFromSidHistory AndAlso objADTokenSID.DomainSamAccountName <> String.Empty Then TmpValue1 &= Helpers.AppHelper.SettingInstringDelimiter & objADTokenSID.DomainSamAccountName

            Next
            TmpValue1 = Replace(TmpValue1, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            Return TmpValue1
        End Get
    End Property

    Public ReadOnly Property TokenProps() As AddTokenProps
        Get
            If mAddTokenProps Is Nothing Then
                ' Built once from the setting domain, logon domain and computer item; later
                ' changes to those fields are not reflected.
                mAddTokenProps = New AddTokenProps(mSettingDomain, mLogonDomain, mComputerItem)
            End If
            Return mAddTokenProps
        End Get
    End Property
#End Region 'Functions
#Region "IF STATEMENTS"
    ''' <summary>
    ''' A linear scan over the list, so building is quadratic in the number of SIDs.
    ''' </summary>
    Private Function DoNotAddTokenSidIfIsAlreadyAdded(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean
        Dim spValue1 As String
        Dim spValue2 As String
        For Each objADTokenSID As AddAdTokenSID In Me.mArrTokenSIDs
            spValue1 = objADTokenSID.SID.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            spValue2 = sAddAdTokenSID.SID.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If spValue1 = spValue2 Then
                Return True
            End If
        Next
        Return False
    End Function
    Private Function DoNotAddTokenSidIfIsCriteriaNotLevel2(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean

        ' Returns True only for entries that have a group type and are distribution groups; such
        ' entries are neither listed nor expanded.
        If sAddAdTokenSID.GroupType Is Nothing Then Return False
        If Not sAddAdTokenSID.IsDistributionGroup Then Return False
        Return True

    End Function

    Private Function IsNotUserOrComputer(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean
        ' Or evaluates both properties, not just the first.
        If sAddAdTokenSID.IsUser Or sAddAdTokenSID.IsComputer Then Return False
        Return True
    End Function
    Private Function DoNotAddSidHistory() As Boolean
        If TokenProps.IsSidHistory Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Returns True when TokenProps.IsDomainLocal is off and the group type equals the localized
    ''' domain-local security string; a Nothing group type never excludes.
    ''' </summary>
    Private Function IsNotTransitiveAndIsDomainLocal(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean
        If TokenProps.IsDomainLocal Then Return False
        If sAddAdTokenSID.GroupType Is Nothing Then Return False
        If sAddAdTokenSID.GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Same test as IsNotTransitiveAndIsDomainLocal, using the universal flag and string.
    ''' </summary>
    Private Function IsNotTransitiveAndIsUniversal(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean
        If TokenProps.IsUniversal Then Return False
        If sAddAdTokenSID.GroupType Is Nothing Then Return False
        If sAddAdTokenSID.GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns True only for SID-history entries while IsSidHistoryIsTransitive is off.
    ''' </summary>
    Private Function IsNotTransitiveAndIsSidHistory(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean
        If Not sAddAdTokenSID.IsFromSidHistory Then Return False
        If Not TokenProps.IsSidHistoryIsTransitive Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns True for domain-local security groups while IsDomainLocalIsTransitive is off; such
    ''' groups are listed but not expanded.
    ''' </summary>
    Private Function IsDomainLocalAndNotTransitive(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean
        If sAddAdTokenSID.GroupType Is Nothing Then Return False
        If sAddAdTokenSID.GroupType <> Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Then Return False
        If Not TokenProps.IsDomainLocalIsTransitive Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns True for universal security groups while IsUniversalIsTransitive is off.
    ''' </summary>
    Private Function IsUniversalAndNotTransitive(ByVal sAddAdTokenSID As AddAdTokenSID) As Boolean
        If sAddAdTokenSID.GroupType Is Nothing Then Return False
        If sAddAdTokenSID.GroupType <> Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Then Return False
        If Not TokenProps.IsUniversalIsTransitive Then Return True
        Return False
    End Function
#End Region 'IF STATEMENTS

End Class

End Namespace

' Wraps one directory group, identified by its distinguished name, and exposes its attributes,
' profile settings and license count. Each of these loads on first use through one cached ADEntry
' built from the group's ADsPath. Parent links groups into a chain, as when ConvertFromFPS
' resolves a foreign security principal to the real group and records the current object as its
' parent. Profile settings come from the profile-data attribute: each line is split into key and
' value and matched against the AddProfileProps list. The license setting taken from those
' properties is then split again and summed through Compare.
Imports System.DirectoryServices
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class AddGroup
    Public Sub New(ByVal strDisName As String, ByVal sParent As AddGroup)
        DisName = strDisName
        Parent = sParent
    End Sub

    ''' <summary>
    ''' Supplying the member-of list up front skips the directory read in MemberOf; the list
    ''' reference is stored as given.
    ''' </summary>
    Public Sub New(ByVal strDisName As String, ByVal sArrMemberOf As ArrayList, ByVal sParent As AddGroup)
        DisName = strDisName
        mMemberOf = sArrMemberOf
        Parent = sParent
    End Sub


    ''' <summary>
    ''' DisName is the distinguished name from which AdsPath, and through it every directory read,
    ''' is built. Parent is the group this one was created from, as set by ConvertFromFPS.
    ''' </summary>
    Public DisName As String
    Public Parent As AddGroup

    Private mADEntry As ADEntry
    Public ReadOnly Property ADEntry As ADEntry
        Get
            ' Built once from AdsPath, so changing DisName afterwards does not redirect the cached
            ' attribute reads.
            If mADEntry Is Nothing Then
                mADEntry = New ADEntry(AdsPath, True)
            End If
            Return mADEntry
        End Get
    End Property

    Private mSID As String
    Public ReadOnly Property SID As String
        Get
            If mSID Is Nothing Then
                mSID = ADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
            End If
            Return mSID
        End Get
    End Property

    Private mGroupType As String
    Public ReadOnly Property GroupType As String
        Get
            If mGroupType Is Nothing Then
                mGroupType = ADEntry.RetAttrToString(LocalizedStrings.strFrGroupType)
            End If
            Return mGroupType
        End Get
    End Property

    Private mIsSecurityGroup As Boolean
    Public ReadOnly Property IsSecurityGroup As Boolean
        Get
            ' Compares the GroupType text with the three security scopes. This getter only ever
            ' sets the flag and never clears it.
            If (GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal) Or
                (GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal) Or
                (GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal) Then
                mIsSecurityGroup = True
            End If
            Return mIsSecurityGroup
        End Get
    End Property

    Private mIsDistributionGroup As Boolean
    Public ReadOnly Property IsDistributionGroup As Boolean
        Get
            ' Same pattern as IsSecurityGroup, using the three distribution scopes.
            If (GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal) Or
                (GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal) Or
                (GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal) Then
                mIsDistributionGroup = True
            End If
            Return mIsDistributionGroup
        End Get
    End Property

    Private mAdName As String
    ''' <summary>
    ''' Selects the value of the "name" talking attribute().
    ''' </summary>
    ''' <remarks>
    ''' Selektiert den Wert des "name"-attributes.
    ''' </remarks>
    Public ReadOnly Property AdName As String
        Get
            If mAdName Is Nothing Then
                mAdName = ADEntry.RetAttrToString(LocalizedStrings.strFrAdName)
            End If
            Return mAdName
        End Get
    End Property

    Private mDomainSamAccountName As String
    Public ReadOnly Property DomainSamAccountName As String
        Get
            If mDomainSamAccountName Is Nothing Then
                ' Joins the domain name from AdsPath, AccountSeparator and the account-name
                ' attribute; for example, DOM and Admins give DOM, separator, Admins. ProfileName
                ' returns this same value.
                mDomainSamAccountName = New ADDomain().GetDomainFromPath(AdsPath).DomainName &
                    Separators.AccountSeparator &
                    ADEntry.RetAttrToString(LocalizedStrings.strFrSamAccountName)
            End If
            Return mDomainSamAccountName
        End Get
    End Property

    Private mMemberOf As ArrayList
    ''' <summary>
    ''' Returns a collection with all groups, to which a group belongs.
    ''' </summary>
    Public ReadOnly Property MemberOf As ArrayList
        Get
            If mMemberOf Is Nothing Then
                mMemberOf = ADEntry.RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True)
            End If
            Return mMemberOf
        End Get
    End Property

    Private mItem As myListViewItem
    Public ReadOnly Property lItem As myListViewItem
        Get
            If mItem Is Nothing Then
                mItem = ADEntry.RetItem
            End If
            Return mItem
        End Get
    End Property

    ''' <summary>
    ''' Default indexed property: it builds a new item for the given list view on every read and
    ''' overwrites the cached item that lItem returns.
    ''' </summary>
    Default Public ReadOnly Property lItemInListView(ByVal sListView As myListView) As myListViewItem
        Get
            mItem = New ADListView(AdsPath, sListView).RetItem
            Return mItem
        End Get
    End Property

    Private mProfileData As System.Collections.ArrayList
    Public ReadOnly Property ProfileData As ArrayList
        Get
            If mProfileData Is Nothing Then
                ' Read with False as the second argument, unlike MemberOf; each element is later
                ' treated as one key and value line.
                mProfileData = ADEntry.RetAttrToArray(LocalizedStrings.strFrProfileData, False)
            End If
            Return mProfileData
        End Get
    End Property

    Private mObjCategory As String
    Public ReadOnly Property ObjCategory As String
        Get
            If mObjCategory Is Nothing Then
                mObjCategory = ADEntry.RetObjCategory
            End If
            Return mObjCategory
        End Get
    End Property

    Private mIsForeignSecurityPrincipal As Boolean
    Public ReadOnly Property IsForeignSecurityPrincipal As Boolean
        Get
            ' A foreign security principal is recognized by its object category alone.
            If ObjCategory = StringTableTwo.Message07 Then
                mIsForeignSecurityPrincipal = True
            End If
            Return mIsForeignSecurityPrincipal
        End Get
    End Property

    Public ReadOnly Property IsProfile As Boolean
        Get
            ' Case-insensitive substring search over every profile line. The first match ends the
            ' loop, and an empty list gives False.
            Dim iIsProfile As Boolean = False
            Dim sHaystack As String
            For Each sHaystack In ProfileData
                If sHaystack.ToLower.Contains(ObjectStateFlags.ProfileIdentifier.ToLower) Then
                    iIsProfile = True
                    Exit For
                End If
            Next
            Return iIsProfile
        End Get
    End Property

    Public ReadOnly Property ConvertFromFPS As AddGroup
        Get
            ' Starts as the current object so every early exit returns it unchanged. For a foreign
            ' principal, the name attribute is used as a SID: its domain is looked up, that domain
            ' is searched for an object with this SID, and the distinguished name found becomes a
            ' new group whose Parent is this one.
            ConvertFromFPS = Me
            If IsForeignSecurityPrincipal Then
                Dim iAddDomain As AddDomain = _
                    New ADDomain().GetDomainFromSid(AdName)
                ' If no domain matches the SID, or no object is found, the principal itself is
                ' returned.
                If iAddDomain Is Nothing Then Exit Property
                Dim iRetVal As String = _
                    New ADFind(iAddDomain.LdapDom,
                               String.Empty,
                               LocalizedStrings.strFrObjectSID,
                               AdName).FindOneRetAttrToString(LocalizedStrings.strFrDistinguishedName)
                If iRetVal = String.Empty Then Exit Property
                ConvertFromFPS = New AddGroup(iRetVal, Me)
            End If
        End Get
    End Property

    Public ReadOnly Property AdsPath As String
        Get
            ' Recomputed from DisName on each read rather than cached.
            AdsPath = New ADDomain().GetAdsPathFromDistName(DisName)
        End Get
    End Property

    Public ReadOnly Property ProfileName As String
        Get
            ProfileName = DomainSamAccountName
        End Get
    End Property

    Private mArrProfileProps As ArrayList
    Public ReadOnly Property ArrProfileProps As System.Collections.ArrayList
        Get
            If mArrProfileProps Is Nothing Then
                ' Reading this forces ProfileProps to create the property list and apply the
                ' profile lines to it first.
                mArrProfileProps = ProfileProps.ArrProps
            End If
            Return mArrProfileProps
        End Get
    End Property

    Private mSettingLicense As String
    Public ReadOnly Property SettingLicense As String
        Get
            If mSettingLicense Is Nothing Then
                mSettingLicense = ProfileProps.DoGetProp(ControlNames.LicenseSetting)
            End If
            Return mSettingLicense
        End Get
    End Property

    Private mProfileProps As AddProfileProps
    Private ReadOnly Property ProfileProps() As AddProfileProps
        Get
            ' The new container must be assigned before LoadProfileProps runs, because that method
            ' writes into mProfileProps directly.
            If mProfileProps Is Nothing Then
                mProfileProps = New AddProfileProps
                LoadProfileProps()
            End If
            Return mProfileProps
        End Get
    End Property

    Private Sub LoadProfileProps()
        Dim iPro As AddProfileProp
        Dim iProfileLine As String
        ' Every profile line is offered to every property, so the work grows with lines times
        ' properties.
        For Each iProfileLine In Me.ProfileData
            For Each iPro In mProfileProps.ArrProps
                ApplyProfileLine(iPro, iProfileLine)
            Next
        Next
    End Sub

    Private Sub ApplyProfileLine(ByVal iPro As AddProfileProp, ByVal strProfileLine As String)
        ' The key is compared case-insensitively under the current culture. A matching property
        ' receives only the text between the first and second separator; anything after a second
        ' separator is dropped.
        Dim iArrBy() As String = Split(strProfileLine, Labels.ProfileKeyValueSeparator)
        If Not iArrBy(0).ToLower(CultureInfo.CurrentCulture) = iPro.PropName.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
        mProfileProps.DoSetProp(iPro, iArrBy(1))
    End Sub

    Private mLicenseCount As Integer
    Public ReadOnly Property LicenseCount As Integer
        Get
            ' Passes the license setting on each read, but CountLicenses parses only once, so the
            ' count is fixed after the first read.
            CountLicenses(ProfileProps.DoGetProp(ControlNames.LicenseSetting))
            Return mLicenseCount
        End Get
    End Property

    Private mLicensesCounted As Boolean
    Private Sub CountLicenses(ByVal strLicense As String)
        Try
            If mLicensesCounted Then Exit Sub
            ' The flag is set before parsing, so even if parsing throws, later reads return
            ' whatever count was reached and do not parse again.
            mLicensesCounted = True
            ParseLicenses(strLicense)
        Catch ex As Exception
            Dim iErr As New ErrControl(ex)
            iErr.FormErCon()
        End Try
    End Sub

    Private Sub ParseLicenses(ByVal strLicenses As String)
        ' Each entry between LicenseSeparator marks is counted on its own.
        Dim iArr() As String = Split(strLicenses, Labels.LicenseSeparator)
        Dim iLicense As String
        For Each iLicense In iArr
            AddLicense(iLicense)
        Next
    End Sub

    Private Sub AddLicense(ByVal strLicense As String)
        ' Compare resolves the entry against the group's domain. An entry yielding Nothing adds
        ' nothing; otherwise its Number is added, so entries worth 5 and 10 give 15.
        Dim iCL As New Compare(strLicense, New ADDomain().GetDomainFromPath(AdsPath))
        Dim iInput As AddInputData = iCL.DoAll
        If iInput Is Nothing Then Exit Sub
        mLicenseCount += iInput.Number

    End Sub

    Private mArrLicenses As ArrayList
    Public ReadOnly Property ArrLicenses As System.Collections.ArrayList
        Get
            ' Keeps the raw separated entries, empty ones included, without the Compare step used
            ' for counting.
            If mArrLicenses Is Nothing Then
                mArrLicenses = New ArrayList
                Dim iArr() As String = Split(ProfileProps.DoGetProp(ControlNames.LicenseSetting), Labels.LicenseSeparator)
                Dim iLicense As String
                For Each iLicense In iArr
                    mArrLicenses.Add(iLicense)
                Next
            End If
            Return mArrLicenses
        End Get
    End Property

End Class
End Namespace

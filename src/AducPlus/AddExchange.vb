' Models one Exchange entry at organization, administrative-group, server or mailbox-store depth,
' depending on which constructor is used; the deeper constructors fill more of the public name
' fields and ADsPath fields. Most derived properties are computed on first read from those fields
' and cached in a backing field, where Nothing means "not computed yet". A constructor that
' assigns String.Empty to such a property stops it from ever being derived, and changing a name
' field after a derived value was read does not refresh that value. Directory reads go through
' ADEntry and ADFind against the stored paths, and the three recipient-policy properties share one
' load pass.
Imports Localization

Namespace AducPlus
''' <summary>
''' Represent a Microsoft Exchange Organization.
''' </summary>
''' <remarks>
''' A mail server entry has a maximum of three levels: <newline/>
''' 1. Exchange Organization <newline/>
''' 	2. Administrative Group <newline/>
''' 		3. Server
''' </remarks>
Public Class AddExchange
    ''' <summary>
    ''' Domain whose LdapDom is the search root for ServerItem; every constructor sets it.
    ''' </summary>
    Private Domain As AddDomain

    ''' <summary>
    ''' Used when only a combined mail-server string is known. The four properties are set to empty
    ''' rather than left as Nothing, which stops their getters from deriving values from the
    ''' still-empty name fields. With ExchangeVersion empty, Is2003 reports True.
    ''' </summary>
    Public Sub New(ByVal sDomain As AddDomain, ByVal strMailServer As String)
        Domain = sDomain
        MailServer = strMailServer
        AdministrativeOrganization = String.Empty
        ExchangeVersion = String.Empty
        ExpansionServerName = String.Empty
        MailboxStore = String.Empty
    End Sub

    ''' <summary>
    ''' ADsPath roots for directory reads. The organization path is the search base for address-book
    ''' containers and recipient policies, the administrative-group path supplies ExchangeVersion
    ''' when nothing else set it, and the store path feeds the version read in the store-level
    ''' constructor.
    ''' </summary>
    Private AdsPathExchOrganization As String = String.Empty
    Private AdsPathAdministrativeGroup As String = String.Empty
    Private AdsPathStore As String = String.Empty
    ''' <summary>
    ''' Exchange Organization
    ''' </summary>
    ''' <remarks>
    ''' Erwartet wird der volle Pfad. Zum Beispiel: <newline/>
    ''' LDAP://cn=First Organization,cn=Microsoft Exchange,cn=Services,cn=Configuration,dc=mydom,dc=dom
    ''' </remarks>
    Public Sub New(ByVal sDomain As AddDomain,
ByVal strAdsPathExchOrganization As String,
ByVal strAdsPathAdministrativeGroup As String,
ByVal strExchOrganization As String,
ByVal strAdministrativeGroup As String)
        Domain = sDomain
        AdsPathExchOrganization = strAdsPathExchOrganization
        AdsPathAdministrativeGroup = strAdsPathAdministrativeGroup
        ExchOrganization = strExchOrganization
        AdministrativeGroup = strAdministrativeGroup
        ' For an organization or group-level entry, these three are fixed to empty so their
        ' getters never compose them. ExchangeVersion stays Nothing and is read from the
        ' administrative-group path on first access.
        MailServer = String.Empty
        ExpansionServerName = String.Empty
        MailboxStore = String.Empty
    End Sub

    ''' <summary>
    ''' Server-level entry that adds the server name and the home MTA distinguished name. Only
    ''' MailboxStore is blanked, so MailServer, ExpansionServerName and AdministrativeOrganization
    ''' are composed from the names on first read.
    ''' </summary>
    Public Sub New(ByVal sDomain As AddDomain,
ByVal strAdsPathExchOrganization As String,
ByVal strAdsPathAdministrativeGroup As String,
ByVal strExchOrganization As String,
ByVal strAdministrativeGroup As String,
ByVal strServerName As String,
ByVal strHomeMTADisname As String)
        Domain = sDomain
        AdsPathExchOrganization = strAdsPathExchOrganization
        AdsPathAdministrativeGroup = strAdsPathAdministrativeGroup
        ExchOrganization = strExchOrganization
        AdministrativeGroup = strAdministrativeGroup
        ServerName = strServerName
        HomeMTA = strHomeMTADisname
        MailboxStore = String.Empty
    End Sub

    ''' <summary>
    ''' Store-level entry; it is the only constructor that sets StorageGroup, StoreName, HomeMDB and
    ''' the store path.
    ''' </summary>
    Public Sub New(ByVal sDomain As AddDomain,
ByVal strAdsPathExchOrganization As String,
ByVal strAdsPathAdministrativeGroup As String,
ByVal strExchOrganization As String,
ByVal strAdministrativeGroup As String,
ByVal strServerName As String,
ByVal strHomeMTAdisname As String,
ByVal strHomeMDB As String,
ByVal strStorageGroup As String,
ByVal strStoreName As String,
ByVal strAdsPathStore As String)
        Domain = sDomain
        AdsPathExchOrganization = strAdsPathExchOrganization
        AdsPathAdministrativeGroup = strAdsPathAdministrativeGroup
        ExchOrganization = strExchOrganization
        AdministrativeGroup = strAdministrativeGroup
        ServerName = strServerName
        HomeMTA = strHomeMTAdisname
        HomeMDB = strHomeMDB
        StorageGroup = strStorageGroup
        StoreName = strStoreName
        AdsPathStore = strAdsPathStore
        ' The version is read eagerly from the store object, so the administrative-group read in
        ' the ExchangeVersion getter is not used for this kind of entry.
        ExchangeVersion = New ADEntry(AdsPathStore).RetAttrToString(LocalizedStrings.strFrmsexchVersion, True)
    End Sub

    Private mChecker As ConnChecker
    ''' <summary>
    ''' Returns a ConnChecker-Object.
    ''' </summary>
    Public ReadOnly Property Checker As ConnChecker
        Get
            ' Built once from ServerItem, which runs the server search first if it has not run
            ' yet.
            If mChecker Is Nothing Then
                mChecker = New ConnChecker(ServerItem)
            End If
            Return mChecker
        End Get
    End Property

    Private mServerItem As myListViewItem
    ''' <summary>
    ''' Full-quallified ADsPath entry for TargetServer.
    ''' </summary>
    Public ReadOnly Property ServerItem As myListViewItem
        Get
            ' Looks up the server under Domain.LdapDom by matching the name attribute to
            ' ServerName and keeps the item returned. The first two constructors leave ServerName
            ' empty, and that empty value is still used for the search.
            If mServerItem Is Nothing Then
                mServerItem = New ADFind(Domain.LdapDom,
                    StringTableTwo.Message04,
                    LocalizedStrings.strFrAdName,
                    ServerName).FindOneRetItem()
            End If
            Return mServerItem
        End Get
    End Property

    Private mExchangeVersion As String
    ''' <summary>
    ''' The exchange version determined from the administrative group.
    ''' </summary>
    Public Property ExchangeVersion As String
        Get
            ' An empty string assigned by a constructor counts as loaded and is never replaced by
            ' the directory value.
            If mExchangeVersion Is Nothing Then
                mExchangeVersion = New ADEntry(AdsPathAdministrativeGroup).RetAttrToString(LocalizedStrings.strFrmsexchVersion, True)
            End If
            Return mExchangeVersion
        End Get
        Set(value As String)
            mExchangeVersion = value
        End Set
    End Property

    Private mExpansionServerName As String
    Public Property ExpansionServerName As String
        Get
            If mExpansionServerName Is Nothing Then
                ' Joins three fixed prefixes with the organization, group and server names in that
                ' order: organization prefix, Org, group prefix, Group, servers prefix, Srv.
                mExpansionServerName = StringResources2.LegacyDnOrganization &
                    ExchOrganization &
                    StringResources2.LegacyDnAdminGroup &
                    AdministrativeGroup &
                    StringResources2.LegacyDnServers &
                    ServerName
            End If
            Return mExpansionServerName
        End Get
        Set(value As String)
            mExpansionServerName = value
        End Set
    End Property

    Private mAdministrativeOrganization As String
    Public Property AdministrativeOrganization As String
        Get
            If mAdministrativeOrganization Is Nothing Then
                ' Example: Org and Group give Org, LevelSeparator, Group, which are the first two
                ' levels of MailServer.
                mAdministrativeOrganization = ExchOrganization & Separators.LevelSeparator & AdministrativeGroup
            End If
            Return mAdministrativeOrganization
        End Get
        Set(value As String)
            mAdministrativeOrganization = value
        End Set
    End Property

    Private mMailboxStore As String
    Public Property MailboxStore As String
        Get
            If mMailboxStore Is Nothing Then
                ' StorageGroup and StoreName are set only by the store-level constructor; the
                ' other three constructors blank this property, so the join never runs on empty
                ' parts.
                mMailboxStore = StorageGroup & Separators.LevelSeparator & StoreName
            End If
            Return mMailboxStore
        End Get
        Set(value As String)
            mMailboxStore = value
        End Set
    End Property

    Private mMailServer As String
    Public Property MailServer As String
        Get
            If mMailServer Is Nothing Then
                ' Three levels joined with LevelSeparator: organization, administrative group,
                ' server.
                mMailServer = ExchOrganization & Separators.LevelSeparator &
                    AdministrativeGroup & Separators.LevelSeparator & ServerName
            End If
            Return mMailServer
        End Get
        Set(value As String)
            mMailServer = value
        End Set
    End Property

    Private mAddressBookContainers As ArrayList
    Public Property arrAddressBookContainers As ArrayList
        Get
            ' Runs the Message81 search under the organization path and stores each found entry as
            ' a distinguished name converted from its ADsPath. The list is filled once, and the
            ' setter can replace it.
            If mAddressBookContainers Is Nothing Then
                mAddressBookContainers = New ArrayList()
                Dim sADEntry As DirectoryServices.DirectoryEntry
                For Each sADEntry In New ADFind(
                    AdsPathExchOrganization,
                    StringTableTwo.Message81).FindAllRetDirectoryEntries(True)
                    mAddressBookContainers.Add(New ADDomain().GetDistNameFromAdsPath(sADEntry.Path))
                Next
            End If
            Return mAddressBookContainers
        End Get
        Set(value As ArrayList)
            mAddressBookContainers = value
        End Set
    End Property

    Private mIs2003 As Boolean
    Public Property Is2003 As Boolean
        Get
            ' An empty version or the zero text counts as the 2003 case. This getter only ever
            ' sets the flag, never clears it, so a True value stays True.
            If (ExchangeVersion = String.Empty) Or
                (ExchangeVersion = StringResources2.ZeroText) Then
                mIs2003 = True
            End If
            Return mIs2003
        End Get
        Set(value As Boolean)
            mIs2003 = value
        End Set
    End Property

    Private mIs2007 As Boolean
    Public Property Is2007 As Boolean
        Get
            ' Prefix match on the version string; reading it may first load ExchangeVersion from
            ' the administrative group.
            If ExchangeVersion.StartsWith(Labels.Exchange2007VersionPrefix) Then
                mIs2007 = True
            End If
            Return mIs2007
        End Get
        Set(value As Boolean)
            mIs2007 = value
        End Set
    End Property

    Private mIs2010 As Boolean
    Public Property Is2010 As Boolean
        Get
            If ExchangeVersion.StartsWith(Labels.Exchange2010VersionPrefix) Then
                mIs2010 = True
            End If
            Return mIs2010
        End Get
        Set(value As Boolean)
            mIs2010 = value
        End Set
    End Property

    Private mDefaultRecipientPolicy As String
    Public Property DefaultRecipientPolicy As String
        Get
            ' Each policy property triggers the shared load, and all three values are filled
            ' together from the same chosen policy.
            LoadRecipientPolicies()
            Return mDefaultRecipientPolicy
        End Get
        Set(value As String)
            mDefaultRecipientPolicy = value
        End Set
    End Property

    Private mGatewayProxy As String
    Public Property GatewayProxy As String
        Get
            LoadRecipientPolicies()
            Return mGatewayProxy
        End Get
        Set(value As String)
            mGatewayProxy = value
        End Set
    End Property

    Private mExchPolicyOptionList As String
    Public Property ExchPolicyOptionList As String
        Get
            LoadRecipientPolicies()
            Return mExchPolicyOptionList
        End Get
        Set(value As String)
            mExchPolicyOptionList = value
        End Set
    End Property

    Private Sub LoadRecipientPolicies()
        ' If any one of the three already has a value, the load is treated as done. A value
        ' assigned through a setter therefore also suppresses the directory search.
        If mDefaultRecipientPolicy IsNot Nothing Then Exit Sub
        If mGatewayProxy IsNot Nothing Then Exit Sub
        If mExchPolicyOptionList IsNot Nothing Then Exit Sub
        Dim sADEntry As DirectoryServices.DirectoryEntry
        ' Runs the Message79 search under the organization path and passes each entry to
        ' ReadRecipientPolicy, which keeps the best-ordered one.
        For Each sADEntry In New ADFind(
            AdsPathExchOrganization,
            StringTableTwo.Message79,
            String.Empty,
            String.Empty).FindAllRetDirectoryEntries(True)
            ReadRecipientPolicy(New ADEntry(sADEntry.Path, True))
        Next
    End Sub

    ''' <summary>
    ''' Lowest policy order accepted so far. Because it starts at Integer.MaxValue, the first policy
    ''' whose order converts is taken. It is public and is not reset between loads.
    ''' </summary>
    Public intPolicyOrder As Integer = Integer.MaxValue

    Private Sub ReadRecipientPolicy(ByVal strADEntry As ADEntry)
        Try
            ' The attribute text is converted to Integer implicitly; a non-numeric value throws
            ' into the Catch and leaves the previous pick in place. Only a strictly larger order
            ' is skipped, so orders 5, 2, 2 read in turn end with the second 2.
            Dim strPolicyOrder As Integer = strADEntry.RetAttrToString(LocalizedStrings.strFrmsExchPolicyOrder)
            If strPolicyOrder > intPolicyOrder Then Exit Sub
            intPolicyOrder = strPolicyOrder
            ' GUID and option list are wrapped in ValueOpen and ValueClose; the gateway proxy is
            ' stored as read.
            mDefaultRecipientPolicy = Separators.ValueOpen &
                strADEntry.RetAttrToString(LocalizedStrings.strFrObjectGUID) &
                Separators.ValueClose
            mExchPolicyOptionList = Separators.ValueOpen &
                strADEntry.RetAttrToString(LocalizedStrings.strFrmsExchPolicyOptionList) &
                Separators.ValueClose
            mGatewayProxy = strADEntry.RetAttrToString(LocalizedStrings.strFrGatewayProxy)
        Catch ex As Exception
            Dim iErr As New ErrControl(ex)
            iErr.FormErCon()
        Finally
            ' Closes the entry's connection whether the policy was taken, skipped or failed.
            strADEntry.DoCloseConn()
        End Try
    End Sub


    ''' <summary>
    ''' Name parts set by the constructors and combined by the lazy getters; they start empty so the
    ''' joins never see Nothing.
    ''' </summary>
    Public ExchOrganization As String = String.Empty
    Public AdministrativeGroup As String = String.Empty
    Public ServerName As String = String.Empty
    Public HomeMTA As String = String.Empty
    Public HomeMDB As String = String.Empty
    Public StorageGroup As String = String.Empty
    Public StoreName As String = String.Empty

End Class
End Namespace

' Describes one Active Directory domain and fills most of its data lazily. Each property reads
' from the domain's LDAP path, the RootDSE naming contexts or the
' System.DirectoryServices.ActiveDirectory domain object on first use, then keeps the result in a
' private field. DnsDomain and LdapDom must therefore be set before any lazy property is read. The
' Exchange lists are filled together by one pass: organization containers from the configuration
' path, their administrative groups, and under each group its mail servers, home MTAs and mailbox
' stores. AddServer, AddDfs and AddEventCategory are smaller holders used alongside it: a server
' list item, a DFS object read by path, and an event-category pair.
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Globalization
Imports System.Text
Imports Localization

Namespace AducPlus
Public Class AddDomain
    ''' <summary>
    ''' Opened by the two parameterized constructors and closed only by CloseMe. The lazy getters
    ''' open their own ADEntry each time and do not use this connection.
    ''' </summary>
    Dim mDomainConnection As DirectoryEntry
    Public IsFamily As Boolean
    Public IsAskedOnDomainName As Boolean
    Public IsAskedOnDnsDomain As Boolean
    '========= constructors ========
    Public arrFound As ArrayList = New ArrayList
    Public Sub New()
        DnsDomain = String.Empty : LdapDom = String.Empty
        'here we just have an empty shell. You need to set DnsDomain to fill it in with whatever
    End Sub
    ''' <summary>
    ''' Copies the domain identity from an AddThread and opens a connection to its LdapDom at once,
    ''' so LdapDom must already be valid on the thread object.
    ''' </summary>
    Public Sub New(ByVal sRunThread As AddThread)
        DnsDomain = sRunThread.DnsDomain
        LdapDom = sRunThread.LdapDom
        IsFamily = sRunThread.IsFamily
        mDomainConnection = (New ADEntry(LdapDom)).RetConn
    End Sub
    ''' <summary>
    ''' Same setup as the AddThread constructor, but from explicit values.
    ''' </summary>
    Public Sub New(ByVal strDnsDomain As String, ByVal strLdapDom As String, ByVal sIsFamily As Boolean)
        DnsDomain = strDnsDomain
        LdapDom = strLdapDom
        IsFamily = sIsFamily
        mDomainConnection = (New ADEntry(LdapDom)).RetConn
    End Sub
    '==============================
    Private mDnsDomain As String
    Public Property DnsDomain() As String
        Get
            Return mDnsDomain
        End Get
        Set(ByVal value As String)
            mDnsDomain = value
        End Set
    End Property
    Private mLdapDom As String
    Public Property LdapDom() As String 'the Ldap Server Domain name to connect to
        Get
            Return mLdapDom
        End Get
        Set(ByVal value As String)
            mLdapDom = value
        End Set
    End Property
    Private mMixedDomain As String
    Public ReadOnly Property MixedDomain() As String
        Get
            If mMixedDomain Is Nothing Then
                ' The cache test is on Nothing, so if the attribute read returns Nothing the read
                ' is repeated on every call.
                mMixedDomain = (New ADEntry(LdapDom)).RetAttrToString(LocalizedStrings.strFrNTMixedDomain)
            End If
            Return mMixedDomain
        End Get
    End Property
    Private mDomainName As String
    Public ReadOnly Property DomainName() As String
        Get
            If mDomainName Is Nothing Then
                ' Stored in upper case, so comparisons against this value must use upper case or
                ' ignore case.
                mDomainName = (New ADEntry(LdapDom)).RetAttrToString(StringTableTwo.Message76).ToUpper
            End If
            Return mDomainName
        End Get
    End Property
    Private mSid As String
    Public ReadOnly Property SID() As String
        Get
            If mSid Is Nothing Then
                mSid = (New ADEntry(LdapDom)).RetAttrToString(LocalizedStrings.strFrObjectSID)
            End If
            Return mSid
        End Get
    End Property
    Private mDomainType As String
    Public ReadOnly Property DomainType() As String
        Get
            If mDomainType Is Nothing Then
                ' Reads the same attribute as MixedDomain but keeps a separate cache, so the first
                ' read of each property makes its own directory read.
                mDomainType = (New ADEntry(LdapDom)).RetAttrToString(LocalizedStrings.strFrNTMixedDomain)
            End If
            Return mDomainType
        End Get
    End Property
    Private mMinPwLength As Integer
    Private mMinPwLengthLoaded As Boolean
    Public ReadOnly Property MinPwLength() As Integer
        Get
            If mMinPwLengthLoaded = False Then
                ' Flag set before the read, so a failed read leaves 0 and is not retried. The
                ' attribute text carries StringResources2.CharactersSuffix after the number, which
                ' is cut off before the number is converted.
                mMinPwLengthLoaded = True
                ' CInt throws if the text left after removing the suffix is not a number. That
                ' exception is not caught here and reaches the caller of the first read.
                mMinPwLength = CInt((New ADEntry(LdapDom)).RetAttrToString(LocalizedStrings.strFrMinimalPasswordLength).Replace(StringResources2.CharactersSuffix, String.Empty))
            End If
            Return mMinPwLength
        End Get
    End Property
    Private mDomainFunctionalLevel As String
    Public ReadOnly Property DomainFunctionalLevel() As String
        Get
            If mDomainFunctionalLevel Is Nothing Then
                mDomainFunctionalLevel = (New ADEntry(LdapDom)).RetAttrToString(LocalizedStrings.strFrDomainState)
            End If
            Return mDomainFunctionalLevel
        End Get
    End Property
    Private mUpnSuffixes As ArrayList
    Public ReadOnly Property arrUPNSuffixes() As ArrayList
        Get
            If mUpnSuffixes Is Nothing Then
                mUpnSuffixes = New ArrayList
                ' The ArrayList created just above is replaced by the returned list. The domain's
                ' own suffix, UpnSuffixPrefix followed by DnsDomain, is then put at index 0, so it
                ' is always the first choice ahead of the suffixes read from the attribute.
                mUpnSuffixes = (New ADEntry(LdapDom)).RetAttrToArray(LocalizedStrings.strFrUPNSuffixes, False)
                mUpnSuffixes.Insert(0, Separators.UpnSuffixPrefix & DnsDomain)
            End If
            Return mUpnSuffixes
        End Get
    End Property
    Private mCanonicalName As String
    Public ReadOnly Property CanonicalName() As String
        Get
            If mCanonicalName Is Nothing Then mCanonicalName = (New ADResult(LdapDom)).RetAttrToString(LocalizedStrings.strFrCanonicalName)
            Return mCanonicalName
        End Get
    End Property
    Private mLockoutDuration As Long = 0L
    Private mLockoutDurationLoaded As Boolean
    Public ReadOnly Property LockoutDuration() As Long
        Get
            If mLockoutDurationLoaded = False Then
                mLockoutDurationLoaded = True
                ' As with MinPwLength, the loaded flag is set before the read, so a failed
                ' conversion is not retried and later reads return 0.
                mLockoutDuration = Conversions.ObjToInt64((New ADResult(LdapDom)).RetAttrToString(LocalizedStrings.strFrLockoutDuration))
            End If
            Return mLockoutDuration
        End Get
    End Property
    Public ReadOnly Property LockoutDurationAsString() As String
        Get
            ' Formats the cached Long on every call; only the underlying value is read once.
            Return Helpers.ConversionsHelper.ConvertLockoutDuration(LockoutDuration)
        End Get
    End Property
    Private mExtendedRightsAdsPath As String
    Private mConfigurationAdsPath As String
    Private mConfigurationLoaded As Boolean
    Public ReadOnly Property ExtendedRightsAdsPath() As String
        Get
            EnsureConfigurationPaths()
            Return mExtendedRightsAdsPath
        End Get
    End Property
    Public ReadOnly Property ConfigurationAdsPath() As String
        Get
            EnsureConfigurationPaths()
            Return mConfigurationAdsPath
        End Get
    End Property
    ''' <summary>
    ''' Shared pattern for the Ensure methods: the flag is set before loading, so each instance
    ''' makes one attempt. A failure is reported through ErrControl, and the paths it should have
    ''' set stay Nothing.
    ''' </summary>
    Private Sub EnsureConfigurationPaths()
        Try
            If mConfigurationLoaded Then Exit Sub
            mConfigurationLoaded = True
            LoadConfigurationPaths()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        End Try
    End Sub
    Private Sub LoadConfigurationPaths()
        Dim sEntry As DirectoryEntry = Nothing
        Try
            ' Binds to the RootDSE of DnsDomain with the UI's authentication type. The naming
            ' contexts are read from this entry, not from mDomainConnection.
            sEntry = New DirectoryEntry(StringResources2.LdapPrefix & DnsDomain & StringResources2.RootDseSuffix, Nothing, Nothing, UiControls.AuthType) 'we need to connect to that domain object, not just the DC object which you might get if you just did a connection first, and then a directory entry
            ' Each value overwrites both fields, so if the attribute held several values the last
            ' one would win. Both paths are built from the same configuration naming context.
            For Each x In sEntry.Properties(New AddProp(LocalizedStrings.strFrConfigurationNamingContext).PropName) 'there should be just one value into this array
                mExtendedRightsAdsPath = StringResources2.LdapPrefix & DnsDomain & StringResources2.ExtendedRightsContainer & x.ToString
                mConfigurationAdsPath = StringResources2.LdapPrefix & DnsDomain & Separators.PathSeparator & x.ToString
            Next
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            ' Runs even when the bind fails; CloseEntry skips a Nothing entry.
            CloseEntry(sEntry)
        End Try
    End Sub
    Private mRootLoaded As Boolean
    Private mRootDSE As String
    Private mForestAdsPath As String
    Private mForestDnsDomain As String
    Public ReadOnly Property RootDSE() As String
        Get
            EnsureRootPaths()
            Return mRootDSE
        End Get
    End Property
    Public ReadOnly Property ForestAdsPath() As String
        Get
            EnsureRootPaths()
            Return mForestAdsPath
        End Get
    End Property
    Public ReadOnly Property ForestDnsDomain() As String
        Get
            EnsureRootPaths()
            Return mForestDnsDomain
        End Get
    End Property
    Private Sub EnsureRootPaths()
        Try
            If mRootLoaded Then Exit Sub
            mRootLoaded = True
            LoadRootPaths()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        End Try
    End Sub
    Private Sub LoadRootPaths()
        Dim sEntry As DirectoryEntry = Nothing
        Try
            sEntry = New DirectoryEntry(StringResources2.LdapPrefix & DnsDomain & StringResources2.RootDseSuffix, Nothing, Nothing, UiControls.AuthType)
            For Each x In sEntry.Properties(New AddProp(LocalizedStrings.strFrRootDomainNamingContext).PropName)
                ' All three fields are set together from one value. mRootLoaded is already True
                ' and mRootDSE is assigned first, so if MiscGetRootDSE reads RootDSE back from Me
                ' it gets this value and does not reload.
                mRootDSE = x.ToString : mForestAdsPath = Helpers.MiscHelper.MiscGetRootDSE(Me) : mForestDnsDomain = Helpers.MiscHelper.MiscForestDnsDomainFromRootDSE(x.ToString)
            Next
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            CloseEntry(sEntry)
        End Try
    End Sub
    Private mSchemaLoaded As Boolean
    Private mSchemaAdsPath As String
    Public ReadOnly Property SchemaAdsPath() As String
        Get
            EnsureSchemaPath()
            Return mSchemaAdsPath
        End Get
    End Property
    Private Sub EnsureSchemaPath()
        Try
            If mSchemaLoaded Then Exit Sub
            mSchemaLoaded = True
            LoadSchemaPath()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        End Try
    End Sub
    Private Sub LoadSchemaPath()
        Dim sEntry As DirectoryEntry = Nothing
        Try
            sEntry = New DirectoryEntry(StringResources2.LdapPrefix & DnsDomain & StringResources2.RootDseSuffix, Nothing, Nothing, UiControls.AuthType)
            For Each x In sEntry.Properties(New AddProp(LocalizedStrings.strFrSchemaNamingContext).PropName)
                ' Builds the schema path the same way the configuration path is built, from the
                ' schema naming context.
                mSchemaAdsPath = StringResources2.LdapPrefix & DnsDomain & Separators.PathSeparator & x.ToString
            Next
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            CloseEntry(sEntry)
        End Try
    End Sub
    ''' <summary>
    ''' The four Exchange lists start empty and are filled by a single load, so reading any one of
    ''' them fills all four.
    ''' </summary>
    Private mAdministrativeOrganizations As New ArrayList
    Public ReadOnly Property arrAdministrativeOrganizations() As ArrayList
        Get
            EnsureExchangeObjects()
            Return mAdministrativeOrganizations
        End Get
    End Property
    Private mHomeMTAs As New ArrayList
    Public ReadOnly Property arrHomeMTAs() As ArrayList
        Get
            EnsureExchangeObjects()
            Return mHomeMTAs
        End Get
    End Property
    Private mMailboxStores As New ArrayList
    Public ReadOnly Property arrMailboxStores() As ArrayList
        Get
            EnsureExchangeObjects()
            Return mMailboxStores
        End Get
    End Property
    Private mMailServers As New ArrayList
    Public ReadOnly Property arrMailServers() As ArrayList
        Get
            EnsureExchangeObjects()
            Return mMailServers
        End Get
    End Property
    Private mExchangeLoaded As Boolean
    Private Sub EnsureExchangeObjects()
        Try
            If mExchangeLoaded Then Exit Sub
            mExchangeLoaded = True
            ' With no organization containers the lists stay empty, and the flag stays set, so the
            ' check is not repeated.
            If IsExchange = False Then Exit Sub
            LoadExchangeObjects()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        End Try
    End Sub
    Private Sub LoadExchangeObjects()
        Try
            Dim eOrgCont As DirectoryEntry
            ' Each organization container entry is handed on, and LoadOrganization closes it when
            ' its groups are done.
            For Each eOrgCont In arrOrganizationcontainers
                LoadOrganization(eOrgCont)
            Next
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Searches under one organization for StringTableTwo.Message28 results and passes each one,
    ''' together with the organization entry, to AddAdministrativeGroup.
    ''' </summary>
    Private Sub LoadOrganization(ByVal e As DirectoryEntry) 'this one passes along the Organization DirectoryEntry as well
        Try
            Dim myFnd As New ADFind(e.Path, StringTableTwo.Message28, String.Empty, String.Empty)
            Dim eOrg As DirectoryEntry
            For Each eOrg In myFnd.FindAllRetDirectoryEntries(True)
                AddAdministrativeGroup(eOrg, e)
            Next
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            ' The entry closed here comes from the cached arrOrganizationcontainers list, so that
            ' list holds closed entries once the Exchange load has run.
            CloseEntry(e)
        End Try
    End Sub
    Private Sub AddAdministrativeGroup(ByVal e As DirectoryEntry, ByVal f As DirectoryEntry)
        Try
            ' Stores the organization path, the group path and both names, each name with CnPrefix
            ' removed.
            mAdministrativeOrganizations.Add(New AddExchange(Me, f.Path, e.Path, f.Name.Replace(StringResources2.CnPrefix, String.Empty), e.Name.Replace(StringResources2.CnPrefix, String.Empty))) '0 fwd key Organization Path 1 Fwd key Adknow Group Path 2 Organization Name 3 AdKnow Group name
            ' The three loaders run in this order for each group. LoadHomeMTAs and
            ' LoadMailboxStores have no Try of their own, so an exception in either is caught by
            ' this method and skips the loaders after it for this group only.
            LoadMailServers(e, f)
            LoadHomeMTAs(e, f)
            LoadMailboxStores(e, f)
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            ' The group entry is closed only after all three loaders have searched under its path.
            CloseEntry(e)
        End Try
    End Sub
    ''' <summary>
    ''' Here e is the administrative group and f is the organization. Each result is passed on as
    ''' the first argument.
    ''' </summary>
    Private Sub LoadMailServers(ByVal e As DirectoryEntry, ByVal f As DirectoryEntry) 'now pass is the AdKnowledgeGroups
        Try
            Dim myFnd As New ADFind(e.Path, StringTableTwo.Message66, String.Empty, String.Empty)
            Dim eAdpt As DirectoryEntry
            For Each eAdpt In myFnd.FindAllRetDirectoryEntries(True)
                AddMailServer(eAdpt, e, f)
            Next
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        End Try
    End Sub
    Private Sub AddMailServer(ByVal e As DirectoryEntry, ByVal f As DirectoryEntry, ByVal g As DirectoryEntry)
        Try
            ' In this method e is the mail server entry, f the administrative group and g the
            ' organization, one level deeper than the caller's names. The responsible MTA is read
            ' from the server entry before it is closed.
            mMailServers.Add(New AddExchange(Me, g.Path, f.Path, g.Name.Replace(StringResources2.CnPrefix, String.Empty), f.Name.Replace(StringResources2.CnPrefix, String.Empty), e.Name.Replace(StringResources2.CnPrefix, String.Empty), GetResponsibleMTAServer(e))) '0 fwd key MailServer Path 1 fwd key AdKnow group Path 2 MailServer 3 AdKnow Group Name 4 Site Name 5 HomeMTA Name
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            CloseEntry(e)
        End Try
    End Sub
    Private Sub LoadHomeMTAs(ByVal e As DirectoryEntry, ByVal f As DirectoryEntry) 'we pass just the particular org, not all.
        ' Runs once for each administrative group, so each group adds another such placeholder
        ' entry at the front, ahead of the ones added before it.
        mHomeMTAs.Insert(0, New AddExchange(Me, InterfaceStrings2.strFrInterfaceAnyServerintheOrganization))
        Dim myFnd As New ADFind(e.Path, StringTableTwo.Message67, String.Empty, String.Empty)
        Dim eAdName As DirectoryEntry
        For Each eAdName In myFnd.FindAllRetDirectoryEntries(True)
            AddHomeMTA(eAdName, e, f)
        Next
    End Sub
    Private Sub AddHomeMTA(ByVal e As DirectoryEntry, ByVal f As DirectoryEntry, ByVal g As DirectoryEntry)
        Try
            ' e is the home MTA entry. Its responsible server name and its distinguished name,
            ' taken from the path, are read before the Finally closes it.
            mHomeMTAs.Add(New AddExchange(Me, g.Path, f.Path, g.Name.Replace(StringResources2.CnPrefix, String.Empty), f.Name.Replace(StringResources2.CnPrefix, String.Empty), GetResponsibleMTAServerName(e), (New Global.AducPlus.ADDomain).GetDistNameFromAdsPath(e.Path))) 'Protocols container   0 fwd key myHomeMTA  1 fwd key MailServers container 2 homeMta name 3 MailServers name 4 homeMTA Server 5 HomeMtA Server's dN
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            CloseEntry(e)
        End Try
    End Sub
    '=============================================================================================================
    Private Sub LoadMailboxStores(ByVal e As DirectoryEntry, ByVal f As DirectoryEntry) 'goes with: arrMailboxStores
        ' Here e is the administrative group and f the organization. The mailbox store search runs
        ' under the group's path.
        Dim myFnd As New ADFind(e.Path, StringTableTwo.Message68, String.Empty, String.Empty)
        Dim eAdName As DirectoryEntry
        For Each eAdName In myFnd.FindAllRetDirectoryEntries(True)
            AddMailboxStore(eAdName, e, f)
        Next
    End Sub
    '==============================================================================================================
    Private Sub AddMailboxStore(ByVal e As DirectoryEntry, ByVal f As DirectoryEntry, ByVal g As DirectoryEntry)
        Try
            ' Besides the organization and group, the store record holds the owning server's name,
            ' that server's MTA, the store's distinguished name, the parent entry's name
            ' attribute, the store's own name and its path.
            mMailboxStores.Add(New AddExchange(Me, g.Path, f.Path, g.Name.Replace(StringResources2.CnPrefix, String.Empty), f.Name.Replace(StringResources2.CnPrefix, String.Empty), GetOwningServerName(e), GetOwningServerMTA(e), (New Global.AducPlus.ADDomain).GetDistNameFromAdsPath(e.Path), (New ADEntry(e.Parent.Path)).RetAttrToString(LocalizedStrings.strFrAdName), e.Name.Replace(StringResources2.CnPrefix, String.Empty), e.Path))
        Catch ex As Exception
            Dim myEr As New ErrControl(ex) : myEr.FormErCon()
        Finally
            CloseEntry(e)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the raw attribute text, unlike GetResponsibleMTAServerName, which converts a
    ''' distinguished name to a name.
    ''' </summary>
    Private Function GetResponsibleMTAServer(ByVal e As DirectoryEntry) As String
        Dim myEntry As New ADEntry(e.Path)
        Return myEntry.RetAttrToString(LocalizedStrings.strFrmsExchResponsibleMTAServer)
    End Function
    Private Function GetOwningServerName(ByVal e As DirectoryEntry) As String
        ' Reads the owning server's distinguished name from the store and reduces it to the
        ' server's name.
        Return (New Global.AducPlus.ADDomain).GetAdNameFromDisName((New ADEntry(e.Path)).RetAttrToString(LocalizedStrings.strFrmsExchOwningServer))
    End Function
    Private Function GetResponsibleMTAServerName(ByVal e As DirectoryEntry) As String
        Return (New Global.AducPlus.ADDomain).GetAdNameFromDisName((New ADEntry(e.Path)).RetAttrToString(LocalizedStrings.strFrmsExchResponsibleMTAServerBL))
    End Function
    Private Function GetOwningServerMTA(ByVal e As DirectoryEntry) As String
        ' Two reads are chained. First the store's owning server distinguished name is read and
        ' turned into a path, and then that server's responsible MTA attribute is read. For a
        ' store owned by CN=EX1,..., the result is EX1's MTA value.
        Return (New ADEntry((New Global.AducPlus.ADDomain).GetAdsPathFromDistName((New ADEntry(e.Path)).RetAttrToString(LocalizedStrings.strFrmsExchOwningServer)))).RetAttrToString(LocalizedStrings.strFrmsExchResponsibleMTAServer)
    End Function
    '==========================================================================================================================================
    Private mStringGlobalCatalogs As String
    Public ReadOnly Property StringGlobalCatalogs() As String
        Get
            If mStringGlobalCatalogs Is Nothing Then
                ' Joins the global catalog names with SettingInstringDelimiter. For catalogs A, B
                ' and C it gives A, delimiter, B, delimiter, C with no trailing delimiter. With no
                ' catalogs the empty string is cached.
                Dim sBuilder As New StringBuilder
                Dim d As DomainController
                For Each d In arrGlobalCatalogs
                    ' Only the entry found at the last index is appended without a delimiter.
                    If arrGlobalCatalogs.IndexOf(d) = arrGlobalCatalogs.Count - 1 Then
                        sBuilder.Append(d.Name)
                    Else
                        sBuilder.Append(d.Name & Helpers.AppHelper.SettingInstringDelimiter)
                    End If
                Next
                mStringGlobalCatalogs = sBuilder.ToString
            End If
            Return mStringGlobalCatalogs
        End Get
    End Property
    Private mPrefix As String
    Public ReadOnly Property Prefix() As String
        Get
            If Me.mPrefix Is Nothing Then
                If Me.DistinguishedName Is Nothing Then
                    'no sense doing anything.
                Else
                    Me.mPrefix = Me.LdapDom.ToLower(CultureInfo.CurrentCulture)
                    ' Removes the distinguished name after reapplying the EscapedSlash swap that
                    ' DistinguishedName undid. What is left is the text of LdapDom outside the
                    ' naming context, in which LdapPrefixLower is then replaced by LdapPrefix. When
                    ' DistinguishedName is Nothing this returns Nothing, and that result is not
                    ' cached.
                    Me.mPrefix = Me.mPrefix.Replace(Me.DistinguishedName.Replace(Separators.PathSeparator, StringResources2.EscapedSlash).ToLower(CultureInfo.CurrentCulture), String.Empty)
                    ' For an LdapDom of LdapPrefix & "corp.example.com" & PathSeparator &
                    ' "DC=corp,DC=example,DC=com", the text left is the lowercased prefix, host
                    ' and separator. This step restores the LdapPrefix spelling, giving LdapPrefix
                    ' & "corp.example.com" & PathSeparator; the host stays lower case.
                    Me.mPrefix = Me.mPrefix.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix)
                End If
            End If
            Return Me.mPrefix
        End Get
    End Property
    Private mDistinguishedName As String
    Public ReadOnly Property DistinguishedName() As String
        Get
            If Me.mDistinguishedName Is Nothing Then
                Me.mDistinguishedName = Me.LdapDom.ToLower(CultureInfo.CurrentCulture)
                ' On the lowercased LdapDom these steps must run in this order. First remove
                ' DnsDomain followed by the path separator, then remove LdapPrefixLower, then turn each
                ' EscapedSlash into a path separator. The result is always lowercase.
                Me.mDistinguishedName = Me.mDistinguishedName.Replace(Me.DnsDomain.ToLower(CultureInfo.CurrentCulture) & Separators.PathSeparator, String.Empty)
                Me.mDistinguishedName = Me.mDistinguishedName.Replace(StringResources2.LdapPrefixLower, String.Empty)
                Me.mDistinguishedName = Me.mDistinguishedName.Replace(StringResources2.EscapedSlash, Separators.PathSeparator)
            End If
            Return Me.mDistinguishedName
        End Get
    End Property
    Private mDomainUsers As AddKnownGroup
    Public ReadOnly Property DomainUsers() As AddKnownGroup
        Get
            ' Built once with this domain and the Domain Users marker, and reused afterwards.
            If mDomainUsers Is Nothing Then mDomainUsers = New AddKnownGroup(Me, LocalNameMarkers.DomainUsersMarker)
            Return mDomainUsers
        End Get
    End Property
    Private mDomainComputers As AddKnownGroup
    Public ReadOnly Property DomainComputers() As AddKnownGroup
        Get
            If mDomainComputers Is Nothing Then mDomainComputers = New AddKnownGroup(Me, LocalNameMarkers.DomainComputersMarker)
            Return mDomainComputers
        End Get
    End Property
    Private mIsExchange As Boolean
    Public ReadOnly Property IsExchange() As Boolean 'should count that array of organizations we are dealing with 
        Get
            ' Reading this triggers the organization container search, which in turn loads the
            ' configuration paths. Once True it stays True for the instance.
            If arrOrganizationcontainers.Count <> 0 Then mIsExchange = True
            Return mIsExchange
        End Get
    End Property
    Private mDomainInLdap As Boolean
    Public ReadOnly Property DomainInLdap() As Boolean
        Get
            mDomainInLdap = False
            ' A case-insensitive substring test, recomputed on every call. It is False when
            ' LdapDom names a server or path that does not contain the DnsDomain text.
            If LdapDom.ToLower(CultureInfo.CurrentCulture).Contains(DnsDomain.ToLower(CultureInfo.CurrentCulture)) = True Then mDomainInLdap = True
            Return mDomainInLdap
        End Get
    End Property
    Private mIsMixedDomain As Boolean
    Public ReadOnly Property IsMixedDomain() As Boolean
        Get
            ' Compares the whole MixedDomain text with ConfigTextNine. Once True, the cached True
            ' is returned without comparing again.
            If MixedDomain = ConfigTexts.ConfigTextNine Then mIsMixedDomain = True
            Return mIsMixedDomain
        End Get
    End Property
    Private mIs2000 As Boolean
    Public ReadOnly Property Is2000() As Boolean
        Get
            ' A substring test on the functional level text; once True it stays True.
            If DomainFunctionalLevel.Contains(ConfigTexts.ConfigTextTen) Then mIs2000 = True
            Return mIs2000
        End Get
    End Property
    Private mPrinters As ArrayList
    Public ReadOnly Property arrPrinters() As ArrayList 'used for printer browser
        Get
            If mPrinters Is Nothing Then
                ' Collects the printer UNC attribute values from a search under LdapDom.
                mPrinters = (New ADFind(LdapDom, StringTableTwo.Message11, String.Empty, String.Empty)).FindAllRetDirectToArray(LocalizedStrings.strFrPrinterUNCpad, True)
                ' The added empty string sorts ahead of every non-empty name, so the list starts
                ' with a blank choice.
                mPrinters.Add(String.Empty)
                mPrinters.Sort()
            End If
            Return mPrinters
        End Get
    End Property
    Private mDfs As ArrayList 'this will be an ArrayList of AddDfs classes to be created on the load of this arrayList
    Public ReadOnly Property arrDFS() As ArrayList
        Get
            If mDfs Is Nothing Then
                mDfs = New ArrayList
                Dim strDistName As String
                ' Each distinguished name found is turned into a path, and AddDfs reads its own
                ' attributes later, on demand.
                For Each strDistName In (New ADFind(LdapDom, StringTableTwo.Message18, String.Empty, String.Empty)).FindAllRetDirectToArray(LocalizedStrings.strFrDistinguishedName, True)
                    mDfs.Add(New AddDfs((New Global.AducPlus.ADDomain).GetAdsPathFromDistName(strDistName)))
                Next
            End If
            Return mDfs
        End Get
    End Property
    Private mGlobalCatalogs As ArrayList
    Public ReadOnly Property arrGlobalCatalogs() As ArrayList
        Get
            If mGlobalCatalogs Is Nothing Then
                ' The list is assigned before GetDomain runs, so if the domain cannot be reached,
                ' the empty list is cached and later calls return it without retrying.
                mGlobalCatalogs = New ArrayList : Dim myDom As Domain = Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, DnsDomain))
                Dim DC As DomainController
                For Each DC In myDom.FindAllDomainControllers()
                    ' FindAllDomainControllers returns every controller of the domain; only those
                    ' that are global catalogs are kept.
                    If DC.IsGlobalCatalog Then mGlobalCatalogs.Add(DC)
                Next
            End If
            Return mGlobalCatalogs
        End Get
    End Property
    Private mDomainControllers As ArrayList
    Public ReadOnly Property arrDomainControllers() As ArrayList
        Get
            If mDomainControllers Is Nothing Then
                mDomainControllers = New ArrayList
                Dim myDom As Domain = Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, DnsDomain))
                ' Takes every controller in the domain's DomainControllers collection with no
                ' filter. The list is assigned before GetDomain, so it has the same empty-cache
                ' behaviour as arrGlobalCatalogs.
                Dim DC As DomainController : For Each DC In myDom.DomainControllers
                    mDomainControllers.Add(DC)
                Next
            End If
            Return mDomainControllers
        End Get
    End Property
    ''' <summary>
    ''' This is a public field, so a list assigned from outside is returned as is and the search
    ''' never runs.
    ''' </summary>
    Public myArrAddServers As ArrayList
    Public ReadOnly Property arrAddServers() As ArrayList
        Get
            If myArrAddServers Is Nothing Then
                myArrAddServers = New ArrayList
                ' Searches under LdapDom with a condition on IsCriticalSystemObject, using the
                ' upper-case ConfigTextSix as its value.
                Dim myFind As New ADFind(LdapDom, StringTableTwo.Message04, LocalizedStrings.strFrIsCriticalSystemObject, ConfigTexts.ConfigTextSix.ToUpper)
                Dim li As myListViewItem
                For Each li In myFind.FindAllRetItems(False)
                    ' Each result item is wrapped in an AddServer, which reads its host name only
                    ' when asked.
                    myArrAddServers.Add(New AddServer(li))
                Next
            End If
            Return myArrAddServers
        End Get
    End Property
    Private mOrganizationContainers As ArrayList
    Public ReadOnly Property arrOrganizationcontainers() As ArrayList
        Get
            If mOrganizationContainers Is Nothing Then
                ' Uses ConfigurationAdsPath, so the configuration paths are loaded first. The
                ' entries found are kept here and are later closed one by one by LoadOrganization.
                mOrganizationContainers = (New ADFind(ConfigurationAdsPath, StringTableTwo.Message75, String.Empty, String.Empty)).FindAllRetDirectoryEntries(True)
            End If
            Return mOrganizationContainers
        End Get
    End Property
    ''' <summary>
    ''' Closes only the connection opened by the constructors. After the default constructor it is
    ''' Nothing, and CloseEntry skips it.
    ''' </summary>
    Public Sub CloseMe()
        CloseEntry(mDomainConnection)
    End Sub
    Private Sub CloseEntry(ByVal e As DirectoryEntry)
        ' Close and then Dispose, each guarded against Nothing so that callers can pass entries
        ' that were never opened.
        If e Is Nothing = False Then e.Close()
        If e Is Nothing = False Then e.Dispose()
    End Sub
End Class
''' <summary>
''' Wraps one server list item and reads the server's DNS host name through a connection bound to
''' that server's own host.
''' </summary>
Public Class AddServer
    Public lItem As myListViewItem
    Public NotifyHasBeenMade As Boolean
    Private mDnsHostNameLoaded As Boolean : Private mDnsHostName As String, mServerConn As DirectoryEntry, mInternalDnsHostName As String
    Public Sub New(ByVal slItem As myListViewItem)
        lItem = slItem
    End Sub
    ''' <summary>
    ''' The flag limits the output line to one per instance, however many errors for this controller
    ''' follow.
    ''' </summary>
    Public Sub AddMessage() 'needed because form will have weird output otherwise
        If NotifyHasBeenMade Then Exit Sub
        NotifyHasBeenMade = True
        Call (New WriteOutput).WriteToOutputBox(InterfaceStrings.strFrInterfaceslogondatafromthatDomainControllercouldnotberetrieved(lItem.Text)) 'Messages from this class would otherwise be presented out of order, so the output is first told about this domain controller before any error for it is posted.
    End Sub
    Public Property DnsHostName() As String
        Get
            ' Reads through ServerConn, the connection bound to the server itself, rather than
            ' through the list item's entry.
            If mDnsHostNameLoaded = False Then mDnsHostNameLoaded = True : mDnsHostName = (New ADEntry(ServerConn, True)).RetAttrToString(LocalizedStrings.strFrDNSHostName)
            Return mDnsHostName
        End Get
        Set(ByVal value As String)
            mDnsHostName = value
        End Set
    End Property
    ''' <summary>
    ''' Example: for an item path of LdapPrefix &amp; "CN=DC1,OU=x" and host dc1.corp.example.com,
    ''' the bind path becomes LdapPrefix &amp; "dc1.corp.example.com" &amp; PathSeparator &amp;
    ''' "CN=DC1,OU=x". The connection is cached for later reads.
    ''' </summary>
    Private ReadOnly Property ServerConn() As DirectoryEntry
        Get
            ' Inserts the host name right after the LdapPrefix, so the bind goes to that
            ' controller. The host name is read from the list item's own entry.
            If mServerConn Is Nothing Then mServerConn = (New ADEntry(lItem.AdsPath.Replace(StringResources2.LdapPrefix, StringResources2.LdapPrefix & InternalDnsHostName & Separators.PathSeparator))).RetConn
            Return mServerConn
        End Get
    End Property
    Private ReadOnly Property InternalDnsHostName() As String 'that way we can have this property as blank in the case that there is no DnsHostName in the output
        Get
            ' Read from the list item's own entry and cached, unless the read returns Nothing, in
            ' which case it is read again on the next call.
            If mInternalDnsHostName Is Nothing Then mInternalDnsHostName = (New ADEntry(lItem)).RetAttrToString(LocalizedStrings.strFrDNSHostName)
            Return mInternalDnsHostName
        End Get
    End Property
End Class
''' <summary>
''' Holds one DFS object's path and reads its UNC name and remote server names on first use.
''' </summary>
Public Class AddDfs
    Dim mAdsPath As String
    Public Sub New(ByVal strAdsPath As String)
        mAdsPath = strAdsPath
    End Sub
    Private mLoaded As Boolean, mUncName As String, mRemoteServerName As String, mServerRoots As ArrayList, mServers As ArrayList
    Public ReadOnly Property UNCName() As String
        Get
            ' Read from the object's path on first use; a Nothing result is read again on the next
            ' call.
            If mUncName Is Nothing Then mUncName = (New ADEntry(Me.mAdsPath)).RetAttrToString(LocalizedStrings.strFrUNCName)
            Return mUncName
        End Get
    End Property
    Public ReadOnly Property RemoteServerName() As String
        Get
            If mRemoteServerName Is Nothing Then mRemoteServerName = (New ADEntry(Me.mAdsPath)).RetAttrToString(LocalizedStrings.strFrRemoteServername)
            Return mRemoteServerName
        End Get
    End Property
    Public ReadOnly Property ArrServerRoots() As ArrayList
        Get
            If mServerRoots Is Nothing Then
                mServerRoots = New ArrayList
                Dim strServer As String
                Dim varServers() As String
                ' Splits the remote server name text on ServerDelimiter and keeps every piece
                ' except ServerPlaceholder. Two roots with a placeholder between them give a list
                ' of two.
                varServers = Split(RemoteServerName, Separators.ServerDelimiter, , CompareMethod.Binary)
                For Each strServer In varServers
                    If strServer <> Separators.ServerPlaceholder Then mServerRoots.Add(strServer)
                Next
            End If
            Return mServerRoots
        End Get
    End Property
    Public ReadOnly Property ArrServers() As ArrayList 'just the first part of each of the above.
        Get
            If mServers Is Nothing Then
                mServers = New ArrayList
                Dim strServer As String
                Dim varServers() As String
                varServers = Split(RemoteServerName, Separators.ServerDelimiter, , CompareMethod.Binary)
                For Each strServer In varServers
                    ' Takes the third piece of each root split on UncSeparator. For a root written
                    ' as UncSeparator, UncSeparator, server, UncSeparator, share, the first two
                    ' pieces are empty, so index 2 is the server. A root with fewer than three
                    ' pieces throws IndexOutOfRangeException.
                    If strServer <> Separators.ServerPlaceholder Then mServers.Add(Split(strServer, Separators.UncSeparator, , CompareMethod.Binary)(2))
                Next
            End If
            Return mServers
        End Get
    End Property

End Class
''' <summary>
''' Pairs an event ID with its category text; both can be changed after construction.
''' </summary>
Public Class AddEventCategory
    Private mEventID As Integer
    Private mCategory As String
    Public Sub New(ByVal sEventID As Integer, ByVal sCategory As String)
        mEventID = sEventID
        mCategory = sCategory
    End Sub
    Public Property EventID() As Integer
        Get
            Return mEventID
        End Get
        Set(ByVal value As Integer)
            mEventID = value
        End Set
    End Property
    Public Property Category() As String
        Get
            Return mCategory
        End Get
        Set(ByVal value As String)
            mCategory = value
        End Set
    End Property
End Class
End Namespace

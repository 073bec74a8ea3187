' Gathers environment, command-line and Active Directory facts for the rest of the program,
' computing each on first read and caching it in a private field so that later reads are cheap.
' Directory lookups form a chain: a DNS domain goes to MustHaveGetLdap to get a root LDAP path,
' and that path roots the DirectorySearcher that finds the user or computer object. The user-side
' values also build Root, which then seeds the domain list and the schema and extended-rights
' lookups. Before each uncached user/computer, LDAP or AD lookup, one of three private events is
' raised, so the first lookup of each kind posts a message to Form1ProgressBar and every lookup
' advances the bar. The environment and directory getters catch exceptions and leave their field
' Nothing, so a failed value is tried again on the next read.
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Runtime.InteropServices
Imports System.Net.NetworkInformation

Namespace AducPlus
Public Class MustHave
    ''' <summary>
    ''' Raised only from this class's own getters and handled by the Handles methods below, these
    ''' events split progress reporting into user/computer, LDAP and AD phases.
    ''' </summary>
    Private Event UserAndComputerInfo As UserAndComputerHandler
    Private Event LdapInfo As LdapHandler
    Private Event ADInfo As AdHandler
    ''' <summary>
    ''' Set on the first raise of the matching event; after that the handler skips the message and
    ''' only advances the progress bar.
    ''' </summary>
    Private bolUserAndComputerInfoMsg As Boolean
    Private bolLdapInfoMsg As Boolean
    Private bolADInfoMsg As Boolean
    Private strArgs() As String
    ''' <summary>
    ''' These four mode flags only ever change from False to True, so once a mode test succeeds its
    ''' property keeps answering True.
    ''' </summary>
    Private bolIsTool As Boolean
    Private bolIsIcon As Boolean
    Private bolIsProcess As Boolean
    Private bolIsService As Boolean
    Private mCommandItems As CommandLineItems
    Private mArrItems As Collections.ArrayList
    Private strExecutablePath As String
    Private strUser As String
    Private strComputer As String
    Private strUserDomainName As String
    Private strCurrentDomainName As String
    Private strComputerDomainName As String
    Private strUserDnsDomain As String
    Private strComputerDnsDomain As String
    Private strUserRootLdapDom As String
    Private strComputerRootLdapDom As String
    Private strUserAdsPath As String
    Private strComputerAdsPath As String
    Private mRoot As AddDomain
    Private mDomains As MustHaveDomains
    Public myArrDomains As List(Of AddDomain)
    Private mArrDom As MustHaveDomDnsNames = New MustHaveDomDnsNames()
    Private encrypt As Symmetric
    Private bolIsX64 As Boolean
    Private bolIsX86 As Boolean
    ''' <summary>
    ''' Guards EnvironMentArchitecture so the pointer size is inspected only once per instance.
    ''' </summary>
    Private bolArchitectureDone As Boolean
    Private mSchemaAttributes As Collections.ArrayList
    Private mSchemaClasses As Collections.ArrayList
    Private mSchemaRights As ADSchemaRights
    Private mArrClassRights As Collections.ArrayList
    Private mArrPropertyRights As Collections.ArrayList
    Private mArrExtendedRights As Collections.ArrayList
    Private mArrListboxClasses As Collections.ArrayList
    Private strMyDocuments As String
    Private strMyDocumentsAsUNC As String
    Private mWindowsExplorerExecutable As AddExecutable
    Private mRemoteDesktopExecutable As AddExecutable
    Private strInputToolName As String
    Private mPingOptions As PingOptions
    Private bolRegRootExists As Boolean
    Private mPost As MustHavePost
    Private mShareServers As ShareServers
    Private mDfsLinks As DfsLinkProps

    Private Sub ProgressForUserAndComputerInfo() Handles Me.UserAndComputerInfo
        ProgressForUserAndComputerInfoMsg()
        ProgressForUserAndComputerInfoprogress()
    End Sub

    ''' <summary>
    ''' The flag is set before the form call, so even if ProgressAndMessage throws, the message is
    ''' not attempted again.
    ''' </summary>
    Private Sub ProgressForUserAndComputerInfoMsg()
        If bolUserAndComputerInfoMsg = True Then Exit Sub
        bolUserAndComputerInfoMsg = True
        Dim prst = New Form1ProgressBar
        prst.ProgressAndMessage(Localization.StringResources.LocalizedText03)
    End Sub

    ''' <summary>
    ''' Because the Msg method has already set the flag, the first raise both shows the message and
    ''' advances the bar, and each later raise only advances it.
    ''' </summary>
    Private Sub ProgressForUserAndComputerInfoprogress()
        If bolUserAndComputerInfoMsg = False Then Exit Sub
        Dim prst = New Form1ProgressBar
        prst.ProgressOnly()
    End Sub

    ''' <summary>
    ''' Same two-step handling as the user-and-computer phase, with its own flag and message
    ''' resource.
    ''' </summary>
    Private Sub ProgressForLdapInfo() Handles Me.LdapInfo
        ProgressForLdapInfoMsg()
        ProgressForLdapInfoProgress()
    End Sub

    Private Sub ProgressForLdapInfoMsg()
        If bolLdapInfoMsg = True Then Exit Sub
        bolLdapInfoMsg = True
        Dim prst = New Form1ProgressBar
        prst.ProgressAndMessage(Localization.StringResources.LocalizedText04)
    End Sub

    Private Sub ProgressForLdapInfoProgress()
        If bolLdapInfoMsg = False Then Exit Sub
        Dim prst = New Form1ProgressBar
        prst.ProgressOnly()
    End Sub

    ''' <summary>
    ''' Same two-step handling again, for the AD phase.
    ''' </summary>
    Private Sub ProgressForADInfo() Handles Me.ADInfo
        ProgressForADInfoMsg()
        ProgressForADInfoProgress()
    End Sub

    Private Sub ProgressForADInfoMsg()
        If bolADInfoMsg = True Then Exit Sub
        bolADInfoMsg = True
        Dim prst = New Form1ProgressBar
        prst.ProgressAndMessage(Localization.StringResources.LocalizedText05)
    End Sub

    Private Sub ProgressForADInfoProgress()
        If bolADInfoMsg = False Then Exit Sub
        Dim prst = New Form1ProgressBar
        prst.ProgressOnly()
    End Sub

    ''' <summary>
    ''' Read once from the process; element 0 is the program itself, so a Count of 1 means no
    ''' argument was passed.
    ''' </summary>
    Public ReadOnly Property Args() As String()
        Get
            If strArgs Is Nothing Then
                strArgs = Environment.GetCommandLineArgs()
            End If
            Return strArgs
        End Get
    End Property

    Public ReadOnly Property IsTool() As Boolean
        Get
            ' Tool mode means the program was started with no argument at all.
            If Args.Count = 1 Then bolIsTool = True
            Return bolIsTool
        End Get
    End Property

    Public ReadOnly Property IsIcon() As Boolean
        Get
            ' AndAlso keeps ArrItems from being evaluated unless a second argument exists, since
            ' ArrItems indexes Args(1). An argument that decrypts to two non-empty items is the
            ' icon case, three is process and five is service, so for a given argument at most one
            ' of the four modes can hold.
            If Args.Count = 2 AndAlso ArrItems.Count = 2 Then bolIsIcon = True
            Return bolIsIcon
        End Get
    End Property

    Public ReadOnly Property IsProcess() As Boolean
        Get
            If Args.Count = 2 AndAlso ArrItems.Count = 3 Then bolIsProcess = True
            Return bolIsProcess
        End Get
    End Property

    Public ReadOnly Property IsService() As Boolean
        Get
            If Args.Count = 2 AndAlso ArrItems.Count = 5 Then bolIsService = True
            Return bolIsService
        End Get
    End Property

    ''' <summary>
    ''' Passes Args(1) as given, without the decryption that ArrItems applies; with no argument,
    ''' Args(1) throws IndexOutOfRangeException, which is not caught here.
    ''' </summary>
    Public ReadOnly Property CommandItems() As CommandLineItems
        Get
            If mCommandItems Is Nothing Then
                mCommandItems = New CommandLineItems(Args(1))
            End If
            Return mCommandItems
        End Get
    End Property

    Public ReadOnly Property ArrItems() As Collections.ArrayList
        Get
            If mArrItems Is Nothing Then
                mArrItems = New Collections.ArrayList()
                ' Decrypts the single argument with RCPenc, splits it on Separator028 and drops
                ' empty pieces, so leading, trailing or doubled separators add no items; for
                ' example, a, separator, separator, b yields the two items a and b.
                For Each strItem As String In Split(RCPenc.Decrypt(Args(1)), Localization.Separators.Separator028)
                    If strItem = String.Empty Then Continue For
                    mArrItems.Add(strItem)
                Next
            End If
            Return mArrItems
        End Get
    End Property

    Public ReadOnly Property ExecutablePath As String
        Get
            Try
                If strExecutablePath Is Nothing Then strExecutablePath = Application.ExecutablePath
            Catch ex As Exception
                strExecutablePath = Nothing
            End Try
            Return strExecutablePath
        End Get
    End Property

    Public ReadOnly Property User() As String
        Get
            Try
                If strUser Is Nothing Then
                    ' The event fires before the value is read and only while the field is still
                    ' Nothing, so a failing lookup raises it again on every retry.
                    RaiseEvent UserAndComputerInfo()
                    strUser = Environment.UserName
                End If
            Catch ex As Exception
                strUser = Nothing
            End Try
            Return strUser
        End Get
    End Property

    Public ReadOnly Property Computer() As String
        Get
            Try
                If strComputer Is Nothing Then
                    RaiseEvent UserAndComputerInfo()
                    strComputer = Environment.MachineName
                End If
            Catch ex As Exception
                strComputer = Nothing
            End Try
            Return strComputer
        End Get
    End Property

    Public ReadOnly Property UserDomainName() As String
        Get
            Try
                If strUserDomainName Is Nothing Then
                    RaiseEvent UserAndComputerInfo()
                    ' The logon domain as the logon session gives it (USERDOMAIN holds the same value as
                    ' Environment.UserDomainName on Windows; other platforms have only the variable).
                    strUserDomainName = Environment.GetEnvironmentVariable("USERDOMAIN")
                End If
            Catch ex As Exception
                strUserDomainName = Nothing
            End Try
            Return strUserDomainName
        End Get
    End Property

    Public ReadOnly Property CurrentDomainName() As String
        Get
            Try
                If strCurrentDomainName Is Nothing Then
                    RaiseEvent UserAndComputerInfo()
                    ' Returns from inside Try on success; the Return after the block runs only
                    ' when the lookup threw and the field was reset.
                    strCurrentDomainName = Domain.GetCurrentDomain().Name
                End If
                Return strCurrentDomainName
            Catch ex As Exception
                strCurrentDomainName = Nothing
            End Try
            Return strCurrentDomainName
        End Get
    End Property

    Public ReadOnly Property ComputerDomainName() As String
        Get
            Try
                If strComputerDomainName Is Nothing Then
                    RaiseEvent UserAndComputerInfo()
                    ' Uses the domain's directory entry name rather than Domain.Name: the name is
                    ' upper-cased, every occurrence of the DcPrefix text is removed, and the
                    ' result is upper-cased again. The Using blocks dispose both the Domain and
                    ' the DirectoryEntry.
                    Using objDomain = Domain.GetComputerDomain()
                        Using objEntry = objDomain.GetDirectoryEntry
                            strComputerDomainName = objEntry.Name.ToUpper.Replace(Localization.StringResources2.DcPrefix, String.Empty).ToUpper
                        End Using
                    End Using
                End If
            Catch ex As Exception
                strComputerDomainName = Nothing
            End Try
            Return strComputerDomainName
        End Get
    End Property

    Public ReadOnly Property UserDnsDomain As String
        Get
            Try
                If strUserDnsDomain Is Nothing Then
                    RaiseEvent UserAndComputerInfo()
                    ' Resolves the same Domain.GetCurrentDomain() name as CurrentDomainName but
                    ' caches it in its own field, so each property makes its own directory call.
                    strUserDnsDomain = Domain.GetCurrentDomain().Name
                End If
            Catch ex As Exception
                strUserDnsDomain = Nothing
            End Try
            Return strUserDnsDomain
        End Get
    End Property

    Public ReadOnly Property ComputerDnsDomain As String
        Get
            Try
                If strComputerDnsDomain Is Nothing Then
                    RaiseEvent UserAndComputerInfo()
                    ' Domain.GetComputerDomain gives the domain of the machine account, which can
                    ' differ from the user's logon domain.
                    strComputerDnsDomain = Domain.GetComputerDomain().Name
                End If
            Catch ex As Exception
                strComputerDnsDomain = Nothing
            End Try
            Return strComputerDnsDomain
        End Get
    End Property

    Public ReadOnly Property UserRootLdapDom() As String
        Get
            Try
                If strUserRootLdapDom Is Nothing Then
                    RaiseEvent LdapInfo()
                    ' Reads UserDnsDomain first, which may itself raise the user-and-computer
                    ' event, then passes whatever it returned, Nothing included, to
                    ' MustHaveGetLdap.
                    strUserRootLdapDom = New MustHaveGetLdap(UserDnsDomain).Ldap
                End If
            Catch ex As Exception
                strUserRootLdapDom = Nothing
            End Try
            Return strUserRootLdapDom
        End Get
    End Property

    Public ReadOnly Property ComputerRootLdapDom() As String
        Get
            Try
                If strComputerRootLdapDom Is Nothing Then
                    RaiseEvent LdapInfo()
                    strComputerRootLdapDom = New MustHaveGetLdap(ComputerDnsDomain).Ldap
                End If
            Catch ex As Exception
                strComputerRootLdapDom = Nothing
            End Try
            Return strComputerRootLdapDom
        End Get
    End Property

    Public ReadOnly Property UserAdsPath As String
        Get
            Try
                If strUserAdsPath Is Nothing Then
                    RaiseEvent ADInfo()
                    ' Binds to the user root with the current process credentials (Nothing for
                    ' user and password) and the AuthType from Localization.UiControls.
                    Using objEntry = New DirectoryEntry(UserRootLdapDom, Nothing, Nothing, Localization.UiControls.AuthType)
                        ' The filter joins LocalizedText20, the user name and LocalizedText21;
                        ' only the property named by LocalizedText22 is loaded, and the whole
                        ' subtree below the root is searched.
                        Using objSearcher = New DirectorySearcher(objEntry, Localization.StringResources.LocalizedText20 & User & Localization.StringResources.LocalizedText21, New String() {Localization.StringResources.LocalizedText22}, SearchScope.Subtree)
                            ' FindOne returns Nothing when no object matches, so .Path then throws
                            ' and the Catch leaves the field Nothing.
                            Dim objUser = objSearcher.FindOne
                            strUserAdsPath = objUser.Path
                        End Using
                    End Using
                End If
            Catch ex As Exception
                strUserAdsPath = Nothing
            End Try
            Return strUserAdsPath
        End Get
    End Property

    Public ReadOnly Property ComputerAdsPath As String
        Get
            Try
                If strComputerAdsPath Is Nothing Then
                    RaiseEvent ADInfo()
                    Using objEntry = New DirectoryEntry(ComputerRootLdapDom, Nothing, Nothing, Localization.UiControls.AuthType)
                        ' Mirrors UserAdsPath using the computer root, the machine name, its own
                        ' filter prefix and its own property; LocalizedText21 closes both filters.
                        Using objSearcher = New DirectorySearcher(objEntry, Localization.StringResources.LocalizedText23 & Computer & Localization.StringResources.LocalizedText21, New String() {Localization.StringResources.LocalizedText24}, SearchScope.Subtree)
                            Dim objComputer = objSearcher.FindOne
                            strComputerAdsPath = objComputer.Path
                        End Using
                    End Using
                End If
            Catch ex As Exception
                strComputerAdsPath = Nothing
            End Try
            Return strComputerAdsPath
        End Get
    End Property

    Public ReadOnly Property Root() As AddDomain
        Get
            Try
                ' Built from the user's DNS domain and root LDAP path with True as the third
                ' argument; those getters run first and may raise their own progress events.
                If mRoot Is Nothing Then mRoot = New AddDomain(UserDnsDomain, UserRootLdapDom, True)
            Catch ex As Exception
                mRoot = Nothing
            End Try
            Return mRoot
        End Get
    End Property

    Private ReadOnly Property Domains() As MustHaveDomains
        Get
            ' The first access builds MustHaveDomains from Root, so domain work begins only when
            ' ArrDomains or DomainThreadsAreFinished is first read.
            If mDomains Is Nothing Then mDomains = New MustHaveDomains(Root)
            Return mDomains
        End Get
    End Property

    Public ReadOnly Property ArrDomains As List(Of AddDomain)
        Get
            ' Keeps the reference that Domains.ArrDomains returns the first time. Because
            ' myArrDomains is a public field, a value assigned from outside is returned instead.
            If myArrDomains Is Nothing Then myArrDomains = Domains.ArrDomains
            Return myArrDomains
        End Get
    End Property

    Public ReadOnly Property DomainThreadsAreFinished() As Boolean
        Get
            ' Not cached; it asks the domain object on each read, so callers can poll it.
            Return Domains.ThreadsAreDone
        End Get
    End Property

    Public ReadOnly Property ArrDomDnsNames As Collections.ArrayList
        Get
            Return mArrDom.ArrDomDnsNames
        End Get
    End Property

    Public ReadOnly Property RCPenc() As Symmetric
        Get
            ' A single Symmetric instance built from two label resources serves every decryption,
            ' including the one in ArrItems.
            If encrypt Is Nothing Then encrypt = New Symmetric(Localization.Labels.Label024, Localization.Labels.Label025)
            Return encrypt
        End Get
    End Property

    Public ReadOnly Property IsX64 As Boolean
        Get
            EnvironMentArchitecture()
            Return bolIsX64
        End Get
    End Property

    Public ReadOnly Property IsX86 As Boolean
        Get
            EnvironMentArchitecture()
            Return bolIsX86
        End Get
    End Property

    Private Sub EnvironMentArchitecture()
        If bolArchitectureDone = True Then Exit Sub
        bolArchitectureDone = True
        ' The pointer size gives the bitness of the running process: 4 bytes sets IsX86 and 8 sets
        ' IsX64. A 32-bit process on 64-bit Windows therefore reports x86, and any other size
        ' leaves both False.
        Select Case Marshal.SizeOf(GetType(System.IntPtr))
            Case 4
                bolIsX86 = True
            Case 8
                bolIsX64 = True
        End Select
    End Sub

    Public ReadOnly Property SchemaAttributes As Collections.ArrayList
        Get
            If mSchemaAttributes Is Nothing Then
                mSchemaAttributes = New Collections.ArrayList
                ' Enumerates every attribute of the current forest's schema once; exceptions from
                ' the schema query are not caught and reach the caller.
                For Each item As ActiveDirectorySchemaProperty In ActiveDirectorySchema.GetCurrentSchema().FindAllProperties()
                    mSchemaAttributes.Add(New AddSchema(item.Name, item.SchemaGuid.ToString(), item.IsSingleValued, item.IsOnTombstonedObject, item.IsInGlobalCatalog, item.Description))
                Next
            End If
            Return mSchemaAttributes
        End Get
    End Property

    Public ReadOnly Property SchemaClasses As Collections.ArrayList
        Get
            If mSchemaClasses Is Nothing Then
                mSchemaClasses = New Collections.ArrayList
                For Each item As ActiveDirectorySchemaClass In ActiveDirectorySchema.GetCurrentSchema().FindAllClasses()
                    ' Class entries use the four-argument AddSchema form, carrying the SubClassOf
                    ' text in place of the three attribute flags.
                    mSchemaClasses.Add(New AddSchema(item.Name, item.SchemaGuid.ToString(), item.SubClassOf.ToString(), item.Description))
                Next
            End If
            Return mSchemaClasses
        End Get
    End Property

    Private ReadOnly Property SchemaRights As ADSchemaRights
        Get
            ' Reads Root.SchemaAdsPath; nothing in this getter catches an exception if Root is
            ' Nothing.
            If mSchemaRights Is Nothing Then mSchemaRights = New ADSchemaRights(Root.SchemaAdsPath)
            Return mSchemaRights
        End Get
    End Property

    Public ReadOnly Property ArrClassRights As Collections.ArrayList
        Get
            ' Class rights and property rights come from the same cached ADSchemaRights object.
            If mArrClassRights Is Nothing Then mArrClassRights = SchemaRights.RetSchema
            Return mArrClassRights
        End Get
    End Property

    Public ReadOnly Property ArrPropertyRights As Collections.ArrayList
        Get
            If mArrPropertyRights Is Nothing Then mArrPropertyRights = SchemaRights.RetProperty
            Return mArrPropertyRights
        End Get
    End Property

    Public ReadOnly Property ArrExtendedRights As Collections.ArrayList
        Get
            If mArrExtendedRights Is Nothing Then
                ' Extended rights are read from Root's extended-rights container and cached after
                ' the first build.
                mArrExtendedRights = New ADExtendedRights(Root.ExtendedRightsAdsPath).RetArray
            End If
            Return mArrExtendedRights
        End Get
    End Property

    Public ReadOnly Property ArrListboxClasses As Collections.ArrayList
        Get
            If mArrListboxClasses Is Nothing Then
                mArrListboxClasses = New Collections.ArrayList
                ' The fixed entries from Arrs come first, followed by the schema class rights, so
                ' the predefined classes stay ahead in the list.
                For Each item As AddRight In Arrs.ArrListboxClasses()
                    mArrListboxClasses.Add(item)
                Next
                For Each item2 As AddRight In ArrClassRights
                    mArrListboxClasses.Add(item2)
                Next
            End If
            Return mArrListboxClasses
        End Get
    End Property

    Public ReadOnly Property MyDocuments As String
        Get
            If strMyDocuments Is Nothing Then strMyDocuments = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            Return strMyDocuments
        End Get
    End Property

    Public ReadOnly Property MyDocumentsAsUNC As String
        Get
            If strMyDocumentsAsUNC Is Nothing Then strMyDocumentsAsUNC = MyDocuments.Replace(MyDocuments.Substring(0, 2), Localization.StringResources2.UncPrefix & Computer & Localization.StringResources2.SingleBackslash & MyDocuments.Substring(0, 1) & Localization.Separators.Separator012)
            Return strMyDocumentsAsUNC
        End Get
    End Property

    Public ReadOnly Property WindowsExplorer() As AddExecutable
        Get
            If mWindowsExplorerExecutable Is Nothing Then mWindowsExplorerExecutable = New AddExecutable(Localization.EnvironmentPaths.EnvironmentPathB)
            Return mWindowsExplorerExecutable
        End Get
    End Property

    Public ReadOnly Property RemoteDesktop() As AddExecutable
        Get
            If mRemoteDesktopExecutable Is Nothing Then mRemoteDesktopExecutable = New AddExecutable(Localization.EnvironmentPaths.EnvironmentPathA)
            Return mRemoteDesktopExecutable
        End Get
    End Property

    Public ReadOnly Property InputToolName As String
        Get
            If strInputToolName Is Nothing Then
                ' Takes the first entry whose Name equals InputToolKey; if none matches, the field
                ' stays Nothing and the list is searched again on the next read.
                For Each item As AddTData In Arrs.ArrToolNames()
                    If item.Name = Localization.ObjectStateFlags.InputToolKey Then
                        strInputToolName = item.Value
                        Exit For
                    End If
                Next
            End If
            Return strInputToolName
        End Get
    End Property

    Public ReadOnly Property PingOptions As PingOptions
        Get
            If mPingOptions Is Nothing Then
                ' One shared instance is returned, so any change a caller makes to Ttl or
                ' DontFragment is seen by every later user.
                mPingOptions = New System.Net.NetworkInformation.PingOptions
                With mPingOptions
                    .Ttl = 64
                    .DontFragment = True
                End With
            End If
            Return mPingOptions
        End Get
    End Property

    Public ReadOnly Property RegRootExists As Boolean
        Get
            ' Not cached: each read queries, through Reg.SubkeyExists, the registry of the
            ' computer named by Computer.
            Return Reg.SubkeyExists(Computer, Localization.UiControls.RegistryRoot, Localization.ObjectStateFlags.RegistryRootKey)
        End Get
    End Property

    Public ReadOnly Property Post() As MustHavePost
        Get
            ' Post, ShareServers and DfsLinks are each created once, on first read, and shared
            ' afterwards.
            If mPost Is Nothing Then mPost = New MustHavePost()
            Return mPost
        End Get
    End Property
    Public ReadOnly Property ShareServers() As ShareServers
        Get
            If mShareServers Is Nothing Then mShareServers = New ShareServers()
            Return mShareServers
        End Get
    End Property
    Public ReadOnly Property DfsLinks() As DfsLinkProps
        Get
            If mDfsLinks Is Nothing Then mDfsLinks = New DfsLinkProps
            Return mDfsLinks
        End Get
    End Property

    ''' <summary>
    ''' These parameterless delegates type the three private events, so the handlers receive no
    ''' data.
    ''' </summary>
    Private Delegate Sub UserAndComputerHandler()
    Private Delegate Sub LdapHandler()
    Private Delegate Sub AdHandler()
End Class
End Namespace

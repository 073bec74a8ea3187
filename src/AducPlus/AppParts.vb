' Works out and caches application state: whether the current user is covered by the license,
' which directory domain the app connects to, facts about the local computer, a one-time install
' date in the registry, domain lists for drop-downs, and the default menu restrictions for each
' admin kind. Most classes do their work on the first read of a property and keep the result in a
' private field, so later reads return the stored value without repeating directory, WMI or
' registry calls. AppDropDomains and AppArrDomainsPlus are the exception: they rebuild their list
' on every read until Helpers.MustHaveHelper reports that the domain threads have finished. In
' every class except AppComputerProps, exceptions are caught and passed to ErrControl.FormErCon,
' and the property then returns whatever was set before the failure. AddProhibit.IsProhibited
' reads AdminRights on every call, so it always reflects the rights in force at that moment.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports System.Globalization
Imports System.Security.Permissions
Imports System.ServiceProcess
Imports Localization

Namespace AducPlus
''' <summary>
''' Decides once per instance whether the current user may use licensed features, either because the
''' license count covers everyone or because the user's AdsPath is in the licensed-user list.
''' </summary>
Public Class AppIsLicensed
    ''' <summary>
    ''' Starts False and is set True only by one of the two checks. It stays False if Execute throws
    ''' before a check succeeds.
    ''' </summary>
    Private _IsLicensed As Boolean
    Private bHasBeenCalled As Boolean

    ''' <summary>
    ''' The first read runs both checks. Every later read returns the stored result, so license
    ''' settings that change afterwards are not seen by this instance.
    ''' </summary>
    Public ReadOnly Property IsLicensed As Boolean
        Get
            Execute()
            Return _IsLicensed
        End Get
    End Property

    Private Sub Execute()
        Try
            ' The flag is set before the checks run, so a check that throws is not retried on a
            ' later read and the result stays False.
            If bHasBeenCalled Then Exit Sub
            bHasBeenCalled = True

            ' Both checks compare IntNrOfLicenses with NumericLimits.BatchMedium, in opposite
            ' directions, so exactly one of them does real work. At or above the limit every user
            ' is licensed; below it only users in ArrLicensedUsers are.
            CheckIfFreeForAllRuns()
            CheckIfUserIsLicensed()

        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        End Try
    End Sub

    Private Sub CheckIfFreeForAllRuns()
        If Helpers.AppHelper.AppLicProps.IntNrOfLicenses < NumericLimits.BatchMedium Then Exit Sub
        _IsLicensed = True

    End Sub

    Private Sub CheckIfUserIsLicensed()
        If Helpers.AppHelper.AppLicProps.IntNrOfLicenses >= NumericLimits.BatchMedium Then Exit Sub

        ' AdsPaths are compared after lower-casing with the current culture, so paths that differ
        ' only in letter case still match. The loop stops at the first match. An empty
        ' ArrLicensedUsers leaves the user unlicensed.
        For Each li As myListViewItem In Helpers.AppHelper.AppLicProps.ArrLicensedUsers
            If li.AdsPath.ToLower(CultureInfo.CurrentCulture) = Helpers.AppHelper.AppUser.Litem.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                _IsLicensed = True
                Exit Sub
            End If
        Next

    End Sub

End Class

''' <summary>
''' Resolves on first read which AddDomain the app works in: the configured entry point if it is
''' reachable, otherwise the root domain. Each outcome writes one message to the output box, and the
''' class records whether restriction settings should disable connecting to other domains.
''' </summary>
Public Class AppCurrentRoot

    ''' <summary>
    ''' Nothing means "not yet resolved". Assigning a domain through the setter skips resolution.
    ''' Assigning Nothing makes the next read resolve again.
    ''' </summary>
    Private _domain As AddDomain

    ''' <summary>
    ''' Set True only when a restriction setting is on and the root domain was used instead of the
    ''' configured entry point. This class never clears it.
    ''' </summary>
    Private bDisableOnErrorConnect As Boolean
    Private bLdapConnected As Boolean
    ''' <summary>
    ''' Together with bLdapConnected, this caches a single LDAP connection test per instance.
    ''' </summary>
    Private bLdapConnectedHasRun As Boolean

    Public Property DomainClass As AddDomain
        Get
            GetCurrentRoot()
            Return _domain
        End Get
        Set(ByVal avalue As AddDomain)
            _domain = avalue
        End Set
    End Property

    ''' <summary>
    ''' Reading this also triggers resolution, so the flag is settled before it is returned,
    ''' whichever property is read first.
    ''' </summary>
    Public ReadOnly Property IsDisabledOnErrorConnect As Boolean
        Get
            GetCurrentRoot()
            Return bDisableOnErrorConnect
        End Get
    End Property

    Private Sub GetCurrentRoot()
        Try
            ' This early exit still runs the Finally block. DoEntryPointInStartPage then does
            ' nothing either, because _domain is already set.
            If _domain IsNot Nothing Then Exit Sub
            ' DoEntryPointIsRoot only acts when the entry point equals the root's LdapDom, and
            ' DoEntryPointReset only acts when it does not. So exactly one branch chooses the
            ' domain.
            DoEntryPointIsRoot()
            DoEntryPointReset()

        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        Finally
            ' This is the fallback when an exception left _domain as Nothing, for example when
            ' GetDomainFromPath throws. The root domain is then used, with the same restricted and
            ' not-restricted messages and flag as in the fault path.
            DoEntryPointInStartPage()
        End Try
    End Sub

    Private Sub DoEntryPointIsRoot()
        If EntryPointIsRoot = False Then Exit Sub
        _domain = Helpers.AppHelper.Root

        ' The message names the domain's DnsDomain and is written to the output box the same way
        ' on every path.
        Dim tx As String = InterfaceStrings.strFrInterfaceConnectedtodomain(_domain.DnsDomain)
        Dim wo As New WriteOutput
        wo.WriteToOutputBox(tx)

    End Sub

    Private Sub DoEntryPointReset()
        If EntryPointIsRoot Then Exit Sub
        DoEntryPointIsExplicit()
        DoEntryPointIsExplicitButEntryPointFault()

    End Sub

    Private Sub DoEntryPointIsExplicit()
        ' EntryPointExists runs the connection test only on its first read.
        ' DoEntryPointIsExplicitButEntryPointFault reads the same cached answer, so the two
        ' methods always agree and exactly one of them acts.
        If EntryPointExists = False Then Exit Sub

        ' A new ADDomain builds the domain object from the configured entry-point path.
        _domain = New ADDomain().GetDomainFromPath(Helpers.AppHelper.SettingEntryPoint)
        Dim dn As String = _domain.DnsDomain
        Dim tx As String = InterfaceStrings.strFrInterfaceConnectedtodomain(dn)
        Dim wo As New WriteOutput
        wo.WriteToOutputBox(tx)

    End Sub

    Private Sub DoEntryPointIsExplicitButEntryPointFault()
        If EntryPointExists Then Exit Sub

        ' The failure message is written before the fallback, so the output box shows the
        ' unreachable entry point first and then which domain was used instead.
        Dim tx As String = InterfaceStrings.strFrInterfaceUnabletoconnecttoTryChanging(Helpers.AppHelper.SettingEntryPoint)
        Dim wo As New WriteOutput
        wo.WriteToOutputBox(tx)

        ' The order matters. DoEntryPointFaultAndRestricted runs whether or not restrictions are
        ' on, sets _domain to the root, and stores the root's LdapDom in the PRAdProps app
        ' property. The next two methods read _domain.DnsDomain from that root, and only one of
        ' them acts, depending on IsRestricted.
        DoEntryPointFaultAndRestricted()
        DoEntryPointFaultButNotRestricted()
        DoEntryPointFaultAndRestrictedDisableOnErrorConnect()

    End Sub

    Private Sub DoEntryPointFaultAndRestricted()
        _domain = Helpers.AppHelper.Root
        Helpers.AppHelper.AppProps.DoSetProp(ControlNames.PRAdProps, _domain.LdapDom)

    End Sub

    Private Sub DoEntryPointFaultButNotRestricted()
        If IsRestricted Then Exit Sub

        Dim tx As String = InterfaceStrings.strFrInterfaceYouareconnectedtothedefaultdomain(_domain.DnsDomain)
        Dim wo As New WriteOutput
        wo.WriteToOutputBox(tx)

    End Sub

    Private Sub DoEntryPointFaultAndRestrictedDisableOnErrorConnect()
        If IsRestricted = False Then Exit Sub

        Dim tx As String = InterfaceStrings.strFrInterfaceYouareconnectedtothedefaultdomainBut(_domain.DnsDomain)
        Dim wo As New WriteOutput
        wo.WriteToOutputBox(tx)
        ' Only the restricted fault path sets the flag. When no restriction is set, the root is
        ' used without disabling connections.
        bDisableOnErrorConnect = True

    End Sub

    Private Sub DoEntryPointInStartPage()
        ' Reached from Finally on every read. It only acts if nothing above assigned _domain, and
        ' then repeats the restricted or not-restricted choice with the root domain.
        If _domain IsNot Nothing Then Exit Sub
        DoNotRestricted()
        DoIsrestricted()

    End Sub

    Private Sub DoNotRestricted()
        If IsRestricted Then Exit Sub
        _domain = Helpers.AppHelper.Root

        Dim tx As String = InterfaceStrings.strFrInterfaceYouareconnectedtothedefaultdomain(_domain.DnsDomain)
        Dim wo As New WriteOutput
        wo.WriteToOutputBox(tx)

    End Sub

    Private Sub DoIsrestricted()
        If IsRestricted = False Then Exit Sub
        _domain = Helpers.AppHelper.Root

        Dim dn As String = _domain.DnsDomain
        Dim tx As String = InterfaceStrings.strFrInterfaceYouareconnectedtothedefaultdomainBut(dn)
        Dim wo As New WriteOutput
        wo.WriteToOutputBox(tx)
        ' As in the fault path, restriction with a fallback to the root sets
        ' IsDisabledOnErrorConnect.
        bDisableOnErrorConnect = True

    End Sub

    Private ReadOnly Property EntryPointIsRoot As Boolean
        Get
            ' The comparison ignores letter case using the current culture. The setting is read
            ' fresh each time, unlike EntryPointExists.
            Return Helpers.AppHelper.SettingEntryPoint.ToLower(CultureInfo.CurrentCulture) = Helpers.AppHelper.Root.LdapDom.ToLower(CultureInfo.CurrentCulture)
        End Get
    End Property

    Private ReadOnly Property IsRestricted As Boolean
        Get
            ' Or evaluates both settings. Either one being True counts as restricted.
            Return Helpers.AppHelper.SettingRestrictToDomain Or Helpers.AppHelper.SettingRestrictToLdapPath
        End Get
    End Property

    Private ReadOnly Property EntryPointExists As Boolean
        Get
            ' The test runs once per instance. A later read returns the first answer even if the
            ' entry point has since become reachable.
            If bLdapConnectedHasRun = False Then
                bLdapConnectedHasRun = True
                bLdapConnected = New MustHaveTestLdap(Helpers.AppHelper.SettingEntryPoint).IsConnected

            End If
            Return bLdapConnected

        End Get
    End Property

End Class

''' <summary>
''' Facts about the computer the app runs on, read from Helpers.MustHaveHelper and filled in lazily
''' from the directory, WMI and connection checks. Nothing here catches exceptions, so a failed
''' lookup reaches the caller and is retried on the next read.
''' </summary>
Public Class AppComputerProps

    Private ArrEffMemberShips As ArrayList
    Private StrEffMembershipsAsString As String
    Private LiComputer As myListViewItem
    Private StrDomainNamePlusSamAccountName As String
    Private bComputerUserIsAppUser As Boolean
    Private bComputerUserIsAppUserHasRun As Boolean
    Private StrIPsAsString As String

    Public ReadOnly Property AdsPath As String
        Get
            ' This is passed straight through and not cached, unlike the lookups below that are
            ' built from it.
            Return Helpers.MustHaveHelper.ComputerAdsPath

        End Get
    End Property

    Public ReadOnly Property Computer As String
        Get
            Return Helpers.MustHaveHelper.Computer

        End Get
    End Property
    Public ReadOnly Property DomainNamePlusName As String
        Get
            ' Unlike DomainNamePlusSamAccountName, this uses Helpers.MustHaveHelper.Computer
            ' rather than the directory entry's SamAccountName, so it needs no directory lookup.
            Return String.Concat(Helpers.MustHaveHelper.ComputerDomainName, Separators.strDomUser, Helpers.MustHaveHelper.Computer)

        End Get
    End Property
    Public ReadOnly Property EffMemberships As ArrayList
        Get
            ' Cached only when the call returns something other than Nothing. A Nothing result
            ' makes the next read query again.
            If ArrEffMemberShips Is Nothing Then
                ArrEffMemberShips = New ADEffMemberOf(AdsPath).EffectiveMemberOfAsAddGroups(False, False)

            End If
            Return ArrEffMemberShips

        End Get
    End Property
    Public ReadOnly Property EffMembershipsAsString As String
        Get
            If StrEffMembershipsAsString Is Nothing Then
                ' The result starts with the computer's own domain-plus-SamAccountName, followed
                ' by a space and then its effective group memberships, space-separated. It is
                ' cached after the first read.
                StrEffMembershipsAsString = String.Concat(DomainNamePlusSamAccountName, Separators.strSpace, New ADEffMemberOf(AdsPath).EffectiveMemberOfAsDomainSamAccountNamesString(Separators.strSpace, False, False))

            End If
            Return StrEffMembershipsAsString

        End Get
    End Property
    Public ReadOnly Property Litem As myListViewItem
        Get
            ' The directory entry is fetched once. DomainNamePlusSamAccountName,
            ' ComputerUserIsAppUser and IPsAsString all go through Litem, so whichever of them is
            ' read first performs the directory lookup.
            If LiComputer Is Nothing Then
                LiComputer = New ADEntry(AdsPath).RetItem

            End If
            Return LiComputer

        End Get
    End Property
    Public ReadOnly Property DomainNamePlusSamAccountName As String
        Get
            If StrDomainNamePlusSamAccountName Is Nothing Then
                ' Built from the computer domain name and the computer entry's SamAccountName.
                StrDomainNamePlusSamAccountName = String.Concat(Helpers.MustHaveHelper.ComputerDomainName, Separators.strDomUser, Litem.SamAccountName)

            End If
            Return StrDomainNamePlusSamAccountName

        End Get
    End Property
    Public ReadOnly Property ComputerUserIsAppUser As Boolean
        Get
            If bComputerUserIsAppUserHasRun = False Then
                bComputerUserIsAppUserHasRun = True
                ' Asks WMI on the computer reached through Litem.Checker for its current user and
                ' compares that, lower-cased with the current culture, with the app user's
                ' domain-plus-name. The answer is fixed after the first read, so a later change of
                ' logged-on user is not seen.
                If Helpers.AppHelper.AppUser.DomainNamePlusName.ToLower(CultureInfo.CurrentCulture) = New WMIget(Litem.Checker).WMIgeneric(StringTableThree.Text01, LocalizedStrings.strFrCurrentUser, String.Empty).ToLower(CultureInfo.CurrentCulture) Then bComputerUserIsAppUser = True

            End If
            Return bComputerUserIsAppUser

        End Get
    End Property

    Public ReadOnly Property IPsAsString As String
        Get
            If StrIPsAsString Is Nothing Then
                ' Whatever SettingInstringDelimiter separates in the address string is replaced
                ' with spaces, giving the same space-separated form as EffMembershipsAsString.
                StrIPsAsString = New ConnChecker(Litem).IpAddressString.Replace(Helpers.AppHelper.SettingInstringDelimiter, Separators.strSpace)

            End If
            Return StrIPsAsString

        End Get
    End Property

End Class

''' <summary>
''' Writes the install date to the registry once, when the owning App reports that none exists yet.
''' </summary>
Public Class AppInstallDate

    Private thisApp As App

    Public Sub New(ByVal sApp As App)

        thisApp = sApp

    End Sub

    Public Sub SetInstallDate()
        ' Nothing is written if App already reports an install date. Date.Now at the moment of
        ' this call becomes the stored install date.
        If thisApp.InstallDateExists = True Then Exit Sub
        SetRegInstallTime(Date.Now)

    End Sub

    Private Sub SetRegInstallTime(ByVal sDate As Date)
        Try
            ' The date is stored as a number produced by Helpers.ConversionsHelper.ConvertToInt64,
            ' not as text.
            Dim l As Long = Helpers.ConversionsHelper.ConvertToInt64(sDate)

            ' Works on the registry of Helpers.MustHaveHelper.Computer under
            ' UiControls.RegistryRoot. If the subkey is missing and cannot be created, nothing is
            ' written.
            If Reg.SubkeyExists(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, ObjectStateFlags.RegKey) = False Then
                If Reg.CreateSubkey(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, ObjectStateFlags.RegKey) = False Then Exit Sub
            End If

            ' The value is written only when missing, so an existing install date is never
            ' overwritten, even if InstallDateExists reported False.
            If Reg.SubkeyValueExists(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, ObjectStateFlags.RegKey, ObjectStateFlags.KeyInstallDate) = False Then
                If SetSubkeyValue(l) = False Then Exit Sub
            End If

        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()

        End Try
    End Sub

    Private Function SetSubkeyValue(ByVal l As Object) As Boolean
        Try
            ' The value is written as a 64-bit QWord, so l must hold a value convertible to Int64.
            Dim rkHKLM As Microsoft.Win32.RegistryKey = Reg.OpenBaseKey(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot)
            ' CreateSubKey opens the subkey when it already exists, so this works whether or not
            ' SetRegInstallTime just created it.
            Dim rkApp As Microsoft.Win32.RegistryKey = rkHKLM.CreateSubKey(ObjectStateFlags.RegKey)
            rkApp.SetValue(ObjectStateFlags.KeyInstallDate, l, Microsoft.Win32.RegistryValueKind.QWord)

            ' If an exception occurs, it is reported and the function ends without reaching this
            ' line, returning the Boolean default, False.
            Return True

        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()

        End Try
    End Function

End Class

''' <summary>
''' Domain list for drop-downs, optionally starting with a blank entry, limited to the current root
''' domain when a restriction setting is on.
''' </summary>
Public Class AppDropDomains

    Private bAddEmpty As Boolean
    Private ArrDropDomainList As ArrayList
    ''' <summary>
    ''' True once a list was built after the domain threads had finished. From then on that list is
    ''' treated as complete and reused.
    ''' </summary>
    Private bDropListIsFinal As Boolean

    Default Public ReadOnly Property List(ByVal sIsAddEmpty As Boolean) As ArrayList
        Get
            Exec(sIsAddEmpty)
            Return ArrDropDomainList

        End Get
    End Property

    Private Sub Exec(ByVal a As Boolean)
        Dim bFinished As Boolean = Helpers.MustHaveHelper.DomainThreadsAreFinished
        ' Example: a first read while threads still run builds a list and leaves the flag False.
        ' The first read after they finish rebuilds and sets it True. Every read after that
        ' returns the stored list, even if a different sIsAddEmpty is passed.
        If bFinished AndAlso bDropListIsFinal AndAlso ArrDropDomainList IsNot Nothing Then Exit Sub
        bDropListIsFinal = bFinished

        bAddEmpty = a
        ' Each rebuild creates a new ArrayList, so a list handed out by an earlier read keeps its
        ' old contents.
        ArrDropDomainList = New ArrayList
        AddEmptyDropDomain()
        AddDropDomains()

    End Sub

    Private Sub AddEmptyDropDomain()
        If bAddEmpty = False Then Exit Sub
        ' The blank AddDomain goes first, so when requested it is always at index 0.
        ArrDropDomainList.Add(New AddDomain)

    End Sub

    Private Sub AddDropDomains()
        Try
            ' An exception while enumerating ArrDomains is reported and ends the loop. Domains
            ' added before it stay in the list.
            For Each d As AddDomain In Helpers.MustHaveHelper.ArrDomains
                AddDropDomain(d)
            Next
        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        End Try
    End Sub

    Private Sub AddDropDomain(ByVal a As AddDomain)
        Try
            If Helpers.AppHelper.SettingRestrictToDomain Or Helpers.AppHelper.SettingRestrictToLdapPath Then
                ' This is a reference comparison. Only the very object held in
                ' Helpers.AppHelper.CurrentRoot passes; a separate AddDomain for the same domain
                ' is skipped.
                If a IsNot Helpers.AppHelper.CurrentRoot Then Exit Sub
            End If
            ArrDropDomainList.Add(a)

        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        End Try
    End Sub

End Class

''' <summary>
''' Same caching and rebuild rules as AppDropDomains, but it lists every domain in ArrDomains,
''' whatever the restriction settings are.
''' </summary>
Public Class AppArrDomainsPlus

    Private bAddEmpty As Boolean
    Private ArrDomainList As ArrayList
    Private bListIsFinal As Boolean

    Default Public ReadOnly Property List(ByVal sIsAddEmpty As Boolean) As ArrayList
        Get
            Exec(sIsAddEmpty)
            Return ArrDomainList

        End Get
    End Property

    Private Sub Exec(ByVal a As Boolean)
        Dim bFinished As Boolean = Helpers.MustHaveHelper.DomainThreadsAreFinished
        ' Rebuilds on every read until the domain threads have finished. After one build following
        ' that, the list and its blank-entry choice are fixed.
        If bFinished AndAlso bListIsFinal AndAlso ArrDomainList IsNot Nothing Then Exit Sub
        bListIsFinal = bFinished

        bAddEmpty = a
        ArrDomainList = New ArrayList
        AddEmptyDomain()
        AddDomains()

    End Sub

    Private Sub AddEmptyDomain()
        If bAddEmpty = False Then Exit Sub
        ArrDomainList.Add(New AddDomain)

    End Sub

    Private Sub AddDomains()
        Try
            For Each d As AddDomain In Helpers.MustHaveHelper.ArrDomains
                AddOneDomain(d)
            Next
        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        End Try
    End Sub

    Private Sub AddOneDomain(ByVal a As AddDomain)
        Try
            ArrDomainList.Add(a)

        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        End Try
    End Sub

End Class

''' <summary>
''' Default menu restrictions, one entry per menu item, built once on first read. The flags are in
''' the order Bulk, Collect, Helpdesk, People, Scan admin. All True (ProhibitFindAndReplace) means prohibited for
''' every kind; all False (ProhibitConvertToProfile) means never prohibited by default.
''' </summary>
Public Class ToolDefaults

    ''' <summary>
    ''' Built on the first read of Prohibits and then returned as the same list object, so changes a
    ''' caller makes to it are seen by every later reader.
    ''' </summary>
    Private ary As List(Of AddProhibit)

    Public ReadOnly Property Prohibits() As List(Of AddProhibit)
        Get
            If ary Is Nothing Then
                ary = New List(Of AddProhibit)
                ' Entries are added in list order: each heading, made with the single-argument
                ' constructor, followed by the items under it.
                AddProhibits()
            End If
            Return ary
        End Get
    End Property

    Private Sub AddProhibits()
        ary.Add(New AddProhibit(MenuText.strFrMenuActiveDirectory))
        ary.Add(New AddProhibit(ControlNames.ProhibitADResetPassword, UiStrings.strFrMenuSettingDisableADResetPassword, False, True, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitADEnaDis, UiStrings.strFrMenuSettingDisableADEnaDis, False, True, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitADMove, UiStrings.strFrMenuSettingDisableADMove, False, True, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitADDelete, UiStrings.strFrMenuSettingDisableADDelete, False, True, False, False, False))

        ary.Add(New AddProhibit(ControlNames.ProhibitCreateUser, UiStrings.strFrMenuSettingDisableCreateUser, False, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitCreateComputer, UiStrings.strFrMenuSettingDisableCreateComputer, False, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitCreateGroup, UiStrings.strFrMenuSettingDisableCreateGroup, False, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitCreateContact, UiStrings.strFrMenuSettingDisableCreateContact, False, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitCreateDynDisList, UiStrings.strFrMenuSettingDisableCreateDynDisList, False, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitCreateOU, UiStrings.strFrMenuSettingDisableCreateOU, False, True, False, True, True))

        ary.Add(New AddProhibit(ControlNames.ProhibitFindAndReplace, UiStrings.strFrMenuSettingDisableFindAndReplace, True, True, True, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitAccessToken, UiStrings.strFrMenuSettingDisableAccessToken, True, True, True, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuBulk))
        ary.Add(New AddProhibit(ControlNames.ProhibitBulkImport, UiStrings.strFrMenuSettingDisableBulkImport, False, True, True, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitBulkModify, UiStrings.strFrMenuSettingDisableBulkModify, False, True, True, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuChange))
        ary.Add(New AddProhibit(ControlNames.ProhibitSetAttribute, UiStrings.strFrMenuSettingDisableSetAttribute, True, True, True, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitSetLocalAdministratorPassword, UiStrings.strFrMenuSettingDisableSetLocalAdministratorPassword, True, True, True, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitSetLocalAdministratorName, UiStrings.strFrMenuSettingDisableSetLocalAdministratorName, True, True, True, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuCompare))
        ary.Add(New AddProhibit(ControlNames.ProhibitCompareEffectiveMembers, UiStrings.strFrMenuSettingDisableCompareEffectiveMembers, True, True, False, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuConnect))
        ary.Add(New AddProhibit(ControlNames.ProhibitAddaPrintertoaUserofaComputer, UiStrings.strFrMenuSettingDisableAddaPrintertoaUserofaComputer, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitToRemoteFileSystem, UiStrings.strFrMenuSettingDisableToRemoteFileSystem, True, True, False, True, True))
        ' Example: Collect and Helpdesk admins keep remote users and groups by default, while
        ' Bulk, People and Scan admins lose it.
        ary.Add(New AddProhibit(ControlNames.ProhibitToRemoteUsersandGroups, UiStrings.strFrMenuSettingDisableToRemoteUsersandGroups, True, False, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitToRemoteUsersandPrinters, UiStrings.strFrMenuSettingDisableToRemoteUsersandPrinters, True, True, False, True, True))
        ' The three remote service and process items leave only Scan admins unrestricted by
        ' default.
        ary.Add(New AddProhibit(ControlNames.ProhibitToRemoteServices, UiStrings.strFrMenuSettingDisableToRemoteServices, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitToRemoteBaseServices, UiStrings.strFrMenuSettingDisableToRemoteBaseServices, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitToRemoteProcesses, UiStrings.strFrMenuSettingDisableToRemoteProcesses, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitPingComputers, UiStrings.strFrMenuSettingDisablePingComputers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.forcelogoff, UiStrings.strFrMenuSettingDisableForceLogoff, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.forceShutdown, UiStrings.strFrMenuSettingDisableForceShutdown, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.forceReboot, UiStrings.strFrMenuSettingDisableForceRestart, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.SendMsgServ, UiStrings.strFrMenuSettingDisableSendMessage, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitFindInACLsonFileServer, UiStrings.strFrMenuSettingDisableFindInACLsonFileServer, True, False, False, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuConvert))
        ary.Add(New AddProhibit(ControlNames.ProhibitConvertGroupType, UiStrings.strFrMenuSettingDisableConvertGroupType, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitConvertToProfile, UiStrings.strFrMenuSettingDisableConvertToProfile, False, False, False, False, False))

        ary.Add(New AddProhibit(MenuText.strFrMenuDraw))
        ary.Add(New AddProhibit(ControlNames.ProhibitDrawMemberships, UiStrings.strFrMenuSettingDisableDrawMemberships, True, True, True, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitDrawMembers, UiStrings.strFrMenuSettingDisableDrawMembers, True, True, True, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitDrawMembersIncFDomains, UiStrings.strFrMenuSettingDisableDrawMembersIncFDomains, True, True, True, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuDesktopControl))
        ' The Desktop control items are allowed by default for Helpdesk and People admins and
        ' prohibited for the other three kinds.
        ary.Add(New AddProhibit(ControlNames.ProhibitDesktopControl, UiStrings.strFrMenuSettingDisableDesktopControl, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitInstallRDPService, UiStrings.strFrMenuSettingDisableInstallRDPservice, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitRDPPushAsIcon, UiStrings.strFrMenuSettingDisableRDPpushAsIcon, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitChangeRDPService, UiStrings.strFrMenuSettingDisableChangeRDPservice, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitRemoveRDPService, UiStrings.strFrMenuSettingDisableRemoveRDPService, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitBulkInstallRDPService, UiStrings.strFrMenuSettingDisableBulkInstallRDPService, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitBulkChangeRDPService, UiStrings.strFrMenuSettingDisableBulkChangeRDPService, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitBulkRemovalRDPService, UiStrings.strFrMenuSettingDisableBulkRemovalRDPService, True, True, False, False, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuEventViewer))
        ' Event viewer items are never prohibited by default for any kind.
        ary.Add(New AddProhibit(ControlNames.ProhibitOpenEventViewer, UiStrings.strFrMenuSettingDisableOpenhEventViewer, False, False, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitFindinEventViewer, UiStrings.strFrMenuSettingDisableFindinEventViewer, False, False, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitSwitchEventViewer, UiStrings.strFrMenuSettingDisableSwitchEventViewer, False, False, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitClearEventViewer, UiStrings.strFrMenuSettingDisableClearEventViewer, False, False, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitDeleteEventViewer, UiStrings.strFrMenuSettingDisableDeleteEventViewer, False, False, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitMergeEventViewers, UiStrings.strFrMenuSettingDisableMergeEventViewers, False, False, False, False, False))

        ary.Add(New AddProhibit(MenuText.strFrMenuExchange))
        ary.Add(New AddProhibit(ControlNames.ProhibitExchange, UiStrings.strFrMenuSettingDisableExchange, False, True, False, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuList))
        ary.Add(New AddProhibit(ControlNames.ProhibitListonAttribute, UiStrings.strFrMenuSettingDisableListonAttribute, True, True, False, True, True))
        ' Listing servers and listing computers are open by default to Helpdesk, People and Scan
        ' admins. Most other List items are open only to Helpdesk admins.
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllServers, UiStrings.strFrMenuSettingDisableListAllServers, True, True, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllPrinters, UiStrings.strFrMenuSettingDisableListAllPrinters, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllUsers, UiStrings.strFrMenuSettingDisableListAllUsers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllComputers, UiStrings.strFrMenuSettingDisableListAllComputers, True, True, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllGroups, UiStrings.strFrMenuSettingDisableListAllGroups, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllDynamicDistributionLists, UiStrings.strFrMenuSettingDisableListAllDynamicDistributionLists, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllContacts, UiStrings.strFrMenuSettingDisableListAllContacts, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllOrganizationalUnits, UiStrings.strFrMenuSettingDisableListAllOrganizationalUnits, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListAllPolicies, UiStrings.strFrMenuSettingDisableListAllPolicies, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListHomeDirectoryProps, UiStrings.strFrMenuSettingDisableListHomeDirectoryProps, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListProfileProps, UiStrings.strFrMenuSettingDisableListProfileProps, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListLastUserLogons, UiStrings.strFrMenuSettingDisableListLastUserLogons, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListLastComputerLogons, UiStrings.strFrMenuSettingDisableListLastComputerLogons, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListActiveUsers, UiStrings.strFrMenuSettingDisableListActiveUsers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListActiveComputers, UiStrings.strFrMenuSettingDisableListActiveComputers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListDisabledUsers, UiStrings.strFrMenuSettingDisableListDisabledUsers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListDisabledComputers, UiStrings.strFrMenuSettingDisableListDisabledComputers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListObsoleteUsers, UiStrings.strFrMenuSettingDisableListObsoleteUsers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListObsoleteComputers, UiStrings.strFrMenuSettingDisableListObsoleteComputers, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListEmptyGroups, UiStrings.strFrMenuSettingDisableListEmptyGroups, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitListGroupsonMemberCount, UiStrings.strFrMenuSettingDisableListGroupsonMemberCount, True, True, False, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuLoad))
        ary.Add(New AddProhibit(ControlNames.ProhibitLoadFileSystemRightsfromXMLfile, UiStrings.strFrMenuSettingDisableLoadFileSystemRightsfromXMLfile, True, False, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitLoadActiveDirectoryRightsfromXMLfile, UiStrings.strFrMenuSettingDisableLoadActiveDirectoryRightsfromXMLfile, True, True, True, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuMembership))
        ary.Add(New AddProhibit(ControlNames.ProhibitEffectiveMembership, UiStrings.strFrMenuSettingDisableEffectiveMembership, False, True, False, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuPrint))
        ary.Add(New AddProhibit(ControlNames.ProhibitPrint, UiStrings.strFrMenuSettingDisablePrint, False, False, False, False, False))

        ary.Add(New AddProhibit(MenuText.strFrMenuRetrieve))
        ary.Add(New AddProhibit(ControlNames.ProhibitRetrieveDeletedObject, UiStrings.strFrMenuSettingDisableRetrieveDeletedObject, True, True, False, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuRollBack))
        ary.Add(New AddProhibit(ControlNames.ProhibitRollBack, UiStrings.strFrMenuSettingDisableRollBack, False, False, False, False, False))

        ary.Add(New AddProhibit(MenuText.strFrMenuSave))
        ary.Add(New AddProhibit(ControlNames.ProhibitSavetoFile, UiStrings.strFrMenuSettingDisableSavetoFile, False, False, False, False, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitSaveOutputboxtoFile, UiStrings.strFrMenuSettingDisableSaveOutputboxtoFile, False, False, False, False, False))

        ary.Add(New AddProhibit(MenuText.strFrMenuScan))
        ' The scan items differ by kind: current user is open to Helpdesk and People, current
        ' users only to People, the next five only to Scan admins, and the two obsolete-directory
        ' scans to none.
        ary.Add(New AddProhibit(ControlNames.ProhibitScanCurrentUser, UiStrings.strFrMenuSettingDisableScanCurrentUser, True, True, False, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanCurrentUsers, UiStrings.strFrMenuSettingDisableScanCurrentUsers, True, True, True, False, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanInformation, UiStrings.strFrMenuSettingDisableScanInformation, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanforLocalGroup, UiStrings.strFrMenuSettingDisableScanforLocalGroup, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanforLocalUser, UiStrings.strFrMenuSettingDisableScanforLocalUser, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanforService, UiStrings.strFrMenuSettingDisableScanforService, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanforProcess, UiStrings.strFrMenuSettingDisableScanforProcess, True, True, True, True, False))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanforObsoleteHomeDirectories, UiStrings.strFrMenuSettingDisableScanforObsoleteHomeDirectories, True, True, True, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitScanforObsoleteProfileDirectories, UiStrings.strFrMenuSettingDisableScanforObsoleteProfileDirectories, True, True, True, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuSchema))
        ary.Add(New AddProhibit(ControlNames.ProhibitSchemaAllClasses, UiStrings.strFrMenuSettingDisableSchemaAllClasses, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitSchemaAllExtendedRights, UiStrings.strFrMenuSettingDisableSchemaAllExtendedRights, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitSchemaAllAttributes, UiStrings.strFrMenuSettingDisableSchemaAllAttributes, True, True, False, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuSecurity))
        ary.Add(New AddProhibit(ControlNames.ProhibitViewSecurity, UiStrings.strFrMenuSettingDisableViewSecurity, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitChangeSecurity, UiStrings.strFrMenuSettingDisableChangeSecurity, True, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitSecurityEffectiveRights, UiStrings.strFrMenuSettingDisableSecurityEffectiveRights, True, True, True, True, True))

        ary.Add(New AddProhibit(MenuText.strFrMenuSharing))
        ary.Add(New AddProhibit(ControlNames.ProhibitFolderSharing, UiStrings.strFrMenuSettingDisableFolderSharing, True, False, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitHomeShareProps, UiStrings.strFrMenuSettingDisableHomeShareProps, False, True, False, True, True))
        ary.Add(New AddProhibit(ControlNames.ProhibitProfileShareProps, UiStrings.strFrMenuSettingDisableProfileShareProps, False, True, False, True, True))

    End Sub

End Class

''' <summary>
''' One menu restriction: either a heading or an item, with a prohibit flag for each of the five
''' admin kinds.
''' </summary>
Public Class AddProhibit

    ''' <summary>
    ''' Holds a ControlNames value for an item, or Labels.StrDomUser to mark a heading.
    ''' </summary>
    Public Name As String
    Public InterfaceText As String
    Public ApplyToBulkAdmin As Boolean
    Public ApplyToCollectAdmin As Boolean
    Public ApplyToHelpdeskAdmin As Boolean
    Public ApplyToPeopleAdmin As Boolean
    Public ApplyToScanAdmin As Boolean

    Public EnabledFound As Boolean
    Public UncheckedFound As Boolean
    Public UncheckedAndEnabledFound As Boolean

    Private bIsProhibited As Boolean

    ''' <summary>
    ''' Heading constructor. Name is set to the marker that IsProhibited checks, and every ApplyTo
    ''' flag is left False.
    ''' </summary>
    Public Sub New(ByVal sInterfaceText As String)

        Name = Labels.StrDomUser
        InterfaceText = sInterfaceText

    End Sub

    Public Sub New(ByVal sName As String, ByVal sInterfaceText As String, ByVal sApplyToBulkAdmin As Boolean, ByVal sApplyToCollectAdmin As Boolean, ByVal sApplyToHelpdeskAdmin As Boolean, ByVal sApplyToPeopleAdmin As Boolean, ByVal sApplyToScanAdmin As Boolean)

        Name = sName
        InterfaceText = sInterfaceText
        ApplyToBulkAdmin = sApplyToBulkAdmin
        ApplyToCollectAdmin = sApplyToCollectAdmin
        ApplyToHelpdeskAdmin = sApplyToHelpdeskAdmin
        ApplyToPeopleAdmin = sApplyToPeopleAdmin
        ApplyToScanAdmin = sApplyToScanAdmin

    End Sub

    ''' <summary>
    ''' A menu heading (Name equal to Labels.StrDomUser) is never prohibited. For an item, the
    ''' result is True as soon as any admin kind the user holds has its flag set, so one prohibiting
    ''' role outweighs the others. Example: a user who is both People and Scan admin is prohibited
    ''' from ProhibitToRemoteServices, because ApplyToPeopleAdmin is True, even though ApplyToScanAdmin is False.
    ''' </summary>
    Public ReadOnly Property IsProhibited As Boolean
        Get
            ' Reset on each read, so the result depends only on the AdminRights in force at that
            ' moment.
            bIsProhibited = False

            If Me.Name = Labels.StrDomUser Then

            Else
                If AdminRights.Right_IsBulkAdmin AndAlso Me.ApplyToBulkAdmin Then

                ElseIf AdminRights.Right_IsPeopleCollectAdmin AndAlso Me.ApplyToCollectAdmin Then

                ElseIf AdminRights.Right_IsServerHelpdeskAdmin AndAlso Me.ApplyToHelpdeskAdmin Then

                ElseIf AdminRights.Right_IsPeopleAdmin AndAlso Me.ApplyToPeopleAdmin Then

                ElseIf AdminRights.Right_IsScanAdmin AndAlso Me.ApplyToScanAdmin Then

                Else
                    ' No held admin kind has its flag set, so the item is allowed.
                    Return bIsProhibited
                End If

                ' Reached when the first matching branch of the ElseIf chain is found. The empty
                ' branch bodies only select this path.
                bIsProhibited = True
            End If
            Return bIsProhibited

        End Get
    End Property

End Class

End Namespace

' App gathers application-wide state and exposes it through one object: settings, language,
' licence, current root and domain lists. Most of its properties are live pass-throughs to the
' public fields declared at the end of the class or to Localization helpers. The trial and
' enablement state is worked out lazily from an install timestamp in the registry. IsEnableApp
' calls IsInTrial, which calls DaysLeft, then InstallDate, then InstallDateExists, and each caches
' its result in the private fields of this instance. The Reset methods swap out the field objects
' or the whole helper instance, which is the only way those caches start over.
Namespace AducPlus
Public Class App
''' <summary>
''' Assigns a brand-new App to Localization.Helpers.AppHelper before the forms are reset, so
''' anything reading AppHelper during the reset sees fresh field objects and empty caches. This
''' instance itself is left unchanged, cached trial values included.
''' </summary>
Public Sub ResetAll()
    Localization.Helpers.AppHelper = New App()
    Localization.Helpers.BuildRefreshHelper.ResetForms()
End Sub
''' <summary>
''' Replaces only the licence properties object, which changes what LicenseExists reports.
''' IsLicensed reads the separate AppLicensed field and is not touched, and an IsGetMail value
''' already latched to True stays True.
''' </summary>
Public Sub ResetLics()
    AppLicProps = New Lics()
End Sub
''' <summary>
''' Same replacement of the language object as RestoreLanguage, but followed by a form reset so the
''' UI picks up the new language.
''' </summary>
Public Sub ResetLanguage()
    AppLang = New AppLanguage()
    Localization.Helpers.BuildRefreshHelper.ResetForms()
End Sub
''' <summary>
''' Replaces the language object without resetting any forms.
''' </summary>
Public Sub RestoreLanguage()
    AppLang = New AppLanguage()
End Sub
''' <summary>
''' Writes into the current AppLang object, so any later ResetLanguage or RestoreLanguage throws
''' this value away along with that object.
''' </summary>
Public Sub ConvertLanguage(ByVal sData As AddRollBackData)
    AppLang.myLanguage = sData.AddLang
End Sub
''' <summary>
''' Evaluated on every access and never cached, so every Setting property below reflects whatever
''' AppVars.Props holds at the moment of the call, including after AppVars is replaced.
''' </summary>
Public ReadOnly Property AppProps() As AddProfileProps
    Get
        Return AppVars.Props
    End Get
End Property
Public Readonly Property HasBeenOverriddenByRegistry As Boolean
    Get
        Return AppVars.HasBeenOverriddenByRegistry
    End Get
End Property
Public ReadOnly Property Language() As AddLanguage
    Get
        Return AppLang.Language
    End Get
End Property
''' <summary>
''' The only read-write property here; the value lives on AppCurRoot and lasts until that field is
''' replaced.
''' </summary>
Public Property CurrentRoot() As AddDomain
    Get
        Return AppCurRoot.DomainClass
    End Get
    Set(ByVal value As AddDomain)
        AppCurRoot.DomainClass = value
    End Set
End Property
Public ReadOnly Property IsLicensed() As Boolean
    Get
        Return AppLicensed.IsLicensed
    End Get
End Property
Public ReadOnly Property LicenseExists() As Boolean
    Get
        Return AppLicProps.LicenseExists
    End Get
End Property
''' <summary>
''' Acts as a latch: it becomes True the first time a read finds no licence, no licensed state and a
''' connected Post, and nothing in this class sets it back to False. AndAlso short-circuits, so
''' Post.IsConnected is queried only when both licence checks come out False.
''' </summary>
Public ReadOnly Property IsGetMail() As Boolean
    Get
        If Not LicenseExists AndAlso Not IsLicensed AndAlso Localization.Helpers.MustHaveHelper.Post.IsConnected = True Then
            _bolIsGetMail = True
        End If
        Return _bolIsGetMail
    End Get
End Property
''' <summary>
''' Each read rebuilds or fetches the list through List(True) on its own AppDropDomains instance.
''' IsMultiDomain counts this list.
''' </summary>
Public ReadOnly Property ArrDropDomainsPlus As ArrayList
    Get
        Return AppDropDomsPlus.List(True)
    End Get
End Property
''' <summary>
''' Uses a separate AppDropDomains instance from ArrDropDomainsPlus and passes False instead of
''' True.
''' </summary>
Public ReadOnly Property ArrDropDomainsMinus As ArrayList
    Get
        Return AppDropDomsMinus.List(False)
    End Get
End Property
Public ReadOnly Property ArrTrustedDomains As ArrayList
    Get
        Return AppTrustDomains.ArrDropDomains
    End Get
End Property
Public ReadOnly Property ArrDomainsPlus As ArrayList
    Get
        Return AppDomainsPlus.List(True)
    End Get
End Property
''' <summary>
''' This property and the ones after it, down to Root, forward to MustHaveHelper on every read with
''' no caching in this class.
''' </summary>
Public ReadOnly Property WindowsExplorer As AddExecutable
    Get
        Return Localization.Helpers.MustHaveHelper.WindowsExplorer
    End Get
End Property
Public ReadOnly Property RemoteDesktop As AddExecutable
    Get
        Return Localization.Helpers.MustHaveHelper.RemoteDesktop
    End Get
End Property
Public ReadOnly Property ArrDomains As List(Of AddDomain)
    Get
        Return Localization.Helpers.MustHaveHelper.ArrDomains
    End Get
End Property
Public ReadOnly Property ArrDnsNames As ArrayList
    Get
        Return Localization.Helpers.MustHaveHelper.ArrDomDnsNames
    End Get
End Property
Public ReadOnly Property Root As AddDomain
    Get
        Return Localization.Helpers.MustHaveHelper.Root
    End Get
End Property
''' <summary>
''' Returns the form held by Localization.UiControls, not one owned by this class.
''' </summary>
Public ReadOnly Property Form() As FormSecond
    Get
        Return Localization.UiControls.SecondForm
    End Get
End Property
''' <summary>
''' Computed at most once per instance. The guard flag is set before the registry is read, so the
''' read is attempted only once. When no stored value exists, the time of this first read becomes
''' the install date, which means the trial window starts from that moment for this instance.
''' </summary>
Public ReadOnly Property InstallDate() As Date
    Get
        If Not _booGetMail Then
            _booGetMail = True
            If InstallDateExists Then
                ' The stored registry value is converted to Long with CLng, then turned into a
                ' DateTime by ConversionsHelper, and finally passed through CDate.
                _dteInstallDate = CDate(Localization.Helpers.ConversionsHelper.ConvertToDateTime(CLng(Reg.GetSubkeyValue(Localization.Helpers.MustHaveHelper.Computer, Localization.UiControls.RegistryRoot, Localization.ObjectStateFlags.RegKeyMain, Localization.ObjectStateFlags.RegSubKeyDate, True))))
            Else
                ' Date.Now includes the time of day. DaysLeft compares only the .Date part, so the
                ' time does not affect the day count.
                _dteInstallDate = Date.Now
            End If
        End If
        Return _dteInstallDate
    End Get
End Property
''' <summary>
''' Cached after the first call: a value written to the registry later is not seen until a new App
''' is built. The result is True only when both the key and its value exist; AndAlso skips the value
''' check when the key is missing.
''' </summary>
Public ReadOnly Property InstallDateExists() As Boolean
    Get
        If Not _booGettedInstalldateExists Then
            _booGettedInstalldateExists = True
            If Reg.SubkeyExists(Localization.Helpers.MustHaveHelper.Computer, Localization.UiControls.RegistryRoot, Localization.ObjectStateFlags.RegKeyMain) _
                AndAlso Reg.SubkeyValueExists(Localization.Helpers.MustHaveHelper.Computer, Localization.UiControls.RegistryRoot, Localization.ObjectStateFlags.RegKeyMain, Localization.ObjectStateFlags.RegSubKeyDate) = True Then
                _booInstallDateExists = True
            End If
        End If
        Return _booInstallDateExists
    End Get
End Property
''' <summary>
''' Computed once per instance. A trial end on a day already past gives 0, and an end date of today
''' gives 1. Otherwise the loop walks backwards from today to find the install day. For example,
''' with a trial period of 30 and an install ten days ago, a match comes at a=10, giving 30-10=20.
''' An install made today matches at a=0 and gives the full 30. An install date later than today
''' never matches, so the value stays 0.
''' </summary>
Public ReadOnly Property DaysLeft() As Integer
    Get
        If Not _booDaysLeft Then
            _booDaysLeft = True
            ' AddDays keeps the time of day, so .Date is taken after adding the period, and the
            ' comparison is then day-to-day against Date.Today.
            If InstallDate.AddDays(Localization.TrialSettings.TrialPeriod).Date < Date.Today Then
                _intDaysLeft = 0
            ElseIf InstallDate.AddDays(Localization.TrialSettings.TrialPeriod).Date = Date.Today Then
                _intDaysLeft = 1
            Else
                ' The bounds are inclusive, 0 through TrialPeriod. This branch is reached only
                ' when the install day is fewer than TrialPeriod days before today, so a match, if
                ' any, falls inside the loop.
                For a As Integer = 0 To CInt(Localization.TrialSettings.TrialPeriod)
                    Dim dteDate As Date = Date.Today.AddDays(-a).Date
                    If dteDate = InstallDate.Date Then
                        _intDaysLeft = CInt(Localization.TrialSettings.TrialPeriod) - a
                        Exit For
                    End If
                Next
            End If
        End If
        Return _intDaysLeft
    End Get
End Property
''' <summary>
''' Only ever switches to True. Because DaysLeft is cached, the answer is fixed for this instance
''' after the first read.
''' </summary>
Public ReadOnly Property IsInTrial() As Boolean
    Get
        If DaysLeft > 0 Then
            _booIsInTrial = True
        End If
        Return _booIsInTrial
    End Get
End Property
''' <summary>
''' The backing field is cleared on every read, so nothing from an earlier call carries over.
''' Returning Nothing from a Boolean property yields False.
''' </summary>
Public ReadOnly Property IsEnableApp() As Boolean
    Get
        _booIsEnableApp = False
        ' A disabled-on-connect-error root wins over any licence or trial state.
        If AppCurRoot.IsDisabledOnErrorConnect = True Then
            Return Nothing
        End If
        ' AndAlso evaluates IsInTrial only when not licensed, so on this path the registry
        ' install-date read happens only for unlicensed use. Being either licensed or in trial
        ' lets the code reach True.
        If Not IsLicensed AndAlso Not IsInTrial Then
            Return Nothing
        End If
        _booIsEnableApp = True
        Return _booIsEnableApp
    End Get
End Property
''' <summary>
''' Recomputed on every read and calls ArrDropDomainsPlus each time. For example, three entries give
''' True and two give False.
''' </summary>
Public ReadOnly Property IsMultiDomain() As Boolean
    Get
        _booIsMultiDomain = False
        If ArrDropDomainsPlus.Count > 2 Then
            _booIsMultiDomain = True
        End If
        Return _booIsMultiDomain
    End Get
End Property
''' <summary>
''' These four flags read the current Language object on every call, so after ResetLanguage or
''' ConvertLanguage they follow the new language data.
''' </summary>
Public ReadOnly Property IsDutchInterface() As Boolean
    Get
        Return Language.IsDutchInterface
    End Get
End Property
Public ReadOnly Property IsDutchMenus() As Boolean
    Get
        Return Language.IsDutchMenus
    End Get
End Property
Public ReadOnly Property IsDutchWMI() As Boolean
    Get
        Return Language.IsDutchWMI
    End Get
End Property
Public ReadOnly Property IsDutchAD() As Boolean
    Get
        Return Language.IsDutchAD
    End Get
End Property

''' <summary>
''' The Setting properties are thin pass-throughs to AppProps with the same names and types. None of
''' them transforms, validates or caches the value, so defaults and ranges are whatever
''' AddProfileProps supplies.
''' </summary>
Public ReadOnly Property SettingIsProfile() As String
    Get
        Return AppProps.SettingIsProfile
    End Get
End Property
Public ReadOnly Property SettingEntryPoint() As String
    Get
        Return AppProps.SettingEntryPoint
    End Get
End Property
Public ReadOnly Property SettingEventComputer() As String
    Get
        Return AppProps.SettingEventComputer
    End Get
End Property
Public ReadOnly Property SettingSearchDelimiter() As String
    Get
        Return AppProps.SettingSearchDelimiter
    End Get
End Property
Public ReadOnly Property SettingSaveDelimiter() As String
    Get
        Return AppProps.SettingSaveDelimiter
    End Get
End Property
Public ReadOnly Property SettingInstringDelimiter() As String
    Get
        Return AppProps.SettingInstringDelimiter
    End Get
End Property
Public ReadOnly Property SettingOnNetbios() As Boolean
    Get
        Return AppProps.SettingOnNetbios
    End Get
End Property
Public ReadOnly Property SettingOnIpAddress() As Boolean
    Get
        Return AppProps.SettingOnIpAddress
    End Get
End Property
Public ReadOnly Property SettingNetbiosFirst() As Boolean
    Get
        Return AppProps.SettingNetbiosFirst
    End Get
End Property
Public ReadOnly Property SettingMembersAsDummy() As Boolean
    Get
        Return AppProps.SettingMembersAsDummy
    End Get
End Property
Public ReadOnly Property SettingObjectLimit() As Integer
    Get
        Return AppProps.SettingObjectLimit
    End Get
End Property
Public ReadOnly Property SettingPingTimeOut() As Integer
    Get
        Return AppProps.SettingPingTimeOut
    End Get
End Property
''' <summary>
''' VB names are not case-sensitive, so the different casing from SettingPingRetries has no effect
''' on the call.
''' </summary>
Public ReadOnly Property SettingPingretries() As Integer
    Get
        Return AppProps.SettingPingRetries
    End Get
End Property
Public ReadOnly Property SettingGroupSize() As Integer
    Get
        Return AppProps.SettingGroupSize
    End Get
End Property
Public ReadOnly Property SettingProcessesRefresh() As Integer
    Get
        Return AppProps.SettingProcessesRefresh
    End Get
End Property
Public ReadOnly Property SettingAdColumns() As String
    Get
        Return AppProps.SettingAdColumns
    End Get
End Property
Public ReadOnly Property SettingLicense() As String
    Get
        Return AppProps.SettingLicense
    End Get
End Property
Public ReadOnly Property SettingLanguage() As String
    Get
        Return AppProps.SettingLanguage
    End Get
End Property
Public ReadOnly Property SettingLanguageInterface() As Boolean
    Get
        Return AppProps.SettingLanguageInterface
    End Get
End Property
Public ReadOnly Property SettingLanguageMenus() As Boolean
    Get
        Return AppProps.SettingLanguageMenus
    End Get
End Property
Public ReadOnly Property SettingLanguageWmi() As Boolean
    Get
        Return AppProps.SettingLanguageWmi
    End Get
End Property
Public ReadOnly Property SettingLanguageAd() As Boolean
    Get
        Return AppProps.SettingLanguageAd
    End Get
End Property
Public ReadOnly Property SettingThreadMax() As Integer
    Get
        Return AppProps.SettingThreadMax
    End Get
End Property
Public ReadOnly Property SettingThreadFireTime() As Integer
    Get
        Return AppProps.SettingThreadFireTime
    End Get
End Property
Public ReadOnly Property SettingPortOne() As Integer
    Get
        Return AppProps.SettingPortOne
    End Get
End Property
Public ReadOnly Property SettingPortTwo() As Integer
    Get
        Return AppProps.SettingPortTwo
    End Get
End Property
Public ReadOnly Property SettingPortThree() As Integer
    Get
        Return AppProps.SettingPortThree
    End Get
End Property
Public ReadOnly Property SettingMailServer() As String
    Get
        Return AppProps.SettingMailServer
    End Get
End Property
Public ReadOnly Property SettingUNCfolder() As String
    Get
        Return AppProps.SettingUNCfolder
    End Get
End Property
''' <summary>
''' From here to the last Setting property, each property returns a Boolean from AppProps unchanged.
''' Adding a new one means adding the matching member on AddProfileProps.
''' </summary>
Public ReadOnly Property SettingChangeAppSettings() As Boolean
    Get
        Return AppProps.SettingChangeAppSettings
    End Get
End Property
Public ReadOnly Property SettingRestrictToDomain() As Boolean
    Get
        Return AppProps.SettingRestrictToDomain
    End Get
End Property
Public ReadOnly Property SettingRestrictToLdapPath() As Boolean
    Get
        Return AppProps.SettingRestrictToLdapPath
    End Get
End Property
Public ReadOnly Property SettingDisableProfileCreation() As Boolean
    Get
        Return AppProps.SettingDisableProfileCreation
    End Get
End Property
Public ReadOnly Property SettingDisableChangeAD() As Boolean
    Get
        Return AppProps.SettingDisableChangeAD
    End Get
End Property
Public ReadOnly Property SettingDisableExchange() As Boolean
    Get
        Return AppProps.SettingDisableExchange
    End Get
End Property
Public ReadOnly Property SettingDisableRollBack() As Boolean
    Get
        Return AppProps.SettingDisableRollBack
    End Get
End Property
Public ReadOnly Property SettingClearEventViewer() As Boolean
    Get
        Return AppProps.SettingClearEventViewer
    End Get
End Property
Public ReadOnly Property SettingChangeEventViewer() As Boolean
    Get
        Return AppProps.SettingChangeEventViewer
    End Get
End Property
Public ReadOnly Property SettingDeleteEventViewer() As Boolean
    Get
        Return AppProps.SettingDeleteEventViewer
    End Get
End Property
Public ReadOnly Property SettingMergeEventViewer() As Boolean
    Get
        Return AppProps.SettingMergeEventViewer
    End Get
End Property
Public ReadOnly Property SettingDisableBulkImport() As Boolean
    Get
        Return AppProps.SettingDisableBulkImport
    End Get
End Property
Public ReadOnly Property SettingDisableBulkModify() As Boolean
    Get
        Return AppProps.SettingDisableBulkModify
    End Get
End Property
Public ReadOnly Property SettingDisableCreateUser() As Boolean
    Get
        Return AppProps.SettingDisableCreateUser
    End Get
End Property
Public ReadOnly Property SettingDisableCreateComputer() As Boolean
    Get
        Return AppProps.SettingDisableCreateComputer
    End Get
End Property
Public ReadOnly Property SettingDisableCreateGroup() As Boolean
    Get
        Return AppProps.SettingDisableCreateGroup
    End Get
End Property
Public ReadOnly Property SettingDisableCreateContact() As Boolean
    Get
        Return AppProps.SettingDisableCreateContact
    End Get
End Property
Public ReadOnly Property SettingDisableCreateDynDisList() As Boolean
    Get
        Return AppProps.SettingDisableCreateDynDisList
    End Get
End Property
Public ReadOnly Property SettingDisableCreateOU() As Boolean
    Get
        Return AppProps.SettingDisableCreateOU
    End Get
End Property
Public ReadOnly Property SettingDisableViewSecurity() As Boolean
    Get
        Return AppProps.SettingDisableViewSecurity
    End Get
End Property
Public ReadOnly Property SettingDisableSecurity() As Boolean
    Get
        Return AppProps.SettingDisableSecurity
    End Get
End Property
Public ReadOnly Property SettingDisableSecurityEffRights() As Boolean
    Get
        Return AppProps.SettingDisableSecurityEffRights
    End Get
End Property
Public ReadOnly Property SettingDisableScanCurrentUser() As Boolean
    Get
        Return AppProps.SettingDisableScanCurrentUser
    End Get
End Property
Public ReadOnly Property SettingDisableScanCurrentUsers() As Boolean
    Get
        Return AppProps.SettingDisableScanCurrentUsers
    End Get
End Property
Public ReadOnly Property SettingDisableScanInformation() As Boolean
    Get
        Return AppProps.SettingDisableScanInformation
    End Get
End Property
Public ReadOnly Property SettingDisableScanforLocalGroup() As Boolean
    Get
        Return AppProps.SettingDisableScanforLocalGroup
    End Get
End Property
Public ReadOnly Property SettingDisableScanforLocalUser() As Boolean
    Get
        Return AppProps.SettingDisableScanforLocalUser
    End Get
End Property
Public ReadOnly Property SettingDisableScanforService() As Boolean
    Get
        Return AppProps.SettingDisableScanforService
    End Get
End Property
Public ReadOnly Property SettingDisableScanforProcess() As Boolean
    Get
        Return AppProps.SettingDisableScanforProcess
    End Get
End Property
Public ReadOnly Property SettingDisableScanforObsoleteHomeDirectories() As Boolean
    Get
        Return AppProps.SettingDisableScanforObsoleteHomeDirectories
    End Get
End Property
Public ReadOnly Property SettingDisableScanforObsoleteProfileDirectories() As Boolean
    Get
        Return AppProps.SettingDisableScanforObsoleteProfileDirectories
    End Get
End Property
Public ReadOnly Property SettingDisableAddaPrintertoaUserofaComputer() As Boolean
    Get
        Return AppProps.SettingDisableAddaPrintertoaUserofaComputer
    End Get
End Property
Public ReadOnly Property SettingDisableToRemoteFileSystem() As Boolean
    Get
        Return AppProps.SettingDisableToRemoteFileSystem
    End Get
End Property
Public ReadOnly Property SettingDisableToRemoteUsersandGroups() As Boolean
    Get
        Return AppProps.SettingDisableToRemoteUsersandGroups
    End Get
End Property
Public ReadOnly Property SettingDisableToRemoteUsersandPrinters() As Boolean
    Get
        Return AppProps.SettingDisableToRemoteUsersandPrinters
    End Get
End Property
Public ReadOnly Property SettingDisableToRemoteServices() As Boolean
    Get
        Return AppProps.SettingDisableToRemoteServices
    End Get
End Property
Public ReadOnly Property SettingDisableToRemoteBaseServices() As Boolean
    Get
        Return AppProps.SettingDisableToRemoteBaseServices
    End Get
End Property
Public ReadOnly Property SettingDisableToRemoteProcesses() As Boolean
    Get
        Return AppProps.SettingDisableToRemoteProcesses
    End Get
End Property
Public ReadOnly Property SettingDisableRemoteLogoff() As Boolean
    Get
        Return AppProps.SettingDisableRemoteLogoff
    End Get
End Property
Public ReadOnly Property SettingDisableRemoteShutdown() As Boolean
    Get
        Return AppProps.SettingDisableRemoteShutdown
    End Get
End Property
Public ReadOnly Property SettingDisableRemoteRestart() As Boolean
    Get
        Return AppProps.SettingDisableRemoteRestart
    End Get
End Property
Public ReadOnly Property SettingDisablePingComputers() As Boolean
    Get
        Return AppProps.SettingDisablePingComputers
    End Get
End Property
Public ReadOnly Property SettingDisableSendMessage() As Boolean
    Get
        Return AppProps.SettingDisableSendMessage
    End Get
End Property
Public ReadOnly Property SettingDisableFindAndReplace() As Boolean
    Get
        Return AppProps.SettingDisableFindAndReplace
    End Get
End Property
Public ReadOnly Property SettingDisableDesktopControl() As Boolean
    Get
        Return AppProps.SettingDisableDesktopControl
    End Get
End Property
Public ReadOnly Property SettingDisableInstallRDPservice() As Boolean
    Get
        Return AppProps.SettingDisableInstallRDPservice
    End Get
End Property
Public ReadOnly Property SettingDisableChangeRDPservice() As Boolean
    Get
        Return AppProps.SettingDisableChangeRDPservice
    End Get
End Property
Public ReadOnly Property SettingDisableRemoveRDPService() As Boolean
    Get
        Return AppProps.SettingDisableRemoveRDPService
    End Get
End Property
Public ReadOnly Property SettingDisableBulkInstallRDPService() As Boolean
    Get
        Return AppProps.SettingDisableBulkInstallRDPService
    End Get
End Property
Public ReadOnly Property SettingDisableBulkChangeRDPService() As Boolean
    Get
        Return AppProps.SettingDisableBulkChangeRDPService
    End Get
End Property
Public ReadOnly Property SettingDisableBulkRemovalRDPService() As Boolean
    Get
        Return AppProps.SettingDisableBulkRemovalRDPService
    End Get
End Property
Public ReadOnly Property SettingDisableRDPpushAsIcon() As Boolean
    Get
        Return AppProps.SettingDisableRDPpushAsIcon
    End Get
End Property
''' <summary>
''' The AD action switches below are read the same live way as the others, so a change to
''' AppVars.Props shows up on the next call.
''' </summary>
Public ReadOnly Property SettingDisableADDelete() As Boolean
    Get
        Return AppProps.SettingDisableADDelete
    End Get
End Property
Public ReadOnly Property SettingDisableADMove() As Boolean
    Get
        Return AppProps.SettingDisableADMove
    End Get
End Property
Public ReadOnly Property SettingDisableADEnaDis() As Boolean
    Get
        Return AppProps.SettingDisableADEnaDis
    End Get
End Property
Public ReadOnly Property SettingDisableADResetPassword() As Boolean
    Get
        Return AppProps.SettingDisableADResetPassword
    End Get
End Property
Public ReadOnly Property SettingDisableAccessToken() As Boolean
    Get
        Return AppProps.SettingDisableAccessToken
    End Get
End Property
Public ReadOnly Property SettingDisableFindInACLsonFileServer() As Boolean
    Get
        Return AppProps.SettingDisableFindInACLsonFileServer
    End Get
End Property
Public ReadOnly Property SettingDisableConvertGroupType() As Boolean
    Get
        Return AppProps.SettingDisableConvertGroupType
    End Get
End Property
Public ReadOnly Property SettingDisableConvertToProfile() As Boolean
    Get
        Return AppProps.SettingDisableConvertToProfile
    End Get
End Property
Public ReadOnly Property SettingDisableFindinEventViewer() As Boolean
    Get
        Return AppProps.SettingDisableFindinEventViewer
    End Get
End Property
Public ReadOnly Property SettingDisableOpenEventViewer() As Boolean
    Get
        Return AppProps.SettingDisableOpenEventViewer
    End Get
End Property
Public ReadOnly Property SettingDisableCompareEffectiveMembers() As Boolean
    Get
        Return AppProps.SettingDisableCompareEffectiveMembers
    End Get
End Property
Public ReadOnly Property SettingDisableRetrieveDeletedObject() As Boolean
    Get
        Return AppProps.SettingDisableRetrieveDeletedObject
    End Get
End Property
Public ReadOnly Property SettingDisableSchemaAllClasses() As Boolean
    Get
        Return AppProps.SettingDisableSchemaAllClasses
    End Get
End Property
Public ReadOnly Property SettingDisableSchemaAllExtendedRights() As Boolean
    Get
        Return AppProps.SettingDisableSchemaAllExtendedRights
    End Get
End Property
Public ReadOnly Property SettingDisableSchemaAllAttributes() As Boolean
    Get
        Return AppProps.SettingDisableSchemaAllAttributes
    End Get
End Property
Public ReadOnly Property SettingDisableSetAttribute() As Boolean
    Get
        Return AppProps.SettingDisableSetAttribute
    End Get
End Property
Public ReadOnly Property SettingDisableSetLocalAdministratorPassword() As Boolean
    Get
        Return AppProps.SettingDisableSetLocalAdministratorPassword
    End Get
End Property
Public ReadOnly Property SettingDisableSetLocalAdministratorName() As Boolean
    Get
        Return AppProps.SettingDisableSetLocalAdministratorName
    End Get
End Property
Public ReadOnly Property SettingDisableDrawMemberships() As Boolean
    Get
        Return AppProps.SettingDisableDrawMemberships
    End Get
End Property
Public ReadOnly Property SettingDisableDrawMembers() As Boolean
    Get
        Return AppProps.SettingDisableDrawMembers
    End Get
End Property
Public ReadOnly Property SettingDisableDrawMembersIncFDomains() As Boolean
    Get
        Return AppProps.SettingDisableDrawMembersIncFDomains
    End Get
End Property
Public ReadOnly Property SettingDisableLoadFileSystemRightsfromXMLfile() As Boolean
    Get
        Return AppProps.SettingDisableLoadFileSystemRightsfromXMLfile
    End Get
End Property
Public ReadOnly Property SettingDisableLoadActiveDirectoryRightsfromXMLfile() As Boolean
    Get
        Return AppProps.SettingDisableLoadActiveDirectoryRightsfromXMLfile
    End Get
End Property
Public ReadOnly Property SettingDisableHomeShareProps() As Boolean
    Get
        Return AppProps.SettingDisableHomeShareProps
    End Get
End Property
Public ReadOnly Property SettingDisableProfileShareProps() As Boolean
    Get
        Return AppProps.SettingDisableProfileShareProps
    End Get
End Property
Public ReadOnly Property SettingDisableListonAttribute() As Boolean
    Get
        Return AppProps.SettingDisableListonAttribute
    End Get
End Property
Public ReadOnly Property SettingDisableListAllServers() As Boolean
    Get
        Return AppProps.SettingDisableListAllServers
    End Get
End Property
Public ReadOnly Property SettingDisableListAllPrinters() As Boolean
    Get
        Return AppProps.SettingDisableListAllPrinters
    End Get
End Property
Public ReadOnly Property SettingDisableListAllUsers() As Boolean
    Get
        Return AppProps.SettingDisableListAllUsers
    End Get
End Property
Public ReadOnly Property SettingDisableListAllComputers() As Boolean
    Get
        Return AppProps.SettingDisableListAllComputers
    End Get
End Property
Public ReadOnly Property SettingDisableListAllGroups() As Boolean
    Get
        Return AppProps.SettingDisableListAllGroups
    End Get
End Property
Public ReadOnly Property SettingDisableListAllDynamicDistributionLists() As Boolean
    Get
        Return AppProps.SettingDisableListAllDynamicDistributionLists
    End Get
End Property
Public ReadOnly Property SettingDisableListAllContacts() As Boolean
    Get
        Return AppProps.SettingDisableListAllContacts
    End Get
End Property
Public ReadOnly Property SettingDisableListAllOrganizationalUnits() As Boolean
    Get
        Return AppProps.SettingDisableListAllOrganizationalUnits
    End Get
End Property
Public ReadOnly Property SettingDisableListAllPolicies() As Boolean
    Get
        Return AppProps.SettingDisableListAllPolicies
    End Get
End Property
Public ReadOnly Property SettingDisableListHomeDirectoryProps() As Boolean
    Get
        Return AppProps.SettingDisableListHomeDirectoryProps
    End Get
End Property
Public ReadOnly Property SettingDisableListProfileProps() As Boolean
    Get
        Return AppProps.SettingDisableListProfileProps
    End Get
End Property
Public ReadOnly Property SettingDisableListLastUserLogons() As Boolean
    Get
        Return AppProps.SettingDisableListLastUserLogons
    End Get
End Property
Public ReadOnly Property SettingDisableListLastComputerLogons() As Boolean
    Get
        Return AppProps.SettingDisableListLastComputerLogons
    End Get
End Property
Public ReadOnly Property SettingDisableListActiveUsers() As Boolean
    Get
        Return AppProps.SettingDisableListActiveUsers
    End Get
End Property
Public ReadOnly Property SettingDisableListActiveComputers() As Boolean
    Get
        Return AppProps.SettingDisableListActiveComputers
    End Get
End Property
Public ReadOnly Property SettingDisableListDisabledUsers() As Boolean
    Get
        Return AppProps.SettingDisableListDisabledUsers
    End Get
End Property
Public ReadOnly Property SettingDisableListDisabledComputers() As Boolean
    Get
        Return AppProps.SettingDisableListDisabledComputers
    End Get
End Property
Public ReadOnly Property SettingDisableListObsoleteUsers() As Boolean
    Get
        Return AppProps.SettingDisableListObsoleteUsers
    End Get
End Property
Public ReadOnly Property SettingDisableListObsoleteComputers() As Boolean
    Get
        Return AppProps.SettingDisableListObsoleteComputers
    End Get
End Property
Public ReadOnly Property SettingDisableListEmptyGroups() As Boolean
    Get
        Return AppProps.SettingDisableListEmptyGroups
    End Get
End Property
Public ReadOnly Property SettingDisableListGroupsonMemberCount() As Boolean
    Get
        Return AppProps.SettingDisableListGroupsonMemberCount
    End Get
End Property
Public ReadOnly Property SettingDisableEffectiveMembership() As Boolean
    Get
        Return AppProps.SettingDisableEffectiveMembership
    End Get
End Property
Public ReadOnly Property SettingDisableSavetoFile() As Boolean
    Get
        Return AppProps.SettingDisableSavetoFile
    End Get
End Property
Public ReadOnly Property SettingDisablePrint() As Boolean
    Get
        Return AppProps.SettingDisablePrint
    End Get
End Property
Public ReadOnly Property SettingDisableFolderSharing() As Boolean
    Get
        Return AppProps.SettingDisableFolderSharing
    End Get
End Property
''' <summary>
''' Last of the Setting pass-throughs; the same live-read rule applies.
''' </summary>
Public ReadOnly Property SettingDisableSaveOutputboxtoFile() As Boolean
    Get
        Return AppProps.SettingDisableSaveOutputboxtoFile
    End Get
End Property
''' <summary>
''' Public fields created when App is built. Other code may replace them at any time, and the
''' properties above always read the current object. The Reset methods rely on this by assigning new
''' instances.
''' </summary>
Public AppVars As New AppVariables
Public AppLicProps As New Lics
Public AppLang As New AppLanguage
Public AppCurRoot As New AppCurrentRoot
''' <summary>
''' AppDropDomsPlus and AppDropDomsMinus are two independent instances of the same type, so filling
''' one does not fill the other.
''' </summary>
Public AppDropDomsPlus As New AppDropDomains
Public AppDropDomsMinus As New AppDropDomains
Public AppTrustDomains As New AppTrustedDomains
Public AppLicensed As New AppIsLicensed
Public AppDomainsPlus As New AppArrDomainsPlus
Public AppUser As New AppUserProps
Public AppComputer As New AppComputerProps
Public AppRemind As New AppReminder

''' <summary>
''' Latch for IsGetMail. It starts False and is only ever set to True.
''' </summary>
Private _bolIsGetMail As Boolean
Private _dteInstallDate As Date
''' <summary>
''' Once-only guard for InstallDate, not for IsGetMail, which uses _bolIsGetMail. _dteInstallDate
''' holds the default Date until the first read.
''' </summary>
Private _booGetMail As Boolean
Private _booInstallDateExists As Boolean
''' <summary>
''' Once-only guard for InstallDateExists; _booInstallDateExists stays False unless both registry
''' checks pass.
''' </summary>
Private _booGettedInstalldateExists As Boolean
Private _intDaysLeft As Integer
''' <summary>
''' Once-only guard for DaysLeft; _intDaysLeft stays 0 until computed, and also when the install
''' date is after today.
''' </summary>
Private _booDaysLeft As Boolean
''' <summary>
''' _booIsInTrial only ever goes True. _booIsEnableApp and _booIsMultiDomain are overwritten on
''' every read, so they cache nothing between calls.
''' </summary>
Private _booIsInTrial As Boolean
Private _booIsEnableApp As Boolean
Private _booIsMultiDomain As Boolean
End Class
End Namespace

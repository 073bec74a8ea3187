' Keeps one profile's settings as a list of AddProfileProp name/value pairs, with every value held
' as a string. The list is built on the first read of ArrProps, where AddDefaultProps seeds the
' defaults. DoSetProp and DoGetProp find an entry by a linear scan that ignores case, and the
' first match wins. The many read-only Setting properties each fetch one entry through DoGetProp
' and convert it with CBool or CInt, so the whole class depends on every value being stored in a
' form those conversions accept. Exceptions raised inside the lookup loops are caught and passed
' to ErrControl.FormErCon instead of reaching the caller.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class AddProfileProps
    ''' <summary>
    ''' Backing list for ArrProps. It stays Nothing until ArrProps is first read. Because an
    ''' ArrayList is untyped, each For Each below casts every element to AddProfileProp, so a
    ''' foreign element raises InvalidCastException inside the Try blocks.
    ''' </summary>
    Private _arrProps As ArrayList
    ''' <summary>
    ''' Only sProp.PropName is used to find the entry, and strValue is written into the existing
    ''' entry. If no entry has that name, nothing is added and the call does nothing. With duplicate
    ''' names, only the first one in list order changes.
    ''' </summary>
    Public Sub DoSetProp(ByVal sProp As AddProfileProp, ByVal strValue As String)
        Try
            ' Reading ArrProps here, not the field, means a set on a fresh instance first builds
            ' the default list and then overwrites the matching default.
            For Each SetProp As AddProfileProp In ArrProps
                ' Both sides are lowered with the current culture, so "AppPortOne" and
                ' "appportone" match. A Nothing PropName throws NullReferenceException, which the
                ' Catch below handles.
                If sProp.PropName.ToLower(CultureInfo.CurrentCulture) = SetProp.PropName.ToLower(CultureInfo.CurrentCulture) Then
                    SetProp.Value = strValue
                    ' Leaving at the first match keeps set and get agreed on the same entry when
                    ' names repeat.
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ' Any failure in the loop ends here. The caller gets no signal that the value was not
            ' stored.
            Dim erco As New ErrControl(ex)
            erco.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Same lookup as the overload above, keyed by a plain name string. An unknown name is ignored
    ''' rather than appended, so a new setting must first exist in the list, for example through
    ''' AddDefaultProps or a list assigned to ArrProps.
    ''' </summary>
    Public Sub DoSetProp(ByVal strPropName As String, ByVal strValue As String)
        Try
            For Each SetProp As AddProfileProp In ArrProps
                ' A Nothing strPropName throws NullReferenceException at this comparison, and the
                ' Catch handles it, so nothing is set.
                If strPropName.ToLower(CultureInfo.CurrentCulture) = SetProp.PropName.ToLower(CultureInfo.CurrentCulture) Then
                    SetProp.Value = strValue
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim erco As New ErrControl(ex)
            erco.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the value of the first entry whose name matches without regard to case. It returns
    ''' String.Empty when no entry matches or when the scan throws, so callers cannot tell a missing
    ''' setting from one stored as empty.
    ''' </summary>
    Public Function DoGetProp(ByVal sPropName As String) As String
        ' Preset to String.Empty so that the not-found and exception paths both return an empty
        ' string, never Nothing from this variable.
        Dim sVl As String = String.Empty
        Try
            For Each GetProp As AddProfileProp In ArrProps
                If sPropName.ToLower(CultureInfo.CurrentCulture) = GetProp.PropName.ToLower(CultureInfo.CurrentCulture) Then
                    sVl = GetProp.Value
                    ' Stops at the first match, matching the first-wins rule of DoSetProp.
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim erco As New ErrControl(ex)
            erco.FormErCon()
        End Try
        ' The Typed Setting getters pass this result straight to CBool or CInt. An empty result
        ' makes either conversion throw InvalidCastException in the getter, outside this method's
        ' Try.
        Return sVl
    End Function

    ''' <summary>
    ''' Lazily created list of all settings. The setter swaps in a whole list as given, without
    ''' adding defaults. Any name missing from that list then reads back as empty. Setting Nothing
    ''' makes the next Get rebuild the defaults.
    ''' </summary>
    Public Property ArrProps() As ArrayList
        Get
            If _arrProps Is Nothing Then
                ' The field must be assigned before AddDefaultProps runs, because that method adds
                ' straight to _arrProps and would otherwise hit a Nothing list.
                _arrProps = New ArrayList
                AddDefaultProps()
            End If
            Return _arrProps
        End Get
        Set(value As ArrayList)
            _arrProps = value
        End Set
    End Property

    ''' <summary>
    ''' Appends the default entries in a fixed order. Booleans are stored as Boolean.TrueString or
    ''' Boolean.FalseString ("True"/"False") and numbers through ToString, so the later CBool and
    ''' CInt calls can read them back. Order only matters if a name appears twice, since lookups
    ''' take the first.
    ''' </summary>
    Private Sub AddDefaultProps()
        ' Marks the list as a profile. SettingIsProfile hands this back as the raw string, not a
        ' Boolean.
        _arrProps.Add(New AddProfileProp(ControlNames.IsProfile, Boolean.TrueString))

        ' Language entries. The lanlang value stays a string for SettingLanguage. The other four
        ' hold Boolean-convertible text read by the SettingLanguage* getters.
        _arrProps.Add(New AddProfileProp(ControlNames.lanlang, ControlNames.gla))
        _arrProps.Add(New AddProfileProp(ControlNames.lan, ControlNames.compval.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.lanwmi, ControlNames.acmp.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.lanad, ControlNames.adcols.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.lanadprops, ControlNames.adpropsval.ToString))

        ' These two defaults come from Helpers.MustHaveHelper when the list is first built. Later
        ' changes in the helper are not reflected unless the list is rebuilt.
        _arrProps.Add(New AddProfileProp(ControlNames.AppEntryPoint, Helpers.MustHaveHelper.UserRootLdapDom))
        _arrProps.Add(New AddProfileProp(ControlNames.AppComputer, Helpers.MustHaveHelper.Computer))
        ' The three delimiter defaults are stored as given and returned unconverted by their
        ' getters.
        _arrProps.Add(New AddProfileProp(ControlNames.AppSearchDelimiter, ControlNames.strSearchDelim))
        _arrProps.Add(New AddProfileProp(ControlNames.AppSaveDelimiter, ControlNames.strSaveDelim))
        _arrProps.Add(New AddProfileProp(ControlNames.AppInstringDelimiter, ControlNames.strInstringDelim))
        ' OnNetbios, OnIP and NBFirst are turned to text here and read back through CBool.
        _arrProps.Add(New AddProfileProp(ControlNames.AppOnNetbios, ControlNames.OnNetbios.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppOnIP, ControlNames.OnIP.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppNetbiosFirst, ControlNames.NBFirst.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppShowMembersFirst, ControlNames.ShowMembersFirstDefault.ToString))
        ' Numeric defaults are turned to text here and read back through CInt. A value later
        ' stored as non-numeric text makes the matching getter throw. A decimal string is rounded
        ' to an Integer by CInt.
        _arrProps.Add(New AddProfileProp(ControlNames.AppObjectLimit, ControlNames.SettingsObjectLimit.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppPingTimeOut, ControlNames.StTimeOut.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppPingRetries, ControlNames.SettingsPingRetries.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppGroupSize, ControlNames.groupsize.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppProcessesRefresh, ControlNames.ProcessesRefreshTime.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppAdColumns, ControlNames.strAdColumns))

        ' Thread, port, mail server and UNC folder defaults. Ports and thread values go through
        ' CInt, and the last two stay strings.
        _arrProps.Add(New AddProfileProp(ControlNames.AppThreadMax, ControlNames.ThreadMax.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppThreadFireTime, ControlNames.ThreadFireTime.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppPortOne, ControlNames.Portone.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppPortTwo, ControlNames.PortTwo.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppPortThree, ControlNames.PortThree.ToString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppMailServer, ControlNames.MailServer))
        _arrProps.Add(New AddProfileProp(ControlNames.AppUNCfolder, ControlNames.Uncfolder))

        ' Restriction and permission flags all start as False, meaning not restricted, until a
        ' profile overwrites them.
        _arrProps.Add(New AddProfileProp(ControlNames.AppRestrictToDomain, Boolean.FalseString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppRestrictToLdapPath, Boolean.FalseString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppChangeAppSettings, Boolean.FalseString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppDisableProfileCreation, Boolean.FalseString))
        _arrProps.Add(New AddProfileProp(ControlNames.AppDisableChangeAD, Boolean.FalseString))

        ' One False entry is added per prohibit that ToolDefaults supplies, with one name
        ' excluded. Most of the SettingDisable* getters below read names not added explicitly
        ' above, so they rely on this loop having produced a matching name.
        Dim toolDef As New ToolDefaults
        For Each prohibit As AddProhibit In toolDef.Prohibits
            ' The entry named Labels.OpenMenuFromTreeView is skipped, so a lookup of that name
            ' returns empty unless a list set through ArrProps supplies it.
            If prohibit.Name <> Labels.OpenMenuFromTreeView Then _arrProps.Add(New AddProfileProp(prohibit.Name, Boolean.FalseString))
        Next
        ' Added last with an empty value. SettingLicense returns it unconverted, so an empty
        ' license reads back as String.Empty without an exception.
        _arrProps.Add(New AddProfileProp(ControlNames.AppLicense, String.Empty))
    End Sub

    ''' <summary>
    ''' The only flag exposed as a string. Callers compare the text themselves rather than get a
    ''' Boolean.
    ''' </summary>
    Public ReadOnly Property SettingIsProfile() As String
        Get
            Return DoGetProp(ControlNames.IsProfile)
        End Get
    End Property
    Public ReadOnly Property SettingEntryPoint() As String
        Get
            Return DoGetProp(ControlNames.AppEntryPoint)
        End Get
    End Property
    Public ReadOnly Property SettingEventComputer() As String
        Get
            Return DoGetProp(ControlNames.AppComputer)
        End Get
    End Property
    Public ReadOnly Property SettingSearchDelimiter() As String
        Get
            Return DoGetProp(ControlNames.AppSearchDelimiter)
        End Get
    End Property

    Public ReadOnly Property SettingSaveDelimiter() As String
        Get
            Return DoGetProp(ControlNames.AppSaveDelimiter)
        End Get
    End Property
    Public ReadOnly Property SettingInstringDelimiter() As String
        Get
            Return DoGetProp(ControlNames.AppInstringDelimiter)
        End Get
    End Property
    ''' <summary>
    ''' CBool accepts "True"/"False" in any case and numeric text, for example "0" gives False and
    ''' "1" gives True. Empty or other text throws InvalidCastException.
    ''' </summary>
    Public ReadOnly Property SettingOnNetbios() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppOnNetbios))
        End Get
    End Property

    Public ReadOnly Property SettingOnIpAddress() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppOnIP))
        End Get
    End Property
    Public ReadOnly Property SettingNetbiosFirst() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppNetbiosFirst))
        End Get
    End Property
    ''' <summary>
    ''' Reads the entry keyed by ControlNames.AppShowMembersFirst, seeded from
    ''' ShowMembersFirstDefault.
    ''' </summary>
    Public ReadOnly Property SettingMembersAsDummy() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppShowMembersFirst))
        End Get
    End Property
    ''' <summary>
    ''' Goes through CInt, so the value round-trips from the SettingsObjectLimit default written as
    ''' text in AddDefaultProps.
    ''' </summary>
    Public ReadOnly Property SettingObjectLimit() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppObjectLimit))
        End Get
    End Property
    Public ReadOnly Property SettingPingTimeOut() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppPingTimeOut))
        End Get
    End Property
    Public ReadOnly Property SettingPingRetries() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppPingRetries))
        End Get
    End Property
    Public ReadOnly Property SettingGroupSize() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppGroupSize))
        End Get
    End Property
    Public ReadOnly Property SettingProcessesRefresh() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppProcessesRefresh))
        End Get
    End Property
    Public ReadOnly Property SettingAdColumns() As String
        Get
            Return DoGetProp(ControlNames.AppAdColumns)
        End Get
    End Property
    ''' <summary>
    ''' Returns the license entry as stored. The default is String.Empty.
    ''' </summary>
    Public ReadOnly Property SettingLicense() As String
        Get
            Return DoGetProp(ControlNames.AppLicense)
        End Get
    End Property


    ''' <summary>
    ''' Returns the lanlang text, seeded from ControlNames.gla, without conversion.
    ''' </summary>
    Public ReadOnly Property SettingLanguage() As String
        Get
            Return DoGetProp(ControlNames.lanlang)
        End Get
    End Property

    Public ReadOnly Property SettingLanguageInterface() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.lan))
        End Get
    End Property
    ''' <summary>
    ''' Reads the lanwmi entry, seeded from ControlNames.acmp.
    ''' </summary>
    Public ReadOnly Property SettingLanguageMenus() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.lanwmi))
        End Get
    End Property
    ''' <summary>
    ''' Reads the lanad entry, seeded from ControlNames.adcols.
    ''' </summary>
    Public ReadOnly Property SettingLanguageWmi() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.lanad))
        End Get
    End Property
    ''' <summary>
    ''' Reads the lanadprops entry, seeded from ControlNames.adpropsval.
    ''' </summary>
    Public ReadOnly Property SettingLanguageAd() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.lanadprops))
        End Get
    End Property
    Public ReadOnly Property SettingThreadMax() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppThreadMax))
        End Get
    End Property
    Public ReadOnly Property SettingThreadFireTime() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppThreadFireTime))
        End Get
    End Property
    ''' <summary>
    ''' The three port getters each read their own entry through CInt. A port stored as text such as
    ''' "abc" throws here rather than when it is set.
    ''' </summary>
    Public ReadOnly Property SettingPortOne() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppPortOne))
        End Get
    End Property
    Public ReadOnly Property SettingPortTwo() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppPortTwo))
        End Get
    End Property
    Public ReadOnly Property SettingPortThree() As Integer
        Get
            Return CInt(DoGetProp(ControlNames.AppPortThree))
        End Get
    End Property
    Public ReadOnly Property SettingMailServer() As String
        Get
            Return DoGetProp(ControlNames.AppMailServer)
        End Get
    End Property
    Public ReadOnly Property SettingUNCfolder() As String
        Get
            Return DoGetProp(ControlNames.AppUNCfolder)
        End Get
    End Property

    ''' <summary>
    ''' This and the next four getters read the flags added explicitly in AddDefaultProps, so on a
    ''' default list they return False.
    ''' </summary>
    Public ReadOnly Property SettingRestrictToDomain() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppRestrictToDomain))
        End Get
    End Property
    Public ReadOnly Property SettingRestrictToLdapPath() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppRestrictToLdapPath))
        End Get
    End Property
    Public ReadOnly Property SettingChangeAppSettings() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppChangeAppSettings))
        End Get
    End Property
    Public ReadOnly Property SettingDisableProfileCreation() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppDisableProfileCreation))
        End Get
    End Property
    Public ReadOnly Property SettingDisableChangeAD() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppDisableChangeAD))
        End Get
    End Property
    ''' <summary>
    ''' ControlNames.AppDisableBulkImport is not among the explicit defaults. On a default list this
    ''' returns False only if the prohibit loop added that name; otherwise CBool of an empty string
    ''' throws.
    ''' </summary>
    Public ReadOnly Property SettingDisableBulkImport() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppDisableBulkImport))
        End Get
    End Property
    Public ReadOnly Property SettingDisableBulkModify() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.AppDisableBulkModify))
        End Get
    End Property

    ''' <summary>
    ''' The event viewer flags below come from the prohibit-driven entries, not from the explicit
    ''' list.
    ''' </summary>
    Public ReadOnly Property SettingClearEventViewer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.ClearEventViewer))
        End Get
    End Property
    Public ReadOnly Property SettingChangeEventViewer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.ChangeEventViewer))
        End Get
    End Property
    Public ReadOnly Property SettingDeleteEventViewer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DeleteEventViewer))
        End Get
    End Property
    Public ReadOnly Property SettingMergeEventViewer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.MergeEventViewer))
        End Get
    End Property
    Public ReadOnly Property SettingDisableRollBack() As Boolean
        Get
            ' Reads the entry keyed by ControlNames.DisabledRollBack.
            Return CBool(DoGetProp(ControlNames.DisabledRollBack))
        End Get
    End Property
    Public ReadOnly Property SettingDisableExchange() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableExchange))
        End Get
    End Property
    ''' <summary>
    ''' The create-object flags read one prohibit entry each. The dynamic distribution list getter
    ''' reads ControlNames.DisableCreateDynDisListGroup.
    ''' </summary>
    Public ReadOnly Property SettingDisableCreateUser() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableCreateUser))
        End Get
    End Property
    Public ReadOnly Property SettingDisableCreateComputer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableCreateComputer))
        End Get
    End Property
    Public ReadOnly Property SettingDisableCreateGroup() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableCreateGroup))
        End Get
    End Property

    Public ReadOnly Property SettingDisableCreateContact() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableCreateContact))
        End Get
    End Property
    Public ReadOnly Property SettingDisableCreateDynDisList() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableCreateDynDisListGroup))
        End Get
    End Property
    Public ReadOnly Property SettingDisableCreateOU() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableCreateOU))
        End Get
    End Property

    ''' <summary>
    ''' Reads ControlNames.DisaCheckSecurity. The next two read DisaSecurity and
    ''' DisaSecurityEffRights.
    ''' </summary>
    Public ReadOnly Property SettingDisableViewSecurity() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaCheckSecurity))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSecurity() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaSecurity))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSecurityEffRights() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaSecurityEffRights))
        End Get
    End Property


    ''' <summary>
    ''' The scan flags down to the obsolete profile directories each read a same-named ControlNames
    ''' entry through CBool.
    ''' </summary>
    Public ReadOnly Property SettingDisableScanCurrentUser() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanCurrentUser))
        End Get
    End Property
    Public ReadOnly Property SettingDisableScanCurrentUsers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanCurrentUsers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableScanInformation() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanInformation))
        End Get
    End Property
    Public ReadOnly Property SettingDisableScanforLocalGroup() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanforLocalGroup))
        End Get
    End Property

    Public ReadOnly Property SettingDisableScanforLocalUser() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanforLocalUser))
        End Get
    End Property
    Public ReadOnly Property SettingDisableScanforService() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanforService))
        End Get
    End Property
    Public ReadOnly Property SettingDisableScanforProcess() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanforProcess))
        End Get
    End Property
    Public ReadOnly Property SettingDisableScanforObsoleteHomeDirectories() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanforObsoleteHomeDirectories))
        End Get
    End Property

    Public ReadOnly Property SettingDisableScanforObsoleteProfileDirectories() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableScanforObsoleteProfileDirectories))
        End Get
    End Property
    ''' <summary>
    ''' The remote logoff, shutdown and restart getters read keys with the Disa prefix.
    ''' </summary>
    Public ReadOnly Property SettingDisableRemoteLogoff() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaRemoteLogoff))
        End Get
    End Property
    Public ReadOnly Property SettingDisableRemoteShutdown() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaRemoteShutDown))
        End Get
    End Property
    Public ReadOnly Property SettingDisableRemoteRestart() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaRemoteRestart))
        End Get
    End Property
    ''' <summary>
    ''' Reads ControlNames.DisaAddPrint.
    ''' </summary>
    Public ReadOnly Property SettingDisableAddaPrintertoaUserofaComputer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaAddPrint))
        End Get
    End Property
    ''' <summary>
    ''' Reads ControlNames.DisaShowFileSystem. The remote-view getters that follow read the
    ''' DisaShow* keys, except the printers one, which reads DisableShowUsersandPrinters.
    ''' </summary>
    Public ReadOnly Property SettingDisableToRemoteFileSystem() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaShowFileSystem))
        End Get
    End Property
    Public ReadOnly Property SettingDisableToRemoteUsersandGroups() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaShowUsersandGroups))
        End Get
    End Property
    Public ReadOnly Property SettingDisableToRemoteUsersandPrinters() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableShowUsersandPrinters))
        End Get
    End Property
    Public ReadOnly Property SettingDisableToRemoteServices() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaShowServices))
        End Get
    End Property
    Public ReadOnly Property SettingDisableToRemoteBaseServices() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaShowBaseServices))
        End Get
    End Property
    Public ReadOnly Property SettingDisableToRemoteProcesses() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaShowProcesses))
        End Get
    End Property
    Public ReadOnly Property SettingDisablePingComputers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaShowPingComputers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSendMessage() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaSendMessages))
        End Get
    End Property
    ''' <summary>
    ''' Reads ControlNames.DisaReplace.
    ''' </summary>
    Public ReadOnly Property SettingDisableFindAndReplace() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaReplace))
        End Get
    End Property
    Public ReadOnly Property SettingDisableDesktopControl() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableDesktopControl))
        End Get
    End Property
    ''' <summary>
    ''' The RDP service flags, single and bulk, each read their own entry. A missing name behaves as
    ''' in DoGetProp and makes CBool throw.
    ''' </summary>
    Public ReadOnly Property SettingDisableInstallRDPservice() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableInstallRDPService))
        End Get
    End Property
    Public ReadOnly Property SettingDisableChangeRDPservice() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableChangeRDPService))
        End Get
    End Property
    Public ReadOnly Property SettingDisableRemoveRDPService() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableRemoveRDPService))
        End Get
    End Property
    Public ReadOnly Property SettingDisableBulkInstallRDPService() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableBulkInstallRDPService))
        End Get
    End Property
    Public ReadOnly Property SettingDisableBulkChangeRDPService() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableBulkChangeRDPService))
        End Get
    End Property
    Public ReadOnly Property SettingDisableBulkRemovalRDPService() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableBulkRemovalRDPService))
        End Get
    End Property
    Public ReadOnly Property SettingDisableRDPpushAsIcon() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableRDPPushAsIcon))
        End Get
    End Property
    Public ReadOnly Property SettingDisableADDelete() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableADDelete))
        End Get
    End Property
    Public ReadOnly Property SettingDisableADMove() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableADMove))
        End Get
    End Property
    ''' <summary>
    ''' Reads ControlNames.DisableADEnableDisable.
    ''' </summary>
    Public ReadOnly Property SettingDisableADEnaDis() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableADEnableDisable))
        End Get
    End Property
    Public ReadOnly Property SettingDisableADResetPassword() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableADResetPassword))
        End Get
    End Property
    Public ReadOnly Property SettingDisableAccessToken() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableAccessToken))
        End Get
    End Property
    Public ReadOnly Property SettingDisableFindInACLsonFileServer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableFindInACLsonFileServer))
        End Get
    End Property
    ''' <summary>
    ''' Reads ControlNames.DisableConvertGroupCategory. The next getter reads DisableConvertProfile.
    ''' </summary>
    Public ReadOnly Property SettingDisableConvertGroupType() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableConvertGroupCategory))
        End Get
    End Property
    Public ReadOnly Property SettingDisableConvertToProfile() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableConvertProfile))
        End Get
    End Property
    Public ReadOnly Property SettingDisableFindinEventViewer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableFindinEventViewer))
        End Get
    End Property
    Public ReadOnly Property SettingDisableOpenEventViewer() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableOpenEventViewer))
        End Get
    End Property
    Public ReadOnly Property SettingDisableCompareEffectiveMembers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableCompareEffectiveMembers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableRetrieveDeletedObject() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableRetrieveDeletedObject))
        End Get
    End Property
    ''' <summary>
    ''' The three schema flags each read a separate entry, so one schema view can be blocked while
    ''' the others stay open.
    ''' </summary>
    Public ReadOnly Property SettingDisableSchemaAllClasses() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableSchemaAllClasses))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSchemaAllExtendedRights() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableSchemaAllExtendedRights))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSchemaAllAttributes() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableSchemaAllAttributes))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSetAttribute() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableSetAttribute))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSetLocalAdministratorPassword() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableSetLocalAdministratorPassword))
        End Get
    End Property
    Public ReadOnly Property SettingDisableSetLocalAdministratorName() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableSetLocalAdministratorName))
        End Get
    End Property
    Public ReadOnly Property SettingDisableDrawMemberships() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableDrawMemberships))
        End Get
    End Property
    ''' <summary>
    ''' Reads ControlNames.DisaDrawMembers. The next getter reads DisaDrawMembersIncFDomains.
    ''' </summary>
    Public ReadOnly Property SettingDisableDrawMembers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaDrawMembers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableDrawMembersIncFDomains() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaDrawMembersIncFDomains))
        End Get
    End Property
    Public ReadOnly Property SettingDisableLoadFileSystemRightsfromXMLfile() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableLoadFileSystemRightsfromXMLfile))
        End Get
    End Property
    Public ReadOnly Property SettingDisableLoadActiveDirectoryRightsfromXMLfile() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableLoadActiveDirectoryRightsfromXMLfile))
        End Get
    End Property
    Public ReadOnly Property SettingDisableHomeShareProps() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableHomeShareProps))
        End Get
    End Property
    Public ReadOnly Property SettingDisableProfileShareProps() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableProfileShareProps))
        End Get
    End Property
    ''' <summary>
    ''' The list flags below each map one getter to one same-named ControlNames entry through CBool.
    ''' </summary>
    Public ReadOnly Property SettingDisableListonAttribute() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListonAttribute))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllServers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllServers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllPrinters() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllPrinters))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllUsers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllUsers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllComputers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllComputers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllGroups() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllGroups))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllDynamicDistributionLists() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllDynamicDistributionLists))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllContacts() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllContacts))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllOrganizationalUnits() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllOrganizationalUnits))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListAllPolicies() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListAllPolicies))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListHomeDirectoryProps() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListHomeDirectoryProps))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListProfileProps() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListProfileProps))
        End Get
    End Property
    ''' <summary>
    ''' Last-logon, active, disabled and obsolete listing flags follow the same one-entry-per-getter
    ''' pattern.
    ''' </summary>
    Public ReadOnly Property SettingDisableListLastUserLogons() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListLastUserLogons))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListLastComputerLogons() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListLastComputerLogons))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListActiveUsers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListActiveUsers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListActiveComputers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListActiveComputers))
        End Get
    End Property

    Public ReadOnly Property SettingDisableListDisabledUsers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListDisabledUsers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListDisabledComputers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListDisabledComputers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListObsoleteUsers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListObsoleteUsers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListObsoleteComputers() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListObsoleteComputers))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListEmptyGroups() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListEmptyGroups))
        End Get
    End Property
    Public ReadOnly Property SettingDisableListGroupsonMemberCount() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableListGroupsonMemberCount))
        End Get
    End Property
    ''' <summary>
    ''' Reads ControlNames.DisableEffectiveMembership.
    ''' </summary>
    Public ReadOnly Property SettingDisableEffectiveMembership() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableEffectiveMembership))
        End Get
    End Property

    ''' <summary>
    ''' Output flags for saving, printing and folder sharing each read their own entry.
    ''' </summary>
    Public ReadOnly Property SettingDisableSavetoFile() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableSavetoFile))
        End Get
    End Property
    Public ReadOnly Property SettingDisablePrint() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisablePrint))
        End Get
    End Property
    Public ReadOnly Property SettingDisableFolderSharing() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisableFolderSharing))
        End Get
    End Property
    ''' <summary>
    ''' Reads the entry keyed by ControlNames.DisaSaveOutput, which is separate from the
    ''' DisableSavetoFile entry used by SettingDisableSavetoFile.
    ''' </summary>
    Public ReadOnly Property SettingDisableSaveOutputboxtoFile() As Boolean
        Get
            Return CBool(DoGetProp(ControlNames.DisaSaveOutput))
        End Get
    End Property

End Class
End Namespace

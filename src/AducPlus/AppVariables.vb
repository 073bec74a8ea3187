' Builds, on first read, the set of profile properties the application runs with, and records
' whether the registry changed any of them. The first read of Props or of the
' HasBeenOverriddenByRegistry getter creates an AddProfileProps and fills it in three layers: the
' user's profile group entries, then registry values, then prohibitions from ToolDefaults. Each
' later layer overrides an earlier one for the same property. The registry layer runs only when
' the loaded SettingChangeAppSettings is on and the registry root exists. A registry value is
' applied only when it is non-empty and differs, ignoring case, from the value already held.
' Exceptions are handed to ErrControl.FormErCon and not thrown to callers.
Option Explicit On
Option Strict On
Imports System.Globalization
Imports Localization
Imports Localization.ControlNames

Namespace AducPlus
    Public Class AppVariables
        ''' <summary>
        ''' Nothing until the first load. Once assigned, MakeVarsOk treats the load as done and
        ''' never runs it again for this instance.
        ''' </summary>
        Private apropsProfile As AddProfileProps
        ''' <summary>
        ''' Set True each time a registry value is applied through CollectFromRegValue. Nothing in
        ''' this class sets it back to False; only the public setter can.
        ''' </summary>
        Private psAddingValueToProfileDefaults As Boolean
        ''' <summary>
        ''' Created on first use by the Prohibits property and kept for the life of this instance.
        ''' </summary>
        Private myToolDefaults As ToolDefaults

        Public ReadOnly Property Props() As AddProfileProps
            Get
                ' Reading this triggers the one-time load. It returns Nothing only if creating
                ' AddProfileProps itself throws and the error is handed to ErrControl.
                MakeVarsOk()
                Return Me.apropsProfile
            End Get
        End Property

        ''' <summary>
        ''' The getter loads first, so the flag reflects the registry pass. The setter does not
        ''' load, so a False written before the first read can be turned True by that load.
        ''' </summary>
        Public Property HasBeenOverriddenByRegistry As Boolean
            Get
                MakeVarsOk()
                Return psAddingValueToProfileDefaults
            End Get
            Set(ByVal value As Boolean)
                psAddingValueToProfileDefaults = value
            End Set
        End Property

        Private ReadOnly Property Prohibits As ToolDefaults
            Get
                If myToolDefaults Is Nothing Then
                    myToolDefaults = New ToolDefaults
                End If
                Return myToolDefaults
            End Get
        End Property

        Private Sub MakeVarsOk()
            Try
                ' The object is assigned before the loading steps run. If a later step throws, the
                ' partly filled object stays, and later calls return it as is without retrying the
                ' load.
                If Not apropsProfile Is Nothing Then Return
                InstantiateVars()
                ' Order matters here. Profile entries go in before FillProfileProperties checks
                ' SettingChangeAppSettings, so a profile can switch the registry pass off.
                ' Prohibitions go last, so they override both earlier layers.
                ' LoadUsersAppProfileProps has no handler of its own, so an exception from it
                ' skips both later steps.
                LoadUsersAppProfileProps()
                FillProfileProperties()
                FillProhibitedFromDefs()
            Catch ex As Exception
                Dim z As New ErrControl(ex)
                z.FormErCon()
            End Try

        End Sub

        Private Sub InstantiateVars()
            Me.apropsProfile = New AddProfileProps
        End Sub


        Private Sub LoadUsersAppProfileProps()
            ' Without a profile group, the properties keep whatever values a new AddProfileProps
            ' starts with.
            If UserHasNoProfileGroup() Then Return
            DocumentAllProfiles()
        End Sub

        ''' <summary>
        ''' Every profile entry is tested against every property. An entry reaches DoSetProp once
        ''' for each property whose name it matches. When two entries name the same property, they
        ''' are applied in list order.
        ''' </summary>
        Private Sub DocumentAllProfiles()
            For Each profId As String In Helpers.AppHelper.AppUser.ProfileGroup.ProfileData
                For Each adProp As AddProfileProp In Me.apropsProfile.ArrProps
                    DocumentCurrentProp(adProp, profId)
                Next
            Next
        End Sub

        Private Sub DocumentCurrentProp(ByVal adProp As AddProfileProp, ByVal profId As String)
            ' A limit of -1 splits at every separator, and only element 1 is applied later. For an
            ' entry shaped name<sep>a<sep>b, the array is {name, a, b} and b is dropped.
            Dim idOfCurrentProfile() As String = Split(profId, Labels.PropSeparator, -1, CompareMethod.Binary)
            ' Names are matched without regard to case, using the current culture. An entry with
            ' no separator has no element 1 and is skipped.
            If idOfCurrentProfile.Length > 1 AndAlso idOfCurrentProfile(0).ToLower(CultureInfo.CurrentCulture) = adProp.PropName.ToLower(CultureInfo.CurrentCulture) Then
                Me.apropsProfile.DoSetProp(adProp, idOfCurrentProfile(1))
            End If
        End Sub

        Private Sub FillProfileProperties()
            Try
                ' Returns early, leaving the profile-layer values as they are, when the current
                ' SettingChangeAppSettings is False or the registry root is missing. Because this
                ' method has its own handler, FillProhibitedFromDefs still runs after a failure
                ' here.
                If ChangeAppSettingsIsDisabled() Then Return
                If AppRegKeyDoesNotExist() Then Return
                DocumentEachProp()
            Catch ex As Exception
                Dim z As New ErrControl(ex)
                z.FormErCon()
            End Try
        End Sub

        Private Sub DocumentEachProp()
            ' Each property is handled on its own, so a failure for one property does not stop the
            ' others.
            For Each adProp As AddProfileProp In Me.apropsProfile.ArrProps
                CollectPropValue(adProp)
            Next
        End Sub

        Private Sub CollectPropValue(ByVal adProp As AddProfileProp)
            Try
                ' Every collector is called for every property, and each returns at once unless
                ' the property's name equals its own setting name. An exception in one collector
                ' skips the remaining collectors for this property, but DocumentEachProp still
                ' moves on to the next property.
                CollectSettingLanguage(adProp)
                CollectSettingLanguageInterface(adProp)
                CollectSettingLanguageMenus(adProp)
                CollectSettingLanguageWmi(adProp)
                CollectSettingLanguageAd(adProp)
                CollectSettingEntryPoint(adProp)
                CollectSettingChangeEventViewer(adProp)
                CollectSettingObjectLimit(adProp)
                CollectSettingSaveDelimiter(adProp)
                CollectSettingSearchDelimiter(adProp)
                CollectSettingInstringDelimiter(adProp)
                CollectSettingPingTimeOut(adProp)
                CollectSettingPingRetries(adProp)
                CollectSettingProcessesRefresh(adProp)
                CollectSettingOnNetbios(adProp)
                CollectSettingOnIpAddress(adProp)
                CollectSettingNetbiosFirst(adProp)
                CollectSettingGroupSize(adProp)
                CollectSettingMembersAsDummy(adProp)
                CollectSettingAdColumns(adProp)
                CollectSettingThreadMax(adProp)
                CollectSettingThreadFireTime(adProp)
                CollectSettingPortOne(adProp)
                CollectSettingPortTwo(adProp)
                CollectSettingPortThree(adProp)
                CollectSettingMailServer(adProp)
                CollectSettingUNCfolder(adProp)
            Catch ex As Exception
                Dim z As New ErrControl(ex)
                z.FormErCon()
            End Try
        End Sub

        Private Sub CollectSettingEntryPoint(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsEntryPoint Then Return
            ' Registry entry points are ignored while the loaded profile restricts the user to a
            ' domain or an LDAP path.
            If Me.apropsProfile.SettingRestrictToDomain = True Or Me.apropsProfile.SettingRestrictToLdapPath = True Then Return
            ' Replace is case-sensitive, so only the exact lower-case prefix is rewritten to the
            ' standard form before the comparison below.
            Dim v As String = CollectRegValue(regKeyDomain, regValueEntryPoint).Replace(StringResources2.EntryPointLdapPrefixLower, StringResources2.EntryPointLdapPrefix)
            ' An empty string means the subkey or value is missing, the read threw, or the stored
            ' value is empty. In each case the current value stays and the override flag is not
            ' touched.
            If v = String.Empty Then Return
            ' The comparison ignores case, so a registry value that differs from the current value
            ' only in case is not applied and does not count as an override.
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingEntryPoint.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingPortOne(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsPortOne Then Return
            Dim v As String = CollectRegValue(regKeyPorts, regValuePortOne)
            If v = String.Empty Then Return
            ' The current value is turned into text before comparing. For example, a current value
            ' whose text is 389 and a registry string of 389 match, so nothing is set.
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingPortOne.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingPortTwo(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsPortTwo Then Return
            Dim v As String = CollectRegValue(regKeyPorts, regValuePortTwo)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingPortTwo.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingPortThree(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsPortThree Then Return
            Dim v As String = CollectRegValue(regKeyPorts, regValuePortThree)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingPortThree.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingMailServer(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsMailServer Then Return
            Dim v As String = CollectRegValue(regKeyPorts, regValueMailServer)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = CType(Me.apropsProfile.SettingMailServer, Integer).ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingUNCfolder(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsUNCfolder Then Return
            Dim v As String = CollectRegValue(regKeyPorts, regValueUNCfolder)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = CType(Me.apropsProfile.SettingUNCfolder, Integer).ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingChangeEventViewer(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsChangeEventViewer Then Return
            ' Skipped entirely when the loaded profile already has this setting on.
            If Me.apropsProfile.SettingChangeEventViewer Then Return
            Dim v As String = CollectRegValue(regKeyEventEntry, regValueEventComputer)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingEventComputer.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingLanguage(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsLanguage Then Return
            Dim v As String = CollectRegValue(regKeyLanguage, regValueLanguage)
            If v = String.Empty Then Return
            ' Worked case: a current value of "en" and a registry value of "EN" both lower-case to
            ' "en", so the method returns and the override flag stays as it was.
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingLanguage.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingLanguageInterface(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsLanguageInterface Then Return
            Dim v As String = CollectRegValue(regKeyLanguage, regValueLanguageInterface)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingLanguageInterface.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingLanguageMenus(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsLanguageMenus Then Return
            Dim v As String = CollectRegValue(regKeyLanguage, regValueLanguageMenus)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingLanguageMenus.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingLanguageWmi(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsLanguageWmi Then Return
            Dim v As String = CollectRegValue(regKeyLanguage, regValueLanguageWmi)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingLanguageWmi.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingLanguageAd(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsLanguageAd Then Return
            Dim v As String = CollectRegValue(regKeyLanguage, regValueLanguageAd)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingLanguageAd.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingObjectLimit(ByVal adProp As AddProfileProp)
            ' Reads from the same list-size key as the group-size and members settings; only the
            ' value name differs.
            If Not adProp.PropName = AppObjectLimit Then Return
            Dim v As String = CollectRegValue(regKeyListSizeLimits, regValueObjectLimit)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingObjectLimit.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingSaveDelimiter(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsSaveDelimiter Then Return
            Dim v As String = CollectRegValue(regKeyDelimiters, regValueSaveDelimiter)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingSaveDelimiter.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingSearchDelimiter(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsSearchDelimiter Then Return
            Dim v As String = CollectRegValue(regKeyDelimiters, regValueSearchDelimiter)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingSearchDelimiter.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingInstringDelimiter(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsInstringDelimiter Then Return
            Dim v As String = CollectRegValue(regKeyDelimiters, regValueInstringDelimiter)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingInstringDelimiter.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingPingTimeOut(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsPingTimeOut Then Return
            Dim v As String = CollectRegValue(regKeyPing, regValuePingTimeOut)
            If v = String.Empty Then Return
            ' Here the registry text is compared against the loaded value's ToString, so for
            ' numbers the match must be exact apart from case. A registry "010" against a current
            ' 10 differs and is applied.
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingPingTimeOut.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingPingRetries(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = AppPingRetries Then Return
            Dim v As String = CollectRegValue(regKeyPing, regValuePingRetries)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingPingRetries.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingProcessesRefresh(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsProcessesRefresh Then Return
            Dim v As String = CollectRegValue(regKeyPing, regValueProcessesRefresh)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingProcessesRefresh.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingOnNetbios(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsOnNetbios Then Return
            Dim v As String = CollectRegValue(regKeyPing, regValueOnNetbios)
            If v = String.Empty Then Return
            ' If the current value is Boolean, its text is True or False, so a registry value of
            ' true or TRUE matches a current True after lower-casing.
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingOnNetbios.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingOnIpAddress(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsOnIpAddress Then Return
            Dim v As String = CollectRegValue(regKeyPing, regValueOnIpAddress)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingOnIpAddress.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingNetbiosFirst(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsNetbiosFirst Then Return
            Dim v As String = CollectRegValue(regKeyPing, regValueNetbiosFirst)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingNetbiosFirst.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingGroupSize(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsGroupSize Then Return
            Dim v As String = CollectRegValue(regKeyListSizeLimits, regValueGroupSize)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingGroupSize.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingMembersAsDummy(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsMembersAsDummy Then Return
            Dim v As String = CollectRegValue(regKeyListSizeLimits, regValueMembersAsDummy)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingMembersAsDummy.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingAdColumns(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingsAdColumns Then Return
            Dim v As String = CollectRegValue(regKeyListColumns, regValueAdColumns)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingAdColumns.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingThreadMax(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingThreadMax Then Return
            Dim v As String = CollectRegValue(regKeyThreads, regValueThreadMax)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingThreadMax.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        Private Sub CollectSettingThreadFireTime(ByVal adProp As AddProfileProp)
            If Not adProp.PropName = settingThreadFireTime Then Return
            Dim v As String = CollectRegValue(regKeyThreads, regValueThreadFireTime)
            If v = String.Empty Then Return
            If v.ToLower(CultureInfo.CurrentCulture) = Me.apropsProfile.SettingThreadFireTime.ToString.ToLower(CultureInfo.CurrentCulture) Then Return
            CollectFromRegValue(adProp, v)
        End Sub

        ''' <summary>
        ''' Returns the value named subkey2 under subkey1 of the application's registry root on
        ''' MustHaveHelper.Computer. It returns an empty string when the subkey or value is missing,
        ''' or when any registry call throws after being reported. Callers treat empty as no
        ''' override.
        ''' </summary>
        Private Function CollectRegValue(ByVal subkey1 As String, ByVal subkey2 As String) As String
            Dim answer As String = String.Empty
            Try
                ' The subkey and then the value are checked for existence before reading, so a
                ' missing entry gives an empty answer without raising an error.
                If Not Reg.SubkeyExists(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, subkey1) Then Return answer
                If Not Reg.SubkeyValueExists(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, subkey1, subkey2) Then Return answer
                answer = Reg.GetSubkeyValue(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, subkey1, subkey2, True)
            Catch ex As Exception
                Dim z As New ErrControl(ex)
                z.FormErCon()
            End Try
            Return answer
        End Function

        ''' <summary>
        ''' This is the only path in the class that sets the override flag. The flag is set before
        ''' DoSetProp, so it stays True even if that call throws.
        ''' </summary>
        Private Sub CollectFromRegValue(ByVal adProp As AddProfileProp, ByVal rVal As String)
            Me.psAddingValueToProfileDefaults = True
            Me.apropsProfile.DoSetProp(adProp, rVal)
        End Sub

        Private Sub FillProhibitedFromDefs()
            Try
                ' Only prohibitions whose IsProhibited is True are applied, each as the text
                ' "True" through the name-based DoSetProp. False entries leave the value from the
                ' profile or registry layer untouched.
                For Each defClass As AddProhibit In Me.Prohibits.Prohibits
                    If defClass.IsProhibited = True Then Me.apropsProfile.DoSetProp(defClass.Name, defClass.IsProhibited.ToString)
                Next
            Catch ex As Exception
                Dim z As New ErrControl(ex)
                z.FormErCon()
            End Try
        End Sub

        Private Function UserHasNoProfileGroup() As Boolean
            ' Returns True only when ProfileGroup is Nothing. Otherwise it falls through to the
            ' Boolean default, False.
            If Helpers.AppHelper.AppUser.ProfileGroup Is Nothing Then Return True
        End Function

        Private Function ChangeAppSettingsIsDisabled() As Boolean
            ' Reads the value already set by the profile layer, so a profile entry can turn the
            ' registry pass off. Falls through to False when the setting is on.
            If Me.apropsProfile.SettingChangeAppSettings = False Then Return True
        End Function

        Private Function AppRegKeyDoesNotExist() As Boolean
            ' True only when the helper reports the registry root missing. Otherwise it falls
            ' through to the Boolean default, False, and the registry pass proceeds.
            If Helpers.MustHaveHelper.RegRootExists = False Then Return True
        End Function

    End Class

End Namespace

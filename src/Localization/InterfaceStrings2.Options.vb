' Returns interface text as read-only module properties, each choosing one of two texts on every
' read by testing Helpers.AppHelper.IsDutchInterface. When the flag is True the getter uses the
' StringTable members ending in Nl; otherwise it uses those ending in En. Most texts are joined
' from fixed StringTable fragments and shared labels taken from ObjectTypeStrings,
' PopularObjectTypes, WmiObjectTypes, AccountNameStrings, WmiLabels and LocalizedStrings, so
' renaming one shared label changes every text that embeds it. Nothing is cached: the flag and
' every fragment are read again on each access, so a language switch shows up on the next read,
' while a string a caller already stored keeps its old wording. The two branches of a property are
' assembled separately and do not always have the same shape, so an edit to one branch has to be
' repeated in the other by hand.
Namespace Localization
Partial Module InterfaceStrings2
    ''' <summary>
    ''' The six FindAll properties that start here share one shape: StringTable.FindAllNl or
    ''' FindAllEn, followed by a plural label from ObjectTypeStrings. Only that label differs
    ''' between them, so editing the FindAll fragment rewords all six at once.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindallUsers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                ' The flag is tested on every Get rather than once, so a form that re-reads this
                ' property after the interface setting changes picks up the other branch without
                ' any reset step.
                Return (StringTable.FindAllNl() & ObjectTypeStrings.strFrPopularObjTypeUsers & "")
            End If
            Return (StringTable.FindAllEn() & ObjectTypeStrings.strFrPopularObjTypeUsers & "")
        End Get
    End Property

    ''' <summary>
    ''' Same FindAll prefix as the users text, followed by the plural computers label; the same
    ''' label also appears in the ListAll, ListActive and ListObsolete computer texts further down.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindallComputers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindAllNl() & ObjectTypeStrings.strFrPopularObjTypeComputers & "")
            End If
            Return (StringTable.FindAllEn() & ObjectTypeStrings.strFrPopularObjTypeComputers & "")
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceFindallGroups() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindAllNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & "")
            End If
            Return (StringTable.FindAllEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & "")
        End Get
    End Property

    ''' <summary>
    ''' Contacts variant of the FindAll pattern; its label is shared with
    ''' strFrInterfaceSpaceListallContacts below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindallContacts() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindAllNl() & ObjectTypeStrings.strFrPopularObjTypeContacts & "")
            End If
            Return (StringTable.FindAllEn() & ObjectTypeStrings.strFrPopularObjTypeContacts & "")
        End Get
    End Property

    ''' <summary>
    ''' Uses strFrPopularObjTypeOUs as the label, the same member that
    ''' strFrInterfaceSpaceListallOrganizationalUnits uses, so both texts name the type the same
    ''' way.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindallOrganizationalUnits() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindAllNl() & ObjectTypeStrings.strFrPopularObjTypeOUs & "")
            End If
            Return (StringTable.FindAllEn() & ObjectTypeStrings.strFrPopularObjTypeOUs & "")
        End Get
    End Property

    ''' <summary>
    ''' Last of the six FindAll texts; the dynamic distribution list label is also used by
    ''' strFrInterfaceSpaceListallDynamicDistributionLists.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindallDynamicDistributionLists() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindAllNl() & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & "")
            End If
            Return (StringTable.FindAllEn() & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & "")
        End Get
    End Property

    ''' <summary>
    ''' Joins four pieces in a fixed order: the FindAlso prefix, the plural groups label, the
    ''' WithLess fragment, then the members label from LocalizedStrings. The property below differs
    ''' only in using WithMore instead of WithLess, so edits to one of the pair should be mirrored
    ''' in the other to keep them parallel.
    ''' </summary>
    Public ReadOnly Property strFrInterfacealsolistgroupswithlessmembers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindAlsoNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WithLessNl() & LocalizedStrings.strFrAdMembers & "")
            End If
            Return (StringTable.FindAlsoEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WithLessEn() & LocalizedStrings.strFrAdMembers & "")
        End Get
    End Property

    ''' <summary>
    ''' Same four-piece order as the WithLess text above; only the third fragment changes.
    ''' </summary>
    Public ReadOnly Property strFrInterfacealsolistgroupswithmoremembers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindAlsoNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WithMoreNl() & LocalizedStrings.strFrAdMembers & "")
            End If
            Return (StringTable.FindAlsoEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WithMoreEn() & LocalizedStrings.strFrAdMembers & "")
        End Get
    End Property

    ''' <summary>
    ''' Only the branch for the Nl text ends with StringTable.Colon(); the En text stops right after
    ''' the groups label. A caller that adds its own punctuation therefore gets a different ending
    ''' in each language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceexcludeMailEnabledgroups() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return StringTable.ExcludeMailEnabledNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.Colon()
            End If
            Return (StringTable.ExcludeMailEnabledEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & "")

        End Get
    End Property

    ''' <summary>
    ''' Interleaves five numbered StringTable fragments with four labels: the remote-registry label,
    ''' the plural print-queue label, then the singular print-queue label twice. Fragment n always
    ''' comes before the nth label and fragment 5 closes the text, so the numbered fragments must
    ''' stay in this order. The Nl and En calls match one for one.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEnduserscanseethesechangesrealtime() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.RealtimeChangesNl1() & ObjectTypeStrings.strFrFromRemoteRegistry & StringTable.RealtimeChangesNl2() & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.RealtimeChangesNl3() & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.RealtimeChangesNl4() & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.RealtimeChangesNl5())
            End If
            Return (StringTable.RealtimeChangesEn1() & ObjectTypeStrings.strFrFromRemoteRegistry & StringTable.RealtimeChangesEn2() & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.RealtimeChangesEn3() & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.RealtimeChangesEn4() & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.RealtimeChangesEn5())

        End Get
    End Property

    ''' <summary>
    ''' Returns a single StringTable fragment per branch, with no labels inserted, so the wording
    ''' can change only through StringTable.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRightClicktoretrievesecurityinformation() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return StringTable.SecurityAclNl()
            End If
            Return (StringTable.SecurityAclEn())

        End Get
    End Property

    ''' <summary>
    ''' Puts the plural directories label between the ScanFor and Obsolete fragments of the same
    ''' branch; the label itself is not switched by this property.
    ''' </summary>
    Public ReadOnly Property strFrInterfacescanforObsoleteDirectories() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ScanForNl() & ObjectTypeStrings.strFrPopularObjTypeDirectories & StringTable.ObsoleteNl())
            End If
            Return (StringTable.ScanForEn() & ObjectTypeStrings.strFrPopularObjTypeDirectories & StringTable.ObsoleteEn())

        End Get
    End Property
    ''' <summary>
    ''' The account name from AccountNameStrings is inserted as it stands. As with the mail-enabled
    ''' groups text, only the Nl branch appends StringTable.Colon().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExcludeEveryone() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ExcludeNl() & AccountNameStrings.strFrAccountPopularNameEveryone & StringTable.Colon())
            End If
            Return (StringTable.ExcludeEn() & AccountNameStrings.strFrAccountPopularNameEveryone & "")

        End Get
    End Property
    ''' <summary>
    ''' Same shape as strFrInterfaceExcludeEveryone, with the authenticated-users account name,
    ''' including the colon that only the Nl branch adds.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExcludeAuthenticatedUsers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ExcludeNl() & AccountNameStrings.strFrAccountPopularNameAuthenticatedUsers & StringTable.Colon())
            End If
            Return (StringTable.ExcludeEn() & AccountNameStrings.strFrAccountPopularNameAuthenticatedUsers & "")

        End Get
    End Property
    ''' <summary>
    ''' Only the joining word is chosen here, through AndNl or AndEn. Both branches read the users
    ''' and groups labels from the same ObjectTypeStrings members.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUsersandGroups() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            End If
            Return "" & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & ""

        End Get
    End Property
    ''' <summary>
    ''' Plain lookup: one StringTable fragment per branch.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOwnerShip() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return StringTable.OwnershipNl()
            End If
            Return (StringTable.OwnershipEn())

        End Get
    End Property
    ''' <summary>
    ''' Starts with the singular user label from PopularObjectTypes, then the PasswordPrefix
    ''' fragment, the password word from LocalizedStrings, and the PasswordSuffix fragment. The
    ''' label comes first, unlike most texts in this module, which open with a StringTable fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUsermustchangepasswordatnextlogon() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.PasswordPrefixNl() & LocalizedStrings.strFrPassword & StringTable.PasswordSuffixNl()
            End If
            Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.PasswordPrefixEn() & LocalizedStrings.strFrPassword & StringTable.PasswordSuffixEn()

        End Get
    End Property
    ''' <summary>
    ''' From here through strFrInterfaceChangetoDomainPath each property is a plain lookup of one
    ''' StringTable fragment per branch with no shared labels. Changing their wording means editing
    ''' only the matching Nl and En fragments.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRememberWmiCredentials() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.RememberWmiCredentialsNl())
            End If
            Return (StringTable.RememberWmiCredentialsEn())

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceCurrentLocation() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.CurrentLocationNl())
            End If
            Return (StringTable.CurrentLocationEn())

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceNewLocation() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.NewLocationNl())
            End If
            Return (StringTable.NewLocationEn())

        End Get
    End Property
    ''' <summary>
    ''' The search, save and save-property delimiter texts are read from three separate StringTable
    ''' pairs, so rewording one does not affect the others.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSearchDelimiter() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.SearchDelimiterNl())
            End If
            Return (StringTable.SearchDelimiterEn())

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSaveDelimiter() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.SaveDelimiterNl())
            End If
            Return (StringTable.SaveDelimiterEn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSavePropertyInstringDelimiter() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.SavePropertyDelimiterNl())
            End If
            Return (StringTable.SavePropertyDelimiterEn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceCurrentEntryPoint() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.CurrentEntryPointNl())
            End If
            Return (StringTable.CurrentEntryPointEn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceChangetoDomainPath() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ChangeToDomainNl())
            End If
            Return (StringTable.ChangeToDomainEn())
        End Get
    End Property
    ''' <summary>
    ''' Puts the singular object label first and the ListLimit fragment after it. This is the
    ''' reverse of the prefix-then-label order used by most properties here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectListLimit() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return ("" & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.ListLimitNl())
            End If
            Return ("" & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.ListLimitEn())
        End Get
    End Property
    ''' <summary>
    ''' Same label-first order as the object list limit text, but takes the singular group label
    ''' from PopularObjectTypes rather than ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGroupRepresentation() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return ("" & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.RepresentationNl())
            End If
            Return ("" & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.RepresentationEn())
        End Get
    End Property
    ''' <summary>
    ''' Three numbered ThinObjects fragments alternate with the members, groups and objects labels.
    ''' Fragment 1 precedes the members label, 2 the plural groups label and 3 the plural objects
    ''' label, so reordering the fragments would pair them with the wrong labels.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceShowmembersoflargegroupsasthinobjects() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ThinObjectsNl1() & LocalizedStrings.strFrAdMembers & StringTable.ThinObjectsNl2() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.ThinObjectsNl3() & ObjectTypeStrings.strFrPopularObjTypeObjects & "")
            End If
            Return (StringTable.ThinObjectsEn1() & LocalizedStrings.strFrAdMembers & StringTable.ThinObjectsEn2() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.ThinObjectsEn3() & ObjectTypeStrings.strFrPopularObjTypeObjects & "")
        End Get
    End Property

    ''' <summary>
    ''' The ping time-out and ping retries texts below are plain per-branch lookups.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePingTimeOuttimeinmilliseconds() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.PingTimeOutNl())
            End If
            Return (StringTable.PingTimeOutEn())
        End Get
    End Property
    Public ReadOnly Property strFrInterfacePingRetries() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.PingRetriesNl())
            End If
            Return (StringTable.PingRetriesEn())
        End Get
    End Property
    ''' <summary>
    ''' Plain lookup; related connection texts further down add the IP-address label, but this one
    ''' does not.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnectOn() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ConnectOnNl())
            End If
            Return (StringTable.ConnectOnEn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceLanguage() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.LanguageNl())
            End If
            Return (StringTable.LanguageEn())

        End Get
    End Property

    ''' <summary>
    ''' StringTable.Threading has no Nl or En variant, so both branches call the same member and the
    ''' IsDutchInterface test does not change the result. The same holds for
    ''' strFrInterfaceRemoteControl below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThreading() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.Threading())
            End If
            Return (StringTable.Threading())

        End Get
    End Property
    ''' <summary>
    ''' Same single language-neutral call in both branches as the threading text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRemoteControl() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.RemoteControl())
            End If
            Return (StringTable.RemoteControl())

        End Get
    End Property
    ''' <summary>
    ''' The additional-language, interface-language and menu-language texts are plain per-branch
    ''' lookups.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLanguageOptions() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.AdditionalLanguageNl())
            End If
            Return (StringTable.AdditionalLanguageEn())

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceLanguageInterfaces() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.InterfaceLanguageNl())
            End If
            Return (StringTable.InterfaceLanguageEn())

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceLanguageMenus() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.MenuLanguageNl())
            End If
            Return (StringTable.MenuLanguageEn())

        End Get
    End Property

    ''' <summary>
    ''' Apart from the opening fragment (WmiRetrievalNl in one branch, WmiLanguageEn in the other),
    ''' both branches use the same language-neutral pieces RetrievalOf, AndWord and LanguageSuffix.
    ''' Editing one of those changes both languages at once.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLanguageWmi() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.WmiRetrievalNl() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.RetrievalOf() & WmiObjectTypes.strFrPopularObjTypeServices.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.AndWord() & WmiObjectTypes.strFrPopularObjTypeProcesses.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.AndWord() & PopularObjectTypes.strFrPopularObjTypeComputer.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.LanguageSuffix())
            End If
            Return (StringTable.WmiLanguageEn() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.RetrievalOf() & WmiObjectTypes.strFrPopularObjTypeServices.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.AndWord() & WmiObjectTypes.strFrPopularObjTypeProcesses.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.AndWord() & PopularObjectTypes.strFrPopularObjTypeComputer.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.LanguageSuffix())

        End Get
    End Property

    ''' <summary>
    ''' Puts the lowercased singular object label between the two AdLanguage fragments of the chosen
    ''' branch. The lowercasing again depends on the current culture.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLanguageAD() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.AdLanguageNl1() & ObjectTypeStrings.strFrPopularObjTypeObject.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.AdLanguageNl2())
            End If
            Return (StringTable.AdLanguageEn1() & ObjectTypeStrings.strFrPopularObjTypeObject.ToLower(System.Globalization.CultureInfo.CurrentCulture) & StringTable.AdLanguageEn2())

        End Get
    End Property
    ''' <summary>
    ''' Plain lookup; the IP-address variant below embeds a shared label instead.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTrytoconnectonNetBiosName() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ConnectNetBiosNl())
            End If
            Return (StringTable.ConnectNetBiosEn())

        End Get
    End Property
    ''' <summary>
    ''' Places the IP-address label from LocalizedStrings between ConnectIp fragments 1 and 2 of the
    ''' chosen branch.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTrytoconnectonIPAddress() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ConnectIpNl1() & LocalizedStrings.strFrIPAddress & StringTable.ConnectIpNl2())
            End If
            Return (StringTable.ConnectIpEn1() & LocalizedStrings.strFrIPAddress & StringTable.ConnectIpEn2())

        End Get
    End Property
    ''' <summary>
    ''' Plain lookup; the two First properties that follow both embed the same IP-address label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnectionAttemptOrder() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ConnectionOrderNl())
            End If
            Return (StringTable.ConnectionOrderEn())

        End Get
    End Property
    ''' <summary>
    ''' Appends the IP-address label after the FirstNetBios fragment, so this text mentions the IP
    ''' address as well, even though it starts with the NetBIOS fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFirstonNetBiosName() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FirstNetBiosNl() & LocalizedStrings.strFrIPAddress & "")
            End If
            Return (StringTable.FirstNetBiosEn() & LocalizedStrings.strFrIPAddress & "")

        End Get
    End Property
    ''' <summary>
    ''' Places the IP-address label between FirstIp fragments 1 and 2. Together with the three
    ''' properties above, this means renaming LocalizedStrings.strFrIPAddress changes four
    ''' connection texts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFirstonIPAddress() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FirstIpNl1() & LocalizedStrings.strFrIPAddress & StringTable.FirstIpNl2())
            End If
            Return (StringTable.FirstIpEn1() & LocalizedStrings.strFrIPAddress & StringTable.FirstIpEn2())

        End Get
    End Property
    ''' <summary>
    ''' The Nl branch reuses StringTable.WmiRetrievalNl, the same opening fragment as the Nl text of
    ''' strFrInterfaceLanguageWmi, so editing that fragment changes both. The En branch uses
    ''' RefreshRetrievalEn rather than WmiLanguageEn, so the two En texts open independently.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGetRemoteProcessesRefreshRate() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.WmiRetrievalNl() & WmiObjectTypes.strFrPopularObjTypeProcesses & StringTable.RefreshRateNl())
            End If
            Return (StringTable.RefreshRetrievalEn() & WmiObjectTypes.strFrPopularObjTypeProcesses & StringTable.RefreshRateEn())

        End Get
    End Property
    ''' <summary>
    ''' The column-settings and license texts are plain per-branch lookups.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConfigurableproperties() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ColumnSettingsNl())
            End If
            Return (StringTable.ColumnSettingsEn())

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceThisisalicensedversion() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.LicenseDataNl())
            End If
            Return (StringTable.LicenseDataEn())

        End Get
    End Property

    ''' <summary>
    ''' Only the Nl branch adds RollBackSuffixNl after the event label; the En text ends at the
    ''' label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceRollBackEvent() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.RollBackNl() & LocalizedStrings.strFrEvent & StringTable.RollBackSuffixNl())
            End If
            Return (StringTable.RollBackEn() & LocalizedStrings.strFrEvent & "")

        End Get
    End Property

    ''' <summary>
    ''' Uses the language-neutral StringTable.Separator between the event-viewer label and the event
    ''' label in both branches, so only the SearchFor fragment differs by language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceSearchanEventviewerEvent() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.SearchForNl() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.Separator() & LocalizedStrings.strFrEvent & "")
            End If
            Return (StringTable.SearchForEn() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.Separator() & LocalizedStrings.strFrEvent & "")

        End Get
    End Property

    ''' <summary>
    ''' Only the Nl branch appends WithResultNl after the plural event-viewers label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceMergeEventViewers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.MergeNl() & ObjectTypeStrings.strFrPopularObjTypeEventviewers & StringTable.WithResultNl())
            End If
            Return (StringTable.MergeEn() & ObjectTypeStrings.strFrPopularObjTypeEventviewers & "")

        End Get
    End Property

    ''' <summary>
    ''' Both branches end with StringTable.Separator, so the result always finishes with whatever
    ''' that member returns.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceCompareEffmemOfTwoGroups() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.CompareNl() & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.FromToNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.Separator())
            End If
            Return (StringTable.CompareEn() & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.FromToEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.Separator())

        End Get
    End Property

    ''' <summary>
    ''' The clear and delete event-viewer texts differ only in their prefix. DeleteNl and DeleteEn
    ''' are also used for the service and share texts below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceClearEventViewer() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ClearNl() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & "")
            End If
            Return (StringTable.ClearEn() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & "")

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSpaceDeleteEventViewer() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.DeleteNl() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & "")
            End If
            Return (StringTable.DeleteEn() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & "")

        End Get
    End Property
    ''' <summary>
    ''' Opens with StringTable.Separator instead of ending with it, so the separator comes before
    ''' the event label in both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceEventopenedforCopy() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.Separator() & LocalizedStrings.strFrEvent & StringTable.OpenedForCopyNl())
            End If
            Return (StringTable.Separator() & LocalizedStrings.strFrEvent & StringTable.OpenedForCopyEn())

        End Get
    End Property

    ''' <summary>
    ''' Built from five pieces: the Change fragment, the event-viewer label, the language-neutral
    ''' FileSizeOf, the file label and the TrailingOf fragment. Only the first and last are chosen
    ''' by branch.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceChangeEventviewerLogFileSize() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ChangeNl() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.FileSizeOf() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.TrailingOfNl())
            End If
            Return (StringTable.ChangeEn() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.FileSizeOf() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.TrailingOfEn())

        End Get
    End Property
    ''' <summary>
    ''' Takes the singular process label from WmiObjectTypes; the process history text below uses
    ''' the same label after a leading separator.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpacePushProcess() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.PushNl() & WmiObjectTypes.strFrPopularObjTypeProcess & "")
            End If
            Return (StringTable.PushEn() & WmiObjectTypes.strFrPopularObjTypeProcess & "")

        End Get
    End Property
    ''' <summary>
    ''' Like the event-copy text, it starts with StringTable.Separator, then the process label, then
    ''' the ProcessHistory fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceProcessHistory() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.Separator() & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.ProcessHistoryNl())
            End If
            Return (StringTable.Separator() & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.ProcessHistoryEn())

        End Get
    End Property

    ''' <summary>
    ''' Inserts the path-to-executable label from WmiLabels after the SearchIn fragment. The
    ''' command-line variant below uses a single fragment with no label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceFindinPathtoExecutable() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.SearchInNl() & WmiLabels.strFrProcessPathtoexecutable & "")
            End If
            Return (StringTable.SearchInEn() & WmiLabels.strFrProcessPathtoexecutable & "")

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSpaceFindinCommandLine() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.SearchCommandLineNl())
            End If
            Return (StringTable.SearchCommandLineEn())

        End Get
    End Property
    ''' <summary>
    ''' Plain lookup.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceFindEntry() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.FindEntryNl())
            End If
            Return (StringTable.FindEntryEn())

        End Get
    End Property

    ''' <summary>
    ''' Reuses the DeleteNl or DeleteEn prefix from the event-viewer delete text, followed by the
    ''' singular service label from WmiObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDeleteService() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.DeleteNl() & WmiObjectTypes.strFrPopularObjTypeService & "")
            End If
            Return (StringTable.DeleteEn() & WmiObjectTypes.strFrPopularObjTypeService & "")

        End Get
    End Property
    ''' <summary>
    ''' Same Delete prefix, with the singular share label from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDeleteShare() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.DeleteNl() & PopularObjectTypes.strFrPopularObjTypeShare & "")
            End If
            Return (StringTable.DeleteEn() & PopularObjectTypes.strFrPopularObjTypeShare & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceExtendFilter() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ExtendFilterNl())
            End If
            Return (StringTable.ExtendFilterEn())

        End Get
    End Property
    ''' <summary>
    ''' Both branches build the same expression, the language-neutral Separator followed by the
    ''' output label, so the flag does not change this result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceOutput() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.Separator() & LocalizedStrings.strFrOutput & "")
            End If
            Return (StringTable.Separator() & LocalizedStrings.strFrOutput & "")

        End Get
    End Property
    ''' <summary>
    ''' As with the output text, both branches are identical, using the TestRun fragment and the
    ''' output label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceTestRunOutput() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.TestRun() & LocalizedStrings.strFrOutput & "")
            End If
            Return (StringTable.TestRun() & LocalizedStrings.strFrOutput & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceListonAttribute() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListOnAttributeNl())
            End If
            Return (StringTable.ListOnAttributeEn())

        End Get
    End Property
    ''' <summary>
    ''' The active-computers and active-users texts share the ListActive prefix and differ only in
    ''' the plural label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceListactiveComputers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListActiveNl() & ObjectTypeStrings.strFrPopularObjTypeComputers & "")
            End If
            Return (StringTable.ListActiveEn() & ObjectTypeStrings.strFrPopularObjTypeComputers & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceListactiveUsers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListActiveNl() & ObjectTypeStrings.strFrPopularObjTypeUsers & "")
            End If
            Return (StringTable.ListActiveEn() & ObjectTypeStrings.strFrPopularObjTypeUsers & "")

        End Get
    End Property
    ''' <summary>
    ''' Only the Nl branch appends LastPasswordNl after the users label; the En text ends at the
    ''' label. The obsolete-computers text below follows the same pattern.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceListobsoleteUsers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListObsoleteNl() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.LastPasswordNl())
            End If
            Return (StringTable.ListObsoleteEn() & ObjectTypeStrings.strFrPopularObjTypeUsers & "")

        End Get
    End Property

    ''' <summary>
    ''' Plain lookup.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpacePickoneormoreDomainControllers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.PickDomainControllersNl())
            End If
            Return (StringTable.PickDomainControllersEn())

        End Get
    End Property
    ''' <summary>
    ''' Same ListObsolete shape as the users variant, including the LastPasswordNl tail that only
    ''' the Nl branch adds.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceListobsoleteComputers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListObsoleteNl() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.LastPasswordNl())
            End If
            Return (StringTable.ListObsoleteEn() & ObjectTypeStrings.strFrPopularObjTypeComputers & "")

        End Get
    End Property
    ''' <summary>
    ''' The six ListAll properties starting here mirror the six FindAll properties at the top, with
    ''' the same label set but a ListAllNl or ListAllEn prefix. A new object type added to one group
    ''' likely needs a matching entry in the other.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceListallUsers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListAllNl() & ObjectTypeStrings.strFrPopularObjTypeUsers & "")
            End If
            Return (StringTable.ListAllEn() & ObjectTypeStrings.strFrPopularObjTypeUsers & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceListallComputers() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListAllNl() & ObjectTypeStrings.strFrPopularObjTypeComputers & "")
            End If
            Return (StringTable.ListAllEn() & ObjectTypeStrings.strFrPopularObjTypeComputers & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceListallGroups() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListAllNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & "")
            End If
            Return (StringTable.ListAllEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceListallContacts() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListAllNl() & ObjectTypeStrings.strFrPopularObjTypeContacts & "")
            End If
            Return (StringTable.ListAllEn() & ObjectTypeStrings.strFrPopularObjTypeContacts & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceListallOrganizationalUnits() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListAllNl() & ObjectTypeStrings.strFrPopularObjTypeOUs & "")
            End If
            Return (StringTable.ListAllEn() & ObjectTypeStrings.strFrPopularObjTypeOUs & "")

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceListallDynamicDistributionLists() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListAllNl() & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & "")
            End If
            Return (StringTable.ListAllEn() & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & "")

        End Get
    End Property

    ''' <summary>
    ''' ListEmpty prefix plus the plural groups label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceListEmptyGroups() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ListEmptyNl() & ObjectTypeStrings.strFrPopularObjTypeGroups & "")
            End If
            Return (StringTable.ListEmptyEn() & ObjectTypeStrings.strFrPopularObjTypeGroups & "")

        End Get
    End Property

    ''' <summary>
    ''' The Nl branch closes with SilentlyNl, while the En branch closes with
    ''' StringTable.ReadTextSlice21494Len24. The two branches therefore take their final fragment
    ''' from differently named members, so an edit to one does not carry over to the other.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceGetComputerInformation() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.ComputerInfoNl() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.SilentlyNl())
            End If
            Return (StringTable.ComputerInfoEn() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadTextSlice21494Len24())

        End Get
    End Property

    ''' <summary>
    ''' The bring-down and desktop-message texts are plain per-branch lookups.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceBringdownthefollowingMachines() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.BringDownNl())
            End If
            Return (StringTable.BringDownEn())

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSpaceSendDesktopMessagetotheFollowingmachines() As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.SendMessageNl())
            End If
            Return (StringTable.SendMessageEn())

        End Get
    End Property

    ''' <summary>
    ''' The only property here that takes an argument. strText1 is placed as given between the
    ''' ListOf fragment and the language-neutral MembershipsSuffix, with no lowercasing or trimming.
    ''' For example, passing N gives DrawMemberships + memberships label + ListOf + N +
    ''' MembershipsSuffix. The &amp; operator treats a Nothing argument as empty text, so ListOf is
    ''' then followed directly by the suffix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDrawMembershipsof(ByVal strText1 As String) As String
        Get
            If (True = Helpers.AppHelper.IsDutchInterface) Then
                Return (StringTable.DrawMembershipsNl() & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.ListOfNl() & strText1 & StringTable.MembershipsSuffix())
            End If
            Return (StringTable.DrawMembershipsEn() & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.ListOfEn() & strText1 & StringTable.MembershipsSuffix())

        End Get
    End Property
End Module
End Namespace

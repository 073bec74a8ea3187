' Returns one language-dependent string per entry. Each read-only property reads a helper flag and
' returns either the Dutch-branch or the English-branch text from StringTable, often joined with
' object-type names taken from ObjectStateFlags, ObjectTypeStrings, PopularObjectTypes,
' WmiObjectTypes or LocalizedStrings. Interface entries test Helpers.AppHelper.IsDutchInterface
' and menu entries test Helpers.AppHelper.IsDutchMenus, so the two groups can show different
' languages. Nothing is cached: every get evaluates the flag and each source again, so a changed
' flag or source shows on the next read. No separator is ever inserted between joined parts, so
' any spacing or punctuation has to be inside the fragments themselves.
Option Strict On
Option Explicit On
Option Infer On

Namespace Localization
    ''' <summary>
    ''' Friend module, so its members are shared, reachable only inside this assembly, and read
    ''' without creating an instance. Each getter picks exactly one of two return statements and has
    ''' no other side effect.
    ''' </summary>
    Friend Module UiStrings
        ''' <summary>
        ''' Single stored fragment per language. If the stored member is Nothing, Nothing is
        ''' passed on, so a caller can get Nothing here rather than an empty string.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSettingDisableChangeApplication As String
            Get
                ' Only a flag value equal to True selects the Dutch branch; every other value
                ' falls through to the English branch. The flag is read again on each get, so the
                ' result is never remembered between reads.
                If True = Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.NlDisableChangeApplicationText

                Else
                    Return StringTable.EnDisableChangeApplicationText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same two-way pick as above. The English branch returns a ReadTextSlice member as it
        ''' stands, so whatever that member yields, Nothing included, reaches the caller unchanged.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSettingGivenDomain As String
            Get
                If True = Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.NlGivenDomainText

                Else
                    Return StringTable.ReadTextSlice232256Len24

                End If

            End Get
        End Property

        ''' <summary>
        ''' Mirrors the given-domain entry. Changing the wording means editing the two StringTable
        ''' members named below, because this getter only chooses between them and adds nothing.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSettingGivenLDAPpath As String
            Get
                If True = Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.NlGivenLdapPathText

                Else
                    Return StringTable.ReadTextSlice61502Len30

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single-member entry in both languages, so either branch can hand Nothing to a caller
        ''' that does not check for it.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSettingDisableProfileCreation As String
            Get
                If True = Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.NlDisableProfileCreationText

                Else
                    Return StringTable.ReadTextSlice59792Len48

                End If

            End Get
        End Property

        ''' <summary>
        ''' Both branches end with the same ObjectStateFlags.strFrPopularObjTypeDomain text, so the
        ''' flag only decides the leading fragment. With leading fragment P and domain text D the
        ''' result is P followed directly by D. Because the parts are joined with &amp;, a Nothing
        ''' operand counts as an empty string and the result is never Nothing.
        ''' </summary>
        Public ReadOnly Property strFrInterfaceSettingDisableChangeActiveDirectory As String
            Get
                If True = Helpers.AppHelper.IsDutchInterface Then
                    Return StringTable.NlDisableChangeActiveDirectoryText & ObjectStateFlags.strFrPopularObjTypeDomain

                Else
                    Return StringTable.EnDisableChangeActiveDirectoryText & ObjectStateFlags.strFrPopularObjTypeDomain

                End If

            End Get
        End Property

        ''' <summary>
        ''' Menu entries from here to the end test IsDutchMenus rather than IsDutchInterface, so
        ''' menu text can be Dutch while interface text is English, or the reverse.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSwitchEventViewer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    ' The trailing & "" adds no characters. Because & already turns a Nothing
                    ' operand into an empty string, this result is a String even when both
                    ' StringTable fragment and type text are Nothing.
                    Return StringTable.NlDisableSwitchEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                Else
                    Return StringTable.EnDisableSwitchEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Built like the switch entry above and differing only in the leading fragment. The open,
        ''' clear, delete and find entries all share
        ''' ObjectTypeStrings.strFrPopularObjTypeEventviewer, so changing that type text changes
        ''' each of them.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableOpenhEventViewer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableOpenEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                Else
                    Return StringTable.EnDisableOpenEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Leading fragment differs per language; the singular event-viewer type text is the shared
        ''' tail.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableClearEventViewer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableClearEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                Else
                    Return StringTable.EnDisableClearEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same shape as the clear entry: one fragment per language, then the shared singular type
        ''' text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableDeleteEventViewer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableDeleteEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                Else
                    Return StringTable.EnDisableDeleteEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Uses the plural type text strFrPopularObjTypeEventviewers. The Dutch branch joins three
        ''' parts, ending with its own suffix, while the English branch ends right after the type
        ''' name, so the two languages do not have the same number of parts.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableMergeEventViewers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableMergeEventViewersText & ObjectTypeStrings.strFrPopularObjTypeEventviewers & StringTable.NlMergeEventViewersSuffixText

                Else
                    Return StringTable.EnDisableMergeEventViewersText & ObjectTypeStrings.strFrPopularObjTypeEventviewers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Unlike its neighbours, this entry joins no trailing empty string. The result is the
        ''' same, since the &amp; on the line already yields a non-Nothing String.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableFindinEventViewer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableFindInEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer

                Else
                    Return StringTable.EnDisableFindInEventViewerText & ObjectTypeStrings.strFrPopularObjTypeEventviewer
                End If

            End Get
        End Property

        ''' <summary>
        ''' The English branch is a ReadTextSlice member returned as it stands, so this entry, like
        ''' the bulk import and bulk modify entries below it, can return Nothing in either language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableRollBack As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableRollBackText

                Else
                    Return StringTable.ReadTextSlice45950Len34

                End If

            End Get
        End Property

        ''' <summary>
        ''' Two plain members with nothing appended; only the chosen member decides the text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableBulkImport As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableBulkImportText

                Else
                    Return StringTable.ReadTextSlice44642Len38

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same single-member pattern. A caller that needs non-Nothing text must check the result
        ''' itself.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableBulkModify As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableBulkModifyText

                Else
                    Return StringTable.ReadTextSlice42940Len38

                End If

            End Get
        End Property

        ''' <summary>
        ''' Both branches return named members directly, with no joined type text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableAccessToken As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.NlDisableAccessTokenText

                Else
                    Return StringTable.EnDisableAccessTokenText

                End If

            End Get
        End Property

        ''' <summary>
        ''' From here on, the Dutch branch uses DecodeText members. The getter only selects a member
        ''' and does not transform the text it returns.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableExchange As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText39662Len28

                Else
                    Return StringTable.ReadTextSlice39290Len32

                End If

            End Get
        End Property

        ''' <summary>
        ''' Force-logoff, force-shutdown and force-restart each return one member per language with
        ''' nothing appended, so each of their Dutch and English texts can be edited without
        ''' touching the others.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableForceLogoff As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText38660Len50

                Else
                    Return StringTable.ReadTextSlice37596Len54

                End If

            End Get
        End Property

        ''' <summary>
        ''' Independent member pair; shares no fragment with the logoff or restart entries.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableForceShutdown As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText36784Len44

                Else
                    Return StringTable.ReadTextSlice35900Len58

                End If

            End Get
        End Property

        ''' <summary>
        ''' Independent member pair, following the same selection as the two entries above.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableForceRestart As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText34254Len46

                Else
                    Return StringTable.ReadTextSlice33230Len56

                End If

            End Get
        End Property

        ''' <summary>
        ''' In Dutch, all six create entries (user, computer, group, contact, dynamic distribution
        ''' list, OU) start with the shared DecodeText31460Len28 and append a PopularObjectTypes
        ''' name. In English each uses its own complete member, so editing the shared Dutch member
        ''' changes all six Dutch texts at once.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableCreateUser As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText31460Len28 & PopularObjectTypes.strFrPopularObjTypeUser

                Else
                    Return StringTable.ReadTextSlice30930Len38

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch result is the shared create prefix followed directly by the computer type name.
        ''' The English result is a single member, so only the English branch can return Nothing.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableCreateComputer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText31460Len28 & PopularObjectTypes.strFrPopularObjTypeComputer

                Else
                    Return StringTable.ReadTextSlice30006Len46

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same split: the Dutch text is joined from two parts and the English text comes whole
        ''' from one member.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableCreateGroup As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText31460Len28 & PopularObjectTypes.strFrPopularObjTypeGroup

                Else
                    Return StringTable.ReadTextSlice29066Len40

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch joins the shared create prefix with the contact type name; English returns one
        ''' member.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableCreateContact As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText31460Len28 & PopularObjectTypes.strFrPopularObjTypeContact

                Else
                    Return StringTable.ReadTextSlice28362Len44

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch appends the singular dynamic-distribution-list type from PopularObjectTypes, not
        ''' the plural text from ObjectTypeStrings used by the list-all entry further down.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableCreateDynDisList As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText31460Len28 & PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList

                Else
                    Return StringTable.ReadTextSlice27432Len80

                End If

            End Get
        End Property

        ''' <summary>
        ''' Last of the six entries sharing the Dutch create prefix; the English branch again
        ''' returns one self-contained member.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableCreateOU As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText31460Len28 & PopularObjectTypes.strFrPopularObjTypeOU

                Else
                    Return StringTable.ReadTextSlice25740Len68

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single-member pair; the view-security text depends on no object-type name.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableViewSecurity As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText24624Len52

                Else
                    Return StringTable.ReadTextSlice23246Len42

                End If

            End Get
        End Property

        ''' <summary>
        ''' Both branches return DecodeText members directly.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableChangeSecurity As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText22020Len56

                Else
                    Return StringTable.DecodeText20750Len46

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language. The Dutch member here is a different one from the
        ''' DecodeText191502Len52 used by the effective-membership entry, even though the names
        ''' start alike.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSecurityEffectiveRights As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText191502Len66

                Else
                    Return StringTable.ReadTextSlice18926Len56

                End If

            End Get
        End Property

        ''' <summary>
        ''' Five parts are joined in each language: leading fragment, computer type, joining
        ''' fragment, user type and closing fragment. With parts L, C, J, U and Z the result is L,
        ''' C, J, U and Z run together in that order, with nothing inserted between them.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanCurrentUser As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText15620Len38 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.DecodeText16666Len24 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.DecodeText48208Len24

                Else
                    Return StringTable.DecodeText14386Len42 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadTextSlice1838Len6 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.DecodeText39338Len32

                End If

            End Get
        End Property

        ''' <summary>
        ''' Uses the plural texts from ObjectTypeStrings and puts users before computers, the
        ''' reverse of the singular entry above, which puts computer before user.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanCurrentUsers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText15620Len78 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.DecodeText4898Len10 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                Else
                    Return StringTable.DecodeText14386Len82 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.DecodeText1626Len8 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' The scan entries share prefixes. DecodeText11852Len32 starts seven Dutch scan texts
        ''' (this one to the obsolete-profile entry), and DecodeText10580Len34 starts five English
        ''' ones (this one to the process entry), so editing either prefix changes several entries.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanInformation As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    ' Dutch ends with NlScanInformationSuffixText and English with a ReadTextSlice
                    ' member, so each language supplies its own closing words after the computer
                    ' type.
                    Return StringTable.DecodeText11852Len32 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.NlScanInformationSuffixText

                Else
                    Return StringTable.DecodeText10580Len34 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadTextSlice21494Len24

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared scan prefix followed by the local-group type name; the trailing empty string adds
        ''' nothing.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanforLocalGroup As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText11852Len32 & PopularObjectTypes.strFrPopularObjTypeLocalGroup & ""

                Else
                    Return StringTable.DecodeText10580Len34 & PopularObjectTypes.strFrPopularObjTypeLocalGroup & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same as the local-group entry, with the local-user type from PopularObjectTypes.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanforLocalUser As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText11852Len32 & PopularObjectTypes.strFrPopularObjTypeLocalUser & ""

                Else
                    Return StringTable.DecodeText10580Len34 & PopularObjectTypes.strFrPopularObjTypeLocalUser & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' The type text here comes from WmiObjectTypes rather than PopularObjectTypes, so it
        ''' follows whatever that module returns on each read.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanforService As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText11852Len32 & WmiObjectTypes.strFrPopularObjTypeService & ""

                Else
                    Return StringTable.DecodeText10580Len34 & WmiObjectTypes.strFrPopularObjTypeService & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared scan prefix plus the WmiObjectTypes process text in both languages.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanforProcess As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText11852Len32 & WmiObjectTypes.strFrPopularObjTypeProcess & ""

                Else
                    Return StringTable.DecodeText10580Len34 & WmiObjectTypes.strFrPopularObjTypeProcess & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch joins the shared scan prefix, the home-directories type and NlObsoleteSuffixText.
        ''' English uses a separate member, DecodeText10580Len52, followed only by the type, so the
        ''' English wording for this entry lives in that member and the type name.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanforObsoleteHomeDirectories As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText11852Len32 & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.NlObsoleteSuffixText

                Else
                    Return StringTable.DecodeText10580Len52 & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories

                End If

            End Get
        End Property

        ''' <summary>
        ''' Built exactly like the obsolete home-directories entry, with the profile-directories
        ''' type text in place of home directories.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableScanforObsoleteProfileDirectories As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText11852Len32 & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.NlObsoleteSuffixText

                Else
                    Return StringTable.DecodeText10580Len52 & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories

                End If

            End Get
        End Property

        ''' <summary>
        ''' Six parts per language: prefix, print-queue type, printer-to-user join, user type,
        ''' user-of-computer join and computer type. Each language has its own join members, but
        ''' both join the same three type names in the same order.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableAddaPrintertoaUserofaComputer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText9496Len30 & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.NlPrinterToUserJoinText & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NlUserOfComputerJoinText & PopularObjectTypes.strFrPopularObjTypeComputer & ""

                Else
                    Return StringTable.DecodeText181678Len28 & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.EnPrinterToUserJoinText & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.EnUserOfComputerJoinText & PopularObjectTypes.strFrPopularObjTypeComputer & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' The English prefix DecodeText5216Len52 starts six remote entries (this one to
        ''' processes). The Dutch prefix here is a separate member, while the next five Dutch remote
        ''' entries share DecodeText3548Len56.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableToRemoteFileSystem As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText6950Len54 & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.NlRemoteFileSystemSuffixText

                Else
                    Return StringTable.DecodeText5216Len52 & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.EnRemoteFileSystemSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Joins plural users and groups with a per-language and-join, giving four parts before the
        ''' empty tail.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableToRemoteUsersandGroups As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText3548Len56 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.NlAndJoinText & ObjectTypeStrings.strFrPopularObjTypeGroups & ""

                Else
                    Return StringTable.DecodeText5216Len52 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.EnAndJoinText & ObjectTypeStrings.strFrPopularObjTypeGroups & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same as the users-and-groups entry, with plural print queues in place of groups.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableToRemoteUsersandPrinters As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText3548Len56 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.NlAndJoinText & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""

                Else
                    Return StringTable.DecodeText5216Len52 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.EnAndJoinText & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared remote prefix per language plus the plural services text from WmiObjectTypes.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableToRemoteServices As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText3548Len56 & WmiObjectTypes.strFrPopularObjTypeServices & ""

                Else
                    Return StringTable.DecodeText5216Len52 & WmiObjectTypes.strFrPopularObjTypeServices & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same shape as the services entry, with the base-services text from WmiObjectTypes.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableToRemoteBaseServices As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText3548Len56 & WmiObjectTypes.strFrPopularObjTypeBaseServices & ""

                Else
                    Return StringTable.DecodeText5216Len52 & WmiObjectTypes.strFrPopularObjTypeBaseServices & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Last entry using both shared remote prefixes; appends the WmiObjectTypes processes text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableToRemoteProcesses As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText3548Len56 & WmiObjectTypes.strFrPopularObjTypeProcesses & ""

                Else
                    Return StringTable.DecodeText5216Len52 & WmiObjectTypes.strFrPopularObjTypeProcesses & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' One prefix per language followed by the plural computers text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisablePingComputers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText2698Len22 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                Else
                    Return StringTable.DecodeText2162Len26 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single DecodeText member per language; nothing is appended.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSendMessage As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText1362Len54

                Else
                    Return StringTable.DecodeText346Len56

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair with no joined type name.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableFindInACLsonFileServer As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText335254Len66

                Else
                    Return StringTable.DecodeText334480Len70

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch has four parts: prefix, singular deleted-object type, a join and plural
        ''' deleted-object text. English has three: prefix, singular type and a closing suffix. Only
        ''' the Dutch text includes the plural form.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableRetrieveDeletedObject As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText333636Len36 & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.NlOrDeletedJoinText & ObjectTypeStrings.strFrPopularObjTypeDelObjects & ""

                Else
                    Return StringTable.DecodeText286294Len34 & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.EnDeletedObjectSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableFindAndReplace As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText332422Len42

                Else
                    Return StringTable.DecodeText331274Len48

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language; no object-type text is joined.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableConvertGroupType As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText168038Len54

                Else
                    Return StringTable.DecodeText329522Len52

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableConvertToProfile As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText328690Len58

                Else
                    Return StringTable.DecodeText327450Len52

                End If

            End Get
        End Property

        ''' <summary>
        ''' Both languages end with the plural members text from ObjectTypeStrings after their own
        ''' prefix.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableCompareEffectiveMembers As String
            Get

                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText326260Len52 & ObjectTypeStrings.strFrPopularObjTypeMembers

                Else
                    Return StringTable.DecodeText325578Len52 & ObjectTypeStrings.strFrPopularObjTypeMembers

                End If

            End Get
        End Property

        ''' <summary>
        ''' Delete, move and enable/disable each return one member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableADDelete As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText162052Len50

                Else
                    Return StringTable.DecodeText323574Len46

                End If

            End Get
        End Property

        ''' <summary>
        ''' Independent member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableADMove As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText322760Len50

                Else
                    Return StringTable.DecodeText322130Len38

                End If

            End Get
        End Property

        ''' <summary>
        ''' Independent member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableADEnaDis As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText321376Len54

                Else
                    Return StringTable.DecodeText320266Len66

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch joins prefix, LocalizedStrings.strFrPassword and NlPasswordSuffixText; English
        ''' stops after the password text. NlPasswordSuffixText is also used by the
        ''' local-administrator-password entry, so editing it changes both.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableADResetPassword As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText284206Len20 & LocalizedStrings.strFrPassword & StringTable.NlPasswordSuffixText

                Else
                    Return StringTable.DecodeText154316Len28 & LocalizedStrings.strFrPassword & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' The desktop-control entry and the RDP entries below it each return one member per
        ''' language, with nothing joined.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableDesktopControl As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText318006Len62

                Else
                    Return StringTable.DecodeText316060Len60

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableRDPpushAsIcon As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText315094Len98

                Else
                    Return StringTable.DecodeText313462Len98

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair; install, change and remove each use their own members.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableInstallRDPservice As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText311588Len80

                Else
                    Return StringTable.DecodeText310012Len76

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableChangeRDPservice As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText308390Len76

                Else
                    Return StringTable.DecodeText306884Len74

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableRemoveRDPService As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText305210Len80

                Else
                    Return StringTable.DecodeText303288Len74

                End If

            End Get
        End Property

        ''' <summary>
        ''' The bulk variants use members separate from the single-computer install, change and
        ''' remove entries above.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableBulkInstallRDPService As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText302080Len82

                Else
                    Return StringTable.DecodeText300696Len82

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableBulkChangeRDPService As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText299186Len86

                Else
                    Return StringTable.DecodeText297720Len84

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableBulkRemovalRDPService As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText296146Len90

                Else
                    Return StringTable.DecodeText294650Len84

                End If

            End Get
        End Property

        ''' <summary>
        ''' The schema entries each return one member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSchemaAllClasses As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText292680Len52

                Else
                    Return StringTable.DecodeText291480Len56

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSchemaAllExtendedRights As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText125758Len76

                Else
                    Return StringTable.DecodeText289292Len72

                End If

            End Get
        End Property

        ''' <summary>
        ''' Plain member pair.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSchemaAllAttributes As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText287466Len58

                Else
                    Return StringTable.DecodeText286294Len62

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSetAttribute As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText114384Len38

                Else
                    Return StringTable.DecodeText284856Len42

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same three-part Dutch shape as the reset-password entry but with a different leading
        ''' member. English again ends with the password text and an empty string.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSetLocalAdministratorPassword As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText284206Len62 & LocalizedStrings.strFrPassword & StringTable.NlPasswordSuffixText

                Else
                    Return StringTable.DecodeText280558Len64 & LocalizedStrings.strFrPassword & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language, unlike the password entry just above.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSetLocalAdministratorName As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText281966Len70

                Else
                    Return StringTable.DecodeText280558Len72

                End If

            End Get
        End Property

        ''' <summary>
        ''' DecodeText113378Len46 (Dutch) and DecodeText277508Len46 (English) start all three draw
        ''' entries, so editing either prefix changes memberships, members and foreign-domain
        ''' members together.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableDrawMemberships As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText113378Len46 & ObjectTypeStrings.strFrPopularObjTypeMemberships

                Else
                    Return StringTable.DecodeText277508Len46 & ObjectTypeStrings.strFrPopularObjTypeMemberships

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared draw prefix plus the plural members text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableDrawMembers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText113378Len46 & ObjectTypeStrings.strFrPopularObjTypeMembers

                Else
                    Return StringTable.DecodeText277508Len46 & ObjectTypeStrings.strFrPopularObjTypeMembers

                End If

            End Get
        End Property

        ''' <summary>
        ''' The members text appears twice, once before and once after the foreign-domains join,
        ''' giving four parts per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableDrawMembersIncFDomains As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText113378Len46 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.NlIncludingForeignDomainsJoinText & ObjectTypeStrings.strFrPopularObjTypeMembers

                Else
                    Return StringTable.DecodeText277508Len46 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.EnIncludingForeignDomainsJoinText & ObjectTypeStrings.strFrPopularObjTypeMembers

                End If

            End Get
        End Property

        ''' <summary>
        ''' Three parts per language: prefix, file type text and a rights-from-XML suffix belonging
        ''' to that language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableLoadFileSystemRightsfromXMLfile As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText272034Len22 & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.NlRightsFromXmlSuffixText

                Else
                    Return StringTable.DecodeText107930Len26 & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.EnRightsFromXmlSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Unlike the file-system variant, this entry returns one whole member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableLoadActiveDirectoryRightsfromXMLfile As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText272034Len96

                Else
                    Return StringTable.DecodeText269734Len100

                End If

            End Get
        End Property

        ''' <summary>
        ''' StringTable.ShareJoinText has no language variant, so it is the same in both branches
        ''' here and in the profile-share and effective-membership entries. Editing it changes all
        ''' three in both languages.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableHomeShareProps As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText1362Len12 & LocalizedStrings.strFrHomeDirectory & StringTable.ShareJoinText & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.NlPropertiesSuffixText

                Else
                    Return StringTable.DecodeText346Len16 & LocalizedStrings.strFrHomeDirectory & StringTable.ShareJoinText & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.EnPropertiesSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' The languages differ in shape. Dutch ends with the plural folders text from
        ''' ObjectTypeStrings, while English wraps the singular PopularObjectTypes folder between a
        ''' prefix and a closing fragment.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableFolderSharing As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText267566Len40 & ObjectTypeStrings.strFrPopularObjTypeFolders

                Else
                    Return StringTable.DecodeText346Len16 & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.DecodeText261654Len16

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same five-part shape as the home-share entry, using LocalizedStrings.strFrProfilepath in
        ''' place of the home directory.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableProfileShareProps As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText1362Len12 & LocalizedStrings.strFrProfilepath & StringTable.ShareJoinText & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.NlPropertiesSuffixText

                Else
                    Return StringTable.DecodeText346Len16 & LocalizedStrings.strFrProfilepath & StringTable.ShareJoinText & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.EnPropertiesSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListonAttribute As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText266258Len58

                Else
                    Return StringTable.DecodeText265372Len50

                End If

            End Get
        End Property

        ''' <summary>
        ''' DecodeText83950Len52 (Dutch) and DecodeText263542Len34 (English) start all nine list-all
        ''' entries; the Dutch one also starts both list-obsolete entries. Each list-all entry
        ''' differs only in the plural type text it appends.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllServers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeServers & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypeServers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared list prefix plus the plural policies text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllPolicies As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypePolicies & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypePolicies & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared list prefix plus the plural print-queues text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllPrinters As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared list prefix plus the plural users text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllUsers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared list prefix plus the plural computers text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllComputers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared list prefix plus the plural groups text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllGroups As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeGroups & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypeGroups & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Appends the plural dynamic-distribution-lists text from ObjectTypeStrings.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllDynamicDistributionLists As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared list prefix plus the plural contacts text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllContacts As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeContacts & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypeContacts & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Last list-all entry; appends the plural OU text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListAllOrganizationalUnits As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeOUs & ""

                Else
                    Return StringTable.DecodeText263542Len34 & ObjectTypeStrings.strFrPopularObjTypeOUs & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch DecodeText83950Len42 also starts the profile-properties and member-count entries.
        ''' English DecodeText261996Len28 is shared with the profile-properties entry, and each
        ''' language ends with its own properties suffix.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListHomeDirectoryProps As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len42 & LocalizedStrings.strFrHomeDirectory & StringTable.NlPropertiesSuffixText

                Else
                    Return StringTable.DecodeText261996Len28 & LocalizedStrings.strFrHomeDirectory & StringTable.EnPropertiesSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same shape as the home-directory properties entry, with the profile path text in the
        ''' middle.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListProfileProps As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len42 & LocalizedStrings.strFrProfilepath & StringTable.NlPropertiesSuffixText

                Else
                    Return StringTable.DecodeText261996Len28 & LocalizedStrings.strFrProfilepath & StringTable.EnPropertiesSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' LogonsSuffixText is shared by both languages and by the computer-logons entry below, so
        ''' only the leading fragment is language-specific.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListLastUserLogons As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText261340Len64 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonsSuffixText

                Else
                    Return StringTable.DecodeText260158Len36 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonsSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same parts as the user-logons entry, with the computer type in the middle.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListLastComputerLogons As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText261340Len64 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogonsSuffixText

                Else
                    Return StringTable.DecodeText260158Len36 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogonsSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Active users and active computers share one prefix per language and differ only in the
        ''' appended plural type.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListActiveUsers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len68 & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

                Else
                    Return StringTable.DecodeText258658Len40 & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared active prefix plus the plural computers text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListActiveComputers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len68 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                Else
                    Return StringTable.DecodeText258658Len40 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Disabled users and disabled computers share one prefix per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListDisabledUsers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText257930Len82 & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

                Else
                    Return StringTable.DecodeText256334Len44 & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Shared disabled prefix plus the plural computers text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListDisabledComputers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText257930Len82 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                Else
                    Return StringTable.DecodeText256334Len44 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Dutch reuses the list-all prefix and appends NlObsoleteSuffixText after the type;
        ''' English uses its own obsolete prefix and nothing after the type.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListObsoleteUsers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.NlObsoleteSuffixText

                Else
                    Return StringTable.DecodeText255656Len44 & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Same split as the obsolete-users entry, with the plural computers text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListObsoleteComputers As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len52 & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.NlObsoleteSuffixText

                Else
                    Return StringTable.DecodeText255656Len44 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single prefix per language plus the plural groups text.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListEmptyGroups As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText254954Len62 & ObjectTypeStrings.strFrPopularObjTypeGroups & ""

                Else
                    Return StringTable.DecodeText253934Len38 & ObjectTypeStrings.strFrPopularObjTypeGroups & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Five parts per language: prefix, groups, on-join, members and count suffix. With these
        ''' as P, G, O, M and C the result is P, G, O, M and C joined in that order, with nothing
        ''' added between them.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableListGroupsonMemberCount As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText83950Len42 & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.NlOnJoinText & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.NlCountSuffixText

                Else
                    Return StringTable.DecodeText82332Len26 & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.EnOnJoinText & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.EnCountSuffixText

                End If

            End Get
        End Property

        ''' <summary>
        ''' Joins the singular group type, the language-neutral ShareJoinText and the plural
        ''' memberships text after a prefix that belongs to each language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableEffectiveMembership As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText191502Len52 & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.ShareJoinText & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""

                Else
                    Return StringTable.DecodeText18926Len44 & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.ShareJoinText & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSavetoFile As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText250542Len44

                Else
                    Return StringTable.DecodeText249648Len40

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisableSaveOutputboxtoFile As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText249000Len64

                Else
                    Return StringTable.DecodeText247696Len60

                End If

            End Get
        End Property

        ''' <summary>
        ''' Single member per language; the English member is a DecodeText member like the Dutch
        ''' one.
        ''' </summary>
        Public ReadOnly Property strFrMenuSettingDisablePrint As String
            Get
                If True = Helpers.AppHelper.IsDutchMenus Then
                    Return StringTable.DecodeText246282Len48

                Else
                    Return StringTable.DecodeText72704Len46

                End If

            End Get
        End Property

    End Module

End Namespace

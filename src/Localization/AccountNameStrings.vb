' Supplies display text for well-known accounts, object types and two source labels, as read-only
' properties that take no arguments. Most of them read Helpers.AppHelper.IsDutchAD, take a field
' with the same suffix from m.nl when it is True or from m.de otherwise, and return that field
' after TranslateOut. The two modules hold no fields or state of their own, so callers need no
' setup and no order of calls. A few properties break the pattern: they read m directly, read m.nl
' in both branches, or skip TranslateOut. Each of these is marked where it occurs, because its
' result does not follow the flag in the usual way.
Imports AducPlus

Namespace Localization
''' <summary>
''' Display names for well-known accounts. Each property checks Helpers.AppHelper.IsDutchAD on every
''' read and caches nothing, so a change of that flag shows on the next access.
''' </summary>
Module AccountNameStrings
    ''' <summary>
    ''' The suffix in a property name, such as S10, also appears in the field name on both m.nl and
    ''' m.de. Each branch names its field directly, so renaming one means editing both Return lines.
    ''' A new entry needs its field present on both sources.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNullAuthorityS10() As String
        Get
            ' Case True covers Dutch directories and Case Else covers everything else, so m.de is
            ' the source for any directory not flagged Dutch.
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    ' The property is prefixed strFr, while the field keeps the strNL prefix in
                    ' both m.nl and m.de. The rest of the name matches between property and field,
                    ' which is the rule to follow when adding entries.
                    Return TranslateOut(m.nl.strNLAccountPopularNameNullAuthorityS10)
                Case Else

                    ' Both branches pass through TranslateOut. New entries follow the same shape
                    ' unless they are meant to return the field unchanged, as
                    ' strFrAccountPopularNameUsers does.
                    Return TranslateOut(m.de.strNLAccountPopularNameNullAuthorityS10)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as strFrAccountPopularNameNullAuthorityS10. Only the field name changes, and it
    ''' must be spelled the same on the m.nl line and the m.de line, or the two branches read
    ''' unrelated fields.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameWorldAuthorityS11() As String
        Get
            ' Select Case evaluates IsDutchAD a single time, so within one read both the branch
            ' choice and the returned text come from the same value of the flag.
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameWorldAuthorityS11)
                ' Case Else, not Case False, catches every value that is not True, so the m.de
                ' path is the default for anything the flag reports.
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNameWorldAuthorityS11)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' When IsDutchAD is True this returns
    ''' TranslateOut(m.nl.strNLAccountPopularNameLocalAuthorityS12). Otherwise it returns
    ''' TranslateOut of the m.de field with the same name.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameLocalAuthorityS12() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameLocalAuthorityS12)
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNameLocalAuthorityS12)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This has its own field, apart from strFrAccountPopularNameCreatorOwnerS130 and the other
    ''' Creator properties further down, so editing its text affects no other property in either
    ''' module.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameCreatorAuthorityS13() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameCreatorAuthorityS13)
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNameCreatorAuthorityS13)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Both branches pass through TranslateOut. The result still changes with the flag, because the
    ''' two fields come from different sources.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNonuniqueAuthorityS14() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNonuniqueAuthorityS14)
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNameNonuniqueAuthorityS14)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The S15 entry reads its own field pair. The longer NTAuthority properties with suffixes S151
    ''' and up each read a field named with their own full suffix, not this one.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityS15() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityS15)
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityS15)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Starts the three-digit suffix group. The lookup is unchanged from the S1x entries: flag,
    ''' source pick, then TranslateOut.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNobodyS100() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNobodyS100)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNobodyS100)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Trace: with IsDutchAD True the caller gets
    ''' TranslateOut(m.nl.strNLAccountPopularNameEveryoneS110); with it False,
    ''' TranslateOut(m.de.strNLAccountPopularNameEveryoneS110). No other property here reads either
    ''' field.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameEveryoneS110() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameEveryoneS110)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameEveryoneS110)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a separate field from strFrAccountPopularNameEveryoneS110. Changing one source value
    ''' leaves the other property's result unchanged.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameEveryone() As String
        Get
            ' Same flag and TranslateOut handling as the S110 property. The fields read here
            ' simply carry no suffix.
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameEveryone)
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNameEveryone)
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This reads its own field, apart from
    ''' strFrAccountPopularNameNTAuthorityAuthenticatedUsersS1511 and
    ''' strFrAccountPopularNameNTAuthorityAuthenticatedUsers. The three must each be kept in step by
    ''' hand.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameAuthenticatedUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameAuthenticatedUsers)
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNameAuthenticatedUsers)
            End Select

        End Get
    End Property

    ''' <summary>
    ''' CreatorOwner, CreatorGroup and their Server variants use suffixes S130 to S133. Each reads
    ''' the field with its own suffix, and none reads the field behind
    ''' strFrAccountPopularNameCreatorAuthorityS13.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameCreatorOwnerS130() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameCreatorOwnerS130)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameCreatorOwnerS130)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This reads strNLAccountPopularNameCreatorGroupS131 from m.nl or m.de. When renaming, keep
    ''' the name identical on both Return lines.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameCreatorGroupS131() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameCreatorGroupS131)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameCreatorGroupS131)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Separate from strFrAccountPopularNameCreatorOwnerS130. The Server part of the name is
    ''' carried into its own field on both sources.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameCreatorOwnerServerS132() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameCreatorOwnerServerS132)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameCreatorOwnerServerS132)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last of the S13x group. It uses the same two-branch lookup, with TranslateOut on both sides.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameCreatorGroupServerS133() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameCreatorGroupServerS133)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameCreatorGroupServerS133)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S151 field pair through the usual lookup. Where a suffix-free sibling exists, as
    ''' it does for this entry, its text lives in a different field pair and has to be edited there
    ''' as well.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityDialupS151() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityDialupS151)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityDialupS151)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S152 field pair. The NTAuthorityNetworkServiceS1520 property further down reads a
    ''' different field despite the shared word in its name.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityNetworkS152() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityNetworkS152)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityNetworkS152)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S153 field pair. Nothing in this property depends on any other property.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityBatchS153() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityBatchS153)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityBatchS153)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S154 field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityInteractiveS154() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityInteractiveS154)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityInteractiveS154)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the S156 field pair. This property and those from S157 through S1520 all split between
    ''' m.nl and m.de and translate both sides.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityServiceS156() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityServiceS156)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityServiceS156)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Trace for a directory not flagged Dutch: IsDutchAD is False, Case Else runs, and the caller
    ''' receives TranslateOut(m.de.strNLAccountPopularNameNTAuthorityAnonymousLogonS157).
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityAnonymousLogonS157() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityAnonymousLogonS157)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityAnonymousLogonS157)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S158 field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityProxyS158() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityProxyS158)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityProxyS158)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The field name is long and appears twice, once per source. Both Return lines must spell it
    ''' identically, since each source is accessed by a separate member access.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityEnterpriseDomainControllersS159() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityEnterpriseDomainControllersS159)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityEnterpriseDomainControllersS159)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Four-digit suffixes begin here. S1510 follows S159 in this file, so a search by suffix
    ''' should not assume text order.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthoritySelfS1510() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthoritySelfS1510)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthoritySelfS1510)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Of the three AuthenticatedUsers properties, only this one carries a suffix. It reads the
    ''' S1511 field pair.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityAuthenticatedUsersS1511() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityAuthenticatedUsersS1511)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityAuthenticatedUsersS1511)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S1512 field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityRestrictedCodeS1512() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityRestrictedCodeS1512)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityRestrictedCodeS1512)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Its suffix-free counterpart sits at the end of this module and reads fields without S1513,
    ''' so the two texts are kept separately.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityTerminalServerUsersS1513() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityTerminalServerUsersS1513)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityTerminalServerUsersS1513)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S1515 field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityThisOrganizationS1515() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityThisOrganizationS1515)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityThisOrganizationS1515)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S1517 field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityIUSRS1517() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityIUSRS1517)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityIUSRS1517)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S1518 field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthoritySystemS1518() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthoritySystemS1518)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthoritySystemS1518)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the S1519 field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityLocalServiceS1519() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityLocalServiceS1519)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityLocalServiceS1519)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Last of the suffixed entries. It is separate from
    ''' strFrAccountPopularNameNTAuthorityNetworkS152 even though both names contain Network.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityNetworkServiceS1520() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityNetworkServiceS1520)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityNetworkServiceS1520)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Slash properties read their own fields, separate from the plain Administrators, Users,
    ''' Guests and PowerUsers properties further down.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameSlashAdministrators() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameSlashAdministrators)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameSlashAdministrators)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Follows the normal two-source lookup. The plain strFrAccountPopularNameUsers, by contrast,
    ''' returns m.strNLAccountPopularNameUsers for every directory.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameSlashUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameSlashUsers)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameSlashUsers)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Slash form of Guests uses the standard lookup with its own fields.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameSlashGuests() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameSlashGuests)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameSlashGuests)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Slash form of PowerUsers uses the standard lookup, separate from
    ''' strFrAccountPopularNamePowerUsers.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameSlashPowerUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameSlashPowerUsers)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameSlashPowerUsers)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the plain counterpart of strFrAccountPopularNameSlashAdministrators. Each reads its
    ''' own field in both branches.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameAdministrators() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameAdministrators)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameAdministrators)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Unlike every other account property here, this one ignores IsDutchAD. It returns
    ''' m.strNLAccountPopularNameUsers without TranslateOut, so every directory gets the same text.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameUsers() As String
        Get
            Return m.strNLAccountPopularNameUsers
        End Get
    End Property

    ''' <summary>
    ''' After the Users property, the pattern resumes here: the flag picks the m.nl or m.de field,
    ''' and TranslateOut runs on it.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameGuests() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameGuests)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameGuests)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Standard lookup. The Slash variant above reads a different pair of fields.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNamePowerUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNamePowerUsers)
                Case Else

                    Return TranslateOut(m.de.strNLAccountPopularNamePowerUsers)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This is the suffix-free counterpart of strFrAccountPopularNameNTAuthorityDialupS151, and the
    ''' two read different fields. Network, AuthenticatedUsers and TerminalServerUsers below are
    ''' split the same way.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityDialup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityDialup)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityDialup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads strNLAccountPopularNameNTAuthorityNetwork, which is neither the S152 field nor the
    ''' NetworkServiceS1520 field.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityNetwork() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityNetwork)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityNetwork)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The third AuthenticatedUsers property. The S1511 property and the one without NTAuthority in
    ''' its name each read their own fields, so all three can diverge.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityAuthenticatedUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityAuthenticatedUsers)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityAuthenticatedUsers)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The suffix-free TerminalServerUsers field pair, read through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrAccountPopularNameNTAuthorityTerminalServerUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLAccountPopularNameNTAuthorityTerminalServerUsers)
                Case Else


                    Return TranslateOut(m.de.strNLAccountPopularNameNTAuthorityTerminalServerUsers)
            End Select
        End Get
    End Property

End Module

''' <summary>
''' Display names for object types and for two source labels. The pattern is the same as in
''' AccountNameStrings, but several properties depart from it, as marked where they occur.
''' </summary>
Module ObjectTypeStrings
    ''' <summary>
    ''' The plural Files and the singular File below read separate fields, each through the standard
    ''' two-source lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeFiles() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeFiles)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeFiles)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The singular File entry, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeFile() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeFile)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeFile)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Because of the Else source noted below, the non-Dutch text for this entry has to be changed
    ''' on m. A field of that name on m.de is not consulted by this property.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeSubFolders() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeSubFolders)
                Case Else

                    ' The non-Dutch branch reads m.strNLPopularObjTypeSubFolders from m itself,
                    ' not from m.de.
                    Return TranslateOut(m.strNLPopularObjTypeSubFolders)
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeFolders() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    ' The Dutch branch reads the Directories field, so for Dutch directories this
                    ' returns the same text as strFrPopularObjTypeDirectories. The other branch
                    ' reads m.de.strNLPopularObjTypeFolders.
                    Return TranslateOut(m.nl.strNLPopularObjTypeDirectories)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeFolders)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The plural home and profile directory entries read fields separate from their singular forms
    ''' further down.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeHomeDirectories() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeHomeDirectories)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeHomeDirectories)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the plural profile directory field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeProfileDirectories() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeProfileDirectories)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeProfileDirectories)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The non-Dutch branch reads m.de.strNLPopularObjTypeDirectories, while
    ''' strFrPopularObjTypeFolders reads a separate m.de field. The two differ only outside Dutch
    ''' directories.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDirectories() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDirectories)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDirectories)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Not connected to strFrPopularObjTypeFolders despite the shared word. It reads
    ''' strNLPopularObjTypePublicFolders from m.nl or m.de.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypePublicFolders() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypePublicFolders)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypePublicFolders)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The singular form has its own field in both branches, apart from
    ''' strFrPopularObjTypeProfileDirectories. strFrPopularObjTypeHomeDirectory below is split the
    ''' same way.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeProfileDirectory() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeProfileDirectory)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeProfileDirectory)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The singular home directory text, with the standard lookup on both sides.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeHomeDirectory() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeHomeDirectory)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeHomeDirectory)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Standard lookup. Contrast strFrPopularObjTypeEvents below, whose Else branch does not read
    ''' m.de.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeEventviewers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeEventviewers)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeEventviewers)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The singular form, separate from strFrPopularObjTypeEventviewers. Both read m.nl or m.de as
    ''' usual.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeEventviewer() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeEventviewer)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeEventviewer)
            End Select
        End Get
    End Property


    Public ReadOnly Property strFrPopularObjTypeEvents() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeEvents)
                Case Else


                    ' This branch also reads m.nl.strNLPopularObjTypeEvents, so the result does
                    ' not depend on IsDutchAD.
                    Return TranslateOut(m.nl.strNLPopularObjTypeEvents)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike Events just above, EventLog does switch source with the flag: m.nl when True, m.de
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeEventLog() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeEventLog)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeEventLog)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The plural Rules entry, read through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeRules() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeRules)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeRules)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The singular form, separate from strFrPopularObjTypeRules, with its own field in both
    ''' branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeRule() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeRule)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeRule)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the ForeignSecurityPrincipals field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeForeignSecurityPrincipals() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeForeignSecurityPrincipals)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeForeignSecurityPrincipals)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A source label rather than an object type. The True branch reads
    ''' m.nl.strNLFromRemoteRegistry, as the object-type properties do.
    ''' </summary>
    Public ReadOnly Property strFrFromRemoteRegistry() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLFromRemoteRegistry)
                Case Else


                    ' The non-Dutch branch reads m, not m.de. strFrFromLoadedHive below follows
                    ' the same rule.
                    Return TranslateOut(m.strNLFromRemoteRegistry)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Trace: with IsDutchAD True this returns TranslateOut(m.nl.strNLFromLoadedHive); with it
    ''' False, TranslateOut(m.strNLFromLoadedHive).
    ''' </summary>
    Public ReadOnly Property strFrFromLoadedHive() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLFromLoadedHive)
                Case Else


                    Return TranslateOut(m.strNLFromLoadedHive)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads the Passwords field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypePasswords() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypePasswords)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypePasswords)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Standard lookup. The plural Members and the Membership and Memberships pair below do not all
    ''' share its sources.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeMember() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeMember)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeMember)
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeMembers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeMembers)
                Case Else


                    ' The non-Dutch branch reads m, while strFrPopularObjTypeMember above reads
                    ' m.de. Outside Dutch directories, the singular and plural therefore come from
                    ' different sources.
                    Return TranslateOut(m.strNLPopularObjTypeMembers)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the Servers field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeServers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeServers)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeServers)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Plural Memberships reads m.de outside Dutch directories, through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeMemberships() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeMemberships)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeMemberships)
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeMembership() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeMembership)
                Case Else


                    ' The non-Dutch branch reads m, unlike strFrPopularObjTypeMemberships above,
                    ' which reads m.de.
                    Return TranslateOut(m.strNLPopularObjTypeMembership)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Local groups and local users each read their own field pair.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeLocalGroups() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeLocalGroups)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeLocalGroups)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the LocalUsers field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeLocalUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeLocalUsers)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeLocalUsers)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Not the same entry as strFrAccountPopularNameUsers in the account module. That one reads
    ''' m.strNLAccountPopularNameUsers, a field with a different name.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUsers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeUsers)
                Case Else

                    ' Only the Dutch branch passes through TranslateOut. This branch returns
                    ' m.strNLPopularObjTypeUsers without TranslateOut and reads m, not m.de.
                    Return m.strNLPopularObjTypeUsers
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the Groups field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeGroups() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeGroups)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeGroups)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Reads the Contacts field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeContacts() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeContacts)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeContacts)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the OUs field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeOUs() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeOUs)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeOUs)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the DynamicDistributionLists field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDynamicDistributionLists() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDynamicDistributionLists)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDynamicDistributionLists)
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrPopularObjTypeContainers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeContainers)
                Case Else


                    ' Both branches read m.nl.strNLPopularObjTypeContainers, so IsDutchAD does not
                    ' change the result.
                    Return TranslateOut(m.nl.strNLPopularObjTypeContainers)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Domain group properties that follow each read their own fields, so no two of them share
    ''' text unless the source fields hold the same value.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDomainLocalGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDomainLocalGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDomainLocalGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This reads a different field from strFrPopularObjTypeDomainLocalGroup. Changing one leaves
    ''' the other unchanged.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDomainLocalSecurityGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDomainLocalSecurityGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDomainLocalSecurityGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the DomainUniversalGroup field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDomainUniversalGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDomainUniversalGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDomainUniversalGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This field is separate from strFrPopularObjTypeDomainUniversalGroup.
    ''' strFrPopularObjTypeGlobalGroup and strFrPopularObjTypeDomainGlobalGroup are split the same
    ''' way.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUniversalGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeUniversalGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeUniversalGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The DomainGlobalGroup field pair, separate from the GlobalGroup property that follows.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDomainGlobalGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDomainGlobalGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDomainGlobalGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the GlobalGroup field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeGlobalGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeGlobalGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeGlobalGroup)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Neither branch passes through TranslateOut, and the non-Dutch branch reads m, not m.de.
    ''' strFrPopularObjTypeUsernames below does both differently: it translates in both branches and
    ''' reads m.de.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUsername() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return m.nl.strNLPopularObjTypeUsername
                Case Else

                    Return m.strNLPopularObjTypeUsername
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the plural Usernames field pair through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUsernames() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeUsernames)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeUsernames)
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypePolicies() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypePolicies)
                Case Else
                    ' Both branches read m.nl. The same holds for strFrPopularObjTypePrintQueues
                    ' and strFrPopularObjTypeComputers below, so none of the three changes with
                    ' IsDutchAD.
                    Return TranslateOut(m.nl.strNLPopularObjTypePolicies)
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrPopularObjTypePrintQueues() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypePrintQueues)
                Case Else
                    Return TranslateOut(m.nl.strNLPopularObjTypePrintQueues)
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrPopularObjTypeComputers() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeComputers)
                Case Else
                    Return TranslateOut(m.nl.strNLPopularObjTypeComputers)
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The Distribution and Security group types each read their own pair. Neither shares a field
    ''' with the Domain, Global or Universal group properties above.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDistributionGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDistributionGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDistributionGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the SecurityGroup field pair, translated in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeSecurityGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeSecurityGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeSecurityGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Separate from DomainLocalGroup, DomainGlobalGroup and DomainUniversalGroup, with its own
    ''' field on each source.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDomainGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDomainGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDomainGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The plural ProfileGroups entry, read through the standard lookup.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeProfileGroups() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeProfileGroups)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeProfileGroups)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The singular form, separate from strFrPopularObjTypeProfileGroups, with both branches
    ''' translated through TranslateOut.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeProfileGroup() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeProfileGroup)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeProfileGroup)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has its own field, separate from strFrPopularObjTypeObjects, read from m.nl or m.de by the
    ''' flag.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDelObjects() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeDelObjects)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeDelObjects)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The plural Objects entry, translated in both branches. Its singular form below does not use
    ''' the flag.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeObjects() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.nl.strNLPopularObjTypeObjects)
                Case Else


                    Return TranslateOut(m.de.strNLPopularObjTypeObjects)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Both branches read m.strNLPopularObjTypeObject, so IsDutchAD has no effect. The plural
    ''' strFrPopularObjTypeObjects above reads m.nl or m.de.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeObject() As String
        Get
            Select Case Helpers.AppHelper.IsDutchAD
                Case True
                    Return TranslateOut(m.strNLPopularObjTypeObject)
                Case Else


                    Return TranslateOut(m.strNLPopularObjTypeObject)
            End Select
        End Get
    End Property

End Module
End Namespace

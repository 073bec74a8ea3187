' Builds lookup tables that pair well-known security principals, Active Directory access rights
' and dynamic distribution list fields with their localized labels and descriptions. Each Shared
' function allocates a new ArrayList on every call and reads no fields of Arrs, so a caller can
' sort or change the returned list without affecting later calls. The four principal tables differ
' in size and in whether their entries are tied to a computer or domain. The five-argument
' AddKnownSids constructor builds the fixed lists. The seven-argument form also carries a computer
' or domain name and a flag, both chosen by the parameterised ArrKnownSids. ArrADGenericRights
' maps HomeRightsSets keys to System.DirectoryServices ActiveDirectoryRights values, and
' ArrDynamicDisList pairs field keys with filter strings.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Partial Public Class Arrs
    ''' <summary>
    ''' Tableau des noms de comptes spéciaux des AD locaux par SID.
    ''' </summary>
    Public Shared Function ArrTokenSidsBuiltin() As ArrayList
        ' Holds five entries, each built with the five-argument constructor,
        ' StringTableTwo.Message03 and True. The popular-name fields used here have no S-number
        ' suffix, unlike those in ArrKnownSids, so the two sets of AccountNameStrings members are
        ' not interchangeable when editing.
        Dim arrToken As New ArrayList
        ' The Everyone entry passes AltStringResources.Value001 as both its second and third
        ' arguments. The other four entries take their third argument from AccountNameStrings.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Everyone, AltStringResources.Value001, AltStringResources.Value001, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Dialup, AltStringResources.Value013, AccountNameStrings.strFrAccountPopularNameNTAuthorityDialup, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Network, AltStringResources.Value014, AccountNameStrings.strFrAccountPopularNameNTAuthorityNetwork, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.AuthenticatedUsers, AltStringResources.Value032, AccountNameStrings.strFrAccountPopularNameNTAuthorityAuthenticatedUsers, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.TerminalServerUsers, AltStringResources.Value023, AccountNameStrings.strFrAccountPopularNameNTAuthorityTerminalServerUsers, StringTableTwo.Message03, True))
        ' Returns the five entries in the order added: Everyone, Dialup, Network,
        ' AuthenticatedUsers and TerminalServerUsers.
        Return arrToken
    End Function
    ''' <summary>
    ''' Tableau des noms de comptes spéciaux des AD locaux par SID.
    ''' </summary>
    Public Shared Function ArrKnownSids(ByVal strComputer As String, ByVal sIsDomainController As Boolean, ByVal sAddDomain As AddDomain) As ArrayList
        ' These four locals receive their values from the branch below, and both branches assign
        ' all of them before any entry is built. Every entry in the list reads from them, so one
        ' branch decision shapes the whole table.
        Dim localstrComputer As String
        Dim localstrSidComputer As String
        Dim localstrComputerCreatorOwner As String
        Dim localsIsBuiltinComputer As Boolean
        ' In the domain controller branch, only sAddDomain.DomainName is read, so sAddDomain must
        ' not be Nothing when sIsDomainController is True or a NullReferenceException is thrown.
        ' In that branch strComputer is ignored. In the other branch sAddDomain is never touched,
        ' so Nothing is accepted there.
        If sIsDomainController Then
            localstrComputer = sAddDomain.DomainName
            localstrSidComputer = StringTableTwo.Message03
            ' Creator Owner gets its own value, kept apart from the value every other entry
            ' receives, so the distinction must be kept in both branches.
            localstrComputerCreatorOwner = StringTableTwo.Message02
            ' The flag passed as the seventh argument of every entry is True only in the domain
            ' controller branch.
            localsIsBuiltinComputer = True
        Else
            ' strComputer is used as given: an empty or Nothing value flows unchanged into every
            ' entry and into the group-name prefixes built further down.
            localstrComputer = strComputer
            localstrSidComputer = StringTableTwo.Message64
            ' In the non-controller branch, Creator Owner uses Message63 while the other entries
            ' use Message64, mirroring the Message02/Message03 split in the controller branch.
            localstrComputerCreatorOwner = StringTableTwo.Message63
            localsIsBuiltinComputer = False
        End If
        ' The list ends with 33 entries: 29 authority and well-known principals followed by four
        ' groups. The markers come in the same order as in the parameterless overload, so an entry
        ' added to one should be added at the matching position in the other.
        Dim arrToken As ArrayList
        arrToken = New ArrayList
        ' In this block of authority and well-known principals, every entry passes True as the
        ' sixth argument and the branch-selected name, value and flag as the last three.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NullAuthority, AltStringResources.Value002, AccountNameStrings.strFrAccountPopularNameNullAuthorityS10, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.WorldAuthority, AltStringResources.Value003, AccountNameStrings.strFrAccountPopularNameWorldAuthorityS11, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalAuthority, AltStringResources.Value004, AccountNameStrings.strFrAccountPopularNameLocalAuthorityS12, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorAuthority, AltStringResources.Value005, AccountNameStrings.strFrAccountPopularNameCreatorAuthorityS13, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NonUniqueAuthority, AltStringResources.Value006, AccountNameStrings.strFrAccountPopularNameNonuniqueAuthorityS14, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NTAuthority, AltStringResources.Value007, AccountNameStrings.strFrAccountPopularNameNTAuthorityS15, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Nobody, AltStringResources.Value008, AccountNameStrings.strFrAccountPopularNameNobodyS100, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        ' Everyone appears here with the S-suffixed popular name, and its second argument,
        ' AltStringResources.Value001, matches the one used in ArrTokenSidsBuiltin.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Everyone, AltStringResources.Value001, AccountNameStrings.strFrAccountPopularNameEveryoneS110, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        ' This is the only entry whose fourth argument is localstrComputerCreatorOwner rather than
        ' localstrSidComputer.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorOwner, AltStringResources.Value009, AccountNameStrings.strFrAccountPopularNameCreatorOwnerS130, localstrComputerCreatorOwner, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorGroup, AltStringResources.Value010, AccountNameStrings.strFrAccountPopularNameCreatorGroupS131, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorOwnerServer, AltStringResources.Value011, AccountNameStrings.strFrAccountPopularNameCreatorOwnerServerS132, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorGroupServer, AltStringResources.Value012, AccountNameStrings.strFrAccountPopularNameCreatorGroupServerS133, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        ' From Dialup through NetworkService, each entry pairs a LocalNameMarkers value with the
        ' AccountNameStrings member whose suffix carries the same number sequence. Keep marker and
        ' name aligned when reordering.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Dialup, AltStringResources.Value013, AccountNameStrings.strFrAccountPopularNameNTAuthorityDialupS151, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Network, AltStringResources.Value014, AccountNameStrings.strFrAccountPopularNameNTAuthorityNetworkS152, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Batch, AltStringResources.Value015, AccountNameStrings.strFrAccountPopularNameNTAuthorityBatchS153, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Interactive, AltStringResources.Value016, AccountNameStrings.strFrAccountPopularNameNTAuthorityInteractiveS154, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))

        ' The entries skip from Interactive to Service with no entry between them. The blank lines
        ' group the entries only visually and do not change their order.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Service, AltStringResources.Value017, AccountNameStrings.strFrAccountPopularNameNTAuthorityServiceS156, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.AnonymousLogon, AltStringResources.Value018, AccountNameStrings.strFrAccountPopularNameNTAuthorityAnonymousLogonS157, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Proxy, AltStringResources.Value019, AccountNameStrings.strFrAccountPopularNameNTAuthorityProxyS158, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.EnterpriseDomainControllers, AltStringResources.Value020, AccountNameStrings.strFrAccountPopularNameNTAuthorityEnterpriseDomainControllersS159, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Self, AltStringResources.Value021, AccountNameStrings.strFrAccountPopularNameNTAuthoritySelfS1510, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.AuthenticatedUsers, AltStringResources.Value032, AccountNameStrings.strFrAccountPopularNameNTAuthorityAuthenticatedUsersS1511, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.RestrictedCode, AltStringResources.Value022, AccountNameStrings.strFrAccountPopularNameNTAuthorityRestrictedCodeS1512, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.TerminalServerUsers, AltStringResources.Value023, AccountNameStrings.strFrAccountPopularNameNTAuthorityTerminalServerUsersS1513, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.ThisOrganization, AltStringResources.Value024, AccountNameStrings.strFrAccountPopularNameNTAuthorityThisOrganizationS1515, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Iusr, AltStringResources.Value025, AccountNameStrings.strFrAccountPopularNameNTAuthorityIUSRS1517, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))

        ' LocalSystem and Iusr both pass AltStringResources.Value025 as their second argument. Any
        ' lookup keyed on that argument alone would find two rows.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalSystem, AltStringResources.Value025, AccountNameStrings.strFrAccountPopularNameNTAuthoritySystemS1518, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalService, AltStringResources.Value026, AccountNameStrings.strFrAccountPopularNameNTAuthorityLocalServiceS1519, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NetworkService, AltStringResources.Value027, AccountNameStrings.strFrAccountPopularNameNTAuthorityNetworkServiceS1520, localstrSidComputer, localstrComputer, True, localsIsBuiltinComputer))

        ' For each group entry, the third argument is built by prefixing the computer or domain
        ' name chosen above. For example, with sIsDomainController False and strComputer "SRV01",
        ' the name is "SRV01" & strFrAccountPopularNameSlashAdministrators. These four entries
        ' pass False as the sixth argument.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Administrators, AltStringResources.Value028, localstrComputer & AccountNameStrings.strFrAccountPopularNameSlashAdministrators, localstrSidComputer, localstrComputer, False, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Users, AltStringResources.Value029, localstrComputer & AccountNameStrings.strFrAccountPopularNameSlashUsers, localstrSidComputer, localstrComputer, False, localsIsBuiltinComputer))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Guests, AltStringResources.Value030, localstrComputer & AccountNameStrings.strFrAccountPopularNameSlashGuests, localstrSidComputer, localstrComputer, False, localsIsBuiltinComputer))
        ' PowerUsers closes the list, so the four group entries always occupy the last four
        ' positions, indexes 29 to 32.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.PowerUsers, AltStringResources.Value031, localstrComputer & AccountNameStrings.strFrAccountPopularNameSlashPowerUsers, localstrSidComputer, localstrComputer, False, localsIsBuiltinComputer))
        ' The returned list is new for each call. Its contents depend only on the three parameters
        ' and the resource values read at call time.
        Return arrToken
    End Function
    ''' <summary>
    ''' Tableau des noms de comptes système.
    ''' </summary>
    Public Shared Function ArrKnownSids() As ArrayList
        ' Builds the same 33 markers in the same order as the parameterless-free overload, but
        ' with the five-argument constructor. No computer or domain name is stored, and the group
        ' names carry no prefix.
        Dim arrToken As ArrayList
        arrToken = New ArrayList
        ' Every entry here passes StringTableTwo.Message03 except Creator Owner, which passes
        ' Message02. This is the same split the domain controller branch of the other overload
        ' uses.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NullAuthority, AltStringResources.Value002, AccountNameStrings.strFrAccountPopularNameNullAuthorityS10, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.WorldAuthority, AltStringResources.Value003, AccountNameStrings.strFrAccountPopularNameWorldAuthorityS11, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalAuthority, AltStringResources.Value004, AccountNameStrings.strFrAccountPopularNameLocalAuthorityS12, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorAuthority, AltStringResources.Value005, AccountNameStrings.strFrAccountPopularNameCreatorAuthorityS13, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NonUniqueAuthority, AltStringResources.Value006, AccountNameStrings.strFrAccountPopularNameNonuniqueAuthorityS14, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NTAuthority, AltStringResources.Value007, AccountNameStrings.strFrAccountPopularNameNTAuthorityS15, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Nobody, AltStringResources.Value008, AccountNameStrings.strFrAccountPopularNameNobodyS100, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Everyone, AltStringResources.Value001, AccountNameStrings.strFrAccountPopularNameEveryoneS110, StringTableTwo.Message03, True))
        ' Creator Owner is again the only entry with Message02, matching the controller branch of
        ' the parameterised overload.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorOwner, AltStringResources.Value009, AccountNameStrings.strFrAccountPopularNameCreatorOwnerS130, StringTableTwo.Message02, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorGroup, AltStringResources.Value010, AccountNameStrings.strFrAccountPopularNameCreatorGroupS131, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorOwnerServer, AltStringResources.Value011, AccountNameStrings.strFrAccountPopularNameCreatorOwnerServerS132, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorGroupServer, AltStringResources.Value012, AccountNameStrings.strFrAccountPopularNameCreatorGroupServerS133, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Dialup, AltStringResources.Value013, AccountNameStrings.strFrAccountPopularNameNTAuthorityDialupS151, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Network, AltStringResources.Value014, AccountNameStrings.strFrAccountPopularNameNTAuthorityNetworkS152, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Batch, AltStringResources.Value015, AccountNameStrings.strFrAccountPopularNameNTAuthorityBatchS153, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Interactive, AltStringResources.Value016, AccountNameStrings.strFrAccountPopularNameNTAuthorityInteractiveS154, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Service, AltStringResources.Value017, AccountNameStrings.strFrAccountPopularNameNTAuthorityServiceS156, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.AnonymousLogon, AltStringResources.Value018, AccountNameStrings.strFrAccountPopularNameNTAuthorityAnonymousLogonS157, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Proxy, AltStringResources.Value019, AccountNameStrings.strFrAccountPopularNameNTAuthorityProxyS158, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.EnterpriseDomainControllers, AltStringResources.Value020, AccountNameStrings.strFrAccountPopularNameNTAuthorityEnterpriseDomainControllersS159, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Self, AltStringResources.Value021, AccountNameStrings.strFrAccountPopularNameNTAuthoritySelfS1510, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.AuthenticatedUsers, AltStringResources.Value032, AccountNameStrings.strFrAccountPopularNameNTAuthorityAuthenticatedUsersS1511, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.RestrictedCode, AltStringResources.Value022, AccountNameStrings.strFrAccountPopularNameNTAuthorityRestrictedCodeS1512, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.TerminalServerUsers, AltStringResources.Value023, AccountNameStrings.strFrAccountPopularNameNTAuthorityTerminalServerUsersS1513, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.ThisOrganization, AltStringResources.Value024, AccountNameStrings.strFrAccountPopularNameNTAuthorityThisOrganizationS1515, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Iusr, AltStringResources.Value025, AccountNameStrings.strFrAccountPopularNameNTAuthorityIUSRS1517, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalSystem, AltStringResources.Value025, AccountNameStrings.strFrAccountPopularNameNTAuthoritySystemS1518, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalService, AltStringResources.Value026, AccountNameStrings.strFrAccountPopularNameNTAuthorityLocalServiceS1519, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NetworkService, AltStringResources.Value027, AccountNameStrings.strFrAccountPopularNameNTAuthorityNetworkServiceS1520, StringTableTwo.Message03, True))

        ' The group entries use the unprefixed AccountNameStrings names and pass False as the
        ' fifth argument. In the 29 entries above them, that argument is True.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Administrators, AltStringResources.Value028, AccountNameStrings.strFrAccountPopularNameAdministrators, StringTableTwo.Message03, False))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Users, AltStringResources.Value029, AccountNameStrings.strFrAccountPopularNameUsers, StringTableTwo.Message03, False))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Guests, AltStringResources.Value030, AccountNameStrings.strFrAccountPopularNameGuests, StringTableTwo.Message03, False))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.PowerUsers, AltStringResources.Value031, AccountNameStrings.strFrAccountPopularNamePowerUsers, StringTableTwo.Message03, False))
        ' Returns 33 entries, indexes 0 to 32, with the four groups last.
        Return arrToken
    End Function
    ''' <summary>
    ''' Permet de lister les SIDS utilises pour les Foreign Security Principals (connues ou pas)
    ''' </summary>
    Public Shared Function ArrKnownForeignPrincipals() As ArrayList
        ' Holds 29 entries: the first 29 of the parameterless ArrKnownSids, in the same order and
        ' with the same arguments. The four group entries Administrators, Users, Guests and
        ' PowerUsers are left out, so every entry here passes True.
        Dim arrToken As ArrayList
        arrToken = New ArrayList
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NullAuthority, AltStringResources.Value002, AccountNameStrings.strFrAccountPopularNameNullAuthorityS10, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.WorldAuthority, AltStringResources.Value003, AccountNameStrings.strFrAccountPopularNameWorldAuthorityS11, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalAuthority, AltStringResources.Value004, AccountNameStrings.strFrAccountPopularNameLocalAuthorityS12, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorAuthority, AltStringResources.Value005, AccountNameStrings.strFrAccountPopularNameCreatorAuthorityS13, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NonUniqueAuthority, AltStringResources.Value006, AccountNameStrings.strFrAccountPopularNameNonuniqueAuthorityS14, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NTAuthority, AltStringResources.Value007, AccountNameStrings.strFrAccountPopularNameNTAuthorityS15, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Nobody, AltStringResources.Value008, AccountNameStrings.strFrAccountPopularNameNobodyS100, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Everyone, AltStringResources.Value001, AccountNameStrings.strFrAccountPopularNameEveryoneS110, StringTableTwo.Message03, True))
        ' As in the other fixed lists, Creator Owner is the only entry built with
        ' StringTableTwo.Message02.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorOwner, AltStringResources.Value009, AccountNameStrings.strFrAccountPopularNameCreatorOwnerS130, StringTableTwo.Message02, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorGroup, AltStringResources.Value010, AccountNameStrings.strFrAccountPopularNameCreatorGroupS131, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorOwnerServer, AltStringResources.Value011, AccountNameStrings.strFrAccountPopularNameCreatorOwnerServerS132, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.CreatorGroupServer, AltStringResources.Value012, AccountNameStrings.strFrAccountPopularNameCreatorGroupServerS133, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Dialup, AltStringResources.Value013, AccountNameStrings.strFrAccountPopularNameNTAuthorityDialupS151, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Network, AltStringResources.Value014, AccountNameStrings.strFrAccountPopularNameNTAuthorityNetworkS152, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Batch, AltStringResources.Value015, AccountNameStrings.strFrAccountPopularNameNTAuthorityBatchS153, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Interactive, AltStringResources.Value016, AccountNameStrings.strFrAccountPopularNameNTAuthorityInteractiveS154, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Service, AltStringResources.Value017, AccountNameStrings.strFrAccountPopularNameNTAuthorityServiceS156, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.AnonymousLogon, AltStringResources.Value018, AccountNameStrings.strFrAccountPopularNameNTAuthorityAnonymousLogonS157, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.Proxy, AltStringResources.Value019, AccountNameStrings.strFrAccountPopularNameNTAuthorityProxyS158, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.EnterpriseDomainControllers, AltStringResources.Value020, AccountNameStrings.strFrAccountPopularNameNTAuthorityEnterpriseDomainControllersS159, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Self, AltStringResources.Value021, AccountNameStrings.strFrAccountPopularNameNTAuthoritySelfS1510, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.AuthenticatedUsers, AltStringResources.Value032, AccountNameStrings.strFrAccountPopularNameNTAuthorityAuthenticatedUsersS1511, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.RestrictedCode, AltStringResources.Value022, AccountNameStrings.strFrAccountPopularNameNTAuthorityRestrictedCodeS1512, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.TerminalServerUsers, AltStringResources.Value023, AccountNameStrings.strFrAccountPopularNameNTAuthorityTerminalServerUsersS1513, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.ThisOrganization, AltStringResources.Value024, AccountNameStrings.strFrAccountPopularNameNTAuthorityThisOrganizationS1515, StringTableTwo.Message03, True))

        arrToken.Add(New AddKnownSids(LocalNameMarkers.Iusr, AltStringResources.Value025, AccountNameStrings.strFrAccountPopularNameNTAuthorityIUSRS1517, StringTableTwo.Message03, True))

        ' LocalSystem again shares AltStringResources.Value025 with the Iusr entry above it.
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalSystem, AltStringResources.Value025, AccountNameStrings.strFrAccountPopularNameNTAuthoritySystemS1518, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.LocalService, AltStringResources.Value026, AccountNameStrings.strFrAccountPopularNameNTAuthorityLocalServiceS1519, StringTableTwo.Message03, True))
        arrToken.Add(New AddKnownSids(LocalNameMarkers.NetworkService, AltStringResources.Value027, AccountNameStrings.strFrAccountPopularNameNTAuthorityNetworkServiceS1520, StringTableTwo.Message03, True))
        ' The list ends at NetworkService, so its last index is 28.
        Return arrToken
    End Function
    ''' <summary>
    ''' Tableau des permissions AD.
    ''' </summary>
    Public Shared Function ArrADGenericRights() As ArrayList
        ' Holds 19 entries, each combining a HomeRightsSets key, a localized short name, one
        ' ActiveDirectoryRights value and a localized description. ActiveDirectoryRights is a
        ' flags enumeration, so composite values in the first rows overlap the single-bit values
        ' in later rows.
        Dim arrToken As ArrayList
        arrToken = New ArrayList
        ' GenericAll equals 983551 and includes every standard and object-specific bit of the
        ' later rows except AccessSystemSecurity. A lookup that tests a mask with And therefore
        ' matches this row together with most of the rows below.
        arrToken.Add(New AddRight(HomeRightsSets.FullControl, SecurityPopularStrings.strFrSecurityPopularFullControl, ActiveDirectoryRights.GenericAll, InterfaceStrings3.strFrInterfaceTherighttocreateordeletechildren))
        ' GenericRead equals 131220, which is ReadControl 131072 plus ListObject 128 plus
        ' ReadProperty 16 plus ListChildren 4. A mask of GenericRead therefore also satisfies the
        ' ListContents, ReadAllProperties, ReadPermissions and ListObject rows.
        arrToken.Add(New AddRight(HomeRightsSets.ReadAll, SecurityPopularStrings.strFrSecurityPopularReadAll, ActiveDirectoryRights.GenericRead, InterfaceStrings3.strFrInterfaceTherighttoreadpermissionsonthisobjectread))
        ' GenericWrite equals 131112, which is ReadControl 131072 plus WriteProperty 32 plus Self
        ' 8. It overlaps the WriteAllProperties, AllValidatedWrites and ReadPermissions rows.
        arrToken.Add(New AddRight(HomeRightsSets.WriteAll, SecurityPopularStrings.strFrSecurityPopularWriteAll, ActiveDirectoryRights.GenericWrite, InterfaceStrings3.strFrInterfaceTherighttoreadpermissionsonthisobjectwrite))
        ' The HomeRightsSets key in this row is named ReadControl, but the right it carries is
        ' GenericExecute, which is 131076 (ReadControl plus ListChildren). Go by the paired enum
        ' value rather than by the key name when matching rows.
        arrToken.Add(New AddRight(HomeRightsSets.ReadControl, SecurityPopularStrings.strFrSecurityPopularReadControl, ActiveDirectoryRights.GenericExecute, InterfaceStrings3.strFrInterfaceTherighttoreadpermissionsonandlistthecontent))
        arrToken.Add(New AddRight(HomeRightsSets.ListContents, SecurityPopularStrings.strFrSecurityPopularListContents, ActiveDirectoryRights.ListChildren, InterfaceStrings3.strFrInterfaceTherighttolistchildrenofthisobjectObjectVisibility))
        arrToken.Add(New AddRight(HomeRightsSets.ReadAllProperties, SecurityPopularStrings.strFrSecurityPopularReadAllProperties, ActiveDirectoryRights.ReadProperty, InterfaceStrings3.strFrInterfaceTherighttoreadpropertiesoftheobject))
        arrToken.Add(New AddRight(HomeRightsSets.WriteAllProperties, SecurityPopularStrings.strFrSecurityPopularWriteAllProperties, ActiveDirectoryRights.WriteProperty, InterfaceStrings3.strFrInterfaceTherighttowritepropertiesoftheobject))
        ' Delete is the standard right 65536 and DeleteTree on the next row is 64. They are
        ' separate bits, so holding one does not imply holding the other.
        arrToken.Add(New AddRight(HomeRightsSets.DeleteObject, SecurityPopularStrings.strFrSecurityPopularDelete, ActiveDirectoryRights.Delete, InterfaceStrings3.strFrInterfaceTherighttodeletetheobject))
        arrToken.Add(New AddRight(HomeRightsSets.DeleteSubtree, SecurityPopularStrings.strFrSecurityPopularDeleteSubtree, ActiveDirectoryRights.DeleteTree, InterfaceStrings3.strFrInterfaceTherighttodeleteallchildrenofthisobjectregardless))
        ' Here the key ReadPermissions carries ActiveDirectoryRights.ReadControl, 131072. This bit
        ' is also part of GenericRead, GenericWrite and GenericExecute above.
        arrToken.Add(New AddRight(HomeRightsSets.ReadPermissions, SecurityPopularStrings.strFrSecurityPopularReadPermissions, ActiveDirectoryRights.ReadControl, InterfaceStrings3.strFrInterfaceTherighttoreaddatafromthesecuritydescriptor))
        arrToken.Add(New AddRight(HomeRightsSets.ModifyPermissions, SecurityPopularStrings.strFrSecurityPopularModifyPermissions, ActiveDirectoryRights.WriteDacl, InterfaceStrings3.strFrInterfaceTherighttomodifytheDACLintheobjectsecuritydescriptor))
        arrToken.Add(New AddRight(HomeRightsSets.ModifyOwner, SecurityPopularStrings.strFrSecurityPopularModifyOwner, ActiveDirectoryRights.WriteOwner, InterfaceStrings3.strFrInterfaceTherighttoassumeownershipoftheobjectTheusermustbe))
        ' The AllValidatedWrites key is paired with ActiveDirectoryRights.Self, 8, and
        ' AllExtendedRights with ExtendedRight, 256. Both apply to all validated writes or
        ' extended rights only when the access rule carries no object type.
        arrToken.Add(New AddRight(HomeRightsSets.AllValidatedWrites, SecurityPopularStrings.strFrSecurityPopularAllValidatedWrites, ActiveDirectoryRights.Self, InterfaceStrings3.strFrInterfaceTherighttoperformanoperationthatiscontrolledbyavalidated))
        arrToken.Add(New AddRight(HomeRightsSets.AllExtendedRights, SecurityPopularStrings.strFrSecurityPopularAllExtendedRights, ActiveDirectoryRights.ExtendedRight, InterfaceStrings3.strFrInterfaceAcustomizedcontrolaccessright))
        arrToken.Add(New AddRight(HomeRightsSets.CreateAllChildObjects, SecurityPopularStrings.strFrSecurityPopularCreateAllChildObjects, ActiveDirectoryRights.CreateChild, InterfaceStrings3.strFrInterfaceTherighttocreatechildrenoftheobject))
        arrToken.Add(New AddRight(HomeRightsSets.DeleteAllChildObjects, SecurityPopularStrings.strFrSecurityPopularDeleteAllChildObjects, ActiveDirectoryRights.DeleteChild, InterfaceStrings3.strFrInterfaceTherighttodeletechildrenoftheobject))
        ' ListObject is 128, distinct from ListChildren (4) in the ListContents row, although both
        ' descriptions concern object visibility.
        arrToken.Add(New AddRight(HomeRightsSets.ListObject, SecurityPopularStrings.strFrSecurityPopularListObject, ActiveDirectoryRights.ListObject, InterfaceStrings3.strFrInterfaceTherighttolistaparticularobjectObjectVisibility))
        arrToken.Add(New AddRight(HomeRightsSets.Synchronize, SecurityPopularStrings.strFrSecurityPopularSynchronize, ActiveDirectoryRights.Synchronize, InterfaceStrings3.strFrInterfaceTherighttousetheobjectforsynchronizationThisrightenablesathread))
        ' AccessSystemSecurity is 16777216, which lies outside GenericAll. This makes it the only
        ' row that no composite value at the top of the list covers.
        arrToken.Add(New AddRight(HomeRightsSets.AccessSystemSecurity, SecurityPopularStrings.strFrSecurityPopularAccessSystemSecurity, ActiveDirectoryRights.AccessSystemSecurity, InterfaceStrings3.strFrInterfaceTherighttogetorsettheSACLintheobjectsecuritydescriptor))
        ' Returns the 19 rights in the order added. Any caller that picks the first matching row
        ' will see the composite rows before the single-bit ones.
        Return arrToken
    End Function
    ''' <summary>
    ''' Tableau des champs utilisés dans la requête des listes dynamiques.
    ''' </summary>
    Public Shared Function ArrDynamicDisList() As ArrayList
        ' Holds 18 entries: state or province, department and company, followed by extension
        ' attributes 1 through 15. Each entry pairs a display label and a query description with a
        ' DynamicListFields key and filter.
        Dim arrToken As ArrayList
        arrToken = New ArrayList
        ' The first argument is itself an AddProp built only from the localized label. It is
        ' wrapped in an outer AddProp that adds the query text, the field key and the filter.
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrStateprovince), ExchangeQueryStrings.strFrExchangeQueryNodeRecipientisinaStateorProvince, DynamicListFields.StateOrProvinceKey, DynamicListFields.StateOrProvinceFilter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrDepartment), ExchangeQueryStrings.strFrExchangeQueryNodeRecipientisinaDepartment, DynamicListFields.DepartmentKey, DynamicListFields.DepartmentFilter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrCompany), ExchangeQueryStrings.strFrExchangeQueryNodeRecipientisinaCompany, DynamicListFields.CompanyKey, DynamicListFields.CompanyFilter))
        ' For attributes 1 to 15, the LocalizedStrings, ExchangeQueryStrings and DynamicListFields
        ' members share the same number within a row. A row that mixes numbers would pair one
        ' attribute's label with another attribute's filter.
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute1), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute1equalsValue, DynamicListFields.ExtensionAttribute1Key, DynamicListFields.ExtensionAttribute1Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute2), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute2equalsValue, DynamicListFields.ExtensionAttribute2Key, DynamicListFields.ExtensionAttribute2Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute3), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute3equalsValue, DynamicListFields.ExtensionAttribute3Key, DynamicListFields.ExtensionAttribute3Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute4), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute4equalsValue, DynamicListFields.ExtensionAttribute4Key, DynamicListFields.ExtensionAttribute4Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute5), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute5equalsValue, DynamicListFields.ExtensionAttribute5Key, DynamicListFields.ExtensionAttribute5Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute6), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute6equalsValue, DynamicListFields.ExtensionAttribute6Key, DynamicListFields.ExtensionAttribute6Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute7), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute7equalsValue, DynamicListFields.ExtensionAttribute7Key, DynamicListFields.ExtensionAttribute7Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute8), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute8equalsValue, DynamicListFields.ExtensionAttribute8Key, DynamicListFields.ExtensionAttribute8Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute9), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute9equalsValue, DynamicListFields.ExtensionAttribute9Key, DynamicListFields.ExtensionAttribute9Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute10), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute10equalsValue, DynamicListFields.ExtensionAttribute10Key, DynamicListFields.ExtensionAttribute10Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute11), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute11equalsValue, DynamicListFields.ExtensionAttribute11Key, DynamicListFields.ExtensionAttribute11Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute12), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute12equalsValue, DynamicListFields.ExtensionAttribute12Key, DynamicListFields.ExtensionAttribute12Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute13), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute13equalsValue, DynamicListFields.ExtensionAttribute13Key, DynamicListFields.ExtensionAttribute13Filter))
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute14), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute14equalsValue, DynamicListFields.ExtensionAttribute14Key, DynamicListFields.ExtensionAttribute14Filter))
        ' extensionAttribute15 is the last field, so the list's indexes run from 0 to 17.
        arrToken.Add(New AddProp(New AddProp(LocalizedStrings.strFrextensionAttribute15), ExchangeQueryStrings.strFrExchangeQueryNodeCustomAttribute15equalsValue, DynamicListFields.ExtensionAttribute15Key, DynamicListFields.ExtensionAttribute15Filter))
        ' Each call returns a new list of 18 entries. The three named fields always come before
        ' the 15 extension attributes.
        Return arrToken
    End Function
End Class
End Namespace

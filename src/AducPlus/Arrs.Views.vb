' Builds the ordered column lists for result views, one shared function per kind of result:
' directory objects, local accounts, folders, processes, services and event log entries. Each
' function makes a new ArrayList of AddProp entries on every call and returns it, so a caller can
' change its copy without affecting later calls. Only ArrAdView varies. It marks group headers
' with a True second argument, and it reads Helpers.AppHelper settings and CurrentRoot.IsExchange
' to add or drop whole blocks. The other five lists never change in content or order. Labels come
' from LocalizedStrings, AdNames and WmiLabels.
Option Strict Off
Option Explicit On

Imports System.Collections
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports Localization

Namespace AducPlus
Partial Public Class Arrs

    ''' <summary>
    ''' Builds the ordered column list for directory search results. List order is column order.
    ''' Entries made with True are group headers, and the items that follow a header, up to the next
    ''' header, are its sub-items. Settings are read on every call, so each call returns a new list
    ''' that matches the settings at that moment.
    ''' </summary>
    Public Shared Function ArrAdView() As ArrayList
        'AD search results property order is set here
        Dim props As New ArrayList
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdNaming, True))
        ' Items are tied to a group only by where they sit after its header. A new item must go
        ' after the intended header and before the next one. Placed elsewhere, it lands in a
        ' different group.
        props.Add(New AddProp(LocalizedStrings.strFrAdName))
        ' An entry made with one argument is a plain sub-item; only the True form opens a group.
        ' Nothing before the access token block depends on a setting, so these positions never
        ' move: the naming header is index 0, its ten items fill indexes 1 to 10, and the SID
        ' header lands at index 11.
        props.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
        props.Add(New AddProp(LocalizedStrings.strFrDisplayName))
        props.Add(New AddProp(LocalizedStrings.strFrUserLogonName))
        props.Add(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix))
        props.Add(New AddProp(LocalizedStrings.strFrUserPrincipalName))
        props.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
        props.Add(New AddProp(LocalizedStrings.strFrFirstName))
        props.Add(New AddProp(LocalizedStrings.strFrInitials))
        props.Add(New AddProp(LocalizedStrings.strFrLastname))
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdSID, True))
        ' The SID group is always four entries, at indexes 11 to 14. It is the last group whose
        ' position never changes. From index 15 on, positions depend on the access token setting
        ' and on the settings after it.
        props.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        props.Add(New AddProp(LocalizedStrings.strFrSIDHistory))
        props.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
        'Has SubItems
        If Not Helpers.AppHelper.SettingDisableAccessToken Then
            ' The access token header sits inside the If, so when the setting is on, the whole
            ' group is left out, header included. Every entry after it then moves seven places
            ' toward the front.
            props.Add(New AddProp(AdNames.strFrAdAccessToken, True))
            ' These six items are added again in the generated group under the same setting.
            ' Turning the access token setting on therefore removes thirteen entries in all: the
            ' header and six items here, plus six there.
            props.Add(New AddProp(LocalizedStrings.strFrSidsInToken))
            props.Add(New AddProp(LocalizedStrings.strFrSIDsInTokenAsSamAccountNames))
            props.Add(New AddProp(LocalizedStrings.strFrSidsInTokenAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrSidHistorySIDsInToken))
            props.Add(New AddProp(LocalizedStrings.strFrSidHistorySIDsInTokenAsSamAccountNames))
            props.Add(New AddProp(LocalizedStrings.strFrSidHistorySIDsInTokenAsNumber))
        End If
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdType, True))
        ' Worked example of the shift: with the access token block present, the Type header is at
        ' index 22. With the block absent it is at index 15, because its seven entries are gone.
        props.Add(New AddProp(LocalizedStrings.strFrType))
        props.Add(New AddProp(LocalizedStrings.strFrGroupType))
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrADAdLocation, True))
        ' The location group has five entries, header included, and follows Type directly. Nothing
        ' between the two groups is conditional.
        props.Add(New AddProp(LocalizedStrings.strFrADLocation))
        props.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
        props.Add(New AddProp(LocalizedStrings.strFrLastKnownParent))
        props.Add(New AddProp(LocalizedStrings.strFrLocation))
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdMembership, True))
        ' These three items come before the optional block. Under every setting, the membership
        ' header is therefore followed by the same first three columns.
        props.Add(New AddProp(LocalizedStrings.strFrAdMembers))
        props.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
        props.Add(New AddProp(LocalizedStrings.strFrPrimaryGroup))
        ' Only the effective-membership items depend on the setting. The membership header and the
        ' three plain items always appear, so this group has 3 items with the setting on and 13
        ' with it off.
        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            ' The same ten effective-membership items are added again in the generated group under
            ' this same setting, so turning it on drops twenty entries from the list.
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMemberships))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembershipsAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveSecGroupMemberships))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveSecGroupMembershipsAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveDisGroupMemberships))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveDisGroupMembershipsAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembers))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembersAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembersInclude))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembersIncludeAsNumber))
        End If
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdManager, True))
        ' The manager group is five entries, header included. With every optional block present it
        ' sits at indexes 44 to 48.
        props.Add(New AddProp(LocalizedStrings.strFrManager))
        props.Add(New AddProp(LocalizedStrings.strFrManagedBy))
        props.Add(New AddProp(LocalizedStrings.strFrManagerCanUpdate))
        props.Add(New AddProp(LocalizedStrings.strFrManagedObjects))
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdDomainForest, True))
        ' The domain and forest group has ten items and no setting check. With every optional
        ' block present its header is index 49.
        props.Add(New AddProp(LocalizedStrings.strFrDomainNetBiosName))
        props.Add(New AddProp(LocalizedStrings.strFrDomainDNSName))
        props.Add(New AddProp(LocalizedStrings.strFrDomainName))
        props.Add(New AddProp(LocalizedStrings.strFrDomainState))
        props.Add(New AddProp(LocalizedStrings.strFrForestName))
        props.Add(New AddProp(LocalizedStrings.strFrForestState))
        props.Add(New AddProp(LocalizedStrings.strFrNTMixedDomain))
        props.Add(New AddProp(LocalizedStrings.strFrUPNSuffixes))
        props.Add(New AddProp(LocalizedStrings.strFrMinimalPasswordLength))
        props.Add(New AddProp(LocalizedStrings.strFrFlatName))
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdProfileHome, True))
        props.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))
        props.Add(New AddProp(LocalizedStrings.strFrHomeDrive))
        ' The header, home directory and home drive always appear. Only the share details depend
        ' on this setting.
        If Not Helpers.AppHelper.SettingDisableHomeShareProps Then
            ' These thirteen items pair one to one, in the same order, with the profile block
            ' below. Both blocks are added again in the generated group, so keeping them in step
            ' means editing four places.
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveSize))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveServer))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveLocalPath))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveIsSharedasUsername))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveIsSharedasDirectoryName))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDirectoryNameexistsasShare))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareName))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareRights))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDirectoryOtherShares))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDirectoryAllShares))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareComment))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareAllowMaximum))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareMaximumAllowed))
        End If
        ' Profile path and logon script are always present and sit between the two optional
        ' blocks. The group therefore holds 4 items when both share settings disable their blocks
        ' and 30 when neither does.
        props.Add(New AddProp(LocalizedStrings.strFrProfilepath))
        props.Add(New AddProp(LocalizedStrings.strFrLogonscript))
        ' This setting is checked on its own, apart from the home share setting, so either detail
        ' block can appear without the other. With only this setting disabling its block, the
        ' group holds 17 items: 2 + 13 + 2.
        If Not Helpers.AppHelper.SettingDisableProfileShareProps Then
            props.Add(New AddProp(LocalizedStrings.strFrProfileSize))
            props.Add(New AddProp(LocalizedStrings.strFrProfileServer))
            props.Add(New AddProp(LocalizedStrings.strFrProfileLocalPath))
            props.Add(New AddProp(LocalizedStrings.strFrProfileIsSharedasUsername))
            props.Add(New AddProp(LocalizedStrings.strFrProfileIsSharedasDirectoryName))
            props.Add(New AddProp(LocalizedStrings.strFrProfileNameexistsasShare))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareName))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareRights))
            props.Add(New AddProp(LocalizedStrings.strFrProfileOtherShares))
            props.Add(New AddProp(LocalizedStrings.strFrProfileAllShares))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareComment))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareAllowMaximum))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareMaximumAllowed))
        End If
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdPolicy, True))
        ' The policy group is two fixed items. With every optional block present its header is
        ' index 91, right after the last profile share item at 90.
        props.Add(New AddProp(LocalizedStrings.strFrPolicyDisplayName))
        props.Add(New AddProp(LocalizedStrings.strFrgPCFileSysPath))
        'Has Subitems
        props.Add(New AddProp(AdNames.strFrAdOffice, True))
        ' Email is listed again under the user header and the Exchange header. Each copy is a
        ' separate entry, so removing one leaves the others in place.
        props.Add(New AddProp(LocalizedStrings.strFrEmail))
        ' The office group holds 22 items and, like the user, computer and printer groups after
        ' it, never depends on a setting. With every optional block present its header is index
        ' 94.
        props.Add(New AddProp(LocalizedStrings.strFrEmployeeID))
        props.Add(New AddProp(LocalizedStrings.strFrDescription))
        props.Add(New AddProp(LocalizedStrings.strFrOffice))
        props.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
        props.Add(New AddProp(LocalizedStrings.strFrMobile))
        props.Add(New AddProp(LocalizedStrings.strFrHomePhone))
        props.Add(New AddProp(LocalizedStrings.strFrIPPhone))
        props.Add(New AddProp(LocalizedStrings.strFrFax))
        props.Add(New AddProp(LocalizedStrings.strFrPager))
        props.Add(New AddProp(LocalizedStrings.strFrStreetAddress))
        props.Add(New AddProp(LocalizedStrings.strFrStreet))
        props.Add(New AddProp(LocalizedStrings.strFrPOBox))
        props.Add(New AddProp(LocalizedStrings.strFrCity))
        props.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
        props.Add(New AddProp(LocalizedStrings.strFrPostalCode))
        props.Add(New AddProp(LocalizedStrings.strFrStateprovince))
        props.Add(New AddProp(LocalizedStrings.strFrAdState))
        props.Add(New AddProp(LocalizedStrings.strFrCountry))
        props.Add(New AddProp(LocalizedStrings.strFrDepartment))
        props.Add(New AddProp(LocalizedStrings.strFrCompany))
        props.Add(New AddProp(LocalizedStrings.strFrTitle))
        'Has Subitems
        props.Add(New AddProp(AdNames.strFrAdUser, True))
        ' The user group holds twelve items. With every optional block present its header is index
        ' 117, and the computer header follows at 130.
        props.Add(New AddProp(LocalizedStrings.strFrEmail))
        props.Add(New AddProp(LocalizedStrings.strFrAccountExpires))
        props.Add(New AddProp(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon))
        props.Add(New AddProp(LocalizedStrings.strFrPasswordneverexpires))
        props.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
        props.Add(New AddProp(LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon))
        props.Add(New AddProp(LocalizedStrings.strFrAccountissensitiveandcannotbedelegated))
        props.Add(New AddProp(LocalizedStrings.strFrUseDESencryptiontypesforthisaccount))
        props.Add(New AddProp(LocalizedStrings.strFrDonotrequirekerberospreauthentication))
        ' Locked out is also a column in the local account list built by ArrSamView, and both
        ' lists use the same LocalizedStrings label.
        props.Add(New AddProp(LocalizedStrings.strFrLockedout))
        props.Add(New AddProp(LocalizedStrings.strFrPasswordLastSet))
        props.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
        'Has Subitems
        props.Add(New AddProp(AdNames.strFrAdComputer, True))
        ' Saved user and IP address are repeated in the generated group near the end. Location
        ' also appears under the location and printer headers.
        props.Add(New AddProp(LocalizedStrings.strFrSavedUser))
        props.Add(New AddProp(LocalizedStrings.strFrIPAddress))
        props.Add(New AddProp(LocalizedStrings.strFrDNSHostName))
        props.Add(New AddProp(LocalizedStrings.strFrLocation))
        props.Add(New AddProp(LocalizedStrings.strFrIsCriticalSystemObject))
        props.Add(New AddProp(LocalizedStrings.strFrOperatingSystem))
        props.Add(New AddProp(LocalizedStrings.strFrOSVersion))
        props.Add(New AddProp(LocalizedStrings.strFrOSServicepack))
        ' These last three items repeat the disabled, password last set and dial-in entries of the
        ' user group. Each group keeps its own separate copy.
        props.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
        props.Add(New AddProp(LocalizedStrings.strFrPasswordLastSet))
        props.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
        'Has Subitems
        props.Add(New AddProp(AdNames.strFrAdPrinter, True))
        ' The printer group has nine items and closes the run of groups that never depend on a
        ' setting. With every optional block present its header is index 142.
        props.Add(New AddProp(LocalizedStrings.strFrPrinterName))
        props.Add(New AddProp(LocalizedStrings.strFrLocation))
        props.Add(New AddProp(LocalizedStrings.strFrPrintServer))
        props.Add(New AddProp(LocalizedStrings.strFrPrinterUNCpad))
        props.Add(New AddProp(LocalizedStrings.strFrPortName))
        props.Add(New AddProp(LocalizedStrings.strFrPrintLanguage))
        props.Add(New AddProp(LocalizedStrings.strFrPrintCollate))
        props.Add(New AddProp(LocalizedStrings.strFrKeepPrintedJobs))
        props.Add(New AddProp(LocalizedStrings.strFrDuplexSupported))
        'Has Subitems
        If Not Helpers.AppHelper.SettingDisableExchange Then
            ' This check is nested inside the setting check, so CurrentRoot.IsExchange is read
            ' only when Exchange is not disabled. When the setting disables Exchange, CurrentRoot
            ' is not touched here.
            If Helpers.AppHelper.CurrentRoot.IsExchange Then
                ' This block adds two headers, so the dynamic distribution list group and the
                ' Exchange group always appear or vanish together.
                props.Add(New AddProp(AdNames.strFrAdDynamicDistributionList, True))
                ' With Exchange present, these five items sit at indexes 153 to 157, right after
                ' the dynamic distribution list header at 152.
                props.Add(New AddProp(LocalizedStrings.strFrDynListRecipients))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLBaseDN))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLFilter))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilter))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilterMetadata))
                ' The five dynamic list items above appear again inside this group further down.
                ' Both copies depend on the same two checks.
                props.Add(New AddProp(AdNames.strFrAdExchange, True))
                ' The Exchange group adds 61 items after its header, so the whole block
                ' contributes 68 entries. When Exchange is disabled or absent, the strFrRadia
                ' header moves up from index 220 to 152.
                props.Add(New AddProp(LocalizedStrings.strFrmsExchMailboxGuid))
                props.Add(New AddProp(LocalizedStrings.strFrmsexchVersion))
                props.Add(New AddProp(LocalizedStrings.strFrMailboxSize))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchPoliciesIncluded))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientDisplayType))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientTypeDetails))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchUserAccountControl))
                props.Add(New AddProp(LocalizedStrings.strFrEmail))
                props.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
                props.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
                props.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
                props.Add(New AddProp(LocalizedStrings.strFrAlias))
                props.Add(New AddProp(LocalizedStrings.strFrMailboxLocation))
                props.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
                props.Add(New AddProp(LocalizedStrings.strFrExchangeServer))
                props.Add(New AddProp(LocalizedStrings.strFrExpansionservername))
                props.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
                props.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
                props.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
                props.Add(New AddProp(LocalizedStrings.strFrUsemailboxstoredefaults))
                props.Add(New AddProp(LocalizedStrings.strFrIssuewarningatKB))
                props.Add(New AddProp(LocalizedStrings.strFrProhibitsendatKB))
                props.Add(New AddProp(LocalizedStrings.strFrProhibitsendandreceiveatKB))
                props.Add(New AddProp(LocalizedStrings.strFrKeepdeleteditemsfordays))
                props.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
                props.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
                props.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
                props.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
                props.Add(New AddProp(LocalizedStrings.strFrSendingmessagesize))
                props.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
                props.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
                props.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
                props.Add(New AddProp(LocalizedStrings.strFrSendonbehalf))
                props.Add(New AddProp(LocalizedStrings.strFrForwardingAddress))
                props.Add(New AddProp(LocalizedStrings.strFrTargetAddress))
                props.Add(New AddProp(LocalizedStrings.strFrDeliverandRedirect))
                props.Add(New AddProp(LocalizedStrings.strFrRecipientLimit))
                props.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))
                props.Add(New AddProp(LocalizedStrings.strFrSendoutofofficemessagestoorginator))
                props.Add(New AddProp(LocalizedStrings.strFrReporttoowner))
                props.Add(New AddProp(LocalizedStrings.strFrDynListRecipients))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLBaseDN))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLFilter))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilter))
                props.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilterMetadata))
                ' Report to originator comes after the repeated dynamic list items rather than
                ' next to report to owner above them, so the two report entries are not adjacent.
                props.Add(New AddProp(LocalizedStrings.strFrReporttooriginator))
                ' The fifteen extension attributes are listed one by one, in numeric order, as the
                ' last items of the Exchange group.
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
                props.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
            End If
        End If
        'Has Subitems
        props.Add(New AddProp(LocalizedStrings.strFrRadia, True))
        ' This header takes its label from LocalizedStrings, while the other headers here use
        ' AdNames; the True argument alone is what makes it a header. Its group has one item and
        ' is added under every setting.
        props.Add(New AddProp(LocalizedStrings.strFrEdmPolicy))
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdMiscellaneous, True))
        ' The miscellaneous group is six fixed items. With every optional block present its header
        ' is index 222.
        props.Add(New AddProp(LocalizedStrings.strFrSamAccountType))
        props.Add(New AddProp(LocalizedStrings.strFrLastLogonTimeStamp))
        props.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
        props.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
        props.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
        props.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))
        'Has SubItems
        props.Add(New AddProp(AdNames.strFrAdGenerated, True))
        ' The generated group repeats items from earlier groups. Its optional blocks use the same
        ' settings as the originals, so each optional item and its repeat are always present or
        ' absent together.
        props.Add(New AddProp(LocalizedStrings.strFrSavedUser))
        props.Add(New AddProp(LocalizedStrings.strFrIPAddress))
        ' This entry is added here unconditionally. Its other two copies are only added when
        ' Exchange is enabled and present.
        props.Add(New AddProp(LocalizedStrings.strFrDynListRecipients))
        ' With every optional block present, the generated header is index 229, the three fixed
        ' items fill 230 to 232, and these ten items fill 233 to 242.
        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMemberships))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembershipsAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveSecGroupMemberships))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveSecGroupMembershipsAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveDisGroupMemberships))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveDisGroupMembershipsAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembers))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembersAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembersInclude))
            props.Add(New AddProp(LocalizedStrings.strFrEffectiveGroupMembersIncludeAsNumber))
        End If
        ' Here the access token items follow the effective-membership items. This is the reverse
        ' of their own groups higher up, where the access token group comes first.
        If Not Helpers.AppHelper.SettingDisableAccessToken Then
            props.Add(New AddProp(LocalizedStrings.strFrSidsInToken))
            props.Add(New AddProp(LocalizedStrings.strFrSIDsInTokenAsSamAccountNames))
            props.Add(New AddProp(LocalizedStrings.strFrSidsInTokenAsNumber))
            props.Add(New AddProp(LocalizedStrings.strFrSidHistorySIDsInToken))
            props.Add(New AddProp(LocalizedStrings.strFrSidHistorySIDsInTokenAsSamAccountNames))
            props.Add(New AddProp(LocalizedStrings.strFrSidHistorySIDsInTokenAsNumber))
        End If
        ' These two share blocks keep the order they have in the profile group: home share details
        ' first, then profile share details.
        If Not Helpers.AppHelper.SettingDisableHomeShareProps Then
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveSize))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveServer))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveLocalPath))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveIsSharedasUsername))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveIsSharedasDirectoryName))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDirectoryNameexistsasShare))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareName))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareRights))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDirectoryOtherShares))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDirectoryAllShares))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareComment))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareAllowMaximum))
            props.Add(New AddProp(LocalizedStrings.strFrHomeDriveShareMaximumAllowed))
        End If
        If Not Helpers.AppHelper.SettingDisableProfileShareProps Then
            props.Add(New AddProp(LocalizedStrings.strFrProfileSize))
            props.Add(New AddProp(LocalizedStrings.strFrProfileServer))
            props.Add(New AddProp(LocalizedStrings.strFrProfileLocalPath))
            props.Add(New AddProp(LocalizedStrings.strFrProfileIsSharedasUsername))
            props.Add(New AddProp(LocalizedStrings.strFrProfileIsSharedasDirectoryName))
            props.Add(New AddProp(LocalizedStrings.strFrProfileNameexistsasShare))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareName))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareRights))
            props.Add(New AddProp(LocalizedStrings.strFrProfileOtherShares))
            props.Add(New AddProp(LocalizedStrings.strFrProfileAllShares))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareComment))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareAllowMaximum))
            props.Add(New AddProp(LocalizedStrings.strFrProfileShareMaximumAllowed))
        End If
        ' These last two columns do not depend on any setting and always close the list.
        props.Add(New AddProp(LocalizedStrings.strFrAllowedAttributes))
        ' The final entry is index 276 with every optional block present. It is index 123 with all
        ' optional blocks off and no Exchange, so the list length ranges from 124 to 277 entries.
        props.Add(New AddProp(LocalizedStrings.strFrEffectiveAllowedAttributes))
        Return props
    End Function


    ''' <summary>
    ''' Column list for local account results. It has no headers and no setting checks, so it always
    ''' holds the same 12 entries in this order.
    ''' </summary>
    Public Shared Function ArrSamView() As ArrayList
        'Sam object search results property order is set here
        Dim props As New ArrayList
        ' Only the members, member of, must change password and disabled entries use Sam-specific
        ' labels. Type, canonical name, description, object SID and locked out reuse the same
        ' labels as the directory list.
        props.Add(New AddProp(LocalizedStrings.strFrSamName))
        props.Add(New AddProp(LocalizedStrings.strFrType))
        props.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
        ' Full name, and password required further down, appear in no other list built here.
        props.Add(New AddProp(LocalizedStrings.strFrFullName))
        props.Add(New AddProp(LocalizedStrings.strFrDescription))
        props.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        props.Add(New AddProp(LocalizedStrings.strFrSamMembers))
        props.Add(New AddProp(LocalizedStrings.strFrSamMemberOf))
        props.Add(New AddProp(LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon))
        props.Add(New AddProp(LocalizedStrings.strFrPasswordRequired))
        props.Add(New AddProp(LocalizedStrings.strFrSamAccountisdisabled))
        props.Add(New AddProp(LocalizedStrings.strFrLockedout))
        Return props
    End Function

    ''' <summary>
    ''' Column list for folder results: 18 fixed entries, no headers and no conditions.
    ''' </summary>
    Public Shared Function ArrFolderView() As ArrayList
        Dim props As New ArrayList
        ' Folder name comes first, and the last write and creation time columns close the list.
        props.Add(New AddProp(LocalizedStrings.strFrFolderName))
        props.Add(New AddProp(LocalizedStrings.strFrCanbedeleted))
        props.Add(New AddProp(LocalizedStrings.strFrFolderSize))
        props.Add(New AddProp(LocalizedStrings.strFrFolderNameexistsinDomain))
        props.Add(New AddProp(LocalizedStrings.strFrFolderNameexistsinACL))
        props.Add(New AddProp(LocalizedStrings.strFrFolderNameasusernameisenabled))
        props.Add(New AddProp(LocalizedStrings.strFrFolderNameasusernameisactivenotexpired))
        props.Add(New AddProp(LocalizedStrings.strFrFolderNameisOwner))
        props.Add(New AddProp(LocalizedStrings.strFrWrittenToSince))
        props.Add(New AddProp(LocalizedStrings.strFrExplicitRights))
        props.Add(New AddProp(LocalizedStrings.strFrInheritedRights))
        props.Add(New AddProp(LocalizedStrings.strFrAllRights))
        props.Add(New AddProp(LocalizedStrings.strFrUNCFolderPath))
        props.Add(New AddProp(LocalizedStrings.strFrLocalFolderPath))
        props.Add(New AddProp(LocalizedStrings.strFrFolderOwner))
        props.Add(New AddProp(LocalizedStrings.strFrDomainofFolderNameasusername))
        props.Add(New AddProp(LocalizedStrings.strFrLastWriteTime))
        props.Add(New AddProp(LocalizedStrings.strFrCreationTime))
        Return props
    End Function

    ''' <summary>
    ''' Column list for process results: 13 fixed entries. All labels come from WmiLabels except the
    ''' SID user name entry.
    ''' </summary>
    Public Shared Function ArrWmiProcessView() As ArrayList
        Dim props As New ArrayList
        ' Process name and user name lead the list, and the three ID columns are last.
        props.Add(New AddProp(WmiLabels.strFrProcessName))
        props.Add(New AddProp(WmiLabels.strFrUserName))
        props.Add(New AddProp(WmiLabels.strFrCPU))
        props.Add(New AddProp(WmiLabels.strFrMemoryUsage))
        props.Add(New AddProp(WmiLabels.strFrThreads))
        props.Add(New AddProp(WmiLabels.strFrPriority))
        props.Add(New AddProp(WmiLabels.strFrBasePriority))
        props.Add(New AddProp(WmiLabels.strFrProcessPathtoexecutable))
        props.Add(New AddProp(WmiLabels.strFrCommandLine))
        ' The one LocalizedStrings label in this list sits between command line and process ID.
        props.Add(New AddProp(LocalizedStrings.strFrSIDUserName))
        ' This is the same WmiLabels member the service list uses for its process ID column, so
        ' both lists carry the same label for it.
        props.Add(New AddProp(WmiLabels.strFrProcessId))
        props.Add(New AddProp(WmiLabels.strFrSessionId))
        props.Add(New AddProp(WmiLabels.strFrParentProcessId))
        Return props
    End Function

    ''' <summary>
    ''' Column list for service results: 24 fixed entries. All labels come from WmiLabels except the
    ''' short name entry.
    ''' </summary>
    Public Shared Function ArrWmiServiceView() As ArrayList
        Dim props As New ArrayList
        ' The first nine columns come before the short name entry. After it, the remaining
        ' fourteen are in alphabetical order of their member names, from strFrAcceptPause to
        ' strFrWaitHint.
        props.Add(New AddProp(WmiLabels.strFrServiceName))
        props.Add(New AddProp(WmiLabels.strFrWmiDescription))
        props.Add(New AddProp(WmiLabels.strFrServiceState))
        props.Add(New AddProp(WmiLabels.strFrStartMode))
        props.Add(New AddProp(WmiLabels.strFrStatus))
        props.Add(New AddProp(WmiLabels.strFrLogOnAs))
        props.Add(New AddProp(WmiLabels.strFrServicePathtoexecutable))
        props.Add(New AddProp(WmiLabels.strFrStarted))
        props.Add(New AddProp(WmiLabels.strFrSystemName))
        props.Add(New AddProp(LocalizedStrings.strFrShortName))
        props.Add(New AddProp(WmiLabels.strFrAcceptPause))
        props.Add(New AddProp(WmiLabels.strFrAcceptStop))
        props.Add(New AddProp(WmiLabels.strFrCaption))
        props.Add(New AddProp(WmiLabels.strFrCheckPoint))
        props.Add(New AddProp(WmiLabels.strFrCreationClassName))
        props.Add(New AddProp(WmiLabels.strFrDesktopInteract))
        props.Add(New AddProp(WmiLabels.strFrErrorControl))
        props.Add(New AddProp(WmiLabels.strFrExitCode))
        props.Add(New AddProp(WmiLabels.strFrProcessId))
        props.Add(New AddProp(WmiLabels.strFrServiceSpecificExitCode))
        props.Add(New AddProp(WmiLabels.strFrServiceType))
        props.Add(New AddProp(WmiLabels.strFrSystemCreationClassName))
        props.Add(New AddProp(WmiLabels.strFrTagId))
        props.Add(New AddProp(WmiLabels.strFrWaitHint))
        Return props
    End Function

    ''' <summary>
    ''' Column list for event log results: 9 fixed entries. Date and time are separate columns.
    ''' </summary>
    Public Shared Function ArrEventView() As ArrayList
        Dim props As New ArrayList
        ' Three entries take their labels from LocalizedStrings: description, event and computer.
        ' The other six come from WmiLabels.
        props.Add(New AddProp(WmiLabels.strFrEventType))
        props.Add(New AddProp(WmiLabels.strFrCategory))
        props.Add(New AddProp(LocalizedStrings.strFrEventDescription))
        props.Add(New AddProp(WmiLabels.strFrDate))
        props.Add(New AddProp(WmiLabels.strFrTime))
        props.Add(New AddProp(WmiLabels.strFrSource))
        props.Add(New AddProp(LocalizedStrings.strFrEvent))
        props.Add(New AddProp(LocalizedStrings.strFrComputer))
        props.Add(New AddProp(WmiLabels.strFrCategoryNumber))
        Return props
    End Function


End Class
End Namespace

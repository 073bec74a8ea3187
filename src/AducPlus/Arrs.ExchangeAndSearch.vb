' Builds the attribute lists that other code uses to decide which directory attributes to read or
' show. Each list is an ArrayList of new AddProp objects, each made from one LocalizedStrings
' member. Two methods choose a set by comparing a category string with StringTableTwo entries, and
' one always returns the fifteen extension attributes. Two more take no argument and build the
' search and main-list sets, adding mail attributes only when the mail setting is not disabled and
' the current root reports IsExchange. None of the methods writes shared state, but SearchOptions
' and AppHelper are read at call time, so results can change between calls. Entries keep their
' insertion order, and no method removes duplicates.
Imports System.DirectoryServices
Imports System.Management
Imports Localization
Namespace AducPlus
Partial Public Class Arrs
    ''' <summary>
    ''' Returns the mail attributes to read for one object category, found by string equality
    ''' against the StringTableTwo entries. A category that matches none of the four branches gets
    ''' an empty list, never Nothing, so callers can iterate the result without a null check. This
    ''' method does not check the mail setting or the current root; only ArrAdSearchToLoad and
    ''' ArrAdLbox1ToLoad do that. The list and every AddProp in it are created anew on each call, so
    ''' a caller may change the result without affecting later calls.
    ''' </summary>
    Public Shared Function ArrExchangePropsRead(ByVal strObjCategory As String) As ArrayList
        ' The If/ElseIf chain stops at the first category that matches, so at most one branch adds
        ' entries. If two StringTableTwo entries ever held the same text, the branch written
        ' earlier would win and the later one could not be reached.
        Dim arr As New ArrayList
        ' This branch is the only one with the server, mailbox GUID, mailbox location, transfer
        ' agent, home server and msExchUserAccountControl attributes. That gives 14 entries,
        ' against 8 for Message03 and Message05 and 12 for Message08.
        If strObjCategory = StringTableTwo.Message02 Then
            ' Every branch begins with this version attribute, so in any non-empty result from
            ' this method it is at index 0, whichever of the four categories matched.
            arr.Add(New AddProp(LocalizedStrings.strFrmsexchVersion))
            ' The five server-side entries sit between the version and the legacy name. So in this
            ' branch the attributes shared with the other branches start at index 6, where the
            ' other three branches have them at index 1.
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeServer))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchMailboxGuid))
            arr.Add(New AddProp(LocalizedStrings.strFrMailboxLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
            ' From here the legacy name, address book, type details, policies, display type and
            ' the two X.400 entries follow the same order as in the other branches. This branch
            ' also adds the user account control entry between policies and display type.
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            arr.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientTypeDetails))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchPoliciesIncluded))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchUserAccountControl))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientDisplayType))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
        ElseIf strObjCategory = StringTableTwo.Message03 Then
            ' Message03 and Message05 give the same eight attributes in the same order, and only
            ' the category test tells them apart. A change made to one of these two lists has to
            ' be copied to the other if they are to stay alike.
            arr.Add(New AddProp(LocalizedStrings.strFrmsexchVersion))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            arr.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientTypeDetails))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchPoliciesIncluded))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientDisplayType))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
        ElseIf strObjCategory = StringTableTwo.Message08 Then
            ' Message08 repeats the eight Message03 entries and then appends the four dynamic list
            ' attributes. For example, base DN is at index 8 and query filter metadata is at index
            ' 11 of this 12-entry list.
            arr.Add(New AddProp(LocalizedStrings.strFrmsexchVersion))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            arr.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientTypeDetails))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchPoliciesIncluded))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientDisplayType))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLBaseDN))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLFilter))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilter))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilterMetadata))
        ElseIf strObjCategory = StringTableTwo.Message05 Then
            arr.Add(New AddProp(LocalizedStrings.strFrmsexchVersion))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            arr.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientTypeDetails))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchPoliciesIncluded))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientDisplayType))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
        End If
        Return arr
    End Function
    ''' <summary>
    ''' Returns the fifteen extension attributes, numbered 1 to 15 in ascending order, for every
    ''' category passed. ArrExchangeEmulate and ArrAdSearchToLoad add their own copies of this run
    ''' rather than calling here, so a change to the set has to be made in each place.
    ''' </summary>
    Public Shared Function ArrExchangeCustomAttributes(ByVal strObjCategory As String) As ArrayList
        ' strObjCategory is never read. Nothing, an unknown category and a matched one all give
        ' the same fifteen entries.
        Dim arr As New ArrayList
        ' Index i holds extension attribute i + 1. For example, index 0 is attribute 1 and index
        ' 14 is attribute 15, so a caller can map a position to an attribute number by adding one.
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
        arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
        ' A new list is returned on each call, so a caller may add to it or remove from it without
        ' changing what later calls return.
        Return arr
    End Function
    ''' <summary>
    ''' Exchange:Users Contacts Dynamic Groups
    ''' </summary>
    Public Shared Function ArrExchangeEmulate(ByVal strObjCategory As String) As ArrayList
        ' Builds the full attribute list for a mail-enabled object of the given category. The
        ' category's own attributes come first and the fifteen extension attributes always come
        ' last. Unmatched categories return an empty list, so there is no default set. Sizes:
        ' Message02 is 30 + 15 = 45, Message03 is 17 + 15 = 32, Message08 is 21 + 15 = 36, and
        ' Message05 is 14 + 15 = 29.
        Dim arr As New ArrayList
        ' No branch of this method adds the version, address book or policies attributes that
        ' ArrExchangePropsRead returns. For one category, the two methods' lists overlap only in
        ' part, and one cannot stand in for the other.
        If strObjCategory = StringTableTwo.Message02 Then
            ' Only this branch carries the storage limits, deleted item retention, send-on-behalf,
            ' forwarding, deliver-and-redirect, recipient limit and mailbox-store-defaults
            ' attributes.
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            ' Hide-from-address-lists comes second here. The Message03, Message08 and Message05
            ' branches put it later, after the three accept-messages entries, so its index depends
            ' on the category.
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrIssuewarningatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrProhibitsendatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrProhibitsendandreceiveatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrDeleteditemretention))
            arr.Add(New AddProp(LocalizedStrings.strFrKeepdeleteditemsfordays))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrSendingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrSendonbehalf))
            arr.Add(New AddProp(LocalizedStrings.strFrForwardingAddress))
            arr.Add(New AddProp(LocalizedStrings.strFrDeliverandRedirect))
            arr.Add(New AddProp(LocalizedStrings.strFrRecipientLimit))
            ' In every branch of this method, other X.400 comes before primary X.400.
            ' ArrExchangePropsRead has them the other way round, so code that pairs the two lists
            ' by position would mismatch these entries.
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
            arr.Add(New AddProp(LocalizedStrings.strFrUsemailboxstoredefaults))
            arr.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            arr.Add(New AddProp(LocalizedStrings.strFrMailboxLocation))
            ' Display type and then type details end this branch. ArrExchangePropsRead adds type
            ' details first, and the Message03, Message05 and Message08 branches here carry
            ' neither of them.
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientDisplayType))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchRecipientTypeDetails))


            ' The extension attributes stay after the category-specific ones in every branch.
            ' Insertion order is the order callers receive, so moving these changes what comes
            ' first.
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
            ' The fifteen entries in each branch match ArrExchangeCustomAttributes one for one.
            ' For Message02 they fill indices 30 to 44, so index 30 is extension attribute 1 and
            ' index 44 is extension attribute 15.
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
        ElseIf strObjCategory = StringTableTwo.Message03 Then
            ' Message03 and Message08 share these seventeen attributes in the same order. They
            ' include the out-of-office, report-to-owner, report-to-originator and expansion
            ' server attributes that the other branches lack.
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            ' Alias is at index 1 in this branch and in Message08. Message05 has it at index 2
            ' because of its target address entry, and Message02 has it at index 22.
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrSendoutofofficemessagestoorginator))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttoowner))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttooriginator))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            ' The expansion server attribute appears only in this branch and in Message08 here.
            ' Neither ArrExchangePropsRead nor the two load lists below include it.
            arr.Add(New AddProp(LocalizedStrings.strFrExpansionservername))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))


            ' For Message03 the extension attributes take indices 17 to 31, so the last index is
            ' one less than the list size of 32.
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
        ElseIf strObjCategory = StringTableTwo.Message08 Then
            ' The first seventeen entries repeat the Message03 branch line for line. Editing one
            ' copy without the other makes the two categories differ in the part they are meant to
            ' share.
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrSendoutofofficemessagestoorginator))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttoowner))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttooriginator))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            arr.Add(New AddProp(LocalizedStrings.strFrExpansionservername))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            ' These four dynamic list attributes are what set Message08 apart from Message03. As
            ' in ArrExchangePropsRead, they come after the shared attributes and before the
            ' extension attributes.
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLBaseDN))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLFilter))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilter))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilterMetadata))


            ' With the dynamic list entries at indices 17 to 20, the extension attributes for
            ' Message08 run from index 21 to 35, and the list holds 36 entries.
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
        ElseIf strObjCategory = StringTableTwo.Message05 Then
            ' Email is the first entry in every branch of this method, so each matched category's
            ' list starts with the same attribute at index 0.
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            ' TargetAddress is added only in this branch of the method.
            arr.Add(New AddProp(LocalizedStrings.strFrTargetAddress))
            ' The target address entry shifts every later entry in this branch down by one
            ' compared with Message03. Alias is therefore at index 2 here and at index 1 there.
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            ' Like Message02, this branch carries the MAPI recipient and internet locator service
            ' entries, which the Message03 and Message08 branches do not.
            arr.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))

            ' For Message05 the extension attributes fill indices 14 to 28 of the 29-entry list.
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
        End If
        ' arr and every AddProp in it are created inside this call. Nothing a caller does to the
        ' returned list affects a later call.
        Return arr
    End Function
    'выбор необходимых свойств для загрузки
    Public Shared Function ArrAdSearchToLoad() As ArrayList
        ' Attribute set for search results. The base list has 52 entries. The deleted/saved
        ' attributes add up to 2 more, and the mail block adds 29 (14 mail attributes plus the 15
        ' extension attributes), so the largest list is 83.
        Dim arr As New ArrayList
        ' These first five entries come before the optional deleted and saved entries, so their
        ' indices 0 to 4 never move, whatever SearchOptions says.
        arr.Add(New AddProp(LocalizedStrings.strFrUserLogonName))
        arr.Add(New AddProp(LocalizedStrings.strFrUserPrincipalName))
        arr.Add(New AddProp(LocalizedStrings.strFrType))
        arr.Add(New AddProp(LocalizedStrings.strFrGroupType))
        arr.Add(New AddProp(LocalizedStrings.strFrIPAddress))

        ' Either flag brings in the saved user attribute, but the deleted object attribute needs
        ' ShowDeletedObjects itself. With only ShowSavedUsers set the list gains one entry, with
        ' ShowDeletedObjects set it gains two, and with neither it gains none. The flags are read
        ' at call time, so a list built before a flag changes keeps the old shape.
        If SearchOptions.ShowDeletedObjects = True Or SearchOptions.ShowSavedUsers = True Then
            ' The nested test puts the deleted object entry before the saved user entry. With
            ' ShowDeletedObjects set, the deleted entry is at index 5 and saved user is at index
            ' 6. With only ShowSavedUsers set, saved user takes index 5.
            If SearchOptions.ShowDeletedObjects = True Then
                arr.Add(New AddProp(LocalizedStrings.strFrDeletedObject))
            End If
            arr.Add(New AddProp(LocalizedStrings.strFrSavedUser))
        End If

        ' The object SID entry is at index 5 with neither flag set, 6 with only ShowSavedUsers
        ' set, and 7 with ShowDeletedObjects set. Every later index in this method shifts by the
        ' same amount.
        arr.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        arr.Add(New AddProp(LocalizedStrings.strFrSIDHistory))
        arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
        arr.Add(New AddProp(LocalizedStrings.strFrDNSHostName))
        arr.Add(New AddProp(LocalizedStrings.strFrManager))
        arr.Add(New AddProp(LocalizedStrings.strFrManagedBy))
        arr.Add(New AddProp(LocalizedStrings.strFrUPNSuffixes))
        arr.Add(New AddProp(LocalizedStrings.strFrIsCriticalSystemObject))
        arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
        arr.Add(New AddProp(LocalizedStrings.strFrPrinterName))
        arr.Add(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix))
        ' Here SAM account name and distinguished name come after the location and printer
        ' entries, while ArrAdLbox1ToLoad places them near the start. The two load lists share
        ' many attributes but not their order.
        arr.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
        arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
        arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
        arr.Add(New AddProp(LocalizedStrings.strFrEmployeeID))
        arr.Add(New AddProp(LocalizedStrings.strFrLocation))
        arr.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
        arr.Add(New AddProp(LocalizedStrings.strFrMobile))
        arr.Add(New AddProp(LocalizedStrings.strFrHomePhone))
        arr.Add(New AddProp(LocalizedStrings.strFrIPPhone))
        arr.Add(New AddProp(LocalizedStrings.strFrFax))
        arr.Add(New AddProp(LocalizedStrings.strFrPager))
        arr.Add(New AddProp(LocalizedStrings.strFrDescription))
        arr.Add(New AddProp(LocalizedStrings.strFrFirstName))
        arr.Add(New AddProp(LocalizedStrings.strFrInitials))
        arr.Add(New AddProp(LocalizedStrings.strFrStreet))
        arr.Add(New AddProp(LocalizedStrings.strFrPOBox))
        arr.Add(New AddProp(LocalizedStrings.strFrCity))
        arr.Add(New AddProp(LocalizedStrings.strFrStateprovince))
        arr.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
        arr.Add(New AddProp(LocalizedStrings.strFrCountry))
        arr.Add(New AddProp(LocalizedStrings.strFrProfilepath))
        arr.Add(New AddProp(LocalizedStrings.strFrLogonscript))
        arr.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))
        arr.Add(New AddProp(LocalizedStrings.strFrHomeDrive))
        arr.Add(New AddProp(LocalizedStrings.strFrTitle))
        arr.Add(New AddProp(LocalizedStrings.strFrDepartment))
        arr.Add(New AddProp(LocalizedStrings.strFrCompany))
        arr.Add(New AddProp(LocalizedStrings.strFrAdMembers))
        arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
        arr.Add(New AddProp(LocalizedStrings.strFrOperatingSystem))
        arr.Add(New AddProp(LocalizedStrings.strFrOSVersion))
        arr.Add(New AddProp(LocalizedStrings.strFrOSServicepack))
        arr.Add(New AddProp(LocalizedStrings.strFrPrintServer))
        arr.Add(New AddProp(LocalizedStrings.strFrPrinterUNCpad))
        arr.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
        ' With neither SearchOptions flag set, this group policy path entry closes the base list
        ' at index 51. It moves to 52 or 53 when the optional entries are present.
        arr.Add(New AddProp(LocalizedStrings.strFrgPCFileSysPath))

        ' Both conditions must hold for any mail attribute to be added. AndAlso stops before
        ' CurrentRoot is read when SettingDisableExchange is true, so the current root is not
        ' touched in that case.
        If Not Helpers.AppHelper.SettingDisableExchange AndAlso Helpers.AppHelper.CurrentRoot.IsExchange Then
            ' This block holds mailbox GUID, server and target address but none of the storage
            ' limit or delivery entries that the gated block of ArrAdLbox1ToLoad adds. Adding a
            ' mail attribute to one load list does not add it to the other.
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchMailboxGuid))
            arr.Add(New AddProp(LocalizedStrings.strFrmsexchVersion))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrTargetAddress))
            arr.Add(New AddProp(LocalizedStrings.strFrMailboxLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeServer))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            arr.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))

            ' These fifteen repeat ArrExchangeCustomAttributes in order. With neither flag set
            ' they take indices 66 to 80, after the 52 base entries and 14 mail entries.
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
            arr.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
        End If
        ' The flags and the mail gate are read on each call, so two calls can return lists of
        ' different lengths. A caller relying on positions has to go by Count, not by a fixed
        ' size.
        Return arr
    End Function
    'выбор необходимых свойств для загрузки
    Public Shared Function ArrAdLbox1ToLoad() As ArrayList
        ' Attribute set for the main object list. Unlike ArrAdSearchToLoad, this always includes
        ' the saved user and last known parent attributes, with no SearchOptions check. It also
        ' loads the account control flags (expiry, password, disabled, smart card, delegation,
        ' DES, preauthentication, lockout) and the printer port, language, collate, kept-jobs and
        ' duplex attributes. The base list has 70 entries; the mail block adds 30, for 100.
        Dim arr As New ArrayList
        ' The name, type and group type entries lead this list. ArrAdSearchToLoad has no name
        ' entry and starts with the logon name.
        arr.Add(New AddProp(LocalizedStrings.strFrAdName))
        arr.Add(New AddProp(LocalizedStrings.strFrType))
        arr.Add(New AddProp(LocalizedStrings.strFrGroupType))
        arr.Add(New AddProp(LocalizedStrings.strFrUserLogonName))
        arr.Add(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix))
        arr.Add(New AddProp(LocalizedStrings.strFrUserPrincipalName))

        arr.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
        arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
        arr.Add(New AddProp(LocalizedStrings.strFrADLocation))

        arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
        ' Saved user is at index 10 here on every call, because nothing before it depends on a
        ' setting.
        arr.Add(New AddProp(LocalizedStrings.strFrSavedUser))
        arr.Add(New AddProp(LocalizedStrings.strFrDescription))


        arr.Add(New AddProp(LocalizedStrings.strFrManager))
        arr.Add(New AddProp(LocalizedStrings.strFrManagedBy))
        arr.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        arr.Add(New AddProp(LocalizedStrings.strFrSIDHistory))
        ' Email and the home server attribute are added here whatever the mail setting or the
        ' current root says.
        arr.Add(New AddProp(LocalizedStrings.strFrEmail))
        arr.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
        arr.Add(New AddProp(LocalizedStrings.strFrFirstName))

        arr.Add(New AddProp(LocalizedStrings.strFrInitials))
        arr.Add(New AddProp(LocalizedStrings.strFrLastname))
        arr.Add(New AddProp(LocalizedStrings.strFrEmployeeID))
        arr.Add(New AddProp(LocalizedStrings.strFrLocation))
        arr.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
        arr.Add(New AddProp(LocalizedStrings.strFrMobile))
        arr.Add(New AddProp(LocalizedStrings.strFrHomePhone))
        arr.Add(New AddProp(LocalizedStrings.strFrIPPhone))
        arr.Add(New AddProp(LocalizedStrings.strFrFax))
        arr.Add(New AddProp(LocalizedStrings.strFrPager))
        arr.Add(New AddProp(LocalizedStrings.strFrStreet))
        arr.Add(New AddProp(LocalizedStrings.strFrPOBox))
        arr.Add(New AddProp(LocalizedStrings.strFrCity))
        arr.Add(New AddProp(LocalizedStrings.strFrStateprovince))
        arr.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
        arr.Add(New AddProp(LocalizedStrings.strFrCountry))
        arr.Add(New AddProp(LocalizedStrings.strFrProfilepath))
        arr.Add(New AddProp(LocalizedStrings.strFrLogonscript))
        arr.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))
        arr.Add(New AddProp(LocalizedStrings.strFrHomeDrive))
        arr.Add(New AddProp(LocalizedStrings.strFrTitle))
        arr.Add(New AddProp(LocalizedStrings.strFrDepartment))
        arr.Add(New AddProp(LocalizedStrings.strFrCompany))
        arr.Add(New AddProp(LocalizedStrings.strFrDNSHostName))
        ' NT mixed domain is added only in this method, among the methods here.
        arr.Add(New AddProp(LocalizedStrings.strFrNTMixedDomain))
        arr.Add(New AddProp(LocalizedStrings.strFrUPNSuffixes))
        arr.Add(New AddProp(LocalizedStrings.strFrIsCriticalSystemObject))
        arr.Add(New AddProp(LocalizedStrings.strFrOperatingSystem))
        arr.Add(New AddProp(LocalizedStrings.strFrOSVersion))
        arr.Add(New AddProp(LocalizedStrings.strFrOSServicepack))
        arr.Add(New AddProp(LocalizedStrings.strFrPrinterName))
        arr.Add(New AddProp(LocalizedStrings.strFrPrintServer))
        arr.Add(New AddProp(LocalizedStrings.strFrPrinterUNCpad))

        ' Last known parent and the account control flags are all added on every call. Last known
        ' parent is at index 52, directly after the printer UNC entry at 51.
        arr.Add(New AddProp(LocalizedStrings.strFrLastKnownParent))
        arr.Add(New AddProp(LocalizedStrings.strFrAccountExpires))
        arr.Add(New AddProp(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon))
        arr.Add(New AddProp(LocalizedStrings.strFrPasswordneverexpires))
        arr.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
        arr.Add(New AddProp(LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon))
        arr.Add(New AddProp(LocalizedStrings.strFrAccountissensitiveandcannotbedelegated))
        arr.Add(New AddProp(LocalizedStrings.strFrUseDESencryptiontypesforthisaccount))
        arr.Add(New AddProp(LocalizedStrings.strFrDonotrequirekerberospreauthentication))
        arr.Add(New AddProp(LocalizedStrings.strFrLockedout))
        arr.Add(New AddProp(LocalizedStrings.strFrAdMembers))
        arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
        ' Port, language, collate, kept jobs and duplex are added by no other method here. A list
        ' from ArrAdSearchToLoad never contains them.
        arr.Add(New AddProp(LocalizedStrings.strFrPortName))
        arr.Add(New AddProp(LocalizedStrings.strFrPrintLanguage))
        arr.Add(New AddProp(LocalizedStrings.strFrPrintCollate))
        arr.Add(New AddProp(LocalizedStrings.strFrKeepPrintedJobs))
        arr.Add(New AddProp(LocalizedStrings.strFrDuplexSupported))
        ' Dial-in closes the base list at index 69. When the mail gate passes, the first mail
        ' entry is at index 70.
        arr.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))

        ' Same gate as in ArrAdSearchToLoad, but no extension attributes are added in this method.
        ' Nothing removes duplicates, so the home server attribute already added above appears a
        ' second time when this block runs, and callers receive both entries.
        If Not Helpers.AppHelper.SettingDisableExchange AndAlso Helpers.AppHelper.CurrentRoot.IsExchange Then
            ' Version is at index 70 and this block's home server entry is at index 81, while the
            ' copy added on every call stays at index 17. A lookup that stops at the first match
            ' finds index 17.
            arr.Add(New AddProp(LocalizedStrings.strFrmsexchVersion))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
            arr.Add(New AddProp(LocalizedStrings.strFrUsemailboxstoredefaults))
            arr.Add(New AddProp(LocalizedStrings.strFrIssuewarningatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrProhibitsendatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrProhibitsendandreceiveatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrKeepdeleteditemsfordays))
            arr.Add(New AddProp(LocalizedStrings.strFrMailboxLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
            arr.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
            arr.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
            arr.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
            ' Sending and receiving size and the three accept-messages entries also appear in the
            ' Message02 branch of ArrExchangeEmulate. There receiving size comes before sending
            ' size, the reverse of the order here.
            arr.Add(New AddProp(LocalizedStrings.strFrSendingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrSendonbehalf))
            arr.Add(New AddProp(LocalizedStrings.strFrForwardingAddress))
            arr.Add(New AddProp(LocalizedStrings.strFrDeliverandRedirect))
            arr.Add(New AddProp(LocalizedStrings.strFrRecipientLimit))
            ' The dynamic list attributes are added for every object in this list. This method
            ' takes no category, so the split by category made in ArrExchangePropsRead and
            ' ArrExchangeEmulate does not apply here.
            arr.Add(New AddProp(LocalizedStrings.strFrDynListRecipients))
            ' Dynamic list recipients, just before this line, is added only in this method. The
            ' four dynamic entries from here on match those in the Message08 branches, and the
            ' last one lands at index 99 of the 100-entry list.
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLBaseDN))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLFilter))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilter))
            arr.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilterMetadata))
        End If


        ' No SearchOptions flag is read in this method, so between calls only the mail gate can
        ' change the length, either 70 or 100.
        Return arr
    End Function
End Class
End Namespace

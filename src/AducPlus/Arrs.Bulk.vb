' Builds the fixed lists that the bulk-operation dialogs, the search and filter forms, the options
' and reports dialogs, and the home/profile and SID history error handling take their entries
' from. Every function is Shared, keeps no state between calls and builds a new ArrayList each
' time it runs, so a caller can sort or trim its own copy without affecting any other caller. Most
' lists hold AddProp wrappers around localized captions, and the entries appear in the order they
' are added. The other lists hold plain strings, tool entries, license entries or error-code
' records. Only ArrAdAttsBulk reads outside state (the Exchange setting and the current root), so
' its result can differ from one call to the next.
Imports Localization

Namespace AducPlus
Partial Public Class Arrs


#Region " Dialog Windows: BulkOps Forms "

    ' ####################################################################
    ' ###                     BulkOps Forms                            ###
    ' ####################################################################

#Region " AD Properties Ops "

    ''' <summary>
    ''' Returns the attributes offered for bulk work on one directory object category. It picks the
    ''' category by comparing strObjCategory with five string table entries in turn and uses the
    ''' first match. Every recognised category starts with the exclude-column entry and then the
    ''' name entry. A category that matches none of the five gets an empty list, not an error.
    ''' sFormType only matters in the Message02 branch, where IsBulkModifyAll adds the two
    ''' copy-folder entries.
    ''' </summary>
    Shared Function ArrAdAttsBulk(ByVal strObjCategory As String, ByVal sFormType As BuildType) As ArrayList
        ' A new list is created on each call, so no caller ever shares entries with another.
        Dim arrReturn As New ArrayList
        ' Worked count for this branch: there are 12 general entries. With Exchange available, the
        ' 30 Exchange entries bring the total to 42. Otherwise only the lone email entry is added,
        ' giving 13.
        If strObjCategory = StringTableTwo.Message03 Then
            arrReturn.Add(New AddProp(LocalizedStrings.strFrExcludeColumn))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrGroupType))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSIDHistory))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrManagedBy))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrManagerCanUpdate))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdMembers))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            ' AndAlso short-circuits, so CurrentRoot is not read at all when Exchange is disabled
            ' in the settings. Using And, or swapping the two operands, would read CurrentRoot
            ' even then.
            If Helpers.AppHelper.SettingDisableExchange = False AndAlso Helpers.AppHelper.CurrentRoot.IsExchange Then
                ' Email is the first entry added in both outcomes, so it always sits right after
                ' the general attributes.
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmail))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrSendoutofofficemessagestoorginator))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrReporttoowner))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrReporttooriginator))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrExpansionservername))
                ' The fifteen extension attribute entries are added in order, one through fifteen.
                ' The same run appears in the Message02 and Message05 branches.
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAlias))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAdministrativeOrganization))
            Else
                ' This is the fallback when Exchange is turned off in the settings or the current
                ' root is not Exchange. Email stays available as a plain attribute, and every
                ' other mail-related entry is left out.
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmail))
            End If
        ElseIf strObjCategory = StringTableTwo.Message02 Then
            ' This is the longest list. Worked count: there are 59 fixed entries. IsBulkModifyAll
            ' adds 2 copy-folder entries and Exchange adds 39 instead of the single email entry.
            ' With both, the total is 59 + 2 + 39 = 100. With neither, it is 59 + 1 = 60.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrExcludeColumn))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrUserLogonName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrUserPrincipalName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPassword))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSIDHistory))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrFirstName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrInitials))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrLastname))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrEmployeeID))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrOffice))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrManager))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrLogonscript))
            ' The profile group follows a fixed order: path, create directory, make owner,
            ' inheritance, rights, share creation, share name. The home group below repeats that
            ' order after its own path and drive entries.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrProfilepath))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCreateProfileDir))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileDirMakeOwner))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileDirInheritance))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileDirRights))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileShareCreate))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileDirShareName))

            ' The copy-profile entry is only added for the modify-all form type, and it goes right
            ' after the profile share name. For any other form type, every later entry sits one
            ' position earlier.
            If sFormType.IsBulkModifyAll Then
                arrReturn.Add(New AddProp(LocalizedStrings.strFrCopyProfileFolder))
            End If

            ' Home directory entries follow the profile entries. They use the same create, owner,
            ' inheritance, rights and share sequence, with the home drive entry added after the
            ' path.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDrive))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCreateHomeDir))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDirMakeOwner))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDirInheritance))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDirRights))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeShareCreate))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDirShareName))

            ' As with the profile group, the copy-home entry only appears for the modify-all form
            ' type. Without it, every entry from the telephone number onward moves one more
            ' position earlier.
            If sFormType.IsBulkModifyAll Then
                arrReturn.Add(New AddProp(LocalizedStrings.strFrCopyHomeFolder))
            End If

            ' These contact and address entries match the Message05 branch, except that this
            ' branch uses the street address caption where Message05 uses the street caption.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrMobile))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomePhone))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrIPPhone))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrFax))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPager))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomePage))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrStreetAddress))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPOBox))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCity))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrStateprovince))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCountry))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrTitle))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDepartment))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCompany))

            arrReturn.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAccountExpires))

            ' Eight account option entries come before the Exchange block. They are present
            ' whatever the Exchange state is.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPasswordneverexpires))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAccountissensitiveandcannotbedelegated))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrUseDESencryptiontypesforthisaccount))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDonotrequirekerberospreauthentication))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrLockedout))
            ' The gating is the same as in the group branch. This branch's Exchange block also
            ' carries sending size, mailbox store default and limit entries, forwarding, recipient
            ' limit, server and mailbox store entries, none of which the group branch offers.
            If Helpers.AppHelper.SettingDisableExchange = False AndAlso Helpers.AppHelper.CurrentRoot.IsExchange Then
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmail))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrSendingmessagesize))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrUsemailboxstoredefaults))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrIssuewarningatKB))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrProhibitsendatKB))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrProhibitsendandreceiveatKB))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrDeleteditemretention))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrKeepdeleteditemsfordays))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrSendonbehalf))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrForwardingAddress))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrDeliverandRedirect))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrRecipientLimit))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAlias))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrServer))
                ' The mailbox store entry closes the Exchange block, so in Exchange mode it is the
                ' last entry of this category's list.
                arrReturn.Add(New AddProp(LocalizedStrings.strFrMailboxStore))
            Else
                ' Without Exchange, email is the final entry, following the locked-out entry.
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmail))
            End If
        ElseIf strObjCategory = StringTableTwo.Message05 Then
            ' This branch has no logon name, password, SAM account name, home or profile entries,
            ' and no account option entries. Worked count: 26 general entries, plus 28 with
            ' Exchange for a total of 54, or plus 1 without it for a total of 27.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrExcludeColumn))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrFirstName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrInitials))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrLastname))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrManager))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrOffice))
            ' Telephone number is the first of seven phone and web entries, added in the same
            ' order as in the Message02 branch.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber)) 'general property
            arrReturn.Add(New AddProp(LocalizedStrings.strFrMobile))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomePhone))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrIPPhone))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrFax))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPager))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrHomePage))
            ' This branch adds the street caption, not the street address caption used in the
            ' Message02 branch.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrStreet))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPOBox))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCity))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrStateprovince))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCountry))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrTitle))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDepartment))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCompany))
            ' This Exchange block is the only one that ends with the target address entry. Unlike
            ' the Message02 block, it has no mailbox size limits.
            If Helpers.AppHelper.SettingDisableExchange = False AndAlso Helpers.AppHelper.CurrentRoot.IsExchange Then
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmail))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAlias))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrAdministrativeOrganization))
                arrReturn.Add(New AddProp(LocalizedStrings.strFrTargetAddress))
            Else
                arrReturn.Add(New AddProp(LocalizedStrings.strFrEmail))
            End If
        ElseIf strObjCategory = StringTableTwo.Message04 Then
            ' This branch has no Exchange check, so its 17 entries are the same whatever the
            ' settings or the current root.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrExcludeColumn))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrLocation))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrOffice))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrStreet))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCity))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrStateprovince))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber)) 'general property
            arrReturn.Add(New AddProp(LocalizedStrings.strFrManagedBy))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            ' The saved-user entry is offered only in this branch.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSavedUser))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAccountExpires))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
        ElseIf strObjCategory = StringTableTwo.Message06 Then
            ' This is the shortest AD branch, with 9 entries and no Exchange check.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrExcludeColumn))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrManagedBy))

            ' This branch uses the AdState caption instead of the state/province caption, and the
            ' postal code caption instead of the zip/postal code caption used elsewhere.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrAdState))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrStreet))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCity))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPostalCode))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrCountry))
        End If
        ' For an unrecognised category the list is empty, not Nothing, so callers can iterate over
        ' it without a null check.
        Return arrReturn
    End Function

#End Region

#Region " SAM Properties Ops "

    ''' <summary>
    ''' Returns the writable SAM attributes for a category. Message64 gets 3 entries and Message63
    ''' gets 10. Any other category gets an empty list.
    ''' </summary>
    Shared Function ArrSamAttsWrite(ByVal strObjCategory As String) As ArrayList
        Dim arrReturn As New ArrayList
        If strObjCategory = StringTableTwo.Message64 Then
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamMembers))
        ElseIf strObjCategory = StringTableTwo.Message63 Then
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamName))
            ' The password and re-enter password entries are added next to each other, in that
            ' order.
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPassword))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrReEnterPassword))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrFullName))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamMemberOf))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrSamAccountisdisabled))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrPasswordRequired))
            arrReturn.Add(New AddProp(LocalizedStrings.strFrLockedout))
        End If
        Return arrReturn
    End Function

    ''' <summary>
    ''' Read-only counterpart of ArrSamAttsWrite. Both recognised categories return only the object
    ''' SID entry, which never appears in either write list. Any other category gets an empty list.
    ''' </summary>
    Shared Function ArrSamAttsRead(ByVal strObjCategory As String) As ArrayList
        Dim arrReturn As New ArrayList
        If strObjCategory = StringTableTwo.Message64 Then
            arrReturn.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        ElseIf strObjCategory = StringTableTwo.Message63 Then
            arrReturn.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        End If
        Return arrReturn
    End Function

#End Region

#Region " Search/Filter "

    ''' <summary>
    ''' Returns twelve entries in a fixed order. ArrSamFilterToLoad below returns the same entries
    ''' in the same order, but as a separate list instance. Adding an entry to one function does not
    ''' change the other.
    ''' </summary>
    Shared Function ArrSamSearchToLoad() As ArrayList
        Dim arrReturn As New ArrayList
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrType))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrFullName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamMembers))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamMemberOf))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrPasswordRequired))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamAccountisdisabled))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrLockedout))
        Return arrReturn
    End Function

    ''' <summary>
    ''' Same twelve entries as ArrSamSearchToLoad, built fresh on each call. Changing one function's
    ''' order leaves the other's order as it was.
    ''' </summary>
    Shared Function ArrSamFilterToLoad() As ArrayList
        Dim arrReturn As New ArrayList
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrType))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrFullName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrDescription))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrObjectSID))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamMembers))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamMemberOf))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrPasswordRequired))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrSamAccountisdisabled))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrLockedout))
        Return arrReturn
    End Function

#End Region

#End Region

#Region " Toolbar: Options / Reports "

    ' ####################################################################
    ' ###                     Options Dialog                           ###
    ' ####################################################################

#Region " Symbols "

    ''' <summary>
    ''' Returns four symbol strings from Separators as plain strings, not AddProp wrappers, in the
    ''' order check mark, X mark, right arrow, left arrow.
    ''' </summary>
    Shared Function ArrSymbols() As ArrayList
        Dim arrReturn As New ArrayList
        arrReturn.Add(Separators.strFrSymCheckMark)
        arrReturn.Add(Separators.strFrSymXMark)
        arrReturn.Add(Separators.strFrSymArrowRight)
        arrReturn.Add(Separators.strFrSymArrowleft)
        Return arrReturn
    End Function

#End Region

    ' ####################################################################
    ' ###                     Reports Dialog                           ###
    ' ####################################################################

#Region " Account Report "

    ''' <summary>
    ''' Pairs each of seven qToolsFrms form identifiers with its caption through AddTData, keeping
    ''' the order they are added. The country code caption comes from LocalizedStrings, and the
    ''' other six captions come from Separators.
    ''' </summary>
    Shared Function ArrToolNames() As ArrayList
        Dim arrReturn As New ArrayList
        arrReturn.Add(New AddTData(qToolsFrms.frmPasswordGenerator, Separators.strFrPasswordGen))
        arrReturn.Add(New AddTData(qToolsFrms.frmPasswordStrength, Separators.strFrPasswordStren))
        arrReturn.Add(New AddTData(qToolsFrms.frmCountryCodes, Localization.LocalizedStrings.strFrCountryCode))
        arrReturn.Add(New AddTData(qToolsFrms.frmRecentPaths, Separators.strFrExportPathsRecent))
        arrReturn.Add(New AddTData(qToolsFrms.frmFavoritePaths, Separators.strFrExportPathsFavs))
        arrReturn.Add(New AddTData(qToolsFrms.frmExportPath, Separators.strFrExportPathsExportPaths))
        arrReturn.Add(New AddTData(qToolsFrms.frmGetOpenEventLog, Separators.strFrWinEventLogMonitor))
        Return arrReturn
    End Function

    ''' <summary>
    ''' Returns ProgressMax plus one AddLData entries, one for each index from zero through
    ''' ProgressMax. Every entry is paired with the same strDomainName.
    ''' </summary>
    Shared Function ArrLicData(ByVal strDomainName As String) As ArrayList
        Dim arrReturn As New ArrayList
        ' Both bounds are inclusive. If ProgressMax is below zero, the loop body never runs and
        ' the list comes back empty.
        For I As Integer = 0 To NumericLimits.ProgressMax
            ' Worked example: I = 7 gives the default key prefix followed by "7", while I = 10
            ' gives just "10". Only single-digit indexes get the prefix.
            If I < 10 Then
                arrReturn.Add(New AddLData(Separators.strFrLicenseEnvKeyDefault + I.ToString, strDomainName))
            Else
                ' From ten upward the key is the bare decimal index with no prefix.
                arrReturn.Add(New AddLData(I.ToString, strDomainName))
            End If
        Next
        Return arrReturn
    End Function

    ''' <summary>
    ''' Builds one string per value in the start range. Each string is the start value's text joined
    ''' to the end value at the same position, then passed through a fixed chain of rScr
    ''' replacements. The output count equals the start range count.
    ''' </summary>
    Shared Function ArrGet() As ArrayList
        Dim arrFieldStart As New ArrayList
        ' The range is inclusive, and each value is stored as its decimal text. If DelayMedium is
        ' below DelayShort, this list is empty and ArrGet returns an empty list.
        For I As Integer = NumericLimits.DelayShort To NumericLimits.DelayMedium
            arrFieldStart.Add(I.ToString)
        Next

        Dim arrFieldEnd As New ArrayList
        ' The pairing loop reads this list by the index of the start list. It must therefore hold
        ' at least as many items as the start list, or Item throws ArgumentOutOfRangeException.
        ' Any extra end values are ignored.
        For I As Integer = NumericLimits.TimeoutShort To NumericLimits.TimeoutMedium
            arrFieldEnd.Add(I.ToString)
        Next

        Dim arrReturn As New ArrayList
        Dim strString As String
        For I As Integer = 0 To arrFieldStart.Count - 1
            ' Worked example: start "5" and end "8" give "58". The joined digits can run together,
            ' so "1" with "23" and "12" with "3" both give "123".
            strString = arrFieldStart.Item(I).ToString & arrFieldEnd.Item(I).ToString

            'convert
            strString = strString.Replace(rScr.strLicAdd1, rScr.strLicAdd3)
            ' Each Replace works on the previous call's result, so a later pattern can match text
            ' that an earlier replacement produced. Reordering these calls can change the output.
            strString = strString.Replace(rScr.strLicAdd4, rScr.strLicAdd6)
            strString = strString.Replace(rScr.strLicAdd7, rScr.strLicAdd14)
            strString = strString.Replace(rScr.strLicAdd16, rScr.strLicAdd18)

            strString = strString.Replace(rScr.strLicAdd11, rScr.strLicAdd12)

            strString = strString.Replace(rScr.strLicAdd19, rScr.strLicAdd20)
            strString = strString.Replace(rScr.strLicAdd21, rScr.strLicAdd22)
            ' The next call replaces strLicAdd24, so any text turned into strLicAdd24 here is
            ' rewritten again right away. Occurrences of both strLicAdd23 and strLicAdd24
            ' therefore end up as strLicAdd25.
            strString = strString.Replace(rScr.strLicAdd23, rScr.strLicAdd24)
            strString = strString.Replace(rScr.strLicAdd24, rScr.strLicAdd25)
            strString = strString.Replace(rScr.strLicAdd26, rScr.strLicAdd15)


            ' This replacement runs after the earlier group, so it sees the text produced by those
            ' replacements, not the raw joined digits.
            strString = strString.Replace(rScr.strLicAdd211, rScr.strLicAdd8)
            strString = strString.Replace(rScr.strLicAdd5, rScr.strLicAdd27)

            strString = strString.Replace(rScr.strLicAdd28, rScr.strLicAdd29)
            strString = strString.Replace(rScr.strLicAdd31, rScr.strLicAdd30)
            strString = strString.Replace(rScr.strLicAdd33, rScr.strLicAdd32)
            strString = strString.Replace(rScr.strLicAdd13, rScr.strLicAdd9)

            ' The final group also runs in sequence. Its results are not passed through any of the
            ' earlier replacements again.
            strString = strString.Replace(rScr.strLicAdd38, rScr.strLicAdd39)
            strString = strString.Replace(rScr.strLicAdd34, rScr.strLicAdd35)
            strString = strString.Replace(rScr.strLicAdd36, rScr.strLicAdd37)
            strString = strString.Replace(rScr.strLicAdd45, rScr.strLicAdd46)
            strString = strString.Replace(rScr.strLicAdd47, rScr.strLicAdd40)

            ' Exactly one string is added for each start value, whatever the replacements did to
            ' its length.
            arrReturn.Add(strString)
        Next
        Return arrReturn
    End Function

#End Region

#Region " Home/Profile Error "

    ''' <summary>
    ''' Returns six home directory entries: the attribute itself, then server and local path
    ''' details, then three share checks. ArrAdAttsProfile mirrors this order for the profile.
    ''' </summary>
    Shared Function ArrAdAttsHome() As ArrayList
        Dim arrReturn As New ArrayList
        arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDriveServer))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDriveLocalPath))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDriveIsSharedasUsername))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDriveIsSharedasDirectoryName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrHomeDirectoryNameexistsasShare))
        Return arrReturn
    End Function

    ''' <summary>
    ''' Same six-entry layout as ArrAdAttsHome, so position k in one list holds the profile
    ''' counterpart of position k in the other.
    ''' </summary>
    Shared Function ArrAdAttsProfile() As ArrayList
        Dim arrReturn As New ArrayList
        arrReturn.Add(New AddProp(LocalizedStrings.strFrProfilepath))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileServer))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileLocalPath))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileIsSharedasUsername))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileIsSharedasDirectoryName))
        arrReturn.Add(New AddProp(LocalizedStrings.strFrProfileNameexistsasShare))
        Return arrReturn
    End Function

#End Region

#Region " SID History "

    ''' <summary>
    ''' Returns six AddAdErrCodes records, each pairing a SecondaryStrings2 key with an
    ''' InterfaceStrings message, a Boolean and a label. All six use Labels.Critical, and only the
    ''' first record passes True.
    ''' </summary>
    Shared Function ArrSidHistoryErrorCodes() As ArrayList
        Dim arrReturn As New ArrayList
        ' The auditing record is the one entry in this list whose Boolean argument is True.
        arrReturn.Add(New AddAdErrCodes(SecondaryStrings2.SidHistoryAuditing, _
                                            InterfaceStrings.strFrInterfaceTheoperationrequiresthatauditing, True, Labels.Critical))

        arrReturn.Add(New AddAdErrCodes(SecondaryStrings2.SidHistoryDomainLocal, _
               InterfaceStrings.strFrInterfaceTheDomainLocalSecuritygroupdoesnotexistindomain, False, Labels.Critical))

        ' The DsUtils and ClonePr records below share one message text and differ only in their
        ' key.
        arrReturn.Add(New AddAdErrCodes(SecondaryStrings2.SidHistoryDsUtils, _
               InterfaceStrings.strFrInterfaceSomesoftwareneeded, False, Labels.Critical))

        arrReturn.Add(New AddAdErrCodes(SecondaryStrings2.SidHistoryClonePr, _
                   InterfaceStrings.strFrInterfaceSomesoftwareneeded, False, Labels.Critical))

        arrReturn.Add(New AddAdErrCodes(SecondaryStrings2.SidHistorySameType, _
               InterfaceStrings.strFrInterfaceThesourceanddestinationobjectmustbeofthesametype, False, Labels.Critical))

        ' The insufficient-access record is added last, so it is the final entry in the returned
        ' list.
        arrReturn.Add(New AddAdErrCodes(SecondaryStrings2.SidHistoryInsufficientAccess, _
               InterfaceStrings.strFrInterfaceYouhaveinsufficientaccessrightstoperformtheoperation, False, Labels.Critical))
        Return arrReturn
    End Function

#End Region

#End Region

End Class
End Namespace

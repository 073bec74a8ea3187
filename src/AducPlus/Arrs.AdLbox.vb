' Builds two ordered lists of AddProp entries, each made from one localized label string, for
' callers elsewhere in the Arrs class to use. ArrAdLbox2ToLoad and ArrAdLboxWrite each start from
' a fixed base sequence. Each then appends an Exchange block only when Exchange support is not
' turned off in the settings and the current root reports Exchange. Both read those two values
' from Helpers.AppHelper at call time, so two calls can return different lists if either value
' changes in between. Every call creates a new ArrayList, so the caller owns the result and
' nothing is shared between callers through these methods.
Imports Localization

Namespace AducPlus
Partial Public Class Arrs

  ''' <summary>
  ''' Returns 55 entries normally, or 84 when the Exchange condition holds. The Exchange block is
  ''' appended after the base entries, so indexes 0 through 54 hold the same labels in both cases
  ''' and the Exchange labels start at index 55. Labels such as group type, distinguished name, AD
  ''' location, managed by, members, member of and street appear only in this list and not in
  ''' ArrAdLboxWrite. Positions are not shared with the other list either: display name is index 6
  ''' here but index 10 there.
  ''' </summary>
  Public Shared Function ArrAdLbox2ToLoad() As ArrayList
    ' Assigning to the function name sets VB's implicit return value. The Add calls below
    ' therefore fill the same list that is returned, and no explicit Return statement is needed.
    ArrAdLbox2ToLoad = New ArrayList
    ' Each AddProp is built from the localized string as it stands at call time. The entry order
    ' is the insertion order, and any code that reads entries by position depends on that order.
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAdName))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrGroupType))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrADLocation))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDisplayName))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDescription))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrSavedUser))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrManager))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrManagedBy))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrEmail))
    ' The same home server label is added again inside the Exchange block. ArrayList keeps
    ' duplicates, so when that block runs the label is present at both index 12 and index 65.
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrFirstName))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrInitials))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrLastname))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrEmployeeID))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrLocation))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrMobile))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrHomePhone))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrIPPhone))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrFax))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPager))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrStreet))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPOBox))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrCity))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrStateprovince))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrCountry))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrProfilepath))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrLogonscript))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrHomeDrive))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrTitle))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDepartment))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrCompany))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPrinterName))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPrintServer))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAccountExpires))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPasswordneverexpires))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAccountissensitiveandcannotbedelegated))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrUseDESencryptiontypesforthisaccount))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDonotrequirekerberospreauthentication))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrLockedout))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAdMembers))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))

    ' These five printer and dial-in labels still belong to the unconditional base part and take
    ' indexes 50 through 54. The gap above them does not split the list.
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPrintLanguage))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPrintCollate))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrKeepPrintedJobs))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDuplexSupported))
    ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
    ' AndAlso short-circuits, so CurrentRoot is read only when SettingDisableExchange is False,
    ' and in that case CurrentRoot must be set before IsExchange can be read. For example, with
    ' Exchange disabled in settings the list stops at 55 entries whatever the root is. With
    ' Exchange enabled and a root whose IsExchange is False, it also stops at 55.
    If Helpers.AppHelper.SettingDisableExchange = False AndAlso Helpers.AppHelper.CurrentRoot.IsExchange = True Then
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAlias))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrUsemailboxstoredefaults))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrIssuewarningatKB))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrProhibitsendatKB))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrProhibitsendandreceiveatKB))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrKeepdeleteditemsfordays))
      ' The mailbox location, message transfer agent and the two X.400 address labels in this
      ' block appear only in this list, not in the Exchange block of ArrAdLboxWrite.
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrMailboxLocation))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrExchangeHomeServer))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrPrimaryX400Address))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrOtherX400Addresses))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrSendingmessagesize))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrSendonbehalf))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrForwardingAddress))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDeliverandRedirect))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrRecipientLimit))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrDynListRecipients))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLBaseDN))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLFilter))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilter))
      ArrAdLbox2ToLoad.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilterMetadata))
    End If
  End Function
  ''' <summary>
  ''' Returns 61 entries normally, or 102 when the Exchange condition holds. Indexes 0 through 60
  ''' stay fixed, and the Exchange labels start at index 61. Labels such as user logon name, user
  ''' principal name, common name, password, office, home page, operating system, and the printer
  ''' UNC name, share name, URL, short server name and port name appear only in this list and not in
  ''' ArrAdLbox2ToLoad.
  ''' </summary>
  Public Shared Function ArrAdLboxWrite() As ArrayList

    ' As in ArrAdLbox2ToLoad, the function name acts as the return variable, so every Add below
    ' goes into the list handed back to the caller.
    ArrAdLboxWrite = New ArrayList
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAdName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrUserLogonName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrUserPrincipalName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrCommonName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPassword))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrFirstName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrInitials))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrLastname))

    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrDisplayName))
    ' The location label is added again further down among the printer labels. The list keeps
    ' both, at index 11 and index 54.
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrLocation))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrEmployeeID))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrDescription))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrSavedUser))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrOffice))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrManager))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrProfilepath))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrLogonscript))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))

    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrHomeDrive))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrMobile))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrHomePhone))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrIPPhone))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrFax))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPager))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrEmail))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrHomePage))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrStreetAddress))

    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPOBox))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrCity))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrStateprovince))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrCountry))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrTitle))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrDepartment))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrCompany))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAccountExpires))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon))

    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPasswordneverexpires))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAccountissensitiveandcannotbedelegated))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrUseDESencryptiontypesforthisaccount))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrDonotrequirekerberospreauthentication))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrLockedout))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrOperatingSystem))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPrinterName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrUNCName))

    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPrintShareName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrURL))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPrintServer))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrShortServerName))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrLocation))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPortName))

    ' The base part ends with these five labels at indexes 56 through 60. Any code that expects a
    ' fixed count of base entries relies on this block being unconditional.
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPrintLanguage))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrPrintCollate))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrKeepPrintedJobs))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrDuplexSupported))
    ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))

    ' Uses the same condition as ArrAdLbox2ToLoad with the same short-circuit order. Under one set
    ' of settings, both lists therefore either both include or both omit their Exchange blocks.
    If Helpers.AppHelper.SettingDisableExchange = False AndAlso Helpers.AppHelper.CurrentRoot.IsExchange = True Then
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAlias))
      ' Simple display name is added only in this list's Exchange block; ArrAdLbox2ToLoad has no
      ' matching entry.
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrShowinAddressBook))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrUsemailboxstoredefaults))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrIssuewarningatKB))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrProhibitsendatKB))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrProhibitsendandreceiveatKB))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrKeepdeleteditemsfordays))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrLegacyExchangeDistinguishedname))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrSendingmessagesize))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrSendonbehalf))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrForwardingAddress))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrDeliverandRedirect))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrRecipientLimit))

      ' The internet locator service label is added only here and has no counterpart in
      ' ArrAdLbox2ToLoad. It takes index 81, just before the six dynamic list and query filter
      ' labels at indexes 82 through 86.
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrDynListRecipients))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLBaseDN))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrmsExchDynamicDLFilter))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilter))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrmsExchQueryFilterMetadata))

      ' The fifteen extensionAttribute labels sit inside the Exchange block, so they are offered
      ' only when that condition holds. They occupy indexes 87 through 101 in numeric order, which
      ' makes this block the last part of the returned list.
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute1))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute2))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute3))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute4))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute5))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute6))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute7))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute8))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute9))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute10))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute11))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute12))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute13))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute14))
      ArrAdLboxWrite.Add(New AddProp(LocalizedStrings.strFrextensionAttribute15))

    End If
  End Function

End Class
End Namespace

' Builds the full catalogue of property rows the program works with, as a list of AddProp objects.
' Each row pairs an entry from MessageStrings with a second argument from LocalizedStrings,
' WmiLabels or ConfigTexts, plus a System.TypeCode that tags the kind of value the row holds. The
' one shared function creates a new ArrayList on every call and appends the rows in a fixed order.
' A row's position in the returned list comes only from the order of the Add calls, not from any
' number in its arguments. Importing Localization lets the members of that namespace be written
' here without qualification.
Imports Localization

Namespace AducPlus
Partial Public Class Arrs

    ''' <summary>
    ''' Shared and parameterless, and it touches no fields, so every call produces the same rows in
    ''' the same order. The only values read fresh on each call are the resource properties passed
    ''' into each AddProp. Each call rebuilds every row from scratch, so a caller that needs the
    ''' list repeatedly can keep one result rather than calling again.
    ''' </summary>
    Public Shared Function ArrAllProps() As ArrayList
        ' A new ArrayList is made per call and every AddProp in it is newly constructed, so a
        ' caller that sorts, removes, edits or appends rows changes only its own copy. ArrayList
        ' stores its items as Object, so a reader has to cast each element back to AddProp before
        ' using its members. No capacity is given, so the list grows as rows are added.
        Dim LstObject As New ArrayList

        ' Rows keep the order of these Add calls as zero-based indices: this row is index 0, and
        ' the strFrUserAccountControl row five Adds later is index 5. Inserting or removing a row
        ' shifts the index of every later row by one. Any code that reaches rows by position has
        ' to be rechecked whenever this order changes. No argument is validated here; whatever the
        ' resource properties return is passed straight to AddProp.
        LstObject.Add(New AddProp(MessageStrings.MessageText001, LocalizedStrings.strFrAdName, TypeCode.String))                                'strFrAdName
        LstObject.Add(New AddProp(MessageStrings.MessageText002, LocalizedStrings.strFrType, TypeCode.String))                                        'strFrType
        LstObject.Add(New AddProp(MessageStrings.MessageText003, LocalizedStrings.strFrGroupType, TypeCode.String))                                        'strFrGroupType
        LstObject.Add(New AddProp(MessageStrings.MessageText004, LocalizedStrings.strFrLocation, TypeCode.String))                                        'strFrLocation
        LstObject.Add(New AddProp(MessageStrings.MessageText005, LocalizedStrings.strFrSamAccountName, TypeCode.String))                                'strFrSamAccountName
        ' First Boolean-tagged row, at index 5. Its first argument, MessageText006, is also passed
        ' by the seven account-option rows further down, so the first argument alone does not
        ' identify a row. The second argument is a different property in each of those rows. Code
        ' that searches the list by its MessageStrings entry would match eight rows here.
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrUserAccountControl, TypeCode.Boolean))                                'strFrUserAccountControl
        LstObject.Add(New AddProp(MessageStrings.MessageText007, LocalizedStrings.strFrAdMembers, TypeCode.String))                        'strFrAdMembers
        LstObject.Add(New AddProp(MessageStrings.MessageText008, LocalizedStrings.strFrAdMemberOf, TypeCode.String))                        'strFrAdMemberOf
        ' Every row from the strFrAdName row through the strFrManagedBy row carries
        ' TypeCode.String. The tag belongs to the row, not to the text behind its second argument.
        ' Distinguished names, logon names and locations are therefore all tagged the same way,
        ' whatever their content looks like.
        LstObject.Add(New AddProp(MessageStrings.MessageText009, LocalizedStrings.strFrDistinguishedName, TypeCode.String))                'strFrDistinguishedName
        LstObject.Add(New AddProp(MessageStrings.MessageText010, LocalizedStrings.strFrUserLogonName, TypeCode.String))                        'strFrUserLogonName
        LstObject.Add(New AddProp(MessageStrings.MessageText011, LocalizedStrings.strFrUserLogonNameSuffix, TypeCode.String))                        'strFrUserLogonNameSuffix
        LstObject.Add(New AddProp(MessageStrings.MessageText012, LocalizedStrings.strFrUserPrincipalName, TypeCode.String))                                'strFrUserPrincipalName
        ' MessageText013 appears three times in the list: here at index 12, with
        ' strFrAdNameorDisplayName at index 163, and with WmiLabels.strFrServiceName at index 246.
        ' The three rows differ only in their second argument, and all three are tagged String.
        LstObject.Add(New AddProp(MessageStrings.MessageText013, LocalizedStrings.strFrDisplayName, TypeCode.String))                                'strFrDisplayName
        LstObject.Add(New AddProp(MessageStrings.MessageText014, LocalizedStrings.strFrPolicyDisplayName, TypeCode.String))                        'strFrPolicyDisplayName
        LstObject.Add(New AddProp(MessageStrings.MessageText015, LocalizedStrings.strFrADLocation, TypeCode.String))                                'strFrADLocation
        LstObject.Add(New AddProp(MessageStrings.MessageText016, LocalizedStrings.strFrCommonName, TypeCode.String))                                'strFrCommonName
        LstObject.Add(New AddProp(MessageStrings.MessageText017, LocalizedStrings.strFrCanonicalName, TypeCode.String))                                'strFrCanonicalName
        ' MessageText018 is shared with the strFrDomain row much further down, at index 314. This
        ' row sits at index 17, so the same first argument shows up at two positions almost three
        ' hundred rows apart.
        LstObject.Add(New AddProp(MessageStrings.MessageText018, LocalizedStrings.strFrDomainName, TypeCode.String))                                'strFrDomainName
        LstObject.Add(New AddProp(MessageStrings.MessageText019, LocalizedStrings.strFrDomainState, TypeCode.String))                                'strFrDomainState
        LstObject.Add(New AddProp(MessageStrings.MessageText020, LocalizedStrings.strFrForestName, TypeCode.String))                                'strFrForestName
        LstObject.Add(New AddProp(MessageStrings.MessageText021, LocalizedStrings.strFrForestState, TypeCode.String))                                'strFrForestState
        LstObject.Add(New AddProp(MessageStrings.MessageText022, LocalizedStrings.strFrManager, TypeCode.String))                                'strFrManager
        LstObject.Add(New AddProp(MessageStrings.MessageText023, LocalizedStrings.strFrManagedBy, TypeCode.String))                                'strFrManagedBy

        ' The SID and GUID rows, indices 23 to 26, are tagged String. System.TypeCode has no
        ' member for Guid or for byte arrays. Values of those kinds can therefore only be tagged
        ' String or Object in this list.
        LstObject.Add(New AddProp(MessageStrings.MessageText024, LocalizedStrings.strFrObjectSID, TypeCode.String))                                'strFrObjectSID
        LstObject.Add(New AddProp(MessageStrings.MessageText025, LocalizedStrings.strFrObjectGUID, TypeCode.String))                                'strFrObjectGUID
        LstObject.Add(New AddProp(MessageStrings.MessageText026, LocalizedStrings.strFrSchemaGUID, TypeCode.String))                                'strFrSchemaGUID
        LstObject.Add(New AddProp(MessageStrings.MessageText027, LocalizedStrings.strFrRightsGUID, TypeCode.String))                                'strFrRightsGUID

        ' Single row at index 27, carrying MessageText028. Up to this point each row uses a new
        ' message number, so index minus message number holds steady at -1: index 27 minus 28.
        LstObject.Add(New AddProp(MessageStrings.MessageText028, LocalizedStrings.strFrSIDHistory, TypeCode.String))                                'strFrSIDHistory

        ' Seven Boolean rows at indices 28 to 34, all reusing MessageText006 from the
        ' strFrUserAccountControl row. They take no new message numbers, so the sequence resumes
        ' with MessageText029 at the next row.
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon, TypeCode.Boolean))        'strFrAdUserMustchangepasswordatnextlogon
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrPasswordneverexpires, TypeCode.Boolean))                        'strFrPasswordneverexpires
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrAdAccountisdisabled, TypeCode.Boolean))                        'strFrAdAccountisdisabled
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon, TypeCode.Boolean))        'strFrSmartcardisrequiredforinteractivelogon
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrAccountissensitiveandcannotbedelegated, TypeCode.Boolean))        'strFrAccountissensitiveandcannotbedelegated
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrUseDESencryptiontypesforthisaccount, TypeCode.Boolean))        'strFrUseDESencryptiontypesforthisaccount
        LstObject.Add(New AddProp(MessageStrings.MessageText006, LocalizedStrings.strFrDonotrequirekerberospreauthentication, TypeCode.Boolean))        'strFrDonotrequirekerberospreauthentication
        ' At index 35 with MessageText029, the gap between index and message number jumps from -1
        ' to 6. The jump of 7 equals the seven rows above that reused MessageText006. Later reuse
        ' of a message number, or out-of-order numbers, moves this offset again, so position
        ' cannot be computed from the message number.
        LstObject.Add(New AddProp(MessageStrings.MessageText029, LocalizedStrings.strFrOffice, TypeCode.String))                                'strFrOffice

        ' MessageText030 is shared with WmiLabels.strFrWmiDescription at index 245. This row is
        ' index 36, keeping the offset of 6 from its message number.
        LstObject.Add(New AddProp(MessageStrings.MessageText030, LocalizedStrings.strFrDescription, TypeCode.String))                                'strFrDescription
        LstObject.Add(New AddProp(MessageStrings.MessageText031, LocalizedStrings.strFrSavedUser, TypeCode.String))                                'strFrSavedUser
        LstObject.Add(New AddProp(MessageStrings.MessageText032, LocalizedStrings.strFrFirstName, TypeCode.String))                                'strFrFirstName
        LstObject.Add(New AddProp(MessageStrings.MessageText033, LocalizedStrings.strFrInitials, TypeCode.String))                                        'strFrInitials
        LstObject.Add(New AddProp(MessageStrings.MessageText034, LocalizedStrings.strFrLastname, TypeCode.String))                                        'strFrLastname
        ' Phone, fax and pager rows are tagged String, not a numeric TypeCode. The tag follows
        ' each row's own declaration, not what its label seems to describe. This stretch runs from
        ' MessageText035 at index 41 to MessageText039 at index 45, offset 6.
        LstObject.Add(New AddProp(MessageStrings.MessageText035, LocalizedStrings.strFrTelephoneNumber, TypeCode.String))                        'strFrTelephoneNumber
        LstObject.Add(New AddProp(MessageStrings.MessageText036, LocalizedStrings.strFrHomePhone, TypeCode.String))                                'strFrHomePhone
        LstObject.Add(New AddProp(MessageStrings.MessageText037, LocalizedStrings.strFrFax, TypeCode.String))                                        'strFrFax
        LstObject.Add(New AddProp(MessageStrings.MessageText038, LocalizedStrings.strFrIPPhone, TypeCode.String))                                        'strFrIPPhone
        LstObject.Add(New AddProp(MessageStrings.MessageText039, LocalizedStrings.strFrMobile, TypeCode.String))                                'strFrMobile

        LstObject.Add(New AddProp(MessageStrings.MessageText040, LocalizedStrings.strFrPager, TypeCode.String))                                        'strFrPager
        ' Address rows, MessageText041 to MessageText045, sit at indices 47 to 51. All are tagged
        ' String, in the same way as the postal code and state rows added later in the list.
        LstObject.Add(New AddProp(MessageStrings.MessageText041, LocalizedStrings.strFrStreetAddress, TypeCode.String))                                'strFrStreetAddress
        LstObject.Add(New AddProp(MessageStrings.MessageText042, LocalizedStrings.strFrStreet, TypeCode.String))                                        'strFrStreet
        LstObject.Add(New AddProp(MessageStrings.MessageText043, LocalizedStrings.strFrPOBox, TypeCode.String))                                        'strFrPOBox
        LstObject.Add(New AddProp(MessageStrings.MessageText044, LocalizedStrings.strFrCity, TypeCode.String))                                        'strFrCity
        LstObject.Add(New AddProp(MessageStrings.MessageText045, LocalizedStrings.strFrCountry, TypeCode.String))                                'strFrCountry
        ' Profile path, home directory, home drive and logon script rows, indices 52 to 55, are
        ' plain String rows. The size, server, share and rights rows for home drive and profile
        ' are separate entries near the end of the list, with message numbers from 361 up.
        LstObject.Add(New AddProp(MessageStrings.MessageText046, LocalizedStrings.strFrProfilepath, TypeCode.String))                                'strFrProfilepath
        LstObject.Add(New AddProp(MessageStrings.MessageText047, LocalizedStrings.strFrHomeDirectory, TypeCode.String))                                'strFrHomeDirectory
        LstObject.Add(New AddProp(MessageStrings.MessageText048, LocalizedStrings.strFrHomeDrive, TypeCode.String))                                'strFrHomeDrive
        LstObject.Add(New AddProp(MessageStrings.MessageText049, LocalizedStrings.strFrLogonscript, TypeCode.String))                                'strFrLogonscript

        ' Title, department and company rows, MessageText050 to 052 at indices 56 to 58, all
        ' tagged String.
        LstObject.Add(New AddProp(MessageStrings.MessageText050, LocalizedStrings.strFrTitle, TypeCode.String))                                'strFrTitle
        LstObject.Add(New AddProp(MessageStrings.MessageText051, LocalizedStrings.strFrDepartment, TypeCode.String))                                'strFrDepartment
        LstObject.Add(New AddProp(MessageStrings.MessageText052, LocalizedStrings.strFrCompany, TypeCode.String))                                'strFrCompany

        ' Host name, UPN suffix, operating system, version, service pack and IP address rows
        ' occupy indices 59 to 64. All are tagged String, so a version or address is not marked as
        ' a number even where its text may look numeric.
        LstObject.Add(New AddProp(MessageStrings.MessageText053, LocalizedStrings.strFrDNSHostName, TypeCode.String))                                'strFrDNSHostName
        LstObject.Add(New AddProp(MessageStrings.MessageText054, LocalizedStrings.strFrUPNSuffixes, TypeCode.String))                                'strFrUPNSuffixes
        LstObject.Add(New AddProp(MessageStrings.MessageText055, LocalizedStrings.strFrOperatingSystem, TypeCode.String))                        'strFrOperatingSystem
        LstObject.Add(New AddProp(MessageStrings.MessageText056, LocalizedStrings.strFrOSVersion, TypeCode.String))                                'strFrOSVersion
        LstObject.Add(New AddProp(MessageStrings.MessageText057, LocalizedStrings.strFrOSServicepack, TypeCode.String))                                'strFrOSServicepack
        LstObject.Add(New AddProp(MessageStrings.MessageText058, LocalizedStrings.strFrIPAddress, TypeCode.String))                                'strFrIPAddress

        ' Four printer-related String rows, indices 65 to 68, using MessageText059 to 062.
        LstObject.Add(New AddProp(MessageStrings.MessageText059, LocalizedStrings.strFrPrinterName, TypeCode.String))                                'strFrPrinterName
        LstObject.Add(New AddProp(MessageStrings.MessageText060, LocalizedStrings.strFrLastKnownParent, TypeCode.String))                        'strFrLastKnownParent
        LstObject.Add(New AddProp(MessageStrings.MessageText061, LocalizedStrings.strFrPortName, TypeCode.String))                                'strFrPortName
        LstObject.Add(New AddProp(MessageStrings.MessageText062, LocalizedStrings.strFrPrintLanguage, TypeCode.String))                                'strFrPrintLanguage

        ' Flat name and domain DNS name rows, indices 69 and 70, both String.
        LstObject.Add(New AddProp(MessageStrings.MessageText063, LocalizedStrings.strFrFlatName, TypeCode.String))                                'strFrFlatName
        LstObject.Add(New AddProp(MessageStrings.MessageText064, LocalizedStrings.strFrDomainDNSName, TypeCode.String))        'strFrDomainDNSName

        ' The delete-object and restore-object rows are tagged String, not Boolean, even though
        ' their labels name actions. Code that switches on the TypeCode sees them as text.
        LstObject.Add(New AddProp(MessageStrings.MessageText065, LocalizedStrings.strFrDeleteObject, TypeCode.String))        'strFrDeleteObject
        LstObject.Add(New AddProp(MessageStrings.MessageText066, LocalizedStrings.strFrRestoreObject, TypeCode.String))        'strFrRestoreObject

        ' The exclude-column and deleted-object rows, indices 73 and 74, are String. The separate
        ' strFrIsDeleted row further down carries a Boolean tag instead.
        LstObject.Add(New AddProp(MessageStrings.MessageText067, LocalizedStrings.strFrExcludeColumn, TypeCode.String))        'strFrExcludeColumn
        LstObject.Add(New AddProp(MessageStrings.MessageText068, LocalizedStrings.strFrDeletedObject, TypeCode.String))        'strFrDeletedObject

        ' Allowed-attribute rows at indices 75 and 76, both String.
        LstObject.Add(New AddProp(MessageStrings.MessageText069, LocalizedStrings.strFrAllowedAttributes, TypeCode.String))        'strFrAllowedAttributes
        LstObject.Add(New AddProp(MessageStrings.MessageText070, LocalizedStrings.strFrEffectiveAllowedAttributes, TypeCode.String))        'strFrEffectiveAllowedAttributes

        ' Three String rows at indices 77 to 79 using MessageText071 to 073. The offset of 6
        ' between index and message number still holds.
        LstObject.Add(New AddProp(MessageStrings.MessageText071, LocalizedStrings.strFrSourceAccount, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText072, LocalizedStrings.strFrSourceDomain, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText073, LocalizedStrings.strFrFromDomain, TypeCode.String))


        ' Effective group membership rows, indices 80 to 82, tagged String.
        LstObject.Add(New AddProp(MessageStrings.MessageText074, LocalizedStrings.strFrEffectiveGroupMemberships, TypeCode.String))        'strFrEffectiveGroupMemberships
        LstObject.Add(New AddProp(MessageStrings.MessageText075, LocalizedStrings.strFrEffectiveSecGroupMemberships, TypeCode.String))        'strFrEffectiveSecGroupMemberships
        LstObject.Add(New AddProp(MessageStrings.MessageText076, LocalizedStrings.strFrEffectiveDisGroupMemberships, TypeCode.String))        'strFrEffectiveDisGroupMemberships

        ' These rows end in AsNumber yet are tagged TypeCode.String, not Int32. If a sort or
        ' comparison takes the tag at face value, the values are ordered as text, so "10" sorts
        ' before "9" under ordinal string comparison.
        LstObject.Add(New AddProp(MessageStrings.MessageText077, LocalizedStrings.strFrEffectiveSecGroupMembershipsAsNumber, TypeCode.String))        'strFrEffectiveSecGroupMembershipsAsNumber
        LstObject.Add(New AddProp(MessageStrings.MessageText078, LocalizedStrings.strFrEffectiveGroupMembershipsAsNumber, TypeCode.String))        'strFrEffectiveGroupMembershipsAsNumber
        LstObject.Add(New AddProp(MessageStrings.MessageText079, LocalizedStrings.strFrEffectiveDisGroupMembershipsAsNumber, TypeCode.String))        'strFrEffectiveDisGroupMembershipsAsNumber

        ' Effective member rows, indices 86 to 89. The two AsNumber rows among them are tagged
        ' String as well, in the same way as the membership counts above.
        LstObject.Add(New AddProp(MessageStrings.MessageText080, LocalizedStrings.strFrEffectiveGroupMembers, TypeCode.String))        'strFrEffectiveGroupMembers
        LstObject.Add(New AddProp(MessageStrings.MessageText081, LocalizedStrings.strFrEffectiveGroupMembersInclude, TypeCode.String))        'strFrEffectiveGroupMembersInclude
        LstObject.Add(New AddProp(MessageStrings.MessageText082, LocalizedStrings.strFrEffectiveGroupMembersAsNumber, TypeCode.String))        'strFrEffectiveGroupMembersAsNumber
        LstObject.Add(New AddProp(MessageStrings.MessageText083, LocalizedStrings.strFrEffectiveGroupMembersIncludeAsNumber, TypeCode.String))        'strFrEffectiveGroupMembersIncludeAsNumber

        ' Managed objects and currently logged on rows, indices 90 and 91, both String.
        LstObject.Add(New AddProp(MessageStrings.MessageText084, LocalizedStrings.strFrManagedObjects, TypeCode.String))        'strFrManagedObjects
        LstObject.Add(New AddProp(MessageStrings.MessageText085, LocalizedStrings.strFrCurrentlyLoggedon, TypeCode.String))        'strFrCurrentlyLoggedon

        ' Single String row at index 92 with MessageText086.
        LstObject.Add(New AddProp(MessageStrings.MessageText086, LocalizedStrings.strFrDataObtainedFrom, TypeCode.String))        'strFrDataObtainedFrom

        ' Seven String rows, indices 93 to 99, covering profile data, service principal name,
        ' object category, three role owners and employee ID. Message numbers 087 to 093 keep the
        ' offset of 6.
        LstObject.Add(New AddProp(MessageStrings.MessageText087, LocalizedStrings.strFrProfileData, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText088, LocalizedStrings.strFrServicePrincipalName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText089, LocalizedStrings.strFrObjectCategory, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText090, LocalizedStrings.strFrInfrastructureRoleOwner, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText091, LocalizedStrings.strFrRIDRoleOwner, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText092, LocalizedStrings.strFrPDCRoleOwner, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText093, LocalizedStrings.strFrEmployeeID, TypeCode.String))

        ' Four Boolean rows, indices 100 to 103, the first Boolean run since the account options
        ' that does not reuse MessageText006.
        LstObject.Add(New AddProp(MessageStrings.MessageText094, LocalizedStrings.strFrIsCriticalSystemObject, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText095, LocalizedStrings.strFrPrintCollate, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText096, LocalizedStrings.strFrKeepPrintedJobs, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText097, LocalizedStrings.strFrDuplexSupported, TypeCode.Boolean))

        ' Boolean row at index 104, separate from the String-tagged deleted-object row at index
        ' 74.
        LstObject.Add(New AddProp(MessageStrings.MessageText098, LocalizedStrings.strFrIsDeleted, TypeCode.Boolean))

        ' The four DateTime-tagged rows at indices 105 to 108 are the first rows in the list with
        ' a tag other than String or Boolean.
        LstObject.Add(New AddProp(MessageStrings.MessageText099, LocalizedStrings.strFrLastLogon, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText100, LocalizedStrings.strFrLastLogonTimeStamp, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText101, LocalizedStrings.strFrWhenChanged, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText102, LocalizedStrings.strFrWhenCreated, TypeCode.DateTime))

        ' Six Int64 rows, indices 109 to 114. An Int64 holds up to 9,223,372,036,854,775,807, far
        ' beyond the Int32 limit of 2,147,483,647, so a 64-bit count or timestamp placed under
        ' these rows is not truncated by the tag's range.
        LstObject.Add(New AddProp(MessageStrings.MessageText103, LocalizedStrings.strFrLockoutTime, TypeCode.Int64))
        LstObject.Add(New AddProp(MessageStrings.MessageText104, LocalizedStrings.strFrAccountExpires, TypeCode.Int64))
        LstObject.Add(New AddProp(MessageStrings.MessageText105, LocalizedStrings.strFrPasswordLastSet, TypeCode.Int64))
        LstObject.Add(New AddProp(MessageStrings.MessageText106, LocalizedStrings.strFrUpdateSequenceNumberCurrent, TypeCode.Int64))
        LstObject.Add(New AddProp(MessageStrings.MessageText107, LocalizedStrings.strFrUpdateSequenceNumberOriginal, TypeCode.Int64))
        LstObject.Add(New AddProp(MessageStrings.MessageText108, LocalizedStrings.strFrBadPasswordTime, TypeCode.Int64))

        ' Six Int32 rows, indices 115 to 120, using MessageText109 to 114. Values under these rows
        ' must fit in -2,147,483,648 to 2,147,483,647.
        LstObject.Add(New AddProp(MessageStrings.MessageText109, LocalizedStrings.strFrSamAccountType, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText110, LocalizedStrings.strFrBadPasswordCount, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText111, LocalizedStrings.strFrPrimaryGroup, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText112, LocalizedStrings.strFrPrimaryGroupToken, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText113, LocalizedStrings.strFrNTMixedDomain, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText114, LocalizedStrings.strFrMinimalPasswordLength, TypeCode.Int32))

        ' Three String rows, indices 121 to 123, placed between the Int32 block above and the
        ' password policy rows below.
        LstObject.Add(New AddProp(MessageStrings.MessageText115, LocalizedStrings.strFrPrintShareName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText116, LocalizedStrings.strFrURL, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText117, LocalizedStrings.strFrShortServerName, TypeCode.String))

        ' The tag is set row by row, even inside one topic. Password history and lockout attempts
        ' are Int32, while lockout duration next to them is Int64.
        LstObject.Add(New AddProp(MessageStrings.MessageText118, LocalizedStrings.strFrPasswordHistory, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText119, LocalizedStrings.strFrLockoutAttempts, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText120, LocalizedStrings.strFrLockoutDuration, TypeCode.Int64))

        ' Driver name and server are String, while driver version and print memory between them
        ' are Int32. These are indices 127 to 130.
        LstObject.Add(New AddProp(MessageStrings.MessageText121, LocalizedStrings.strFrDriverName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText122, LocalizedStrings.strFrDriverVersion, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText123, LocalizedStrings.strFrPrintMemory, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText124, LocalizedStrings.strFrServer, TypeCode.String))

        ' MessageText126 is passed to both the strFrRadia and strFrEdmPolicy rows, at indices 132
        ' and 133. That reuse raises the offset between index and message number from 6 to 7, so
        ' MessageText127 on the target address row lands at index 134.
        LstObject.Add(New AddProp(MessageStrings.MessageText125, LocalizedStrings.strFrMailboxStore, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText126, LocalizedStrings.strFrRadia, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText126, LocalizedStrings.strFrEdmPolicy, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText127, LocalizedStrings.strFrTargetAddress, TypeCode.String))

        ' MessageText128 here, at index 135, is shared with the strFrDomainofFolderNameasusername
        ' row at index 370.
        LstObject.Add(New AddProp(MessageStrings.MessageText128, LocalizedStrings.strFrDomainNetBiosName, TypeCode.String))

        ' MessageText129 serves two rows, indices 136 and 137, so MessageText130 falls at index
        ' 138 and the offset becomes 8.
        LstObject.Add(New AddProp(MessageStrings.MessageText129, LocalizedStrings.strFrPrinterUNCpad, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText129, LocalizedStrings.strFrUNCName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText130, LocalizedStrings.strFrPrintServer, TypeCode.String))

        ' Two more pairs share a message number, 131 for the two postal code rows and 132 for the
        ' two state rows, at indices 139 to 142. The offset therefore climbs from 8 to 10, and
        ' MessageText133 on the home page row sits at index 143.
        LstObject.Add(New AddProp(MessageStrings.MessageText131, LocalizedStrings.strFrZippostalCode, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText131, LocalizedStrings.strFrPostalCode, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText132, LocalizedStrings.strFrStateprovince, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText132, LocalizedStrings.strFrAdState, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText133, LocalizedStrings.strFrHomePage, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText134, LocalizedStrings.strFrEmail, TypeCode.String))

        ' Country short code and country code rows, indices 145 and 146, are tagged String rather
        ' than numeric.
        LstObject.Add(New AddProp(MessageStrings.MessageText135, LocalizedStrings.strFrCountryShortCode, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText136, LocalizedStrings.strFrCountryCode, TypeCode.String))

        ' Security descriptor row at index 147, tagged String.
        LstObject.Add(New AddProp(MessageStrings.MessageText137, LocalizedStrings.strFrntSecurityDescriptor, TypeCode.String))

        ' Four naming-context and global-catalog rows, indices 148 to 151, all String.
        LstObject.Add(New AddProp(MessageStrings.MessageText138, LocalizedStrings.strFrRootDomainNamingContext, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText139, LocalizedStrings.strFrSchemaNamingContext, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText140, LocalizedStrings.strFrConfigurationNamingContext, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText141, LocalizedStrings.strFrGlobalCatalogs, TypeCode.String))

        ' Seven token rows, indices 152 to 158. The AsNumber variants among them are tagged
        ' String, in the same way as the group membership counts earlier.
        LstObject.Add(New AddProp(MessageStrings.MessageText142, LocalizedStrings.strFrTokenParent, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText143, LocalizedStrings.strFrSidsInTokenAsNumber, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText144, LocalizedStrings.strFrSidsInToken, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText145, LocalizedStrings.strFrSidHistorySIDsInToken, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText146, LocalizedStrings.strFrSidHistorySIDsInTokenAsNumber, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText147, LocalizedStrings.strFrSIDsInTokenAsSamAccountNames, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText148, LocalizedStrings.strFrSidHistorySIDsInTokenAsSamAccountNames, TypeCode.String))

        ' Dial-in row at index 159, tagged String rather than Boolean.
        LstObject.Add(New AddProp(MessageStrings.MessageText149, LocalizedStrings.strFrmsNPAllowDialin, TypeCode.String))

        ' Two metadata rows, indices 160 and 161, with MessageText150 and 151 at offset 10.
        LstObject.Add(New AddProp(MessageStrings.MessageText150, LocalizedStrings.strFrreplPropertyMetaData, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText151, LocalizedStrings.strFrmsExchQueryFilterMetadata, TypeCode.String))

        ' MessageText001 and MessageText013 are reused here at indices 162 and 163, so the next
        ' new number, MessageText152, lands at index 164 and the offset rises to 12.
        LstObject.Add(New AddProp(MessageStrings.MessageText001, LocalizedStrings.strFrAdNameorReadableName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText013, LocalizedStrings.strFrAdNameorDisplayName, TypeCode.String))

        LstObject.Add(New AddProp(MessageStrings.MessageText152, LocalizedStrings.strFrgPCFileSysPath, TypeCode.String))

        ' Two String rows at indices 165 and 166.
        LstObject.Add(New AddProp(MessageStrings.MessageText153, LocalizedStrings.strFrWellKnownObjects, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText154, LocalizedStrings.strFrRemoteServername, TypeCode.String))

        ' MessageText156 is added before MessageText155, at indices 167 and 168. List order comes
        ' only from the Add calls, so message numbers do not stay ascending along the list.
        LstObject.Add(New AddProp(MessageStrings.MessageText156, LocalizedStrings.strFrMailboxSize, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText155, LocalizedStrings.strFrMailboxLocation, TypeCode.String))

        ' Single String row at index 169.
        LstObject.Add(New AddProp(MessageStrings.MessageText157, LocalizedStrings.strFrMessageTransferAgent, TypeCode.String))

        ' Home server and server rows at indices 170 and 171.
        LstObject.Add(New AddProp(MessageStrings.MessageText158, LocalizedStrings.strFrExchangeHomeServer, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText159, LocalizedStrings.strFrExchangeServer, TypeCode.String))

        ' MessageText172 is used here, at index 172, ahead of MessageText160. As a result, the run
        ' below goes from MessageText171 straight to MessageText173.
        LstObject.Add(New AddProp(MessageStrings.MessageText172, LocalizedStrings.strFrExpansionservername, TypeCode.String))

        ' This block, indices 173 to 193, mixes Boolean, String and Int32 rows. Each row's
        ' TypeCode is chosen on its own, with no pattern by position within the group.
        LstObject.Add(New AddProp(MessageStrings.MessageText160, LocalizedStrings.strFrHideFromAddressLists, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText161, LocalizedStrings.strFrAlias, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText162, LocalizedStrings.strFrSimpledisplayname, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText163, LocalizedStrings.strFrShowinAddressBook, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText164, LocalizedStrings.strFrEmailAddresses, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText165, LocalizedStrings.strFrLegacyExchangeDistinguishedname, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText166, LocalizedStrings.strFrMapiRecipient, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText167, LocalizedStrings.strFrPrimaryX400Address, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText168, LocalizedStrings.strFrOtherX400Addresses, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText169, LocalizedStrings.strFrSendoutofofficemessagestoorginator, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText170, LocalizedStrings.strFrReporttoowner, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText171, LocalizedStrings.strFrReporttooriginator, TypeCode.Boolean))
        ' The numbering skips 172 here, since that number was used earlier, and the message-size
        ' rows are tagged Int32. MessageText173 sits at index 185, putting the offset back at 12.
        LstObject.Add(New AddProp(MessageStrings.MessageText173, LocalizedStrings.strFrSendingmessagesize, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText174, LocalizedStrings.strFrReceivingmessagesize, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText175, LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText176, LocalizedStrings.strFrAcceptmessagesonlyfrom, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText177, LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText178, LocalizedStrings.strFrSendonbehalf, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText179, LocalizedStrings.strFrForwardingAddress, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText180, LocalizedStrings.strFrDeliverandRedirect, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText181, LocalizedStrings.strFrRecipientLimit, TypeCode.Int32))

        ' A Boolean row followed by three Int32 quota rows, indices 194 to 197. A value in
        ' kilobytes under an Int32 tag tops out at 2,147,483,647.
        LstObject.Add(New AddProp(MessageStrings.MessageText182, LocalizedStrings.strFrUsemailboxstoredefaults, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText183, LocalizedStrings.strFrProhibitsendandreceiveatKB, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText184, LocalizedStrings.strFrIssuewarningatKB, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText185, LocalizedStrings.strFrProhibitsendatKB, TypeCode.Int32))

        ' Two Int32 retention rows, indices 198 and 199.
        LstObject.Add(New AddProp(MessageStrings.MessageText186, LocalizedStrings.strFrDeleteditemretention, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText187, LocalizedStrings.strFrKeepdeleteditemsfordays, TypeCode.Int32))

        ' String row at index 200 next to a Boolean row at index 201.
        LstObject.Add(New AddProp(MessageStrings.MessageText188, LocalizedStrings.strFrAdministrativeOrganization, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText189, LocalizedStrings.strFrManagerCanUpdate, TypeCode.Boolean))

        ' Single String row at index 202.
        LstObject.Add(New AddProp(MessageStrings.MessageText190, LocalizedStrings.strFrExchangeInternetLocatorService, TypeCode.String))

        ' The only Int64 row in this group of rows, at index 203.
        LstObject.Add(New AddProp(MessageStrings.MessageText191, LocalizedStrings.strFrmsexchVersion, TypeCode.Int64))

        ' Mailbox GUID and owning server rows, indices 204 and 205. The GUID is tagged String for
        ' the same reason as the earlier GUID rows.
        LstObject.Add(New AddProp(MessageStrings.MessageText192, LocalizedStrings.strFrmsExchMailboxGuid, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText193, LocalizedStrings.strFrmsExchOwningServer, TypeCode.String))

        ' Two String rows at indices 206 and 207.
        LstObject.Add(New AddProp(MessageStrings.MessageText194, LocalizedStrings.strFrmsExchResponsibleMTAServerBL, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText195, LocalizedStrings.strFrmsExchResponsibleMTAServer, TypeCode.String))

        ' Indices 208 to 212 mix Int32 and String rows: user account control, recipient type
        ' details and policy order are Int32, and the others are String.
        LstObject.Add(New AddProp(MessageStrings.MessageText196, LocalizedStrings.strFrmsExchUserAccountControl, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText197, LocalizedStrings.strFrmsExchRecipientTypeDetails, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText198, LocalizedStrings.strFrmsExchPoliciesIncluded, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText199, LocalizedStrings.strFrmsExchPolicyOrder, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText200, LocalizedStrings.strFrGatewayProxy, TypeCode.String))

        ' The recipient display type row is String, while recipient type details above is Int32.
        ' Neighbouring rows on related subjects do not share a tag unless declared to.
        LstObject.Add(New AddProp(MessageStrings.MessageText201, LocalizedStrings.strFrmsExchPolicyOptionList, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText202, LocalizedStrings.strFrmsExchRecipientDisplayType, TypeCode.String))

        ' Two String filter rows at indices 215 and 216.
        LstObject.Add(New AddProp(MessageStrings.MessageText203, LocalizedStrings.strFrmsExchDynamicDLBaseDN, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText204, LocalizedStrings.strFrmsExchDynamicDLFilter, TypeCode.String))

        ' Two String rows at indices 217 and 218.
        LstObject.Add(New AddProp(MessageStrings.MessageText205, LocalizedStrings.strFrmsExchQueryFilter, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText206, LocalizedStrings.strFrDynListRecipients, TypeCode.String))

        ' Fifteen extension attribute rows, numbered 1 to 15, at indices 219 to 233, using
        ' MessageText207 to 221. For example, extension attribute 15 gets MessageText207 + 14 =
        ' 221 at index 219 + 14 = 233. All fifteen are String.
        LstObject.Add(New AddProp(MessageStrings.MessageText207, LocalizedStrings.strFrextensionAttribute1, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText208, LocalizedStrings.strFrextensionAttribute2, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText209, LocalizedStrings.strFrextensionAttribute3, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText210, LocalizedStrings.strFrextensionAttribute4, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText211, LocalizedStrings.strFrextensionAttribute5, TypeCode.String))

        LstObject.Add(New AddProp(MessageStrings.MessageText212, LocalizedStrings.strFrextensionAttribute6, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText213, LocalizedStrings.strFrextensionAttribute7, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText214, LocalizedStrings.strFrextensionAttribute8, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText215, LocalizedStrings.strFrextensionAttribute9, TypeCode.String))

        LstObject.Add(New AddProp(MessageStrings.MessageText216, LocalizedStrings.strFrextensionAttribute10, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText217, LocalizedStrings.strFrextensionAttribute11, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText218, LocalizedStrings.strFrextensionAttribute12, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText219, LocalizedStrings.strFrextensionAttribute13, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText220, LocalizedStrings.strFrextensionAttribute14, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText221, LocalizedStrings.strFrextensionAttribute15, TypeCode.String))

        ' MessageText001 is reused again, at index 234. The next row, MessageText222 at index 235,
        ' therefore has an offset of 13.
        LstObject.Add(New AddProp(MessageStrings.MessageText001, LocalizedStrings.strFrSamName, TypeCode.String))

        ' SAM member rows at indices 235 and 236, both String. They are distinct from the member
        ' rows near the top of the list.
        LstObject.Add(New AddProp(MessageStrings.MessageText222, LocalizedStrings.strFrSamMembers, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText223, LocalizedStrings.strFrSamMemberOf, TypeCode.String))

        ' These two Boolean rows use their own message numbers, 224 and 225, instead of the
        ' MessageText006 shared by the earlier account options.
        LstObject.Add(New AddProp(MessageStrings.MessageText224, LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText225, LocalizedStrings.strFrSamAccountisdisabled, TypeCode.Boolean))

        ' Full name, password and re-entered password are String, while password required and
        ' locked out are Boolean. These five rows sit at indices 239 to 243.
        LstObject.Add(New AddProp(MessageStrings.MessageText226, LocalizedStrings.strFrFullName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText227, LocalizedStrings.strFrPasswordRequired, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText228, LocalizedStrings.strFrLockedout, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText229, LocalizedStrings.strFrPassword, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText230, LocalizedStrings.strFrReEnterPassword, TypeCode.String))

        ' From here the second argument comes mostly from WmiLabels, mixed with LocalizedStrings.
        ' The first three rows reuse MessageText001, 030 and 013 at indices 244 to 246, so the
        ' next new number, MessageText231, falls at index 247 with an offset of 16.
        LstObject.Add(New AddProp(MessageStrings.MessageText001, WmiLabels.strFrProcessName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText030, WmiLabels.strFrWmiDescription, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText013, WmiLabels.strFrServiceName, TypeCode.String))

        ' LocalizedStrings rows sit in between WmiLabels rows, so the source of the second
        ' argument does not mark a section boundary. This run of Add calls, up to the
        ' domain-of-folder-name row, covers indices 247 to 370.
        LstObject.Add(New AddProp(MessageStrings.MessageText231, LocalizedStrings.strFrCurrentUser, TypeCode.String))
        ' First unsigned tags in the list. UInt64 reaches 18,446,744,073,709,551,615 and UInt32
        ' reaches 4,294,967,295, and neither accepts negative values.
        LstObject.Add(New AddProp(MessageStrings.MessageText232, WmiLabels.strFrMemoryUsage, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText233, WmiLabels.strFrThreads, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText234, WmiLabels.strFrPriority, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText235, WmiLabels.strFrProcessPathtoexecutable, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText236, WmiLabels.strFrCommandLine, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText237, WmiLabels.strFrPageFaults, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText238, WmiLabels.strFrProcessId, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText239, WmiLabels.strFrParentProcessId, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText240, WmiLabels.strFrStatus, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText241, WmiLabels.strFrSessionId, TypeCode.UInt32))
        ' The only Int16 row, at index 258. Its range is -32,768 to 32,767.
        LstObject.Add(New AddProp(MessageStrings.MessageText242, WmiLabels.strFrExecutionState, TypeCode.Int16))
        LstObject.Add(New AddProp(MessageStrings.MessageText243, WmiLabels.strFrPrivatePageCount, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText244, WmiLabels.strFrPageFileUsage, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText245, WmiLabels.strFrPeakPageFileUsage, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText246, WmiLabels.strFrPeakWorkingSetSize, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText247, WmiLabels.strFrPeakVirtualSize, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText248, WmiLabels.strFrQuotaNonPagedPoolUsage, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText249, WmiLabels.strFrQuotaPagedPoolUsage, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText250, WmiLabels.strFrQuotaPeakNonPagedPoolUsage, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText251, WmiLabels.strFrQuotaPeakPagedPoolUsage, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText252, WmiLabels.strFrCreationClassName, TypeCode.String))
        ' DateTime row at index 269, among String rows.
        LstObject.Add(New AddProp(MessageStrings.MessageText253, WmiLabels.strFrCreationDate, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText254, WmiLabels.strFrCSCreationClassName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText255, WmiLabels.strFrServiceState, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText256, WmiLabels.strFrStartMode, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText257, WmiLabels.strFrLogOnAs, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText258, WmiLabels.strFrServicePathtoexecutable, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText259, WmiLabels.strFrSystemName, TypeCode.String))
        ' Three Boolean rows at indices 276 to 279, broken by an UInt32 row between them.
        LstObject.Add(New AddProp(MessageStrings.MessageText260, WmiLabels.strFrAcceptPause, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText261, WmiLabels.strFrAcceptStop, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText262, WmiLabels.strFrCheckPoint, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText263, WmiLabels.strFrDesktopInteract, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText264, WmiLabels.strFrErrorControl, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText265, WmiLabels.strFrExitCode, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText266, WmiLabels.strFrServiceSpecificExitCode, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText267, WmiLabels.strFrServiceType, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText268, WmiLabels.strFrSystemCreationClassName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText269, WmiLabels.strFrTagId, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText270, WmiLabels.strFrWaitHint, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText271, WmiLabels.strFrStarted, TypeCode.Boolean))
        ' DateTime row at index 288 whose second argument comes from LocalizedStrings.
        LstObject.Add(New AddProp(MessageStrings.MessageText272, LocalizedStrings.strFrInstallDate, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText273, WmiLabels.strFrCSName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText274, WmiLabels.strFrCaption, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText275, WmiLabels.strFrHandle, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText276, WmiLabels.strFrHandleCount, TypeCode.Int32))
        ' Kernel-mode time is tagged Int64, while user-mode time further down is UInt64. Code that
        ' branches on the TypeCode meets both tags within this block.
        LstObject.Add(New AddProp(MessageStrings.MessageText277, WmiLabels.strFrKernelModeTime, TypeCode.Int64))
        LstObject.Add(New AddProp(MessageStrings.MessageText278, WmiLabels.strFrMaximumWorkingSetSize, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText279, WmiLabels.strFrMinimumWorkingSetSize, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText280, WmiLabels.strFrOSCreationClassName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText281, WmiLabels.strFrOSName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText282, WmiLabels.strFrOtherOperationCount, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText283, WmiLabels.strFrOtherTransferCount, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText284, WmiLabels.strFrTerminationDate, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText285, WmiLabels.strFrWindowsVersion, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText286, WmiLabels.strFrUserModeTime, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText287, WmiLabels.strFrVirtualSize, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText288, WmiLabels.strFrReadOperationCount, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText289, WmiLabels.strFrWriteOperationCount, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText290, WmiLabels.strFrReadTransferCount, TypeCode.UInt64))
        LstObject.Add(New AddProp(MessageStrings.MessageText291, WmiLabels.strFrWriteTransferCount, TypeCode.UInt64))
        ' CPU is Int64 and base priority is String, while the priority row above is UInt32. Each
        ' tag follows its own row.
        LstObject.Add(New AddProp(MessageStrings.MessageText292, WmiLabels.strFrCPU, TypeCode.Int64))
        LstObject.Add(New AddProp(MessageStrings.MessageText293, WmiLabels.strFrBasePriority, TypeCode.String))
        ' SID user name and SID type rows take their second argument from LocalizedStrings, even
        ' though their neighbours use WmiLabels.
        LstObject.Add(New AddProp(MessageStrings.MessageText294, LocalizedStrings.strFrSIDUserName, TypeCode.String))
        ' MessageText295, at index 311, is shared with the strFrFolderOwner row at index 369.
        LstObject.Add(New AddProp(MessageStrings.MessageText295, WmiLabels.strFrUserName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText296, LocalizedStrings.strFrSIDType, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText297, LocalizedStrings.strFrDeviceID, TypeCode.String))
        ' MessageText018 appears a second time here, at index 314, shared with the strFrDomainName
        ' row at index 17.
        LstObject.Add(New AddProp(MessageStrings.MessageText018, LocalizedStrings.strFrDomain, TypeCode.String))
        ' MessageText298, at index 315, is shared with the strFrUNCFolderPath row at index 365.
        LstObject.Add(New AddProp(MessageStrings.MessageText298, LocalizedStrings.strFrPath, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText299, LocalizedStrings.strFrDisabled, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText300, LocalizedStrings.strFrCurrentDirectory, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText301, LocalizedStrings.strFrProcessStartupInformation, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText302, LocalizedStrings.strFrShowWindow, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText303, LocalizedStrings.strFrReason, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText304, LocalizedStrings.strFrReturnValue, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText305, LocalizedStrings.strFrSid, TypeCode.String))
        ' MessageText001 appears again at index 323, its fifth use in the list.
        LstObject.Add(New AddProp(MessageStrings.MessageText001, LocalizedStrings.strFrShortName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText306, LocalizedStrings.strFrClassName, TypeCode.String))
        ' Four String service rows, indices 325 to 328.
        LstObject.Add(New AddProp(MessageStrings.MessageText307, WmiLabels.strFrServiceStartPassword, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText308, WmiLabels.strFrServiceLoadOrderGroup, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText309, WmiLabels.strFrServiceLoadOrderGroupDependencies, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText310, WmiLabels.strFrServiceDependencies, TypeCode.String))
        ' Message numbers jump from 310 to 328 and then to 356 through 360, before dropping back
        ' to 311. MessageText328 at index 329 is String here, but the strFrFolderSize row that
        ' shares it, at index 355, is Int32. A shared first argument does not imply a shared tag.
        LstObject.Add(New AddProp(MessageStrings.MessageText328, WmiLabels.strFrWmiMailboxSize, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText356, WmiLabels.strFrWMIcomment, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText357, WmiLabels.strFrWMIAllowMaximum, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText358, WmiLabels.strFrWMImaximumAllowed, TypeCode.UInt32))
        LstObject.Add(New AddProp(MessageStrings.MessageText359, WmiLabels.strFrWMIpermissions, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText360, WmiLabels.strFrWMIsidstring, TypeCode.String))
        ' The only row tagged TypeCode.Object, at index 335. It shares MessageText002 with the
        ' String-tagged strFrType row at index 1.
        LstObject.Add(New AddProp(MessageStrings.MessageText002, WmiLabels.strFrEventType, TypeCode.Object))
        LstObject.Add(New AddProp(MessageStrings.MessageText311, WmiLabels.strFrCategory, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText312, LocalizedStrings.strFrEventDescription, TypeCode.String))
        ' Date and time are two separate DateTime rows, indices 338 and 339.
        LstObject.Add(New AddProp(MessageStrings.MessageText313, WmiLabels.strFrDate, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText314, WmiLabels.strFrTime, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText315, WmiLabels.strFrSource, TypeCode.String))
        ' The event row is Int32, at index 341, in contrast to the String category number row.
        LstObject.Add(New AddProp(MessageStrings.MessageText316, LocalizedStrings.strFrEvent, TypeCode.Int32))
        LstObject.Add(New AddProp(MessageStrings.MessageText317, LocalizedStrings.strFrComputer, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText318, WmiLabels.strFrCategoryNumber, TypeCode.String))
        ' The only two rows whose second argument comes from ConfigTexts, both Boolean, at indices
        ' 344 and 345.
        LstObject.Add(New AddProp(MessageStrings.MessageText319, ConfigTexts.ConfigTextSix, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText320, ConfigTexts.ConfigTextSeven, TypeCode.Boolean))
        ' Connection is Boolean. Computer name, admin name, output, old name and new name are
        ' String.
        LstObject.Add(New AddProp(MessageStrings.MessageText321, LocalizedStrings.strFrConnection, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText322, LocalizedStrings.strFrComputerName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText323, LocalizedStrings.strFrAdminName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText324, LocalizedStrings.strFrOutput, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText325, LocalizedStrings.strFrOldName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText326, LocalizedStrings.strFrNewName, TypeCode.String))
        ' MessageText355 appears here, away from the 311 to 327 sequence around it.
        LstObject.Add(New AddProp(MessageStrings.MessageText355, LocalizedStrings.strFrRoundtripTime, TypeCode.String))
        ' MessageText001 in its sixth and last use, at index 353, opening the folder rows.
        LstObject.Add(New AddProp(MessageStrings.MessageText001, LocalizedStrings.strFrFolderName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText327, LocalizedStrings.strFrCanbedeleted, TypeCode.Boolean))
        ' Folder size is Int32, while the WMI mailbox-size row with the same MessageText328 is
        ' String.
        LstObject.Add(New AddProp(MessageStrings.MessageText328, LocalizedStrings.strFrFolderSize, TypeCode.Int32))
        ' Six Boolean rows, indices 356 to 361, each with its own message number.
        LstObject.Add(New AddProp(MessageStrings.MessageText329, LocalizedStrings.strFrFolderNameexistsinDomain, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText330, LocalizedStrings.strFrFolderNameexistsinACL, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText331, LocalizedStrings.strFrFolderNameasusernameisenabled, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText332, LocalizedStrings.strFrFolderNameasusernameisactivenotexpired, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText333, LocalizedStrings.strFrFolderNameisOwner, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText334, LocalizedStrings.strFrWrittenToSince, TypeCode.Boolean))
        ' Rights rows at indices 362 to 364 are String.
        LstObject.Add(New AddProp(MessageStrings.MessageText335, LocalizedStrings.strFrExplicitRights, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText336, LocalizedStrings.strFrInheritedRights, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText337, LocalizedStrings.strFrAllRights, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText298, LocalizedStrings.strFrUNCFolderPath, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText338, LocalizedStrings.strFrLocalFolderPath, TypeCode.String))
        ' Last-write and creation time rows, indices 367 and 368, tagged DateTime.
        LstObject.Add(New AddProp(MessageStrings.MessageText339, LocalizedStrings.strFrLastWriteTime, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText340, LocalizedStrings.strFrCreationTime, TypeCode.DateTime))
        LstObject.Add(New AddProp(MessageStrings.MessageText295, LocalizedStrings.strFrFolderOwner, TypeCode.String))
        ' Last Add of the long contiguous run, at index 370, reusing MessageText128 from the
        ' domain NetBIOS name row.
        LstObject.Add(New AddProp(MessageStrings.MessageText128, LocalizedStrings.strFrDomainofFolderNameasusername, TypeCode.String))

        ' Home-drive share rows use MessageText361 to 365, then 373 to 375, then 379 and 380. The
        ' numbers interleave with the profile rows below rather than running in list order.
        LstObject.Add(New AddProp(MessageStrings.MessageText361, LocalizedStrings.strFrHomeDriveSize, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText362, LocalizedStrings.strFrHomeDriveServer, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText363, LocalizedStrings.strFrHomeDriveLocalPath, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText364, LocalizedStrings.strFrHomeDriveShareName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText365, LocalizedStrings.strFrHomeDriveShareRights, TypeCode.String))
        ' The allow-maximum and maximum-allowed rows here are String, while the WMI rows with
        ' similar labels are Boolean and UInt32.
        LstObject.Add(New AddProp(MessageStrings.MessageText373, LocalizedStrings.strFrHomeDriveShareComment, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText374, LocalizedStrings.strFrHomeDriveShareAllowMaximum, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText375, LocalizedStrings.strFrHomeDriveShareMaximumAllowed, TypeCode.String))
        ' Two Boolean rows closing the home-drive share block, indices 379 and 380.
        LstObject.Add(New AddProp(MessageStrings.MessageText379, LocalizedStrings.strFrHomeDriveIsSharedasUsername, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText380, LocalizedStrings.strFrHomeDriveIsSharedasDirectoryName, TypeCode.Boolean))

        ' Three String rows at indices 381 to 383 using MessageText383 to 385.
        LstObject.Add(New AddProp(MessageStrings.MessageText383, LocalizedStrings.strFrHomeDirectoryOtherShares, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText384, LocalizedStrings.strFrHomeDirectoryNameexistsasShare, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText385, LocalizedStrings.strFrHomeDirectoryAllShares, TypeCode.String))

        ' The profile rows, indices 384 to 393, repeat the home-drive block's shape exactly: eight
        ' String rows followed by two Boolean rows. Code that treats the two blocks alike relies
        ' on this shared shape, so a change to one block needs the same change in the other.
        LstObject.Add(New AddProp(MessageStrings.MessageText366, LocalizedStrings.strFrProfileSize, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText367, LocalizedStrings.strFrProfileServer, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText368, LocalizedStrings.strFrProfileLocalPath, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText369, LocalizedStrings.strFrProfileShareName, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText370, LocalizedStrings.strFrProfileShareRights, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText376, LocalizedStrings.strFrProfileShareComment, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText377, LocalizedStrings.strFrProfileShareAllowMaximum, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText378, LocalizedStrings.strFrProfileShareMaximumAllowed, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText381, LocalizedStrings.strFrProfileIsSharedasUsername, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText382, LocalizedStrings.strFrProfileIsSharedasDirectoryName, TypeCode.Boolean))

        ' Three String rows at indices 394 to 396, matching the three home-directory share rows
        ' above.
        LstObject.Add(New AddProp(MessageStrings.MessageText371, LocalizedStrings.strFrProfileOtherShares, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText372, LocalizedStrings.strFrProfileNameexistsasShare, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText386, LocalizedStrings.strFrProfileAllShares, TypeCode.String))

        ' Six profile-directory option rows at indices 397 to 402 follow the tag order Boolean,
        ' Boolean, Boolean, String, Boolean, String. The message numbers run from 341, giving an
        ' offset of 56.
        LstObject.Add(New AddProp(MessageStrings.MessageText341, LocalizedStrings.strFrCreateProfileDir, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText342, LocalizedStrings.strFrProfileDirMakeOwner, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText343, LocalizedStrings.strFrProfileDirInheritance, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText344, LocalizedStrings.strFrProfileDirRights, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText345, LocalizedStrings.strFrProfileShareCreate, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText346, LocalizedStrings.strFrProfileDirShareName, TypeCode.String))
        ' The home-directory options repeat the profile-directory tag order exactly, at indices
        ' 403 to 408.
        LstObject.Add(New AddProp(MessageStrings.MessageText347, LocalizedStrings.strFrCreateHomeDir, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText348, LocalizedStrings.strFrHomeDirMakeOwner, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText349, LocalizedStrings.strFrHomeDirInheritance, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText350, LocalizedStrings.strFrHomeDirRights, TypeCode.String))
        LstObject.Add(New AddProp(MessageStrings.MessageText351, LocalizedStrings.strFrHomeShareCreate, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText352, LocalizedStrings.strFrHomeDirShareName, TypeCode.String))
        ' Final two Boolean rows, indices 409 and 410.
        LstObject.Add(New AddProp(MessageStrings.MessageText353, LocalizedStrings.strFrCopyHomeFolder, TypeCode.Boolean))
        LstObject.Add(New AddProp(MessageStrings.MessageText354, LocalizedStrings.strFrCopyProfileFolder, TypeCode.Boolean))

        ' Returns all 411 rows, so Count is 411 and the last valid index is 410. The caller
        ' receives the only reference to this new list.
        Return LstObject

    End Function

End Class
End Namespace

' Maps an object-category string to ArrayLists of AddProp entries for three uses: AD attributes to
' write, AD attributes to read, and Exchange mailbox fields to write. Each entry is built from one
' LocalizedStrings constant. Every function compares its argument against StringTableTwo.MessageNN
' values in an If/ElseIf chain; the first equal value picks the branch, and the order of the Add
' calls sets the order of the entries. The functions share no state and need no call order, and
' each call builds and returns a new list. The two AD functions return an empty list when no
' branch matches, while the Exchange function always appends fifteen extension-attribute entries
' after its chain.
Imports Localization

Namespace AducPlus
Partial Public Class Arrs

#Region "AD Property Arrays"

    ''' <summary>
    ''' Create an ArrayList of properties to be WRITTEN to AD for the given AD class name
    ''' </summary>
    Public Shared Function ArrAdAttsWrite(ByVal strObjCategory As String) As ArrayList
        ' A new list is built on every call, so a caller may change the list it gets without
        ' affecting later calls. ArrayList is untyped: every element added here is an AddProp, but
        ' readers get Object back and must cast it.
        Dim arr As New ArrayList

        ' The branches are tested top to bottom with VB's = string comparison, so case sensitivity
        ' follows the project's Option Compare setting. The first StringTableTwo value that equals
        ' the argument wins. If none matches, there is no Else, and the list comes back empty
        ' rather than Nothing.
        If strObjCategory = StringTableTwo.Message03 Then
            ' Entries appear in the list in the order of these Add calls, so this branch yields
            ' twelve entries, starting with strFrAdName and ending with strFrEmail. Reordering
            ' lines here changes what any caller that walks the list by index sees.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrGroupType))
            arr.Add(New AddProp(LocalizedStrings.strFrSIDHistory))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
            arr.Add(New AddProp(LocalizedStrings.strFrManagedBy))
            arr.Add(New AddProp(LocalizedStrings.strFrManagerCanUpdate))
            arr.Add(New AddProp(LocalizedStrings.strFrAdMembers))
            arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))

        ElseIf strObjCategory = StringTableTwo.Message08 Then
            ' Message08 gets seven entries. They are the Message03 write entries without
            ' strFrSamAccountName, strFrGroupType, strFrSIDHistory, strFrManagerCanUpdate and
            ' strFrAdMembers, kept in the same relative order.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
            arr.Add(New AddProp(LocalizedStrings.strFrManagedBy))
            arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))

        ElseIf strObjCategory = StringTableTwo.Message22 Then
            ' Message22 writes only two entries and has no strFrAdName here. ArrAdAttsRead does
            ' list strFrAdName for the same category, so for Message22 the name appears among the
            ' read entries instead of the write entries.
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))

        ElseIf strObjCategory = StringTableTwo.Message02 Then
            ' Message02 has the longest write list: forty-eight entries, from strFrAdName to
            ' strFrLockedout. strFrPassword and strFrReEnterPassword are adjacent. The
            ' account-option entries, from strFrAdUserMustchangepasswordatnextlogon onward, sit
            ' together at the end.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrUserLogonName))
            arr.Add(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix))
            arr.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
            arr.Add(New AddProp(LocalizedStrings.strFrPassword))
            arr.Add(New AddProp(LocalizedStrings.strFrReEnterPassword))
            arr.Add(New AddProp(LocalizedStrings.strFrSIDHistory))
            arr.Add(New AddProp(LocalizedStrings.strFrFirstName))
            arr.Add(New AddProp(LocalizedStrings.strFrInitials))
            arr.Add(New AddProp(LocalizedStrings.strFrLastname))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrManager))
            arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryGroup))
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrOffice))
            arr.Add(New AddProp(LocalizedStrings.strFrEmployeeID))
            arr.Add(New AddProp(LocalizedStrings.strFrProfilepath))
            arr.Add(New AddProp(LocalizedStrings.strFrLogonscript))
            arr.Add(New AddProp(LocalizedStrings.strFrHomeDirectory))
            arr.Add(New AddProp(LocalizedStrings.strFrHomeDrive))
            arr.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
            arr.Add(New AddProp(LocalizedStrings.strFrMobile))
            arr.Add(New AddProp(LocalizedStrings.strFrHomePhone))
            arr.Add(New AddProp(LocalizedStrings.strFrIPPhone))
            arr.Add(New AddProp(LocalizedStrings.strFrFax))
            arr.Add(New AddProp(LocalizedStrings.strFrPager))
            arr.Add(New AddProp(LocalizedStrings.strFrHomePage))
            arr.Add(New AddProp(LocalizedStrings.strFrStreetAddress))
            arr.Add(New AddProp(LocalizedStrings.strFrPOBox))
            arr.Add(New AddProp(LocalizedStrings.strFrCity))
            arr.Add(New AddProp(LocalizedStrings.strFrStateprovince))
            arr.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
            arr.Add(New AddProp(LocalizedStrings.strFrCountry))
            arr.Add(New AddProp(LocalizedStrings.strFrTitle))
            arr.Add(New AddProp(LocalizedStrings.strFrDepartment))
            arr.Add(New AddProp(LocalizedStrings.strFrCompany))
            arr.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
            arr.Add(New AddProp(LocalizedStrings.strFrAccountExpires))
            arr.Add(New AddProp(LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon))
            arr.Add(New AddProp(LocalizedStrings.strFrPasswordneverexpires))
            arr.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))
            arr.Add(New AddProp(LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon))
            arr.Add(New AddProp(LocalizedStrings.strFrAccountissensitiveandcannotbedelegated))
            arr.Add(New AddProp(LocalizedStrings.strFrUseDESencryptiontypesforthisaccount))
            arr.Add(New AddProp(LocalizedStrings.strFrDonotrequirekerberospreauthentication))
            arr.Add(New AddProp(LocalizedStrings.strFrLockedout))

        ElseIf strObjCategory = StringTableTwo.Message04 Then
            ' Message04 yields seventeen entries. It shares strFrPrimaryGroup,
            ' strFrmsNPAllowDialin, strFrAccountExpires and strFrAdAccountisdisabled with the
            ' Message02 branch. It is the only write branch with strFrSavedUser.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrOffice))
            arr.Add(New AddProp(LocalizedStrings.strFrStreet))
            arr.Add(New AddProp(LocalizedStrings.strFrCity))
            arr.Add(New AddProp(LocalizedStrings.strFrStateprovince))
            arr.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
            arr.Add(New AddProp(LocalizedStrings.strFrSavedUser))
            arr.Add(New AddProp(LocalizedStrings.strFrManagedBy))
            arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            arr.Add(New AddProp(LocalizedStrings.strFrPrimaryGroup))
            arr.Add(New AddProp(LocalizedStrings.strFrmsNPAllowDialin))
            arr.Add(New AddProp(LocalizedStrings.strFrAccountExpires))
            arr.Add(New AddProp(LocalizedStrings.strFrAdAccountisdisabled))

        ElseIf strObjCategory = StringTableTwo.Message07 Then
            ' Message07 yields only strFrDescription and strFrAdMemberOf. Like Message22, it has
            ' no strFrAdName entry here; strFrAdName appears only in its read list.
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))

        ElseIf strObjCategory = StringTableTwo.Message05 Then
            ' Message05 yields twenty-six entries. They are mostly the name, contact and address
            ' entries of Message02, without the logon, password, profile and account-option ones.
            ' It uses strFrStreet where Message02 uses strFrStreetAddress; these are separate
            ' LocalizedStrings members.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrFirstName))
            arr.Add(New AddProp(LocalizedStrings.strFrInitials))
            arr.Add(New AddProp(LocalizedStrings.strFrLastname))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrManager))
            arr.Add(New AddProp(LocalizedStrings.strFrAdMemberOf))
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrOffice))
            arr.Add(New AddProp(LocalizedStrings.strFrTelephoneNumber))
            arr.Add(New AddProp(LocalizedStrings.strFrMobile))
            arr.Add(New AddProp(LocalizedStrings.strFrHomePhone))
            arr.Add(New AddProp(LocalizedStrings.strFrIPPhone))
            arr.Add(New AddProp(LocalizedStrings.strFrFax))
            arr.Add(New AddProp(LocalizedStrings.strFrPager))
            arr.Add(New AddProp(LocalizedStrings.strFrHomePage))
            arr.Add(New AddProp(LocalizedStrings.strFrStreet))
            arr.Add(New AddProp(LocalizedStrings.strFrPOBox))
            arr.Add(New AddProp(LocalizedStrings.strFrCity))
            arr.Add(New AddProp(LocalizedStrings.strFrStateprovince))
            arr.Add(New AddProp(LocalizedStrings.strFrZippostalCode))
            arr.Add(New AddProp(LocalizedStrings.strFrCountry))
            arr.Add(New AddProp(LocalizedStrings.strFrTitle))
            arr.Add(New AddProp(LocalizedStrings.strFrDepartment))
            arr.Add(New AddProp(LocalizedStrings.strFrCompany))

        ElseIf strObjCategory = StringTableTwo.Message06 Then
            ' Message06 yields eight entries. For its address it uses strFrAdState and
            ' strFrPostalCode. It does not use strFrStateprovince (used by Message02, Message04
            ' and Message05) or strFrZippostalCode (used by Message02 and Message05).
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrManagedBy))
            arr.Add(New AddProp(LocalizedStrings.strFrAdState))
            arr.Add(New AddProp(LocalizedStrings.strFrStreet))
            arr.Add(New AddProp(LocalizedStrings.strFrCity))
            arr.Add(New AddProp(LocalizedStrings.strFrPostalCode))
            arr.Add(New AddProp(LocalizedStrings.strFrCountry))

        ElseIf strObjCategory = StringTableTwo.Message11 Then
            ' Message11 yields fourteen entries. Only strFrAdName, strFrDescription and
            ' strFrLocation also appear in other write branches; the remaining eleven are unique
            ' to this branch.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrPrinterName))
            arr.Add(New AddProp(LocalizedStrings.strFrUNCName))
            arr.Add(New AddProp(LocalizedStrings.strFrPrintShareName))
            arr.Add(New AddProp(LocalizedStrings.strFrURL))
            arr.Add(New AddProp(LocalizedStrings.strFrPrintServer))
            arr.Add(New AddProp(LocalizedStrings.strFrShortServerName))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrPortName))
            arr.Add(New AddProp(LocalizedStrings.strFrPrintLanguage))
            arr.Add(New AddProp(LocalizedStrings.strFrPrintCollate))
            arr.Add(New AddProp(LocalizedStrings.strFrKeepPrintedJobs))
            arr.Add(New AddProp(LocalizedStrings.strFrDuplexSupported))

        ElseIf strObjCategory = StringTableTwo.Message10 Then
            ' Message10 and Message09 both start with strFrAdName and strFrDescription, and
            ' Message09 adds strFrManagedBy as a third entry.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))

        ElseIf strObjCategory = StringTableTwo.Message09 Then
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrDescription))
            arr.Add(New AddProp(LocalizedStrings.strFrManagedBy))
        End If

        ' With no Else branch, an unknown or misspelled category reaches this point with arr still
        ' empty (Count = 0), so callers must handle a zero-length list. Message30 has a read
        ' branch in ArrAdAttsRead but no branch of its own here.
        Return arr
    End Function

    ''' <summary>
    ''' Create an ArrayList of properties to be READ from AD for the given AD class name
    ''' </summary>
    Public Shared Function ArrAdAttsRead(ByVal strObjCategory As String) As ArrayList
        ' Builds a fresh list per call from the same kind of If/ElseIf chain as ArrAdAttsWrite.
        ' The read branches cover every write category plus Message30, and they are tested in a
        ' slightly different order, with Message05 before Message04.
        Dim arr As New ArrayList

        ' Most read branches end with the same five entries: strFrObjectCategory,
        ' strFrWhenChanged, strFrWhenCreated and the two update-sequence-number entries. The
        ' Message07, Message11, Message30 and Message06 branches vary that tail, as noted at each.
        If strObjCategory = StringTableTwo.Message03 Then
            ' Message03 reads twelve entries. This list carries identity and location entries such
            ' as strFrObjectSID, strFrObjectGUID and strFrDistinguishedName, none of which appear
            ' in any write branch.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectSID))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrIsCriticalSystemObject))
            arr.Add(New AddProp(LocalizedStrings.strFrLastKnownParent))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message08 Then
            ' Message08 reads nine entries: the Message03 read list minus strFrObjectSID,
            ' strFrIsCriticalSystemObject and strFrLastKnownParent, in the same order.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message22 Then
            ' Message22 reads eleven entries: strFrAdName and strFrgPCFileSysPath first, then the
            ' same nine entries as Message08, in the same order.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrgPCFileSysPath))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message02 Then
            ' Message02 reads twelve entries. strFrLockoutTime and strFrPasswordLastSet sit
            ' between strFrCanonicalName and the common tail; strFrPasswordLastSet also appears in
            ' the Message04 read list.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectSID))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrLockoutTime))
            arr.Add(New AddProp(LocalizedStrings.strFrPasswordLastSet))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message05 Then
            ' Message05 reads the same nine entries, in the same order, as Message08, Message10
            ' and the tail of Message22.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message04 Then
            ' Message04 reads twenty-two entries, second only to Message09's list. It starts with
            ' strFrCurrentUser, strFrIPAddress and strFrDNSHostName before the shared identity
            ' entries. Its operating-system, bad-password and service-principal entries appear in
            ' no other branch.
            arr.Add(New AddProp(LocalizedStrings.strFrCurrentUser))
            arr.Add(New AddProp(LocalizedStrings.strFrIPAddress))
            arr.Add(New AddProp(LocalizedStrings.strFrDNSHostName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectSID))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrIsCriticalSystemObject))
            arr.Add(New AddProp(LocalizedStrings.strFrOperatingSystem))
            arr.Add(New AddProp(LocalizedStrings.strFrOSVersion))
            arr.Add(New AddProp(LocalizedStrings.strFrOSServicepack))
            arr.Add(New AddProp(LocalizedStrings.strFrPasswordLastSet))
            arr.Add(New AddProp(LocalizedStrings.strFrBadPasswordTime))
            arr.Add(New AddProp(LocalizedStrings.strFrBadPasswordCount))
            arr.Add(New AddProp(LocalizedStrings.strFrSamAccountType))
            arr.Add(New AddProp(LocalizedStrings.strFrServicePrincipalName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message07 Then
            ' Message07 reads twelve entries, adding strFrSourceAccount and strFrSourceDomain
            ' after strFrObjectGUID. strFrAdName leads this list, while the Message07 write list
            ' lacks it.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrSourceAccount))
            arr.Add(New AddProp(LocalizedStrings.strFrSourceDomain))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            ' Here strFrWhenCreated comes before strFrWhenChanged, the reverse of the Message03,
            ' Message08, Message22, Message02, Message05, Message04, Message10 and Message09
            ' branches. Message11 and Message06 share this reversed order, so code that reads
            ' entries by position must allow for both orders.
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message11 Then
            ' Message11 reads seven entries. It is the only read branch lacking strFrADLocation
            ' and strFrDistinguishedName, and, like Message30, it has no update-sequence-number
            ' entries.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrDriverName))
            arr.Add(New AddProp(LocalizedStrings.strFrDriverVersion))
            arr.Add(New AddProp(LocalizedStrings.strFrPrintMemory))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))

        ElseIf strObjCategory = StringTableTwo.Message30 Then
            ' Message30 is tested only here; neither write function has a branch naming it. Its
            ' nine entries include strFrCommonName, found in no other branch, and omit
            ' strFrObjectCategory and both update-sequence-number entries.
            arr.Add(New AddProp(LocalizedStrings.strFrAdName))
            arr.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCommonName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectSID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrLastKnownParent))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))

        ElseIf strObjCategory = StringTableTwo.Message06 Then
            ' Message06 reads nine entries: the same set as Message05, but with strFrWhenCreated
            ' before strFrWhenChanged.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message10 Then
            ' Message10 reads exactly the Message05 list. The two branches are written out
            ' separately, so editing one leaves the other unchanged.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))

        ElseIf strObjCategory = StringTableTwo.Message09 Then
            ' Message09 reads twenty-three entries, the longest read list. Between
            ' strFrCanonicalName and the common tail, it carries domain, forest, role-owner,
            ' global-catalog, password and lockout entries that appear in no other branch.
            arr.Add(New AddProp(LocalizedStrings.strFrObjectSID))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectGUID))
            arr.Add(New AddProp(LocalizedStrings.strFrADLocation))
            arr.Add(New AddProp(LocalizedStrings.strFrDistinguishedName))
            arr.Add(New AddProp(LocalizedStrings.strFrCanonicalName))
            arr.Add(New AddProp(LocalizedStrings.strFrNTMixedDomain))
            arr.Add(New AddProp(LocalizedStrings.strFrDomainName))
            arr.Add(New AddProp(LocalizedStrings.strFrDomainState))
            arr.Add(New AddProp(LocalizedStrings.strFrForestName))
            arr.Add(New AddProp(LocalizedStrings.strFrForestState))
            arr.Add(New AddProp(LocalizedStrings.strFrInfrastructureRoleOwner))
            arr.Add(New AddProp(LocalizedStrings.strFrRIDRoleOwner))
            arr.Add(New AddProp(LocalizedStrings.strFrPDCRoleOwner))
            arr.Add(New AddProp(LocalizedStrings.strFrGlobalCatalogs))
            arr.Add(New AddProp(LocalizedStrings.strFrMinimalPasswordLength))
            arr.Add(New AddProp(LocalizedStrings.strFrPasswordHistory))
            arr.Add(New AddProp(LocalizedStrings.strFrLockoutAttempts))
            arr.Add(New AddProp(LocalizedStrings.strFrLockoutDuration))
            arr.Add(New AddProp(LocalizedStrings.strFrObjectCategory))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenChanged))
            arr.Add(New AddProp(LocalizedStrings.strFrWhenCreated))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberCurrent))
            arr.Add(New AddProp(LocalizedStrings.strFrUpdateSequenceNumberOriginal))


        End If

        ' As in ArrAdAttsWrite, a category that matches no branch returns an empty list.
        Return arr
    End Function

#End Region


#Region "Exchange Props Arrays"

    ''' <summary>
    ''' Create an ArrayList of properties to be WRITTEN to AD for Exchange Mailbox fields for the given AD class name
    ''' </summary>
    Public Shared Function ArrExchangePropsWrite(ByVal strObjCategory As String) As ArrayList
        ' Unlike the two AD functions, this one never returns an empty list, because the fifteen
        ' extension-attribute entries after the chain are added for any input.
        Dim arr As New ArrayList

        ' Only Message02, Message03, Message08 and Message05 get category-specific Exchange
        ' entries. Every other category, including ones the AD functions handle, goes straight to
        ' the extension attributes.
        If strObjCategory = StringTableTwo.Message02 Then
            ' Message02 yields twenty-three specific entries. It is the only branch with the
            ' sending-size, storage-limit, deleted-item, send-on-behalf, forwarding and
            ' recipient-limit entries. With the extension attributes, the list holds 23 + 15 = 38
            ' entries.
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrSendingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrUsemailboxstoredefaults))
            arr.Add(New AddProp(LocalizedStrings.strFrIssuewarningatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrProhibitsendatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrProhibitsendandreceiveatKB))
            arr.Add(New AddProp(LocalizedStrings.strFrDeleteditemretention))
            arr.Add(New AddProp(LocalizedStrings.strFrKeepdeleteditemsfordays))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
            arr.Add(New AddProp(LocalizedStrings.strFrSendonbehalf))
            arr.Add(New AddProp(LocalizedStrings.strFrForwardingAddress))
            arr.Add(New AddProp(LocalizedStrings.strFrDeliverandRedirect))
            arr.Add(New AddProp(LocalizedStrings.strFrRecipientLimit))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))

        ElseIf strObjCategory = StringTableTwo.Message03 Then
            ' Message03 yields fifteen specific entries, or 15 + 15 = 30 in all. The Message08
            ' branch repeats these fifteen in the same order; they are separate code, so an edit
            ' to one does not reach the other.
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrSendoutofofficemessagestoorginator))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttoowner))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttooriginator))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            arr.Add(New AddProp(LocalizedStrings.strFrExpansionservername))

        ElseIf strObjCategory = StringTableTwo.Message08 Then
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrSendoutofofficemessagestoorginator))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttoowner))
            arr.Add(New AddProp(LocalizedStrings.strFrReporttooriginator))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrMessageTransferAgent))
            arr.Add(New AddProp(LocalizedStrings.strFrExpansionservername))

        ElseIf strObjCategory = StringTableTwo.Message05 Then
            ' Message05 yields thirteen specific entries, 28 in all, and is the only branch with
            ' strFrTargetAddress, placed second after strFrEmail. It shares strFrMapiRecipient and
            ' strFrExchangeInternetLocatorService with Message02. It lacks the out-of-office,
            ' report and expansion-server entries of Message03 and Message08.
            arr.Add(New AddProp(LocalizedStrings.strFrEmail))
            arr.Add(New AddProp(LocalizedStrings.strFrTargetAddress))
            arr.Add(New AddProp(LocalizedStrings.strFrAlias))
            arr.Add(New AddProp(LocalizedStrings.strFrDisplayName))
            arr.Add(New AddProp(LocalizedStrings.strFrSimpledisplayname))
            arr.Add(New AddProp(LocalizedStrings.strFrHideFromAddressLists))
            arr.Add(New AddProp(LocalizedStrings.strFrReceivingmessagesize))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesonlyfrom))
            arr.Add(New AddProp(LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept))
            arr.Add(New AddProp(LocalizedStrings.strFrEmailAddresses))
            arr.Add(New AddProp(LocalizedStrings.strFrMapiRecipient))
            arr.Add(New AddProp(LocalizedStrings.strFrExchangeInternetLocatorService))
        End If

        ' These fifteen Adds sit outside the If, so they run for every category, matched or not,
        ' and always come last. A category with no branch therefore gets exactly these fifteen
        ' entries, strFrextensionAttribute1 through strFrextensionAttribute15, in numeric order.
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

        ' The returned list always holds at least fifteen entries, and at most 38 for Message02.
        Return arr
    End Function

#End Region


End Class
End Namespace

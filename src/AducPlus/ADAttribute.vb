' Reads one attribute of a directory entry and returns it either as a delimited string or as a
' list, turning raw values such as SIDs, GUIDs, flag words and distinguished names into readable
' text unless the caller asks for the original value. Each public Ret call stores the identifier
' and the original-value flag in fields, and then the private Value or ArrMultiValued property
' clears the accumulator, fills it and returns it. Identifiers listed in GetMultivalueProperties
' take a paged path: it first adds primary-group results and then reads the attribute in ranges of
' 1000 through RefreshCache. All other identifiers read the cached property once. Formatters work
' on the shared field mAdsPropVal and replace it in place before it is appended. Caught errors are
' passed to ErrControl, and whatever was collected before the error is returned.
Namespace AducPlus
''' <summary>
''' State for one call lives in fields, so the identifier and flag set by a Ret call stay in effect
''' until the next Ret call replaces them; calls on one instance must not overlap.
''' </summary>
Public Class ADAttribute
    'This class retrieve a specific attribute
    Private mConnToObj As DirectoryServices.DirectoryEntry
    ''' <summary>
    ''' Compared with StringTableTwo.Message02, Message03 and Message04 to decide whether the
    ''' primary-group lookups in RetReturnAllDnByName, RetStrMemberof and PrintPrimaryGroup run at
    ''' all.
    ''' </summary>
    Private mStrObjCategory As String
    ''' <summary>
    ''' Source of the lazily built DomainClass, and compared case-insensitively with the domain's
    ''' users and computers paths in RetReturnAllDnByName.
    ''' </summary>
    Private mStrADsPath As String
    ''' <summary>
    ''' Drives everything downstream: the property name through PropData, the choice of paged or
    ''' single read, and the formatter case in PopFormatStringSelect.
    ''' </summary>
    Private mStrIdentifier As String
    ''' <summary>
    ''' Holds the value currently being processed; the formatters overwrite it with their text
    ''' before it is appended.
    ''' </summary>
    Private mAdsPropVal As Object
    ''' <summary>
    ''' When True, formatting is skipped and the raw values are returned.
    ''' </summary>
    Private mIsOriginalValue As Boolean
    ''' <summary>
    ''' Accumulator for the string result; values are joined with SettingInstringDelimiter and one
    ''' leading delimiter is stripped at the end.
    ''' </summary>
    Private mOrigStr As String
    ''' <summary>
    ''' Accumulator for the list result, recreated on each RetArray call.
    ''' </summary>
    Private mOrigArr As ArrayList
    ''' <summary>
    ''' Cached by DomainClass on first use, so the domain is resolved once per instance.
    ''' </summary>
    Private mObjDomain As AddDomain
    ''' <summary>
    ''' Cached by ADResultObject on first use and read for the primary group token, the primary
    ''' group and the password-last-set value.
    ''' </summary>
    Private mObjADresult As ADResult

    ''' <summary>
    ''' Nothing is queried here; the arguments are stored as given and used only when a Ret method
    ''' runs.
    ''' </summary>
    Public Sub New(ByVal sConn As DirectoryServices.DirectoryEntry, ByVal strObjCategory As String, _
        ByVal strAdsPath As String)
        'Load the sConn, strObjCategory and strAdsPath variable to this class
        mConnToObj = sConn
        mStrObjCategory = strObjCategory
        mStrADsPath = strAdsPath
    End Sub
    ''' <summary>
    ''' Formatted single-string form; equivalent to passing False to the two-argument overload.
    ''' </summary>
    Public Function RetString(ByVal strIdentifier As String) As String
        'This function returns the processed string
        mStrIdentifier = strIdentifier
        mIsOriginalValue = False
        Return Value()
    End Function
    ''' <summary>
    ''' With sIsOriginalValue True, values are joined as their raw ToString text without any
    ''' formatter.
    ''' </summary>
    Public Function RetString(ByVal strIdentifier As String, ByVal sIsOriginalValue As Boolean) As String
        'This function returns the processed string
        mStrIdentifier = strIdentifier
        mIsOriginalValue = sIsOriginalValue
        Return Value()
    End Function
    ''' <summary>
    ''' Formatted list form; each element is the formatted string of one value, and empty strings
    ''' are dropped.
    ''' </summary>
    Public Function RetArray(ByVal strIdentifier As String) As ArrayList
        'This function returns the processed array
        mStrIdentifier = strIdentifier
        mIsOriginalValue = False
        Return ArrMultiValued()
    End Function
    ''' <summary>
    ''' With sIsOriginalValue True, the list holds the raw value objects rather than strings.
    ''' </summary>
    Public Function RetArray(ByVal strIdentifier As String, ByVal sIsOriginalValue As Boolean) As ArrayList
        'This function returns the processed array
        mStrIdentifier = strIdentifier
        mIsOriginalValue = sIsOriginalValue
        Return ArrMultiValued()
    End Function

    ''' <summary>
    ''' The order is needed: clearing first keeps text from an earlier call out of the result, and
    ''' stripping last removes the delimiter that the first append always places in front.
    ''' </summary>
    Private ReadOnly Property Value() As String
        Get
            'This function returns a formated string
            ClearStrOrg()
            PopAllStr()
            ClearTrailingChar()
            Return mOrigStr
        End Get
    End Property

    ''' <summary>
    ''' A fresh list is created before filling, so a list returned earlier is not changed by later
    ''' calls.
    ''' </summary>
    Private ReadOnly Property ArrMultiValued() As ArrayList
        Get
            'This function returns an array
            ClearArrOrg()
            PopAllArr()
            Return mOrigArr
        End Get
    End Property


    Private Sub ClearStrOrg()
        'This function clears the string
        mOrigStr = String.Empty
    End Sub
    ''' <summary>
    ''' Multi-valued identifiers take the ranged read, because a plain read of a large attribute may
    ''' not return every value.
    ''' </summary>
    Private Sub PopAllStr()
        If GetMultivalueProperties() Then
            PopAllStrExt()
        Else
            PopAllStrInt()
        End If
    End Sub
    ''' <summary>
    ''' Collects primary-group results and then the attribute itself in pages of 1000 values,
    ''' appending each page to mOrigStr.
    ''' </summary>
    Private Sub PopAllStrExt()
        'Populate the string
        Try
            Dim strPropertyCritera As String
            Dim intPageEnd As Integer
            Dim intCounter As Integer
            Dim intPageSize As Integer = 1000
            Dim intJ As Integer = 1
            Dim intProIterator As Integer
            ' Runs before any paging, so primary-group names come first in the joined string.
            PopValue()
            ' The first request covers indices 0 to 999 (0 to intPageSize - 1); the format
            ' receives the property name, the first index and the last index.
            strPropertyCritera = String.Format(Localization.WmiAdsiNames.RangedAttributeFormat, PropData.PropName, 0, intPageSize - 1)
            mConnToObj.RefreshCache(New String() {strPropertyCritera})
            intCounter = mConnToObj.Properties(PropData.PropName).Count
            ' Three cases follow the first page: 1 to 999 values mean everything arrived, so one
            ' pass is enough; 0 values return with only what PopValue added; exactly 1000 or more
            ' values mean further pages may exist, so the loop runs.
            If intCounter > 0 AndAlso _
                intCounter < intPageSize Then
                'Enumerate one time
                PopAllStrInt()
            ElseIf intCounter = 0 Then
                Exit Sub
            Else
                'Enumerate many times
                PopAllStrInt()
                ' The loop has no exit condition; it ends only when the inner Try catches an
                ' exception from building or refreshing a range.
                Do
                    ' For intJ = 1 the range is 1000 to 1999, and for intJ = 2 it is 2000 to 2999,
                    ' so pages follow each other with no gap.
                    intProIterator = intJ * intPageSize
                    intPageEnd = ((intJ + 1) * intPageSize) - 1
                    Try
                        strPropertyCritera = String.Format(Localization.WmiAdsiNames.RangedAttributeFormat, PropData.PropName, intProIterator, intPageEnd)
                        mConnToObj.RefreshCache(New String() {strPropertyCritera})
                    Catch exRange As Exception
                        Exit Sub
                    End Try
                    ' Appends whatever the last RefreshCache placed in the property cache for this
                    ' range.
                    PopAllStrInt()
                    intJ += 1
                Loop
            End If
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Adds the primary-group relationship, which the members and memberOf lists don't hold, so the
    ''' shown group list is complete.
    ''' </summary>
    Private Sub PopValue()
        Try
            If mStrIdentifier = Localization.LocalizedStrings.strFrAdMembers Then
                Dim arrListMember As ArrayList
                arrListMember = RetReturnAllDnByName(Localization.LocalizedStrings.strFrDistinguishedName)
                Dim strMember As String
                ' Each distinguished name whose domain can't be resolved is reported to the output
                ' box and skipped instead of failing the whole call.
                For Each strMember In arrListMember
                    Dim sDom As AddDomain = New ADDomain().GetDomainFromPath(strMember)
                    If sDom Is Nothing Then
                        Dim swr As New WriteOutput
                        swr.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(strMember))
                    Else
                        ' Appended as domain plus account name, with the delimiter in front.
                        mOrigStr = mOrigStr & Localization.Helpers.AppHelper.SettingInstringDelimiter & New ADDomain().GetDomainPlusSamNameFromDistName(strMember)
                    End If
                Next
            ElseIf mStrIdentifier = Localization.LocalizedStrings.strFrAdMemberOf Then
                ' Assigned rather than appended; mOrigStr was just cleared by ClearStrOrg, so
                ' nothing is lost here.
                Dim strMemberOf As String = RetStrMemberof(Localization.LocalizedStrings.strFrDistinguishedName)
                If strMemberOf <> String.Empty Then
                    Dim sDom As AddDomain = New ADDomain().GetDomainFromPath(strMemberOf)
                    If sDom Is Nothing Then
                        Dim swr As New WriteOutput
                        swr.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(strMemberOf))
                    Else
                        Dim objDA As New ADDomain
                        mOrigStr = objDA.GetDomainPlusSamNameFromDistName(strMemberOf)
                    End If
                End If
            End If
            ' Strips the leading delimiter left by the first append, before the attribute values
            ' are added.
            ClearTrailingChar()
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Reads whatever values are currently in the property cache, which is the last requested range
    ''' on the paged path or the whole cached property otherwise.
    ''' </summary>
    Private Sub PopAllStrInt()
        Try
            ' PropData builds a new AddProp from mStrIdentifier, so the property name always
            ' follows the current identifier.
            For Each objNobj In mConnToObj.Properties(PropData.PropName)
                mAdsPropVal = objNobj
                PopAllValueStr()
            Next
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Nothing values are skipped so the formatters never call ToString on Nothing.
    ''' </summary>
    Private Sub PopAllValueStr()
        Try
            If mAdsPropVal Is Nothing Then
                Exit Sub
            End If
            PopFormatString()
            PopValueAllValue()
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Empty texts are dropped, so the joined string gets no empty segment between two delimiters.
    ''' </summary>
    Private Sub PopValueAllValue()
        If mAdsPropVal.ToString = String.Empty Then Exit Sub
        mOrigStr = mOrigStr & Localization.Helpers.AppHelper.SettingInstringDelimiter & mAdsPropVal.ToString
    End Sub
    ''' <summary>
    ''' Only the first occurrence is removed, and only when the string starts with it; with
    ''' delimiter D, the text "DaDb" becomes "aDb", while "aDb" is left unchanged.
    ''' </summary>
    Private Sub ClearTrailingChar()
        If mOrigStr.StartsWith(Localization.Helpers.AppHelper.SettingInstringDelimiter) Then
            mOrigStr = Replace(mOrigStr, Localization.Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
        End If
    End Sub
    ''' <summary>
    ''' Resets the list so that each RetArray call starts empty.
    ''' </summary>
    Private Sub ClearArrOrg()
        mOrigArr = New ArrayList
    End Sub
    ''' <summary>
    ''' Same split as PopAllStr: multi-valued identifiers use ranged reads.
    ''' </summary>
    Private Sub PopAllArr()
        If GetMultivalueProperties() Then
            PopAllArrExt()
        Else
            PopAllArrInt()
        End If
    End Sub
    ''' <summary>
    ''' Same paging as PopAllStrExt, with 1000 values per range and an exit only through the inner
    ''' catch, but each value is added to mOrigArr.
    ''' </summary>
    Private Sub PopAllArrExt()
        Try
            Dim strPropertyCritera As String
            Dim intPageEnd As Integer
            Dim intCounter As Integer
            Dim intPageSize As Integer = 1000
            Dim intJ As Integer = 1
            Dim intProIterator As Integer
            ' Primary-group entries are added first, so they lead the list.
            PopValueArr()
            strPropertyCritera = String.Format(Localization.WmiAdsiNames.RangedAttributeFormat, PropData.PropName, 0, intPageSize - 1)
            mConnToObj.RefreshCache(New String() {strPropertyCritera})
            intCounter = mConnToObj.Properties(PropData.PropName).Count
            If intCounter > 0 AndAlso _
                intCounter < intPageSize Then
                'Enumerate one time
                PopAllArrInt()
            ElseIf intCounter = 0 Then
                Exit Sub
            Else
                'Enumerate many times
                PopAllArrInt()
                Do
                    intProIterator = intJ * intPageSize
                    intPageEnd = ((intJ + 1) * intPageSize) - 1
                    Try
                        strPropertyCritera = String.Format(Localization.WmiAdsiNames.RangedAttributeFormat, PropData.PropName, intProIterator, intPageEnd)
                        mConnToObj.RefreshCache(New String() {strPropertyCritera})
                    Catch exRange As Exception
                        Exit Sub
                    End Try
                    PopAllArrInt()
                    intJ += 1
                Loop
            End If
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike PopValue, this adds the raw distinguished names, with no domain check or name
    ''' conversion.
    ''' </summary>
    Private Sub PopValueArr()
        Try
            If mStrIdentifier = Localization.LocalizedStrings.strFrAdMembers Then
                Dim arrListMember As ArrayList
                arrListMember = RetReturnAllDnByName(Localization.LocalizedStrings.strFrDistinguishedName)
                Dim strMember As String
                For Each strMember In arrListMember
                    ' Each distinguished name found through the primary group becomes its own list
                    ' element.
                    mOrigArr.Add(strMember)
                Next
            ElseIf mStrIdentifier = Localization.LocalizedStrings.strFrAdMemberOf Then
                Dim strMemberOf As String = RetStrMemberof(Localization.LocalizedStrings.strFrDistinguishedName)
                If strMemberOf <> String.Empty Then
                    mOrigArr.Add(strMemberOf)
                End If
            End If
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Walks the cached values of the current property and hands each one to PopAllValueArr through
    ''' mAdsPropVal.
    ''' </summary>
    Private Sub PopAllArrInt()
        Try
            For Each objNobj In mConnToObj.Properties(PropData.PropName)
                mAdsPropVal = objNobj
                PopAllValueArr()
            Next
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Exactly one of the next two calls adds a value, chosen by mIsOriginalValue.
    ''' </summary>
    Private Sub PopAllValueArr()
        'Enumerate and get all values
        Try
            If mAdsPropVal Is Nothing Then Exit Sub
            'Format the data if original value si true
            PopFormatArrOr()
            'Format the data if original value is false
            PopFormatArray()
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' With the original-value flag set, the raw object is added as it is, even if its text is
    ''' empty.
    ''' </summary>
    Private Sub PopFormatArrOr()
        'This fuction makes the other format unavaiable when the other is desired
        If mIsOriginalValue = False Then Exit Sub
        mOrigArr.Add(mAdsPropVal)
    End Sub
    ''' <summary>
    ''' Without the flag, the value is formatted first and then added as text.
    ''' </summary>
    Private Sub PopFormatArray()
        If mIsOriginalValue = True Then Exit Sub
        PopFormatString()
        PopValueArrAllValue()
    End Sub
    ''' <summary>
    ''' Empty strings are skipped, so the formatted list holds no blank entries.
    ''' </summary>
    Private Sub PopValueArrAllValue()
        If mAdsPropVal.ToString = String.Empty Then Exit Sub
        mOrigArr.Add(mAdsPropVal.ToString)
    End Sub
    ''' <summary>
    ''' Nine identifiers are treated as multi-valued; any other identifier falls through the Select
    ''' and returns the Boolean default, False.
    ''' </summary>
    Private Function GetMultivalueProperties() As Boolean
        Select Case True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrAdMembers
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrAdMemberOf
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrServicePrincipalName
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrManagedObjects
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrSendonbehalf
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrAllowedAttributes
                Return True
            Case mStrIdentifier = Localization.LocalizedStrings.strFrEffectiveAllowedAttributes
                Return True
        End Select
    End Function
    ''' <summary>
    ''' Returns the strPropOfBusq values of every object whose primary group is this object; the
    ''' list is empty when the category doesn't match, for the domain users and computers groups, or
    ''' on error.
    ''' </summary>
    Private Function RetReturnAllDnByName(ByVal strPropOfBusq As String) As ArrayList
        'Return all values
        Dim arrList As New ArrayList

        Try
            ' Only objects of the category held in Message03 can be a primary group, so other
            ' categories return the empty list at once.
            If mStrObjCategory <> Localization.StringTableTwo.Message03 Then Return arrList
            ' These two groups are skipped before any search; the comparison is case-insensitive
            ' through ToLower.
            If mStrADsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = DomainClass.DomainComputers.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Or _
                mStrADsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = DomainClass.DomainUsers.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then Return arrList
            ' Searches the whole domain for objects whose strFrPrimaryGroup value equals this
            ' object's strFrPrimaryGroupToken.
            Dim sAdFind As New ADFind(DomainClass.LdapDom, String.Empty, Localization.LocalizedStrings.strFrPrimaryGroup, ADResultObject.RetAttrToString(Localization.LocalizedStrings.strFrPrimaryGroupToken))
            arrList = sAdFind.FindAllRetAttrArray(strPropOfBusq, False)
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
        Return arrList
    End Function
    ''' <summary>
    ''' Returns one attribute of this object's primary group, or an empty string when the category
    ''' doesn't match or the lookup fails.
    ''' </summary>
    Private Function RetStrMemberof(ByVal strPropOfBusq As String) As String
        Dim strResult As String = String.Empty
        Try
            ' Only the categories in Message02 and Message04 have a primary group to look up.
            If mStrObjCategory <> Localization.StringTableTwo.Message02 AndAlso _
                mStrObjCategory <> Localization.StringTableTwo.Message04 Then Return strResult
            ' The group's SID is built from the domain SID, SidSeparator and this object's
            ' strFrPrimaryGroup value, then searched among objects of the Message03 category.
            Dim sAdFind As New ADFind(DomainClass.LdapDom, Localization.StringTableTwo.Message03, Localization.LocalizedStrings.strFrObjectSID, DomainClass.SID & Localization.Separators.SidSeparator & ADResultObject.RetAttrToString(Localization.LocalizedStrings.strFrPrimaryGroup))
            strResult = sAdFind.FindOneRetAttrToString(strPropOfBusq)
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try

        Return strResult
    End Function
    ''' <summary>
    ''' The original-value flag turns off every conversion, so raw values reach the result.
    ''' </summary>
    Private Sub PopFormatString()
        If mIsOriginalValue = True Then Exit Sub
        PopFormatStringSelect()
    End Sub
    ''' <summary>
    ''' Replaces mAdsPropVal with display text for known identifiers; any identifier not listed
    ''' leaves the value unchanged.
    ''' </summary>
    Private Sub PopFormatStringSelect()
        Select Case mStrIdentifier
            Case Localization.LocalizedStrings.strFrObjectSID
                ' Binary SID converted to its string form through ConvertToOctetString.
                mAdsPropVal = Localization.Helpers.ConversionsHelper.ConvertToOctetString(mAdsPropVal)
            Case Localization.LocalizedStrings.strFrObjectGUID
                ' The GUID bytes are first turned into an octet string and then into GUID text;
                ' the next two cases use the same two steps.
                mAdsPropVal = Localization.Helpers.ConversionsHelper.ConvertHexToStrGuid(Localization.Helpers.ConversionsHelper.ConvertGuidToOctectString(mAdsPropVal, String.Empty))
            Case Localization.LocalizedStrings.strFrmsExchMailboxGuid
                mAdsPropVal = Localization.Helpers.ConversionsHelper.ConvertHexToStrGuid(Localization.Helpers.ConversionsHelper.ConvertGuidToOctectString(mAdsPropVal, String.Empty))
            Case Localization.LocalizedStrings.strFrmsExchPolicyOptionList
                mAdsPropVal = Localization.Helpers.ConversionsHelper.ConvertHexToStrGuid(Localization.Helpers.ConversionsHelper.ConvertGuidToOctectString(mAdsPropVal, String.Empty))
            Case Localization.LocalizedStrings.strFrCountry
                ' Uppercased with the current culture, so a value such as "us" is shown as "US".
                mAdsPropVal = mAdsPropVal.ToString.ToUpper(Globalization.CultureInfo.CurrentCulture)
            Case Localization.LocalizedStrings.strFrUPNSuffixes
                mAdsPropVal = Localization.Separators.UpnPrefix & mAdsPropVal.ToString
            Case Localization.LocalizedStrings.strFrPasswordHistory
                mAdsPropVal = mAdsPropVal.ToString & Localization.StringResources2.PasswordsRememberedSuffix
            Case Localization.LocalizedStrings.strFrMinimalPasswordLength
                mAdsPropVal = mAdsPropVal.ToString & Localization.StringResources2.CharactersSuffix
            Case Localization.LocalizedStrings.strFrLockoutAttempts
                mAdsPropVal = mAdsPropVal.ToString & Localization.StringResources2.AttemptsSuffix
            Case Localization.LocalizedStrings.strFrKeepdeleteditemsfordays
                ' Seconds are divided by 86400 seconds per day; for example, 2592000 gives 30, and
                ' VB's / operator returns a Double.
                mAdsPropVal = CInt(mAdsPropVal) / (24 * 3600)
            Case Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom
                ' This case and the six after it convert a distinguished name to domain plus
                ' account name through Naming.
                mAdsPropVal = New Naming(mAdsPropVal.ToString).ReturnDomainNamePlusSamAccountName
            Case Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept
                mAdsPropVal = New Naming(mAdsPropVal.ToString).ReturnDomainNamePlusSamAccountName
            Case Localization.LocalizedStrings.strFrSendonbehalf
                mAdsPropVal = New Naming(mAdsPropVal.ToString).ReturnDomainNamePlusSamAccountName
            Case Localization.LocalizedStrings.strFrManagedObjects
                mAdsPropVal = New Naming(mAdsPropVal.ToString).ReturnDomainNamePlusSamAccountName
            Case Localization.LocalizedStrings.strFrForwardingAddress
                mAdsPropVal = New Naming(mAdsPropVal.ToString).ReturnDomainNamePlusSamAccountName
            Case Localization.LocalizedStrings.strFrManagedBy
                mAdsPropVal = New Naming(mAdsPropVal.ToString).ReturnDomainNamePlusSamAccountName
            Case Localization.LocalizedStrings.strFrManager
                mAdsPropVal = New Naming(mAdsPropVal.ToString).ReturnDomainNamePlusSamAccountName
            Case Localization.LocalizedStrings.strFrNTMixedDomain
                ' A zero value and a non-zero value map to two different configured texts.
                mAdsPropVal = PrintBooleanNtMixed()
            Case Localization.LocalizedStrings.strFrAdMembers
                ' Members and memberOf values both go through PrintMembers, which also handles
                ' foreign security principals.
                mAdsPropVal = PrintMembers()
            Case Localization.LocalizedStrings.strFrAdMemberOf
                mAdsPropVal = PrintMembers()
            Case Localization.LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon
                ' Each of the seven flag cases checks one bit of the value through
                ' RetAdsAcControl.
                mAdsPropVal = RetAdsAcControl(8388608)
            Case Localization.LocalizedStrings.strFrPasswordneverexpires
                mAdsPropVal = RetAdsAcControl(65536)
            Case Localization.LocalizedStrings.strFrAdAccountisdisabled
                mAdsPropVal = RetAdsAcControl(2)
            Case Localization.LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon
                mAdsPropVal = RetAdsAcControl(262144)
            Case Localization.LocalizedStrings.strFrAccountissensitiveandcannotbedelegated
                mAdsPropVal = RetAdsAcControl(1048576)
            Case Localization.LocalizedStrings.strFrUseDESencryptiontypesforthisaccount
                mAdsPropVal = RetAdsAcControl(2097152)
            Case Localization.LocalizedStrings.strFrDonotrequirekerberospreauthentication
                mAdsPropVal = RetAdsAcControl(4194304)
            Case Localization.LocalizedStrings.strFrGroupType
                ' Shows scope and kind as one name through PrintGroupType.
                mAdsPropVal = PrintGroupType()
            Case Localization.LocalizedStrings.strFrSIDHistory
                ' A SID is resolved to an account name when it belongs to a known domain.
                mAdsPropVal = PrintSIDs()
            Case Localization.LocalizedStrings.strFrPrimaryGroup
                ' The primary group number is resolved to the group's name.
                mAdsPropVal = PrintPrimaryGroup()
        End Select
    End Sub
    ''' <summary>
    ''' Returns an empty string if the value can't be converted to an Integer, because the catch
    ''' leaves strFunctName unchanged.
    ''' </summary>
    Private Function PrintBooleanNtMixed() As String
        Dim strFunctName As String = String.Empty
        Try
            If CInt(mAdsPropVal) = 0 Then
                strFunctName = Localization.ConfigTexts.ConfigTextEight
            Else
                strFunctName = Localization.ConfigTexts.ConfigTextNine
            End If
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
        Return strFunctName
    End Function
    Private Function PrintGroupType() As String
        ' Read as Int64 so that all 32 bits of the group type fit; a value with no scope bit keeps
        ' the global security name set just below.
        Dim intAdsPropVal As Int64 = mAdsPropVal
        Dim strFunctName As String = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal

        Try
            ' Scope bits are tested in the order local (4), global (2), universal (8), so only the
            ' first one set counts. The security-enabled bit 31 set gives a security name, clear
            ' gives a distribution name.
            ' Example: 0x80000002 passes bit 2 and bit 31 and gives
            ' strFrGroupTypeSecurityGroupGlobal.
            If (intAdsPropVal And Localization.NativeConstants.ADS_GROUP_TYPE_LOCAL_GROUP) Then
                If intAdsPropVal And Localization.NativeConstants.ADS_GROUP_TYPE_SECURITY_ENABLED Then
                    strFunctName = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal
                Else
                    strFunctName = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal
                End If
            ElseIf (intAdsPropVal And Localization.NativeConstants.ADS_GROUP_TYPE_GLOBAL_GROUP) Then
                If intAdsPropVal And Localization.NativeConstants.ADS_GROUP_TYPE_SECURITY_ENABLED Then
                    strFunctName = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal
                Else
                    strFunctName = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal
                End If
            ElseIf (intAdsPropVal And Localization.NativeConstants.ADS_GROUP_TYPE_UNIVERSAL_GROUP) Then
                If intAdsPropVal And Localization.NativeConstants.ADS_GROUP_TYPE_SECURITY_ENABLED Then
                    strFunctName = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal
                Else
                    strFunctName = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal
                End If
            End If
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
        Return strFunctName
    End Function
    ''' <summary>
    ''' Returns ConfigTextSix when the checked condition holds and ConfigTextSeven otherwise, or
    ''' after an error.
    ''' </summary>
    Private Function RetAdsAcControl(ByVal AccountFlag As Integer) As String
        Dim strResult As String = Localization.ConfigTexts.ConfigTextSeven

        Try
            Dim iUserAccountControl As Integer = mAdsPropVal
            ' This flag is not tested as a bit; the answer depends on the password-last-set text
            ' instead.
            If (AccountFlag = 8388608) Then
                Dim pwdLastSet As String = ADResultObject.RetInt64ToDate(Localization.LocalizedStrings.strFrPasswordLastSet)
                ' For example, with a value of 512, the expression 512 And Not 8388608 gives 512,
                ' which is non-zero, so the result depends only on whether pwdLastSet equals
                ' ConfigTextThirteen.
                If (pwdLastSet = Localization.ConfigTexts.ConfigTextThirteen) AndAlso ((iUserAccountControl And Not AccountFlag) <> 0) Then
                    strResult = Localization.ConfigTexts.ConfigTextSix
                End If
            ElseIf ((iUserAccountControl And AccountFlag) <> 0) Then
                strResult = Localization.ConfigTexts.ConfigTextSix
            End If
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
        Return strResult
    End Function
    ''' <summary>
    ''' Falls back to the SID string when no domain matches or no name is found.
    ''' </summary>
    Private Function PrintSIDs() As String
        Dim strResult As String = String.Empty
        Try
            Dim strStringSids As String = Localization.Helpers.ConversionsHelper.ConvertToOctetString(mAdsPropVal)
            strResult = strStringSids
            For Each sDom As AddDomain In Localization.Helpers.AppHelper.ArrDomains
                ' Only the first domain whose SID starts the string is searched; the comparison
                ' ignores case.
                If strStringSids.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(sDom.SID.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                    Dim objADF As New ADFind(sDom.LdapDom, String.Empty, Localization.LocalizedStrings.strFrObjectSID, strStringSids)
                    Dim objANaming As New Naming(objADF.FindOneRetAttrToString(Localization.LocalizedStrings.strFrDistinguishedName))
                    Dim strDomainSamName As String = objANaming.ReturnDomainNamePlusSamAccountName
                    ' An empty name keeps the SID string as the result, and the loop stops either
                    ' way.
                    If strDomainSamName = String.Empty Then Exit For
                    strResult = strDomainSamName
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try

        Return strResult
    End Function
    ''' <summary>
    ''' Builds the group SID from the domain SID and the number in mAdsPropVal and returns the
    ''' group's name; the result is empty for other categories or on error.
    ''' </summary>
    Private Function PrintPrimaryGroup() As String
        Dim strResult As String = String.Empty
        Try
            If mStrObjCategory <> Localization.StringTableTwo.Message02 AndAlso _
                 mStrObjCategory <> Localization.StringTableTwo.Message04 Then Return strResult
            Dim objADF As New ADFind(DomainClass.LdapDom, Localization.StringTableTwo.Message03, Localization.LocalizedStrings.strFrObjectSID, DomainClass.SID & Localization.Separators.SidSeparator & mAdsPropVal.ToString)
            strResult = objADF.FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
        Return strResult
    End Function
    ''' <summary>
    ''' Turns a member distinguished name into display text, trying in turn a foreign principal of a
    ''' known domain, a well-known foreign principal, the Message07 pattern, a direct sAMAccountName
    ''' read, and finally Naming.
    ''' </summary>
    Private Function PrintMembers() As String
        'Return a memberof
        Dim strDistinguishedName As String = String.Empty
        Dim strUserPath As String = mAdsPropVal.ToString
        Dim objDom As AddDomain
        Dim strIsMember As String
        Dim arrTemp() As String
        Try
            ' Lowercased once for every Contains check below; the catch also returns this
            ' lowercased text.
            strUserPath = strUserPath.ToLower(Globalization.CultureInfo.CurrentCulture)
            For Each objDom In Localization.Helpers.AppHelper.ArrDomains
                ' The first domain whose SID appears in the path handles the value, and the method
                ' returns inside this branch.
                If strUserPath.Contains(objDom.SID.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                    Dim strSID As String
                    ' Element 1 of the split on CnPrefixLower is taken as the SID. A value without that
                    ' separator throws, and the catch returns the path.
                    arrTemp = Split(strUserPath, Localization.StringResources2.CnPrefixLower)
                    strSID = arrTemp(1)
                    strSID = strSID.ToUpper(Globalization.CultureInfo.CurrentCulture).Replace(Localization.Separators.ForeignPrincipalSuffix, String.Empty)
                    Dim objADF As New ADFind(objDom.LdapDom, String.Empty, Localization.LocalizedStrings.strFrObjectSID, strSID)
                    strDistinguishedName = objADF.FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
                    ' When the first search finds nothing, a second search with the same arguments
                    ' is made before the fallbacks are used.
                    If strDistinguishedName = String.Empty Then
                        objADF = New ADFind(objDom.LdapDom, String.Empty, Localization.LocalizedStrings.strFrObjectSID, strSID)
                        strDistinguishedName = objADF.FindOneRetAttrToString(Localization.LocalizedStrings.strFrAdName)
                        If strDistinguishedName = String.Empty Then
                            ' With no name found, the text is the domain, the SID and the first
                            ' entry of ArrFSPmessages.
                            strDistinguishedName = objDom.DomainName & Localization.Separators.DomainSeparator & strSID & Arrs.ArrFSPmessages(0).ToString
                        Else
                            Dim arrParts() As String
                            ' Only the part before NameSeparator is kept, with the second
                            ' ArrFSPmessages entry added after it.
                            arrParts = Split(strDistinguishedName, Localization.StringTable.NameSeparator())
                            strDistinguishedName = arrParts(0)
                            strDistinguishedName = objDom.DomainName & Localization.Separators.DomainSeparator & strDistinguishedName & Arrs.ArrFSPmessages(1).ToString
                        End If
                    Else
                        strDistinguishedName = objDom.DomainName & Localization.Separators.DomainSeparator & strDistinguishedName
                    End If
                    Return strDistinguishedName
                End If
            Next
            ' Splits the path again for each known SID and returns the PopName of the first SID
            ' that matches, ignoring case.
            For Each objKnownSid As AddKnownSids In Arrs.ArrKnownForeignPrincipals
                arrTemp = Split(strUserPath, Localization.StringResources2.CnPrefixLower)
                Dim strSID As String = arrTemp(1)
                strSID = strSID.ToUpper(Globalization.CultureInfo.CurrentCulture).Replace(Localization.Separators.ForeignPrincipalSuffix, String.Empty)
                If strSID.ToLower(Globalization.CultureInfo.CurrentCulture) = objKnownSid.SID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    Return objKnownSid.PopName
                End If
            Next
            ' A path containing Message07 returns the uppercased SID followed by the third
            ' ArrFSPmessages entry, with no lookup.
            If strUserPath.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(Localization.StringTableTwo.Message07.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                arrTemp = Split(strUserPath, Localization.StringResources2.CnPrefixLower)
                strDistinguishedName = arrTemp(1)
                strDistinguishedName = strDistinguishedName.ToUpper(Globalization.CultureInfo.CurrentCulture).Replace(Localization.Separators.ForeignPrincipalSuffix, _
                    String.Empty) & Arrs.ArrFSPmessages(2).ToString
                Return strDistinguishedName
            End If
            ' Binds to the entry at the path and reads its sAMAccountName; a non-empty value is
            ' prefixed with the domain name and DomainSeparator.
            strIsMember = New ADEntry(New ADDomain().GetAdsPathFromDistName(strUserPath)).RetAttrToString(Localization.LocalizedStrings.strFrSamAccountName)
            If strIsMember <> String.Empty Then
                Return New ADDomain().GetDomainFromPath(strUserPath).DomainName & Localization.Separators.DomainSeparator & strIsMember
            End If
            ' Last fallback, used when the direct read gave an empty account name.
            Return New Naming(strUserPath).ReturnDomainNamePlusSamAccountName
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
            Return strUserPath
        End Try
    End Function
#Region "Properties"
    ''' <summary>
    ''' A new AddProp is built on every access, so PropName always follows the current
    ''' mStrIdentifier.
    ''' </summary>
    Private ReadOnly Property PropData() As AddProp
        Get
            Return New AddProp(mStrIdentifier)
        End Get
    End Property
#End Region


#Region "Classes"
    ''' <summary>
    ''' Resolved from mStrADsPath on first use and cached in mObjDomain for the life of the
    ''' instance.
    ''' </summary>
    Public ReadOnly Property DomainClass() As AddDomain
        Get
            If mObjDomain Is Nothing Then
                mObjDomain = New ADDomain().GetDomainFromPath(mStrADsPath)
            End If
            Return mObjDomain
        End Get
    End Property
    ''' <summary>
    ''' Created on first use over the same entry as mConnToObj and then reused.
    ''' </summary>
    Private ReadOnly Property ADResultObject() As ADResult
        Get
            If mObjADresult Is Nothing Then
                mObjADresult = New ADResult(mConnToObj, True)
            End If
            Return mObjADresult
        End Get
    End Property
#End Region
End Class
End Namespace

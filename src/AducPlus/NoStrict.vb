Imports System.DirectoryServices
Imports System.Globalization
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Security.Principal

Namespace AducPlus
''' <summary>
''' Member access on Object values throughout this class is late-bound through COM, which only
''' compiles with Option Strict Off.
''' </summary>
Public Class NoStrict

    ''' <summary>
    ''' convert group members to array
    ''' </summary>
    ''' <param name="sAddDomain">here goes AddDomain structure filled with appropriate values</param>
    ''' <param name="strComputer">Any computer in domain or domain name</param>
    ''' <param name="sConnChild">connection to group don't forget to make _strPropGroupType value from specified array</param>
    ''' <param name="sPropData">here goes AddProp structure filled with appropriate values</param>
    ''' <returns>ArrayList--System.Collections.ArrayList</returns>
    ''' <remarks>if connection is nothing or ADS_GROUP_TYPE_GLOBAL_GROUP(2) or ADS_GROUP_TYPE_LOCAL_GROUP(4) or LDAP query is nothing function will return empty collection</remarks>
    Public Shared Function GetToArray(ByVal sAddDomain As AddDomain, ByVal strComputer As String, ByVal sConnChild As DirectoryEntry, ByVal sPropData As AddProp) As ArrayList
        ' Any exception ends enumeration and is passed on to the caller, so a partial list is
        ' never returned.
        Dim arrSIDtoString As New ArrayList
        Try
            If Not (sConnChild Is Nothing) Then
                ' Invoke calls the ADSI method named by PropName on the group, and its result is
                ' enumerated late-bound.
                For Each objMember As Object In CType(sConnChild.Invoke(sPropData.PropName), System.Collections.IEnumerable)

                    Dim strDomainAndNameOut As String = FormRemoteSam.GetDomainAndUser(sAddDomain, strComputer, CStr(objMember.Domain), CStr(objMember.Name))
                    ' The same domain and name string is passed as both the second and third
                    ' argument.
                    arrSIDtoString.Add(New AddMembershipProps(CStr(objMember.Name), strDomainAndNameOut, strDomainAndNameOut, FormRemoteSam.GetSid(objMember.objectSid)))
                Next
            End If
        Catch ex As Exception
            Throw
        End Try
        Return arrSIDtoString
    End Function

    ''' <summary>
    ''' convert group members to array of strings
    ''' </summary>
    ''' <param name="sConnChild">connection to group don't forget to make _strPropGroupType value from specified array</param>
    ''' <param name="sPropData">here goes AddProp structure filled with appropriate values</param>
    ''' <returns>ArrayList--System.Collections.ArrayList</returns>
    ''' <remarks>if connection is nothing or ADS_GROUP_TYPE_GLOBAL_GROUP(2) or ADS_GROUP_TYPE_LOCAL_GROUP(4) or LDAP query is nothing function will return empty collection</remarks>
    Public Shared Function MemberSIDsToArray(ByVal sConnChild As DirectoryEntry, ByVal sPropData As AddProp) As ArrayList
        Dim arrSids As New ArrayList
        Try
            If Not (sConnChild Is Nothing) Then
                For Each objMember As Object In CType(sConnChild.Invoke(sPropData.PropName), System.Collections.IEnumerable)
                    ' The binary SID is parsed from offset 0, and ToString gives the S-1-... text
                    ' form.
                    arrSids.Add(New SecurityIdentifier(objMember.objectSid, 0).ToString)
                Next
            End If
        Catch ex As Exception
        End Try
        Return arrSids
    End Function

    ''' <summary>
    ''' convert group members to array
    ''' </summary>
    ''' <param name="sAddDomain">here goes AddDomain structure filled with appropriate values</param>
    ''' <param name="strComputer">Any computer in domain or domain name</param>
    ''' <param name="sConnChild">connection to group don't forget to make a _strPropGroupType value from specified array</param>
    ''' <param name="sPropData">here goes AddProp structure filled with appropriate values</param>
    ''' <returns>string</returns>
    ''' <remarks>if connection is nothing or ADS_GROUP_TYPE_GLOBAL_GROUP(2) or ADS_GROUP_TYPE_LOCAL_GROUP(4) or LDAP query is nothing function will return string.empty</remarks>
    Public Shared Function GetArrayToString(ByVal sAddDomain As AddDomain, ByVal strComputer As String, ByVal sConnChild As DirectoryEntry, ByVal sPropData As AddProp) As String
        Dim strMembersList As String = String.Empty
        Try
            If Not (sConnChild Is Nothing) Then
                For Each objMember As Object In CType(sConnChild.Invoke(sPropData.PropName), System.Collections.IEnumerable)
                    ' Every name is prefixed with the delimiter, so the result starts with one
                    ' extra delimiter.
                    strMembersList = strMembersList & Localization.Helpers.Delimiters.SettingInstringDelimiter & FormRemoteSam.GetDomainAndUser(sAddDomain, strComputer, CStr(objMember.Domain), CStr(objMember.Name))
                Next
                If strMembersList <> String.Empty Then
                    ' Only the first occurrence is replaced, so with delimiter d and members A and
                    ' B, dAdB becomes AdB.
                    strMembersList = Replace(strMembersList, Localization.Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
        Return strMembersList
    End Function

    ''' <summary>
    ''' Names are compared case-insensitively as domain\name. An empty name returns False without
    ''' querying, and so does any error, so False does not separate "not a member" from a failed
    ''' lookup.
    ''' </summary>
    Public Shared Function GetIsMember(ByVal sAddDomain As AddDomain, ByVal strComputer As String, ByVal sConnChild As DirectoryEntry, ByVal sPropData As AddProp, ByVal strDomainAndNameInp As String) As Boolean
        Try
            If strDomainAndNameInp <> String.Empty AndAlso Not sConnChild Is Nothing Then
                For Each objMember As Object In CType(sConnChild.Invoke(sPropData.PropName), System.Collections.IEnumerable)

                    Dim strDomainAndNameOut As String = FormRemoteSam.GetDomainAndUser(sAddDomain, strComputer, CStr(objMember.Domain), CStr(objMember.Name))
                    If strDomainAndNameOut.ToLower(CultureInfo.CurrentCulture) = strDomainAndNameInp.ToLower(CultureInfo.CurrentCulture) Then
                        Return True
                    End If
                Next

            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' unlock locked account
    ''' </summary>
    ''' <param name="sInfo">set of information: active directory connection, information about adjustment, command line, etc.</param>
    Public Shared Function ChangeAdLocked(ByVal sInfo As ADChange.Info) As ADChange.Info
        Try
            ' Only this category is unlocked; anything else is returned unchanged, though the
            ' connection is still closed.
            If sInfo.ObjCategory = Localization.StringTableTwo.Message02 Then

                Dim strIspRel As Object = GetObject(sInfo.Conn.Path)

                ' GetInfo loads the property cache so IsAccountLocked reflects the server before
                ' it is tested.
                strIspRel.GetInfo()

                If strIspRel.IsAccountLocked Then
                    strIspRel.IsAccountLocked = False
                    ' SetInfo commits the cached change; without it nothing reaches the directory.
                    strIspRel.SetInfo()

                    ' These flags are set only when an unlock was written, so an unlocked account
                    ' leaves them untouched.
                    sInfo.AdjustData.IsAdd = True
                    sInfo.AdjustData.IsAttribute = True
                    If sInfo.IsMessage Then
                        Dim sMessage As New Messaging(sInfo.AdjustData.PropData.Identifier, sInfo.Name, sInfo.AdjustData.CachedValue, Localization.ConfigTexts.ConfigTextSeven, sInfo.ObjCategory, Localization.StringTableOne.Text01, sInfo.DomainClass.DnsDomain)
                        sMessage.DoAddMessage()
                    End If
                End If

            End If

        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            ' Finally closes the connection on every path, including errors and early returns.
            ADChange.DoCloseConn(sInfo)
        End Try

        Return sInfo

    End Function

    ''' <summary>
    ''' set account expiration date
    ''' </summary>
    ''' <param name="sInfo">set of information: active directory connection, information about adjustment, command line, etc.</param>
    ''' <remarks></remarks>
    Public Shared Function ChangeAdDateTime(ByVal sInfo As ADChange.Info) As ADChange.Info
        Try
            If sInfo.ObjCategory = Localization.StringTableTwo.Message02 Or sInfo.ObjCategory = Localization.StringTableTwo.Message04 Then
                Dim strIspRel As Object = GetObject(sInfo.Conn.Path)
                ' CDate parses with the current culture; an unparsable value throws before
                ' anything is written.
                strIspRel.AccountExpirationDate = CDate(sInfo.AdjustData.NewValue)
                strIspRel.SetInfo()
                sInfo.AdjustData.IsAdd = True
                sInfo.AdjustData.IsAttribute = True
                If sInfo.IsMessage Then
                    Dim sMessage As New Messaging(sInfo.AdjustData.PropData.Identifier, sInfo.Name, sInfo.AdjustData.CachedValue, sInfo.AdjustData.NewValue, sInfo.ObjCategory, Localization.StringTableOne.Text01, sInfo.DomainClass.DnsDomain)
                    sMessage.DoAddMessage()
                End If
            Else
                ' A Return inside Try still runs the Finally block.
                Return sInfo
            End If
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            ADChange.DoCloseConn(sInfo)
        End Try
        Return sInfo

    End Function

    ''' <summary>
    ''' pushes sidhistory to destination account from separate screen
    ''' </summary>
    ''' <param name="sWorkingset"></param>
    ''' <param name="sIsToOutputbox">if it is separate screen - true, if do not </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function AddToSidHistory(ByVal sWorkingset As ADSidHistory.WorkingSet, ByVal sIsToOutputbox As Boolean) As Boolean
        Try
            Dim objSID As Object = CreateObject(Localization.WmiAdsiNames.ClonePrincipalProgId, "")
            ' The connection to both domains, given as source DC, source domain, destination DC
            ' and destination domain, must be made before the migrate call.
            CallByName(objSID, Localization.StringTable.DecodeText4754Len14(), CallType.Method, sWorkingset.SourceDomainController, sWorkingset.SourceDomain, sWorkingset.DestinationDomainController, sWorkingset.DestinationDomain)

            objSID.Migrateuserbysourcesamaccountname(sWorkingset.SourceSamAccountName, sWorkingset.DestinationSamAccountName, 0)

            ' Only success returns True; the error paths leave the function at its default of
            ' False.
            Return True
        Catch ex As Exception
            ' Errors are matched by case-insensitive substring, and the first matching code wins.
            For Each objAddadCodes As AddAdErrCodes In Arrs.ArrSidHistoryErrorCodes()
                If ex.Message.ToLower(CultureInfo.CurrentCulture).Contains(objAddadCodes.ErrorString.ToLower(CultureInfo.CurrentCulture)) Then
                    If objAddadCodes.IsDestinationReplace Then
                        objAddadCodes.Message = objAddadCodes.Message.Replace(objAddadCodes.StringToReplace, sWorkingset.DestinationDomain)
                    Else
                        objAddadCodes.Message = objAddadCodes.Message.Replace(objAddadCodes.StringToReplace, sWorkingset.SourceDomain)
                    End If
                    Exits.Message(objAddadCodes.Message, sIsToOutputbox)
                    Exit Function
                End If
            Next
            ' Errors with no known code fall through to the generic handler.
            Call New ErrControl(ex).FormErCon()
        End Try

    End Function

    ''' <summary>
    ''' internal function used to extract sidhistory and compare them with specified list
    ''' </summary>
    ''' <param name="sArrStrings">list of sidhistories to process</param>
    ''' <param name="strAdsPath">user path to extract sidhistories from</param>
    ''' <returns></returns>
    Public Shared Function RemoveFromSidHistory(ByVal sArrStrings As ArrayList, ByVal strAdsPath As String) As Boolean
        Try
            Dim objUserRead As Object = GetObject(strAdsPath)

            ' If the attribute has no values, GetEx throws and the function returns False.
            Dim objSidHistory As Object = objUserRead.GetEx(Localization.WmiAdsiNames.SidHistoryAttribute)

            For Each objSidHold As Byte() In objSidHistory

                For Each strSidToCompare As String In sArrStrings

                    ' PutEx takes its values as an array, hence a one-element array.
                    Dim objStrHold As Object = New Object(0) {}
                    objStrHold(0) = Localization.Helpers.GuidFormatter.ConvertToOctetString(objSidHold)
                    ' The compare is against the octet-string form, so the list must hold that
                    ' form, not S-1-... strings.
                    If objStrHold(0).ToString.ToUpper(CultureInfo.CurrentCulture) = strSidToCompare.ToUpper(CultureInfo.CurrentCulture) Then
                        ' ADS_PROPERTY_DELETE removes only this value and keeps the rest.
                        objUserRead.PutEx(Localization.NativeConstants.ADS_PROPERTY_DELETE, Localization.WmiAdsiNames.SidHistoryAttribute, objStrHold)

                        ' Each match is committed at once, so earlier removals stay even if a
                        ' later one fails.
                        objUserRead.SetInfo()

                    End If
                Next
            Next


            Return True
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try

    End Function

End Class
End Namespace

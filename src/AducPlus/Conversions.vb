' Converts directory attribute values and UI data from one form to another. Byte arrays become SID
' or GUID text, 100-nanosecond large integers become dates or minutes, and loosely typed property
' values become strings, numbers, booleans or byte arrays; a list view can also be copied into a
' grid view. DirInfo turns local folder paths into admin-share paths. DoDirect reads the grids and
' list of a FormSecond and writes the current user into the saved-user attribute through ADChange.
' The conversion and path helpers keep no state, and each catches its own exceptions, passes them
' to ErrControl.FormErCon and then returns a default such as an empty string, 0, False or Nothing,
' so callers must allow for those defaults. DoDirect calls Finish.DoFinish after every save
' attempt.
Imports System.DirectoryServices

Namespace AducPlus
    ''' <summary>
    ''' The counting, SID, time, grid and GUID conversions are instance methods, while the Obj*,
    ''' SystemArray* and SecureString helpers are Shared; the class has no fields.
    ''' </summary>
    Public Class Conversions

        ''' <summary>
        ''' Counts the items whose ImageKey, lowercased with the current culture, contains
        ''' strSchemaClass. The argument itself is not lowercased, so only a lowercase class name
        ''' can match. The result is the implicit function variable, which starts at 0, so an empty
        ''' list gives 0 and an error mid-loop returns the count reached so far.
        ''' </summary>
        Public Function ConvertToCount(ByVal sArrLItems As ArrayList, ByVal strSchemaClass As String) As Integer
            Try
                Dim myObj As myListViewItem
                ' Every element must be a myListViewItem with a non-null ImageKey; anything else
                ' throws and ends the count at that point.
                For Each myObj In sArrLItems
                    If myObj.ImageKey.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(strSchemaClass) Then
                        ConvertToCount = ConvertToCount + 1
                    End If
                Next

            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Converts an Octet/Byte array to String.
        ''' </summary>
        Public Function ConvertToOctetString(ByVal sValues As Byte()) As String
            ' The bytes are read as a binary security identifier starting at offset 0, and the
            ' result is its standard string form beginning "S-1-".
            Dim strSid As System.Security.Principal.SecurityIdentifier = Nothing
            Try
                strSid = New System.Security.Principal.SecurityIdentifier(sValues, 0)
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            ' A byte array that is not a valid SID leaves strSid as Nothing, so after the error is
            ' reported the caller receives an empty string.
            If strSid Is Nothing Then Return String.Empty
            Return strSid.Value
        End Function
        ''' <summary>
        ''' Converts an IADSLargeInteger as LONG to Datetime. 
        ''' </summary>
        Public Function ConvertToDateTime(ByVal sValue As Int64) As String
            ' The ConfigTextThirteen text is returned for the three excluded values and for any
            ' value that fails conversion.
            Dim strIADsLargeInteger As String = Localization.ConfigTexts.ConfigTextThirteen

            Try
                ' Int64.MaxValue, zero and the second constant are treated as having no date and
                ' keep the default text.
                If Not sValue = 9223372036854775807 AndAlso _
                    Not sValue = 94353048000000000 AndAlso _
                    Not sValue = 0 Then
                    ' FromFileTime reads the value as 100-nanosecond ticks since 1601 UTC and
                    ' gives local time; negative or out-of-range values throw, and the default
                    ' text is returned after reporting.
                    Dim dates As Date = Date.FromFileTime(sValue)
                    strIADsLargeInteger = dates.ToString
                End If
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strIADsLargeInteger

        End Function
        ''' <summary>
        ''' Accepts IADsLargeInteger as int64 in 100-nanosecond intervals, 
        ''' and converts to minutes of Lock-Out duration &gt; Reset lock-out after.
        ''' </summary>
        Public Function ConvertLockoutDuration(ByVal sValue As Int64) As String
            '* Used for ldp.lockoutDuration attribute.
            '* There is no Datetime representation of Lock-Out Duration, because it already is a Datetime interval.
            '*tick which is 10^-7 s, thus there are 10^7 ticks in 1 sec and 10^7 * 60 ticks in one min (600000000)
            '*Change from Domain Properties > Group Policy > Account Lockout Policy.

            Dim strLockoutDuration As String = Localization.ConfigTexts.ConfigTextThirteen
            Try
                ' Zero keeps the default text.
                If Not sValue = 0 Then
                    Dim intMinutes As Int64
                    sValue = -1 * sValue '*Change to a positive number.
                    ' The division yields a Double, which CInt rounds to the nearest whole number,
                    ' halves to even. Example: -18000000000 becomes 18000000000, divided by
                    ' 600000000 gives 30, shown as 30 minutes. A quotient beyond Integer range
                    ' makes CInt throw, and the default text is returned.
                    intMinutes = CInt(sValue / 600000000)
                    strLockoutDuration = Localization.InterfaceStrings.strFrInterfaceNumberOfMinutes(intMinutes.ToString)
                End If
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strLockoutDuration
        End Function

        ''' <summary>
        ''' Converts datetime to IADsLargeInteger as int64. 
        ''' </summary>
        ''' <param name="sValue">Pass a System.DateTime.</param>
        Public Function ConvertToInt64(ByVal sValue As DateTime) As Int64
            ' ToFileTime converts a local DateTime to UTC before counting ticks, and it throws for
            ' times before 1601 UTC, in which case 0 is returned after the error is reported.
            Dim strIADsLargeInteger As Int64 = 0
            Try
                strIADsLargeInteger = sValue.ToFileTime
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strIADsLargeInteger
        End Function
        ''' <summary>
        ''' Accepts a sublistview object and returns a datagridview object.
        ''' </summary>
        Public Function ConvertLviewToGview(ByVal sListView As myListView) As myDataGridView
            ' The grid is returned even when an error stops the copy part way, so it may be only
            ' partly filled.
            Dim myGridView As New myDataGridView
            Try

                Dim myHeader As ColumnHeader
                Dim myItem As myListViewItem
                Dim mySubItem As mySubItem

                Dim intcounter As Integer = 0
                ' Header texts are written by position onto columns the grid already has, so the
                ' grid needs at least as many columns as the list has headers; otherwise the
                ' indexer throws and no rows are added.
                For Each myHeader In sListView.Columns
                    myGridView.Columns(intcounter).Name = myHeader.Text
                    intcounter = intcounter + 1
                Next

                ' Each list item becomes one row: a first cell holding the item text, then one
                ' cell for each entry of SubItems, in order.
                For Each myItem In sListView.Items
                    Dim myGridViewRow As New myDataGridViewRow
                    Dim myMainViewCell As New myDataGridViewTextBoxCell(myItem.Text)
                    myGridViewRow.Cells.Add(myMainViewCell)
                    For Each mySubItem In myItem.SubItems
                        Dim myCell As New myDataGridViewTextBoxCell(mySubItem.Text)
                        myGridViewRow.Cells.Add(myCell)
                    Next
                    myGridView.Rows.Add(myGridViewRow)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return myGridView
        End Function
        ''' <summary>
        ''' Accepts Byte array and converts to String.
        ''' </summary>
        ''' <returns>
        ''' \FA\4B\1F\D3\F8\43\00\4A\AD\18\22\95\38\89\58\13.
        ''' </returns>
        Public Function ConvertGuidToOctectString(ByVal sGuid As Byte()) As String
            Dim strOctetGuid As String = String.Empty
            Try
                ' Each byte is written as the Backslash separator followed by the byte in
                ' HexByteFormat, so 16 bytes give 16 separator-and-hex pairs with a leading
                ' separator and none trailing; an empty array gives an empty string, and Nothing
                ' throws and also gives an empty string.
                For Each bPart As Byte In sGuid
                    strOctetGuid = strOctetGuid & Localization.Separators.Backslash & bPart.ToString(Localization.StringResources2.HexByteFormat)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strOctetGuid
        End Function
        ''' <summary>
        ''' Accepts Byte array and converts to String.
        ''' </summary>
        ''' <param name="strDelimiter">Delimiter. eg: '\'</param>
        ''' <returns>
        ''' eg: \FA\4B\1F\D3\F8\43\00\4A\AD\18\22\95\38\89\58\13.
        ''' </returns>
        Public Function ConvertGuidToOctectString(ByVal sGuid As Byte(), ByVal strDelimiter As String) As String
            Dim strOctetGuid As String = String.Empty
            Try
                ' Works like the first overload, but strDelimiter goes before each byte in place
                ' of Backslash.
                For Each bPart As Byte In sGuid
                    strOctetGuid = strOctetGuid & strDelimiter & bPart.ToString(Localization.StringResources2.HexByteFormat)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strOctetGuid
        End Function
        ''' <summary>
        ''' Accepts guid and converts to Octet/Hex String.
        ''' </summary>
        ''' <returns>
        ''' \FA\4B\1F\D3\F8\43\00\4A\AD\18\22\95\38\89\58\13.
        ''' </returns>
        Public Function ConvertGuidToOctectString(sGuid As System.Guid) As String
            Dim strOctetGuid As String = String.Empty
            Try
                ' ToByteArray stores the first three GUID fields little-endian, so its first eight
                ' bytes are not in the order of the hyphenated text.
                Dim bArrGuid As Byte() = sGuid.ToByteArray()
                For Each bPart As Byte In bArrGuid
                    strOctetGuid = strOctetGuid & Localization.Separators.Backslash & bPart.ToString(Localization.StringResources2.HexByteFormat)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strOctetGuid
        End Function
        ''' <summary>
        ''' Accepts guid as string and converts to Octet String.
        ''' </summary>
        ''' <param name="strGuid">Hexadecimal format without hyphens</param>
        ''' <returns>
        ''' eg: \FA\4B\1F\D3\F8\43\00\4A\AD\18\22\95\38\89\58\13.
        ''' </returns>
        Public Function ConvertStrGuidToOctetString(ByVal strGuid As String) As String
            Dim strOctetGuid As String = String.Empty

            Try
                ' The Guid constructor accepts the 32-digit form as well as hyphenated and braced
                ' forms; any other text throws a FormatException, and an empty string is returned.
                Dim GuidObject As Guid = New Guid(strGuid)
                Dim strArrGuid() As Byte = GuidObject.ToByteArray()

                For Each Part As Byte In strArrGuid
                    strOctetGuid = strOctetGuid & Localization.Separators.Backslash & Part.ToString(Localization.StringResources2.HexByteFormat)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strOctetGuid
        End Function
        ''' <summary>
        ''' Accepts guid as string and converts to Byte.
        ''' </summary>
        ''' <param name="strGuid">Hexadecimal format with hyphens.</param>
        Public Function ConvertStrGuidToByteArray(ByVal strGuid As String) As Byte()
            Dim blbinaryGuid() As Byte = Nothing
            Try
                ' On unparseable text the handler runs and Nothing is returned, so callers must
                ' check before using the array.
                Dim guidObject As System.Guid = New System.Guid(strGuid)
                blbinaryGuid = guidObject.ToByteArray()
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return blbinaryGuid
        End Function
        ''' <summary>
        ''' Converts hex guid to String guid with hyphens.
        ''' </summary>
        ''' <param name="strGuid">Hexadecimal format without hyphens.</param>
        Public Function ConvertHexToStrGuid(ByVal strGuid As String) As String
            Dim strGuidHex As String = String.Empty
            Try
                Dim intCount As Integer

                ' Mid is 1-based. The first three groups are byte-reversed by reading pairs at
                ' positions 7, 5, 3, 1, then 11, 9, then 15, 13, and the last two groups are
                ' copied as they stand, so the hex of Guid.ToByteArray turns back into the usual
                ' GUID text. Example: "00112233445566778899AABBCCDDEEFF" gives
                ' "33221100-5544-7766-8899-AABBCCDDEEFF". Mid returns what remains, or an empty
                ' string, for short input, so a short input gives a shortened result rather than
                ' an error.
                For intCount = 1 To 4
                    strGuidHex &= Mid(strGuid, 9 - (2 * (intCount)), 2)
                Next

                strGuidHex &= Localization.Separators.Hyphen

                For intCount = 1 To 2
                    strGuidHex &= Mid(strGuid, 13 - (2 * (intCount)), 2)
                Next

                strGuidHex &= Localization.Separators.Hyphen

                For intCount = 1 To 2
                    strGuidHex &= Mid(strGuid, 17 - (2 * (intCount)), 2)
                Next

                strGuidHex &= Localization.Separators.Hyphen & Mid(strGuid, 17, 4)

                strGuidHex &= Localization.Separators.Hyphen & Mid(strGuid, 21)

            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strGuidHex
        End Function
        ''' <summary>
        ''' Accepts guid as string and converts to an hex string.
        ''' </summary>
        ''' <param name="strGuid">Hexadecimal format with hyphens.</param>
        Public Function ConvertStrGuidToHex(ByVal strGuid As String) As String
            'The reason you have to do all this is that a GUID is stored in 16 bytes 
            'so to store it in a string you have to write in as hex, like \FA\4B\1F\D3\F8\43\00\4A\AD\18\22\95\38\89\58\13.

            Dim strHex As String = String.Empty


            Try

                ' Text that already contains a backslash is taken as octet text and returned
                ' unchanged by jumping to label 1.
                If strGuid.Contains(Localization.Separators.Backslash) = True Then
                    strHex = strGuid
                    GoTo 1
                End If
                ' Once the hyphens are gone, the same pair reordering as in ConvertHexToStrGuid
                ' puts the hex into the GUID's byte-array order.
                strGuid = strGuid.Replace(Localization.Separators.Hyphen, String.Empty)
                Dim intCount As Integer
                For intCount = 1 To 4
                    strHex &= Mid(strGuid, 9 - (2 * (intCount)), 2)
                Next

                For intCount = 1 To 2
                    strHex &= Mid(strGuid, 13 - (2 * (intCount)), 2)
                Next

                For intCount = 1 To 2
                    strHex &= Mid(strGuid, 17 - (2 * (intCount)), 2)
                Next
                strHex &= Mid(strGuid, 17, 4)
                strHex &= Mid(strGuid, 21)

                ' The For bounds are taken once, and backslashes are inserted from the last pair
                ' back to index 0 in steps of two, so each insert leaves the lower indexes still
                ' at pair starts. Example: "33221100-5544-7766-8899-AABBCCDDEEFF" becomes
                ' "00112233445566778899AABBCCDDEEFF" and then
                ' "\00\11\22\33\44\55\66\77\88\99\AA\BB\CC\DD\EE\FF".
                For intCount = strHex.Length - 2 To 0 Step -2
                    strHex = strHex.Insert(intCount, Localization.Separators.Backslash)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
1:
            Return strHex
        End Function


        ''' <summary>
        ''' Each item is put in front of what has been built, so the output lists the array in
        ''' reverse order, with SingleSpace after every item. Example: values a, b, c give c,
        ''' SingleSpace, b, SingleSpace, a, SingleSpace. A null element throws, and the part built
        ''' so far is returned.
        ''' </summary>
        Public Shared Function SystemArrayToSpaceDelimitedString(ByVal sArray As Object, ByVal strPropname As String) As String
            Dim strOut As String = String.Empty
            Try
                If sArray Is Nothing Then Return strOut
                ' An object that is not an array fails this cast, and an empty string is returned
                ' after the error is reported.
                Dim arrObjValues As Array = CType(sArray, Array)
                If arrObjValues Is Nothing Then Return strOut

                For Each objValue As Object In arrObjValues
                    strOut = objValue.ToString & Localization.StringResources2.SingleSpace & strOut
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strOut
        End Function

        ''' <summary>
        ''' sItemCount is a zero-based position in enumeration order, so multidimensional arrays are
        ''' walked row by row. A negative or too-large position, or a Nothing array, returns an
        ''' empty string.
        ''' </summary>
        Public Shared Function SystemArrayGetItem(ByVal sArray As Object, ByVal sItemCount As Integer) As String
            Dim strResult As String = String.Empty
            Try
                Dim arrObjValues As Array = CType(sArray, Array)
                If Not arrObjValues Is Nothing Then
                    Dim intItemCount As Integer
                    For Each objValue As Object In arrObjValues
                        If intItemCount = sItemCount Then
                            strResult = objValue.ToString
                            Exit For
                        End If
                        intItemCount = intItemCount + 1
                    Next
                End If

            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strResult
        End Function

        ''' <summary>
        ''' Nothing gives an empty string rather than throwing.
        ''' </summary>
        Public Shared Function ObjToString(ByVal sObj As Object) As String
            Dim strOut As String = String.Empty
            Try
                If Not sObj Is Nothing Then
                    strOut = sObj.ToString
                End If
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strOut
        End Function

        ''' <summary>
        ''' Nothing, and values whose text is empty, return 0. Other values go through the Visual
        ''' Basic CType conversion, so numeric strings such as "12" convert and fractions are
        ''' rounded, while text that is not a number throws and returns 0 after reporting.
        ''' </summary>
        Public Shared Function ObjToInt(ByVal sObj As Object) As Integer
            Try

                If Not sObj Is Nothing AndAlso Not sObj.ToString = String.Empty Then
                    ObjToInt = CType(sObj, Integer)
                End If

            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Nothing and empty text return False. "True" and "False" text convert, and numbers give
        ''' True when nonzero; other text throws and returns False.
        ''' </summary>
        Public Shared Function ObjToBoolean(ByVal sObj As Object) As Boolean
            Try
                If sObj Is Nothing Then Exit Function
                If sObj.ToString = String.Empty Then Exit Function
                ObjToBoolean = CType(sObj, Boolean)
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' PropertyValueCollection.Value is Nothing for an empty property, the single object for
        ''' one value, and an array for several, so only a single convertible value can give True;
        ''' the other cases return False.
        ''' </summary>
        Public Shared Function ConnPropToBoolean(ByVal sObj As PropertyValueCollection) As Boolean
            Try
                If sObj Is Nothing Then Exit Function
                If sObj.Value Is Nothing Then Exit Function
                ConnPropToBoolean = CType(sObj.Value, Boolean)
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function

        ''' <summary>
        ''' Nothing gives 0, and a value that cannot convert to Int64 returns 0 after the error is
        ''' reported.
        ''' </summary>
        Public Shared Function ObjToInt64(ByVal sObj As Object) As Int64
            Try
                If Not sObj Is Nothing Then
                    ObjToInt64 = CType(sObj, Int64)
                End If
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function

        ''' <summary>
        ''' Nothing gives 0, and negative or too-large values overflow UInt32 and return 0 after the
        ''' error is reported.
        ''' </summary>
        Public Shared Function ObjToUint32(ByVal sObj As Object) As UInt32
            Try
                If Not sObj Is Nothing Then
                    ObjToUint32 = CType(sObj, UInt32)
                End If
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function

        ''' <summary>
        ''' Nothing is returned for Nothing input and for any object that is not a byte array.
        ''' </summary>
        Public Shared Function ObjToByteArray(ByVal sObj As Object) As Byte()
            Dim ByteArrResult() As Byte = Nothing
            Try
                If Not sObj Is Nothing Then
                    ByteArrResult = CType(sObj, Byte())
                End If
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return ByteArrResult
        End Function


        ''' <summary>
        ''' Characters are appended in order. Nothing input throws at ToCharArray, and an empty
        ''' SecureString is returned. The result is left writable and belongs to the caller to
        ''' dispose.
        ''' </summary>
        Public Shared Function ConvertToSecureString(ByVal strPW As String) As Security.SecureString
            Dim ssPW As New System.Security.SecureString
            Try
                For Each c As Char In strPW.ToCharArray
                    ssPW.AppendChar(c)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return ssPW
        End Function

    End Class


End Namespace

Namespace AducPlus
    ''' <summary>
    ''' Both helpers build admin-share style paths from local folder paths and return an empty
    ''' string for empty input or on error.
    ''' </summary>
    Public Class DirInfo
        Public Shared Function GetLocalPath(ByVal sDirInfo As System.IO.DirectoryInfo) As String
            Dim strlocalPath As String = String.Empty
            Dim strDrive As String
            Try
                If sDirInfo Is Nothing Then Return strlocalPath
                Dim strfullName As String = sDirInfo.FullName
                Dim strroot As String = sDirInfo.Root.FullName
                ' For a root such as "C:\", the character before the colon is the
                ' drive letter. Example: "C:\Temp\Logs" gives "C", the separator, then
                ' "Temp\Logs".
                strDrive = strroot.Substring(strroot.Length - 3, 1)
                ' When sDirInfo is the root itself the remainder is empty, so the result is only
                ' the drive letter and AdminShareSeparator.
                strlocalPath = strDrive & Localization.Separators.AdminShareSeparator & strfullName.Replace(strroot, String.Empty)
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strlocalPath
        End Function
        Public Shared Function GetUncPath(ByVal sComputerName As String, ByVal strFolderPath As String) As String
            Dim strPDLocalPath As String = String.Empty
            Try
                If Not strFolderPath = String.Empty Then
                    ' A bare "e:" and "e:\" both map to the drive's admin share, with the letter
                    ' upper-cased and AdminShareSuffix added; an empty strFolderPath returns an
                    ' empty string.
                    If strFolderPath.Length = 2 Then
                        strPDLocalPath = Localization.StringResources2.UncPrefix & sComputerName & Localization.Separators.Backslash & strFolderPath.Substring(0, 1).ToUpper(System.Globalization.CultureInfo.CurrentCulture) & Localization.Separators.AdminShareSuffix
                        'Directory may be the mounted fileshare  drive eg: "e:\
                    ElseIf strFolderPath.Length = 3 AndAlso strFolderPath.EndsWith(Localization.Separators.Backslash) Then
                        strPDLocalPath = Localization.StringResources2.UncPrefix & sComputerName & Localization.Separators.Backslash & strFolderPath.Substring(0, 1).ToUpper(System.Globalization.CultureInfo.CurrentCulture) & Localization.Separators.AdminShareSuffix
                    Else
                        ' Expects the "X:\" form and appends everything after index 3. Example:
                        ' "d:\data\x" ends with "D", the DriveShareSuffix, then "data\x". Other short
                        ' inputs throw here and return an empty string.
                        strPDLocalPath = Localization.StringResources2.UncPrefix & sComputerName & Localization.Separators.Backslash & strFolderPath.Substring(0, 1).ToUpper(System.Globalization.CultureInfo.CurrentCulture) & Localization.StringResources2.DriveShareSuffix & strFolderPath.Substring(3, strFolderPath.Length - 3)
                    End If
                End If
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
            Return strPDLocalPath
        End Function
    End Class

    ''' <summary>
    ''' Copies the current user into the saved-user attribute, either for the single object shown in
    ''' the owner form's two grids or for each computer selected in its list; the form is fixed at
    ''' construction.
    ''' </summary>
    Public Class DoDirect
        Private ReadOnly ownerForm As FormSecond
        Public Sub New(ByVal sForm As FormSecond)
            ownerForm = sForm
        End Sub
        ''' <summary>
        ''' The saved value comes from grid 1 and the current user from grid 2, and nothing is
        ''' written when they are equal. The Finally block runs Finish.DoFinish on every exit,
        ''' including the early Exit Sub and errors.
        ''' </summary>
        Public Sub SaveUser()
            Try
                Dim myGridView1 As myDataGridView = ownerForm.myDataGridView1
                Dim myGridView2 As myDataGridView = ownerForm.myDataGridView2
                Dim strSaveUser As String = myGridView1.GetValue(Localization.LocalizedStrings.strFrSavedUser)
                Dim strCurrentUser As String = myGridView2.GetValue(Localization.LocalizedStrings.strFrCurrentUser)
                If strCurrentUser = strSaveUser Then Exit Sub
                ' The change is built on grid 2, the grid the current user was read from.
                Dim change As New ADChange(myGridView2, True)
                change.Change(New AddProp(Localization.LocalizedStrings.strFrSavedUser), strCurrentUser)
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            Finally
                Dim fin As New Finish
                fin.DoFinish()
            End Try
        End Sub
        Public Sub SaveUsers()
            Try
                Dim mySubView1 As myListView = ownerForm.myListView1
                ' With nothing selected, an information message is shown and the method exits;
                ' Finally still runs DoFinish.
                If mySubView1.SelectedItems.Count = 0 Then
                    Dim ask As New MessageAsker(ownerForm)
                    ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYouhavenotselectedanycomputerstosavetheCurrentUserto, Localization.InterfaceStrings2.strFrInterfaceInformation)
                    Exit Sub
                End If
                Dim myLViewItem As myListViewItem
                For Each myLViewItem In mySubView1.SelectedItems
                    ' SubItems index 2 of each selected row holds that computer's current user.
                    Dim strCurrentUser As String = CType(myLViewItem.SubItems(2), mySubItem).Text
                    ' Rows with no current user, or showing either of the two ConfigText marker
                    ' values, are skipped.
                    If strCurrentUser Is Nothing OrElse strCurrentUser = String.Empty OrElse strCurrentUser = Localization.ConfigTexts.ConfigTextEleven OrElse strCurrentUser = Localization.ConfigTexts.ConfigTextTwelve Then Continue For
                    Dim adEntry As New ADEntry(myLViewItem.AdsPath)
                    ' The comparison uses the value stored on the directory object, not the list,
                    ' so an unchanged attribute is not rewritten.
                    Dim strSavedUser As String = adEntry.RetAttrToString(Localization.LocalizedStrings.strFrSavedUser)
                    If strSavedUser = strCurrentUser Then Continue For
                    Dim appRes As New AppIsRestricted(myLViewItem.AdsPath)
                    ' Objects reported as restricted are skipped without a write.
                    If appRes.GetIsRestricted Then Continue For
                    ' The Try encloses the whole loop, so an error on one computer stops the
                    ' writes for the rest of the selection.
                    Dim change As New ADChange(myLViewItem, True)
                    change.Change(New AddProp(Localization.LocalizedStrings.strFrSavedUser), strCurrentUser)
                Next
            Catch ex As System.Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            Finally
                Dim fin As New Finish()
                fin.DoFinish()
            End Try
        End Sub
    End Class
End Namespace

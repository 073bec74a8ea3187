' Stands in for the logon, locator and ADSI plumbing that System.DirectoryServices uses on Windows:
' settings of the directory server and account, bound Novell.Directory.Ldap connections, LDAP paths,
' attribute syntaxes and the errors as Windows reports them.
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Novell.Directory.Ldap
Imports Novell.Directory.Ldap.Asn1

Namespace System.DirectoryServices

    ''' <summary>
    ''' Settings (environment): ADSTUB_SERVER, ADSTUB_PORT (389), ADSTUB_DOMAIN, ADSTUB_USER,
    ''' ADSTUB_PASSWORD. They stand for the logged-on user's logon where a path names no server or no
    ''' credentials are given.
    ''' </summary>
    <EditorBrowsable(EditorBrowsableState.Never)>
    Public NotInheritable Class StubConnection

        Private Sub New()
        End Sub

        Private Shared Function Setting(ByVal name As String) As String
            Dim v As String = Environment.GetEnvironmentVariable(name)
            If v Is Nothing Then Return String.Empty
            Return v.Trim()
        End Function

        Public Shared ReadOnly Property Domain As String
            Get
                Dim d As String = Setting("ADSTUB_DOMAIN")
                If d = String.Empty Then d = Setting("USERDNSDOMAIN")
                Return d.ToLowerInvariant()
            End Get
        End Property

        Public Shared ReadOnly Property Server As String
            Get
                Dim s As String = Setting("ADSTUB_SERVER")
                If s = String.Empty Then s = Domain
                If s = String.Empty Then Throw MakeException(&H8007203AI, "The server is not operational.", Nothing)
                Return s
            End Get
        End Property

        Public Shared ReadOnly Property Port As Integer
            Get
                Dim p As Integer
                If Integer.TryParse(Setting("ADSTUB_PORT"), p) AndAlso p > 0 Then Return p
                Return LdapConnection.DEFAULT_PORT
            End Get
        End Property

        Public Shared ReadOnly Property UserName As String
            Get
                Dim u As String = Setting("ADSTUB_USER")
                If u = String.Empty Then u = Setting("USER")
                Return u
            End Get
        End Property

        Public Shared ReadOnly Property Password As String
            Get
                Return Environment.GetEnvironmentVariable("ADSTUB_PASSWORD")
            End Get
        End Property

        ''' <summary>The DNS domain as a DN: test.local gives DC=test,DC=local.</summary>
        Public Shared Function DomainToDn(ByVal dnsDomain As String) As String
            Dim parts As New List(Of String)
            For Each p As String In dnsDomain.Split("."c)
                If p <> String.Empty Then parts.Add("DC=" & p)
            Next
            Return String.Join(",", parts)
        End Function

        ''' <summary>
        ''' The host to contact for a server named in a path: the domain's own names (DNS name,
        ''' NetBIOS name, hosts inside the domain) lead to the configured server.
        ''' </summary>
        Public Shared Function MapHost(ByVal host As String) As String
            If String.IsNullOrEmpty(host) Then Return Server
            Dim h As String = host.ToLowerInvariant()
            Dim d As String = Domain
            Dim nb As String = Setting("USERDOMAIN").ToLowerInvariant()
            If (d <> String.Empty AndAlso (h = d OrElse h.EndsWith("." & d))) OrElse (nb <> String.Empty AndAlso h = nb) Then Return Server
            Return host
        End Function

        ''' <summary>The name to bind with: a bare account name gets the domain as suffix.</summary>
        Public Shared Function BindName(ByVal user As String) As String
            If String.IsNullOrEmpty(user) Then user = UserName
            If user.Contains("@") OrElse user.Contains("\") OrElse user.Contains("=") Then Return user
            If Domain = String.Empty Then Return user
            Return user & "@" & Domain
        End Function

        ''' <summary>A new connection, bound; the caller disconnects it. Nothing given: the settings.</summary>
        Public Shared Function Connect(Optional ByVal host As String = Nothing, Optional ByVal portNumber As Integer = 0,
                                       Optional ByVal user As String = Nothing, Optional ByVal pass As String = Nothing) As LdapConnection
            If String.IsNullOrEmpty(host) Then host = Server
            If portNumber <= 0 Then portNumber = Port
            If String.IsNullOrEmpty(user) Then user = UserName : pass = Password
            Dim conn As New LdapConnection()
            Try
                conn.Connect(host, portNumber)
                conn.Bind(LdapConnection.Ldap_V3, BindName(user), If(pass, String.Empty))
            Catch ex As LdapException
                Try : conn.Disconnect() : Catch : End Try
                Throw ToComException(ex)
            End Try
            Return conn
        End Function

        Private Shared ReadOnly Pool As New Dictionary(Of String, LdapConnection)

        ''' <summary>A bound connection shared by every object with the same server and account.</summary>
        Public Shared Function GetShared(ByVal host As String, ByVal portNumber As Integer, ByVal user As String, ByVal pass As String) As LdapConnection
            If String.IsNullOrEmpty(host) Then host = Server
            If portNumber <= 0 Then portNumber = Port
            If String.IsNullOrEmpty(user) Then user = UserName : pass = Password
            Dim key As String = host.ToLowerInvariant() & ":" & portNumber & "|" & BindName(user) & "|" & pass
            SyncLock Pool
                Dim c As LdapConnection = Nothing
                If Pool.TryGetValue(key, c) AndAlso c.Connected Then Return c
                c = Connect(host, portNumber, user, pass)
                Pool(key) = c
                Return c
            End SyncLock
        End Function

        ''' <summary>Drops a shared connection after the server went away.</summary>
        Friend Shared Sub Forget(ByVal conn As LdapConnection)
            SyncLock Pool
                For Each k As String In New List(Of String)(Pool.Keys)
                    If Pool(k) Is conn Then Pool.Remove(k)
                Next
            End SyncLock
        End Sub

        Private Shared ReadOnly RootDses As New Dictionary(Of String, LdapEntry)

        ''' <summary>The server's RootDSE entry (cached).</summary>
        Public Shared Function RootDse(ByVal conn As LdapConnection) As LdapEntry
            Dim key As String = conn.Host & ":" & conn.Port
            SyncLock RootDses
                Dim e As LdapEntry = Nothing
                If RootDses.TryGetValue(key, e) Then Return e
            End SyncLock
            Dim r As LdapEntry = conn.Read(String.Empty, New String() {"*", "+"})
            SyncLock RootDses
                RootDses(key) = r
            End SyncLock
            Return r
        End Function

        Public Shared Function DefaultNamingContext(ByVal conn As LdapConnection) As String
            Dim a As LdapAttribute = RootDse(conn).getAttribute("defaultNamingContext")
            If a IsNot Nothing Then Return a.StringValue
            Return DomainToDn(Domain)
        End Function

#Region "Errors"
        ''' <summary>An LDAP error as the COM error Windows gives for it.</summary>
        Public Shared Function ToComException(ByVal ex As LdapException) As Exception
            Dim hr As Integer
            Dim msg As String
            Select Case ex.ResultCode
                Case LdapException.NO_SUCH_OBJECT : hr = &H80072030I : msg = "There is no such object on the server."
                Case LdapException.INVALID_CREDENTIALS : hr = &H8007052EI : msg = "The user name or password is incorrect."
                Case LdapException.INSUFFICIENT_ACCESS_RIGHTS : hr = &H80070005I : msg = "Access is denied."
                Case LdapException.ENTRY_ALREADY_EXISTS : hr = &H80071392I : msg = "The object already exists."
                Case LdapException.CONSTRAINT_VIOLATION : hr = &H8007202FI : msg = "A constraint violation occurred."
                Case LdapException.UNWILLING_TO_PERFORM : hr = &H80072035I : msg = "The server is unwilling to process the request."
                Case LdapException.NO_SUCH_ATTRIBUTE : hr = &H8007200AI : msg = "The specified directory service attribute or value does not exist."
                Case LdapException.INVALID_ATTRIBUTE_SYNTAX : hr = &H8007200BI : msg = "The attribute syntax specified to the directory service is invalid."
                Case LdapException.UNDEFINED_ATTRIBUTE_TYPE : hr = &H8007200CI : msg = "The specified directory service attribute or value does not exist."
                Case LdapException.ATTRIBUTE_OR_VALUE_EXISTS : hr = &H8007200DI : msg = "The specified directory service attribute or value already exists."
                Case LdapException.OBJECT_CLASS_VIOLATION : hr = &H80072014I : msg = "The requested operation did not satisfy one or more constraints associated with the class of the object."
                Case LdapException.NOT_ALLOWED_ON_NONLEAF : hr = &H80072015I : msg = "The directory service can perform the requested operation only on a leaf object."
                Case LdapException.NAMING_VIOLATION : hr = &H80072037I : msg = "A naming violation occurred."
                Case LdapException.INVALID_DN_SYNTAX : hr = &H80072032I : msg = "An invalid dn syntax has been specified."
                Case LdapException.FILTER_ERROR : hr = &H80070057I : msg = "The search filter is invalid."
                Case LdapException.SERVER_DOWN, LdapException.CONNECT_ERROR : hr = &H8007203AI : msg = "The server is not operational."
                Case LdapException.SIZE_LIMIT_EXCEEDED : hr = &H80072023I : msg = "The size limit for this request was exceeded."
                Case LdapException.STRONG_AUTH_REQUIRED : hr = &H80072028I : msg = "A more secure authentication method is required for this server."
                Case Else : hr = &H80072020I : msg = "An operations error occurred."
            End Select
            Return MakeException(hr, msg, ex)
        End Function

        Friend Shared Function MakeException(ByVal hr As Integer, ByVal msg As String, ByVal inner As LdapException) As Exception
            Dim ext As Integer = 0
            Dim extMsg As String = String.Empty
            If inner IsNot Nothing Then
                extMsg = If(inner.LdapErrorMessage, String.Empty)
                ' Active Directory starts its message with the Win32 code in hex, e.g. 0000052D: ...
                If extMsg.Length >= 8 Then Integer.TryParse(extMsg.Substring(0, 8), Globalization.NumberStyles.HexNumber, Nothing, ext)
            End If
            Return New DirectoryServicesCOMException(msg & Environment.NewLine, hr, ext, extMsg)
        End Function
#End Region

#Region "Controls"
        ''' <summary>Paged results control (1.2.840.113556.1.4.319) asking for pageSize entries after cookie.</summary>
        Public Shared Function PageControl(ByVal pageSize As Integer, ByVal cookie As Byte()) As LdapControl
            Dim seq As New Asn1Sequence(2)
            seq.add(New Asn1Integer(pageSize))
            seq.add(New Asn1OctetString(ToSBytes(If(cookie, New Byte() {}))))
            Return New LdapControl("1.2.840.113556.1.4.319", False, seq.getEncoding(New LBEREncoder()))
        End Function

        ''' <summary>The cookie of a paged results response control; empty when it was the last page.</summary>
        Public Shared Function PageCookie(ByVal controls As LdapControl()) As Byte()
            If controls Is Nothing Then Return New Byte() {}
            For Each c As LdapControl In controls
                If c.ID = "1.2.840.113556.1.4.319" Then
                    Dim seq As Asn1Sequence = CType(New LBERDecoder().decode(c.getValue()), Asn1Sequence)
                    Return ToBytes(CType(seq.get_Renamed(1), Asn1OctetString).byteValue())
                End If
            Next
            Return New Byte() {}
        End Function

        ''' <summary>Security descriptor flags control (1.2.840.113556.1.4.801): which parts to read or write.</summary>
        Public Shared Function SdFlagsControl(ByVal masks As Integer) As LdapControl
            Dim seq As New Asn1Sequence(1)
            seq.add(New Asn1Integer(masks))
            Return New LdapControl("1.2.840.113556.1.4.801", True, seq.getEncoding(New LBEREncoder()))
        End Function

        ''' <summary>Return deleted objects control (1.2.840.113556.1.4.417).</summary>
        Public Shared Function ShowDeletedControl() As LdapControl
            Return New LdapControl("1.2.840.113556.1.4.417", True, Nothing)
        End Function
#End Region

#Region "Values"
        Public Shared Function ToBytes(ByVal s As SByte()) As Byte()
            If s Is Nothing Then Return New Byte() {}
            Dim b(s.Length - 1) As Byte
            Buffer.BlockCopy(s, 0, b, 0, s.Length)
            Return b
        End Function

        Public Shared Function ToSBytes(ByVal b As Byte()) As SByte()
            Dim s(b.Length - 1) As SByte
            Buffer.BlockCopy(b, 0, s, 0, b.Length)
            Return s
        End Function

        Friend Enum Syntax
            Text
            Int32
            Bool
            Bytes
            LargeInt
            Time
        End Enum

        Private Shared ReadOnly Syntaxes As New Dictionary(Of String, Dictionary(Of String, Syntax))

        ''' <summary>The syntax of each attribute, read once per server from its subschema entry.</summary>
        Friend Shared Function AttributeSyntax(ByVal conn As LdapConnection, ByVal name As String) As Syntax
            Dim key As String = conn.Host & ":" & conn.Port
            Dim map As Dictionary(Of String, Syntax) = Nothing
            SyncLock Syntaxes
                Syntaxes.TryGetValue(key, map)
            End SyncLock
            If map Is Nothing Then
                map = New Dictionary(Of String, Syntax)(StringComparer.OrdinalIgnoreCase)
                Dim sub1 As LdapAttribute = RootDse(conn).getAttribute("subschemaSubentry")
                If sub1 IsNot Nothing Then
                    Dim e As LdapEntry = conn.Read(sub1.StringValue, New String() {"attributeTypes"})
                    Dim at As LdapAttribute = e.getAttribute("attributeTypes")
                    Dim rx As New Text.RegularExpressions.Regex("NAME '([^']+)'.*?SYNTAX '?([0-9.]+)")
                    If at IsNot Nothing Then
                        For Each d As String In at.StringValueArray
                            Dim m = rx.Match(d)
                            If m.Success Then map(m.Groups(1).Value) = SyntaxOf(m.Groups(2).Value)
                        Next
                    End If
                End If
                SyncLock Syntaxes
                    Syntaxes(key) = map
                End SyncLock
            End If
            Dim s As Syntax
            Dim baseName As String = LdapAttribute.getBaseName(name)
            If map.TryGetValue(baseName, s) Then Return s
            Return Syntax.Text
        End Function

        Private Shared Function SyntaxOf(ByVal oid As String) As Syntax
            Select Case oid
                Case "1.3.6.1.4.1.1466.115.121.1.27" : Return Syntax.Int32
                Case "1.3.6.1.4.1.1466.115.121.1.7" : Return Syntax.Bool
                Case "1.3.6.1.4.1.1466.115.121.1.40", "1.2.840.113556.1.4.907", "1.3.6.1.4.1.1466.115.121.1.5" : Return Syntax.Bytes
                Case "1.2.840.113556.1.4.906" : Return Syntax.LargeInt
                Case "1.3.6.1.4.1.1466.115.121.1.24", "1.3.6.1.4.1.1466.115.121.1.53" : Return Syntax.Time
                Case Else : Return Syntax.Text
            End Select
        End Function

        ''' <summary>
        ''' The values of an attribute in the types Windows gives: String, Integer, Boolean, Byte(),
        ''' DateTime, and for large integers Int64 (search results) or a LargeInteger (entries).
        ''' </summary>
        Friend Shared Function ToValues(ByVal conn As LdapConnection, ByVal attr As LdapAttribute, ByVal largeAsObject As Boolean) As Object()
            Dim syn As Syntax = AttributeSyntax(conn, attr.Name)
            If syn = Syntax.Bytes Then
                Dim raw As SByte()() = attr.ByteValueArray
                Dim res(raw.Length - 1) As Object
                For i As Integer = 0 To raw.Length - 1
                    res(i) = ToBytes(raw(i))
                Next
                Return res
            End If
            Dim texts As String() = attr.StringValueArray
            Dim vals(texts.Length - 1) As Object
            For i As Integer = 0 To texts.Length - 1
                vals(i) = FromText(texts(i), syn, largeAsObject)
            Next
            Return vals
        End Function

        Private Shared Function FromText(ByVal t As String, ByVal syn As Syntax, ByVal largeAsObject As Boolean) As Object
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            Select Case syn
                Case Syntax.Int32
                    Dim l As Long
                    If Long.TryParse(t, Globalization.NumberStyles.Integer, inv, l) Then Return CInt(If(l > Integer.MaxValue, l - 4294967296L, l))
                Case Syntax.Bool
                    Return String.Equals(t, "TRUE", StringComparison.OrdinalIgnoreCase)
                Case Syntax.LargeInt
                    Dim l As Long
                    If Long.TryParse(t, Globalization.NumberStyles.Integer, inv, l) Then
                        If largeAsObject Then Return New LargeInteger(l)
                        Return l
                    End If
                Case Syntax.Time
                    Dim d As DateTime
                    Dim formats As String() = {"yyyyMMddHHmmss.0Z", "yyyyMMddHHmmss.fZ", "yyyyMMddHHmmssZ", "yyMMddHHmmssZ", "yyyyMMddHHmmss.fffZ"}
                    If DateTime.TryParseExact(t, formats, inv, Globalization.DateTimeStyles.AdjustToUniversal Or Globalization.DateTimeStyles.AssumeUniversal, d) Then Return d
            End Select
            Return t
        End Function

        ''' <summary>A value given by the program as the attribute value LDAP carries.</summary>
        Friend Shared Sub AddValue(ByVal attr As LdapAttribute, ByVal value As Object)
            Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
            If TypeOf value Is Byte() Then
                attr.addValue(ToSBytes(DirectCast(value, Byte())))
            ElseIf TypeOf value Is Guid Then
                attr.addValue(ToSBytes(DirectCast(value, Guid).ToByteArray()))
            ElseIf TypeOf value Is Boolean Then
                attr.addValue(If(DirectCast(value, Boolean), "TRUE", "FALSE"))
            ElseIf TypeOf value Is DateTime Then
                attr.addValue(DirectCast(value, DateTime).ToUniversalTime().ToString("yyyyMMddHHmmss.0Z", inv))
            ElseIf TypeOf value Is LargeInteger Then
                attr.addValue(DirectCast(value, LargeInteger).Value.ToString(inv))
            ElseIf TypeOf value Is Security.Principal.SecurityIdentifier Then
                Dim sid = DirectCast(value, Security.Principal.SecurityIdentifier)
                Dim b(sid.BinaryLength - 1) As Byte
                sid.GetBinaryForm(b, 0)
                attr.addValue(ToSBytes(b))
            ElseIf TypeOf value Is IFormattable Then
                attr.addValue(DirectCast(value, IFormattable).ToString(Nothing, inv))
            Else
                attr.addValue(value.ToString())
            End If
        End Sub
#End Region

#Region "Paths"
        ''' <summary>
        ''' The parts of an ADsPath: LDAP://server:port/DN, LDAP://DN, LDAP://RootDSE, GC://...
        ''' Host is empty for a path without server.
        ''' </summary>
        Friend Class AdsPath
            Public Provider As String = "LDAP"
            Public Host As String = String.Empty
            Public PortNumber As Integer
            Public Dn As String = String.Empty
            Public IsRootDse As Boolean
            Public IsWinNT As Boolean

            Public Sub New(ByVal path As String)
                If path Is Nothing Then path = String.Empty
                Dim rest As String = path
                Dim m = Text.RegularExpressions.Regex.Match(path, "^([A-Za-z]+):(//)?")
                If m.Success Then
                    Provider = m.Groups(1).Value.ToUpperInvariant()
                    rest = path.Substring(m.Length)
                End If
                If Provider = "WINNT" Then IsWinNT = True : Return
                ' The server part ends at the first slash that is not escaped.
                Dim slash As Integer = -1
                For j As Integer = 0 To rest.Length - 1
                    If rest(j) = "\"c Then j += 1 : Continue For
                    If rest(j) = "/"c Then slash = j : Exit For
                Next
                If slash >= 0 Then
                    Host = rest.Substring(0, slash)
                    Dn = rest.Substring(slash + 1)
                ElseIf rest.Contains("=") OrElse rest.StartsWith("<") OrElse String.Equals(rest, "RootDSE", StringComparison.OrdinalIgnoreCase) Then
                    Dn = rest
                Else
                    Host = rest
                End If
                Dn = Dn.Replace("\/", "/")
                If String.Equals(Dn, "RootDSE", StringComparison.OrdinalIgnoreCase) Then IsRootDse = True : Dn = String.Empty
                Dim c As Integer = Host.LastIndexOf(":"c)
                If c > 0 Then Integer.TryParse(Host.Substring(c + 1), PortNumber) : Host = Host.Substring(0, c)
                If PortNumber = 0 AndAlso Provider = "GC" Then PortNumber = 3268
            End Sub

            ''' <summary>The path of another DN on the same server and provider.</summary>
            Public Function PathOf(ByVal otherDn As String) As String
                Dim s As String = Provider & "://"
                If Host <> String.Empty Then
                    s &= Host
                    If PortNumber > 0 AndAlso Not (Provider = "GC" AndAlso PortNumber = 3268) Then s &= ":" & PortNumber
                    s &= "/"
                End If
                Return s & otherDn.Replace("/", "\/")
            End Function
        End Class

        ''' <summary>The parent DN of a DN (empty at the top).</summary>
        Public Shared Function ParentDn(ByVal dn As String) As String
            For j As Integer = 0 To dn.Length - 1
                If dn(j) = "\"c Then j += 1 : Continue For
                If dn(j) = ","c Then Return dn.Substring(j + 1).TrimStart()
            Next
            Return String.Empty
        End Function

        ''' <summary>The first RDN of a DN, e.g. CN=John Doe.</summary>
        Public Shared Function FirstRdn(ByVal dn As String) As String
            Dim p As String = ParentDn(dn)
            If p = String.Empty Then Return dn
            Return dn.Substring(0, dn.Length - p.Length).TrimEnd(" "c, ","c)
        End Function

        ''' <summary>
        ''' A DN of the forms &lt;SID=...&gt; and &lt;GUID=...&gt; as the object's real DN.
        ''' </summary>
        Public Shared Function ResolveDn(ByVal conn As LdapConnection, ByVal dn As String) As String
            If Not dn.StartsWith("<") Then Return dn
            Dim inner As String = dn.Trim("<"c, ">"c)
            Dim eq As Integer = inner.IndexOf("="c)
            Dim kind As String = inner.Substring(0, eq).ToUpperInvariant()
            Dim v As String = inner.Substring(eq + 1)
            Dim filter As String
            If kind = "SID" Then
                Dim sid As Security.Principal.SecurityIdentifier
                If v.StartsWith("S-", StringComparison.OrdinalIgnoreCase) Then
                    sid = New Security.Principal.SecurityIdentifier(v)
                Else
                    sid = New Security.Principal.SecurityIdentifier(HexToBytes(v), 0)
                End If
                filter = "(objectSid=" & sid.Value & ")"
            Else
                Dim g As Guid
                If Not Guid.TryParse(v, g) Then g = New Guid(HexToBytes(v))
                Dim sb As New Text.StringBuilder("(objectGUID=")
                For Each b As Byte In g.ToByteArray()
                    sb.Append("\"c).Append(b.ToString("x2"))
                Next
                filter = sb.Append(")").ToString()
            End If
            Dim bases As New List(Of String)
            Dim nc As LdapAttribute = RootDse(conn).getAttribute("namingContexts")
            If nc IsNot Nothing Then bases.AddRange(nc.StringValueArray)
            For Each b As String In bases
                Dim cons As LdapSearchConstraints = CType(conn.SearchConstraints.Clone(), LdapSearchConstraints)
                cons.MaxResults = 0
                Dim r As LdapSearchResults = conn.Search(b, LdapConnection.SCOPE_SUB, filter, New String() {"1.1"}, False, cons)
                While r.hasMore()
                    Try
                        Return r.next().DN
                    Catch ex As LdapReferralException
                    End Try
                End While
            Next
            Throw MakeException(&H80072030I, "There is no such object on the server.", Nothing)
        End Function

        Private Shared Function HexToBytes(ByVal hex As String) As Byte()
            Dim b(hex.Length \ 2 - 1) As Byte
            For i As Integer = 0 To b.Length - 1
                b(i) = Convert.ToByte(hex.Substring(i * 2, 2), 16)
            Next
            Return b
        End Function
#End Region

    End Class

    ''' <summary>The large-integer value ADSI gives for Int64 attributes of an entry (IADsLargeInteger).</summary>
    Public Class LargeInteger
        Private mValue As Long
        Public Sub New()
        End Sub
        Public Sub New(ByVal value As Long)
            mValue = value
        End Sub
        Public Property HighPart As Integer
            Get
                Return CInt(mValue >> 32)
            End Get
            Set(ByVal v As Integer)
                mValue = (CLng(v) << 32) Or (mValue And &HFFFFFFFFL)
            End Set
        End Property
        Public Property LowPart As Integer
            Get
                Return CInt(If((mValue And &HFFFFFFFFL) > Integer.MaxValue, (mValue And &HFFFFFFFFL) - 4294967296L, mValue And &HFFFFFFFFL))
            End Get
            Set(ByVal v As Integer)
                mValue = (mValue And &HFFFFFFFF00000000L) Or (CLng(v) And &HFFFFFFFFL)
            End Set
        End Property
        Public ReadOnly Property Value As Long
            Get
                Return mValue
            End Get
        End Property
        Public Overrides Function ToString() As String
            Return mValue.ToString(Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    ''' <summary>A directory error with the COM error code and the server's extended error.</summary>
    <Serializable>
    Public Class DirectoryServicesCOMException
        Inherits COMException
        Private ReadOnly mExtendedError As Integer
        Private ReadOnly mExtendedErrorMessage As String
        Public Sub New()
        End Sub
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
        Public Sub New(ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
        End Sub
        Friend Sub New(ByVal message As String, ByVal hr As Integer, ByVal extendedError As Integer, ByVal extendedMessage As String)
            MyBase.New(message, hr)
            mExtendedError = extendedError
            mExtendedErrorMessage = extendedMessage
        End Sub
        Public ReadOnly Property ExtendedError As Integer
            Get
                Return mExtendedError
            End Get
        End Property
        Public ReadOnly Property ExtendedErrorMessage As String
            Get
                Return mExtendedErrorMessage
            End Get
        End Property
    End Class

End Namespace

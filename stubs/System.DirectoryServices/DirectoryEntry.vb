' Stands in for System.DirectoryServices.DirectoryEntry and its collections (ADSI's IADs objects on
' Windows): an object in the directory read and written over LDAP through Novell.Directory.Ldap.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Novell.Directory.Ldap

Namespace System.DirectoryServices

    Public Enum AuthenticationTypes
        None = 0
        Secure = 1
        Encryption = 2
        SecureSocketsLayer = 2
        ReadonlyServer = 4
        Anonymous = 16
        FastBind = 32
        Signing = 64
        Sealing = 128
        Delegation = 256
        ServerBind = 512
    End Enum

    Public Class DirectoryEntry
        Inherits Component

        Private mPath As String = String.Empty
        Private mParsed As New StubConnection.AdsPath(String.Empty)
        Private mUser As String
        Private mPass As String
        Private mAuth As AuthenticationTypes = AuthenticationTypes.Secure
        Private mConn As LdapConnection
        Private mDn As String
        Private mClasses As String()
        Private mIsNew As Boolean
        Private mNewClass As String
        Private mProps As PropertyCollection
        Private mSec As ActiveDirectorySecurity
        Private mSecSet As Boolean

#Region "Constructors"
        Public Sub New()
        End Sub

        Public Sub New(ByVal path As String)
            Me.Path = path
        End Sub

        Public Sub New(ByVal path As String, ByVal username As String, ByVal password As String)
            Me.New(path)
            mUser = username
            mPass = password
        End Sub

        Public Sub New(ByVal path As String, ByVal username As String, ByVal password As String, ByVal authenticationType As AuthenticationTypes)
            Me.New(path, username, password)
            mAuth = authenticationType
        End Sub

        ''' <summary>A child not yet in the directory (DirectoryEntries.Add).</summary>
        Friend Sub New(ByVal parent As DirectoryEntry, ByVal rdn As String, ByVal schemaClassName As String)
            mUser = parent.mUser : mPass = parent.mPass : mAuth = parent.mAuth
            mConn = parent.Connection
            mDn = rdn & "," & parent.DistinguishedName
            mPath = parent.mParsed.PathOf(mDn)
            mParsed = New StubConnection.AdsPath(mPath)
            mIsNew = True
            mNewClass = schemaClassName
            mClasses = New String() {schemaClassName}
        End Sub
#End Region

#Region "Binding"
        ''' <summary>The bound connection of this entry; binds on first use as Windows does.</summary>
        Friend ReadOnly Property Connection As LdapConnection
            Get
                If mConn Is Nothing Then Bind()
                Return mConn
            End Get
        End Property

        Friend ReadOnly Property DistinguishedName As String
            Get
                If mDn Is Nothing Then Bind()
                Return mDn
            End Get
        End Property

        Friend ReadOnly Property ParsedPath As StubConnection.AdsPath
            Get
                Return mParsed
            End Get
        End Property

        Friend ReadOnly Property IsNewEntry As Boolean
            Get
                Return mIsNew
            End Get
        End Property

        Friend ReadOnly Property IsRootDse As Boolean
            Get
                Return mParsed.IsRootDse
            End Get
        End Property

        Private Sub Bind()
            If mParsed.IsWinNT Then Throw New COMException("The network path was not found." & Environment.NewLine, &H80070035I)
            Dim host As String = StubConnection.MapHost(mParsed.Host)
            Dim port As Integer = mParsed.PortNumber
            If port = 0 AndAlso host = StubConnection.Server Then port = StubConnection.Port
            Dim conn As LdapConnection = StubConnection.GetShared(host, port, mUser, mPass)
            Dim dn As String
            Try
                If mParsed.IsRootDse Then
                    dn = String.Empty
                ElseIf mParsed.Dn = String.Empty Then
                    dn = StubConnection.DefaultNamingContext(conn)
                Else
                    dn = StubConnection.ResolveDn(conn, mParsed.Dn)
                End If
                If Not mParsed.IsRootDse Then
                    Dim e As LdapEntry = conn.Read(dn, New String() {"objectClass"})
                    Dim oc As LdapAttribute = e.getAttribute("objectClass")
                    mClasses = If(oc Is Nothing, New String() {}, oc.StringValueArray)
                    dn = e.DN
                Else
                    mClasses = New String() {}
                End If
            Catch ex As LdapException
                Throw Fail(conn, ex)
            End Try
            mConn = conn
            mDn = dn
        End Sub

        Friend Shared Function Fail(ByVal conn As LdapConnection, ByVal ex As LdapException) As Exception
            If ex.ResultCode = LdapException.SERVER_DOWN OrElse ex.ResultCode = LdapException.CONNECT_ERROR Then StubConnection.Forget(conn)
            Return StubConnection.ToComException(ex)
        End Function

        ''' <summary>Reads attributes of this entry (all of them for Nothing).</summary>
        Friend Function ReadAttributes(ByVal names As String(), Optional ByVal controls As LdapControl() = Nothing) As LdapAttributeSet
            If mIsNew Then Return New LdapAttributeSet()
            Dim conn As LdapConnection = Connection
            Try
                Dim cons As LdapSearchConstraints = CType(conn.SearchConstraints.Clone(), LdapSearchConstraints)
                If controls IsNot Nothing Then cons.setControls(controls)
                If names Is Nothing AndAlso mParsed.IsRootDse Then names = New String() {"*", "+"}
                Return conn.Read(mDn, names, cons).getAttributeSet()
            Catch ex As LdapException
                Throw Fail(conn, ex)
            End Try
        End Function

        Friend Sub Modify(ByVal mods As LdapModification(), Optional ByVal controls As LdapControl() = Nothing)
            Dim conn As LdapConnection = Connection
            Try
                Dim cons As LdapConstraints = CType(conn.Constraints.Clone(), LdapConstraints)
                If controls IsNot Nothing Then cons.setControls(controls)
                conn.Modify(mDn, mods, cons)
            Catch ex As LdapException
                Throw Fail(conn, ex)
            End Try
        End Sub
#End Region

#Region "Identity"
        Public Property Path As String
            Get
                Return mPath
            End Get
            Set(ByVal value As String)
                mPath = If(value, String.Empty)
                mParsed = New StubConnection.AdsPath(mPath)
                mConn = Nothing : mDn = Nothing : mProps = Nothing : mSec = Nothing : mSecSet = False
            End Set
        End Property

        Public Property Username As String
            Get
                Return mUser
            End Get
            Set(ByVal value As String)
                mUser = value : mConn = Nothing
            End Set
        End Property

        Public Property Password As String
            Get
                Return mPass
            End Get
            Set(ByVal value As String)
                mPass = value : mConn = Nothing
            End Set
        End Property

        Public Property AuthenticationType As AuthenticationTypes
            Get
                Return mAuth
            End Get
            Set(ByVal value As AuthenticationTypes)
                mAuth = value
            End Set
        End Property

        Public ReadOnly Property Name As String
            Get
                If mParsed.IsRootDse Then Return "RootDSE"
                Return StubConnection.FirstRdn(DistinguishedName)
            End Get
        End Property

        Public ReadOnly Property SchemaClassName As String
            Get
                If mClasses Is Nothing Then Bind()
                If mIsNew Then Return mNewClass
                If mClasses.Length = 0 Then Return String.Empty
                Return mClasses(mClasses.Length - 1)
            End Get
        End Property

        Public ReadOnly Property Guid As Guid
            Get
                Dim v As Object = Properties("objectGUID").Value
                If TypeOf v Is Byte() Then Return New Guid(DirectCast(v, Byte()))
                Return Guid.Empty
            End Get
        End Property

        Public ReadOnly Property Parent As DirectoryEntry
            Get
                Return New DirectoryEntry(mParsed.PathOf(StubConnection.ParentDn(DistinguishedName)), mUser, mPass, mAuth)
            End Get
        End Property

        Public ReadOnly Property Children As DirectoryEntries
            Get
                Return New DirectoryEntries(Me)
            End Get
        End Property

        Public Shared Function Exists(ByVal path As String) As Boolean
            Try
                Dim e As New DirectoryEntry(path)
                e.Bind()
                Return True
            Catch ex As COMException When ex.ErrorCode = &H80072030I
                Return False
            End Try
        End Function
#End Region

#Region "Properties"
        Public ReadOnly Property Properties As PropertyCollection
            Get
                If mProps Is Nothing Then
                    If mConn Is Nothing Then Bind()
                    mProps = New PropertyCollection(Me)
                End If
                Return mProps
            End Get
        End Property

        Public Sub RefreshCache()
            If mConn Is Nothing Then Bind()
            mProps = New PropertyCollection(Me)
            mProps.Load(Nothing)
            mSec = Nothing : mSecSet = False
        End Sub

        Public Sub RefreshCache(ByVal propertyNames As String())
            Properties.Load(propertyNames)
        End Sub

        Public Sub CommitChanges()
            Dim conn As LdapConnection = Connection
            If mIsNew Then
                Dim attrs As New LdapAttributeSet()
                Dim hasClass As Boolean = False
                For Each pvc As PropertyValueCollection In Properties.Collections
                    If pvc.Count = 0 Then Continue For
                    Dim a As New LdapAttribute(pvc.PropertyName)
                    For Each v As Object In pvc
                        StubConnection.AddValue(a, v)
                    Next
                    If String.Equals(pvc.PropertyName, "objectClass", StringComparison.OrdinalIgnoreCase) Then hasClass = True
                    attrs.Add(a)
                Next
                If Not hasClass Then attrs.Add(New LdapAttribute("objectClass", mNewClass))
                Try
                    conn.Add(New LdapEntry(mDn, attrs))
                Catch ex As LdapException
                    Throw Fail(conn, ex)
                End Try
                mIsNew = False
                mClasses = Nothing
            Else
                Dim mods As New List(Of LdapModification)
                For Each pvc As PropertyValueCollection In Properties.Collections
                    mods.AddRange(pvc.TakeChanges())
                Next
                If mods.Count > 0 Then Modify(mods.ToArray())
            End If
            If mSec IsNot Nothing AndAlso (mSecSet OrElse mSec.IsModified) Then
                Dim a As New LdapAttribute("nTSecurityDescriptor", StubConnection.ToSBytes(mSec.GetSecurityDescriptorBinaryForm()))
                Modify(New LdapModification() {New LdapModification(LdapModification.REPLACE, a)},
                       New LdapControl() {StubConnection.SdFlagsControl(mSec.WrittenParts(SecurityParts))})
            End If
            mSec = Nothing : mSecSet = False
            mProps = Nothing
        End Sub

        ''' <summary>The parts of the security descriptor read: owner, group and DACL.</summary>
        Private Const SecurityParts As Integer = SecurityMasks.Owner Or SecurityMasks.Group Or SecurityMasks.Dacl

        Public Property ObjectSecurity As ActiveDirectorySecurity
            Get
                If mSec Is Nothing Then
                    Dim attrs As LdapAttributeSet = ReadAttributes(New String() {"nTSecurityDescriptor"}, New LdapControl() {StubConnection.SdFlagsControl(SecurityParts)})
                    Dim a As LdapAttribute = attrs.getAttribute("nTSecurityDescriptor")
                    mSec = New ActiveDirectorySecurity()
                    If a IsNot Nothing Then mSec.SetSecurityDescriptorBinaryForm(StubConnection.ToBytes(a.ByteValue))
                    mSec.ResetModified()
                    mSecSet = False
                End If
                Return mSec
            End Get
            Set(ByVal value As ActiveDirectorySecurity)
                mSec = value
                mSecSet = True
            End Set
        End Property
#End Region

#Region "Operations"
        Public Sub MoveTo(ByVal newParent As DirectoryEntry)
            MoveTo(newParent, Nothing)
        End Sub

        Public Sub MoveTo(ByVal newParent As DirectoryEntry, ByVal newName As String)
            Dim rdn As String = If(String.IsNullOrEmpty(newName), StubConnection.FirstRdn(DistinguishedName), FullRdn(newName))
            Dim parentDn As String = newParent.DistinguishedName
            Dim conn As LdapConnection = Connection
            Try
                conn.Rename(mDn, rdn, parentDn, True)
            Catch ex As LdapException
                Throw Fail(conn, ex)
            End Try
            Moved(rdn & "," & parentDn)
        End Sub

        Public Sub Rename(ByVal newName As String)
            Dim rdn As String = FullRdn(newName)
            Dim conn As LdapConnection = Connection
            Try
                conn.Rename(mDn, rdn, True)
            Catch ex As LdapException
                Throw Fail(conn, ex)
            End Try
            Moved(rdn & "," & StubConnection.ParentDn(mDn))
        End Sub

        Private Function FullRdn(ByVal newName As String) As String
            If newName.Contains("=") Then Return newName
            Dim cur As String = StubConnection.FirstRdn(DistinguishedName)
            Return cur.Substring(0, cur.IndexOf("="c) + 1) & newName
        End Function

        Private Sub Moved(ByVal newDn As String)
            mDn = newDn
            mPath = mParsed.PathOf(newDn)
            mParsed = New StubConnection.AdsPath(mPath)
            mProps = Nothing
        End Sub

        Public Sub DeleteTree()
            Dim conn As LdapConnection = Connection
            Try
                Dim cons As LdapConstraints = CType(conn.Constraints.Clone(), LdapConstraints)
                cons.setControls(New LdapControl("1.2.840.113556.1.4.805", True, Nothing))
                conn.Delete(mDn, cons)
            Catch ex As LdapException
                Throw Fail(conn, ex)
            End Try
        End Sub

        Public Sub Close()
            mProps = Nothing
            mSec = Nothing
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub
#End Region

#Region "Invoke"
        ''' <summary>The ADSI methods the program calls: SetPassword, ChangePassword, Add, Remove, IsMember.</summary>
        Public Function Invoke(ByVal methodName As String, ByVal ParamArray args As Object()) As Object
            Try
                Select Case methodName.ToLowerInvariant()
                    Case "setpassword"
                        Dim a As New LdapAttribute("unicodePwd", QuotedPassword(args(0)))
                        PasswordModify(New LdapModification() {New LdapModification(LdapModification.REPLACE, a)})
                        Return Nothing
                    Case "changepassword"
                        PasswordModify(New LdapModification() {
                            New LdapModification(LdapModification.DELETE, New LdapAttribute("unicodePwd", QuotedPassword(args(0)))),
                            New LdapModification(LdapModification.ADD, New LdapAttribute("unicodePwd", QuotedPassword(args(1))))})
                        Return Nothing
                    Case "add", "remove"
                        Dim op As Integer = If(methodName.ToLowerInvariant() = "add", LdapModification.ADD, LdapModification.DELETE)
                        Modify(New LdapModification() {New LdapModification(op, New LdapAttribute("member", MemberDn(args(0))))})
                        mProps = Nothing
                        Return Nothing
                    Case "ismember"
                        Dim dn As String = MemberDn(args(0))
                        For Each v As Object In Properties("member")
                            If LdapDN.equals(CStr(v), dn) Then Return True
                        Next
                        Return False
                    Case Else
                        Throw New COMException("Unknown name.", &H80020006I)
                End Select
            Catch ex As TargetInvocationException
                Throw
            Catch ex As COMException
                Throw New TargetInvocationException(ex)
            End Try
        End Function

        Private Sub PasswordModify(ByVal mods As LdapModification())
            Try
                Modify(mods)
            Catch ex As COMException When ex.ErrorCode = &H8007202FI OrElse ex.ErrorCode = &H80072035I
                Throw New DirectoryServicesCOMException("The password does not meet the password policy requirements. Check the minimum password length, password complexity and password history requirements." & Environment.NewLine,
                                                         &H800708C5I, DirectCast(ex, DirectoryServicesCOMException).ExtendedError, DirectCast(ex, DirectoryServicesCOMException).ExtendedErrorMessage)
            End Try
        End Sub

        Private Shared Function QuotedPassword(ByVal pwd As Object) As SByte()
            Return StubConnection.ToSBytes(Text.Encoding.Unicode.GetBytes("""" & CStr(pwd) & """"))
        End Function

        ''' <summary>The DN of a member given as an ADsPath (LDAP://server/DN, LDAP://&lt;SID=...&gt;) or a DN.</summary>
        Private Function MemberDn(ByVal arg As Object) As String
            Dim p As New StubConnection.AdsPath(CStr(arg))
            Try
                Return StubConnection.ResolveDn(Connection, p.Dn)
            Catch ex As LdapException
                Throw Fail(Connection, ex)
            End Try
        End Function

        ''' <summary>ADSI property get by name: the IADsUser properties the program reads, else the attribute.</summary>
        Public Function InvokeGet(ByVal propertyName As String) As Object
            Select Case propertyName.ToLowerInvariant()
                Case "accountdisabled"
                    Return (CInt(If(Properties("userAccountControl").Value, 0)) And 2) <> 0
                Case "isaccountlocked"
                    Dim v As Object = Properties("lockoutTime").Value
                    Return v IsNot Nothing AndAlso DirectCast(v, LargeInteger).Value <> 0
                Case "adspath" : Return Path
                Case "name" : Return Name
                Case "class" : Return SchemaClassName
                Case "parent" : Return Parent.Path
            End Select
            Dim pvc As PropertyValueCollection = Properties(propertyName)
            If pvc.Count = 0 Then Throw New TargetInvocationException(StubConnection.MakeException(&H8000500DI, "The directory property cannot be found in the cache.", Nothing))
            If pvc.Count = 1 Then Return pvc(0)
            Dim arr(pvc.Count - 1) As Object
            pvc.CopyTo(arr, 0)
            Return arr
        End Function

        Public Sub InvokeSet(ByVal propertyName As String, ByVal ParamArray args As Object())
            Dim value As Object = If(args IsNot Nothing AndAlso args.Length = 1, args(0), args)
            Select Case propertyName.ToLowerInvariant()
                Case "accountdisabled"
                    Dim uac As Integer = CInt(If(Properties("userAccountControl").Value, 0))
                    uac = If(Convert.ToBoolean(value), uac Or 2, uac And Not 2)
                    Properties("userAccountControl").Value = uac
                Case "isaccountlocked"
                    If Not Convert.ToBoolean(value) Then Properties("lockoutTime").Value = "0"
                Case Else
                    Properties(propertyName).Value = value
            End Select
        End Sub
#End Region

    End Class

    ''' <summary>The children of an entry (IADsContainer).</summary>
    Public Class DirectoryEntries
        Implements IEnumerable

        Private ReadOnly mParent As DirectoryEntry

        Friend Sub New(ByVal parent As DirectoryEntry)
            mParent = parent
        End Sub

        Public Function Add(ByVal name As String, ByVal schemaClassName As String) As DirectoryEntry
            Return New DirectoryEntry(mParent, name, schemaClassName)
        End Function

        Public Function Find(ByVal name As String) As DirectoryEntry
            Return Find(name, Nothing)
        End Function

        Public Function Find(ByVal name As String, ByVal schemaClassName As String) As DirectoryEntry
            Dim child As New DirectoryEntry(mParent.ParsedPath.PathOf(name & "," & mParent.DistinguishedName), mParent.Username, mParent.Password, mParent.AuthenticationType)
            If schemaClassName IsNot Nothing AndAlso Not String.Equals(child.SchemaClassName, schemaClassName, StringComparison.OrdinalIgnoreCase) Then
                Throw New COMException("There is no such object on the server." & Environment.NewLine, &H80072030I)
            End If
            Return child
        End Function

        Public Sub Remove(ByVal entry As DirectoryEntry)
            Dim conn As LdapConnection = mParent.Connection
            Try
                conn.Delete(entry.DistinguishedName)
            Catch ex As LdapException
                Throw DirectoryEntry.Fail(conn, ex)
            End Try
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim list As New List(Of DirectoryEntry)
            Dim s As New DirectorySearcher(mParent, "(objectClass=*)", New String() {"1.1"}, SearchScope.OneLevel)
            s.PageSize = 500
            For Each r As SearchResult In s.FindAll()
                list.Add(r.GetDirectoryEntry())
            Next
            Return list.GetEnumerator()
        End Function
    End Class

    ''' <summary>The property cache of an entry.</summary>
    Public Class PropertyCollection

        Private ReadOnly mEntry As DirectoryEntry
        Private ReadOnly mValues As New Dictionary(Of String, PropertyValueCollection)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly mFetched As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Private mLoaded As Boolean

        Friend Sub New(ByVal entry As DirectoryEntry)
            mEntry = entry
        End Sub

        ''' <summary>Loads the named attributes (all for Nothing) into the cache.</summary>
        Friend Sub Load(ByVal names As String())
            Dim attrs As LdapAttributeSet = mEntry.ReadAttributes(names)
            Dim conn As LdapConnection = mEntry.Connection
            If names Is Nothing Then
                mLoaded = True
                For Each k As String In New List(Of String)(mValues.Keys)
                    If Not mValues(k).IsChanged AndAlso Not mFetched.Contains(k) Then mValues.Remove(k)
                Next
            Else
                For Each n As String In names
                    mFetched.Add(n)
                    If mValues.ContainsKey(n) AndAlso Not mValues(n).IsChanged Then mValues.Remove(n)
                Next
            End If
            For Each a As LdapAttribute In attrs
                Dim pvc As PropertyValueCollection = Nothing
                If mValues.TryGetValue(a.Name, pvc) AndAlso pvc.IsChanged Then Continue For
                mValues(a.Name) = New PropertyValueCollection(a.Name, StubConnection.ToValues(conn, a, True))
            Next
        End Sub

        Private Sub EnsureLoaded()
            If Not mLoaded Then Load(Nothing)
        End Sub

        Friend ReadOnly Property Collections As IEnumerable(Of PropertyValueCollection)
            Get
                Return New List(Of PropertyValueCollection)(mValues.Values)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal propertyName As String) As PropertyValueCollection
            Get
                EnsureLoaded()
                Dim pvc As PropertyValueCollection = Nothing
                If mValues.TryGetValue(propertyName, pvc) Then Return pvc
                ' Attributes the server returns only on request (constructed ones such as tokenGroups).
                If Not mFetched.Contains(propertyName) AndAlso Not mEntry.IsNewEntry Then
                    Load(New String() {propertyName})
                    If mValues.TryGetValue(propertyName, pvc) Then Return pvc
                End If
                pvc = New PropertyValueCollection(propertyName, New Object() {})
                mValues(propertyName) = pvc
                Return pvc
            End Get
        End Property

        Public Function Contains(ByVal propertyName As String) As Boolean
            EnsureLoaded()
            Dim pvc As PropertyValueCollection = Nothing
            Return mValues.TryGetValue(propertyName, pvc) AndAlso pvc.Count > 0
        End Function

        Public ReadOnly Property PropertyNames As ICollection
            Get
                EnsureLoaded()
                Dim names As New List(Of String)
                For Each kv In mValues
                    If kv.Value.Count > 0 Then names.Add(kv.Key)
                Next
                Return names
            End Get
        End Property

        Public ReadOnly Property Values As ICollection
            Get
                EnsureLoaded()
                Dim vals As New List(Of PropertyValueCollection)
                For Each kv In mValues
                    If kv.Value.Count > 0 Then vals.Add(kv.Value)
                Next
                Return vals
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return PropertyNames.Count
            End Get
        End Property
    End Class

    ''' <summary>The values of one property in the cache, with the changes made to it since the last commit.</summary>
    Public Class PropertyValueCollection
        Implements IList

        Private ReadOnly mName As String
        Private ReadOnly mList As New List(Of Object)
        Private mReplace As Boolean
        Private ReadOnly mAdded As New List(Of Object)
        Private ReadOnly mRemoved As New List(Of Object)

        Friend Sub New(ByVal name As String, ByVal values As Object())
            mName = name
            mList.AddRange(values)
        End Sub

        Public ReadOnly Property PropertyName As String
            Get
                Return mName
            End Get
        End Property

        Friend ReadOnly Property IsChanged As Boolean
            Get
                Return mReplace OrElse mAdded.Count > 0 OrElse mRemoved.Count > 0
            End Get
        End Property

        ''' <summary>The LDAP modifications for the changes, which are then forgotten.</summary>
        Friend Function TakeChanges() As List(Of LdapModification)
            Dim mods As New List(Of LdapModification)
            If mReplace Then
                Dim a As New LdapAttribute(mName)
                For Each v As Object In mList
                    StubConnection.AddValue(a, v)
                Next
                mods.Add(New LdapModification(LdapModification.REPLACE, a))
            Else
                If mRemoved.Count > 0 Then
                    Dim a As New LdapAttribute(mName)
                    For Each v As Object In mRemoved
                        StubConnection.AddValue(a, v)
                    Next
                    mods.Add(New LdapModification(LdapModification.DELETE, a))
                End If
                If mAdded.Count > 0 Then
                    Dim a As New LdapAttribute(mName)
                    For Each v As Object In mAdded
                        StubConnection.AddValue(a, v)
                    Next
                    mods.Add(New LdapModification(LdapModification.ADD, a))
                End If
            End If
            mReplace = False : mAdded.Clear() : mRemoved.Clear()
            Return mods
        End Function

        ''' <summary>Nothing, the single value, or an Object() of all values; setting replaces all values.</summary>
        Public Property Value As Object
            Get
                If mList.Count = 0 Then Return Nothing
                If mList.Count = 1 Then Return mList(0)
                Return mList.ToArray()
            End Get
            Set(ByVal v As Object)
                mList.Clear()
                If v Is Nothing Then
                ElseIf TypeOf v Is Array AndAlso Not TypeOf v Is Byte() Then
                    For Each o As Object In DirectCast(v, Array)
                        mList.Add(o)
                    Next
                ElseIf TypeOf v Is ICollection AndAlso Not TypeOf v Is String Then
                    For Each o As Object In DirectCast(v, ICollection)
                        mList.Add(o)
                    Next
                Else
                    mList.Add(v)
                End If
                mReplace = True
            End Set
        End Property

        Default Public Property Item(ByVal index As Integer) As Object Implements IList.Item
            Get
                Return mList(index)
            End Get
            Set(ByVal v As Object)
                mList(index) = v
                mReplace = True
            End Set
        End Property

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return mList.Count
            End Get
        End Property

        Public Function Add(ByVal v As Object) As Integer Implements IList.Add
            mList.Add(v)
            If Not mReplace Then mAdded.Add(v)
            Return mList.Count - 1
        End Function

        Public Sub AddRange(ByVal values As Object())
            For Each v As Object In values
                Add(v)
            Next
        End Sub

        Public Sub Remove(ByVal v As Object) Implements IList.Remove
            Dim i As Integer = IndexOf(v)
            If i < 0 Then Return
            RemoveAt(i)
        End Sub

        Public Sub RemoveAt(ByVal index As Integer) Implements IList.RemoveAt
            Dim v As Object = mList(index)
            mList.RemoveAt(index)
            If mReplace Then Return
            If mAdded.Contains(v) Then mAdded.Remove(v) Else mRemoved.Add(v)
        End Sub

        Public Sub Clear() Implements IList.Clear
            mList.Clear()
            mReplace = True
        End Sub

        Public Function Contains(ByVal v As Object) As Boolean Implements IList.Contains
            Return IndexOf(v) >= 0
        End Function

        Public Function IndexOf(ByVal v As Object) As Integer Implements IList.IndexOf
            For i As Integer = 0 To mList.Count - 1
                If SameValue(mList(i), v) Then Return i
            Next
            Return -1
        End Function

        Private Shared Function SameValue(ByVal a As Object, ByVal b As Object) As Boolean
            If TypeOf a Is Byte() AndAlso TypeOf b Is Byte() Then
                Return Linq.Enumerable.SequenceEqual(DirectCast(a, Byte()), DirectCast(b, Byte()))
            End If
            If TypeOf a Is String AndAlso TypeOf b Is String Then Return String.Equals(CStr(a), CStr(b), StringComparison.OrdinalIgnoreCase)
            Return Object.Equals(a, b)
        End Function

        Public Sub Insert(ByVal index As Integer, ByVal v As Object) Implements IList.Insert
            mList.Insert(index, v)
            If Not mReplace Then mAdded.Add(v)
        End Sub

        Public Sub CopyTo(ByVal array As Object(), ByVal index As Integer)
            mList.CopyTo(array, index)
        End Sub

        Private Sub ICollection_CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            CType(mList, ICollection).CopyTo(array, index)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function

        Private ReadOnly Property IsReadOnly As Boolean Implements IList.IsReadOnly
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property IsFixedSize As Boolean Implements IList.IsFixedSize
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property IsSynchronized As Boolean Implements ICollection.IsSynchronized
            Get
                Return False
            End Get
        End Property
        Private ReadOnly Property SyncRoot As Object Implements ICollection.SyncRoot
            Get
                Return Me
            End Get
        End Property
    End Class

End Namespace

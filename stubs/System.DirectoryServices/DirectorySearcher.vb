' Stands in for System.DirectoryServices.DirectorySearcher and its results (ADSI's IDirectorySearch on
' Windows): LDAP searches through Novell.Directory.Ldap with paging, sorting, security descriptor
' flags and deleted objects as controls, values in the types Windows gives.
Imports System.ComponentModel
Imports System.Collections.Specialized
Imports Novell.Directory.Ldap
Imports Novell.Directory.Ldap.Controls

Namespace System.DirectoryServices

    Public Enum SearchScope
        Base = 0
        OneLevel = 1
        Subtree = 2
    End Enum

    Public Enum SortDirection
        Ascending = 0
        Descending = 1
    End Enum

    <Flags>
    Public Enum SecurityMasks
        None = 0
        Owner = 1
        Group = 2
        Dacl = 4
        Sacl = 8
    End Enum

    Public Class SortOption
        Public Sub New()
        End Sub
        Public Sub New(ByVal propertyName As String, ByVal direction As SortDirection)
            Me.PropertyName = propertyName
            Me.Direction = direction
        End Sub
        Public Property PropertyName As String
        Public Property Direction As SortDirection
    End Class

    Public Class DirectorySearcher
        Inherits Component

        Private mRoot As DirectoryEntry
        Private mFilter As String = "(objectClass=*)"
        Private ReadOnly mProps As New StringCollection()
        Private mSort As New SortOption()

#Region "Constructors"
        Public Sub New()
        End Sub
        Public Sub New(ByVal searchRoot As DirectoryEntry)
            mRoot = searchRoot
        End Sub
        Public Sub New(ByVal filter As String)
            Me.Filter = filter
        End Sub
        Public Sub New(ByVal searchRoot As DirectoryEntry, ByVal filter As String)
            Me.New(searchRoot)
            Me.Filter = filter
        End Sub
        Public Sub New(ByVal filter As String, ByVal propertiesToLoad As String())
            Me.New(filter)
            If propertiesToLoad IsNot Nothing Then mProps.AddRange(propertiesToLoad)
        End Sub
        Public Sub New(ByVal searchRoot As DirectoryEntry, ByVal filter As String, ByVal propertiesToLoad As String())
            Me.New(searchRoot, filter)
            If propertiesToLoad IsNot Nothing Then mProps.AddRange(propertiesToLoad)
        End Sub
        Public Sub New(ByVal searchRoot As DirectoryEntry, ByVal filter As String, ByVal propertiesToLoad As String(), ByVal scope As SearchScope)
            Me.New(searchRoot, filter, propertiesToLoad)
            SearchScope = scope
        End Sub
#End Region

#Region "Settings"
        Public Property SearchRoot As DirectoryEntry
            Get
                If mRoot Is Nothing Then mRoot = New DirectoryEntry()
                Return mRoot
            End Get
            Set(ByVal value As DirectoryEntry)
                mRoot = value
            End Set
        End Property

        Public Property Filter As String
            Get
                Return mFilter
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then value = "(objectClass=*)"
                mFilter = value
            End Set
        End Property

        Public ReadOnly Property PropertiesToLoad As StringCollection
            Get
                Return mProps
            End Get
        End Property

        Public Property SearchScope As SearchScope = SearchScope.Subtree
        Public Property PageSize As Integer
        Public Property SizeLimit As Integer
        Public Property Tombstone As Boolean
        Public Property SecurityMasks As SecurityMasks = SecurityMasks.None

        Public Property Sort As SortOption
            Get
                Return mSort
            End Get
            Set(ByVal value As SortOption)
                If value Is Nothing Then Throw New ArgumentNullException("value")
                mSort = value
            End Set
        End Property
#End Region

#Region "Searching"
        Public Function FindOne() As SearchResult
            Dim results As SearchResultCollection = Run(1)
            If results.Count = 0 Then Return Nothing
            Return results(0)
        End Function

        Public Function FindAll() As SearchResultCollection
            Return Run(SizeLimit)
        End Function

        Private Function Run(ByVal maxResults As Integer) As SearchResultCollection
            Dim root As DirectoryEntry = SearchRoot
            Dim conn As LdapConnection = root.Connection
            Dim baseDn As String = root.DistinguishedName
            Dim attrs As String() = Nothing
            If mProps.Count > 0 Then
                Dim names As New List(Of String)
                For Each p As String In mProps
                    If Not String.Equals(p, "adspath", StringComparison.OrdinalIgnoreCase) Then names.Add(p)
                Next
                If names.Count = 0 Then names.Add("1.1")
                attrs = names.ToArray()
            End If
            Dim f As String = mFilter.Trim()
            If Not f.StartsWith("(") Then f = "(" & f & ")"

            Dim fixedControls As New List(Of LdapControl)
            If Not String.IsNullOrEmpty(mSort.PropertyName) Then
                fixedControls.Add(New LdapSortControl(New LdapSortKey(mSort.PropertyName, mSort.Direction = SortDirection.Descending), True))
            End If
            If SecurityMasks <> SecurityMasks.None Then fixedControls.Add(StubConnection.SdFlagsControl(CInt(SecurityMasks)))
            If Tombstone Then fixedControls.Add(StubConnection.ShowDeletedControl())

            Dim found As New List(Of SearchResult)
            Dim cookie As Byte() = Nothing
            Try
                Do
                    Dim controls As New List(Of LdapControl)(fixedControls)
                    If PageSize > 0 Then controls.Add(StubConnection.PageControl(PageSize, cookie))
                    Dim cons As LdapSearchConstraints = CType(conn.SearchConstraints.Clone(), LdapSearchConstraints)
                    cons.MaxResults = If(maxResults > 0, maxResults - found.Count, 0)
                    cons.BatchSize = 0
                    cons.ReferralFollowing = False
                    If controls.Count > 0 Then cons.setControls(controls.ToArray())
                    Dim results As LdapSearchResults = conn.Search(baseDn, CInt(SearchScope), f, attrs, False, cons)
                    Dim stopped As Boolean = False
                    While results.hasMore()
                        Try
                            Dim e As LdapEntry = results.next()
                            found.Add(New SearchResult(root, conn, e))
                            If maxResults > 0 AndAlso found.Count >= maxResults Then stopped = True : Exit While
                        Catch ex As LdapReferralException
                        Catch ex As LdapException When ex.ResultCode = LdapException.SIZE_LIMIT_EXCEEDED
                            stopped = True : Exit While
                        End Try
                    End While
                    If stopped Then
                        Try : conn.Abandon(results) : Catch : End Try
                        Exit Do
                    End If
                    If PageSize <= 0 Then Exit Do
                    cookie = StubConnection.PageCookie(results.ResponseControls)
                Loop While cookie.Length > 0
            Catch ex As LdapException
                Throw DirectoryEntry.Fail(conn, ex)
            End Try
            Return New SearchResultCollection(found)
        End Function
#End Region

    End Class

    Public Class SearchResultCollection
        Implements ICollection, IDisposable

        Private ReadOnly mList As List(Of SearchResult)

        Friend Sub New(ByVal list As List(Of SearchResult))
            mList = list
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As SearchResult
            Get
                Return mList(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer Implements ICollection.Count
            Get
                Return mList.Count
            End Get
        End Property

        Public Function Contains(ByVal result As SearchResult) As Boolean
            Return mList.Contains(result)
        End Function

        Public Function IndexOf(ByVal result As SearchResult) As Integer
            Return mList.IndexOf(result)
        End Function

        Public Sub CopyTo(ByVal results As SearchResult(), ByVal index As Integer)
            mList.CopyTo(results, index)
        End Sub

        Private Sub ICollection_CopyTo(ByVal array As Array, ByVal index As Integer) Implements ICollection.CopyTo
            CType(mList, ICollection).CopyTo(array, index)
        End Sub

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return mList.GetEnumerator()
        End Function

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

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SearchResult
        Private ReadOnly mRoot As DirectoryEntry
        Private ReadOnly mPath As String
        Private ReadOnly mProps As New ResultPropertyCollection()

        Friend Sub New(ByVal root As DirectoryEntry, ByVal conn As LdapConnection, ByVal e As LdapEntry)
            mRoot = root
            mPath = root.ParsedPath.PathOf(e.DN)
            For Each a As LdapAttribute In e.getAttributeSet()
                mProps.Put(a.Name, StubConnection.ToValues(conn, a, False))
            Next
            mProps.Put("adspath", New Object() {mPath})
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return mPath
            End Get
        End Property

        Public ReadOnly Property Properties As ResultPropertyCollection
            Get
                Return mProps
            End Get
        End Property

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return New DirectoryEntry(mPath, mRoot.Username, mRoot.Password, mRoot.AuthenticationType)
        End Function
    End Class

    Public Class ResultPropertyCollection
        Inherits DictionaryBase

        Friend Sub New()
        End Sub

        Friend Sub Put(ByVal name As String, ByVal values As Object())
            Dictionary(name.ToLowerInvariant()) = New ResultPropertyValueCollection(values)
        End Sub

        Default Public ReadOnly Property Item(ByVal name As String) As ResultPropertyValueCollection
            Get
                Dim key As String = name.ToLowerInvariant()
                If InnerHashtable.Contains(key) Then Return DirectCast(InnerHashtable(key), ResultPropertyValueCollection)
                Return New ResultPropertyValueCollection(New Object() {})
            End Get
        End Property

        Public ReadOnly Property PropertyNames As ICollection
            Get
                Return Dictionary.Keys
            End Get
        End Property

        Public ReadOnly Property Values As ICollection
            Get
                Return Dictionary.Values
            End Get
        End Property

        Public Function Contains(ByVal propertyName As String) As Boolean
            Return Dictionary.Contains(propertyName.ToLowerInvariant())
        End Function

        Public Sub CopyTo(ByVal array As ResultPropertyValueCollection(), ByVal index As Integer)
            Dictionary.Values.CopyTo(array, index)
        End Sub
    End Class

    Public Class ResultPropertyValueCollection
        Inherits ReadOnlyCollectionBase

        Friend Sub New(ByVal values As Object())
            InnerList.AddRange(values)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As Object
            Get
                Return InnerList(index)
            End Get
        End Property

        Public Function Contains(ByVal value As Object) As Boolean
            Return InnerList.Contains(value)
        End Function

        Public Function IndexOf(ByVal value As Object) As Integer
            Return InnerList.IndexOf(value)
        End Function

        Public Sub CopyTo(ByVal values As Object(), ByVal index As Integer)
            InnerList.CopyTo(values, index)
        End Sub
    End Class

End Namespace

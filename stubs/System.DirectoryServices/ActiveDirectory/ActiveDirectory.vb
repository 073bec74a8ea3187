' Stands in for System.DirectoryServices.ActiveDirectory: the domain, forest, domain controllers,
' trusts and schema, read over LDAP from the directory server of the settings (StubConnection).
' The current domain and the computer's domain are the domain of the configured logon.
Namespace System.DirectoryServices.ActiveDirectory

    Public Enum DirectoryContextType
        Domain = 0
        Forest = 1
        DirectoryServer = 2
        ConfigurationSet = 3
        ApplicationPartition = 4
    End Enum

    Public Enum DomainMode
        Unknown = -1
        Windows2000MixedDomain = 0
        Windows2000NativeDomain = 1
        Windows2003InterimDomain = 2
        Windows2003Domain = 3
        Windows2008Domain = 4
        Windows2008R2Domain = 5
        Windows8Domain = 6
        Windows2012R2Domain = 7
        Windows2016Domain = 8
    End Enum

    Public Enum ForestMode
        Unknown = -1
        Windows2000Forest = 0
        Windows2003InterimForest = 1
        Windows2003Forest = 2
        Windows2008Forest = 3
        Windows2008R2Forest = 4
        Windows8Forest = 5
        Windows2012R2Forest = 6
        Windows2016Forest = 7
    End Enum

    Public Enum TrustDirection
        Inbound = 1
        Outbound = 2
        Bidirectional = 3
    End Enum

    Public Enum TrustType
        TreeRoot = 0
        ParentChild = 1
        CrossLink = 2
        External = 3
        Forest = 4
        Kerberos = 5
        Unknown = 6
    End Enum

    Public Class ActiveDirectoryObjectNotFoundException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class DirectoryContext
        Public ReadOnly Property ContextType As DirectoryContextType
        Public ReadOnly Property Name As String
        Public ReadOnly Property UserName As String
        Friend ReadOnly Property Password As String

        Public Sub New(ByVal contextType As DirectoryContextType)
            Me.New(contextType, Nothing, Nothing, Nothing)
        End Sub
        Public Sub New(ByVal contextType As DirectoryContextType, ByVal name As String)
            Me.New(contextType, name, Nothing, Nothing)
        End Sub
        Public Sub New(ByVal contextType As DirectoryContextType, ByVal name As String, ByVal username As String, ByVal password As String)
            Me.ContextType = contextType
            Me.Name = name
            Me.UserName = username
            Me.Password = password
        End Sub
    End Class

    ''' <summary>LDAP reads shared by the classes of this namespace.</summary>
    Friend Module DirectoryReader
        Friend Function Path(ByVal dn As String) As String
            Return "LDAP://" & StubConnection.Server & "/" & dn
        End Function

        Friend Function Entry(ByVal dn As String) As DirectoryEntry
            Return New DirectoryEntry(Path(dn))
        End Function

        Friend Function Text(ByVal entry As DirectoryEntry, ByVal attribute As String) As String
            Dim values As PropertyValueCollection = entry.Properties(attribute)
            If values Is Nothing OrElse values.Count = 0 OrElse values(0) Is Nothing Then Return String.Empty
            Return values(0).ToString()
        End Function

        Friend Function Number(ByVal entry As DirectoryEntry, ByVal attribute As String, ByVal missing As Integer) As Integer
            Dim t As String = Text(entry, attribute)
            Dim n As Integer
            If Integer.TryParse(t, n) Then Return n
            Return missing
        End Function

        Friend Function FindAll(ByVal baseDn As String, ByVal filter As String, ByVal scope As SearchScope, ByVal ParamArray attributes As String()) As SearchResultCollection
            Dim searcher As New DirectorySearcher(Entry(baseDn), filter, attributes, scope)
            searcher.PageSize = 500
            Return searcher.FindAll()
        End Function

        Friend Function First(ByVal result As SearchResult, ByVal attribute As String) As Object
            If Not result.Properties.Contains(attribute) Then Return Nothing
            Dim values As ResultPropertyValueCollection = result.Properties(attribute)
            If values.Count = 0 Then Return Nothing
            Return values(0)
        End Function

        Friend Function RootDse() As DirectoryEntry
            Return Entry("RootDSE")
        End Function

        ''' <summary>The DNS name of a domain given by DNS name, NetBIOS name or nothing (the logon's).</summary>
        Friend Function DnsName(ByVal name As String) As String
            If String.IsNullOrEmpty(name) Then name = StubConnection.Domain
            If name = String.Empty Then Throw New ActiveDirectoryOperationException("The current security context is not associated with an Active Directory domain or forest.")
            If name.Contains(".") Then Return name.ToLowerInvariant()
            Dim configDn As String = Text(RootDse(), "configurationNamingContext")
            For Each r As SearchResult In FindAll("CN=Partitions," & configDn, "(&(objectClass=crossRef)(nETBIOSName=" & name & "))", SearchScope.OneLevel, "dnsRoot")
                Return CStr(First(r, "dnsRoot")).ToLowerInvariant()
            Next
            Throw New ActiveDirectoryObjectNotFoundException("The specified domain does not exist or cannot be contacted.")
        End Function

        ''' <summary>The DNS host name of the server whose NTDS Settings object the DN names.</summary>
        Friend Function ServerOfNtdsSettings(ByVal ntdsDn As String) As String
            If String.IsNullOrEmpty(ntdsDn) Then Return String.Empty
            Dim serverDn As String = ntdsDn.Substring(ntdsDn.IndexOf(","c) + 1)
            Dim host As String = Text(Entry(serverDn), "dNSHostName")
            If host = String.Empty Then host = Text(Entry(serverDn), "name")
            Return host
        End Function
    End Module

    Public Class ActiveDirectoryOperationException
        Inherits Exception
        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class Domain
        Implements IDisposable
        Private ReadOnly dnsDomain As String

        Private Sub New(ByVal name As String)
            dnsDomain = name
        End Sub

        Public Shared Function GetCurrentDomain() As Domain
            Return New Domain(DnsName(Nothing))
        End Function

        Public Shared Function GetComputerDomain() As Domain
            Return New Domain(DnsName(Nothing))
        End Function

        Public Shared Function GetDomain(ByVal context As DirectoryContext) As Domain
            Dim d As New Domain(DnsName(context.Name))
            ' As on Windows, a domain that no controller answers for is not found.
            Dim probe As String = Text(d.GetDirectoryEntry(), "distinguishedName")
            If probe = String.Empty Then Throw New ActiveDirectoryObjectNotFoundException("The specified domain does not exist or cannot be contacted.")
            Return d
        End Function

        Public ReadOnly Property Name As String
            Get
                Return dnsDomain
            End Get
        End Property

        Friend ReadOnly Property DistinguishedName As String
            Get
                Return StubConnection.DomainToDn(dnsDomain)
            End Get
        End Property

        Public Function GetDirectoryEntry() As DirectoryEntry
            Return Entry(DistinguishedName)
        End Function

        Public ReadOnly Property Forest As Forest
            Get
                Return New Forest(DnsName(Text(RootDse(), "rootDomainNamingContext").Replace("DC=", "").Replace(",", ".")))
            End Get
        End Property

        Public ReadOnly Property DomainMode As DomainMode
            Get
                Dim head As DirectoryEntry = GetDirectoryEntry()
                Dim level As Integer = Number(head, "msDS-Behavior-Version", -1)
                If level < 0 Then Return DomainMode.Unknown
                If level = 0 AndAlso Number(head, "nTMixedDomain", 0) = 1 Then Return DomainMode.Windows2000MixedDomain
                Return CType(level + 1, DomainMode)
            End Get
        End Property

        Public ReadOnly Property PdcRoleOwner As DomainController
            Get
                Return New DomainController(ServerOfNtdsSettings(Text(GetDirectoryEntry(), "fSMORoleOwner")))
            End Get
        End Property

        Public ReadOnly Property RidRoleOwner As DomainController
            Get
                Return New DomainController(ServerOfNtdsSettings(Text(Entry("CN=RID Manager$,CN=System," & DistinguishedName), "fSMORoleOwner")))
            End Get
        End Property

        Public ReadOnly Property InfrastructureRoleOwner As DomainController
            Get
                Return New DomainController(ServerOfNtdsSettings(Text(Entry("CN=Infrastructure," & DistinguishedName), "fSMORoleOwner")))
            End Get
        End Property

        ''' <summary>The computers of the Domain Controllers container that the domain's servers answer for.</summary>
        Public Function FindAllDomainControllers() As DomainControllerCollection
            Dim list As New DomainControllerCollection
            For Each r As SearchResult In FindAll(DistinguishedName, "(&(objectCategory=computer)(userAccountControl:1.2.840.113556.1.4.803:=8192))", SearchScope.Subtree, "dNSHostName", "name")
                Dim host As Object = First(r, "dNSHostName")
                If host Is Nothing Then host = First(r, "name")
                list.Add(New DomainController(CStr(host)))
            Next
            Return list
        End Function

        Public ReadOnly Property DomainControllers As DomainControllerCollection
            Get
                Return FindAllDomainControllers()
            End Get
        End Property

        Public Function GetAllTrustRelationships() As TrustRelationshipInformationCollection
            Return TrustRelationshipInformationCollection.Read(dnsDomain, DistinguishedName, False)
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function

        ' The stand-in holds no connection of its own; its entries are disposed by their callers.
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class Forest
        Private ReadOnly rootName As String

        Friend Sub New(ByVal name As String)
            rootName = name
        End Sub

        Public Shared Function GetCurrentForest() As Forest
            Return Domain.GetCurrentDomain().Forest
        End Function

        Public ReadOnly Property Name As String
            Get
                Return rootName
            End Get
        End Property

        Public ReadOnly Property ForestMode As ForestMode
            Get
                Dim level As Integer = Number(Entry("CN=Partitions," & Text(RootDse(), "configurationNamingContext")), "msDS-Behavior-Version", -1)
                If level < 0 Then Return ForestMode.Unknown
                Return CType(level, ForestMode)
            End Get
        End Property

        ''' <summary>The domains of the forest: the domain partitions that the Partitions container lists.</summary>
        Public ReadOnly Property Domains As DomainCollection
            Get
                Dim list As New DomainCollection
                Dim configDn As String = Text(RootDse(), "configurationNamingContext")
                For Each r As SearchResult In FindAll("CN=Partitions," & configDn, "(&(objectClass=crossRef)(nETBIOSName=*))", SearchScope.OneLevel, "dnsRoot")
                    list.Add(Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, CStr(First(r, "dnsRoot")))))
                Next
                Return list
            End Get
        End Property

        Public Function GetAllTrustRelationships() As TrustRelationshipInformationCollection
            Return TrustRelationshipInformationCollection.Read(rootName, StubConnection.DomainToDn(rootName), True)
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class DomainController
        Private ReadOnly hostName As String

        Friend Sub New(ByVal host As String)
            hostName = host
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return hostName
            End Get
        End Property

        ''' <summary>True when the server's NTDS Settings object has the global-catalog option.</summary>
        Public Function IsGlobalCatalog() As Boolean
            Dim configDn As String = Text(RootDse(), "configurationNamingContext")
            For Each r As SearchResult In FindAll("CN=Sites," & configDn, "(&(objectClass=server)(dNSHostName=" & hostName & "))", SearchScope.Subtree, "distinguishedName")
                Dim ntds As DirectoryEntry = Entry("CN=NTDS Settings," & CStr(First(r, "distinguishedName")))
                Return (Number(ntds, "options", 0) And 1) = 1
            Next
            Return False
        End Function

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class DomainControllerCollection
        Inherits ReadOnlyCollectionBase
        Friend Sub Add(ByVal dc As DomainController)
            InnerList.Add(dc)
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As DomainController
            Get
                Return CType(InnerList(index), DomainController)
            End Get
        End Property
    End Class

    Public Class DomainCollection
        Inherits ReadOnlyCollectionBase
        Friend Sub Add(ByVal d As Domain)
            InnerList.Add(d)
        End Sub
        Default Public ReadOnly Property Item(ByVal index As Integer) As Domain
            Get
                Return CType(InnerList(index), Domain)
            End Get
        End Property
    End Class

    Public Class TrustRelationshipInformation
        Public ReadOnly Property SourceName As String
        Public ReadOnly Property TargetName As String
        Public ReadOnly Property TrustType As TrustType
        Public ReadOnly Property TrustDirection As TrustDirection

        Friend Sub New(ByVal source As String, ByVal target As String, ByVal type As TrustType, ByVal direction As TrustDirection)
            SourceName = source
            TargetName = target
            TrustType = type
            TrustDirection = direction
        End Sub
    End Class

    Public Class TrustRelationshipInformationCollection
        Inherits ReadOnlyCollectionBase
        Default Public ReadOnly Property Item(ByVal index As Integer) As TrustRelationshipInformation
            Get
                Return CType(InnerList(index), TrustRelationshipInformation)
            End Get
        End Property

        ''' <summary>
        ''' The trustedDomain objects of the domain's System container; forestOnly keeps the forest
        ''' trusts (trustAttributes has the forest-transitive bit).
        ''' </summary>
        Friend Shared Function Read(ByVal source As String, ByVal domainDn As String, ByVal forestOnly As Boolean) As TrustRelationshipInformationCollection
            Dim list As New TrustRelationshipInformationCollection
            For Each r As SearchResult In FindAll("CN=System," & domainDn, "(objectClass=trustedDomain)", SearchScope.OneLevel, "trustPartner", "trustAttributes", "trustDirection")
                Dim attributes As Integer = CInt(If(First(r, "trustAttributes"), 0))
                Dim isForest As Boolean = (attributes And 8) = 8
                If forestOnly AndAlso Not isForest Then Continue For
                list.InnerList.Add(New TrustRelationshipInformation(source, CStr(First(r, "trustPartner")),
                    If(isForest, TrustType.Forest, TrustType.External), CType(CInt(If(First(r, "trustDirection"), 3)), TrustDirection)))
            Next
            Return list
        End Function
    End Class

    Public Class ActiveDirectorySchema
        Private ReadOnly schemaDn As String

        Private Sub New(ByVal dn As String)
            schemaDn = dn
        End Sub

        Public Shared Function GetCurrentSchema() As ActiveDirectorySchema
            Return New ActiveDirectorySchema(Text(RootDse(), "schemaNamingContext"))
        End Function

        Public Function FindAllClasses() As ReadOnlyActiveDirectorySchemaClassCollection
            Dim list As New ReadOnlyActiveDirectorySchemaClassCollection
            For Each r As SearchResult In FindAll(schemaDn, "(objectClass=classSchema)", SearchScope.OneLevel, "lDAPDisplayName", "schemaIDGUID", "subClassOf", "description")
                list.Add(New ActiveDirectorySchemaClass(r))
            Next
            Return list
        End Function

        Public Function FindAllProperties() As ReadOnlyActiveDirectorySchemaPropertyCollection
            Dim list As New ReadOnlyActiveDirectorySchemaPropertyCollection
            For Each r As SearchResult In FindAll(schemaDn, "(objectClass=attributeSchema)", SearchScope.OneLevel, "lDAPDisplayName", "schemaIDGUID", "isSingleValued", "searchFlags", "isMemberOfPartialAttributeSet", "description")
                list.Add(New ActiveDirectorySchemaProperty(r))
            Next
            Return list
        End Function
    End Class

    Public Class ActiveDirectorySchemaClass
        Public ReadOnly Property Name As String
        Public ReadOnly Property SchemaGuid As Guid
        Public ReadOnly Property Description As String
        Private ReadOnly parentName As String

        Friend Sub New(ByVal r As SearchResult)
            Name = CStr(First(r, "lDAPDisplayName"))
            Dim g As Byte() = TryCast(First(r, "schemaIDGUID"), Byte())
            If g IsNot Nothing AndAlso g.Length = 16 Then SchemaGuid = New Guid(g)
            Description = CStr(If(First(r, "description"), String.Empty))
            parentName = CStr(If(First(r, "subClassOf"), String.Empty))
        End Sub

        Private Sub New(ByVal className As String)
            Name = className
        End Sub

        ''' <summary>The class this one derives from (its name only).</summary>
        Public ReadOnly Property SubClassOf As ActiveDirectorySchemaClass
            Get
                Return New ActiveDirectorySchemaClass(parentName)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class ActiveDirectorySchemaProperty
        Public ReadOnly Property Name As String
        Public ReadOnly Property SchemaGuid As Guid
        Public ReadOnly Property Description As String
        Public ReadOnly Property IsSingleValued As Boolean
        Public ReadOnly Property IsOnTombstonedObject As Boolean
        Public ReadOnly Property IsInGlobalCatalog As Boolean

        Friend Sub New(ByVal r As SearchResult)
            Name = CStr(First(r, "lDAPDisplayName"))
            Dim g As Byte() = TryCast(First(r, "schemaIDGUID"), Byte())
            If g IsNot Nothing AndAlso g.Length = 16 Then SchemaGuid = New Guid(g)
            Description = CStr(If(First(r, "description"), String.Empty))
            IsSingleValued = String.Equals(CStr(If(First(r, "isSingleValued"), "FALSE")), "TRUE", StringComparison.OrdinalIgnoreCase)
            IsInGlobalCatalog = String.Equals(CStr(If(First(r, "isMemberOfPartialAttributeSet"), "FALSE")), "TRUE", StringComparison.OrdinalIgnoreCase)
            ' searchFlags bit 8 (fPRESERVEONDELETE) keeps the value on a tombstone.
            IsOnTombstonedObject = (CInt(If(First(r, "searchFlags"), 0)) And 8) = 8
        End Sub

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class ReadOnlyActiveDirectorySchemaClassCollection
        Inherits ReadOnlyCollectionBase
        Friend Sub Add(ByVal c As ActiveDirectorySchemaClass)
            InnerList.Add(c)
        End Sub
    End Class

    Public Class ReadOnlyActiveDirectorySchemaPropertyCollection
        Inherits ReadOnlyCollectionBase
        Friend Sub Add(ByVal p As ActiveDirectorySchemaProperty)
            InnerList.Add(p)
        End Sub
    End Class
End Namespace

Imports AducPlus
Imports Localization

''' <summary>
''' What MustHave gathers at start from the logon and the ActiveDirectory layer (J01), the schema
''' lists (J17), and the value conversions attribute display rests on (SIDs for J25, GUIDs for J40,
''' large-integer dates for J34).
''' </summary>
Public Class DomainAndConversionTests
    Inherits ProgramTest

    <Fact>
    Public Sub J01_LogonDomainIsResolved()
        Dim m As MustHave = Helpers.MustHaveHelper
        Dim dns As String = Environment.GetEnvironmentVariable("ADSTUB_DOMAIN")
        Assert.Equal(dns, m.UserDnsDomain, ignoreCase:=True)
        Assert.Equal(dns, m.CurrentDomainName, ignoreCase:=True)
        Assert.Equal(Environment.GetEnvironmentVariable("USERDOMAIN"), m.UserDomainName)
        Assert.Equal(Environment.MachineName, m.Computer)
        Assert.True(m.IsTool)
    End Sub

    <Fact>
    Public Sub J17_SchemaListsAttributesAndClasses()
        Dim attrs = Helpers.MustHaveHelper.SchemaAttributes.Cast(Of AddSchema)().ToList()
        Dim sam = attrs.Single(Function(a) a.Name = "sAMAccountName")
        Assert.True(sam.IsSingleValued)
        Assert.False(attrs.Single(Function(a) a.Name = "member").IsSingleValued)
        Assert.True(Guid.TryParse(sam.Guid, Nothing))

        Dim user = Helpers.MustHaveHelper.SchemaClasses.Cast(Of AddSchema)().Single(Function(c) c.Name = "user")
        Assert.Equal("organizationalPerson", user.SubclassOf)
    End Sub

    ''' <summary>
    ''' Every item gets its domain from its path (myListViewItem.AddDomain): a path in the domain
    ''' gets that domain, a path in no known domain gets none.
    ''' </summary>
    <Fact>
    Public Sub PathGetsTheDomainItLiesIn()
        Dim dom As AddDomain = New ADDomain().GetDomainFromPath(DirectoryTests.PathOf("CN=John Doe,OU=Staff,OU=Company"))
        Assert.NotNull(dom)
        Assert.Equal(Environment.GetEnvironmentVariable("ADSTUB_DOMAIN"), dom.DnsDomain, ignoreCase:=True)
        Assert.Null(New ADDomain().GetDomainFromPath("LDAP://CN=Someone,DC=elsewhere,DC=example"))
    End Sub

    ''' <summary>
    ''' A DNS name asked first whether it lies in a domain still gives that domain's LDAP path
    ''' afterwards.
    ''' </summary>
    <Fact>
    Public Sub DnsNameGivesItsLdapPathAfterItsDomain()
        Dim g As New GetDomainFromDnsName(Environment.GetEnvironmentVariable("ADSTUB_DOMAIN"))
        Assert.True(g.DomainFound)
        Assert.False(String.IsNullOrEmpty(g.LdapDom))
        Assert.Equal(g.GetDomain.LdapDom, g.LdapDom)
    End Sub

    ''' <summary>
    ''' A domain policy of 10 or more characters is read as its whole number; the policy is put
    ''' back afterwards.
    ''' </summary>
    <Fact>
    Public Sub MinimalPasswordLengthKeepsAllItsDigits()
        Dim d As AddDomain = New ADDomain().GetDomainFromPath(DirectoryTests.PathOf("OU=Company"))
        Dim root As New DirectoryServices.DirectoryEntry(d.LdapDom)
        Dim old As Object = root.Properties("minPwdLength").Value
        root.Properties("minPwdLength").Value = 12
        root.CommitChanges()
        Try
            Assert.Equal(12, New AddDomain(d.DnsDomain, d.LdapDom, d.IsFamily).MinPwLength)
        Finally
            root.Properties("minPwdLength").Value = old
            root.CommitChanges()
        End Try
    End Sub

    ''' <summary>
    ''' The parent is everything after the first component, also when that component holds an
    ''' escaped comma or comes again higher up.
    ''' </summary>
    <Fact>
    Public Sub ParentIsAllAfterTheFirstComponent()
        Dim c As New ConvertNaming()
        Assert.Equal("OU=Staff,DC=test,DC=local", c.GetParentFromDistName("CN=Doe\, John,OU=Staff,DC=test,DC=local"))
        Assert.Equal("OU=Staff,OU=Company,DC=test", c.GetParentFromDistName("OU=Staff,OU=Staff,OU=Company,DC=test"))
    End Sub

    <Fact>
    Public Sub SidBytesBecomeSidText()
        Dim c As New Conversions()
        Dim sid As New Security.Principal.SecurityIdentifier("S-1-5-21-1004336348-1177238915-682003330-512")
        Dim b(sid.BinaryLength - 1) As Byte
        sid.GetBinaryForm(b, 0)
        Assert.Equal("S-1-5-21-1004336348-1177238915-682003330-512", c.ConvertToOctetString(b))
        ' Bytes that are no SID give an empty text, not an error.
        Assert.Equal(String.Empty, c.ConvertToOctetString(New Byte() {9, 9}))
    End Sub

    <Fact>
    Public Sub HexGuidGetsItsByteOrderAndHyphens()
        Dim c As New Conversions()
        Assert.Equal("33221100-5544-7766-8899-AABBCCDDEEFF", c.ConvertHexToStrGuid("00112233445566778899AABBCCDDEEFF"))
        Dim g As Guid = Guid.NewGuid()
        Dim hex As String = String.Concat(g.ToByteArray().Select(Function(x) x.ToString("X2")))
        Assert.Equal(g.ToString().ToUpperInvariant(), c.ConvertHexToStrGuid(hex).ToUpperInvariant())
    End Sub

    <Fact>
    Public Sub LargeIntegerDatesRoundTripAndNeverStaysNever()
        Dim c As New Conversions()
        Dim d As New DateTime(2024, 3, 5, 14, 30, 0, DateTimeKind.Local)
        Dim li As Long = c.ConvertToInt64(d)
        Assert.Equal(d.ToFileTime(), li)
        Assert.Equal(d.ToString(), c.ConvertToDateTime(li))
        Dim never As String = c.ConvertToDateTime(0)
        Assert.Equal(never, c.ConvertToDateTime(Long.MaxValue))
        Assert.NotEqual(d.ToString(), never)
    End Sub

End Class

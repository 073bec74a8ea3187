Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' Directory reads through the program's own classes on the seeded Samba domain: browse (J01)
''' and properties (J07).
''' </summary>
Public Class DirectoryTests

    Friend Shared ReadOnly Property Base As String
        Get
            Return "DC=" & Environment.GetEnvironmentVariable("ADSTUB_DOMAIN").Replace(".", ",DC=")
        End Get
    End Property

    Friend Shared Function PathOf(ByVal sRdns As String) As String
        Return "LDAP://" & sRdns & "," & Base
    End Function

    <Fact>
    Public Sub J01_ContainerListsItsChildren()
        Dim items As ArrayList = New ADChildren(PathOf("OU=Company")).LviewReturnChildren(New myListView())
        Dim paths = items.Cast(Of myListViewItem)().Select(Function(i) i.AdsPath.ToUpperInvariant()).ToList()
        Assert.Equal(4, paths.Count)
        Assert.Contains(paths, Function(p) p.Contains("OU=STAFF,OU=COMPANY"))
        Assert.Contains(paths, Function(p) p.Contains("OU=GROUPS,OU=COMPANY"))
        Assert.Contains(paths, Function(p) p.Contains("OU=WORKSTATIONS,OU=COMPANY"))
        Assert.Contains(paths, Function(p) p.Contains("CN=PIET JANSEN,OU=COMPANY"))
    End Sub

    <Fact>
    Public Sub J07_PropertiesReadSingleAndMultiValuedAttributes()
        Dim e As New ADEntry(PathOf("OU=Staff,OU=Company"))
        Assert.Equal("Staff accounts", e.RetAttrToString("description"))
        Dim classes As ArrayList = New ADEntry(PathOf("OU=Staff,OU=Company")).RetAttrToArray("objectClass", True)
        Assert.Contains("organizationalUnit", classes.Cast(Of Object)().Select(Function(o) o.ToString()))
    End Sub

End Class

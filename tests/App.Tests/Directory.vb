Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' Directory work through the program's own classes on the seeded Samba domain: browse (J01),
''' properties (J07), set attribute (J14), delete (J10), move (J11). Objects a test changes are
''' made by the test and removed again.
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

    ''' <summary>A contact made for one test, under sParentRdns.</summary>
    Private Shared Function MakeContact(ByVal sName As String, ByVal sParentRdns As String, ByVal sDescription As String) As String
        Dim parent As New DirectoryEntry(PathOf(sParentRdns))
        Dim c As DirectoryEntry = parent.Children.Add("CN=" & sName, "contact")
        c.Properties("objectClass").Value = "contact"
        c.Properties("description").Value = sDescription
        c.CommitChanges()
        Return PathOf("CN=" & sName & "," & sParentRdns)
    End Function

    Private Shared Sub Remove(ByVal sPath As String)
        If DirectoryEntry.Exists(sPath) Then Call New DirectoryEntry(sPath).DeleteTree()
    End Sub

    Private Shared Function Change(ByVal sPath As String, ByVal sIdentifier As String, ByVal sValue As String) As Boolean
        Dim item As myListViewItem = New ADEntry(sPath).RetItem()
        Return New ADChange(item, False).Change(New AddProp(sIdentifier), sValue)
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

    ''' <summary>The value is written and the old one is kept in the change record for rollback.</summary>
    <Fact>
    Public Sub J14_SetAttributeWritesValueAndKeepsOldOne()
        Dim path As String = MakeContact("Test Set Attribute", "OU=Company", "before")
        Try
            ListCaches.Cache2.Clear()
            Assert.True(Change(path, "description", "after"))
            Assert.Equal("after", New ADEntry(path).RetAttrToString("description"))
            Dim rec = ListCaches.Cache2.Cast(Of AddAdjust)().Last()
            Assert.Equal("before", rec.CachedValue)
            Assert.Equal("after", rec.NewValue)
            ' The same value again changes nothing.
            Assert.False(Change(path, "description", "after"))
        Finally
            Remove(path)
        End Try
    End Sub

    <Fact>
    Public Sub J10_DeleteRemovesAnObjectButNotAFilledContainer()
        Dim path As String = MakeContact("Test Delete", "OU=Company", "x")
        Dim ouPath As String = PathOf("OU=Test Delete OU,OU=Company")
        Try
            Assert.True(Change(path, LocalizedStrings.strFrDeleteObject, String.Empty))
            Assert.False(DirectoryEntry.Exists(path))

            Dim ou As DirectoryEntry = New DirectoryEntry(PathOf("OU=Company")).Children.Add("OU=Test Delete OU", "organizationalUnit")
            ou.Properties("objectClass").Value = "organizationalUnit"
            ou.CommitChanges()
            MakeContact("Test Delete Child", "OU=Test Delete OU,OU=Company", "x")
            Assert.False(Change(ouPath, LocalizedStrings.strFrDeleteObject, String.Empty))
            Assert.True(DirectoryEntry.Exists(ouPath))
        Finally
            Remove(path)
            Remove(ouPath)
        End Try
    End Sub

    <Fact>
    Public Sub J11_MoveToAnotherContainer()
        Dim path As String = MakeContact("Test Move", "OU=Company", "x")
        Dim moved As String = PathOf("CN=Test Move,OU=Staff,OU=Company")
        Try
            Assert.True(Change(path, LocalizedStrings.strFrADLocation, PathOf("OU=Staff,OU=Company")))
            Assert.True(DirectoryEntry.Exists(moved))
            Assert.False(DirectoryEntry.Exists(path))
        Finally
            Remove(path)
            Remove(moved)
        End Try
    End Sub

End Class

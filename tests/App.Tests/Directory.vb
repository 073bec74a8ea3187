Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' Directory work through the program's own classes on the seeded Samba domain: browse (J01),
''' properties (J07) and check existence (J06) from the item menu.
''' </summary>
Public Class DirectoryTests
    Inherits ProgramTest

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

    Friend Shared Function ItemOf(ByVal sRdns As String) As myListViewItem
        Return New ADEntry(PathOf(sRdns)).RetItem()
    End Function

    ''' <summary>Runs the item menu entry sMenu on the one selected item, as the right-click menu does.</summary>
    Friend Shared Sub ItemMenu(ByVal sMenu As String, ByVal sItem As myListViewItem)
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(sItem)
        Try
            Call New MenuRedirect(WindowTests.Tool).TextFunctions(sMenu)
        Finally
            ListCaches.Cache3.Clear()
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    ''' <summary>An active object is shown in the found window (Text259) holding that object.</summary>
    <Fact>
    Public Sub J06_ExistingObjectIsShownAsFound()
        Dim found As New List(Of String)
        Dim seen = Dialogs.Answering(
            Sub(w)
                Dim f = TryCast(w, FormSecond)
                If f IsNot Nothing AndAlso f.FormType.TypeIsNoShowAndAdFound Then
                    found.AddRange(f.myListView1.Items.Cast(Of myListViewItem)().Select(Function(i) i.AdsPath))
                End If
                Dialogs.Dismiss(w)
            End Sub,
            Sub() ItemMenu(MenuText.strFrMenuCheckExistence, ItemOf("CN=John Doe,OU=Staff,OU=Company")))
        Assert.Single(seen)
        Assert.Contains(found, Function(p) p.ToUpperInvariant().Contains("CN=JOHN DOE,OU=STAFF"))
    End Sub

    ''' <summary>
    ''' A name found neither active nor deleted opens no found window; the not-found message goes to
    ''' the output (off the main thread messages are not shown as dialogs).
    ''' </summary>
    <Fact>
    Public Sub J06_UnknownObjectGivesOnlyAMessage()
        Dim item = ItemOf("CN=John Doe,OU=Staff,OU=Company")
        item.Text = "Nobody Of That Name"
        ListCaches.Cache9.Clear()
        Dim seen = Dialogs.Answering(AddressOf Dialogs.Dismiss,
                                     Sub() ItemMenu(MenuText.strFrMenuCheckExistence, item))
        Assert.Empty(seen)
        Dim domains As String = New ADDomain().GetDomainsAsString
        Assert.Contains(ListCaches.Cache9.Cast(Of Object)().Select(Function(m) m.ToString()),
                        Function(m) m = InterfaceStrings.strFrInterfaceTheobjectwasnotfoundasanActiveObjectinanyoftheknowndomains(domains) _
                            OrElse m = InterfaceStrings.strFrInterfaceTheobjectwasnotfoundasanActiveorDeletedobjectinanyoftheknowndomains(domains))
    End Sub

End Class

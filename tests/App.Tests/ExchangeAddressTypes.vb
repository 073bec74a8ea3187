Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' The e-mail addresses of a user's Exchange settings (J68). The Exchange window's load stops where
''' the domain holds no Exchange organisation (the directory here has none), before it fills the
''' address list and shows the window. The test takes those two steps: the list gets the user's two
''' addresses as the load lays them out (type, then address), and the window opens on its
''' E-mail addresses tab.
''' </summary>
Public Class ExchangeAddressTypeTests
    Inherits ProgramTest

    ''' <summary>
    ''' The secondary address is offered to be set as primary; set so, it takes the uppercase type,
    ''' the old primary the lowercase one, and it is the e-mail address the window will write.
    ''' </summary>
    <Fact>
    Public Sub J68_SecondaryAddressSetAsPrimaryBecomesTheMailAddress()
        Dim name As String = "exa" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim first As String = name & "@test.local", second As String = name & ".second@test.local"
        Dim u As DirectoryEntry = New DirectoryEntry(DirectoryTests.PathOf("OU=Staff,OU=Company")).Children.Add("CN=" & name, "user")
        u.Properties("sAMAccountName").Value = name
        u.Properties("mail").Value = first
        u.Properties("proxyAddresses").Add("SMTP:" & first)
        u.Properties("proxyAddresses").Add("smtp:" & second)
        u.CommitChanges()
        Try
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text098, "CN=" & name & ",OU=Staff,OU=Company")
            Try
                Dim rows As New List(Of myListViewItem)
                For Each entry In {({"SMTP", first}), ({"smtp", second})}
                    Dim row As New myListViewItem
                    row.SubItems.Add(New mySubItem(entry(0)))
                    row.SubItems.Add(New mySubItem(entry(1)))
                    f.myListView1.Items.Add(row)
                    rows.Add(row)
                Next
                f.Show()
                f.myTabControl1.SelectedTab = f.myTabPage3
                rows(1).Selected = True
                Assert.True(f.myButton13.Enabled)
                f.myButton13.PerformClick()
                Assert.Equal({"smtp", "SMTP"}, rows.Select(Function(r) r.SubItems(1).Text).ToArray())
                Dim mail As AddProp = f.FormExchange.myInfo.arrPropData.Cast(Of AddProp)().First(Function(p) p.Identifier = LocalizedStrings.strFrEmail)
                Assert.Equal(first, mail.OldValue)
                Assert.Equal(second, mail.NewValue)
            Finally
                Done(f)
            End Try
        Finally
            u.DeleteTree()
        End Try
    End Sub

End Class

Imports System.DirectoryServices
Imports AducPlus
Imports Localization

''' <summary>
''' The members window of a group (J18), opened from the group's properties window as its Members
''' button does, on a group the test makes with two of the seeded users as members.
''' </summary>
Public Class MembershipTests
    Inherits ProgramTest

    <Fact>
    Public Sub J18_EachMemberListedOnceAndRemovedOnApply()
        Dim name As String = "J18 Group " & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim john As String = "CN=John Doe,OU=Staff,OU=Company," & DirectoryTests.Base
        Dim piet As String = "CN=Piet Jansen,OU=Company," & DirectoryTests.Base
        Dim g As DirectoryEntry = New DirectoryEntry(DirectoryTests.PathOf("OU=Groups,OU=Company")).Children.Add("CN=" & name, "group")
        g.Properties("sAMAccountName").Value = name.Replace(" ", "")
        g.CommitChanges()
        g.Properties("member").Add(john)
        g.Properties("member").Add(piet)
        g.CommitChanges()
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("CN=" & name & ",OU=Groups,OU=Company")).RetItem())
        Dim props As New FormSecond(WindowTests.Tool)
        Try
            props.BuildForm(PrimaryStrings.Text082)
            Dim f As New FormSecond(props)
            f.BuildForm(PrimaryStrings.Text226)
            Dim listed = f.myListView1.Items.Cast(Of myListViewItem)().Select(Function(i) i.AdsPath.ToUpperInvariant()).ToList()
            Assert.Equal(2, listed.Count)
            Assert.Equal(2, listed.Distinct().Count())

            f.myListView1.Items.Cast(Of myListViewItem)().First(Function(i) i.AdsPath.ToUpperInvariant().Contains("CN=JOHN DOE")).Selected = True
            f.myButton2.PerformClick()
            f.myButton5.PerformClick()
            f.Close()

            Dim members = New DirectoryEntry(DirectoryTests.PathOf("CN=" & name & ",OU=Groups,OU=Company")).Properties("member").Cast(Of Object)().Select(Function(m) m.ToString().ToUpperInvariant()).ToList()
            Assert.Equal({piet.ToUpperInvariant()}, members)
        Finally
            ListCaches.Cache3.Clear()
            props.Close()
            WindowTests.Tool.Enabled = True
            g.DeleteTree()
        End Try
    End Sub

End Class

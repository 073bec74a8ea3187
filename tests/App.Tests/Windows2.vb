Imports System.Diagnostics
Imports System.DirectoryServices
Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' Windows opened from the tool window and used as a user does: the event log cleared from its
''' window (J66), help topics (J79) and a group's members drawn (J24) and the home-folder list of a
''' container (J39).
''' </summary>
Public Class Windows2Tests
    Inherits ProgramTest

    ''' <summary>
    ''' The clear window goes on to clear the named computer's log only while its box is ticked:
    ''' unticked it just closes. Ticked, it first checks the computer (ping and WMI), which this
    ''' computer does not pass here, so the window stays open; the log is kept either way.
    ''' </summary>
    <Fact>
    Public Sub J66_ClearWindowGoesOnOnlyWhenTicked()
        Dim pc As String = Helpers.AppHelper.SettingEventComputer
        Dim logged = Function() EventViewer.AddEntriesToArray(New myListViewItem(pc)).Cast(Of EventLogEntry)().Any(Function(e) e.Message.Contains("Test Clear Window"))
        Call New Messaging("description", "Test Clear Window", "one", "two", "contact", StringTableOne.Text01, "test.local").DoAddMessage()
        Call New Finish().DoFinish()

        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text168)
        f.myTextbox1.Text = pc
        f.myButton3.PerformClick()
        Assert.False(f.Visible)
        Done(f)

        f = New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text168)
        f.myTextbox1.Text = pc
        f.Controls.OfType(Of CheckBox)().Single().Checked = True
        f.myButton3.PerformClick()
        Assert.True(f.Visible)
        Assert.True(logged())
        ListCaches.Cache10.Clear()
        Done(f)
    End Sub

    <Fact>
    Public Sub J79_HelpTopicsShowTheRootTopic()
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text106)
        Assert.Equal(1, f.myTreeView1.Nodes.Count)
        Assert.Same(f.myTreeView1.Nodes(0), f.myTreeView1.SelectedNode)
        Assert.Contains(f.myTreeView1.RootNode.Header, f.myRichTextBox1.Text)
        Done(f)
    End Sub

    ''' <summary>A group's member is drawn as a box with its image beside the group.</summary>
    <Fact>
    Public Sub J24_DrawMembersOfAGroup()
        Dim tag As String = "j24" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim users As New DirectoryEntry(DirectoryTests.PathOf("CN=Users"))
        Dim grp As DirectoryEntry = Nothing
        Dim member As DirectoryEntry = Nothing
        Try
            member = users.Children.Add("CN=" & tag & "m", "group")
            member.Properties("objectClass").Value = "group"
            member.CommitChanges()
            grp = users.Children.Add("CN=" & tag & "g", "group")
            grp.Properties("objectClass").Value = "group"
            grp.CommitChanges()
            grp.Properties("member").Add("CN=" & tag & "m,CN=Users," & DirectoryTests.Base)
            grp.CommitChanges()

            ListCaches.Cache3.Clear()
            ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("CN=" & tag & "g,CN=Users")).RetItem())
            Dim f As New FormSecond(WindowTests.Tool)
            f.BuildForm(PrimaryStrings.Text307)
            Dim drawn = f.myDrawBox1.ArrDrawItems.Cast(Of DrawAddMembership)().ToList()
            Assert.Contains(drawn, Function(d) d.lItem.Text = tag & "m")
            Assert.Contains(drawn, Function(d) d.lItem.Text = tag & "g")
            For Each box As DrawAddMembership In drawn
                Assert.NotNull(box.Image)
            Next
            Done(f)
        Finally
            ListCaches.Cache3.Clear()
            If grp IsNot Nothing Then users.Children.Remove(grp)
            If member IsNot Nothing Then users.Children.Remove(member)
        End Try
    End Sub

    ''' <summary>
    ''' The home-folder list of a container, as the toolbar, the menu bar and the container's
    ''' right-click menu open it, lists the users in it; the run adds its rows from a worker thread.
    ''' </summary>
    <Fact>
    Public Sub J39_HomeFolderListListsTheUsersOfAContainer()
        Dim tag As String = "j39" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim ou As DirectoryEntry = Nothing
        Try
            ou = New DirectoryEntry("LDAP://" & DirectoryTests.Base).Children.Add("OU=" & tag, "organizationalUnit")
            ou.Properties("objectClass").Value = "organizationalUnit"
            ou.CommitChanges()
            MenuTests.MakeUser(ou, tag & "u")

            ListCaches.Cache3.Clear()
            ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf("OU=" & tag)).RetItem())
            Dim f As New FormSecond(WindowTests.Tool)
            f.BuildForm(PrimaryStrings.Text340)
            f.myButton1.PerformClick()
            Dim until As Date = Now.AddSeconds(20)
            While f.myListView1.Items.Count = 0 AndAlso Now < until
                Application.DoEvents()
            End While
            Assert.Equal(tag & "u", Assert.Single(f.myListView1.Items.Cast(Of myListViewItem)()).Text)
            Done(f)
        Finally
            ListCaches.Cache3.Clear()
            If ou IsNot Nothing Then ou.DeleteTree()
        End Try
    End Sub

End Class

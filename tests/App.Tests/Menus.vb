Imports System.DirectoryServices
Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' Jobs started from the right-click menu of an item as the program builds it (MenuDropItem) and
''' runs it (the context menu's click, MenuRedirect), on objects the test makes in the directory.
''' </summary>
Public Class MenuTests
    Inherits ProgramTest

    ''' <summary>Builds the right-click menu of sItem in sForm and clicks its entry sText.</summary>
    Friend Shared Sub ClickItemMenu(ByVal sForm As FormSecond, ByVal sItem As myListViewItem, ByVal sText As String)
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(sItem)
        sForm.myConMenuStrip.Items.Clear()
        Call New MenuDropItem(sForm.myConMenuStrip).LoadConMstrip()
        Dim entries = sForm.myConMenuStrip.Items.OfType(Of ToolStripMenuItem)().ToList()
        Assert.Contains(sText, entries.Select(Function(i) i.Text))
        entries.First(Function(i) i.Text = sText).PerformClick()
    End Sub

    ''' <summary>The window of the kind sKind that the last action opened.</summary>
    Friend Shared Function Opened(ByVal sKind As Func(Of BuildType, Boolean)) As FormSecond
        Return Application.OpenForms.OfType(Of FormSecond)().Last(Function(f) sKind(f.FormType))
    End Function

    ''' <summary>Lets the window's worker threads report back until sDone holds (at most a minute).</summary>
    Private Shared Sub Until(ByVal sDone As Func(Of Boolean))
        Dim stopAt As Date = Date.Now.AddMinutes(1)
        Do Until sDone() OrElse Date.Now > stopAt
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Assert.True(sDone())
    End Sub

    ''' <summary>Right-clicks the node sNode of sForm's tree and clicks its entry sText.</summary>
    Private Shared Sub ClickNodeMenu(ByVal sForm As FormSecond, ByVal sNode As myTreeNode, ByVal sText As String)
        sForm.myTreeView1.SelectedNode = sNode
        sForm.PublicNode = sNode
        ClickItemMenu(sForm, sNode.CloneToLitem, sText)
    End Sub

    Private Shared Function ItemOf(ByVal sRdns As String) As myListViewItem
        Return New ADEntry(DirectoryTests.PathOf(sRdns)).RetItem()
    End Function

    ''' <summary>An OU of its own under Company, with sDepth OUs nested below it.</summary>
    Friend Shared Function MakeOus(ByVal sName As String, ByVal sDepth As Integer) As DirectoryEntry
        Dim top As DirectoryEntry = Nothing
        Dim parent As New DirectoryEntry(DirectoryTests.PathOf("OU=Company"))
        For n As Integer = 0 To sDepth
            Dim ou As DirectoryEntry = parent.Children.Add("OU=" & sName & n, "organizationalUnit")
            ou.Properties("objectClass").Value = "organizationalUnit"
            ou.CommitChanges()
            If top Is Nothing Then top = ou
            parent = ou
        Next
        Return top
    End Function

    ''' <summary>A user in sParent whose name is also its account name.</summary>
    Friend Shared Function MakeUser(ByVal sParent As DirectoryEntry, ByVal sName As String) As DirectoryEntry
        Dim user As DirectoryEntry = sParent.Children.Add("CN=" & sName, "user")
        user.Properties("objectClass").Value = "user"
        user.Properties("sAMAccountName").Value = sName
        user.CommitChanges()
        Return user
    End Function

    ''' <summary>
    ''' The search window that the security window f's Add button opened finds sAccount, adds it
    ''' from its Add menu and is closed; sAccount is then selected in f's list.
    ''' </summary>
    Friend Shared Sub AddFromSearch(ByVal f As FormSecond, ByVal sAccount As String)
        Dim s = Opened(Function(t) t.TypeIsSearchAdAndSecurityAddObject)
        s.myRichTextBox6.Text = sAccount
        s.myButton1.PerformClick()
        Dim found As myListViewItem = Assert.Single(s.myListView1.Items.Cast(Of myListViewItem)())
        found.Selected = True
        ClickItemMenu(s, found, MenuText.strFrMenuAdd)
        Done(s)
        For Each i As myListViewItem In f.myListView1.Items
            i.Selected = (i.Text = sAccount)
        Next
    End Sub

    ''' <summary>The rights tree of sRdns, opened as Security > Get effective rights opens it for the selection.</summary>
    Private Shared Function RightsTreeOf(ByVal sRdns As String) As FormSecond
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(ItemOf(sRdns))
        Call New MenuRedirect(WindowTests.Tool).TextFunctions(MenuText.strFrMenuGetEffectiveRights)
        Return Opened(Function(t) t.TypeIsGetAdAclsAndAclactivedirectory)
    End Function

    ''' <summary>Scans the tree of sForm from its root to the depth of the entry sDepth and waits for the result.</summary>
    Private Shared Sub ScanRoot(ByVal sForm As FormSecond, ByVal sDepth As String)
        ClickNodeMenu(sForm, sForm.myTreeView1.RootNode, sDepth)
        Until(Function() Not sForm.myProgressBar1.Visible)
    End Sub

    ''' <summary>The node whose path starts with sRdns below sNode, or Nothing.</summary>
    Private Shared Function NodeOf(ByVal sNode As TreeNode, ByVal sRdns As String) As myTreeNode
        For Each n As myTreeNode In sNode.Nodes
            If n.AdsPath IsNot Nothing AndAlso n.AdsPath.StartsWith("LDAP://" & sRdns & ",", StringComparison.OrdinalIgnoreCase) Then Return n
            Dim found = NodeOf(n, sRdns)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The rights tree of an OU (Security > Get effective rights) scanned one level deep lists who
    ''' has rights on its child OU, not yet on the grandchild; two levels deep lists both.
    ''' </summary>
    <Fact>
    Public Sub J42_ScanDepthListsRightsOwnersOfTheContainersBelow()
        Dim name As String = "acl" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MakeOus(name, 2)
        Dim child As String = "OU=" & name & "1,OU=" & name & "0,OU=Company"
        Dim grandChild As String = "OU=" & name & "2," & child
        Try
            Dim f = RightsTreeOf("OU=" & name & "0,OU=Company")
            Try
                ScanRoot(f, MenuText.strFrMenuOneleveldeep)
                Dim one = NodeOf(f.myTreeView1.RootNode, child)
                Assert.NotNull(one)
                Assert.Contains(one.Nodes.Cast(Of myTreeNode)(), Function(n) n.IsRightsOwner)
                Assert.Null(NodeOf(f.myTreeView1.RootNode, grandChild))

                ScanRoot(f, MenuText.strFrMenuTwolevelsdeep)
                Dim two = NodeOf(f.myTreeView1.RootNode, grandChild)
                Assert.NotNull(two)
                Assert.Contains(two.Nodes.Cast(Of myTreeNode)(), Function(n) n.IsRightsOwner)
            Finally
                Done(f)
            End Try
        Finally
            top.DeleteTree()
        End Try
    End Sub

    ''' <summary>
    ''' The scanned rights tree saved with Save > To XML and opened again with Load > Load Active
    ''' Directory rights from XML file holds the root container's owner and rights owners, and its
    ''' filter list offers the accounts the scan offered.
    ''' </summary>
    <Fact>
    Public Sub J42_SavedRightsTreeLoadsWithTheRootsOwners()
        Dim name As String = "axm" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MakeOus(name, 0)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "apptests-" & name & ".xml")
        Try
            Dim f = RightsTreeOf("OU=" & name & "0,OU=Company")
            Dim owner As String, rights As String(), offered As String()
            Try
                ScanRoot(f, MenuText.strFrMenuOnlythisfolder)
                owner = f.myTreeView1.RootNode.OwnerAsNode.Text
                rights = f.myTreeView1.RootNode.ArrRightsOwners.Cast(Of myTreeNode)().Select(Function(n) n.Text).ToArray()
                Assert.NotEmpty(rights)
                offered = f.myComboBox1.Items.Cast(Of AddRightsOwners)().Select(Function(o) o.Name).ToArray()
                Dialogs.Answering(Sub(d) Dialogs.PickFile(d, file), Sub() Call New MenuRedirect(f).TextFunctions(MenuText.strFrMenuToXML))
            Finally
                Done(f)
            End Try
            Dialogs.Answering(Sub(d) Dialogs.PickFile(d, file), Sub() Call New MenuRedirect(WindowTests.Tool).TextFunctions(MenuText.strFrMenuLoadActiveDirectoryRightsfromXMLfile))
            Dim loaded = Opened(Function(t) t.TypeIsLoadGetAdAclsAndLoadAclactivedirectory)
            Try
                Dim root = loaded.myTreeView1.RootNode
                Assert.Equal(DirectoryTests.PathOf("OU=" & name & "0,OU=Company"), root.AdsPath, ignoreCase:=True)
                Assert.Equal(owner, root.OwnerAsNode.Text)
                Assert.Equal(rights, root.ArrRightsOwners.Cast(Of myTreeNode)().Select(Function(n) n.Text))
                Assert.Equal(offered, loaded.myComboBox1.Items.Cast(Of AddRightsOwners)().Select(Function(o) o.Name))
            Finally
                Done(loaded)
            End Try
        Finally
            top.DeleteTree()
            If IO.File.Exists(file) Then IO.File.Delete(file)
        End Try
    End Sub

    ''' <summary>
    ''' A rule left by an account that no longer exists shows as its bare SID in the rights tree;
    ''' that node's right-click menu checks its existence, which finds it nowhere.
    ''' </summary>
    <Fact>
    Public Sub J06_UnresolvedSidInTheRightsTreeIsCheckedForExistence()
        Dim name As String = "sid" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MakeOus(name, 1)
        Dim gone As String = "S-1-5-21-1111111111-2222222222-3333333333-" & New Random().Next(100000, 999999)
        Dim child As New DirectoryEntry(DirectoryTests.PathOf("OU=" & name & "1,OU=" & name & "0,OU=Company"))
        child.ObjectSecurity.AddAccessRule(New ActiveDirectoryAccessRule(New Security.Principal.SecurityIdentifier(gone), ActiveDirectoryRights.ReadProperty, Security.AccessControl.AccessControlType.Allow))
        child.CommitChanges()
        Try
            Dim f = RightsTreeOf("OU=" & name & "0,OU=Company")
            Try
                ScanRoot(f, MenuText.strFrMenuOneleveldeep)
                Dim unknown = NodeOf(f.myTreeView1.RootNode, "OU=" & name & "1,OU=" & name & "0,OU=Company").Nodes.Cast(Of myTreeNode)().Single(Function(n) n.Text = gone)
                ListCaches.Cache9.Clear()
                Dim seen = Dialogs.Answering(AddressOf Dialogs.Dismiss, Sub() ClickNodeMenu(f, unknown, MenuText.strFrMenuCheckExistence))
                Assert.Empty(seen)
                Dim domains As String = New ADDomain().GetDomainsAsString
                Assert.Contains(ListCaches.Cache9.Cast(Of Object)().Select(Function(m) m.ToString()),
                                Function(m) m = InterfaceStrings.strFrInterfaceTheobjectwasnotfoundasanActiveorDeletedobjectinanyoftheknowndomains(domains) _
                                    OrElse m = InterfaceStrings.strFrInterfaceTheobjectwasnotfoundasanActiveObjectinanyoftheknowndomains(domains))
            Finally
                Done(f)
            End Try
        Finally
            top.DeleteTree()
        End Try
    End Sub

    ''' <summary>
    ''' A folder in a computer's file-system tree is scanned for obsolete home folders from its
    ''' right-click menu: the window lists the folders below it. That tree is built only when the
    ''' computer answers over WMI, which is not here, so a window of its kind holds the folder.
    ''' </summary>
    <Fact>
    Public Sub J47_ObsoleteHomeFoldersOfAFolderAreListed()
        Dim homes As String = IO.Path.Combine(IO.Path.GetTempPath(), "apptests-" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(IO.Path.Combine(homes, "nouser1"))
        IO.Directory.CreateDirectory(IO.Path.Combine(homes, "nouser2"))
        Try
            Dim folder As New myListViewItem(New IO.DirectoryInfo(homes))
            folder.FolderData.Path = homes
            folder.Checker = ItemOf("CN=WS001,OU=Workstations,OU=Company").Checker
            Dim fs As New FormSecond(WindowTests.Tool) With {.FormType = New BuildType(PrimaryStrings.Text095)}
            fs.myConMenuStrip = New myContextMenuStrip(fs)
            ClickItemMenu(fs, folder, MenuText.strFrMenuForObsoleteHomeDirectories)
            Dim f = Opened(Function(t) t.TypeIsFolderAndObsoleteHomes)
            Try
                f.myButton1.PerformClick()
                Until(Function() f.myButton1.Text = InterfaceStrings2.strFrInterfaceRun)
                Assert.Equal({"nouser1", "nouser2"}, f.myListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(t) t))
            Finally
                Done(f)
                fs.Dispose()
            End Try
        Finally
            ListCaches.Cache3.Clear()
            IO.Directory.Delete(homes, True)
        End Try
    End Sub

    ''' <summary>Change security of an OU from its right-click menu shows its owner and the principals of its rules.</summary>
    <Fact>
    Public Sub J40_SecurityWindowShowsOwnerAndRules()
        Dim name As String = "sec" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MakeOus(name, 0)
        Try
            ClickItemMenu(WindowTests.Tool, ItemOf("OU=" & name & "0,OU=Company"), MenuText.strFrMenuChangeSecurity)
            Dim f = Opened(Function(t) t.IsSecurity)
            Try
                Assert.Equal("Domain Admins", f.myTextbox1.Text)
                Assert.Contains("Domain Admins", f.myListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
            Finally
                Done(f)
            End Try
        Finally
            top.DeleteTree()
        End Try
    End Sub

    ''' <summary>
    ''' In the security window of an OU a user is added from the search's Add menu, a rule is added
    ''' to it allowing List contents, and Apply writes that rule into the OU's security descriptor.
    ''' </summary>
    <Fact>
    Public Sub J40_AddedRuleIsWrittenToTheObject()
        AddListContentsRuleAndApply("rul", False)
    End Sub

    ''' <summary>
    ''' The same after an Apply with nothing pending: each Apply works out the rules to add and
    ''' remove afresh, so the later Apply still writes the rule.
    ''' </summary>
    <Fact>
    Public Sub J40_RuleAddedAfterAnEmptyApplyIsWritten()
        AddListContentsRuleAndApply("emp", True)
    End Sub

    ''' <summary>
    ''' Opens the security window of a new OU, presses Apply first when sEmptyApplyFirst is True,
    ''' adds a List contents Allow rule for a new user and presses Apply; asserts the rule is in the
    ''' OU's security descriptor.
    ''' </summary>
    Private Shared Sub AddListContentsRuleAndApply(ByVal sPrefix As String, ByVal sEmptyApplyFirst As Boolean)
        Dim name As String = sPrefix & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MakeOus(name, 0)
        Dim user As DirectoryEntry = MakeUser(top, name & "u")
        Try
            ClickItemMenu(WindowTests.Tool, ItemOf("OU=" & name & "0,OU=Company"), MenuText.strFrMenuChangeSecurity)
            Dim f = Opened(Function(t) t.IsSecurity)
            Try
                If sEmptyApplyFirst Then f.myButton3.PerformClick()
                f.myButton4.PerformClick()
                AddFromSearch(f, name & "u")

                f.myButton6.PerformClick()
                Dim r = Opened(Function(t) t.TypeIsSecurityAndAddRight)
                r.myDataGridView1.Refresh()
                r.myDataGridView1.Rows.Cast(Of myDataGridViewRow)().Single(Function(w) w.Right.ActiveDirectoryRights = ActiveDirectoryRights.ListChildren).Cells(1).Value = True
                r.myButton1.PerformClick()
                f.myButton3.PerformClick()
            Finally
                Done(f)
            End Try
            Dim sid As New Security.Principal.SecurityIdentifier(DirectCast(New DirectoryEntry(user.Path).Properties("objectSid").Value, Byte()), 0)
            Dim rules = New DirectoryEntry(top.Path).ObjectSecurity.GetAccessRules(True, False, GetType(Security.Principal.SecurityIdentifier)).Cast(Of ActiveDirectoryAccessRule)()
            Assert.Contains(rules, Function(a) a.IdentityReference.Equals(sid) AndAlso a.AccessControlType = Security.AccessControl.AccessControlType.Allow AndAlso a.ActiveDirectoryRights = ActiveDirectoryRights.ListChildren)
        Finally
            top.DeleteTree()
        End Try
    End Sub

    ''' <summary>
    ''' In the security window of an OU whose rules give a user List contents, that user is copied
    ''' to another object: the copy window opens on the domain's root with the root's children in
    ''' its list; a second OU picked there with a click and Apply get the user's rule.
    ''' </summary>
    <Fact>
    Public Sub J40_CopyToAnotherWritesThePrincipalsRulesOnThePickedObject()
        Dim name As String = "cpy" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MakeOus(name, 0)
        Dim target As DirectoryEntry = New DirectoryEntry("LDAP://" & DirectoryTests.Base).Children.Add("OU=" & name & "t", "organizationalUnit")
        target.Properties("objectClass").Value = "organizationalUnit"
        target.CommitChanges()
        Try
            Dim user As DirectoryEntry = MakeUser(top, name & "u")
            Dim sid As New Security.Principal.SecurityIdentifier(DirectCast(New DirectoryEntry(user.Path).Properties("objectSid").Value, Byte()), 0)
            Dim ou As New DirectoryEntry(top.Path)
            ou.ObjectSecurity.AddAccessRule(New ActiveDirectoryAccessRule(sid, ActiveDirectoryRights.ListChildren, Security.AccessControl.AccessControlType.Allow))
            ou.CommitChanges()
            ClickItemMenu(WindowTests.Tool, ItemOf("OU=" & name & "0,OU=Company"), MenuText.strFrMenuChangeSecurity)
            Dim f = Opened(Function(t) t.IsSecurity)
            Try
                For Each i As myListViewItem In f.myListView1.Items
                    i.Selected = (i.Text = name & "u")
                Next
                f.myButton14.PerformClick()
                Dim c = Opened(Function(t) t.TypeIsSecurityAndCopyObjectToObject)
                Try
                    Assert.Equal("LDAP://" & DirectoryTests.Base, c.myTreeView1.RootNode.AdsPath, ignoreCase:=True)
                    Dim picked As myListViewItem = c.myListView1.Items.Cast(Of myListViewItem)().Single(Function(i) i.Text = name & "t")
                    picked.Selected = True
                    GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                        .Invoke(c.myListView1, New Object() {New MouseEventArgs(MouseButtons.Left, 1, picked.Bounds.X + 2, picked.Bounds.Y + 2, 0)})
                    c.myButton3.PerformClick()
                Finally
                    Done(c)
                End Try
            Finally
                Done(f)
            End Try
            Dim rules = New DirectoryEntry(target.Path).ObjectSecurity.GetAccessRules(True, False, GetType(Security.Principal.SecurityIdentifier)).Cast(Of ActiveDirectoryAccessRule)()
            Assert.Contains(rules, Function(a) a.IdentityReference.Equals(sid) AndAlso a.AccessControlType = Security.AccessControl.AccessControlType.Allow AndAlso a.ActiveDirectoryRights = ActiveDirectoryRights.ListChildren)
        Finally
            top.DeleteTree()
            target.DeleteTree()
        End Try
    End Sub

    ''' <summary>
    ''' Find and replace on an OU from its right-click menu: both value boxes lie in view, and Check
    ''' output first lists every object below that holds the value, each with the value it gets;
    ''' Implement writes it.
    ''' </summary>
    <Fact>
    Public Sub J30_FindAndReplaceListsEveryObjectBelowWithItsNewValue()
        Dim name As String = "far" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim ou As DirectoryEntry = MakeOus(name, 0)
        For n As Integer = 1 To 2
            Dim c As DirectoryEntry = ou.Children.Add("CN=" & name & n, "contact")
            c.Properties("objectClass").Value = "contact"
            c.Properties("description").Value = "old " & name
            c.CommitChanges()
        Next
        Try
            ClickItemMenu(WindowTests.Tool, ItemOf("OU=" & name & "0,OU=Company"), MenuText.strFrMenuFindandReplace)
            Dim f = Opened(Function(t) t.IsFindAndReplace)
            Try
                Assert.True(f.myTextbox1.Top >= 0 AndAlso f.myTextbox2.Top >= 0)
                f.myComboBox1.SelectedItem = f.myComboBox1.Items.Cast(Of AddProp)().First(Function(p) p.Identifier = LocalizedStrings.strFrDescription)
                f.myComboBox2.SelectedItem = f.myComboBox2.Items.Cast(Of AddProp)().First(Function(p) p.Identifier = LocalizedStrings.strFrDescription)
                f.myTextbox1.Text = "old " & name
                f.myTextbox2.Text = "new " & name
                f.myButton1.PerformClick()
                Until(Function() f.myButton2.Enabled)
                Dim rows = f.myDataGridView1.Rows.Cast(Of DataGridViewRow)().ToList()
                Assert.Equal({name & "1", name & "2"}, rows.Select(Function(r) r.Cells(0).Value.ToString()).OrderBy(Function(t) t))
                Assert.All(rows, Sub(r) Assert.Equal("new " & name, r.Cells(4).Value))
                f.myButton2.PerformClick()
                Until(Function() ou.Children.Cast(Of DirectoryEntry)().All(Function(c) New DirectoryEntry(c.Path).Properties("description").Value?.ToString() = "new " & name))
            Finally
                Done(f)
            End Try
        Finally
            ou.DeleteTree()
        End Try
    End Sub

End Class

Imports System.DirectoryServices
Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' Changes to directory objects through the windows that make them (J07-J15), each on an object
''' the test makes under OU=Staff,OU=Company and removes again; the result is read back from the
''' directory.
''' </summary>
Public Class ChangeTests
    Inherits ProgramTest

    Private Const Staff As String = "OU=Staff,OU=Company"

    ''' <summary>A new user (or sClass object) named sTag plus a unique suffix; returns its RDNs.</summary>
    Private Shared Function Make(ByVal sTag As String, Optional ByVal sClass As String = "user") As String
        Dim name As String = sTag & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim e As DirectoryEntry = New DirectoryEntry(DirectoryTests.PathOf(Staff)).Children.Add("CN=" & name, sClass)
        e.Properties("sAMAccountName").Value = name
        e.CommitChanges()
        Return "CN=" & name & "," & Staff
    End Function

    Private Shared Function Entry(ByVal sRdns As String) As DirectoryEntry
        Return New DirectoryEntry(DirectoryTests.PathOf(sRdns))
    End Function

    Private Shared Function Exists(ByVal sRdns As String) As Boolean
        Return DirectoryEntry.Exists(DirectoryTests.PathOf(sRdns))
    End Function

    Private Shared Function Attr(ByVal sRdns As String, ByVal sName As String) As String
        Return CStr(Entry(sRdns).Properties(sName).Value)
    End Function

    Private Shared Sub Remove(ByVal ParamArray sRdns As String())
        For Each r As String In sRdns
            If Exists(r) Then Entry(r).DeleteTree()
        Next
    End Sub

    ''' <summary>The object under OU=Company with account name sSam, or Nothing.</summary>
    Private Shared Function BySam(ByVal sSam As String) As DirectoryEntry
        Dim r As SearchResult = New DirectorySearcher(Entry("OU=Company"), "(sAMAccountName=" & sSam & ")").FindOne()
        Return If(r Is Nothing, Nothing, r.GetDirectoryEntry())
    End Function

    Private Shared Function ItemOf(ByVal sRdns As String) As myListViewItem
        Return New ADEntry(DirectoryTests.PathOf(sRdns)).RetItem()
    End Function

    Private Shared Function RowOf(ByVal sGrid As myDataGridView, ByVal sIdentifier As String) As myDataGridViewRow
        Return sGrid.Rows.Cast(Of myDataGridViewRow)().First(Function(r) r.PropData.Identifier = sIdentifier)
    End Function

    ''' <summary>Lets the window's threads run until sDone holds (threaded jobs report to the UI thread).</summary>
    Private Shared Function WaitFor(ByVal sDone As Func(Of Boolean)) As Boolean
        Dim until As Date = Date.Now.AddSeconds(30)
        While Not sDone() AndAlso Date.Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(100)
        End While
        Return sDone()
    End Function

    ''' <summary>
    ''' Typing a last name rewrites the display name in the grid (once, as on Windows); Apply
    ''' writes both.
    ''' </summary>
    <Fact>
    Public Sub J07_ApplyWritesEditedLastNameAndDisplayName()
        Dim u As String = Make("chgj07")
        Try
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text082, u)
            Dim row = RowOf(f.myDataGridView1, LocalizedStrings.strFrLastname)
            f.myDataGridView1.CurrentCell = row.Cells(1)
            row.Cells(1).Value = "Tester"
            f.FormPropertiesAD.DoPropertiesApply()
            Done(f)
            Assert.Equal("Tester", Attr(u, "sn"))
            Assert.StartsWith("Tester", Attr(u, "displayName"))
        Finally
            Remove(u)
        End Try
    End Sub


    ''' <summary>A new user is made with its password, which then opens a bind as that user.</summary>
    <Fact>
    Public Sub J08_CreateUserWithPassword()
        Dim name As String = "chgj08" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim u As String = "CN=" & name & "," & Staff
        Try
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text076, Staff)
            Dim g = f.myDataGridView1
            g.SetValue(LocalizedStrings.strFrAdName, name)
            g.SetValue(LocalizedStrings.strFrSamAccountName, name)
            g.SetValue(LocalizedStrings.strFrUserLogonName, name)
            g.SetValue(LocalizedStrings.strFrPassword, Pwd)
            g.SetValue(LocalizedStrings.strFrReEnterPassword, Pwd)
            f.FormPropertiesAD.DoPropertiesOk()
            Done(f)
            Assert.True(Exists(u))
            Entry(u).Properties("userAccountControl").Value = "512"
            Entry(u).CommitChanges()
            Assert.True(Binds(name, Pwd))
        Finally
            Remove(u)
        End Try
    End Sub

    Private Const Pwd As String = "Chg!Pass.2026x"

    ''' <summary>True when the directory accepts a bind as sSam with sPassword.</summary>
    Private Shared Function Binds(ByVal sSam As String, ByVal sPassword As String) As Boolean
        Try
            Return New DirectoryEntry(DirectoryTests.PathOf(Staff), sSam & "@" & Environment.GetEnvironmentVariable("ADSTUB_DOMAIN"), sPassword).Properties("ou").Value IsNot Nothing
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The list's label edit opens the rename window with the typed name; its Ok renames the object
    ''' (the new RDN is joined with the hidden Separators.iyx, so only its end is the typed name).
    ''' </summary>
    <Fact>
    Public Sub J09_RenameFromTheList()
        Dim u As String = Make("chgj09")
        Dim sam As String = Attr(u, "sAMAccountName")
        Dim newName As String = "chgj09" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Try
            ListCaches.Cache3.Clear()
            ListCaches.Cache3.Add(ItemOf(u))
            GetType(ListView).GetMethod("OnAfterLabelEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(WindowTests.Tool.myListView1, New Object() {New LabelEditEventArgs(0, newName)})
            ListCaches.Cache3.Clear()
            Dim f = Application.OpenForms.OfType(Of FormSecond)().Last(Function(w) w.FormType.TypeIsPropertiesAdAndRename)
            Assert.Equal(newName, CStr(f.myDataGridView1.Rows(0).Cells(1).Value))
            f.FormPropertiesAD.DoPropertiesOk()
            Done(f)
            Assert.EndsWith(newName, CStr(BySam(sam).Properties("cn").Value))
        Finally
            ListCaches.Cache3.Clear()
            BySam(sam)?.DeleteTree()
        End Try
    End Sub

    ''' <summary>An empty new name is ignored: nothing is written and the object keeps its name.</summary>
    <Fact>
    Public Sub J09_EmptyNameIsRefused()
        Dim u As String = Make("chgj09e")
        Try
            Assert.False(New ADChange(ItemOf(u), False).Change(New AddProp(LocalizedStrings.strFrAdName), String.Empty))
            Assert.True(Exists(u))
        Finally
            Remove(u)
        End Try
    End Sub

    ''' <summary>
    ''' Two objects deleted on the window's thread (named as the start names it): the window's
    ''' worker deletes both, the window closes when both have reported, and the lines the worker
    ''' wrote reach the tool window's output box, and both leave the tool window's list.
    ''' </summary>
    <Fact>
    Public Sub J10_DeleteWindowDeletesTheObject()
        Dim u As String() = {Make("chgj10"), Make("chgj10")}
        Dim box As myOutPutBox = WindowTests.Tool.Controls.OfType(Of myOutPutBox)().First()
        Dim list As myListView = WindowTests.Tool.myListView1
        Dim f As FormSecond = Nothing
        Try
            Call New ADChildren(DirectoryTests.PathOf(Staff)).LviewChildren(list, Nothing)
            Dim items As myListViewItem() = list.Items.Cast(Of myListViewItem)().Where(Function(i) u.Any(Function(r) i.AdsPath.EndsWith(r & "," & DirectoryTests.Base, StringComparison.OrdinalIgnoreCase))).ToArray()
            Assert.Equal(2, items.Length)
            Dim ui As New Threading.Thread(Sub()
                                               ListCaches.Cache3.AddRange(items)
                                               f = New FormSecond(WindowTests.Tool)
                                               f.BuildForm(PrimaryStrings.Text145)
                                               ListCaches.Cache3.Clear()
                                               f.FormDelete.Buttons(f.myButton1)
                                               WaitFor(Function() f.IsDisposed)
                                           End Sub) With {.Name = Software.Threads.strMainThreadName}
            ui.SetApartmentState(Threading.ApartmentState.STA)
            ui.Start() : ui.Join()
            Assert.True(f.IsDisposed)
            Assert.False(Exists(u(0)) OrElse Exists(u(1)))
            Dim lines = box.Items.Cast(Of myOutputBoxItem)().Select(Function(i) i.Message).ToList()
            Assert.All(items, Sub(i) Assert.Contains(lines, Function(l) l.Contains(i.Text)))
            Assert.DoesNotContain(list.Items.Cast(Of myListViewItem)(), Function(i) items.Any(Function(x) x.AdsPath = i.AdsPath))
        Finally
            Remove(u)
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' Stop pressed while an object is being deleted and Yes pressed again at once: the stopped run
    ''' does not go on beside the new one, so the window closes only when every object is deleted.
    ''' </summary>
    <Fact>
    Public Sub J10_StopAndYesAgainDeletesEveryObjectOnce()
        Dim u As String() = Enumerable.Range(0, 6).Select(Function(n) Make("chgj10s")).ToArray()
        Dim list As myListView = WindowTests.Tool.myListView1
        Dim f As FormSecond = Nothing
        Try
            Call New ADChildren(DirectoryTests.PathOf(Staff)).LviewChildren(list, Nothing)
            Dim items As myListViewItem() = u.Select(Function(r) list.Items.Cast(Of myListViewItem)().First(Function(i) i.AdsPath.EndsWith(r & "," & DirectoryTests.Base, StringComparison.OrdinalIgnoreCase))).ToArray()
            Dim ui As New Threading.Thread(Sub()
                                               ListCaches.Cache3.AddRange(items)
                                               f = New FormSecond(WindowTests.Tool)
                                               f.BuildForm(PrimaryStrings.Text145)
                                               ListCaches.Cache3.Clear()
                                               f.FormDelete.Buttons(f.myButton1)
                                               ' Stop is pressed just after the first object is counted, while the run deletes the next.
                                               Dim until As Date = Date.Now.AddSeconds(30)
                                               While f.myProgressBar1.Value = 0 AndAlso Date.Now < until
                                                   Application.DoEvents()
                                               End While
                                               Threading.Thread.Sleep(5)
                                               f.FormDelete.Buttons(f.myButton1)
                                               f.FormDelete.Buttons(f.myButton1)
                                               WaitFor(Function() f.IsDisposed)
                                           End Sub) With {.Name = Software.Threads.strMainThreadName}
            ui.SetApartmentState(Threading.ApartmentState.STA)
            ui.Start() : ui.Join()
            Assert.True(f.IsDisposed)
            Assert.Equal(New Boolean(5) {}, u.Select(Function(r) Exists(r)).ToArray())
        Finally
            Remove(u)
            WindowTests.Tool.Enabled = True
        End Try
    End Sub

    ''' <summary>
    ''' After a test run and a modify run from a file, closing the test run's output window stops
    ''' whatever still runs and leaves the test run button ready for the next test run.
    ''' </summary>
    <Fact>
    Public Sub J28_ClosingTheTestRunWindowGivesTheTestRunButtonBack()
        Dim u As String = Make("chgj28")
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(ItemOf(Staff))
        Dim f As New FormSecond(WindowTests.Tool)
        f.BuildForm(PrimaryStrings.Text014)
        ListCaches.Cache3.Clear()
        Dim sep As String = CType(f.myComboBox1.SelectedItem, AddDelimiters).PropName
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "apptests-" & Guid.NewGuid().ToString("N") & ".txt")
        IO.File.WriteAllText(file, LocalizedStrings.strFrAdName & sep & LocalizedStrings.strFrDescription & StringTable.ColumnEndProp & u.Substring(3, u.IndexOf(","c) - 3) & sep & "j28")
        Try
            Dialogs.Answering(Sub(d) Dialogs.PickFile(d, file), Sub() f.myButton3.PerformClick())
            f.myCheckBox1.Checked = True
            f.myButton7.PerformClick()
            Assert.True(WaitFor(Function() f.myButton7.Text = InterfaceStrings2.strFrInterfaceTestRun))
            f.myButton1.PerformClick()
            Assert.True(WaitFor(Function() f.myButton1.Text = InterfaceStrings2.strFrInterfaceModify))
            Assert.Equal("j28", Attr(u, "description"))
            Application.OpenForms.OfType(Of FormSecond)().First(Function(w) w.FormType.IsOutPutBox).Close()
            Assert.Equal(InterfaceStrings2.strFrInterfaceTestRun, f.myButton7.Text)
        Finally
            IO.File.Delete(file)
            Done(f)
            Remove(u)
        End Try
    End Sub

    ''' <summary>The object is moved into the container picked in the window's tree.</summary>
    <Fact>
    Public Sub J11_MoveWindowMovesTheObject()
        Dim u As String = Make("chgj11")
        Dim moved As String = u.Replace("," & Staff, ",OU=Company")
        Try
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text146, u)
            f.myTreeView1.SelectedNode = f.PublicNode.Nodes.Cast(Of myTreeNode)().First(Function(n) n.AdsPath.ToUpperInvariant().Contains("/OU=COMPANY,"))
            f.FormAdMoveTo.Buttons(f.myButton1)
            Assert.True(WaitFor(Function() Exists(moved)))
            Assert.False(Exists(u))
            Done(f)
        Finally
            Remove(u, moved)
        End Try
    End Sub

    ''' <summary>
    ''' In the tool window's list, an ordinary container (one the directory does not mark critical)
    ''' dragged over an OU may be dropped there: the drag-over leaves Move.
    ''' </summary>
    <Fact>
    Public Sub J11_ContainerDraggedOverAnOuInTheListMayBeMoved()
        Dim tag As String = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim staffEntry As New DirectoryEntry(DirectoryTests.PathOf(Staff))
        Dim made As New List(Of String)
        Try
            For Each k As String() In {New String() {"CN=chgj11c" & tag, "container"}, New String() {"OU=chgj11o" & tag, "organizationalUnit"}}
                Dim e As DirectoryEntry = staffEntry.Children.Add(k(0), k(1))
                e.Properties("objectClass").Value = k(1)
                e.CommitChanges()
                made.Add(k(0) & "," & Staff)
            Next
            Dim list As myListView = WindowTests.Tool.myListView1
            Call New ADChildren(DirectoryTests.PathOf(Staff)).LviewChildren(list, Nothing)
            Dim source As myListViewItem = list.Items.Cast(Of myListViewItem)().Single(Function(i) i.AdsPath.ToUpperInvariant().Contains(made(0).ToUpperInvariant()))
            Dim target As myListViewItem = list.Items.Cast(Of myListViewItem)().Single(Function(i) i.AdsPath.ToUpperInvariant().Contains(made(1).ToUpperInvariant()))
            Assert.True(source.IsContainer)
            list.SelectedItems.Clear()
            source.Selected = True
            target.EnsureVisible()
            Dim pt As System.Drawing.Point = list.PointToScreen(New System.Drawing.Point(target.Bounds.X + 2, target.Bounds.Y + 2))
            Dim drag As New DragEventArgs(New DataObject(source), 0, pt.X, pt.Y, DragDropEffects.Move, DragDropEffects.None)
            GetType(Control).GetMethod("OnDragOver", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                .Invoke(list, New Object() {drag})
            Assert.Equal(DragDropEffects.Move, drag.Effect)
        Finally
            WindowTests.Tool.myListView1.SelectedItems.Clear()
            Remove(made.ToArray())
        End Try
    End Sub

    ''' <summary>The reset password is the one the directory then accepts in a bind.</summary>
    <Fact>
    Public Sub J13_ResetPasswordLetsTheUserBind()
        Dim u As String = Make("chgj13")
        Dim sam As String = Attr(u, "sAMAccountName")
        Try
            Dim e = Entry(u)
            e.Invoke("SetPassword", "Old!Pass.2026x")
            e.Properties("userAccountControl").Value = "512"
            e.CommitChanges()
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text161, u)
            f.myTextbox1.Text = Pwd
            f.myTextbox2.Text = Pwd
            f.FormConnect.DoEnter()
            Assert.True(Binds(sam, Pwd))
        Finally
            Remove(u)
        End Try
    End Sub

    ''' <summary>The value is written and the change is logged in the program's event log.</summary>
    <Fact>
    Public Sub J14_SetAttributeWritesAndLogsTheValue()
        Dim u As String = Make("chgj14")
        Try
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text180, u)
            f.myComboBox1.SelectedItem = f.myComboBox1.Items.Cast(Of AddProp)().First(Function(p) p.Identifier = LocalizedStrings.strFrDescription)
            f.myTextbox2.Text = "set on many"
            f.FormEnter.DoEnter()
            Done(f)
            Assert.Equal("set on many", Attr(u, "description"))
            Assert.Contains(ChangeLogTests.Entries(), Function(x) x.Message.Contains(Attr(u, "cn")))
        Finally
            Remove(u)
        End Try
    End Sub

    ''' <summary>Setting a group's members to a bare account name makes that account a member.</summary>
    <Fact>
    Public Sub J14_SetMembersByAccountName()
        Dim grp As String = Make("chgj14g", "group")
        Dim usr As String = Make("chgj14m")
        Try
            Assert.True(New ADChange(ItemOf(grp), False).Change(New AddProp(LocalizedStrings.strFrAdMembers), Attr(usr, "sAMAccountName")))
            Assert.Contains(usr & "," & DirectoryTests.Base, Entry(grp).Properties("member").Cast(Of Object)().Select(Function(m) CStr(m)), StringComparer.OrdinalIgnoreCase)
        Finally
            Remove(grp, usr)
        End Try
    End Sub

    ''' <summary>
    ''' Converting a global group makes a new global group under the new name and turns the old one
    ''' into a domain local group under its new account name; the new group gets the old group's
    ''' member and becomes the old group's member.
    ''' </summary>
    <Fact>
    Public Sub J15_ConvertGroup()
        Dim grp As String = Make("chgj15", "group")
        Dim usr As String = Make("chgj15u")
        Dim name As String = Attr(grp, "cn")
        Dim newGrp As String = "CN=" & name & "n," & Staff
        Dim members = Function(e As DirectoryEntry) e.Properties("member").Cast(Of Object)().Select(Function(m) m.ToString().ToUpperInvariant())
        Try
            Dim g = Entry(grp)
            g.Properties("member").Add(usr & "," & DirectoryTests.Base)
            g.CommitChanges()
            Dim f = SelectionWindowTests.OpenOn(PrimaryStrings.Text128, grp)
            f.myTextbox1.Text = name & "o"
            f.myTextbox2.Text = name & "n"
            f.FormGroupConvert.DoGroupConvert()
            Done(f)
            Assert.Equal("-2147483646", Attr(newGrp, "groupType"))
            Assert.Equal("-2147483644", CStr(BySam(name & "o").Properties("groupType").Value))
            Assert.Contains((usr & "," & DirectoryTests.Base).ToUpperInvariant(), members(Entry(newGrp)))
            Assert.Contains((newGrp & "," & DirectoryTests.Base).ToUpperInvariant(), members(BySam(name & "o")))
        Finally
            Remove(grp, newGrp, usr)
            BySam(name & "o")?.DeleteTree()
        End Try
    End Sub

End Class

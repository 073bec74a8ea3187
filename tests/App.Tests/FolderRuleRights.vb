Imports System.DirectoryServices
Imports System.Security.AccessControl
Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' The NTFS permissions of a folder (J41), opened from the folder's right-click menu in a
''' file-system window. That window is built only when the computer answers over WMI, which is not
''' here, so a window of its kind holds the folder.
''' </summary>
Public Class FolderRuleRightsTests
    Inherits ProgramTest

    ''' <summary>
    ''' An account is added to the folder's permissions from the search's Add menu, and its Add
    ''' rule window offers one row per file-system right, each named by its right. The permissions
    ''' window shows only its OK and Cancel buttons, so its Add buttons go through its own dispatch.
    ''' </summary>
    <Fact>
    Public Sub J41_RuleWindowListsEveryFileSystemRightByName()
        Dim name As String = "fsr" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MenuTests.MakeOus(name, 0)
        MenuTests.MakeUser(top, name & "u")
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "apptests-" & name)
        IO.Directory.CreateDirectory(dir)
        Dim fs As New FormSecond(WindowTests.Tool) With {.FormType = New BuildType(PrimaryStrings.Text095)}
        Try
            Dim folder As New myListViewItem(New IO.DirectoryInfo(dir))
            folder.FolderData.Path = dir
            fs.myConMenuStrip = New myContextMenuStrip(fs)
            MenuTests.ClickItemMenu(fs, folder, MenuText.strFrMenuDirProperties)
            Dim f = MenuTests.Opened(Function(t) t.TypeIsFsSecAndChange)
            Try
                f.FormFsSecurity.DoButton(f.myButton4)
                MenuTests.AddFromSearch(f, name & "u")

                f.FormFsSecurity.DoButton(f.myButton6)
                Dim r = MenuTests.Opened(Function(t) t.TypeIsFsSecAndAddRight)
                Dim names As String() = Arrs.ArrFSGenericRights().Cast(Of AddRight)().Select(Function(a) a.DisplayName).ToArray()
                Assert.Equal(names, r.myDataGridView1.Rows.Cast(Of DataGridViewRow)().Select(Function(w) w.Cells(0).Value?.ToString()).ToArray())
                Done(r)
            Finally
                Done(f)
            End Try
        Finally
            ListCaches.Cache3.Clear()
            fs.Dispose()
            IO.Directory.Delete(dir, True)
            top.DeleteTree()
        End Try
    End Sub

    ''' <summary>
    ''' An account added to the folder's permissions gets one Read rule, listed with the account.
    ''' </summary>
    <Fact>
    Public Sub J41_AddedAccountListsItsReadRule()
        InFolderWindow(Sub(f, account)
                           Dim shown As myListViewItem = Assert.Single(f.myListView2.Items.Cast(Of myListViewItem)())
                           Assert.Equal(FileSystemRights.Read, shown.FileSystemRule.FileSystemRights)
                       End Sub)
    End Sub

    ''' <summary>
    ''' The same right given twice through the Add rule window is kept once.
    ''' </summary>
    <Fact>
    Public Sub J41_RuleAddedTwiceIsKeptOnce()
        InFolderWindow(Sub(f, account)
                           For n As Integer = 1 To 2
                               f.FormFsSecurity.DoButton(f.myButton6)
                               Dim r = MenuTests.Opened(Function(t) t.TypeIsFsSecAndAddRight)
                               CheckAllow(r, FileSystemRights.Write)
                               r.myButton1.PerformClick()
                           Next
                           Assert.Equal({FileSystemRights.Read, FileSystemRights.Write}, RightsOf(f, account))
                       End Sub)
    End Sub

    ''' <summary>
    ''' Editing the account's rule and checking one more right replaces the rule by one holding
    ''' both its rights and the new one.
    ''' </summary>
    <Fact>
    Public Sub J41_EditedRuleHoldsTheCheckedRights()
        InFolderWindow(Sub(f, account)
                           f.myListView2.Items(0).Selected = True
                           f.FormFsSecurity.DoButton(f.myButton7)
                           Dim r = MenuTests.Opened(Function(t) t.TypeIsFsSecAndEditRight)
                           CheckAllow(r, FileSystemRights.Write)
                           r.myButton1.PerformClick()
                           Assert.Equal({FileSystemRights.Read Or FileSystemRights.Write}, RightsOf(f, account))
                       End Sub)
    End Sub

    ''' <summary>
    ''' Removing the account's only rule leaves the account without rules.
    ''' </summary>
    <Fact>
    Public Sub J41_RemovedRuleIsGone()
        InFolderWindow(Sub(f, account)
                           f.myListView2.Items(0).Selected = True
                           f.FormFsSecurity.DoButton(f.myButton8)
                           Assert.Empty(RightsOf(f, account))
                       End Sub)
    End Sub

    ''' <summary>
    ''' Copying the account to a second account gives the second one the account's rule.
    ''' </summary>
    <Fact>
    Public Sub J41_CopiedAccountGivesItsRuleToTheOther()
        InFolderWindow(Sub(f, account)
                           Dim other As String = account.TrimEnd("u"c) & "v"
                           f.FormFsSecurity.DoButton(f.myButton9)
                           PickInSearch(MenuTests.Opened(Function(t) t.TypeIsSearchAdAndSecurityCopyObject), other)
                           Assert.Equal({FileSystemRights.Read}, RightsOf(f, other))
                       End Sub)
    End Sub

    ''' <summary>
    ''' Opens the permissions window of a new folder, adds a new user to it by a double click in
    ''' the search and hands the window and the user's name to sAct. A second user, named alike
    ''' with v for the last letter, is made beside it.
    ''' </summary>
    Private Sub InFolderWindow(ByVal sAct As Action(Of FormSecond, String))
        Dim name As String = "fsr" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim top As DirectoryEntry = MenuTests.MakeOus(name, 0)
        MenuTests.MakeUser(top, name & "u")
        MenuTests.MakeUser(top, name & "v")
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "apptests-" & name)
        IO.Directory.CreateDirectory(dir)
        Dim fs As New FormSecond(WindowTests.Tool) With {.FormType = New BuildType(PrimaryStrings.Text095)}
        Try
            Dim folder As New myListViewItem(New IO.DirectoryInfo(dir))
            folder.FolderData.Path = dir
            fs.myConMenuStrip = New myContextMenuStrip(fs)
            MenuTests.ClickItemMenu(fs, folder, MenuText.strFrMenuDirProperties)
            Dim f = MenuTests.Opened(Function(t) t.TypeIsFsSecAndChange)
            Try
                f.FormFsSecurity.DoButton(f.myButton4)
                PickInSearch(MenuTests.Opened(Function(t) t.TypeIsSearchAdAndSecurityAddObject), name & "u")
                sAct(f, name & "u")
            Finally
                Done(f)
            End Try
        Finally
            ListCaches.Cache3.Clear()
            fs.Dispose()
            IO.Directory.Delete(dir, True)
            top.DeleteTree()
        End Try
    End Sub

    ''' <summary>The search window s finds sAccount, which is double-clicked.</summary>
    Private Shared Sub PickInSearch(ByVal s As FormSecond, ByVal sAccount As String)
        s.myRichTextBox6.Text = sAccount
        s.myButton1.PerformClick()
        Dim at As Drawing.Rectangle = Assert.Single(s.myListView1.Items.Cast(Of myListViewItem)()).Bounds
        Call New ExportOnDoubleClick(s).HandleDoubleClick(New MouseEventArgs(MouseButtons.Left, 2, at.X + 2, at.Y + 2, 0))
    End Sub

    ''' <summary>Checks Allow on the rule window's first row of the right sRights.</summary>
    Private Shared Sub CheckAllow(ByVal r As FormSecond, ByVal sRights As FileSystemRights)
        r.myDataGridView1.Rows.Cast(Of myDataGridViewRow)().First(Function(w) w.Right.FileSystemRights = sRights).Cells(1).Value = True
    End Sub

    ''' <summary>The rights of every pending rule of sAccount in the permissions window f, in order.</summary>
    Private Shared Function RightsOf(ByVal f As FormSecond, ByVal sAccount As String) As FileSystemRights()
        Return f.FormFsSecurity.myFsSec.arrItems.Cast(Of myListViewItem)().Where(Function(i) i.Text = sAccount).Select(Function(i) i.FileSystemRule.FileSystemRights).ToArray()
    End Function

End Class

Imports System.DirectoryServices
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

End Class

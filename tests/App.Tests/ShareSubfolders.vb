Imports System.Windows.Forms
Imports AducPlus
Imports Localization

''' <summary>
''' The share window of a folder, opened from the folder's right-click menu in the tool window,
''' where a computer's drives and shared folders are listed.
''' </summary>
Public Class ShareSubfoldersTests
    Inherits ProgramTest

    ''' <summary>The window's "Share subfolders" button opens the share-subfolders window for its folder.</summary>
    <Fact>
    Public Sub J45_ShareSubfoldersButtonOpensTheWindowForTheFolder()
        Dim dir As New IO.DirectoryInfo(IO.Path.Combine(IO.Path.GetTempPath(), "apptests-" & Guid.NewGuid().ToString("N")))
        dir.CreateSubdirectory("sub1") : dir.CreateSubdirectory("sub2")
        Try
            Dim folder As New myListViewItem(dir) With {.Checker = New ADEntry(DirectoryTests.PathOf("CN=WS001,OU=Workstations,OU=Company")).RetItem().Checker}
            folder.FolderData.LocalPath = dir.FullName
            MenuTests.ClickItemMenu(WindowTests.Tool, folder, MenuText.strFrMenuSharethisFolder)
            Dim share = MenuTests.Opened(Function(t) t.TypeIsFileSystemAndSharingShareDir)
            Try
                share.myButton5.PerformClick()
                Dim f = MenuTests.Opened(Function(t) t.TypeIsFileSystemAndSharingShareSubs)
                Try
                    Assert.Same(share, f.AskingForm)
                    Assert.Equal(dir.FullName, f.FormShareProps.FolderItem.DirInfo.FullName)
                    Assert.Equal({"sub1", "sub2"}, f.myListView2.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(t) t))
                Finally
                    Done(f)
                End Try
            Finally
                Done(share)
            End Try
        Finally
            ListCaches.Cache3.Clear()
            dir.Delete(True)
        End Try
    End Sub

End Class

Imports System.IO
Imports AducPlus
Imports Localization

''' <summary>
''' The folder work of home directories / profile paths (J31) in a temp folder: the new folder is
''' made and logged once, and the old folder's data is copied only when every guard passes.
''' </summary>
Public Class HomeFolderTests
    Inherits ProgramTest

    Private Shared Function TempRoot() As String
        Dim p As String = Path.Combine(Path.GetTempPath(), "apptests-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(p)
        Return p
    End Function

    <Fact>
    Public Sub J31_NewFolderIsCreatedAndLoggedOnce()
        Dim root As String = TempRoot()
        Try
            Dim home As String = Path.Combine(root, "jdoe")
            ListCaches.Cache10.Clear()
            Assert.True(Helpers.FilesHelper.DirCreate(home, Environment.MachineName, "test.local", True))
            Assert.True(Directory.Exists(home))
            Assert.Equal(1, ListCaches.Cache10.Count)
            ' An existing folder counts as made and is not logged again.
            Assert.True(Helpers.FilesHelper.DirCreate(home, Environment.MachineName, "test.local", True))
            Assert.Equal(1, ListCaches.Cache10.Count)

            Assert.True(Helpers.FilesHelper.DirDelete(home, Environment.MachineName, "test.local", False))
            Assert.False(Directory.Exists(home))
        Finally
            ListCaches.Cache10.Clear()
            Directory.Delete(root, True)
        End Try
    End Sub

    Private Shared Function CopyJob(ByVal sOld As String, ByVal sNew As String) As AddDirData
        Return New AddDirData("homeDirectory", sOld, sNew, "H:", False, False, False, Nothing, False, String.Empty, Nothing, True, False)
    End Function

    <Fact>
    Public Sub J31_OldDataIsCopiedOnlyIntoAnExistingOtherFolder()
        Dim root As String = TempRoot()
        Try
            Dim oldDir As String = Path.Combine(root, "old")
            Dim newDir As String = Path.Combine(root, "new")
            Directory.CreateDirectory(Path.Combine(oldDir, "docs"))
            File.WriteAllText(Path.Combine(oldDir, "docs", "a.txt"), "data")

            ' The target must exist already: nothing is copied or made.
            Call New DirectoryData(CopyJob(oldDir, newDir)).CopyData()
            Assert.False(Directory.Exists(newDir))

            Directory.CreateDirectory(newDir)
            Call New DirectoryData(CopyJob(oldDir, newDir)).CopyData()
            Assert.Equal("data", File.ReadAllText(Path.Combine(newDir, "docs", "a.txt")))

            ' Without the copy option nothing is copied.
            File.WriteAllText(Path.Combine(oldDir, "b.txt"), "more")
            Dim noCopy As AddDirData = CopyJob(oldDir, newDir)
            noCopy.IsCopyData = False
            Call New DirectoryData(noCopy).CopyData()
            Assert.False(File.Exists(Path.Combine(newDir, "b.txt")))
        Finally
            ListCaches.Cache10.Clear()
            Directory.Delete(root, True)
        End Try
    End Sub

End Class

' Copies the contents of an old directory into a new one described by an AddDirData, but only
' after a chain of guard checks. Each guard returns True to stop the copy silently, with no
' message. The copy needs both paths non-empty, different by more than case, and both directories
' already present.
Namespace AducPlus
Public Class DirectoryData
    Private ReadOnly FdirCopyData As AddDirData

    Public Sub New(ByVal sAddDirData As AddDirData)
        FdirCopyData = sAddDirData
    End Sub

#Region "CopyData Test Run"

    ''' <summary>
    ''' The guard order matters: the emptiness checks run before the case-insensitive comparison and
    ''' the file-system lookups.
    ''' </summary>
    Public Sub CopyData()
        If DirCopyData_NoCopyData() Then Exit Sub
        If DirCopyData_OldDirIsEmpty() Then Exit Sub
        If DirCopyData_NewDirIsEmpty() Then Exit Sub
        If DirCopyData_OldDirIsSameAsNewDir() Then Exit Sub
        If DirCopyData_OldDirDoesNotExists() Then Exit Sub
        ' A missing target stops the copy instead of creating it. The new directory must therefore
        ' be made before CopyData is called.
        If DirCopyData_NewDirNotExists() Then Exit Sub

        Localization.Helpers.FilesHelper.CopyData(FdirCopyData.OldDirPath, FdirCopyData.NewDirPath, FdirCopyData.IsShowUI)
    End Sub

    Private Function DirCopyData_NoCopyData() As Boolean
        If FdirCopyData.IsCopyData Then Return False

        Return True
    End Function

    Private Function DirCopyData_OldDirIsEmpty() As Boolean
        If FdirCopyData.OldDirPath <> String.Empty Then Return False

        Return True
    End Function

    Private Function DirCopyData_NewDirIsEmpty() As Boolean
        If FdirCopyData.NewDirPath <> String.Empty Then Return False

        Return True
    End Function

    Private Function DirCopyData_OldDirIsSameAsNewDir() As Boolean
        ' Compares lowercased copies with the current culture, so paths differing only in letter
        ' case count as the same.
        If FdirCopyData.OldDirPath.ToLower(Globalization.CultureInfo.CurrentCulture) <> _
        FdirCopyData.NewDirPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then Return False

        Return True
    End Function

    Private Function DirCopyData_OldDirDoesNotExists() As Boolean
        If Localization.Helpers.FilesHelper.DirExists(FdirCopyData.OldDirPath) Then Return False

        Return True
    End Function

    Private Function DirCopyData_NewDirNotExists() As Boolean
        If Localization.Helpers.FilesHelper.DirExists(FdirCopyData.NewDirPath) Then Return False

        Return True
    End Function

#End Region

End Class
End Namespace

' Lists the immediate subdirectories of one directory in a list view, one SubFolder per directory,
' each given a local path from DirInfo.GetLocalPath. The two AddToListview overloads differ only
' in whether they set the shares-only flag. The one-argument form keeps the flag's current value,
' which is False on a new instance.
Imports System.IO

Namespace AducPlus
    Public Class SubFolders
        Private myChecker As ConnChecker
        Private myDirInfo As DirectoryInfo
        Private myListview As myListView
        Private myIsSharesOnly As Boolean

        Sub New(sChecker As ConnChecker, sDirInfo As DirectoryInfo)
            myChecker = sChecker
            myDirInfo = sDirInfo
        End Sub

        Sub AddToListview(sListview As myListView)
            myListview = sListview
            CheckArrSubFolders()
        End Sub

        Sub AddToListview(sListview As myListView, sSharesOnly As Boolean)
            myListview = sListview
            myIsSharesOnly = sSharesOnly
            CheckArrSubFolders()
        End Sub

        Private Sub CheckArrSubFolders()
            Dim mySubFolderInfo As DirectoryInfo
            ' GetDirectories does not recurse, so folders nested deeper than one level are not
            ' listed.
            For Each mySubFolderInfo In myDirInfo.GetDirectories
                Dim mySubFolder As New SubFolder(myChecker, mySubFolderInfo, DirInfo.GetLocalPath(mySubFolderInfo))
                mySubFolder.AddToListview(myListview, myIsSharesOnly)
            Next
        End Sub

    End Class


End Namespace

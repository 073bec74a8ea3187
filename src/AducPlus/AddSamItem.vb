Imports System.DirectoryServices

Namespace AducPlus
''' <summary>
''' One local user or group found on a scanned computer. SamClass is the class the listing asked
''' for (users or groups); ScanItem is the row that the scan shows and filters.
''' </summary>
Public Class AddSamItem
    Public SamClass As String
    Public ScanItem As myListViewItem
    Private myChecker As ConnChecker
    Private myEntry As DirectoryEntry

    Public Sub New(ByVal sChecker As ConnChecker, ByVal sEntry As DirectoryEntry, ByVal strSamClass As String)
        myChecker = sChecker
        myEntry = sEntry
        SamClass = strSamClass
    End Sub

    ''' <summary>
    ''' Reads the account while its entry is still open and returns this item.
    ''' </summary>
    Public Function ReturnMe() As AddSamItem
        ScanItem = New myListViewItem(myEntry, myChecker)
        Return Me
    End Function
End Class
End Namespace

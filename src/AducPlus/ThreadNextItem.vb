' Picks the next target of a round over a list of thread items, treating the list as a ring.
' GetItem stores its arguments in fields, then tries the first, next and wrap-around cases in
' turn, stopping at the first that sets newItem.
Namespace AducPlus
Public Class ThreadNextItem

#Region "Declarations members"
    Private intDone As Boolean
    Private oldItem As AddRemoteThreadItem
    Private newItem As AddRemoteThreadItem
    Private arrItemsList As ArrayList
#End Region

    Public Function GetItem(ByVal sOldThreadItem As AddRemoteThreadItem, ByVal sArrThreadItems As ArrayList) As AddRemoteThreadItem
        oldItem = sOldThreadItem
        arrItemsList = sArrThreadItems
        GetItemIncromentor()
        Return newItem
    End Function

    Private Sub GetItemIncromentor()
        If GetFirstItemInList() Then Exit Sub
        If GetRedirectedToNextItem() Then Exit Sub
        If GetRedirectedToFirstItem() Then Exit Sub
    End Sub

    Private Function GetFirstItemInList() As Boolean
        If oldItem Is Nothing = False Then Exit Function
        ' With no previous item the first element is returned, so callers must pass a list with at
        ' least one item.
        newItem = arrItemsList(0)
        Return True
    End Function

    Private Function GetRedirectedToNextItem() As Boolean
        If oldItem Is Nothing Then Exit Function
        If arrItemsList.IndexOf(oldItem) = arrItemsList.Count - 1 Then Exit Function
        ' For 3 items, an old item at index 1 gives index 2; one at index 2 falls through to the
        ' wrap-around case and gives index 0.
        newItem = arrItemsList(arrItemsList.IndexOf(oldItem) + 1)
        Return True
    End Function

    Private Function GetRedirectedToFirstItem() As Boolean
        If oldItem Is Nothing Then Exit Function
        If arrItemsList.IndexOf(oldItem) <> arrItemsList.Count - 1 Then Exit Function
        newItem = arrItemsList(0)
        Return True
    End Function

End Class
End Namespace

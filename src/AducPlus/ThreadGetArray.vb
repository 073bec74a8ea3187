' Builds the list of AddRemoteThreadItem targets for a remote action from the items the form
' inherited. A single item that is neither computer nor service is searched in Active Directory
' under its AdsPath through ADFind; otherwise each computer, and the computer behind each service,
' becomes one target. The last target is flagged IsLastItem.
Namespace AducPlus
Public Class ThreadGetArray

#Region "Declarations"

    Private currentform As FormSecond
    Private arrThreadItems As ArrayList

#End Region

#Region "Constructor/destructor"
    Public Sub New(ByVal sForm As FormSecond)
        currentform = sForm
    End Sub
#End Region

    Public Function GetArray() As ArrayList
        Actions()
        Return arrThreadItems
    End Function

#Region "Start"

    Private Sub Actions()
        GetItemsFromAD()
        NoActionNeeded()
        SetLastItemOfList()
    End Sub

    Private Sub GetItemsFromAD()
        If currentform.InheritedarrLitems.Count <> 1 Then Exit Sub
        If currentform.InheritedItem.IsComputer = True Then Exit Sub
        arrThreadItems = New ADFind(currentform.InheritedItem.AdsPath, Localization.StringTableTwo.Message04, String.Empty, String.Empty).FindAllRetRemoteThreadItems(True)
    End Sub

    Private Sub NoActionNeeded()
        ' A single service item has already been searched in GetItemsFromAD, and the list built
        ' here replaces that result; items that are neither computer nor service are dropped.
        If currentform.InheritedarrLitems.Count = 1 AndAlso Not (currentform.InheritedItem.IsComputer Or currentform.InheritedItem.IsWin32_Service) Then Exit Sub
        arrThreadItems = New ArrayList
        For Each Item As myListViewItem In currentform.InheritedarrLitems
            If Item.IsComputer = True Then
                arrThreadItems.Add(New AddRemoteThreadItem(Item))
            ElseIf Item.IsWin32_Service = True Then
                arrThreadItems.Add(New AddRemoteThreadItem(Item.Checker.lItem))
            End If
        Next
    End Sub

    Private Sub SetLastItemOfList()
        If arrThreadItems.Count = 0 Then Exit Sub
        CType(arrThreadItems.Item(arrThreadItems.Count - 1), AddRemoteThreadItem).IsLastItem = True
    End Sub

#End Region

End Class
End Namespace

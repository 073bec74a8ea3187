' Finds the drawn item under the mouse on a myDrawBox and records it in Cache3. Each read of Item
' recomputes the hit. The screen mouse position is converted to box coordinates, and the first
' ArrDrawItems entry whose rectangle contains it wins. Its lItem is then added to Cache3, which is
' cleared first unless Control is held, so Ctrl-clicks accumulate a selection.
Namespace AducPlus
Public Class GetDrawnItem
    Private fDrawBox As myDrawBox
    Private fCoord As Point
    Private fColItem As myListViewItem

    Public Sub New(ByVal sDrawBox As myDrawBox)
        fDrawBox = sDrawBox
    End Sub

    Public ReadOnly Property Item() As myListViewItem
        Get
            FillItem()
            Return fColItem
        End Get
    End Property

    Private Sub FillItem()
        ' With no item array, the previous fColItem is returned and Cache3 is left alone.
        If fDrawBox.ArrDrawItems Is Nothing Then Exit Sub

        FillPointCoord()
        FillItemCol()
        DoAction()
    End Sub

    Private Sub FillPointCoord()
        fCoord = fDrawBox.PointToClient(New Point(Control.MousePosition))
    End Sub
    Private Sub FillItemCol()
        fColItem = Nothing
        For Each Data As DrawAddMembership In fDrawBox.ArrDrawItems
            If IsOnRange(Data) Then
                fColItem = Data.lItem
                Exit For
            End If
        Next
    End Sub
    Private Function IsOnRange(ByVal Data As DrawAddMembership) As Boolean
        ' Bounds are inclusive on all four edges; a miss falls through to the default False.
        If fCoord.X >= Data.LocImageX AndAlso fCoord.X <= Data.LocLowX AndAlso _
            fCoord.Y >= Data.LocImageY AndAlso fCoord.Y <= Data.LocLowY Then Return True
    End Function

    Private Sub DoAction()
        If fColItem Is Nothing Then Exit Sub
        If Not fDrawBox.IsControlPressed Then
            Localization.ListCaches.Cache3.Clear()
        End If
        Localization.ListCaches.Cache3.Add(fColItem)
    End Sub

End Class
End Namespace

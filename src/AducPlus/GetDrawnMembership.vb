' Uses the same rectangle hit-test as GetDrawnItem but returns the whole DrawAddMembership entry
' and changes no cache. Each DrawData read recomputes from the current mouse position, and the
' first matching entry wins.
Namespace AducPlus
Public Class GetDrawnMembership
    Private fDrawBox As myDrawBox
    Private fCoord As Point
    Private fDrawData As DrawAddMembership

    Public Sub New(ByVal sDrawBox As myDrawBox)
        fDrawBox = sDrawBox
    End Sub

    Public ReadOnly Property DrawData() As DrawAddMembership
        Get
            FillDrawData()
            Return fDrawData
        End Get
    End Property

    Private Sub FillDrawData()
        ' With no item array, the previous fDrawData is returned.
        If fDrawBox.ArrDrawItems Is Nothing Then Exit Sub

        FillPointCoord()
        FillData()
    End Sub

    Private Sub FillPointCoord()
        fCoord = fDrawBox.PointToClient(New Point(Control.MousePosition))
    End Sub
    Private Sub FillData()
        fDrawData = Nothing
        For Each Data As DrawAddMembership In fDrawBox.ArrDrawItems
            If IsOnRange(Data) Then
                fDrawData = Data
                Exit For
            End If
        Next
    End Sub
    Private Function IsOnRange(ByVal Data As DrawAddMembership) As Boolean
        ' The inclusive box runs from (LocImageX, LocImageY) to (LocLowX, LocLowY). With corners
        ' (10,10) and (50,40), point (50,40) hits but (51,40) misses.
        If fCoord.X >= Data.LocImageX AndAlso fCoord.X <= Data.LocLowX AndAlso _
            fCoord.Y >= Data.LocImageY AndAlso fCoord.Y <= Data.LocLowY Then Return True
    End Function
End Class
End Namespace

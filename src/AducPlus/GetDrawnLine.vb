' Finds the first line in ArrDrawLines that passes within 3 pixels vertically of the mouse
' position. The hit is recomputed from the current mouse position each time Line is read.
Namespace AducPlus
Public Class GetDrawnLine
    Private fDrawBox As myDrawBox
    Private fCoord As Point
    Private fLine As DrawLine

    Public Sub New(ByVal sDrawBox As myDrawBox)
        fDrawBox = sDrawBox
    End Sub

    Public ReadOnly Property Line() As DrawLine
        Get
            FillLine()
            Return fLine
        End Get
    End Property

    Private Sub FillLine()
        ' With no line array, the previous fLine is returned unchanged.
        If fDrawBox.ArrDrawLines Is Nothing Then Exit Sub

        FillCoord()
        FillLineData()
    End Sub

    Private Sub FillCoord()
        fCoord = fDrawBox.PointToClient(New Point(Control.MousePosition))
    End Sub
    Private Sub FillLineData()
        fLine = Nothing
        For Each aLine As DrawLine In fDrawBox.ArrDrawLines
            If IsOnRange(aLine) Then
                fLine = aLine
                Exit For
            End If
        Next
    End Sub
    Private Function IsOnRange(ByVal Line As DrawLine) As Boolean
        If fCoord.X >= Line.LocX1 AndAlso fCoord.X <= Line.LocX2 Then
            ' q is the y-intercept in y = Slope·x + q. For example, slope 0.5 and start (10,20)
            ' give q = -5 + 20 = 15. At x = 30, res is 30, so y from 27 to 33 counts as a hit.
            Dim q As Double = -Line.Slope * Line.StartPoint.X + Line.StartPoint.Y
            Dim res As Integer = CInt(Line.Slope * fCoord.X + q)
            If fCoord.Y >= res - 3 AndAlso fCoord.Y <= res + 3 Then Return True
        End If
    End Function
End Class
End Namespace

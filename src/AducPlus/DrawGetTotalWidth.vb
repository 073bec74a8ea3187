' Measures the horizontal extent of the drawn items once, from the smallest LocImageX to the
' largest LocLowX, plus a margin of 80. Later reads return the same number.
Namespace AducPlus
Public Class DrawGetTotalWidth

    Private aDrawBox As myDrawBox
    Private aBolInit As Boolean
    ''' <summary>
    ''' The minimum starts high so that the first item's left edge replaces it, and the maximum
    ''' starts at 0.
    ''' </summary>
    Private aIntMinW As Integer = 10000
    Private aIntMaxW As Integer
    Private aIntTotalWidth As Integer
    Default Overloads ReadOnly Property Value(ByVal sDrawBox As myDrawBox) As Integer
        Get
            Init(sDrawBox)            
            Return aIntTotalWidth
        End Get
    End Property

    Private Sub Init(ByVal a As myDrawBox)
        If aBolInit Then Exit Sub
        aBolInit = True

        aDrawBox = a

        Me.GetMinMaxW()
        Me.SetWidth()
    End Sub

    Private Sub SetWidth()
        ' For example, left edges of 30 and 250 with right edges of 150 and 400 give 400 - 30 + 80
        ' = 450.
        aIntTotalWidth = aIntMaxW - aIntMinW + 80
    End Sub
    Private Sub GetMinMaxW()
        For Each aItem As DrawAddMembership In aDrawBox.ArrDrawItems
            SetMinW(aItem)
            SetMaxW(aItem)
        Next
    End Sub

    Private Sub SetMinW(ByVal sItem As DrawAddMembership)
        If sItem.LocImageX >= aIntMinW Then Exit Sub
        aIntMinW = sItem.LocImageX
    End Sub
    Private Sub SetMaxW(ByVal sItem As DrawAddMembership)
        If sItem.LocLowX <= aIntMaxW Then Exit Sub
        aIntMaxW = sItem.LocLowX
    End Sub    
End Class
End Namespace

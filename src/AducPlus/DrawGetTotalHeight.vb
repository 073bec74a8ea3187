' Measures the vertical extent of the drawn items once, from the smallest LocImageY to the largest
' LocLowY, plus a margin of 50. Later reads return the same number.
Namespace AducPlus
Public Class DrawGetTotalHeight

    Private aDrawBox As myDrawBox
    Private aBolInit As Boolean
    ''' <summary>
    ''' The minimum starts high so that the first item's top replaces it, and the maximum starts at
    ''' 0.
    ''' </summary>
    Private aIntMinH As Integer = 10000
    Private aIntMaxH As Integer
    Private aIntTotalHeight As Integer
    Default Overloads ReadOnly Property Value(ByVal sDrawBox As myDrawBox) As Integer
        Get
            Init(sDrawBox)            
            Return aIntTotalHeight
        End Get
    End Property

    Private Sub Init(ByVal a As myDrawBox)
        If aBolInit Then Exit Sub
        aBolInit = True

        aDrawBox = a
        Me.GetMinMaxH()
        Me.SetTotalHeigth()
    End Sub

    Private Sub SetTotalHeigth()
        ' For example, tops of 40 and 120 with bottoms of 90 and 200 give 200 - 40 + 50 = 210.
        aIntTotalHeight = aIntMaxH - aIntMinH + 50
    End Sub

    Private Sub GetMinMaxH()
        For Each aItem As DrawAddMembership In aDrawBox.ArrDrawItems
            SetMinH(aItem)
            SetMaxH(aItem)
        Next
    End Sub

    Private Sub SetMinH(ByVal sItem As DrawAddMembership)
        If sItem.LocImageY >= aIntMinH Then Exit Sub
        aIntMinH = sItem.LocImageY
    End Sub
    Private Sub SetMaxH(ByVal sItem As DrawAddMembership)
        If sItem.LocLowY <= aIntMaxH Then Exit Sub
        aIntMaxH = sItem.LocLowY
    End Sub
End Class
End Namespace

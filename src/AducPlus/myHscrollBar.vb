' Horizontal scroll bar that turns its Value into a negative pixel offset, OffSetX, for its parent
' to draw with. Size, value and scroll events all run one routine, which sets the offset from the
' parent's total width, or zeroes it when Maximum is zero, then invalidates the parent so it
' repaints.
Namespace AducPlus
Public Class myHscrollBar : Inherits HScrollBar
Public ControlBuilder As BuildControl
Public OffSetX As Integer 
Private FormSecondtClass As FormSecond
Private FormSecondTotalWidth As Integer

Public Sub New()
    ControlBuilder = New BuildControl(Me)
End Sub

Private Sub myHscrollBar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    Call MOveScrollBar(sender)
End Sub

Private Sub myHscrollBar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ValueChanged
    Call MOveScrollBar(sender)
End Sub

Private Sub myHscrollBar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
    Call MOveScrollBar(sender)
End Sub

''' <summary>
''' All three handlers pass Me, so the cast to myHscrollBar in SetOffSetFromValue holds.
''' </summary>
Private Sub MOveScrollBar(ByVal sender As Object)
    Try
        ' ToTalWidth reads Parent without a check, so both steps need a parent.
        If Me.Parent Is Nothing Then Exit Sub
        Call SetOffSetFromValue(sender)
        Call ResetOffSetWithoutMaximum(sender)
        Me.Parent.Invalidate()
    Catch ex As System.Exception
        Dim Myerr As New ErrControl(ex)
        Call Myerr.FormErCon()
    End Try
End Sub

Private Sub SetOffSetFromValue(ByVal sender As Object)
    Dim MyobjectScrollbar As myHscrollBar

    ' A zero Maximum would divide by zero below; ResetOffSetWithoutMaximum resets the offset instead.
    If Me.Maximum = 0 Then Exit Sub

    Dim ThisValue As Integer 'This Value 
    Dim MaxValue As Integer

    Dim MyRatio As Integer

    MyobjectScrollbar = sender
    ThisValue = MyobjectScrollbar.Value

    MaxValue = ToTalWidth
    ' Example: total width 1000, Width 200, Maximum 100, Value 50 gives 800 / 100 * 50 = 400, so
    ' OffSetX is -400.
    MyRatio = CInt((MaxValue - Me.Width) / Me.Maximum * ThisValue)
    OffSetX = -MyRatio
End Sub

Private Sub ResetOffSetWithoutMaximum(ByVal sender As Object)
    If Not Me.Maximum = 0 Then Exit Sub

    OffSetX = 0

End Sub

Public ReadOnly Property ToTalWidth As Integer
    Get
        ' Only an exact myDrawBox with a Form refreshes the cached width; otherwise the last value
        ' is returned, initially 0.
        If Me.Parent.GetType() Is GetType(myDrawBox) Then
            If DirectCast(Me.Parent, myDrawBox).Form Is Nothing = False Then
                FormSecondTotalWidth = DirectCast(Me.Parent, myDrawBox).ToTalWidth
            End If
        End If
        Return FormSecondTotalWidth
    End Get
End Property

End Class
End Namespace

' Scrolls the draw box's vertical bar four units per wheel event, but only when the bar exists and
' is visible.
Imports System

Namespace AducPlus
Public Class DrawBoxEventMouseWheel
    Private _Form As myDrawBox
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _Form = sDrawBox
    End Sub
    Public Sub DoEvent(ByVal e As MouseEventArgs)
        Try
            If _Form.VScrollBar1 Is Nothing = True Then Exit Sub
            If _Form.VScrollBar1.Visible = False Then Exit Sub
            DoMouseMove(e)
            DoMouseWheel(e)
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
    Private Sub DoMouseMove(ByVal e As MouseEventArgs)
        If e.Delta <= 0 Then Exit Sub
        ' A step that would pass the limit is skipped rather than clamped: Value 2 with Minimum 0
        ' stays at 2.
        If (_Form.VScrollBar1.Value - 4) < _Form.VScrollBar1.Minimum = True Then Exit Sub
        _Form.VScrollBar1.Value -= 4
    End Sub
    Private Sub DoMouseWheel(ByVal e As MouseEventArgs)
        ' A Delta of zero is handled here, moving the bar down as a negative delta does.
        If e.Delta > 0 Then Exit Sub
        If (_Form.VScrollBar1.Value + 4) > _Form.VScrollBar1.Maximum = True Then Exit Sub
        _Form.VScrollBar1.Value += 4
    End Sub
End Class
End Namespace

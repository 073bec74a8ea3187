' A vertical scroll bar that turns its position into a pixel offset, OffSetY, for its parent.
' Resizing, value changes and scroll events all recompute the offset and repaint the parent.
' Errors go to ErrControl.
Namespace AducPlus
Public Class myVscrollBar
    Inherits VScrollBar
    Private secondForm As FormSecond
    Public Builder As BuildControl
    Public OffSetY As Integer
    Public Sub New()
        Me.Builder = New BuildControl(Me)
    End Sub

    Private Sub myVscrollBar_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ScrollBarScroll(sender)

    End Sub

    Private Sub ScrollBarValueChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ValueChanged
        ScrollBarScroll(sender)

    End Sub

    Private Sub ScrollBarScroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles Me.Scroll
        ScrollBarScroll(sender)

    End Sub

    Private Sub ScrollBarScroll(ByVal a As Object)
        Try
            ' Without a parent there is no content height to read and nothing to repaint.
            If Me.Parent Is Nothing Then
                Exit Sub
            End If
            ScrollBar(a)
            ScrollVisible(a)
            Me.Parent.Invalidate()

        Catch ex As Exception
            Dim sc As New ErrControl(ex)
            sc.FormErCon()
        End Try

    End Sub

    Private Sub ScrollBar(ByVal a As Object)
        ' A zero Maximum would divide by zero below; ScrollVisible then resets the offset to 0.
        If Me.Maximum = 0 Then
            Exit Sub
        End If
        Dim intValue As Integer = CType(a, myVscrollBar).Value
        ' "/" divides in floating point. For example, height 1000, bar 200, Maximum 100 and Value
        ' 50 give 800/100*50 = 400, so OffSetY is -400.
        Dim off As Integer = CInt((ToTalHeight - Me.Height) / Me.Maximum * intValue)
        Me.OffSetY = -off
    End Sub

    Private Sub ScrollVisible(ByVal a As Object)
        If Me.Maximum <> 0 Then
            Exit Sub

        End If
        Me.OffSetY = 0
    End Sub

    ''' <summary>
    ''' Keeps the last height read, which is returned when the parent is not a myDrawBox with a
    ''' Form.
    ''' </summary>
    Private ToTalH As Integer

    Public ReadOnly Property ToTalHeight() As Integer
        Get
            ' The exact-type check means a class derived from myDrawBox does not match.
            If Me.Parent.GetType Is GetType(myDrawBox) AndAlso CType(Me.Parent, myDrawBox).Form IsNot Nothing Then
                ToTalH = CType(Me.Parent, myDrawBox).ToTalHeight
            End If
            Return ToTalH
        End Get
    End Property

End Class
End Namespace

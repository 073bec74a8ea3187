' Starts a drag of the recorded membership on the first mouse move after a press has set
' IsMouseDown, then clears the flag so one press starts at most one DoDragDrop with the Move
' effect.
Imports System

Namespace AducPlus
Public Class DrawBoxEventMouseMove
    Private _Form As myDrawBox
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _Form = sDrawBox
    End Sub
    Public Sub DoEvent(ByVal e As EventArgs)
        Try
            If _Form.IsMouseDown = False Then Exit Sub
            DoMove()
            DoMouseUp()
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
    Private Sub DoMouseUp()
        _Form.IsMouseDown = False
    End Sub
    Private Sub DoMove()
        If _Form.EventMouseDown.Membership Is Nothing = True Then Exit Sub
        _Form.DoDragDrop(_Form.EventMouseDown.Membership, DragDropEffects.Move)
    End Sub
End Class
End Namespace

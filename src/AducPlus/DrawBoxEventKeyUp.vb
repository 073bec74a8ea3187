' Clears the draw box's Ctrl flag when the Ctrl key is released, pairing with the key-down handler
' that sets it; other keys are ignored and errors go to ErrControl.
Imports System

Namespace AducPlus
Public Class DrawBoxEventKeyUp
    Private _FormDrawBox As myDrawBox
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
    End Sub
    Public Sub DoEvent(ByVal e As KeyEventArgs)
        Try
            DoCtrlKeyUp(e)
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
    Private Sub DoCtrlKeyUp(ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.ControlKey Then Exit Sub
        _FormDrawBox.IsControlPressed = False
    End Sub
End Class
End Namespace

' Handles key presses on the draw box. It first clears the Ctrl flag; then F5 refreshes, the Ctrl
' key sets the flag again, and Ctrl+F opens the Text313 view.
Imports System

Namespace AducPlus
Public Class DrawBoxEventKeyDown
    Private _FormDrawBox As myDrawBox
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
    End Sub
    Public Sub DoEvent(ByVal e As KeyEventArgs)
        Try
            ' Clearing first means any key other than Ctrl drops the flag, so the mouse handlers
            ' that read IsControlPressed stop treating Ctrl as held.
            SetIsControlPressed()
            DoKeyDown(e)
            DoCtrlKeyDown(e)
            DoFindKeyDown(e)
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
    Private Sub SetIsControlPressed()
        _FormDrawBox.IsControlPressed = False
    End Sub
    Private Sub DoKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.F5 Then Exit Sub
        _FormDrawBox.RefreshMe()
    End Sub
    '***** Ctrl
    Private Sub DoCtrlKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode <> Keys.ControlKey Then Exit Sub
        _FormDrawBox.IsControlPressed = True
    End Sub
    '***** Find
    Private Sub DoFindKeyDown(ByVal e As KeyEventArgs)
        '*** Ctrl Plus F
        If e.KeyCode <> Keys.F Then Exit Sub
        '*** Ctrl Pressed
        If Control.ModifierKeys <> Keys.Control Then Exit Sub
        '*** Run
        Dim objForm As New FormSecond(_FormDrawBox.Form)
        ' Reached only when ModifierKeys is exactly Control, so Ctrl+Shift+F does not open this
        ' view.
        objForm.BuildForm(Localization.PrimaryStrings.Text313)
    End Sub
End Class
End Namespace

' On a right-button release without the Ctrl flag, loads the click handler for whatever the
' mouse-down handler recorded: a membership through AllClickItemGeneric or a line through
' AllClickLineGeneric.
Imports System
Imports System.Windows.Forms

Namespace AducPlus
Public Class DrawBoxEventMousUp
    Private _DrawBox As myDrawBox
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _DrawBox = sDrawBox
    End Sub
    Public Sub DoEvent(ByVal e As MouseEventArgs)
        Try
            If e.Button = MouseButtons.Right = False Then Exit Sub
            If _DrawBox.IsControlPressed = True Then Exit Sub
            ' Both calls run and each returns early on Nothing; a press that hit a membership
            ' clears the recorded line and the reverse, so usually only one of them loads.
            DoMembershipMouseUp(_DrawBox.EventMouseDown.Membership)
            DoLineMouseUp(_DrawBox.EventMouseDown.Line)
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub

    Private Sub DoMembershipMouseUp(ByVal sMembership As DrawAddMembership)
        If sMembership Is Nothing = True Then Exit Sub
        Dim objItem As New AllClickItemGeneric(_DrawBox.Form, _DrawBox, sMembership.lItem)
        objItem.Load()
    End Sub
    Private Sub DoLineMouseUp(ByVal sLine As DrawLine)
        If sLine Is Nothing = True Then Exit Sub
        Dim objItem As New AllClickLineGeneric(_DrawBox.Form, _DrawBox, sLine)
        objItem.Load()
    End Sub

End Class
End Namespace

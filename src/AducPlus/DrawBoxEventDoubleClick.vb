' Handles a double-click on a myDrawBox. Right-button clicks and clicks made while Control is held
' are ignored. Otherwise it opens a FormSecond for the membership and/or line that the earlier
' mouse-down stored in EventMouseDown. Any exception is passed to ErrControl.
Namespace AducPlus
Public Class DrawBoxEventDoubleClick
    Private fDrawBox As myDrawBox

    Public Sub New(ByVal sDrawBox As myDrawBox)
        fDrawBox = sDrawBox
    End Sub

    Public Sub DoEvent(ByVal e As EventArgs)
        Try
            ' If e is not a MouseEventArgs, the cast throws, and the Catch below handles it.
            If CType(e, MouseEventArgs).Button = MouseButtons.Right Then Exit Sub
            If fDrawBox.IsControlPressed Then Exit Sub
            DoMemOrZone()
            DoLine()

        Catch ex As Exception
            With New ErrControl(ex)
                .FormErCon()
            End With
        End Try
    End Sub
    Private Sub DoMemOrZone()
        If fDrawBox.EventMouseDown.Membership Is Nothing Then Exit Sub

        ' All items are un-bolded first, so only the hit membership is bold before the form opens.
        fDrawBox.GetItems.SetBold(False)
        fDrawBox.EventMouseDown.Membership.SetBold(True)
        fDrawBox.Refresh()

        Dim FS As New FormSecond(fDrawBox.Form)
        FS.BuildForm(Localization.PrimaryStrings.Text082)
    End Sub
    Public Sub DoLine()
        If fDrawBox.EventMouseDown.Line Is Nothing Then Exit Sub

        Dim FS As New FormSecond(fDrawBox.Form)
        FS.BuildForm(Localization.PrimaryStrings.Text314)
    End Sub
End Class
End Namespace

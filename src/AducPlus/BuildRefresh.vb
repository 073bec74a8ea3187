' Refreshes every FormSecond listed in Cache1. ResetForms copies Cache1 into mForms first, then
' walks that fixed copy. It skips Nothing and disposed forms. Remote-desktop forms get a toolstrip
' refresh and a new title, and others rebuild through BuildRefresh. An exception on one form is
' reported without stopping the rest.
Option Explicit On
Option Strict On

Namespace AducPlus
Public Class BuildRefresh
    Private mForms As ArrayList

    Public Sub ResetForms()

        CollectForms()

        RefreshForms()

    End Sub

    Private Sub CollectForms()
        mForms = New ArrayList

        For Each bsForm As Object In Localization.ListCaches.Cache1
            mForms.Add(bsForm)
        Next

    End Sub

    Private Sub RefreshForms()
        For Each bsForm As Object In mForms
            RefreshForm(bsForm)
        Next

    End Sub

    Private Sub RefreshForm(ByVal sForm As Object)
        If sForm Is Nothing Then Exit Sub
        ' Each non-Nothing entry must be a FormSecond, because these casts sit outside the Try.
        If CType(sForm, FormSecond).IsDisposed = True Then Exit Sub

        TryRefreshForm(CType(sForm, FormSecond))

    End Sub

    Private Sub TryRefreshForm(ByVal sForm As FormSecond)
        Try
            RefreshRemoteDesktop(sForm)

            RefreshOtherForm(sForm)

        Catch ex As Exception

            Dim b_Er As New ErrControl(ex)

            b_Er.FormErCon()

        End Try

    End Sub

    Private Sub RefreshRemoteDesktop(ByVal sForm As FormSecond)
        Select Case sForm.FormType.TypeIsRemoteAndRemoteDesktop
            Case True
                sForm.ToolstripRefresh()

                ' The title is built from InheritedItem.Text, so a Nothing item throws here and is
                ' reported by the Catch above.
                sForm.Text = Localization.InterfaceStrings2.strFrInterfaceSpaceControlDesktopOf(sForm.InheritedItem.Text)
            Case Else
        End Select
    End Sub

    Private Sub RefreshOtherForm(ByVal sForm As FormSecond)
        Select Case sForm.FormType.TypeIsRemoteAndRemoteDesktop
            Case True
            Case Else
                sForm.BuildRefresh()
        End Select
    End Sub

End Class
End Namespace

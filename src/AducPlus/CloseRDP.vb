' Closes the remote desktop session of every open remote-desktop form held in
' Localization.ListCaches.Cache1. Close first copies the cache into listOfForm, then walks that
' copy; entries that are Nothing, disposed, not of the remote-desktop form type, or without a
' desktop control are skipped.
Namespace AducPlus
Public Class CloseRDP

#Region "Declarations"

    Private listOfForm As ArrayList

#End Region

    Public Sub Close()
        GetArrayForms()
        CloseAllFormsRemoteConnections()
    End Sub

#Region "Private action"

    Private Sub GetArrayForms()
        ' A new list is built on each call, so the loop runs over a snapshot and is not affected
        ' if Cache1 changes while forms are closing.
        listOfForm = New ArrayList
        For Each item As Object In Localization.ListCaches.Cache1
            listOfForm.Add(item)
        Next
    End Sub

    Private Sub CloseAllFormsRemoteConnections()
        For Each item As Object In listOfForm
            CloseAllFormsRemote(item)
        Next
    End Sub

    Private Sub CloseAllFormsRemote(ByVal itemForm As Object)
        If itemForm Is Nothing Then Exit Sub
        If CType(itemForm, FormSecond).IsDisposed = True Then Exit Sub
        FormRemoteClose(CType(itemForm, FormSecond))
    End Sub

    Private Sub FormRemoteClose(ByVal itemForm As FormSecond)
        If itemForm.FormType.TypeIsRemoteAndRemoteDesktop = False Then Exit Sub
        If itemForm.FormRemoteDesktop Is Nothing Then Exit Sub
        If itemForm.FormRemoteDesktop.Control Is Nothing Then Exit Sub
        itemForm.FormRemoteDesktop.Control.Close()
    End Sub

#End Region

End Class
End Namespace

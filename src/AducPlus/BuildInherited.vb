' Fills a FormSecond's inherited item list when it loads and picks its current inherited item.
' Load tries its steps in order and stops at the first that applies. Tool forms and forms already
' holding an inherited item are left alone. Next, the form type may ask to clone the asking form's
' single item or its whole list. Otherwise clones of every Cache3 item are added, and the first
' entry becomes InheritedItem.
Option Explicit On
Option Strict On

Namespace AducPlus
Public Class BuildInherited
    Private mForm As FormSecond
    Private mFormType As BuildType

    Public Sub New(ByVal sForm As FormSecond)
        mForm = sForm
        mFormType = sForm.FormType
    End Sub

    Public Sub Load()
        If IsToolForm() = True Then Exit Sub
        If HasInheritedItem() = True Then Exit Sub
        ' When CloneFromInheritedItem is set this returns True even if the asking form or its item
        ' is Nothing, so the later steps are skipped and the list may stay empty.
        If TryCloneInheritedItem() = True Then Exit Sub
        If TryCloneInheritedItems() = True Then Exit Sub

        BuildAllItems()

        SetFirstInheritedItem()

    End Sub

    Private Function TryCloneInheritedItem() As Boolean
        Select Case mFormType.CloneFromInheritedItem
            Case True
                CloneInheritedItem()

                SetFirstInheritedItem()

                Return True
            ' No Return on this branch, so the function yields its default False and Load moves on
            ' to the next step.
            Case Else

        End Select
    End Function

    Private Sub CloneInheritedItem()
        If mForm.AskingForm Is Nothing Then Exit Sub
        If mForm.AskingForm.InheritedItem Is Nothing Then Exit Sub

        mForm.InheritedarrLitems.Add(mForm.AskingForm.InheritedItem.Clone)

    End Sub

    Private Function TryCloneInheritedItems() As Boolean
        Select Case mFormType.CloneFromInheritedItems
            Case True
                CloneInheritedItems()

                SetFirstInheritedItem()

                Return True
            Case Else
        End Select
    End Function

    Private Sub CloneInheritedItems()
        If mForm.AskingForm Is Nothing Then Exit Sub
        If mForm.AskingForm.InheritedarrLitems Is Nothing Then Exit Sub

        For Each sLItem As myListViewItem In mForm.AskingForm.InheritedarrLitems
            mForm.InheritedarrLitems.Add(sLItem.Clone)
        Next
    End Sub

    Private Sub BuildAllItems()
        If Localization.ListCaches.Cache3 Is Nothing Then Exit Sub
        If Localization.ListCaches.Cache3.Count = 0 Then Exit Sub

        For Each sLItem As myListViewItem In Localization.ListCaches.Cache3
            mForm.InheritedarrLitems.Add(sLItem.Clone)
        Next
    End Sub

    Private Sub SetFirstInheritedItem()
        If mForm.InheritedarrLitems Is Nothing Then Exit Sub
        If mForm.InheritedarrLitems.Count = 0 Then Exit Sub

        ' Entry 0 always wins; with an empty list InheritedItem keeps its previous value.
        mForm.InheritedItem = CType(mForm.InheritedarrLitems(0), myListViewItem)
    End Sub

    Private Function IsToolForm() As Boolean
        Select Case mFormType.IsTool
            Case True
                Return True
            Case Else
        End Select
    End Function

    Private Function HasInheritedItem() As Boolean
        ' The empty Then branch lets a Nothing item fall through to the default False.
        If mForm.InheritedItem Is Nothing Then
        Else
            Return True
        End If
    End Function

End Class
End Namespace

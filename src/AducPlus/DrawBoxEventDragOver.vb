' Decides during a drag over the draw box whether a drop may happen. It starts from
' DragDropEffects.None and upgrades to Move only when IsSameForm passes its checks against the
' membership the draw box reports, so an early exit or an exception leaves the drop refused.
Imports System

Namespace AducPlus
Public Class DrawBoxEventDragOver
    Private _FormDrawBox As myDrawBox
    Private _Membership As DrawAddMembership
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
    End Sub
    Public Sub DoEvent(ByVal sE As DragEventArgs)
        Try
            sE.Effect = DragDropEffects.None
            _Membership = _FormDrawBox.DrawnMembership.DrawData
            _FormDrawBox.IsControlPressed = False
            If IsSameForm() = False Then Exit Sub
            sE.Effect = DragDropEffects.Move
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
    '****** Is
    Private Function IsSameForm() As Boolean
        ' Move is allowed only when a membership is present, it fits this form (form type
        ' DrawAndMemberOfs, or the item is a group), and it is not already among the items in
        ' Cache3.
        If IsReturn() = True Then Return Nothing
        If IsNotMemberOfThisLine() = True Then Return Nothing
        If IsSameMemberOfForm() = True Then Return Nothing
        Return True
    End Function
    Private Function IsReturn() As Boolean
        If _Membership Is Nothing = False Then Return Nothing
        Return True
    End Function
    Private Function IsNotMemberOfThisLine() As Boolean
        If _FormDrawBox.Form.FormType.TypeIsDrawAndMemberOfs = True Then Return Nothing
        If _Membership.lItem.IsGroup = True Then Return Nothing
        Return True
    End Function
    Private Function IsSameMemberOfForm() As Boolean
        Dim IsSame As Boolean
        ' Cache3 holds the lItem of each selected membership, copied there by
        ' DrawBoxEventMouseDown; a match on the item's AdsPath or on a cached item's
        ' GroupFrom.AdsPath blocks the drop.
        For Each objMyListViewItem As myListViewItem In Localization.ListCaches.Cache3
            If objMyListViewItem.AdsPath = _Membership.lItem.AdsPath _
                Or objMyListViewItem.GroupFrom.AdsPath = _Membership.lItem.AdsPath = True Then
                IsSame = True
                Exit For
            End If
        Next
        Return IsSame
    End Function
End Class
End Namespace

' Handles a mouse press on the draw box by working out what was hit and handing selection to the
' membership or line helper. The checks run in order: Ctrl with the right button (ignored), a
' membership under the pointer, a line under the pointer, and finally empty space. The hit object
' is kept in the public Membership or Line field for the mouse-up and mouse-move handlers, and the
' resulting selection is copied into Cache3 or Cache4. The box is then invalidated so bold and
' width changes are redrawn.
Imports System

Namespace AducPlus
Public Class DrawBoxEventMouseDown
    Public Membership As DrawAddMembership
    Public Line As DrawLine
    '***** Inherited
    Private _FormDrawBox As myDrawBox
    Private _Button As MouseButtons
    '***** Shapes
    Private MyMembership As DrawBoxEventMousedown_Membership
    Private MyLine As DrawBoxEventMouseDown_Line
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
        MyMembership = New DrawBoxEventMousedown_Membership(_FormDrawBox)
        MyLine = New DrawBoxEventMouseDown_Line(_FormDrawBox)
    End Sub
    '*** Main
    Public Sub Down(ByVal sButton As MouseButtons)
        _Button = sButton
        DoButton()
        _FormDrawBox.Invalidate()
    End Sub
    Private Sub DoButton()
        If IsControlPressedRightButton() = True Then Exit Sub
        If IsLeftMenu() = True Then Exit Sub
        If IsRightMenu() = True Then Exit Sub
        If IsLeftRightMenuItemsClear() = True Then Exit Sub
    End Sub
#Region "Group"
    Private Function IsLeftMenu() As Boolean
        Me.Membership = _FormDrawBox.DrawnMembership.DrawData
        If Membership Is Nothing Then
            Return Nothing
        Else
            ' Hitting a membership drops any line selection first, so items and lines are not left
            ' selected together.
            Me.Line = Nothing
            _FormDrawBox.SelectedLines.Clear()
            MyMembership.Down(Membership, _Button)
            GetSelectedMemberships()
            Return True
        End If
    End Function
    Private Sub GetSelectedMemberships()
        ' Cache3 is rebuilt from SelectedItems after the helper has updated it; the drag-over
        ' handler compares against this list.
        Localization.ListCaches.Cache3.Clear()
        For Each objDrawAddMembership As DrawAddMembership In _FormDrawBox.SelectedItems
            Localization.ListCaches.Cache3.Add(objDrawAddMembership.lItem)
        Next
    End Sub
    Private Function IsRightMenu() As Boolean
        Me.Line = _FormDrawBox.DrawnLine.Line
        If Me.Line Is Nothing Then
            Return Nothing
        Else
            Me.Membership = Nothing
            _FormDrawBox.SelectedItems.Clear()
            MyLine.Down(Me.Line, _Button)
            GetSelectedLines()
            Return True
        End If
    End Function
    Private Sub GetSelectedLines()
        Localization.ListCaches.Cache4.Clear()
        For Each objDrawLine As DrawLine In _FormDrawBox.SelectedLines
            Localization.ListCaches.Cache4.Add(objDrawLine)
        Next
    End Sub
#End Region
    ''' <summary>
    ''' With Ctrl held, a press on empty space keeps the current selection; without it, both
    ''' selections are emptied and all bolding and line widths are reset.
    ''' </summary>
    Private Function IsLeftRightMenuItemsClear() As Boolean
        If IsEmptySpace() = False Then Return Nothing
        _FormDrawBox.SelectedItems.Clear()
        _FormDrawBox.SelectedLines.Clear()
        _FormDrawBox.GetItems.SetBold(False)
        _FormDrawBox.GetLines.SetWidth(False)
        Return Nothing
    End Function
#Region "Helper"
    Private Function IsControlPressedRightButton() As Boolean
        If _FormDrawBox.IsControlPressed = False Then Return Nothing
        If _Button = MouseButtons.Right = False Then Return Nothing
        Return True
    End Function
    Private Function IsEmptySpace() As Boolean
        If _FormDrawBox.IsControlPressed = False Then Return True
        Return Nothing
    End Function
#End Region
End Class
End Namespace

' Updates membership selection when a press lands on a drawn item. Down stores the item and
' button, then runs three steps whose guards split the cases: a right click without Ctrl, a press
' that is neither Ctrl-held nor right button, and Ctrl with a non-right button. The selection
' lives in SelectedItems and is shown by SetBold, and line widths are reset when a new item is
' picked. Both non-right cases set IsMouseDown, which the mouse-move handler uses to start a drag.
Imports System

Imports System.Collections

Namespace AducPlus
Public Class DrawBoxEventMousedown_Membership
    '*********************** Main Interfaces
    Private _MyDraw As DrawAddMembership
    Private _FormDrawBox As myDrawBox
    Private _Button As MouseButtons
    Private _DoneItems As New ArrayList
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
    End Sub
    '*** Main
    Public Sub Down(ByVal sDrawData As DrawAddMembership, ByVal sButton As MouseButtons)
        Try
            '*** Get Params
            GetParams(sDrawData, sButton)
            '*** Select Or Unselect
            DoSelectUnSelect()
            DoSelectedAndLimits()
            DoSelectLimitis()
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub

    Private Sub GetParams(ByVal sDrawData As DrawAddMembership, ByVal sButton As MouseButtons)
        _MyDraw = sDrawData
        _Button = sButton
    End Sub
    ''' <summary>
    ''' A right click on an already selected item changes nothing, so a multi-item selection
    ''' survives for the mouse-up handler.
    ''' </summary>
    Private Sub DoSelectUnSelect()
        '*** Not CtrlPressd and Is Clicked App : Selecting Only One
        If IsAppClickedNoCrtl = False Then Exit Sub
        '*** Fresh
        _FormDrawBox.GetLines.SetWidth(False)
        _FormDrawBox.GetItems.SetBold(False)
        '*** Set
        _MyDraw.SetBold(True)
        '*** Both
        _FormDrawBox.SelectedItems.Clear()
        _FormDrawBox.SelectedItems.Add(_MyDraw)
    End Sub
#Region "Count"
    Private Sub DoSelectedAndLimits()
        If IsCtrlPressd = False Then Exit Sub
        '*** Selected
        CountNotSelected()
        CountSelected()
        _FormDrawBox.IsMouseDown = True
    End Sub
    Private Sub CountNotSelected()
        If _MyDraw.IsSelected = True Then Exit Sub
        _FormDrawBox.GetLines.SetWidth(False)
    End Sub
    ''' <summary>
    ''' SetBold(True, _MyDraw) bolds every drawn entry with the same AdsPath, so the same object
    ''' drawn in several places lights up together, while SelectedItems holds only this one.
    ''' </summary>
    Private Sub CountSelected()
        '** MembersForm:: All Dif Selected
        '*** CtrlPressd and Is Clicked App : Selecting Only One
        '*** Fresh
        _FormDrawBox.GetItems.SetBold(False)
        _FormDrawBox.GetItems.SetBold(True, _MyDraw)
        '*** Both
        _FormDrawBox.SelectedItems.Clear()
        _FormDrawBox.SelectedItems.Add(_MyDraw)
    End Sub
#End Region
#Region "Limits"
    Private Sub DoSelectLimitis()
        If IsAppClickedWithCtrlPressd = False Then Exit Sub
        ' The drag flag is set before the branches, so a Ctrl-click on an item that is already
        ' selected still lets the mouse-move handler start a drag.
        _FormDrawBox.IsMouseDown = True
        If IsAppClickedWithCtrlPressdAndSelected() = True Then Exit Sub
        If IsAppClickedWithCtrlPressdAndNotSelected() = True Then Exit Sub

    End Sub
    ''' <summary>
    ''' Narrows the AdsPath-wide bolding back to this one entry and leaves SelectedItems unchanged.
    ''' </summary>
    Private Function IsAppClickedWithCtrlPressdAndSelected() As Boolean
        If _MyDraw.IsSelected = False Then Exit Function
        '********** UnDo Selected
        _FormDrawBox.GetItems.SetBold(False, _MyDraw)
        _MyDraw.SetBold(True)
        Return True
    End Function
    Private Function IsAppClickedWithCtrlPressdAndNotSelected() As Boolean
        '****** Select New One
        If _MyDraw.IsSelected = True Then Exit Function
        _FormDrawBox.GetLines.SetWidth(False)
        '********** Both
        _MyDraw.SetBold(True)
        Me.IncludeTreeDown()
        _FormDrawBox.SelectedItems.Add(_MyDraw)
        Return True
    End Function
    ''' <summary>
    ''' When exactly one item was selected, for example after a plain click that bolded all its
    ''' same-AdsPath copies, those copies are unbolded and only the selected entry stays bold before
    ''' the new item is added.
    ''' </summary>
    Private Sub IncludeTreeDown()
        If _FormDrawBox.SelectedItems.Count <> 1 Then
            Exit Sub
        Else
            _FormDrawBox.GetItems.SetBold(False, CType(_FormDrawBox.SelectedItems(0), DrawAddMembership))
            CType(_FormDrawBox.SelectedItems(0), DrawAddMembership).SetBold(True)
        End If
    End Sub

#End Region
#Region "Helper Group Limits"
    Private Function IsAppClickedNoCrtl() As Boolean
        If _MyDraw.IsSelected = False Then
            If _FormDrawBox.IsControlPressed = True Then Exit Function
            If _Button = MouseButtons.Right = True Then Return True
        End If
    End Function
    ''' <summary>
    ''' True only when Ctrl is not pressed and the button is not Right; with Ctrl it returns
    ''' Nothing, which is read as False.
    ''' </summary>
    Private Function IsCtrlPressd() As Boolean
        If _FormDrawBox.IsControlPressed = False Then
            If _Button <> MouseButtons.Right Then
                Return True
            End If
        Else
            Return Nothing
        End If
    End Function
    Private Function IsAppClickedWithCtrlPressd() As Boolean
        If _FormDrawBox.IsControlPressed = True Then
            If _Button <> MouseButtons.Right Then
                Return True
            Else
                Return Nothing
            End If
        Else
            Return Nothing
        End If
    End Function
#End Region
End Class
End Namespace

' Updates line selection when a press lands on a drawn line. Down stores the line and button, then
' runs three steps whose guards split the cases: a right click without Ctrl, a press that is
' neither Ctrl-held nor right button, and Ctrl with a non-right button. The selection lives in
' SelectedLines and is shown by SetLineWidth, while membership bolding is cleared so items and
' lines do not look selected together.
Imports System
Imports System.Windows.Forms

Namespace AducPlus
Public Class DrawBoxEventMouseDown_Line
    Private _MyLine As DrawLine
    Private _FormDrawBox As myDrawBox
    Private _Button As MouseButtons
    '** Main
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
    End Sub

    Public Sub Down(ByVal sLine As DrawLine, ByVal sButton As MouseButtons)
        Try
            '***** Get Params
            GetParameters(sLine, sButton)
            '***** Select Or Unselect
            DoSelectUnSelect()
            DoSelectedCount()
            DoSelectLimits()
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
#Region "Up and Down"
    Private Sub GetParameters(ByVal sLine As DrawLine, ByVal sButton As MouseButtons)
        _MyLine = sLine
        _Button = sButton
    End Sub
    ''' <summary>
    ''' A right click on an unselected line without Ctrl makes it the only selection; a right click
    ''' on an already selected line changes nothing, so a multi-line selection survives for the
    ''' mouse-up handler.
    ''' </summary>
    Private Sub DoSelectUnSelect()
        '*** Not CtrlPressd and Is Clicked App : Selecting Only One
        If IsAppClickedWithOutControlPressd = False Then Exit Sub
        '*** Fresh
        _FormDrawBox.GetItems.SetBold(False)
        _FormDrawBox.GetLines.SetWidth(False)
        '*** Set
        _MyLine.SetLineWidth(True)
        '*** Array
        _FormDrawBox.SelectedLines.Clear()
        _FormDrawBox.SelectedLines.Add(_MyLine)
    End Sub
#End Region
#Region "Count"
    ''' <summary>
    ''' Runs for a press that is neither right button nor Ctrl-held, for example a plain left click.
    ''' The line becomes the only selected one, and item bolding is cleared only if the line was not
    ''' already selected.
    ''' </summary>
    Private Sub DoSelectedCount()
        If IsCtrlPressd = False Then Exit Sub
        '*** Check Selected
        Me.DoNotSelected()
        Me.DoSelected()
    End Sub
    Private Sub DoNotSelected()
        If _MyLine.IsSelected = True Then Exit Sub
        _FormDrawBox.GetItems.SetBold(False)
    End Sub
    Private Sub DoSelected()
        '*** Fresh
        _FormDrawBox.GetLines.SetWidth(False)
        '*** Set
        _MyLine.SetLineWidth(True)
        '*** Array 

        _FormDrawBox.SelectedLines.Clear()
        _FormDrawBox.SelectedLines.Add(_MyLine)
    End Sub
#End Region
#Region "Limits"
    ''' <summary>
    ''' With Ctrl and a non-right button, a selected line just keeps its width, while an unselected
    ''' one is added to SelectedLines, extending the selection.
    ''' </summary>
    Private Sub DoSelectLimits()
        If IsAppClickedWithCtrlPressd = False Then Exit Sub
        If IsAppClickedWithCtrlPressdAndSelected() = True Then Exit Sub
        If IsAppClickedWithCtrlPressdAndNotSelected() = True Then Exit Sub
    End Sub
    Private Function IsAppClickedWithCtrlPressdAndSelected() As Boolean
        ' Exit Function returns the Boolean default False, which lets DoSelectLimits go on to the
        ' not-selected branch.
        If _MyLine.IsSelected = False Then Exit Function
        '** Width
        _MyLine.SetLineWidth(True)
        '** Return
        Return True
    End Function
    Private Function IsAppClickedWithCtrlPressdAndNotSelected() As Boolean
        If _MyLine.IsSelected = True Then Exit Function
        '*** One App Selected
        _FormDrawBox.GetItems.SetBold(False)
        '** NoMatter
        _MyLine.SetLineWidth(True)
        '** Array
        _FormDrawBox.SelectedLines.Add(_MyLine)
        '** Return
        Return True
    End Function
#End Region
#Region "Helper Up and Down"
    ''' <summary>
    ''' True only for an unselected line with Ctrl not pressed and the right button; every other
    ''' path falls through and returns False.
    ''' </summary>
    Private Function IsAppClickedWithOutControlPressd() As Boolean
        If _MyLine.IsSelected = False Then
            If _FormDrawBox.IsControlPressed = True Then Exit Function
            If _Button = MouseButtons.Right = True Then Return True
        End If
    End Function
#End Region
#Region "Helper Count Or Limit"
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

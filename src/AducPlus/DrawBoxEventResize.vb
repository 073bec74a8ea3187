' Shows, hides and sizes the draw box's two scroll bars by comparing Width and Height with
' ToTalWidth and ToTalHeight, then sets each bar's Maximum from the overflow. The steps run in a
' fixed order in which later ones override earlier ones: single-axis enable, single-axis disable,
' the both-fit and both-overflow cases, then the maxima. The maxima depend on the bar lengths set
' before them.
Namespace AducPlus
Public Class DrawBoxEventResize
    Private _FormDrawBox As myDrawBox
    Public Sub New(ByVal sDrawBox As myDrawBox)
        _FormDrawBox = sDrawBox
    End Sub
    Public Sub DoEvent()
        Try
            Me.DoResize()
        Catch ex As Exception
            Dim objErc As New ErrControl(ex)
            objErc.FormErCon()
        End Try
    End Sub
    Public Sub DoResize()
        '*****
        DoHScrollBarEnableX()
        DoVScrollBarEnableY()
        '*****
        DoHScrollBarDisableX()
        DoVScrollBarDisableY()
        '*****
        DoDisEnableBoth()
        DoEnableBoth()
        '*****
        DoVScrollBarMaximum()
        DoHScrollBarMaximum()
    End Sub

    Private Sub DoHScrollBarEnableX()
        If _FormDrawBox.Width <= _FormDrawBox.ToTalWidth = False Then Exit Sub
        _FormDrawBox.HscrollBar1.Width = _FormDrawBox.Width - 4
        _FormDrawBox.HscrollBar1.Visible = True
    End Sub
    ''' <summary>
    ''' Runs after the enable step, so when Width equals ToTalWidth the bar is first shown and then
    ''' hidden.
    ''' </summary>
    Private Sub DoHScrollBarDisableX()
        If _FormDrawBox.Width >= _FormDrawBox.ToTalWidth = False Then Exit Sub
        _FormDrawBox.HscrollBar1.Visible = False
    End Sub
    Private Sub DoVScrollBarEnableY()
        If _FormDrawBox.Height <= _FormDrawBox.ToTalHeight = False Then Exit Sub
        _FormDrawBox.VScrollBar1.Height = _FormDrawBox.Height - 4
        _FormDrawBox.VScrollBar1.Visible = True
    End Sub
    Private Sub DoVScrollBarDisableY()
        If _FormDrawBox.Height >= _FormDrawBox.ToTalHeight = False Then Exit Sub
        _FormDrawBox.VScrollBar1.Visible = False
    End Sub
    ''' <summary>
    ''' When everything fits, both bars are hidden and their offsets reset to zero, so the drawing
    ''' is not left scrolled.
    ''' </summary>
    Private Sub DoDisEnableBoth()
        If _FormDrawBox.Height < _FormDrawBox.ToTalHeight = True Then Exit Sub
        If _FormDrawBox.Width < _FormDrawBox.ToTalWidth = True Then Exit Sub
        _FormDrawBox.VScrollBar1.Visible = False
        _FormDrawBox.HscrollBar1.Visible = False
        _FormDrawBox.HscrollBar1.OffSetX = 0
        _FormDrawBox.VScrollBar1.OffSetY = 0
    End Sub
    ''' <summary>
    ''' When both axes overflow, each bar is shortened by 23 instead of 4, leaving room for the
    ''' other bar in the corner.
    ''' </summary>
    Private Sub DoEnableBoth()
        If _FormDrawBox.Height >= _FormDrawBox.ToTalHeight = True Then Exit Sub
        If _FormDrawBox.Width >= _FormDrawBox.ToTalWidth = True Then Exit Sub
        _FormDrawBox.VScrollBar1.Height = _FormDrawBox.Height - 23
        _FormDrawBox.HscrollBar1.Width = _FormDrawBox.Width - 23
        _FormDrawBox.VScrollBar1.Visible = True
        _FormDrawBox.HscrollBar1.Visible = True
    End Sub
    Private Sub DoVScrollBarMaximum()
        ' Maximum is the overflow divided by four; for example, ToTalHeight 1000 with a bar height
        ' of 396 gives 151. A negative overflow leaves the old Maximum in place.
        If _FormDrawBox.ToTalHeight - _FormDrawBox.VScrollBar1.Height < 0 = True Then Exit Sub
        _FormDrawBox.VScrollBar1.Maximum = CInt((_FormDrawBox.ToTalHeight - _FormDrawBox.VScrollBar1.Height) / 4)
    End Sub
    Private Sub DoHScrollBarMaximum()
        If _FormDrawBox.ToTalWidth - _FormDrawBox.HscrollBar1.Width < 0 = True Then Exit Sub
        _FormDrawBox.HscrollBar1.Maximum = CInt((_FormDrawBox.ToTalWidth - _FormDrawBox.HscrollBar1.Width) / 4)
    End Sub

End Class
End Namespace

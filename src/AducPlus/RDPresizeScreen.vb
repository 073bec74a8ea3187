Imports Localization
Namespace AducPlus
''' <summary>
''' Switches the remote view between its two sizing modes and keeps scroll bars and toolbar buttons
''' in step.
''' </summary>
Public Class RDPresizeScreen
    Public Sub New(ByVal sForm As FormSecond, ByVal sControl As RemoteDesktopControl)
        Me.Form = sForm
        Me.RDP = sControl
    End Sub
    Public Sub FullScreen()
        ' A failure is reported through ErrControl and not rethrown, and the steps done before it
        ' stay applied.
        Try
            '==================================================================
            Me.RDP.Sender.SendCropToSize()
            '==================================================================
            Call Me.SetScrollBars(True)
            ' Only the button for the other mode stays enabled.
            Call Me.SetToolBarVisibility(False, True)
            '==================================================================
            Me.Form.myDrawDesktop1.FullScreen()
            '==================================================================
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            Call ErrCon.FormErCon()
        End Try
    End Sub
    Public Sub CropToSize()
        Try
            '==================================================================
            Me.RDP.Sender.SendFullScreen()
            '==================================================================
            Me.Form.Height = CInt(Me.Form.Width * Me.Form.Compare)
            ' The height was set above from width times Compare, rounded by CInt to the nearest
            ' integer with ties to even. Width 1024 and Compare 0.75 give 768. Both sizes are
            ' cached after the change.
            Me.Form.IntCachedHeight = Me.Form.Height
            Me.Form.IntCachedWidth = Me.Form.Width
            '==================================================================
            Call Me.SetScrollBars(False)
            Call Me.SetToolBarVisibility(True, False)
            '==================================================================
            Me.Form.myDrawDesktop1.CropToSize()
            '==================================================================
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            Call ErrCon.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' AutoScroll is on after FullScreen and off after CropToSize.
    ''' </summary>
    Private Sub SetScrollBars(ByVal sAutoScroll As Boolean)
        '==================================================================
        Me.Form.myPanel1.AutoScroll = sAutoScroll
        '==================================================================
    End Sub
    Private Sub SetToolBarVisibility(ByVal sFullScreenEnabled As Boolean, ByVal sCropToSizeEnabled As Boolean)
        '==================================================================
        UiControls.ToolButton7.Enabled = sFullScreenEnabled
        UiControls.ToolButton8.Enabled = sCropToSizeEnabled
        '==================================================================
    End Sub
#Region " Props "
    Public Form As FormSecond
    Private RDP As RemoteDesktopControl
#End Region
End Class
End Namespace

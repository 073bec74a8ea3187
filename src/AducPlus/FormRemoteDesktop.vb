Imports Localization
Namespace AducPlus
''' <summary>
''' Opens the remote view form and sends toolbar actions to a resizer built around the current
''' control.
''' </summary>
Public Class FormRemoteDesktop
    Public Sub New(ByVal sForm As FormSecond)
        Me.Form = sForm
    End Sub
    ''' <summary>
    ''' The control must exist before the form is shown and before FullScreen or CropToSize run,
    ''' since both pass Me.Control on.
    ''' </summary>
    Public Sub LoadToForm()
        '==================================================================
        Me.StartClasses()
        Me.ShowForm()
        '==================================================================
    End Sub
    Public Sub StartClasses()
        '==================================================================
        Me.Control = New RemoteDesktopControl(Me.Form)
        Call Me.Control.Start()
        '==================================================================
    End Sub
    Private Sub ShowForm()
        '==================================================================
        Me.Form.Opacity = 0
        Me.Form.ShowInTaskbar = False
        Me.Form.Show()
        Me.Form.Refresh()
        '==================================================================
    End Sub
#Region " Toolbar Values "
    Public Sub FullScreen()
        Dim RDPresizeScreen As New RDPresizeScreen(Me.Form, Me.Control)
        Call RDPresizeScreen.FullScreen()
    End Sub
    Public Sub CropToSize()
        Dim RDPresizeScreen As New RDPresizeScreen(Me.Form, Me.Control)
        Call RDPresizeScreen.CropToSize()
    End Sub
#End Region
#Region " RibBon "
    Public Sub ReqFileSystem()
        Dim XForm As New FormSecond(Me.Form)
        Call XForm.BuildForm(PrimaryStrings.Text332)
    End Sub
#End Region
    Public Form As FormSecond
    Public Control As RemoteDesktopControl
End Class
End Namespace

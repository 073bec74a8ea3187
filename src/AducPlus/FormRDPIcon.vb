Option Strict On
Option Explicit On

Namespace AducPlus
''' <summary>
''' Gestisce l'apertura dell'icona - Manages the opening of the icon
''' </summary>
Public Class FormRDPIcon
    Sub New(ByVal sForm As Form1)
        Form = sForm
    End Sub
    Public Form As Form1
    ''' <summary>
    ''' Gestisce l'apertura dell'icona - Manages the opening of the icon
    ''' </summary>
    Public Sub Start()
        Try
            ' The RDP control is created and started before the window is shown. A throw at any
            ' step skips the rest and goes to ErrControl.
            TakeControl()
            DeleteTempTsadminExe()
            SetIcon()
            StartProgressBar()
        Catch ex As Exception
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
            Exit Sub
        Finally
            'Alla fine dello script...
            MakeIconVisible()
            If Form.Control IsNot Nothing Then MakeInvisible()
        End Try
    End Sub
    ''' <summary>
    ''' Take the control and place it on the form.
    ''' </summary>
    Private Sub TakeControl()
        Form.Control = New RDP(Form)
        Form.Control.Start()
    End Sub
    ''' <summary>
    ''' Delete Temp Tsadmin.exe
    ''' </summary>
    Private Sub DeleteTempTsadminExe()
        ' The path is built as desktop folder, backslash, then strCurrentTempFolder and
        ' strTsadminExe.
        Localization.Helpers.FilesHelper.FileDelete(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory) & Software.Chars.strBackSlash & Software.Settings.strCurrentTempFolder & Software.Settings.strTsadminExe, False)
    End Sub
    ''' <summary>
    ''' Set the parameters for the Icon
    ''' </summary>
    Private Sub SetIcon()
        Form.NotifyIcon1.Icon = My.Resources.Resource1.icon
        Form.Text = Software.Startup.strInitializationBar
        Form.Label3.Text = Software.Startup.strInitializationBar
        Form.Label4.Text = Software.Startup.strProgramVersion
        ' Show followed by Refresh paints the window before the progress message is written.
        Form.Show()
        Form.Refresh()
    End Sub
    ''' <summary>
    ''' Load the progress bar.
    ''' </summary>
    Private Sub StartProgressBar()
        Dim progress As New Form1ProgressBar
        ' Does nothing if IsRun was already set earlier in this process.
        progress.ProgressAndMessage(Software.Messages.strFrRemoteControlSessionStarting(Localization.Helpers.MustHaveHelper.CommandItems.Server))
    End Sub
    ''' <summary>
    ''' Make the icon visible.
    ''' </summary>
    Private Sub MakeIconVisible()
        Form.NotifyIcon1.Visible = True
    End Sub
    ''' <summary>
    ''' Make the form invisible.
    ''' </summary>
    Public Sub MakeInvisible()
        Form.Control.MakeInvisible()
    End Sub
End Class
End Namespace

Option Strict On
Option Explicit On
Namespace AducPlus
''' <summary>
''' Visualizza il processo principale.
''' </summary>
Public Class FormRDPprocess
    Sub New(ByVal sForm As Form1)
        Form = sForm
    End Sub
    Public Form As Form1
    ''' <summary>
    ''' It displays the code before the icon appears - Mostra il codice prima che appaia l'icona
    ''' </summary>
    Public Sub Start()
        Try
            ' SetForm runs first so the window is already hidden and the progress bar frozen
            ' before the RDP control starts.
            SetForm()
            TakeControl()
        Catch ex As Exception
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
            ' There is no Finally here, so unlike FormRDPIcon the tray icon is never made visible.
            Exit Sub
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
    ''' Set the parameters for the form.
    ''' </summary>
    Private Sub SetForm()
        ' Opacity 0 keeps the form from ever showing, and IsRun makes later progress calls do
        ' nothing.
        Form.Opacity = 0
        Form.NotifyIcon1.Icon = My.Resources.Resource1.icon
        Form.Text = Software.Startup.strInitializationBar
        Form.Label3.Text = Software.Startup.strInitializationBar
        Form.Label4.Text = Software.Startup.strProgramVersion
        Form1ProgressBar.IsRun = True
    End Sub
End Class
End Namespace

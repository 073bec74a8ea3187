Option Strict On
Option Explicit On

Namespace AducPlus
''' <summary>
''' The start form. It shows the start progress and messages, holds what every window shares (the
''' image list, the output box, the tray icon, the remote-control engine) and starts the mode that
''' MustHave reads from the command line.
''' </summary>
Public Class Form1
    Inherits Form

    Public WithEvents Button1 As Button
    Public WithEvents Button4 As Button
    Public Label3 As Label
    Public Label4 As Label
    Public ProgressBar1 As ProgressBar
    Public RichTextBox1 As RichTextBox
    Public NotifyIcon1 As NotifyIcon
    Public ImageList1 As ImageList
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The output box that the tool windows show in turn.
    ''' </summary>
    Public cOutputBox As New myOutPutBox(True)
    ''' <summary>
    ''' The main thread, named by FormPlus.
    ''' </summary>
    Public cThread As System.Threading.Thread
    ''' <summary>
    ''' True once every start check has passed.
    ''' </summary>
    Public IsOpen As Boolean
    ''' <summary>
    ''' The remote-control engine of the agent modes.
    ''' </summary>
    Public Control As RDP

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Label3 = New Label
        Me.Label4 = New Label
        Me.ProgressBar1 = New ProgressBar
        Me.RichTextBox1 = New RichTextBox
        Me.Button1 = New Button
        Me.Button4 = New Button
        Me.NotifyIcon1 = New NotifyIcon(Me.components)
        Me.ImageList1 = New ImageList(Me.components)
        Me.SuspendLayout()
        Me.Label3.Location = New Point(12, 9)
        Me.Label3.Size = New Size(460, 20)
        Me.Label4.Location = New Point(12, 32)
        Me.Label4.Size = New Size(460, 20)
        Me.ProgressBar1.Location = New Point(12, 58)
        Me.ProgressBar1.Size = New Size(460, 20)
        Me.RichTextBox1.Location = New Point(12, 86)
        Me.RichTextBox1.Size = New Size(460, 140)
        Me.RichTextBox1.ReadOnly = True
        Me.Button1.Location = New Point(12, 55)
        Me.Button1.Size = New Size(75, 25)
        Me.Button1.Visible = False
        Me.Button4.Location = New Point(397, 55)
        Me.Button4.Size = New Size(75, 25)
        Me.Button4.Visible = False
        Me.ImageList1.ColorDepth = ColorDepth.Depth32Bit
        Me.ImageList1.ImageSize = New Size(16, 16)
        Me.ClientSize = New Size(484, 238)
        Me.Controls.AddRange(New Control() {Me.Label3, Me.Label4, Me.ProgressBar1, Me.RichTextBox1, Me.Button1, Me.Button4})
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), Icon)
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Starts the tool, or one of the remote-control agent modes. The button texts are read here,
    ''' not while the form is made: they read the settings, which show their progress on this form.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Me.Button1.Text = Localization.InterfaceStrings2.strFrInterfaceOk
        Me.Button4.Text = Localization.MenuText.strFrMenuHelp
        If Localization.Helpers.MustHaveHelper.IsTool Then
            Dim plus As New FormPlus(Me)
            Me.Show()
            plus.Start()
        ElseIf Localization.Helpers.MustHaveHelper.IsIcon Then
            Dim icon As New FormRDPIcon(Me)
            icon.Start()
        ElseIf Localization.Helpers.MustHaveHelper.IsProcess Then
            Dim process As New FormRDPprocess(Me)
            process.Start()
        ElseIf Localization.Helpers.MustHaveHelper.IsService Then
            Dim service As New FormRDPservice(Me)
            service.Start()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
End Namespace

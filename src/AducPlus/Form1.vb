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
        Me.AddBlankImages()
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

    ''' <summary>
    ''' A blank image under each key the lists, trees and drawings ask the image list for: every
    ''' object kind, the disabled accounts, the profile users and groups, the event types, the
    ''' folder, rights, help and output-box keys; each also with the two prefixes that gray a list's
    ''' items while a window it opened is shown.
    ''' </summary>
    Private Sub AddBlankImages()
        Dim keys As New List(Of String)
        For Each kind As String In New String() {Localization.StringTableTwo.Message02, Localization.StringTableTwo.Message03, Localization.StringTableTwo.Message04, Localization.StringTableTwo.Message05, Localization.StringTableTwo.Message06, Localization.StringTableTwo.Message07, Localization.StringTableTwo.Message08, Localization.StringTableTwo.Message09, Localization.StringTableTwo.Message10,
                Localization.StringTableTwo.Message11, Localization.StringTableTwo.Message12, Localization.StringTableTwo.Message13, Localization.StringTableTwo.Message14, Localization.StringTableTwo.Message15, Localization.StringTableTwo.Message16, Localization.StringTableTwo.Message17, Localization.StringTableTwo.Message18, Localization.StringTableTwo.Message19, Localization.StringTableTwo.Message20,
                Localization.StringTableTwo.Message21, Localization.StringTableTwo.Message22, Localization.StringTableTwo.Message23, Localization.StringTableTwo.Message24, Localization.StringTableTwo.Message25, Localization.StringTableTwo.Message26, Localization.StringTableTwo.Message27, Localization.StringTableTwo.Message28, Localization.StringTableTwo.Message29, Localization.StringTableTwo.Message30,
                Localization.StringTableTwo.Message31, Localization.StringTableTwo.Message32, Localization.StringTableTwo.Message33, Localization.StringTableTwo.Message34, Localization.StringTableTwo.Message35, Localization.StringTableTwo.Message36, Localization.StringTableTwo.Message38, Localization.StringTableTwo.Message39, Localization.StringTableTwo.Message40,
                Localization.StringTableTwo.Message41, Localization.StringTableTwo.Message42, Localization.StringTableTwo.Message43, Localization.StringTableTwo.Message44, Localization.StringTableTwo.Message45, Localization.StringTableTwo.Message46, Localization.StringTableTwo.Message47, Localization.StringTableTwo.Message48, Localization.StringTableTwo.Message49, Localization.StringTableTwo.Message50,
                Localization.StringTableTwo.Message51, Localization.StringTableTwo.Message52, Localization.StringTableTwo.Message53, Localization.StringTableTwo.Message54, Localization.StringTableTwo.Message55, Localization.StringTableTwo.Message56, Localization.StringTableTwo.Message57, Localization.StringTableTwo.Message58, Localization.StringTableTwo.Message59, Localization.StringTableTwo.Message60,
                Localization.StringTableTwo.Message61, Localization.StringTableTwo.Message62, Localization.StringTableTwo.Message63, Localization.StringTableTwo.Message64, Localization.StringTableTwo.Message65, Localization.StringTableTwo.Message66, Localization.StringTableTwo.Message67, Localization.StringTableTwo.Message68, Localization.StringTableTwo.Message69, Localization.StringTableTwo.Message70,
                Localization.StringTableTwo.Message71, Localization.StringTableTwo.Message72, Localization.StringTableTwo.Message73, Localization.StringTableTwo.Message74, Localization.StringTableTwo.Message75, Localization.StringTableTwo.Message77, Localization.StringTableTwo.Message78, Localization.StringTableTwo.Message79, Localization.StringTableTwo.Message81}
            keys.Add(kind & Localization.SecondaryStrings.Text001)
        Next
        For Each account As String In New String() {Localization.StringTableTwo.Message02, Localization.StringTableTwo.Message04, Localization.StringTableTwo.Message63}
            keys.Add(Localization.StringResources2.DisabledPrefix & account & Localization.SecondaryStrings.Text001)
        Next
        For Each profile As String In New String() {Localization.StringTableTwo.Message02 & Localization.SecondaryStrings.Text001, Localization.StringResources2.DisabledPrefix & Localization.StringTableTwo.Message02 & Localization.SecondaryStrings.Text001, Localization.StringTableTwo.Message03 & Localization.SecondaryStrings.Text001, Localization.SecondaryStrings.Text011}
            keys.Add(Localization.SecondaryStrings.Text004 & profile)
        Next
        For Each entryType As String In [Enum].GetNames(GetType(EventLogEntryType))
            keys.Add(entryType & Localization.StringTableTwo.Message35 & Localization.SecondaryStrings.Text001)
        Next
        keys.AddRange(New String() {Localization.SecondaryStrings.Text005, Localization.SecondaryStrings.Text006, Localization.SecondaryStrings.Text007, Localization.SecondaryStrings.Text011, Localization.SecondaryStrings.Text012, Localization.SecondaryStrings.Text013, Localization.SecondaryStrings.Text014, Localization.SecondaryStrings.Text015, Localization.SecondaryStrings.Text016,
            Localization.SecondaryStrings.Text017, Localization.SecondaryStrings.Text018, Localization.SecondaryStrings.Text019, Localization.SecondaryStrings.Text020, Localization.SecondaryStrings.Text021, Localization.SecondaryStrings.Text022, Localization.SecondaryStrings.Text023, Localization.SecondaryStrings.Text024, Localization.SecondaryStrings.Text025,
            Localization.SecondaryStrings.Text026, Localization.SecondaryStrings.Text027, Localization.SecondaryStrings.Text028, Localization.SecondaryStrings.Text029, Localization.SecondaryStrings.Text030, Localization.SecondaryStrings.Text031,
            AppStrings.LinkStrings.Link1, AppStrings.LinkStrings.Link2, AppStrings.LinkStrings.Link3, Localization.ConfigTexts.ConfigTextTwelve.ToLower(System.Globalization.CultureInfo.CurrentCulture)})
        Dim blank As New Bitmap(16, 16)
        For Each key As String In keys
            For Each prefix As String In New String() {String.Empty, Localization.SecondaryStrings.Text002, Localization.SecondaryStrings.Text003}
                If Not Me.ImageList1.Images.ContainsKey(prefix & key) Then Me.ImageList1.Images.Add(prefix & key, blank)
            Next
        Next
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

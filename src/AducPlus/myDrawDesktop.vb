Imports Localization

Namespace AducPlus
''' <summary>
''' User control that paints the remote screen and turns local keys and mouse input into queued send
''' items. Nothing is painted or queued until IsReady returns True.
''' </summary>
Public Class myDrawDesktop

    Public FScs As New BuildControl(Me)
    Public Builder As BuildControl = FScs
    Public EventPaint As New DrawDesktopPaint(Me)

    Public Image As Image
    Public CachedImage As Bitmap
    Public Pointer As Point
    Public DefaultIsSet As Boolean
    Public IsMouse As Boolean
    Public IsCropToSize As Boolean
    Public CursorImage As Bitmap
    Private IsImageSet As Boolean
    Public ImageSize As Size
    ''' <summary>
    ''' Scale from remote pixels to control pixels, where 1 means full size. Pointer positions are
    ''' multiplied by it when drawn and divided by it when sent.
    ''' </summary>
    Public PointerOffsetX As Double = 1
    Public PointerOffsetY As Double = 1

    Private IsControlPressed As Boolean
    Private IsShiftPressed As Boolean
    Private IsAltPressed As Boolean
    Private IsWinkeyPressed As Boolean

    Private form_ As FormSecond
    Private rdp_ As RemoteDesktopControl

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnPaint(ByVal sE As  _
                                    PaintEventArgs)

        ' The size setup after painting needs Image, which IsReady has just confirmed is set.
        If Not (Me.IsReady) Then Exit Sub
        EventPaint.OnPaint(sE)
        Me.SetDefaultSize()
    End Sub

    ''' <summary>
    ''' Runs only once, on the first ready paint. The form may then grow no larger than the image
    ''' plus 16 pixels of width and 65 of height.
    ''' </summary>
    Private Sub SetDefaultSize()

        If (DefaultIsSet) Then Exit Sub
        DefaultIsSet = True

        Me.Size = Image.Size
        ImageSize = Image.Size

        Form.MaximumSize = New Size(Image.Size.Width + 16, Image.Size.Height + 65)
        UiControls.ToolButton8.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the remote screen at 1:1. Resetting both offsets to 1 makes sent coordinates equal
    ''' control coordinates, and the cursor bitmap is used unscaled.
    ''' </summary>
    Public Sub FullScreen()

        Try

            IsCropToSize = False
            Me.Size = Image.Size
            ImageSize = Image.Size

            PointerOffsetX = 1
            PointerOffsetY = 1
            CursorImage = My.Resources.Resource1.cursor.ToBitmap
            Invalidate()

        Catch ex As Exception

            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Stretches the image to the panel. For example, a 800x600 panel over a 1600x1200 image gives
    ''' offsets of 0.5. A click at (100, 50) is then sent as (200, 100), and the cursor is drawn at
    ''' half size.
    ''' </summary>
    Public Sub CropToSize()

        Try

            IsCropToSize = True
            Me.Size = Form.myPanel1.Size
            ImageSize = Form.myPanel1.Size

            PointerOffsetX = ImageSize.Width / Image.Width
            PointerOffsetY = ImageSize.Height / Image.Height
            CursorImage = New Bitmap(My.Resources.Resource1.cursor.ToBitmap, _
            PointerOffsetX * My.Resources.Resource1.cursor.ToBitmap.Width, _
            PointerOffsetY * My.Resources.Resource1.cursor.ToBitmap.Height)
            Invalidate()

        Catch ex As Exception

            Dim er As New ErrControl(ex)
            er.FormErCon()

        End Try
    End Sub

    ''' <summary>
    ''' Certain characters are replaced by key tokens, and every other character is sent as itself.
    ''' The current modifier flags go with each key, so the remote side can combine them.
    ''' </summary>
    Private Sub OnKeyPress(ByVal source As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress
        If Not (Me.IsReady) Then Exit Sub
        If e.Handled Then Exit Sub
        Dim key As String = String.Empty

        If e.KeyChar = StringTable.kio Then
            key = StringTable.DecodeText236934Len8
        ElseIf e.KeyChar = StringTable.kip Then
            key = StringTable.DecodeText236450Len8
        ElseIf e.KeyChar = StringTable.kjd Then
            key = StringTable.DecodeText236262Len8
        ElseIf e.KeyChar = StringTable.kjf Then
            key = StringTable.DecodeText236068Len8
        ElseIf e.KeyChar = StringTable.DecodeText235952Len2 Then
            key = StringTable.DecodeText235884Len8
        ElseIf e.KeyChar = StringTable.kjc Then
            key = StringTable.DecodeText235548Len8
        ElseIf e.KeyChar = StringTable.vgz Then
            key = StringTable.DecodeText226732Len8
        ElseIf e.KeyChar = StringTable.kiu Then
            key = StringTable.DecodeText226370Len8
        Else
            key = e.KeyChar.ToString
        End If

        Sender.SendKeyQueueArray.Add(New SendData(New _
        AddKeyData(Control.ReceivedEncryptor.Encrypt(key), _
        IsControlPressed, IsShiftPressed, IsAltPressed, IsWinkeyPressed)))
    End Sub

    ''' <summary>
    ''' Only records modifier state. These flags are attached to every key, click and wheel item
    ''' queued afterward.
    ''' </summary>
    Private Sub OnKeyDown(ByVal source As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        If Not (Me.IsReady) Then Exit Sub

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.ControlKey
                IsControlPressed = True
            Case System.Windows.Forms.Keys.ShiftKey
                IsShiftPressed = True
            Case System.Windows.Forms.Keys.Menu
                IsAltPressed = True

        End Select
    End Sub

    ''' <summary>
    ''' Special keys are sent on release, not on press. Modifier releases only clear their flag and
    ''' queue nothing.
    ''' </summary>
    Private Sub OnKeyUp(ByVal source As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp

        If Not (Me.IsReady) Then Exit Sub
        Dim key As String = String.Empty

        Select Case e.KeyCode

            Case System.Windows.Forms.Keys.ControlKey
                IsControlPressed = False

            Case System.Windows.Forms.Keys.ShiftKey
                IsShiftPressed = False

            Case System.Windows.Forms.Keys.Menu
                IsAltPressed = False

            Case System.Windows.Forms.Keys.LWin
                IsWinkeyPressed = False

            Case System.Windows.Forms.Keys.RWin
                IsWinkeyPressed = False

            Case System.Windows.Forms.Keys.Right
                e.Handled = True
                key = StringTable.vqu

            Case System.Windows.Forms.Keys.Left
                e.Handled = True
                key = StringTable.vqv

            Case System.Windows.Forms.Keys.Up
                e.Handled = True
                key = StringTable.vqw

            Case System.Windows.Forms.Keys.Down
                e.Handled = True
                key = StringTable.vqx

            Case System.Windows.Forms.Keys.Back
                e.Handled = True
                key = StringTable.vqy

            Case System.Windows.Forms.Keys.Capital
                e.Handled = True
                key = StringTable.vqz

            Case System.Windows.Forms.Keys.Delete
                e.Handled = True
                key = StringTable.vra

            Case System.Windows.Forms.Keys.End
                e.Handled = True
                key = StringTable.vrb

            Case System.Windows.Forms.Keys.Escape
                e.Handled = True
                key = StringTable.vrc

            Case System.Windows.Forms.Keys.Help
                e.Handled = True
                key = StringTable.vrd

            Case System.Windows.Forms.Keys.Home
                e.Handled = True
                key = StringTable.vre

            Case System.Windows.Forms.Keys.Insert
                e.Handled = True
                key = StringTable.vrf

            Case System.Windows.Forms.Keys.NumLock
                e.Handled = True
                key = StringTable.vrg

            Case System.Windows.Forms.Keys.PageDown
                e.Handled = True
                key = StringTable.vrh

            Case System.Windows.Forms.Keys.PageUp
                e.Handled = True
                key = StringTable.vri

            Case System.Windows.Forms.Keys.Scroll
                e.Handled = True
                key = StringTable.vrj

            Case System.Windows.Forms.Keys.Tab
                e.Handled = True
                key = StringTable.vrk

            Case System.Windows.Forms.Keys.F1
                e.Handled = True
                key = StringTable.vrl

            Case System.Windows.Forms.Keys.F2
                e.Handled = True
                key = StringTable.vrm

            Case System.Windows.Forms.Keys.F3
                e.Handled = True
                key = StringTable.vrn

            Case System.Windows.Forms.Keys.F4
                e.Handled = True
                key = StringTable.vro

            Case System.Windows.Forms.Keys.F5
                e.Handled = True
                key = StringTable.vrp

            Case System.Windows.Forms.Keys.F6
                e.Handled = True
                key = StringTable.vrq

            Case System.Windows.Forms.Keys.F7
                e.Handled = True
                key = StringTable.vrr

            Case System.Windows.Forms.Keys.F8
                e.Handled = True
                key = StringTable.vrs

            Case System.Windows.Forms.Keys.F9
                e.Handled = True
                key = StringTable.vrt

            Case System.Windows.Forms.Keys.F10
                e.Handled = True
                key = StringTable.vru

            Case System.Windows.Forms.Keys.F11
                e.Handled = True
                key = StringTable.vrv

            Case System.Windows.Forms.Keys.F12
                e.Handled = True
                key = StringTable.vrw

            Case System.Windows.Forms.Keys.F13
                e.Handled = True
                key = StringTable.DecodeText229812Len8

            Case System.Windows.Forms.Keys.F14
                e.Handled = True
                key = StringTable.DecodeText229588Len8

            Case System.Windows.Forms.Keys.F15
                e.Handled = True
                key = StringTable.DecodeText229112Len8

            Case System.Windows.Forms.Keys.F16
                e.Handled = True
                key = StringTable.DecodeText224774Len8
        End Select
        ' Handled also marks that a token was chosen. A new case that does not set it has its key
        ' dropped.
        If (e.Handled) Then
            Sender.SendKeyQueueArray.Add(New SendData(New _
            AddKeyData(Control.ReceivedEncryptor.Encrypt(key), _
            IsControlPressed, IsShiftPressed, IsAltPressed, IsWinkeyPressed)))
        End If
    End Sub

    ''' <summary>
    ''' Moves are converted back to remote pixels before queueing.
    ''' </summary>
    Private Sub OnMouseMove(ByVal source As Object, ByVal e As MouseEventArgs) Handles Me.MouseMove
        If Not (Me.IsReady) Then Exit Sub

        Sender.SendMoveQueueArray.Add(New SendData(CalculateX(e.X), CalculateY(e.Y)))
    End Sub

    ''' <summary>
    ''' The left button sets the first flag. Any other button, including the middle one, sets the
    ''' third.
    ''' </summary>
    Private Sub OnMouseDown(ByVal source As Object, ByVal e As MouseEventArgs) Handles Me.MouseDown
        If Not (Me.IsReady) Then Exit Sub

        If e.Button = MouseButtons.Left Then

            Sender.SendClickQueueArray.Add(New SendData(New AddMouseData(IsControlPressed, _
                IsShiftPressed, IsAltPressed, IsWinkeyPressed), True, False, False, False, False, False, CalculateX(e.X), CalculateY(e.Y)))

        Else

            Sender.SendClickQueueArray.Add(New SendData(New AddMouseData(IsControlPressed, _
                IsShiftPressed, IsAltPressed, IsWinkeyPressed), False, False, True, False, False, False, CalculateX(e.X), CalculateY(e.Y)))

        End If
    End Sub

    ''' <summary>
    ''' The left button sets the second flag. Any other button sets the fourth.
    ''' </summary>
    Private Sub OnMouseUp(ByVal source As Object, ByVal e As MouseEventArgs) Handles Me.MouseUp

        If Not (Me.IsReady) Then Exit Sub
        If e.Button = MouseButtons.Left Then

            Sender.SendClickQueueArray.Add(New SendData(New AddMouseData(IsControlPressed, _
            IsShiftPressed, IsAltPressed, IsWinkeyPressed), False, True, False, False, False, False, CalculateX(e.X), CalculateY(e.Y)))

        Else

            Sender.SendClickQueueArray.Add(New SendData(New AddMouseData(IsControlPressed, _
                IsShiftPressed, IsAltPressed, IsWinkeyPressed), False, False, False, True, False, False, CalculateX(e.X), CalculateY(e.Y)))

        End If
    End Sub

    ''' <summary>
    ''' A negative delta sets the last flag. Any other delta, including zero, sets the fifth.
    ''' </summary>
    Private Sub OnMouseWheel(ByVal source As Object, ByVal e As MouseEventArgs) Handles Me.MouseWheel
        If Not (Me.IsReady) Then Exit Sub

        If e.Delta < 0 Then
            Sender.SendScrollQueueArray.Add(New SendData(New AddMouseData(IsControlPressed, _
            IsShiftPressed, IsAltPressed, IsWinkeyPressed), False, False, False, False, False, True, CalculateX(e.X), CalculateY(e.Y)))

        Else
            Sender.SendScrollQueueArray.Add(New SendData(New AddMouseData(IsControlPressed, _
            IsShiftPressed, IsAltPressed, IsWinkeyPressed), False, False, False, False, True, False, CalculateX(e.X), CalculateY(e.Y)))

        End If
    End Sub

    ''' <summary>
    ''' Divides by the scale and converts to Integer with VB rounding. With an offset of 0.75, X =
    ''' 10 gives 13.33, which is sent as 13.
    ''' </summary>
    Private Function CalculateX(ByVal X As Int32) As Integer
        Return (1 / PointerOffsetX * X)
    End Function

    Private Function CalculateY(ByVal Y As Int32) As Integer
        Return (1 / PointerOffsetY * Y)
    End Function

    Public ReadOnly Property Sender() As Sender
        Get
            Return Control.Sender
        End Get
    End Property
    ''' <summary>
    ''' Cached after the first successful lookup. FindForm returns Nothing until the control sits on
    ''' a form, so the lookup repeats until then. The hosting form must be a FormSecond.
    ''' </summary>
    Public Property Form() As FormSecond
        Get
            If form_ Is Nothing Then
                form_ = Me.FindForm()
            End If
            Return form_
        End Get
        Set(ByVal Value As FormSecond)
            form_ = Value
        End Set
    End Property
    ''' <summary>
    ''' Cached on first access. It reads Form without a check, which is why IsReady tests Form
    ''' before Sender.
    ''' </summary>
    Public ReadOnly Property Control() As RemoteDesktopControl
        Get
            If rdp_ Is Nothing Then
                rdp_ = Form.FormRemoteDesktop.Control
            End If
            Return rdp_
        End Get
    End Property
    ''' <summary>
    ''' Returns False when the form, image or sender is missing. The first True result triggers
    ''' SetReady.
    ''' </summary>
    Private Function IsReady() As Boolean

        If Form Is Nothing Then Exit Function
        If Image Is Nothing Then Exit Function
        If Sender Is Nothing Then Exit Function
        SetReady()
        Return True
    End Function

    ''' <summary>
    ''' One-time reveal on the first ready call. It closes the asking form and shows the main form
    ''' in the taskbar.
    ''' </summary>
    Private Sub SetReady()
        If IsImageSet Then Exit Sub
        IsImageSet = True
        Form.AskingForm.Close()
        ImageSize = Image.Size
        Form.ShowInTaskbar = True
        Form.Opacity = 100
    End Sub
End Class
''' <summary>
''' Paint helper. It holds the PaintEventArgs only for the length of one OnPaint call.
''' </summary>
Public Class DrawDesktopPaint

    Private mySDrawBox As myDrawDesktop
    Private e_ As PaintEventArgs

    Public Sub New(ByVal sDrawBox As  _
                   myDrawDesktop)

        MyBase.New()
        mySDrawBox = sDrawBox
    End Sub

    Public Sub OnPaint(ByVal sE As PaintEventArgs)


        Try

            e_ = sE
            ' Favours speed over quality when the frame is scaled.
            e_.Graphics.CompositingQuality = System.Drawing.Drawing2D.CompositingQuality.HighSpeed
            e_.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighSpeed
            e_.Graphics.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.Low

            ' The order matters: the image is drawn first so the pointer appears on top of it.
            DrawImage()    'Draw the RDP image
            DrawPointer() 'Draws the mouse pointer based on selected boolean

        Catch ex As Exception

            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Passing ImageSize makes the image stretch to the panel in crop mode.
    ''' </summary>
    Private Sub DrawImage()
        'have to specify width and  high [size]
        e_.Graphics.DrawImage(mySDrawBox.Image, 0, 0, mySDrawBox.ImageSize.Width, mySDrawBox.ImageSize.Height)
    End Sub

    ''' <summary>
    ''' Pointer holds remote coordinates. Multiplying them by the offsets places the cursor on the
    ''' scaled image.
    ''' </summary>
    Private Sub DrawPointer()

        If Not (mySDrawBox.IsMouse) Then Exit Sub
        e_.Graphics.DrawImage(mySDrawBox.CursorImage, _
                              CInt(mySDrawBox.PointerOffsetX * mySDrawBox.Pointer.X), _
                              CInt(mySDrawBox.PointerOffsetY * mySDrawBox.Pointer.Y))
    End Sub
End Class
End Namespace

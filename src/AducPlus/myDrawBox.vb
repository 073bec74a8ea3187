' Hosts a diagram of memberships drawn as items, connecting lines and columns, and passes mouse,
' key, drag and resize events to handler objects that each receive this control. Layout data is
' pulled on demand through read-only properties chained into helpers: memberships feed the items,
' items feed the lines and columns, columns feed the median and count, and the count feeds the
' extra width. The median, total and membership helpers compute only once, so RefreshMe swaps in
' fresh helpers before repainting. Every handler does nothing until the control sits in a form.
Imports System
Imports Microsoft.VisualBasic
Imports System.Collections
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Diagnostics.Debug
Imports System.Threading.Thread

Imports System.Globalization.CultureInfo
Imports AducPlus.ControlChars
Imports AducPlus.stringfunctions
Imports AducPlus.clsAducPlus

Namespace AducPlus
Public Class myDrawBox

    Public ControlBuilder As New BuildControl(Me)

    ''' <summary>
    ''' Selection lists are public so the handler objects can share them. RefreshMe leaves them
    ''' untouched.
    ''' </summary>
    Public SelectedItems As New ArrayList
    Public SelectedLines As New ArrayList

    ''' <summary>
    ''' The mouse-down and drag-drop handlers are public so that other code can call them directly.
    ''' The rest are reached only through the event subs below.
    ''' </summary>
    Public EventMouseDown As New DrawBoxEventMouseDown(Me)
    Public EventDragDrop As New DrawBoxEventDragDrop(Me)
    Private aEventMouseUp As New DrawBoxEventMousUp(Me)
    Private aEventDoubleClick As New DrawBoxEventDoubleClick(Me)
    Private aEventResize As New DrawBoxEventResize(Me)
    Private aEventMouseWheel As New DrawBoxEventMouseWheel(Me)
    Private aEventKeyDown As New DrawBoxEventKeyDown(Me)
    Private aEventKeyup As New DrawBoxEventKeyUp(Me)
    Private aEventMouseMove As New DrawBoxEventMouseMove(Me)
    Private aEventDragOver As New DrawBoxEventDragOver(Me)

    ''' <summary>
    ''' RefreshMe clears both of these input flags, and a completed mouse click clears IsMouseDown.
    ''' </summary>
    Public IsControlPressed As Boolean
    Public IsMouseDown As Boolean

    ''' <summary>
    ''' These helpers are read through their default indexed properties. Replacing them is the only
    ''' way to discard the values held by those helpers that compute once.
    ''' </summary>
    Public GetItems As New DrawGetItems()
    Public GetLines As New DrawGetLines()
    Private aGetMemberShips As New DrawGetMemberShips
    Private aGetColumns As New DrawGetColumns
    Private aGetMedian As New DrawGetMedian
    Private aGetExtraWidth As New DrawGetExtraWidth
    Private aGetDistanceNumber As New DrawGetDistanceNumber
    Private aGetTotalHeight As New DrawGetTotalHeight
    Private aGetTotalWidth As New DrawGetTotalWidth

    Public DrawnMembership As New GetDrawnMembership(Me)
    Public DrawnLine As New GetDrawnLine(Me)

    ''' <summary>
    ''' Holds the hosting form, filled lazily by the Form property or set directly.
    ''' </summary>
    Private aForm As FormSecond

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Rebuilds the diagram from scratch. New helpers drop the cached results, and SetColumns then
    ''' reads ArrColumns at the current scroll offsets, which makes the property chain compute
    ''' again. Refresh then raises OnPaint. The wait cursor is restored in Finally even when an
    ''' error is shown.
    ''' </summary>
    Public Sub RefreshMe()
        Try
            Me.Cursor = Cursors.WaitCursor

            Me.GetItems = New DrawGetItems()
            Me.aGetMemberShips = New DrawGetMemberShips
            Me.GetLines = New DrawGetLines()

            Me.aGetColumns = New DrawGetColumns
            Me.aGetMedian = New DrawGetMedian
            Me.aGetExtraWidth = New DrawGetExtraWidth
            Me.aGetDistanceNumber = New DrawGetDistanceNumber
            Me.aGetTotalHeight = New DrawGetTotalHeight
            Me.aGetTotalWidth = New DrawGetTotalWidth

            Me.IsControlPressed = False
            Me.IsMouseDown = False

            SetColumns(Me.OffSetX, Me.OffSetY)

            Me.Refresh()
        Catch ex As Exception
            Dim aForm As New ErrControl(ex)
            aForm.FormErCon()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same layout that each paint recomputes from the scroll offsets. A change to the
    ''' start of 30 or to the spacing has to be made in both places, or columns shift between a
    ''' refresh and the next paint.
    ''' </summary>
    Public Sub SetColumns(ByVal sIntOffSetX As Integer, ByVal sIntOffSetY As Integer)
        If ArrColumns Is Nothing Then Exit Sub
        Dim aCurrentStartx As Integer = 30
        For Each aColumn As DrawColumn In ArrColumns
            aColumn.Coordinates(sIntOffSetX, sIntOffSetY, aCurrentStartx, Me.Median)
            aCurrentStartx = aCurrentStartx + aColumn.Width + Me.ExtraWidth
        Next
    End Sub
    ''' <summary>
    ''' Selects the drawn item whose AdsPath matches the list item by replaying a left mouse-down on
    ''' it. Both paths are lowercased in the current culture before comparing. Only the first match
    ''' is used, and nothing happens when none matches.
    ''' </summary>
    Public Sub ItemClick(ByVal sItem As myListViewItem)
        For Each aItem As DrawAddMembership In ArrDrawItems
            If aItem.lItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = sItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Dim aEventMouseMembershipDown As New DrawBoxEventMousedown_Membership(Me)
                aEventMouseMembershipDown.Down(aItem, MouseButtons.Left)
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns at once when there is no line. Otherwise it opens a new FormSecond based on the
    ''' hosting form and built with the localized Text314 string.
    ''' </summary>
    Public Sub LineProps(ByVal sLine As DrawLine)
        If sLine Is Nothing Then Exit Sub
        Dim aEventMouseMembershipDown As New FormSecond(Me.Form)
        aEventMouseMembershipDown.BuildForm(Localization.PrimaryStrings.Text314)
    End Sub
    ''' <summary>
    ''' Passes the asking form of sForm and the save-as-is flag to SaveDrawboxToBitmap, whose ToFile
    ''' performs the write.
    ''' </summary>
    Public Sub SaveToBitmap(ByVal sForm As FormSecond, ByVal sBoolSaveAsIs As Boolean)
        Dim aEventSaveToBitmap As New SaveDrawboxToBitmap(sForm.AskingForm, sBoolSaveAsIs)
        aEventSaveToBitmap.ToFile()
    End Sub

    '*************************************************************
    '**** events 
    Protected Overrides Sub OnPaint(ByVal sE As PaintEventArgs)
        ' Painting waits for a hosting form because the items and memberships are read from Form.
        ' Each paint uses a fresh DrawBoxPaint.
        If Me.Form Is Nothing Then Exit Sub

        Dim aPaint As New DrawBoxPaint(Me)
        aPaint.OnPaint(sE)
    End Sub
    Private Sub Event_Mousedown(ByVal sender As Object, ByVal sE As MouseEventArgs) Handles MyBase.MouseDown
        If Me.Form Is Nothing Then Exit Sub
        EventMouseDown.Down(sE.Button)
    End Sub
    Private Sub Event_MouseClick(ByVal sender As Object, ByVal sE As MouseEventArgs) Handles MyBase.MouseClick
        If Me.Form Is Nothing Then Exit Sub
        ' A completed click ends the pressed state.
        Me.IsMouseDown = False
    End Sub

    Private Sub Event_MouseMove(ByVal sender As Object, ByVal sE As MouseEventArgs) Handles MyBase.MouseMove
        If Me.Form Is Nothing Then Exit Sub
        aEventMouseMove.DoEvent(sE)
    End Sub
    Private Sub Event_DragOver(ByVal sender As Object, ByVal sE As DragEventArgs) Handles MyBase.DragOver
        If Me.Form Is Nothing Then Exit Sub
        aEventDragOver.DoEvent(sE)
    End Sub
    Private Sub Event_DragDrop(ByVal sender As Object, ByVal sE As DragEventArgs) Handles MyBase.DragDrop
        If Me.Form Is Nothing Then Exit Sub
        EventDragDrop.DoEvent(sE)
    End Sub
    Private Sub Event_MouseUp(ByVal sender As Object, ByVal sE As MouseEventArgs) Handles MyBase.MouseUp
        If Me.Form Is Nothing Then Exit Sub
        aEventMouseUp.DoEvent(sE)
    End Sub
    Private Sub Event_DoubleClick(ByVal sender As Object, ByVal sE As EventArgs) Handles MyBase.DoubleClick
        If Me.Form Is Nothing Then Exit Sub
        aEventDoubleClick.DoEvent(sE)
    End Sub
    Private Sub Event_Resize(ByVal sender As Object, ByVal sE As EventArgs) Handles MyBase.Resize
        If Me.Form Is Nothing Then Exit Sub
        aEventResize.DoEvent()
    End Sub
    Private Sub Event_MouseWheel(ByVal sender As Object, ByVal sE As MouseEventArgs) Handles MyBase.MouseWheel
        If Me.Form Is Nothing Then Exit Sub
        aEventMouseWheel.DoEvent(sE)
    End Sub
    Private Sub Event_KeyDown(ByVal sender As Object, ByVal sE As KeyEventArgs) Handles MyBase.KeyDown
        If Me.Form Is Nothing Then Exit Sub
        aEventKeyDown.DoEvent(sE)
    End Sub
    Private Sub Event_KeyUp(ByVal sender As Object, ByVal sE As KeyEventArgs) Handles MyBase.KeyUp
        If Me.Form Is Nothing Then Exit Sub
        aEventKeyup.DoEvent(sE)
    End Sub

    '*****************************************************
    '**** classproperties
    Public ReadOnly Property ArrColumns() As ArrayList
        Get
            ' Both the distance number and the drawn items are read on every access and passed to
            ' the columns helper.
            Return Me.aGetColumns(DistanceNumber, Me.ArrDrawItems())
        End Get
    End Property
    Public ReadOnly Property ArrDrawLines() As ArrayList
        Get
            Return Me.GetLines(Me.ArrDrawItems)
        End Get
    End Property
    ''' <summary>
    ''' Items are built from the hosting form together with the memberships helper, so they rest on
    ''' the same membership query as ArrEffMemberships.
    ''' </summary>
    Public ReadOnly Property ArrDrawItems() As ArrayList
        Get
            Return Me.GetItems(Me.Form, Me.aGetMemberShips)
        End Get
    End Property
    ''' <summary>
    ''' The memberships helper queries on its first read and keeps that list until RefreshMe
    ''' replaces it.
    ''' </summary>
    Public ReadOnly Property ArrEffMemberships() As ArrayList
        Get
            Return Me.aGetMemberShips(Me.Form)
        End Get
    End Property
    ''' <summary>
    ''' Both totals are measured over the drawn items, and painting compares them with the control
    ''' size to decide on the corner square.
    ''' </summary>
    Public ReadOnly Property ToTalHeight() As Integer
        Get
            Return Me.aGetTotalHeight(Me)
        End Get
    End Property
    Public ReadOnly Property ToTalWidth() As Integer
        Get
            Return Me.aGetTotalWidth(Me)
        End Get
    End Property

    ''' <summary>
    ''' This is the largest median over all columns, computed once per refresh.
    ''' </summary>
    Public ReadOnly Property Median() As Integer
        Get
            Return Me.aGetMedian(Me.ArrColumns())
        End Get
    End Property
    ''' <summary>
    ''' Extra spacing added between columns, derived from the number of columns.
    ''' </summary>
    Public ReadOnly Property ExtraWidth() As Integer
        Get
            Return Me.aGetExtraWidth(Me.ColumnCount)
        End Get
    End Property
    Public ReadOnly Property DistanceNumber() As Integer
        Get
            Return Me.aGetDistanceNumber(Me.ArrEffMemberships)
        End Get
    End Property
    Public ReadOnly Property ColumnCount() As Integer
        Get
            Return Me.ArrColumns.Count
        End Get
    End Property
    ''' <summary>
    ''' Scroll offsets come from the scroll bar controls and shift every column in SetColumns and in
    ''' painting.
    ''' </summary>
    Public ReadOnly Property OffSetX() As Integer
        Get
            Return Me.HscrollBar1.OffSetX
        End Get
    End Property
    Public ReadOnly Property OffSetY() As Integer
        Get
            Return Me.VScrollBar1.OffSetY
        End Get
    End Property

    ''' <summary>
    ''' Resolves the hosting form on first use through FindForm. The result stays Nothing while the
    ''' control has no form, which keeps all event handlers inactive, and CType throws if the form
    ''' is not a FormSecond. The setter lets callers supply the form directly.
    ''' </summary>
    Public Property Form() As FormSecond
        Get
            If Me.aForm Is Nothing Then
                Me.aForm = CType(Me.FindForm, FormSecond)
            End If
            Return Me.aForm
        End Get
        Set(ByVal Value As FormSecond)
            Me.aForm = Value
        End Set
    End Property


End Class
End Namespace

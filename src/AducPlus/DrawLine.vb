' Draws one connector line between two DrawAddMembership items, from the middle of GroupFrom to
' the middle of GroupTo's image. The constructor also links the two items' lItem objects, so
' creating a line changes GroupTo's state. Paint stores the paint arguments and draws with a
' cached Pen. That pen's colour and width depend on GroupTo's red or orange state and on
' IsSelected. SetLineWidth drops the pen so the next paint rebuilds it.
Imports AducPlus

Namespace AducPlus
Public Class DrawLine
    Public GroupFrom As DrawAddMembership
    Public GroupTo As DrawAddMembership
    Public PaintArgs As Windows.Forms.PaintEventArgs
    Public IsSelected As Boolean
    Private CachedPen As Pen
    Private Slopevalue As Double
    Private IntPaintWidth As Integer

    Public Sub New(ByVal sGroupFrom As DrawAddMembership, ByVal sGroupTo As DrawAddMembership)
        GroupFrom = sGroupFrom
        GroupTo = sGroupTo
        GroupTo.lItem.GroupFrom = GroupFrom.lItem
    End Sub

    Public Sub Paint(ByVal sE As Windows.Forms.PaintEventArgs)
        Try
            PaintArgs = sE
            DrawLine()
        Catch ex As Exception
            Dim c As New ErrControl(ex)
            c.FormErCon()
        End Try
    End Sub

    Private Sub DrawLine()
        PaintArgs.Graphics.DrawLine(Pen, LocX1, LocY1, LocX2, LocY2)
    End Sub

    Public Sub SetLineWidth(ByVal sIsSelected As Boolean)
        IsSelected = sIsSelected
        ' This is the only place the cached pen is replaced, so a change in GroupTo's red or
        ' orange state shows only after this is called.
        If CachedPen IsNot Nothing Then CachedPen.Dispose()
        CachedPen = Nothing
    End Sub

    Public ReadOnly Property Pen() As Pen
        Get
            If CachedPen Is Nothing Then
                ' Red wins over orange, and both ignore selection for colour, though not for
                ' width.
                If GroupTo.IsRed Then
                    CachedPen = New Pen(Color.Red, PaintWidth)
                ElseIf GroupTo.IsOrange Then
                    CachedPen = New Pen(Color.Orange, PaintWidth)
                Else
                    If IsSelected Then
                        CachedPen = New Pen(Color.DarkGray, PaintWidth)
                    Else
                        CachedPen = New Pen(Color.LightGray, PaintWidth)
                    End If
                End If
            End If
            Return CachedPen
        End Get
    End Property

    Public ReadOnly Property LocX1() As Integer
        Get
            Return GroupFrom.LocMiddleX
        End Get
    End Property

    Public ReadOnly Property LocY1() As Integer
        Get
            Return GroupFrom.LocMiddleY
        End Get
    End Property

    Public ReadOnly Property LocX2() As Integer
        Get
            Return GroupTo.LocMiddleImageX
        End Get
    End Property

    Public ReadOnly Property LocY2() As Integer
        Get
            Return GroupTo.LocMiddleImageY
        End Get
    End Property

    Public ReadOnly Property Slope() As Double
        Get
            If Slopevalue = 0 Then
                ' Example: from (10, 20) to (30, 60) gives 40 / 20 = 2. The integers convert to
                ' Double for /, so a vertical line gives infinity rather than an exception. A
                ' slope of 0 is recomputed on every read, because 0 marks the cache as empty.
                Slopevalue = (LocY2 - LocY1) / (LocX2 - LocX1)
            End If
            Return Slopevalue
        End Get
    End Property

    Public ReadOnly Property StartPoint() As Point
        Get
            Return New Point(LocX1, LocY1)
        End Get
    End Property

    Public ReadOnly Property EndPoint() As Point
        Get
            Return New Point(LocX2, LocY2)
        End Get
    End Property

    Public ReadOnly Property PaintWidth() As Integer
        Get
            If IsSelected Then
                IntPaintWidth = 2
            Else
                IntPaintWidth = 1
            End If
            Return IntPaintWidth
        End Get
    End Property
End Class
End Namespace

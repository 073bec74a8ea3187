' Lays out one vertical column of DrawAddMembership items whose DistanceNumber equals the column
' number. Coordinates stores the offsets and start height, then walks Items top-down. Each item
' gets the same x and a y that grows by IntItemDistance from 10, shifted by VerticalOffset so the
' stack sits around the requested start height. Items, Width, IntItemDistance and VerticalOffset
' are each computed once and cached, so later changes to the source list, or a second Coordinates
' call with a new start height, do not alter them.
Namespace AducPlus
Public Class DrawColumn
    Public IntColumnNumber As Integer
    Private ArrDrawItems As ArrayList
    Private BoolCalculate As Boolean
    Private IntOffx As Integer
    Private IntOffY As Integer
    Private IntCHoriz As Integer
    Private IntCountVert As Integer
    Private BoolMedianCheck As Boolean
    Private BoolOffsetCheck As Boolean
    Private IntLongestItemWidth As Integer
    Private IntStartVert As Integer
    Private arrItems As ArrayList
    Private intDistance As Integer
    Private intVoffSet As Integer

    Public Sub New(ByVal sIntColumnNumber As Integer, ByVal sArrDrawItems As ArrayList)
        IntColumnNumber = sIntColumnNumber
        ArrDrawItems = sArrDrawItems
    End Sub

    Public Sub Coordinates(ByVal sIntOffSetX As Integer, ByVal sIntOffSetY As Integer, _
                           ByVal sIntHorizontal As Integer, ByVal sIntVertical As Integer)
        SetStartCoordinates(sIntOffSetX, sIntOffSetY, sIntHorizontal, sIntVertical)
        FormCoordinates()
    End Sub

    Private Sub SetStartCoordinates(ByVal a As Integer, ByVal b As Integer, ByVal c As Integer, ByVal d As Integer)
        IntOffx = a
        IntOffY = b
        IntCHoriz = c
        IntStartVert = d
    End Sub

    Private Sub FormCoordinates()
        'start a bit below the top
        IntCountVert = 10
        ' IntCountVert is reset just above, so calling Coordinates again restarts the stack
        ' instead of continuing below the last item.
        For Each DrawItem As DrawAddMembership In Items
            FormItem(DrawItem)
        Next DrawItem
    End Sub

    Private Sub FormItem(ByVal sDrawItem As DrawAddMembership)
        ' Example: with IntCHoriz 100, offsets 5 and 0, spacing 35 and a VerticalOffset of 95, the
        ' first item goes to (105, 105) and the second to (105, 140).
        sDrawItem.Coordinates(IntCHoriz + IntOffx, IntCountVert + IntOffY + VerticalOffset)
        IntCountVert += IntItemDistance
    End Sub

    Public ReadOnly Property Items() As ArrayList
        Get
            If arrItems Is Nothing Then
                arrItems = New ArrayList
                For Each DrawItem As DrawAddMembership In ArrDrawItems
                    ' Filtered from the constructor's list on first access only; items added to
                    ' that list later are not picked up.
                    If DrawItem.Membership.DistanceNumber = IntColumnNumber Then
                        arrItems.Add(DrawItem)
                    End If
                Next DrawItem
            End If
            Return arrItems
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            If BoolCalculate = False Then
                BoolCalculate = True
                For Each DrawItem As DrawAddMembership In Items
                    ' IntLongestItemWidth starts at 0, so an empty column has width 0.
                    If DrawItem.Size.Width > IntLongestItemWidth Then
                        IntLongestItemWidth = DrawItem.Size.Width
                    End If
                Next DrawItem
                IntLongestItemWidth = IntLongestItemWidth
            End If
            Return IntLongestItemWidth
        End Get
    End Property

    Public ReadOnly Property IntItemDistance() As Integer
        Get
            If BoolMedianCheck = False Then
                BoolMedianCheck = True
                Dim IntTmp As Integer
                IntTmp = Items.Count
                ' Spacing shrinks as the column fills: 3 items get 40, 12 get 30, and 30 or more
                ' get 20.
                If IntTmp < 5 Then
                    intDistance = 40
                ElseIf IntTmp < 10 Then
                    intDistance = 35
                ElseIf IntTmp < 20 Then
                    intDistance = 30
                ElseIf IntTmp < 30 Then
                    intDistance = 25
                Else
                    intDistance = 20
                End If
            End If
            Return intDistance
        End Get
    End Property

    Public ReadOnly Property Median() As Integer
        Get
            ' Half the column's total height. / is floating division, so 5 items at 35 give 87.5,
            ' which CInt rounds to 88.
            Return CInt(Items.Count / 2 * IntItemDistance)
        End Get
    End Property

    Public ReadOnly Property VerticalOffset() As Integer
        Get
            If BoolOffsetCheck = False Then
                BoolOffsetCheck = True
                If Median <> IntStartVert Then
                    Dim IntOffset As Integer
                    Dim IntTmp As Integer
                    IntTmp = IntStartVert * 2
                    ' Example: start 200 with 6 items at 35 gives (400 - 210) / 2 = 95, placing
                    ' the 210-pixel stack roughly around 200. When Median already equals the
                    ' start, the offset stays 0.
                    IntOffset = IntTmp - (Items.Count * IntItemDistance)
                    Dim IntVert As Integer = CInt(IntOffset / 2)
                    intVoffSet = IntVert
                End If
            End If
            Return intVoffSet
        End Get
    End Property
End Class
End Namespace

' Draws one frame of the diagram in a fixed order: column positions first, then the membership
' items, then the lines over them, then a gray corner square. The paint arguments are kept in a
' field so the private steps share one Graphics, which means OnPaint must run before PaintMe.
' Errors go to ErrControl instead of leaving the paint.
Imports System
Imports System.Drawing
Namespace AducPlus
Public Class DrawBoxPaint
    Private aDrawBox As myDrawBox
    Private aE As PaintEventArgs
    Public Sub New(ByVal sDrawBox As myDrawBox)
        Me.aDrawBox = sDrawBox
    End Sub

    Public Sub OnPaint(ByVal sE As PaintEventArgs)
        Try
            Me.aE = sE
            Me.PaintMe()
        Catch ex As Exception
            Dim aForm As New ErrControl(ex)
            aForm.FormErCon()
        End Try
    End Sub
    Private Sub PaintMe()
        Me.SafeColumnCoordinates()
        Me.SafeTheItems()
        Me.SafeTheLines()
        Me.PaintCorner()
    End Sub
    Private Sub SafeColumnCoordinates()
        If Me.aDrawBox.ArrColumns Is Nothing Then Exit Sub
        ' Columns start at x = 30, and each later start moves by the previous width plus
        ' ExtraWidth. For example, widths 100 and 120 with ExtraWidth 20 give starts of 30, 150
        ' and 290.
        Dim aCurrentStartx As Integer = 30
        For Each aColumn As DrawColumn In Me.aDrawBox.ArrColumns
            aColumn.Coordinates(Me.aDrawBox.OffSetX, Me.aDrawBox.OffSetY, aCurrentStartx, Me.aDrawBox.Median)
            aCurrentStartx = aCurrentStartx + aColumn.Width + Me.aDrawBox.ExtraWidth
        Next
    End Sub
    Private Sub SafeTheItems()
        If Me.aDrawBox.ArrDrawItems Is Nothing Then Exit Sub
        For Each aItem As DrawAddMembership In Me.aDrawBox.ArrDrawItems
            aItem.DrawItem(Me.aE)
        Next
    End Sub
    Private Sub SafeTheLines()
        If Me.aDrawBox.ArrDrawLines Is Nothing Then Exit Sub
        For Each aLine As DrawLine In Me.aDrawBox.ArrDrawLines
            aLine.Paint(Me.aE)
        Next
    End Sub
    Private Sub PaintCorner()
        ' The corner is filled only when the content is larger than the control both in height and
        ' in width.
        If Me.aDrawBox.Height >= Me.aDrawBox.ToTalHeight Then Exit Sub
        If Me.aDrawBox.Width >= Me.aDrawBox.ToTalWidth Then Exit Sub

        Dim aRect As New System.Drawing.Rectangle(Me.aDrawBox.Width - 23, Me.aDrawBox.Height - 23, Me.aDrawBox.Width, Me.aDrawBox.Height)

        Using aPen As New Pen(Color.LightGray), aBrush As New SolidBrush(Color.LightGray)
            Me.aE.Graphics.DrawRectangle(aPen, aRect)
            Me.aE.Graphics.FillRectangle(aBrush, aRect)
        End Using
    End Sub
End Class
End Namespace

' Keeps the allow and deny checkbox columns of a share permission grid consistent after a click.
' CellClick ignores column 0 and passes each checkbox cell of the current row to a per-cell check.
' That check acts only on the selected cell, and only when the cursor lies inside its checkbox
' square. Checking a cell clears the whole opposite column and checks the rights the current row
' implies. Unchecking a cell clears the stronger rows above it in the same column.
Namespace AducPlus
Public Class ShareGridCellClick

    Private FSmyDataGridView As myDataGridView

    Public Sub New(ByVal sDataGrid As myDataGridView)
        FSmyDataGridView = sDataGrid
    End Sub

    Public Sub CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

        If e.ColumnIndex = 0 Then
            Exit Sub
        End If

        Me.CheckPermissionsFullAndChange()
    End Sub

    Private Sub CheckPermissionsFullAndChange()
        ' Applies only to the allow column. Forces check mark into full control
        ' permission when change permission is selected. Removes check mark for
        ' change permission when full control permission is removed.

        Dim iLoop As Integer

        ' Starting at 1 skips column 0, matching CellClick, so only the allow and deny cells are
        ' visited.
        For iLoop = 1 To Me.FSmyDataGridView.CurRow().Cells.Count - 1
            Me.CheckPermissionsFullAndChange(Me.FSmyDataGridView.CurRow().CheckBoxCell(iLoop))
        Next
    End Sub

    Private Sub CheckPermissionsFullAndChange(ByVal FScCell As myDataGridViewCheckBoxCell)

        Try
            If FScCell.Selected = False Then
                Exit Sub
            End If
            If Me.JustPressedCheckSign(FScCell) = False Then
                Exit Sub
            End If
            ' JustCheckedOn acts only on a checked cell and SelectedOtherColumn only on an
            ' unchecked one, so exactly one of them changes the grid per click.
            Me.JustCheckedOn(FScCell)
            Me.SelectedOtherColumn(FScCell)
        Catch ex As Exception
            Dim FSErcon As New ErrControl(ex)
            FSErcon.FormErCon()
        End Try
    End Sub

    Private Sub JustCheckedOn(ByVal FScCell As myDataGridViewCheckBoxCell)
        If FScCell.Checked = False Then
            Exit Sub
        End If

        Me.AddCheckmarkFullAndChange(FScCell)
    End Sub

    Private Sub AddCheckmarkFullAndChange(ByVal FScCell As myDataGridViewCheckBoxCell)

        ' Any column other than 1 is treated as column 2. For example, checking Change under
        ' column 2 clears every box in column 1, then sets the read row in column 2.
        If FScCell.ColumnIndex = 1 Then
            Me.UnCheckTheOtherColumn(2)
            Me.AddCheckmarkFullAndChange(1)
        Else
            Me.UnCheckTheOtherColumn(1)
            Me.AddCheckmarkFullAndChange(2)
        End If
    End Sub

    Private Sub UnCheckTheOtherColumn(ByVal FSiColumnIndex As Integer)

        Dim FSdataGridRow As myDataGridViewRow
        For Each FSdataGridRow In Me.FSmyDataGridView.Rows
            FSdataGridRow.Cells(FSiColumnIndex).Value = False
        Next

    End Sub

    Private Sub AddCheckmarkFullAndChange(ByVal FSiColumnIndex As Integer)
        ' Full control implies change and read, and change implies read. Read implies nothing, so
        ' it adds no marks.
        If Me.FSmyDataGridView.CurRow().ShareRight.Rights = WindowsApi.SHARE_PERMISSIONS.FullControl Then
            Me.FSmyDataGridView.OtherRow(1).CheckBoxCell(FSiColumnIndex).Value = True
            Me.FSmyDataGridView.OtherRow(2).CheckBoxCell(FSiColumnIndex).Value = True
        ElseIf Me.FSmyDataGridView.CurRow().ShareRight.Rights = WindowsApi.SHARE_PERMISSIONS.Change Then
            Me.FSmyDataGridView.OtherRow(2).CheckBoxCell(FSiColumnIndex).Value = True
        End If
    End Sub

    Private Function JustPressedCheckSign(ByVal FScCell As myDataGridViewCheckBoxCell) As Boolean

        Try
            ' Need to verify if the location selected is within the checkbox boundries.
            Dim FSMouseLocation As Point = Me.FSmyDataGridView.PointToClient(Cursor.Position)
            ' The cursor is converted to grid client coordinates so it can be compared with cell
            ' bounds. The box is 13 by 13 pixels at the content offset, one pixel to the left. On
            ' an exception the function returns False and the click is ignored.
            Dim FScRect As New System.Drawing.Rectangle(FScCell.CellBounds.X + FScCell.ContentBounds.X - 1, FScCell.CellBounds.Y + FScCell.ContentBounds.Y, 13, 13)

            If FScRect.Contains(FSMouseLocation) Then
                Return True
            End If
        Catch ex As Exception
            Dim FSErcon As New ErrControl(ex)
            FSErcon.FormErCon()
        End Try

    End Function

    Private Sub SelectedOtherColumn(ByVal FScCell As myDataGridViewCheckBoxCell)
        If FScCell.Checked Then
            Exit Sub
        End If

        ' Unchecking row 2 clears rows 0 and 1, and unchecking row 1 clears row 0. Unchecking row
        ' 0 clears nothing.
        If FScCell.RowIndex = 1 Then
            Me.FSmyDataGridView.OtherRow(0).CheckBoxCell(FScCell.ColumnIndex).Value = False
        ElseIf FScCell.RowIndex = 2 Then
            Me.FSmyDataGridView.OtherRow(0).CheckBoxCell(FScCell.ColumnIndex).Value = False
            Me.FSmyDataGridView.OtherRow(1).CheckBoxCell(FScCell.ColumnIndex).Value = False
        End If
    End Sub

End Class
End Namespace

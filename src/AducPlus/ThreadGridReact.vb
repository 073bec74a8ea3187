' When a grid cell is clicked, selects the list view entry whose text matches the first cell of
' that row. GridReact clears every selection inside one BeginUpdate/EndUpdate pair, then scans the
' list, selects only the first match ignoring case under the current culture, and focuses the list
' view.
Namespace AducPlus
Public Class ThreadGridReact

#Region "Declarations variables"

    Private currentform As FormSecond

#End Region

#Region "Contructor/destructor"
    Public Sub New(ByVal sForm As FormSecond)
        currentform = sForm
    End Sub
#End Region

    Public Sub GridReact(ByVal sE As System.Windows.Forms.DataGridViewCellEventArgs)
        Try
            currentform.myListView1.BeginUpdate()
            RemoveSelectionProperty()
            GridReactProperty(sE)
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            currentform.myListView1.EndUpdate()
        End Try
    End Sub

  
    Private Sub RemoveSelectionProperty()
        For Each item As myListViewItem In currentform.myListView1.Items
            item.Selected = False
        Next
    End Sub

    Private Sub GridReactProperty(ByVal sE As System.Windows.Forms.DataGridViewCellEventArgs)

        ' An empty first cell stops here with all selections cleared; it also keeps the ToString
        ' in ListItemIsSameAsRowItem from running on Nothing.
        If currentform.myDataGridView1.Rows(sE.RowIndex).Cells(0).Value Is Nothing Then Exit Sub

        For Each item As myListViewItem In currentform.myListView1.Items
            If ListItemIsSameAsRowItem(sE, item) = True Then
                SelectedProperty(item)
                Exit Sub
            End If
        Next

    End Sub

#Region "Private Function"

    Private Function ListItemIsSameAsRowItem(ByVal sE As System.Windows.Forms.DataGridViewCellEventArgs, ByVal sItem As myListViewItem) As Boolean
        ' For example, a row reading PC01 matches a list entry pc01; any other text gives the
        ' default False.
        If sItem.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture) = currentform.myDataGridView1.Rows(sE.RowIndex).Cells(0).Value.ToString.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Return True
    End Function

    Private Sub SelectedProperty(ByVal sItem As myListViewItem)
        sItem.Selected = True
        currentform.myListView1.Select()
    End Sub

#End Region

End Class
End Namespace

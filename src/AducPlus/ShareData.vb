Namespace AducPlus
Public Class ShareData

    Private FSlItem As myListViewItem

    Public Sub New(ByVal sLitem As myListViewItem)
        Me.FSlItem = sLitem
    End Sub

    Public Sub AddRows(ByVal sDatagrid As myDataGridView)

        Try
            sDatagrid.SuspendLayout()

            ' Clear datagrid rows.
            Me.DeleteDataGridViewRows(sDatagrid)

            ' Add the rows to the datagridview.
            Me.AddDataGridViewRows(sDatagrid)
        Catch ex As Exception
            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()
        Finally
            ' This is in Finally so that layout is resumed even when adding the rows fails.
            sDatagrid.ResumeLayout()
        End Try
    End Sub

    Private Sub DeleteDataGridViewRows(ByVal sDatagrid As myDataGridView)
        sDatagrid.Rows.Clear()
    End Sub

    Private Sub AddDataGridViewRows(ByVal sDatagrid As myDataGridView)
        ' Rows hands back the same cached row objects on every call, so the grid is cleared first
        ' and the same instances are never added twice.
        sDatagrid.Rows.AddRange(Me.Rows.ToArray())
    End Sub

    Public Sub LoadPermission(ByVal Permission As SharePermissionEntry)
        'Quick reset of the rows in the datagridview. All must start at unchecked.
        Me.QuickResetCheckboxes()

        'If Permission = "Allow" then Write Permission Into the datagridview, the same happens if the "Deny" permission is selected,
        'the IsAllow parameter is used reduntantly to prevent errors that occured with the Permissions if/then statements.
        Me.SetAllowPermissions(Permission)
        ' Only one of the two calls writes anything, chosen by IsAllow. For example, an allow
        ' entry for Change ticks rows 1 and 2 in column 1 and leaves column 2 empty.
        Me.SetDenyPermissions(Permission)
    End Sub

    Private Sub QuickResetCheckboxes()
        ' This assumes at least three rows in the order Full Control, Change, Read. Reading Rows
        ' here also builds them on first use.
        Me.Rows.Item(0).CheckBoxCell(1).Value = False 'Full Control, Allow
        Me.Rows.Item(1).CheckBoxCell(1).Value = False 'Change, Allow
        Me.Rows.Item(2).CheckBoxCell(1).Value = False 'Read, Allow
        Me.Rows.Item(0).CheckBoxCell(2).Value = False 'Full Control, Deny
        Me.Rows.Item(1).CheckBoxCell(2).Value = False 'Change, Deny
        Me.Rows.Item(2).CheckBoxCell(2).Value = False 'Read, Deny
    End Sub

    Private Sub SetAllowPermissions(ByVal Permission As SharePermissionEntry)

        If Permission.IsAllow = False Then
            Exit Sub
        End If

        ' Each setter checks for its own level, so only the matching call of the three ticks
        ' anything.
        Me.SetFullControl(Permission, 1)
        Me.SetChange(Permission, 1)
        Me.SetRead(Permission, 1)
    End Sub

    Private Sub SetDenyPermissions(ByVal Permission As SharePermissionEntry)

        If Permission.IsAllow Then
            Exit Sub
        End If

        Me.SetFullControl(Permission, 2)
        Me.SetChange(Permission, 2)
        Me.SetRead(Permission, 2)
    End Sub

    Private Sub SetFullControl(ByVal Permission As SharePermissionEntry, ByVal FScId As Integer)
        If Not Permission.Permission = WindowsApi.SHARE_PERMISSIONS.FullControl Then
            Exit Sub
        End If
        Me.Rows.Item(0).CheckBoxCell(FScId).Value = True '0 Full
        Me.Rows.Item(1).CheckBoxCell(FScId).Value = True '1 change
        Me.Rows.Item(2).CheckBoxCell(FScId).Value = True '2 read
    End Sub

    Private Sub SetChange(ByVal Permission As SharePermissionEntry, ByVal FScId As Integer)
        If Not Permission.Permission = WindowsApi.SHARE_PERMISSIONS.Change Then
            Exit Sub
        End If
        Me.Rows.Item(1).CheckBoxCell(FScId).Value = True
        Me.Rows.Item(2).CheckBoxCell(FScId).Value = True
    End Sub

    Private Sub SetRead(ByVal Permission As SharePermissionEntry, ByVal FScId As Integer)
        If Not Permission.Permission = WindowsApi.SHARE_PERMISSIONS.Read Then
            Exit Sub
        End If
        Me.Rows.Item(2).CheckBoxCell(FScId).Value = True
    End Sub

    Private FScMyPermission As SharePermissionEntry
    Public ReadOnly Property Permission() As SharePermissionEntry
        Get
            ' Take whatever was selected in the datagridview and write the information
            ' about what permission, which ace, etc., was selected.
            ' Note: You need to add the rows to the datagridview to get the property
            ' to returen a value.

            Me.SetPermissionDefaultToNothing()

            ' Find out whitch permission is selected. Once you get it, exit the procedure.
            Me.FillPermissionProperty()
            Return Me.FScMyPermission
        End Get
    End Property

    Private Sub SetPermissionDefaultToNothing()
        Me.FScMyPermission = Nothing
    End Sub

    Private Sub FillPermissionProperty()
        ' Rows are scanned top-down, with allow checked before deny in each row. Since row 0 is
        ' Full Control, the strongest ticked right is returned, and with nothing ticked the result
        ' stays Nothing.
        For Each myDataGridRow As myDataGridViewRow In Me.Rows
            If myDataGridRow.CheckBoxCell(1).Value Then
                Me.FScMyPermission = New SharePermissionEntry(FSlItem, myDataGridRow.ShareRight.RightName, True)
                Exit Sub
            End If
            If myDataGridRow.CheckBoxCell(2).Value Then
                Me.FScMyPermission = New SharePermissionEntry(FSlItem, myDataGridRow.ShareRight.RightName, False)
                Exit Sub
            End If
        Next
    End Sub

    ' Stores the groups permissions in a list referred to the class AddShareRight, whici has the API for the different rights.
    Private FSrows As List(Of myDataGridViewRow)
    Public ReadOnly Property Rows() As List(Of myDataGridViewRow)
        Get
            ' The list is built once on first access, and later calls return the same list.
            If Me.FSrows Is Nothing Then
                Me.SetRowsToNothing()
                Me.GetNewRows()
                Me.SetChangePermissionToDefault()
            End If
            Return Me.FSrows
        End Get
    End Property

    Private Sub SetRowsToNothing()
        Me.FSrows = New List(Of myDataGridViewRow)
    End Sub

    Private Sub GetNewRows()
        For Each FSaddShareRight As AddShareRight In Arrs.ArrFSShareRights()
            Me.FSrows.Add(SecShared.GenericRow(FSaddShareRight))
        Next
    End Sub

    Private Sub SetChangePermissionToDefault()
        ' A freshly built list starts with the allow box of row 2 ticked. QuickResetCheckboxes
        ' clears it again when a permission is loaded.
        Me.FSrows(2).Cells(1).Value = True
    End Sub

End Class
End Namespace

' Handles user actions on the shared share form. NodeReact switches the visible panel to the one
' that matches the clicked tree node. RemoveItem, AddToListview1 and AddFolderAsUser change the
' permission list and rewrite the rights grid for a list entry, or fill it with the generic rights
' once the list is empty. RemoveFolder drops the selected subfolders from the second list.
Imports Localization

Namespace AducPlus
    Public Class LoadShareReact
        Private myForm As FormSecond

        Sub New(sForm As FormSecond)
            myForm = sForm
        End Sub

        Sub NodeReact(cNode As myTreeNode)
            If cNode Is Nothing Then
                Exit Sub
            End If
            Dim NodeText As String
            NodeText = cNode.Text
            ' Panels 1, 3, 5, 7 and 10 hold naming, comment, limit, permissions and subfolders,
            ' and exactly one of them is made visible. Node text is compared with the same
            ' localized strings the loaders used to create the nodes; a text that matches none of
            ' them leaves the panels unchanged.
            If NodeText = InterfaceStrings2.strFrInterfaceNaming Then
                myForm.myGroupBox1.Visible = True
                myForm.myGroupBox3.Visible = False
                myForm.myGroupBox5.Visible = False
                myForm.myGroupBox7.Visible = False
                myForm.myGroupBox10.Visible = False
            ElseIf NodeText = InterfaceStrings2.strFrInterfaceComment Then
                myForm.myGroupBox1.Visible = False
                myForm.myGroupBox3.Visible = True
                myForm.myGroupBox5.Visible = False
                myForm.myGroupBox7.Visible = False
                myForm.myGroupBox10.Visible = False
            ElseIf NodeText = InterfaceStrings2.strFrInterfaceMaximumAllowed Then
                myForm.myGroupBox1.Visible = False
                myForm.myGroupBox3.Visible = False
                myForm.myGroupBox5.Visible = True
                myForm.myGroupBox7.Visible = False
                myForm.myGroupBox10.Visible = False
            ElseIf NodeText = InterfaceStrings2.strFrInterfacePermissions Then
                myForm.myGroupBox1.Visible = False
                myForm.myGroupBox3.Visible = False
                myForm.myGroupBox5.Visible = False
                myForm.myGroupBox7.Visible = True
                myForm.myGroupBox10.Visible = False
            ElseIf NodeText = InterfaceStrings2.strFrInterfaceSubfolders Then
                myForm.myGroupBox1.Visible = False
                myForm.myGroupBox3.Visible = False
                myForm.myGroupBox5.Visible = False
                myForm.myGroupBox7.Visible = False
                myForm.myGroupBox10.Visible = True
            End If
        End Sub

        Sub RemoveItem()
            RemoveItems()
            RemoveFromArrIfNothingLeft()
            ' The order matters: if the list is now empty the grid is reset to generic rights,
            ' otherwise the first remaining entry's rows are written into it.
            AddRightsIfListEntryLeft()
        End Sub

        Private Sub RemoveItems()
            Helpers.ToPageHelper.RemoveSelectedLitems(myForm.myListView1)
        End Sub

        Private Sub RemoveFromArrIfNothingLeft()
            If myForm.myListView1.Items.Count <> 0 Then
                Exit Sub
            End If
            AddShareRightsForV()
        End Sub

        Private Sub AddRightsIfListEntryLeft()
            If myForm.myListView1.Items.Count = 0 Then
                Exit Sub
            End If
            CType(myForm.myListView1.Items(0), myListViewItem).ShareData.AddRows(myForm.myDataGridView1)
        End Sub

        Private Sub AddShareRightsForV()
            Try
                ' Layout is suspended while the rows are rebuilt, and the Finally block resumes it
                ' even if filling fails.
                myForm.myDataGridView1.SuspendLayout()
                myForm.myDataGridView1.Rows.Clear()
                For Each sRight As AddShareRight In Arrs.ArrFSShareRights
                    ' One generic row is added for each right in Arrs.ArrFSShareRights.
                    myForm.myDataGridView1.Rows.Add(SecShared.GenericRow(sRight))
                Next
            Catch ex As Exception
                Dim myErrControl As New ErrControl(ex)
                myErrControl.FormErCon()
            Finally
                myForm.myDataGridView1.ResumeLayout()
            End Try
        End Sub

        Sub RemoveFolder()
            Helpers.ToPageHelper.RemoveSelectedLitems(myForm.myListView2)
        End Sub

        Sub AddToListview1(sLitem As myListViewItem)
            ' Accounts already in the list, matched by path, are ignored, and so is any object
            ' that is not a user, computer, group or foreign security principal.
            If myForm.myListView1.ItemExistsOnPath(sLitem) Then
                Exit Sub
            End If
            If Not (sLitem.IsUser Or sLitem.IsComputer Or sLitem.IsGroup Or sLitem.IsForeignSecurityPrincipal) Then
                Exit Sub
            End If
            ' All entries are deselected first, so that only the new entry ends up selected.
            RemoveOld()
            AddListItem(sLitem)
        End Sub

        Private Sub RemoveOld()
            For Each myListItem As myListViewItem In myForm.myListView1.Items
                myListItem.Selected = False
            Next
        End Sub

        Private Sub AddListItem(sLitem As myListViewItem)
            ' A stripped clone is added instead of the caller's item, so the caller's item is not
            ' itself placed in this list.
            Dim myLitem As myListViewItem = sLitem.CloneAndStrip
            Dim myADListView As New ADListView(myLitem, myForm.myListView1)
            myADListView.AddItem()
            myLitem.ShareData.AddRows(myForm.myDataGridView1)
            myLitem.Selected = True
        End Sub

        ''' <summary>
        ''' Adds FolderNamePlaceholder as a user entry. DoPermissions later replaces it with
        ''' the folder name and looks that account up.
        ''' </summary>
        Sub AddFolderAsUser()
            Dim myLitem As myListViewItem = Nothing
            ' For the two multiple-object form types the domain comes from the first inherited
            ' item; otherwise it comes from the share form's computer item.
            If myForm.FormType.TypeIsFileSystemAndSharingChangeMultipleHomeShare Or myForm.FormType.TypeIsFileSystemAndSharingChangeMultipleProfileShare Then
                myLitem = New myListViewItem(PrimaryStrings2.FolderNamePlaceholder, String.Empty, StringTableTwo.Message02, CType(myForm.InheritedarrLitems(0), myListViewItem).AddDomain)
            Else
                myLitem = New myListViewItem(PrimaryStrings2.FolderNamePlaceholder, String.Empty, StringTableTwo.Message02, myForm.FormShareProps.ComputerItem.AddDomain)
            End If
            ' The check compares AD names, so the placeholder entry is added at most once.
            If myForm.myListView1.ItemExistsOnAdName(myLitem) Then
                Exit Sub
            End If
            ' The item goes straight into Items, unlike AddListItem, which goes through
            ' ADListView; existing selections are not cleared here.
            myForm.myListView1.Items.Add(myLitem)
            myLitem.ShareData.AddRows(myForm.myDataGridView1)
            myLitem.IsDoNotOpen = True
            myLitem.Selected = True
        End Sub

    End Class
End Namespace

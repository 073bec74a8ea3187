Namespace AducPlus
''' <summary>
''' Copies the selected items of a selection list into a list of the FormSecond that asked for them.
''' The asking form's type decides which list receives them.
''' </summary>
Public Class ExportOnAdd
    '
    '   Exports item(s) to "dropped" computers and users to
    '   the parent lview [for: RemDes properties and sec props]
    '
    Dim clAskingForm As FormSecond  '   Asking form
    ''' <summary>
    ''' Any routine that handles the current item sets this; the Finally in pNotInFormGroupsMembers
    ''' resets it, so each item starts unhandled.
    ''' </summary>
    Dim blItemAdded As Boolean

    Sub New(ByVal sForm As FormSecond)
        clAskingForm = sForm
    End Sub
    ''' <summary>
    ''' CurSet(True) is undone in Finally even when an error occurs. Errors for a single item are
    ''' shown inside pNotInFormGroupsMembers and the loop goes on, so the asking form still closes
    ''' afterwards.
    ''' </summary>
    Sub ExportSelectedItems(ByVal sListView As myListView)
        '
        '   If dragging the item(s) to these forms that are not listed in the "FormGroupsMembers",
        '   then add the item(s) to the parent listview...
        '   Limit types: forms "RdpProps", "SharePermissions", "SearchAdAndRDPcomputers", "SearchAdAndRDPusers", "SearchAdAndShareUsers"
        Try
            clAskingForm.CurSet(True)
            For Each clItem As myListViewItem In sListView.SelectedItems
                pNotInFormGroupsMembers(clItem)
            Next

            '   close selection form
            clAskingForm.Close()

        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        Finally
            '   finally re-enable the AskingForm
            clAskingForm.CurSet(False)
        End Try
    End Sub
    Private Sub pNotInFormGroupsMembers(ByVal sItem As myListViewItem)
        Try
            '   if the item is present on these forms?  
            pAddComputerFunction(sItem)
            pAddForeignSecurityPrincipal(sItem)
            pAddGroupFunction(sItem)
            pAddUserFunction(sItem)
            pAddCommonFunction(sItem)
            ' Moving this routine up would also add items to listview1 that another routine has
            ' already sent to a different list, because it only checks blItemAdded.
            pItemNotExistsOnPath(sItem) '   this rutine must be last, because if added to listview1 don't add to listview2

        Catch ex As Exception
            '   show error(s)
            Dim clError As New ErrControl(ex) : clError.FormErCon()
        Finally
            '   after one item has been processed, re-set this flag...
            blItemAdded = False
        End Try
    End Sub
    ''' <summary>
    ''' In a exchange form and not present already?  Add item to listview1...
    ''' </summary>
    ''' <param name="sItem">Item to be added</param>
    Private Sub pAddComputerFunction(ByVal sItem As myListViewItem)
        If Not clAskingForm.FormType.IsExchange Then Exit Sub
        ' If the item is already on listview1, nothing is added and blItemAdded stays False.
        ' pItemNotExistsOnPath then also finds it present and exits.
        If clAskingForm.AskingForm.myListView1.ItemExistsOnPath(sItem) Then Exit Sub
        If Exits.ExitOnIsNotExchange(sItem, False) Then blItemAdded = True : Exit Sub

        ' The clone is added instead of the dragged item, so the selection list keeps its own
        ' item.
        Dim clNewItem As myListViewItem = sItem.CloneAndStrip

        '   get the new listviewitem group colour format and type
        Localization.Helpers.GridHelpers.RegenerateItem(clNewItem, clAskingForm.AskingForm.myListView1)

        '   add item to listview1
        clAskingForm.AskingForm.myListView1.Items.Add(clNewItem)

        blItemAdded = True  '   to skip the last item routine.. 
    End Sub

    Private Sub pAddForeignSecurityPrincipal(ByVal sItem As myListViewItem)
        If Not clAskingForm.FormType.TypeIsSearchAdAndRDPusers Then Exit Sub
        '   add the item to the rutine...
        clAskingForm.FormRemoteDesktopProps.AddToListview1(sItem)
        blItemAdded = True
    End Sub

    ''' <summary>
    ''' This and pAddUserFunction both feed FormShareProps.AddToListview1; only the form type that
    ''' lets them run differs.
    ''' </summary>
    Private Sub pAddGroupFunction(ByVal sItem As myListViewItem)
        If Not clAskingForm.FormType.IsSharePermissions Then Exit Sub
        '   add the item to the rutine...
        clAskingForm.FormShareProps.AddToListview1(sItem)
        blItemAdded = True
    End Sub

    Private Sub pAddUserFunction(ByVal sItem As myListViewItem)
        If Not clAskingForm.FormType.TypeIsSearchAdAndShareUsers Then Exit Sub
        '   add the item to the rutine...
        clAskingForm.FormShareProps.AddToListview1(sItem)
        blItemAdded = True
    End Sub

    Private Sub pAddCommonFunction(ByVal sItem As myListViewItem)
        If Not clAskingForm.FormType.TypeIsSearchAdAndRDPcomputers Then Exit Sub
        '   add the item to the rutine...
        clAskingForm.FormRemoteDesktopProps.AddToListview2(sItem)
        blItemAdded = True
    End Sub

    Private Sub pItemNotExistsOnPath(ByVal sItem As myListViewItem)
        '   if the item was previsouly added, then these events are't excluded...
        If blItemAdded Then Exit Sub
        '   checking if the item is present on these forms = present on "listview1"
        If clAskingForm.AskingForm.myListView1.ItemExistsOnPath(sItem) Then Exit Sub    '    just select present item
        '   add item to "listview1" and let the user select the item(s) on this form...
        Dim clNewItem As myListViewItem = sItem.CloneAndStrip

        '   get the new listviewitem group colour format and type
        Localization.Helpers.GridHelpers.RegenerateItem(clNewItem, clAskingForm.AskingForm.myListView1)

        '   add item to listview1
        clAskingForm.AskingForm.myListView1.Items.Add(clNewItem)

    End Sub
End Class
End Namespace

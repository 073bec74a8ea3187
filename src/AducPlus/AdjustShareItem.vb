' Applies one share adjustment, an AddAdjust carrying ShareProps, to every open view that shows
' it. DoAll runs three passes. First, open Cache1 forms that show the share's folder or the
' computer's filesystem ACLs are refreshed. Next, folder list views in Cache5 get the share added,
' replaced or removed and their icon category changed, and AD list views whose items appear in the
' share's AdsPaths are updated. Last, ACL tree views in Cache6 get the same add, replace or remove
' on each matching node. IsAdd and IsDeleted select the change; with neither set, the share entry
' with the same ShareName is replaced.
Namespace AducPlus
Public Class AdjustShareItem
    ''' <summary>
    ''' Holds a single adjustment despite the field name; every pass reads it and none replaces it.
    ''' </summary>
    Private arrayAdjust As AddAdjust

    Public Sub New(ByVal sAdjust As AddAdjust)
        arrayAdjust = sAdjust
    End Sub

    Public Sub DoAll()
        Share()
        Folders()
        Treeview()
    End Sub

    ''' <summary>
    ''' Without a Checker the computer comparisons below cannot run, so the open-form refresh is
    ''' skipped; Folders and Treeview still run.
    ''' </summary>
    Private Sub Share()
        If arrayAdjust.ShareProps.Checker Is Nothing Then
            Return
        End If
        ShareIfFormIsOpen()
    End Sub

    Private Sub ShareIfFormIsOpen()
        For Each MyObject As Object In Localization.ListCaches.Cache1
            ShareIfFormIsOpen(MyObject)
        Next
    End Sub

    ''' <summary>
    ''' Non-null Cache1 entries are treated as FormSecond, and disposed forms are skipped. Each form
    ''' gets both checks because each returns early unless the form type matches. The catch keeps
    ''' one failing form from stopping the loop.
    ''' </summary>
    Private Sub ShareIfFormIsOpen(ByVal MyObject As Object)
        Try
            If MyObject Is Nothing Then
                Return
            End If
            If CType(MyObject, FormSecond).IsDisposed Then
                Return
            End If
            RefreshShareFolder(CType(MyObject, FormSecond))
            ReloadGetFilesystemacls(CType(MyObject, FormSecond))
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' A share-folder form is refreshed only when both the computer and the folder name equal the
    ''' adjustment's, compared case-sensitively.
    ''' </summary>
    Private Sub RefreshShareFolder(ByVal MyFrSecond As FormSecond)
        If Not MyFrSecond.FormType.IsShare Then
            Return
        End If
        If arrayAdjust.ShareProps.Checker.Computer <> MyFrSecond.FormShareFolder.ComputerItem.Checker.Computer Then
            Return
        End If
        If arrayAdjust.ShareProps.Foldername <> MyFrSecond.FormShareFolder.FolderItem.FolderData.FolderName Then
            Return
        End If
        MyFrSecond.FormShareFolder.RefreshMe()
    End Sub

    ''' <summary>
    ''' For a filesystem-ACL form on the same computer, the share list is always reloaded. The root
    ''' nodes are rebuilt only when a share was added or deleted and the form is not showing drive
    ''' letters.
    ''' </summary>
    Private Sub ReloadGetFilesystemacls(ByVal MyFrSecond As FormSecond)
        If Not MyFrSecond.FormType.TypeIsGetFsAclsAndAclFileSystem Then
            Return
        End If
        If arrayAdjust.ShareProps.Checker.Computer <> MyFrSecond.FormGetFileSystemAcls.myInfo.Checker.Computer Then
            Return
        End If
        MyFrSecond.FormGetFileSystemAcls.LoadShares()
        If MyFrSecond.FormGetFileSystemAcls.myInfo.IsDriveLetters Then
            Return
        End If
        If Not (arrayAdjust.IsAdd Or arrayAdjust.IsDeleted) Then
            Return
        End If
        MyFrSecond.FormGetFileSystemAcls.AddNodesToRoot(False)
    End Sub

    Private Sub Folders()
        For Each MyObject As Object In Localization.ListCaches.Cache5
            DoListviewObject(MyObject)
        Next
    End Sub

    ''' <summary>
    ''' Each Cache5 list view goes through both the folder pass and the AD pass, and each pass
    ''' returns early unless the list view is of its kind.
    ''' </summary>
    Private Sub DoListviewObject(ByVal MyObject As Object)
        If MyObject Is Nothing Then
            Return
        End If
        If CType(MyObject, myListView).Form Is Nothing Then
            Return
        End If
        DoListview(CType(MyObject, myListView))
        DoAdPath(CType(MyObject, myListView))
    End Sub

    Private Sub DoListview(ByVal MyListview As myListView)
        Try
            If MyListview.Form Is Nothing Then
                Return
            End If
            If Not MyListview.IsFolder Then
                Return
            End If
            MyListview.BeginUpdate()
            DoListviewItems(MyListview)
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        Finally
            MyListview.EndUpdate()
        End Try
    End Sub

    Private Sub DoListviewItems(ByVal MyListview As myListView)
        For Each MyItem As myListViewItem In MyListview.Items
            DoListviewItem(MyListview, MyItem)
        Next
    End Sub

    ''' <summary>
    ''' Applies to items on the same computer whose LocalPath matches the share's. The three steps
    ''' are exclusive by flag: IsAdd adds, IsDeleted removes, and neither replaces the existing
    ''' entry.
    ''' </summary>
    Private Sub DoListviewItem(ByVal MyListview As myListView, ByVal MyItem As myListViewItem)
        Try
            If Not CheckdIsOurShare(MyItem) Then
                Return
            End If
            AddIfNew(MyListview, MyItem)
            DeleteIfNotOld(MyListview, MyItem)
            DeleteIfExist(MyListview, MyItem)
        Catch Er As Exception
            Dim ErObj As New ErrControl(Er)
            ErObj.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The item's category and icons switch to Message57 even when it has no Shares list to add to.
    ''' </summary>
    Private Sub AddIfNew(ByVal MyListview As myListView, ByVal MyItem As myListViewItem)
        If Not arrayAdjust.IsAdd Then
            Return
        End If
        ChangeLinecatOfListviewItem(MyItem, Localization.StringTableTwo.Message57)
        If MyItem.Shares Is Nothing Then
            Return
        End If
        MyItem.Shares.Add(arrayAdjust.ShareProps)
    End Sub

    ''' <summary>
    ''' Runs only for a change that is neither an add nor a delete; the entry with the same
    ''' ShareName is replaced by the adjustment's ShareProps.
    ''' </summary>
    Private Sub DeleteIfNotOld(ByVal MyListview As myListView, ByVal MyItem As myListViewItem)
        If arrayAdjust.IsAdd Or arrayAdjust.IsDeleted Then
            Return
        End If
        If MyItem.Shares Is Nothing Then
            Return
        End If
        AddIfNotOld(MyItem.Shares)
    End Sub

    ''' <summary>
    ''' After the share is removed, the item reverts to category Message56 only if no shares remain.
    ''' For example, a folder with shares A and B keeps its category when A is deleted and changes
    ''' when B is deleted next.
    ''' </summary>
    Private Sub DeleteIfExist(ByVal MyListview As myListView, ByVal MyItem As myListViewItem)
        If Not arrayAdjust.IsDeleted Then
            Return
        End If
        If MyItem.Shares Is Nothing Then
            Return
        End If
        RemoveShareIfExist(MyItem.Shares)
        ChangelineCatIfShareNomoreExist(MyItem)
    End Sub

    Private Sub ChangelineCatIfShareNomoreExist(ByVal MyItem As myListViewItem)
        If MyItem.Shares.Count > 0 Then
            Return
        End If
        ChangeLinecatOfListviewItem(MyItem, Localization.StringTableTwo.Message56)
    End Sub

    ''' <summary>
    ''' ImageKey and SelectedImageKey are both built from the new category plus
    ''' SecondaryStrings.Text001, so the icon stays the same whether or not the item is selected.
    ''' </summary>
    Private Sub ChangeLinecatOfListviewItem(ByVal MyItem As myListViewItem, ByVal MyCat As String)
        MyItem.ObjCategory = MyCat
        MyItem.ImageKey = MyItem.ObjCategory & Localization.SecondaryStrings.Text001
        MyItem.SelectedImageKey = MyItem.ObjCategory & Localization.SecondaryStrings.Text001
    End Sub

    ''' <summary>
    ''' AD list views are updated only when the share carries myAdsPaths. Each item listed in
    ''' AdsPaths is handed to ADListView.UpdateItem.
    ''' </summary>
    Private Sub DoAdPath(ByVal MyListview As myListView)
        Try
            If MyListview.Form Is Nothing Then
                Return
            End If
            If Not MyListview.IsAd Then
                Return
            End If
            If arrayAdjust.ShareProps.myAdsPaths Is Nothing Then
                Return
            End If
            MyListview.BeginUpdate()
            DoAdPathItems(MyListview)
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        Finally
            MyListview.EndUpdate()
        End Try
    End Sub

    Private Sub DoAdPathItems(ByVal MyListview As myListView)
        For Each MyItem As myListViewItem In MyListview.Items
            DoAdPathItem(MyListview, MyItem)
        Next
    End Sub

    Private Sub DoAdPathItem(ByVal MyListview As myListView, ByVal MyItem As myListViewItem)
        Try
            If Not ifOurShare(MyItem) Then
                Return
            End If
            RemoveShareFromAdItemIfExist(MyListview, MyItem)
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        End Try
    End Sub

    Private Sub RemoveShareFromAdItemIfExist(ByVal MyListview As myListView, ByVal MyItem As myListViewItem)
        Dim MyAdList As New ADListView(MyItem, MyListview)
        MyAdList.UpdateItem()
    End Sub

    Private Sub Treeview()
        Try
            For Each MyObject As Object In Localization.ListCaches.Cache6
                DoTreeviewObject(MyObject)
            Next
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        End Try
    End Sub

    Private Sub DoTreeviewObject(ByVal MyObject As Object)
        If MyObject Is Nothing Then
            Return
        End If
        If CType(MyObject, myTreeView).Form Is Nothing Then
            Return
        End If
        DoTreeview(CType(MyObject, myTreeView))
    End Sub

    ''' <summary>
    ''' Only tree views on filesystem-ACL forms that have at least one node are walked, starting
    ''' from RootNode.
    ''' </summary>
    Private Sub DoTreeview(ByVal MyTreeview As myTreeView)
        Try
            If MyTreeview.Form Is Nothing Then
                Return
            End If
            If Not MyTreeview.Form.FormType.TypeIsGetFsAclsAndAclFileSystem Then
                Return
            End If
            If MyTreeview.Nodes.Count = 0 Then
                Return
            End If
            MyTreeview.BeginUpdate()
            DoTreeviewNodes(MyTreeview)
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        Finally
            MyTreeview.EndUpdate()
        End Try
    End Sub

    Private Sub DoTreeviewNodes(ByVal MyTreeview As myTreeView)
        DoTreeviewNodes(MyTreeview.RootNode)
    End Sub

    ''' <summary>
    ''' Walks depth-first, checking each child before visiting its own children. The node passed in
    ''' is not itself checked, so RootNode is never matched.
    ''' </summary>
    Private Sub DoTreeviewNodes(ByVal MyNode As myTreeNode)
        Try
            For Each SubNode As myTreeNode In MyNode.Nodes
                DoTreeviewNode(SubNode)
                DoTreeviewNodes(SubNode)
            Next
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Follows the list-view item path: the same computer and LocalPath test, then add, replace or
    ''' remove depending on IsAdd and IsDeleted.
    ''' </summary>
    Private Sub DoTreeviewNode(ByVal MyNode As myTreeNode)
        Try
            If Not DoesTreenodeMatch(MyNode) Then
                Return
            End If
            AddNodeIfNew(MyNode)
            DeleteNodeIfNotOld(MyNode)
            DeleteNodeIfExist(MyNode)
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        End Try
    End Sub

    Private Sub AddNodeIfNew(ByVal MyNode As myTreeNode)
        If Not arrayAdjust.IsAdd Then
            Return
        End If
        ChangeLinecatOfTreenodeItem(MyNode, Localization.StringTableTwo.Message57)
        If MyNode.Shares Is Nothing Then
            Return
        End If
        MyNode.Shares.Add(arrayAdjust.ShareProps)
    End Sub

    Private Sub DeleteNodeIfNotOld(ByVal MyNode As myTreeNode)
        If arrayAdjust.IsAdd Or arrayAdjust.IsDeleted Then
            Return
        End If
        If MyNode.Shares Is Nothing Then
            Return
        End If
        AddIfNotOld(MyNode.Shares)
    End Sub

    Private Sub DeleteNodeIfExist(ByVal MyItem As myTreeNode)
        If Not arrayAdjust.IsDeleted Then
            Return
        End If
        If MyItem.Shares Is Nothing Then
            Return
        End If
        RemoveShareIfExist(MyItem.Shares)
        ChangelineCatIfShareNomoreExist(MyItem)
    End Sub

    Private Sub ChangelineCatIfShareNomoreExist(ByVal MyItem As myTreeNode)
        If MyItem.Shares.Count > 0 Then
            Return
        End If
        ChangeLinecatOfTreenodeItem(MyItem, Localization.StringTableTwo.Message56)
    End Sub

    Private Sub ChangeLinecatOfTreenodeItem(ByVal MyItem As myTreeNode, ByVal MyCat As String)
        MyItem.ObjCategory = MyCat
        MyItem.ImageKey = MyItem.ObjCategory & Localization.SecondaryStrings.Text001
        MyItem.SelectedImageKey = MyItem.ObjCategory & Localization.SecondaryStrings.Text001
    End Sub

    ''' <summary>
    ''' Replaces only the first entry whose ShareName equals the adjustment's, compared
    ''' case-sensitively, and stops there.
    ''' </summary>
    Private Sub AddIfNotOld(ByVal MyList As List(Of AddShareProps))
        For Each MyProps As AddShareProps In MyList
            If arrayAdjust.ShareProps.ShareName = MyProps.ShareName Then
                MyList(MyList.IndexOf(MyProps)) = arrayAdjust.ShareProps
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the first entry with the same ShareName. The immediate Return is needed because
    ''' removing from a List(Of T) during For Each makes the next iteration throw
    ''' InvalidOperationException.
    ''' </summary>
    Private Sub RemoveShareIfExist(ByVal MyList As List(Of AddShareProps))
        For Each MyProps As AddShareProps In MyList
            If arrayAdjust.ShareProps.ShareName = MyProps.ShareName Then
                MyList.Remove(MyProps)
                Return
            End If
        Next
    End Sub

    ''' <summary>
    ''' A match needs the same Checker.Computer, compared case-sensitively, and the same LocalPath
    ''' ignoring case. For example, share path C:\Data matches a folder item at c:\data on that
    ''' computer. Return Nothing converts to False for a Boolean result.
    ''' </summary>
    Private Function CheckdIsOurShare(ByVal MyItem As myListViewItem) As Boolean
        'Or if it is ok, return false if it is the wrong server
        If MyItem.Checker Is Nothing Then
            Return Nothing
        End If
        If arrayAdjust.ShareProps.Checker.Computer <> MyItem.Checker.Computer Then
            Return Nothing
        End If
        If arrayAdjust.ShareProps.LocalPath.ToLower(Globalization.CultureInfo.CurrentCulture) <> MyItem.FolderData.LocalPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
            Return Nothing
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns True when any of the share's AdsPaths equals the item's AdsPath ignoring case. With
    ''' no match the function ends without a Return and yields False.
    ''' </summary>
    Private Function ifOurShare(ByVal MyItem As myListViewItem) As Boolean
        For Each IsAdPath As String In arrayAdjust.ShareProps.AdsPaths
            If IsAdPath.ToLower(Globalization.CultureInfo.CurrentCulture) = MyItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Applies the same test as CheckdIsOurShare to tree nodes; Nothing again converts to False.
    ''' </summary>
    Private Function DoesTreenodeMatch(ByVal MyItem As myTreeNode) As Boolean
        'Or if it is ok, return false if it is the wrong server
        If MyItem.Checker Is Nothing Then
            Return Nothing
        End If
        If arrayAdjust.ShareProps.Checker.Computer <> MyItem.Checker.Computer Then
            Return Nothing
        End If
        If arrayAdjust.ShareProps.LocalPath.ToLower(Globalization.CultureInfo.CurrentCulture) <> MyItem.FolderData.LocalPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
            Return Nothing
        End If
        Return True
    End Function

End Class
End Namespace

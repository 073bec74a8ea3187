' Pushes a batch of AddAdjust change records into the views that are already open, so that they
' show the changes without a reload. RunArray runs fixed passes in this order: list views from
' ListCaches.Cache5, grids from Cache7, tree views from Cache6, and then membership forms from
' Cache1. After those passes it removes the tree nodes that were queued during the tree pass and
' marks the processed adjustments as done. Most passes use only adjustments that are not IsDone
' and whose AdjustType equals MiscTexts.MiscTextThree. They match objects by AdsPath, lower-cased
' with the current culture. Exceptions are caught per view or per pass and handed to
' ErrControl.FormErCon, which keeps one failing view from stopping the other steps.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class AdjustAd

    ''' <summary>
    ''' The adjustment batch, held by reference as given to the constructor. Every pass enumerates
    ''' it as AddAdjust, so an element of any other type throws InvalidCastException inside the For
    ''' Each.
    ''' </summary>
    Private myAd As System.Collections.ArrayList
    ''' <summary>
    ''' Tree nodes collected by DeletedMatch and MovedMatch2 during the group-node walk. They are
    ''' removed only in RemoveRemovedItems, after all passes, so the node.Nodes collections stay
    ''' unchanged while they are being walked.
    ''' </summary>
    Private ArrIsRemove As New System.Collections.ArrayList
    ''' <summary>
    ''' Lazy cache behind ArrMemAdjusts. It is built on first access and never rebuilt, so an
    ''' instance works from one snapshot of membership adjustments.
    ''' </summary>
    Private _ArrMems As System.Collections.ArrayList
    ''' <summary>
    ''' Lazy cache behind ArrForms. Like _ArrMems, it is filled once, on first access.
    ''' </summary>
    Private _ArrDraws As System.Collections.ArrayList

    ''' <summary>
    ''' Stores the caller's list itself; later changes the caller makes to that list are seen by
    ''' RunArray.
    ''' </summary>
    Public Sub New(ByVal sArray As System.Collections.ArrayList)
        myAd = sArray
    End Sub

    ''' <summary>
    ''' SetAsDone must come last, because every pass skips adjustments already marked IsDone. An
    ''' exception that escapes a step skips all later steps, including the node removal and the done
    ''' marking.
    ''' </summary>
    Public Sub RunArray()
        Try
            GoForEachAdjust()
            DataGridViews()
            Listboxes()
            GoThroughForms()
            RemoveRemovedItems()
            SetAsDone()
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub

    Private Sub RemoveRemovedItems()
        Try
            ' With nothing queued, the method returns before the loop.
            If ArrIsRemove.Count = 0 Then Exit Sub
            For Each item As myTreeNode In ArrIsRemove
                item.Remove()
            Next

        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub

    Private Sub SetAsDone()
        ' Only adjustments of type MiscTexts.MiscTextThree are marked done; those of any other
        ' type keep their IsDone value.
        For Each adjust As AddAdjust In myAd
            If adjust.AdjustType = MiscTexts.MiscTextThree Then
                adjust.IsDone = True
            End If
        Next
    End Sub

    Private Sub GoForEachAdjust()
        ' Cache5 is enumerated as Object. Each entry is cast to myListView in the Object overload
        ' of TheListView.
        For Each listview As Object In ListCaches.Cache5
            TheListView(listview)
        Next
    End Sub

    ''' <summary>
    ''' The Object overload rejects null entries and entries without a Form. It casts outside any
    ''' Try, so an entry that is not a myListView throws up to RunArray.
    ''' </summary>
    Private Sub TheListView(ByVal listview As Object)

        If listview Is Nothing Then Exit Sub
        If CType(listview, myListView).Form Is Nothing Then Exit Sub
        TheListView(CType(listview, myListView))
    End Sub

    ''' <summary>
    ''' Only views flagged IsAd are processed. The sorter is cleared before items change and Sort is
    ''' called once at the end. BeginUpdate defers repainting until the EndUpdate in Finally.
    ''' </summary>
    Private Sub TheListView(ByVal mylistview As myListView)
        Try
            If mylistview.Form Is Nothing Then Exit Sub
            If Not mylistview.IsAd Then Exit Sub
            mylistview.ListViewItemSorter = Nothing
            mylistview.BeginUpdate()
            ' Existing items are updated or removed first. New items for created, restored or
            ' moved objects are then added by GoThroughItems3.
            GoThroughItems(mylistview)
            GoThroughItems3(mylistview)
            mylistview.Sort()
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        Finally
            mylistview.EndUpdate()
        End Try

    End Sub

    Private Sub GoThroughItems(ByVal mylistview As myListView)
        ' For each node first
        For Each item As myListViewItem In mylistview.Items
            TheItem(mylistview, item)
        Next
    End Sub

    ''' <summary>
    ''' Items marked IsLocal are never adjusted.
    ''' </summary>
    Private Sub TheItem(ByVal mylistview As myListView, ByVal item As myListViewItem)
        ' For each node and each adjustment
        If item.IsLocal Then Exit Sub
        ' Property changes must run before GoThroughItems2 rewrites item.AdsPath to NewAdsPath.
        ' Matching here uses the old path and would fail after the rewrite.
        AdjustitemProperties(mylistview, item)
        GoThroughItems2(mylistview, item)
    End Sub

    Private Sub AdjustitemProperties(ByVal mylistview As myListView, ByVal item As myListViewItem)
        For Each adjust As AddAdjust In myAd
            TheAdjustitemProperties(mylistview, item, adjust)
        Next
    End Sub

    ''' <summary>
    ''' After the three filters, each handler checks its own flag. An adjustment with several flags
    ''' set applies each matching change, in the order below.
    ''' </summary>
    Private Sub TheAdjustitemProperties(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        Try
            If adjust.IsDone Then Exit Sub
            If adjust.AdjustType <> MiscTexts.MiscTextThree Then Exit Sub
            If adjust.AdsPath.ToLower(CultureInfo.CurrentCulture) <> item.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
            ' It's a match
            MoveAdjust(mylistview, item, adjust)
            RenameAdjust(mylistview, item, adjust)
            DelAdjust(mylistview, item, adjust)
            ProfileAdjust(mylistview, item, adjust)
            RestoredAdjust(mylistview, item, adjust)
            EnaDisAdjust(mylistview, item, adjust)
            AttribChAdjust(mylistview, item, adjust)
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub

    Private Sub MoveAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If Not adjust.IsMoved Then Exit Sub
        ' The item is removed only when the adjustment's CachedValue equals this view's own
        ' AdsPath, ignoring case. Otherwise the moved item stays in this view.
        If adjust.CachedValue.ToLower(CultureInfo.CurrentCulture) <> mylistview.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
        item.Remove()

    End Sub

    Private Sub RenameAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If Not adjust.IsRenamed Then Exit Sub
        ' The displayed text is NewValue with the upper-cased domain name plus DomainSeparator
        ' stripped out, so a NewValue of that prefix followed by a name shows just the name.
        ' Replace is case-sensitive, so a prefix in other casing stays. CachedValue keeps the full
        ' NewValue.
        item.Text = adjust.NewValue.Replace(item.AddDomain.DomainName.ToUpper(CultureInfo.CurrentCulture) & Separators.DomainSeparator, String.Empty)
        item.CachedValue = adjust.NewValue
    End Sub

    Private Sub DelAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If Not adjust.IsDeleted Then Exit Sub
        item.Remove()
    End Sub

    Private Sub ProfileAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If Not adjust.IsProfile Then Exit Sub
        ' A profile change only swaps the icon.
        item.ImageKey = adjust.ImageKey
    End Sub

    Private Sub RestoredAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If Not adjust.IsReStored Then Exit Sub
        ' A restore updates category and icon; the item's path is rewritten later by ListItem.
        item.ObjCategory = adjust.ObjCategory
        item.ImageKey = adjust.ImageKey
    End Sub

    Private Sub EnaDisAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If Not adjust.IsEnaDis Then Exit Sub
        item.ImageKey = adjust.ImageKey
        ' The icon and the column whose key is the adjustment's PropData.Identifier are both
        ' updated. A PropData of Nothing throws here and is caught by TheAdjustitemProperties.
        item.SetValue(adjust.PropData.Identifier, adjust.NewValue)
    End Sub

    Private Sub AttribChAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        ' Exactly one of the two calls acts, decided by IsHomeOrProfPath.
        If Not adjust.IsAttribute Then Exit Sub
        HomeAttribAdjust(mylistview, item, adjust)
        IsNotHomeOrProf(mylistview, item, adjust)
    End Sub

    Private Sub HomeAttribAdjust(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If Not IsHomeOrProfPath(adjust) Then Exit Sub
        ' For a home-directory or profile-path change, the item is refreshed through
        ' ADListView.UpdateItem, not by setting a single value.
        Call New ADListView(item, mylistview).UpdateItem()

    End Sub

    Private Sub IsNotHomeOrProf(ByVal mylistview As myListView, ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If IsHomeOrProfPath(adjust) Then Exit Sub
        ' Any other attribute is written straight into the item's column keyed by
        ' PropData.Identifier.
        item.SetValue(adjust.PropData.Identifier, adjust.NewValue)
    End Sub

    Private Sub GoThroughItems2(ByVal mylistview As myListView, ByVal item As myListViewItem)
        'For each adjust
        For Each adjust As AddAdjust In myAd
            ListItem(item, adjust)
        Next
    End Sub

    ''' <summary>
    ''' For renamed, restored or moved objects, the item's AdsPath becomes NewAdsPath, so later
    ''' adjustments and passes match the new location.
    ''' </summary>
    Private Sub ListItem(ByVal item As myListViewItem, ByVal adjust As AddAdjust)
        If adjust.IsDone Then Exit Sub
        If adjust.AdjustType <> MiscTexts.MiscTextThree Then Exit Sub
        If Not (adjust.IsRenamed Or adjust.IsReStored Or adjust.IsMoved) Then Exit Sub
        If adjust.AdsPath.ToLower(CultureInfo.CurrentCulture) <> item.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
        item.AdsPath = adjust.NewAdsPath

    End Sub

    Private Sub GoThroughItems3(ByVal mylistview As myListView)
        ' For every adjustment only new items
        For Each item2 As AddAdjust In myAd
            TheAdjust(mylistview, item2)
        Next
    End Sub

    ''' <summary>
    ''' Adds a new item to a view whose AdsPath equals the adjustment's ParentAdsPath, ignoring
    ''' case. Together with MoveAdjust, a move takes the item out of one view and adds it to the
    ''' view of its new parent.
    ''' </summary>
    Private Sub TheAdjust(ByVal mylistview As myListView, ByVal item2 As AddAdjust)
        If item2.IsDone Then Exit Sub
        If item2.AdjustType <> MiscTexts.MiscTextThree Then Exit Sub
        If Not (item2.IsCreated Or item2.IsReStored Or item2.IsMoved) Then Exit Sub
        If item2.ParentAdsPath.ToLower(CultureInfo.CurrentCulture) <> mylistview.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub

        Dim myNewItem As New ADListView(item2.NewAdsPath, mylistview)
        myNewItem.AddItem()
    End Sub

    Private Sub DataGridViews()
        Try
            ' The flag is set only for the grid pass. The Finally resets it even when an exception
            ' is caught.
            RollbackFlags.HasNoClueIfLoading = True
            For Each datagridview As Object In ListCaches.Cache7
                TheDataGridView(datagridview)
            Next
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        Finally
            RollbackFlags.HasNoClueIfLoading = False
        End Try
    End Sub
    ''' <summary>
    ''' Same guard-and-cast pattern as the list-view overload. A non-grid entry in Cache7 throws
    ''' InvalidCastException, which DataGridViews catches.
    ''' </summary>
    Private Sub TheDataGridView(ByVal grid As Object)
        If grid Is Nothing Then Exit Sub
        If CType(grid, myDataGridView).Form Is Nothing Then Exit Sub
        TheDataGridviews2(CType(grid, myDataGridView))
    End Sub
    ''' <summary>
    ''' Local or empty grids are skipped. Row values are updated while the grid still has its old
    ''' AdsPath. Rename, move, delete and restore may then change that path, and the rows and the
    ''' inherited item copy the final path afterwards.
    ''' </summary>
    Private Sub TheDataGridviews2(ByVal grid As myDataGridView)
        If grid.Form Is Nothing Then Exit Sub
        If grid.IsLocal Then Exit Sub
        If grid.Rows.Count = 0 Then Exit Sub
        GoThoughdataGridViewItems2(grid)
        GoThroughDataGridViewItems3(grid)
        GoThroughdataGridviewItems(grid)
        GoThroughdatagridviewItems4(grid)
    End Sub
    Private Sub GoThroughdataGridviewItems(ByVal mygridview As myDataGridView)
        For Each gridrow As myDataGridViewRow In mygridview.Rows
            gridrow.AdsPath = mygridview.AdsPath
        Next
    End Sub
    Private Sub GoThroughdatagridviewItems4(ByVal mygridview As myDataGridView)
        ' When the form has an inherited item, it gets the grid's possibly updated AdsPath and
        ' Text.
        If mygridview.Form.InheritedItem Is Nothing Then Exit Sub
        mygridview.Form.InheritedItem.AdsPath = mygridview.AdsPath
        mygridview.Form.InheritedItem.Text = mygridview.Text
    End Sub
    Private Sub GoThoughdataGridViewItems2(ByVal mygridview As myDataGridView)
        For Each item2 As AddAdjust In myAd
            TheGoThoughdataGridViewItems2(mygridview, item2)
            TheGoThoughdataGridViewItems4(mygridview, item2)
        Next
    End Sub
    ''' <summary>
    ''' This step filters only on IsDone and path, not on AdjustType. Any pending adjustment for
    ''' this object can update matching rows.
    ''' </summary>
    Private Sub TheGoThoughdataGridViewItems2(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust)
        If item2.IsDone Then Exit Sub
        If item2.AdsPath.ToLower(CultureInfo.CurrentCulture) <> mygridview.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
        For Each gridrow As myDataGridViewRow In mygridview.Rows
            TheGoThoughdataGridViewItems3(mygridview, item2, gridrow)
        Next
    End Sub
    ''' <summary>
    ''' A row matches when its PropData.Identifier equals the adjustment's. The new value goes into
    ''' Text, CachedValue and the second cell (index 1), so the display and the cached copy agree.
    ''' </summary>
    Private Sub TheGoThoughdataGridViewItems3(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust, ByVal myRow As myDataGridViewRow)
        If item2.PropData Is Nothing Then Exit Sub
        If myRow.PropData.Identifier <> item2.PropData.Identifier Then Exit Sub
        myRow.Text = item2.NewValue
        myRow.CachedValue = item2.NewValue
        myRow.Cells(1).Value = item2.NewValue
    End Sub
    ''' <summary>
    ''' SetExchange runs once for each matching adjustment whose identifier is one of the two
    ''' exchange strings. Two such adjustments call it twice.
    ''' </summary>
    Private Sub TheGoThoughdataGridViewItems4(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust)
        If item2.IsDone Then Exit Sub
        If item2.PropData Is Nothing Then Exit Sub
        If item2.AdsPath.ToLower(CultureInfo.CurrentCulture) <> mygridview.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub

        If Not (item2.PropData.Identifier = LocalizedStrings.strFrExchangeHomeServer Or item2.PropData.Identifier = LocalizedStrings.strFrLegacyExchangeDistinguishedname) Then Exit Sub
        mygridview.Form.SetExchange()
    End Sub
    Private Sub GoThroughDataGridViewItems3(ByVal mygridview As myDataGridView)
        For Each item2 As AddAdjust In myAd
            TheGoThroughDataGridViewItems3(mygridview, item2)
        Next
    End Sub
    ''' <summary>
    ''' Changes to the object itself. Move runs before rename, so a later adjustment in the same
    ''' batch compares against the moved path.
    ''' </summary>
    Private Sub TheGoThroughDataGridViewItems3(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust)
        Try
            If item2.IsDone Then Exit Sub
            If item2.AdjustType <> MiscTexts.MiscTextThree Then Exit Sub
            If item2.AdsPath.ToLower(CultureInfo.CurrentCulture) <> mygridview.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
            ' Renamed or moved or deleted
            MoveItem(mygridview, item2)
            RenamedItem(mygridview, item2)
            DeletedItem(mygridview, item2)
            ReStoredItem(mygridview, item2)
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try

    End Sub
    Private Sub MoveItem(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust)
        If Not item2.IsMoved Then Exit Sub
        mygridview.AdsPath = item2.NewAdsPath
    End Sub
    Private Sub RenamedItem(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust)
        If Not item2.IsRenamed Then Exit Sub
        mygridview.Text = item2.NewValue
        mygridview.CachedValue = item2.NewValue
        mygridview.AdsPath = item2.NewAdsPath
        ' The window title is rebuilt from the new name through strFrInterfacePropertiesof.
        mygridview.Form.Text = InterfaceStrings2.strFrInterfacePropertiesof(mygridview.Text)
    End Sub
    ''' <summary>
    ''' A deleted object keeps its old AdsPath and records the adjustment's SID. ReStoredItem uses
    ''' that SID to recognise a later restore of the same object.
    ''' </summary>
    Private Sub DeletedItem(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust)
        If Not item2.IsDeleted Then Exit Sub
        DisableStuff(mygridview)
        mygridview.AdsPath = item2.AdsPath
        mygridview.SID = item2.SID
    End Sub
    Private Sub ReStoredItem(ByVal mygridview As myDataGridView, ByVal item2 As AddAdjust)
        If Not item2.IsReStored Then Exit Sub
        ' A restore applies only when the SIDs are equal. Only the rows and the grid are
        ' re-enabled; the form buttons are left unchanged.
        If mygridview.SID <> item2.SID Then Exit Sub
        EnableStuff(mygridview)
        mygridview.AdsPath = item2.NewAdsPath
    End Sub
    ''' <summary>
    ''' Greys every row, disables the grid, and disables each of the five form buttons that exists.
    ''' </summary>
    Private Sub DisableStuff(ByVal Mygridview As myDataGridView)
        Try
            For Each row As myDataGridViewRow In Mygridview.Rows
                row.DefaultCellStyle.BackColor = Color.LightGray
            Next
            Mygridview.Enabled = False
            If Mygridview.Form.myButton1 IsNot Nothing Then Mygridview.Form.myButton1.Enabled = False
            If Mygridview.Form.myButton2 IsNot Nothing Then Mygridview.Form.myButton2.Enabled = False
            If Mygridview.Form.myButton3 IsNot Nothing Then Mygridview.Form.myButton3.Enabled = False
            If Mygridview.Form.myButton16 IsNot Nothing Then Mygridview.Form.myButton16.Enabled = False
            If Mygridview.Form.myButton17 IsNot Nothing Then Mygridview.Form.myButton17.Enabled = False
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    Private Sub EnableStuff(ByVal myGridView As myDataGridView)
        Try
            For Each row As myDataGridViewRow In myGridView.Rows
                row.DefaultCellStyle.BackColor = Color.White
            Next
            myGridView.Enabled = True
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub

    Private Sub Listboxes()
        Try
            ' Cache6 entries are treated as myTreeView despite the listbox names used here.
            For Each listbox As Object In ListCaches.Cache6
                TheListbox(listbox)
            Next
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    Private Sub TheListbox(ByVal listbox As Object)
        If listbox Is Nothing Then Exit Sub
        If CType(listbox, myTreeView).Form Is Nothing Then Exit Sub
        TheListbox2(CType(listbox, myTreeView))
    End Sub
    ''' <summary>
    ''' Trees without nodes are skipped. The two passes are exclusive by form type: ACL file-system
    ''' forms get GoThroughTreeNodes, and all other forms get GoThroughGroupNodes.
    ''' </summary>
    Private Sub TheListbox2(ByVal mygridview As myTreeView)

        Try
            If mygridview.Form Is Nothing Then Exit Sub
            If mygridview.Nodes.Count = 0 Then Exit Sub
            mygridview.BeginUpdate()
            GoThroughTreeNodes(mygridview)
            GoThroughGroupNodes(mygridview)
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        Finally
            mygridview.EndUpdate()
        End Try

    End Sub
    Private Sub GoThroughTreeNodes(ByVal mytreeview As myTreeView)
        If Not mytreeview.Form.FormType.TypeIsGetFsAclsAndAclFileSystem Then Exit Sub
        GoThroughTreeNodes2(mytreeview.RootNode)

    End Sub
    ''' <summary>
    ''' Depth-first walk: each child is adjusted and then its subtree is walked. The node passed in,
    ''' normally the root, is not itself adjusted.
    ''' </summary>
    Private Sub GoThroughTreeNodes2(ByVal node As myTreeNode)
        Try
            For Each item As myTreeNode In node.Nodes
                GoThroughTreeNodes3(item)
                GoThroughTreeNodes2(item)
            Next
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    ' Adjustments for every node 
    Private Sub GoThroughTreeNodes3(ByVal node As myTreeNode)
        Try
            For Each adjust As AddAdjust In myAd
                TheGoThroughTreeNodes3(node, adjust)
            Next
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    ' Adjustment for each node
    Private Sub TheGoThroughTreeNodes3(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        Try
            If adjust.IsDone Then Exit Sub
            If adjust.AdjustType <> MiscTexts.MiscTextThree Then Exit Sub
            ' A node matches by AdsPath or by its Text equalling the SID. DelAdjust sets a deleted
            ' node's Text to its SID, so a later restore adjustment can still find that node.
            If Not (adjust.AdsPath.ToLower(CultureInfo.CurrentCulture) = node.AdsPath.ToLower(CultureInfo.CurrentCulture) Or adjust.SID.ToLower(CultureInfo.CurrentCulture) = node.Text.ToLower(CultureInfo.CurrentCulture)) Then Exit Sub
            ' Adjust match node
            DelAdjust(node, adjust)
            IsEnableDisable(node, adjust)
            MovedMatch(node, adjust)
            IsRestoredAdjust(node, adjust)
            Renamed(node, adjust)
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    'Delete adjustment
    Private Sub DelAdjust(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsDeleted Then Exit Sub
        node.Text = adjust.SID
        node.CachedValue = adjust.SID
        node.AdsPath = ConfigTexts.ConfigTextEleven
        node.CachedAdsPath = ConfigTexts.ConfigTextEleven
        node.ObjCategory = StringTableTwo.Message58
        node.ImageKey = SecondaryStrings.Text007
        node.SelectedImageKey = SecondaryStrings.Text007
    End Sub
    ' Enable Disable adjust
    Private Sub IsEnableDisable(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsEnaDis Then Exit Sub
        node.ImageKey = adjust.ImageKey
        node.SelectedImageKey = adjust.ImageKey
    End Sub
    ' Moved  adjust
    Private Sub MovedMatch(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsMoved Then Exit Sub
        node.AdsPath = adjust.NewAdsPath
        node.CachedAdsPath = adjust.NewAdsPath
    End Sub
    Private Sub IsRestoredAdjust(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsReStored Then Exit Sub
        ' The node is rebuilt only when the domain for the restored path can be resolved.
        ' Otherwise a message naming the path is written to the output box and the node stays as
        ' it was.
        Dim mydomain As AddDomain = New ADDomain().GetDomainFromPath(adjust.AdsPath)
        If mydomain Is Nothing Then
            Dim myoutput As New WriteOutput
            myoutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(adjust.AdsPath))
            Exit Sub
        End If
        node.Text = New ADDomain().GetDomainPlusSamNameFromAdsPath(adjust.AdsPath)
        node.CachedValue = node.Text
        node.ImageKey = adjust.ImageKey
        node.SelectedImageKey = adjust.ImageKey
        node.AdsPath = adjust.AdsPath
        node.CachedAdsPath = adjust.AdsPath
        node.ObjCategory = adjust.ObjCategory
        node.AddDomain = New ADDomain().GetDomainFromPath(adjust.AdsPath)
    End Sub
    ''' <summary>
    ''' Keeps the domain prefix only if the old text already had it. Text of DomainName, separator
    ''' and "old" renamed to "new" becomes DomainName, separator and "new"; text without the prefix
    ''' becomes just "new". The Contains check is case-sensitive.
    ''' </summary>
    Private Sub Renamed(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsRenamed Then Exit Sub
        Dim newtext As String = String.Empty
        If node.Text.Contains(node.AddDomain.DomainName & Separators.DomainSeparator) Then newtext = node.AddDomain.DomainName & Separators.DomainSeparator
        node.Text = newtext & adjust.NewValue
        node.CachedValue = newtext & adjust.NewValue
        node.AdsPath = adjust.NewAdsPath
        node.CachedAdsPath = adjust.NewAdsPath
    End Sub
    ''' <summary>
    ''' For all other form types, matching nodes are updated first. After that, the parents of
    ''' created, restored or moved objects reload their children.
    ''' </summary>
    Private Sub GoThroughGroupNodes(ByVal mytreeview As myTreeView)
        If mytreeview.Form.FormType.TypeIsGetFsAclsAndAclFileSystem Then Exit Sub
        GoThroughGroupNodes2(mytreeview.RootNode)
        GoThroughGroupNodes4(mytreeview.RootNode)
    End Sub
    Private Sub GoThroughGroupNodes2(ByVal node As myTreeNode)
        Try
            For Each item As myTreeNode In node.Nodes
                GoThroughGroupNodes3(item)
                GoThroughGroupNodes2(item)
            Next
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    Private Sub GoThroughGroupNodes3(ByVal node As myTreeNode)
        Try
            For Each adjust As AddAdjust In myAd
                TheGoThroughGroupNodes3(node, adjust)
            Next
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Unlike the ACL walk, group nodes match by AdsPath only.
    ''' </summary>
    Private Sub TheGoThroughGroupNodes3(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        Try
            If adjust.IsDone Then Exit Sub
            If adjust.AdjustType <> MiscTexts.MiscTextThree Then Exit Sub
            If adjust.AdsPath.ToLower(CultureInfo.CurrentCulture) <> node.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
            ' Adjust match node
            DeletedMatch(node, adjust)
            MovedMatch2(node, adjust)
            IsEnableDisable2(node, adjust)
            ImageFromProfileAdjust(node, adjust)
            RestoredMatch2(node, adjust)
            Renamed2(node, adjust)
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    Private Sub DeletedMatch(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsDeleted Then Exit Sub
        ' The node is only queued here. Later handlers in the same call can still update it before
        ' RemoveRemovedItems takes it out.
        ArrIsRemove.Add(node)
    End Sub
    Private Sub MovedMatch2(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsMoved Then Exit Sub
        ArrIsRemove.Add(node)
    End Sub
    Private Sub IsEnableDisable2(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsEnaDis Then Exit Sub
        node.ImageKey = adjust.ImageKey
        node.SelectedImageKey = adjust.ImageKey
    End Sub
    Private Sub ImageFromProfileAdjust(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsProfile Then Exit Sub
        node.ImageKey = adjust.ImageKey
        node.SelectedImageKey = adjust.ImageKey
    End Sub
    Private Sub RestoredMatch2(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsReStored Then Exit Sub
        node.ObjCategory = adjust.ObjCategory
        node.ImageKey = adjust.ImageKey
        node.SelectedImageKey = adjust.ImageKey
        node.AdsPath = adjust.AdsPath
        node.CachedAdsPath = adjust.AdsPath
    End Sub
    Private Sub Renamed2(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If Not adjust.IsRenamed Then Exit Sub
        Dim newtext As String = String.Empty
        If node.Text.Contains(node.AddDomain.DomainName & Separators.DomainSeparator) Then newtext = node.AddDomain.DomainName & Separators.DomainSeparator
        node.Text = newtext & adjust.NewValue
        node.CachedValue = newtext & adjust.NewValue
        node.AdsPath = adjust.NewAdsPath
        node.CachedAdsPath = adjust.NewAdsPath
    End Sub

    ''' <summary>
    ''' Starts at the root for each pending created, restored or moved adjustment and searches for
    ''' the parent node to reload.
    ''' </summary>
    Private Sub GoThroughGroupNodes4(ByVal node As myTreeNode)
        Try
            For Each adjust As AddAdjust In myAd
                TheGoThroughGroupNodes4(node, adjust)
            Next
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    Private Sub TheGoThroughGroupNodes4(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        Try
            If adjust.IsDone Then Exit Sub
            If adjust.AdjustType <> MiscTexts.MiscTextThree Then Exit Sub
            If Not (adjust.IsCreated Or adjust.IsReStored Or adjust.IsMoved) Then Exit Sub
            TheTreeNodeMatchItem(node, adjust)
        Catch ex As Exception
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The root itself is tested too. Once a node matches, its subtree is not searched, but its
    ''' siblings still are, because GoThroughChildNodes ignores the result.
    ''' </summary>
    Private Sub TheTreeNodeMatchItem(ByVal node As myTreeNode, ByVal adjust As AddAdjust)
        If TreeNodeMatchItem2(node, adjust) Then Exit Sub
        GoThroughChildNodes(node, adjust)
    End Sub
    Private Function GoThroughChildNodes(ByVal node As myTreeNode, ByVal adjust As AddAdjust) As Boolean

        For Each item As myTreeNode In node.Nodes
            TheTreeNodeMatchItem(item, adjust)
        Next

    End Function
    Private Function TreeNodeMatchItem2(ByVal node As myTreeNode, ByVal adjust As AddAdjust) As Boolean
        ' On a mismatch the function exits without a value and returns False, so the search goes
        ' on into the children.
        If node.AdsPath.ToLower(CultureInfo.CurrentCulture) <> adjust.ParentAdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Function
        ' It's a match
        ReloadChildren(node)
        Return True

    End Function
    Private Sub ReloadChildren(ByVal node As myTreeNode)
        ' Only expanded nodes are reloaded through ADChildren.TviewChildren; collapsed ones are
        ' left untouched.
        If Not node.IsExpanded Then Exit Sub
        Dim myChild As New ADChildren(node)
        myChild.TviewChildren()
    End Sub

    Private Sub GoThroughForms()
        ' Both checks build the lazy caches. The form walk runs only when there is at least one
        ' membership adjustment and at least one open membership form.
        If NoAdjusts() Then Exit Sub
        If NoForms() Then Exit Sub
        GoThroughForms2()
    End Sub
    Private Sub GoThroughForms2()
        For Each myForm As FormSecond In ArrForms
            TheForm(myForm)
        Next
    End Sub
    ''' <summary>
    ''' Each form is refreshed at most once. RefreshForDrawnMemberships is skipped when the
    ''' removed-membership check has already refreshed the form.
    ''' </summary>
    Private Sub TheForm(ByVal myform As FormSecond)
        ' Each form is refreshed at most once. RefreshForDrawnMemberships is skipped once the removed-membership
        ' check has already refreshed the form.
        If RemoveMembershipsFromMemberList(myform) Then Exit Sub
        If RefreshForDrawnMemberships(myform) Then Exit Sub
    End Sub
    ''' <summary>
    ''' Refreshes the form when any membership adjustment's AdsPath matches an item in its
    ''' removed-memberships list. The search stops at the first hit; with no hit the function
    ''' returns the default False.
    ''' </summary>
    Private Function RemoveMembershipsFromMemberList(ByVal myform As FormSecond) As Boolean
        For Each adjust As AddAdjust In ArrMemAdjusts
            For Each item As myListViewItem In myform.FormDrawAndMemberships.ArrRemovedMemberhips
                If adjust.AdsPath.ToLower(CultureInfo.CurrentCulture) = item.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                    myform.FormDrawAndMemberships.RefreshMe()
                    Return True
                End If
            Next
        Next

    End Function
    ''' <summary>
    ''' Same search against the Membership of each drawn item. It also returns False when nothing
    ''' matches.
    ''' </summary>
    Private Function RefreshForDrawnMemberships(ByVal myform As FormSecond) As Boolean
        For Each adjust As AddAdjust In ArrMemAdjusts
            For Each item As DrawAddMembership In myform.FormDrawAndMemberships.ArrDrawItems
                If adjust.AdsPath.ToLower(CultureInfo.CurrentCulture) = item.Membership.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                    myform.FormDrawAndMemberships.RefreshMe()
                    Return True
                End If
            Next
        Next

    End Function
    ''' <summary>
    ''' Returns True only for an empty list; otherwise it falls through to the Boolean default,
    ''' False.
    ''' </summary>
    Private Function NoAdjusts() As Boolean
        If ArrMemAdjusts.Count = 0 Then Return True
    End Function
    Private Function NoForms() As Boolean
        If ArrForms.Count = 0 Then Return True
    End Function
    Private ReadOnly Property IsHomeOrProfPath(ByVal myadjust As AddAdjust) As Boolean
        Get
            ' Or evaluates both comparisons. An adjustment with a null PropData throws here.
            Return myadjust.PropData.Identifier = LocalizedStrings.strFrHomeDirectory Or myadjust.PropData.Identifier = LocalizedStrings.strFrProfilepath
        End Get
    End Property
    ''' <summary>
    ''' Keeps only adjustments whose PropData identifier is the members or member-of string,
    ''' skipping those without PropData. No IsDone or AdjustType filter is applied.
    ''' </summary>
    Private ReadOnly Property ArrMemAdjusts() As System.Collections.ArrayList
        Get
            If _ArrMems Is Nothing Then
                _ArrMems = New System.Collections.ArrayList
                For Each adjust As AddAdjust In myAd
                    If adjust.PropData IsNot Nothing Then
                        If adjust.PropData.Identifier = LocalizedStrings.strFrAdMembers Or adjust.PropData.Identifier = LocalizedStrings.strFrAdMemberOf Then _ArrMems.Add(adjust)
                    End If

                Next
            End If
            Return _ArrMems
        End Get
    End Property
    Private ReadOnly Property ArrForms() As System.Collections.ArrayList
        Get
            If _ArrDraws Is Nothing Then
                _ArrDraws = New System.Collections.ArrayList
                ' Keeps live forms of the draw-and-memberships type from Cache1. Null and disposed
                ' entries are skipped, and any entry that is not a FormSecond throws
                ' InvalidCastException.
                For Each myform As Object In ListCaches.Cache1
                    If myform Is Nothing Then Continue For
                    If CType(myform, FormSecond).IsDisposed Then Continue For
                    If Not CType(myform, FormSecond).FormType.IsDrawAndmemberships Then Continue For
                    _ArrDraws.Add(myform)
                Next
            End If
            Return _ArrDraws
        End Get
    End Property
End Class
End Namespace

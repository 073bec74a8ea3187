' Applies a batch of MiscTextFour adjustments to open views. Local list views flagged IsSam have
' matching items deleted, renamed, enabled or disabled, or given new attribute values, and created
' entries are added to the form's FormRemoteSam list. Local data grids in Cache7 whose SID matches
' an adjustment get new row values or a new caption, or are greyed out. RunArray runs the
' list-view pass, then the grid pass, then DoInheritedListview, which sets IsDone on every
' MiscTextFour adjustment. Each step that applies a change skips adjustments already done, so a
' later run over the same list applies none of them again.
Namespace AducPlus
Public Class AdjustSam
    ''' <summary>
    ''' The caller's list is kept by reference, so IsDone flags set here are seen by anything else
    ''' holding the same list.
    ''' </summary>
    Private arrayAdjust As ArrayList

    Public Sub New(ByVal sArray As ArrayList)
        arrayAdjust = sArray
    End Sub

    ''' <summary>
    ''' The two view passes must come before DoInheritedListview: they return early on IsDone, so
    ''' marking the adjustments first would leave every view unchanged.
    ''' </summary>
    Public Sub RunArray()
        Try
            DoLocalListviewItems()
            DoRemoteSamListviews()
            DoInheritedListview()
        Catch ex As Exception
            Dim ErObj As New ErrControl(ex)
            ErObj.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Only flags MiscTextFour adjustments as done; adjustments of other types are left as they
    ''' are.
    ''' </summary>
    Private Sub DoInheritedListview()
        For Each MyAdj As AddAdjust In arrayAdjust
            If MyAdj.AdjustType = Localization.MiscTexts.MiscTextFour Then
                MyAdj.IsDone = True
            End If
        Next
    End Sub

    Private Sub DoLocalListviewItems()
        For Each MyObject As Object In Localization.ListCaches.Cache5
            DoListviewObject(MyObject)
        Next
    End Sub

    Private Sub DoListviewObject(ByVal MyObject As Object)
        If MyObject Is Nothing Then
            Return
        End If
        If CType(MyObject, myListView).Form Is Nothing Then
            Return
        End If
        DoListview(CType(MyObject, myListView))
    End Sub

    ''' <summary>
    ''' Only IsSam list views with a form are changed. The inner Try/Finally pairs BeginUpdate with
    ''' EndUpdate so painting resumes even if an item step throws. The outer catch reports the error
    ''' for this list view alone, so the rest of Cache5 is still processed.
    ''' </summary>
    Private Sub DoListview(ByVal MyListview As myListView)
        Try
            If MyListview.Form Is Nothing Then
                Return
            End If
            If Not MyListview.IsSam Then
                Return
            End If
            MyListview.ListViewItemSorter = Nothing
            MyListview.BeginUpdate()
            Try
                DoListviewItems(MyListview)
                DoInheritedListviewItem(MyListview)
            Finally
                MyListview.EndUpdate()
            End Try
        Catch Er As Exception
            Dim ErObj As New ErrControl(Er)
            ErObj.FormErCon()
        End Try
    End Sub

    Private Sub DoListviewItems(ByVal MyListview As myListView)
        For Each MyItem As myListViewItem In MyListview.Items
            DoListviewItem(MyListview, MyItem)
        Next
    End Sub

    ''' <summary>
    ''' Only IsLocal items are compared, and each is checked against every adjustment, so one item
    ''' can take changes from several adjustments in one pass.
    ''' </summary>
    Private Sub DoListviewItem(ByVal MyListview As myListView, ByVal MyItem As myListViewItem)
        If Not MyItem.IsLocal Then
            Return
        End If
        For Each MyAdj As AddAdjust In arrayAdjust
            DoListviewItem(MyListview, MyItem, MyAdj)
        Next
    End Sub

    ''' <summary>
    ''' The item text must equal the adjustment Name exactly, while Computer is compared ignoring
    ''' case: item "Guest" on "PC1" matches Name "Guest" with Computer "pc1" but not Name "guest".
    ''' The four steps test their own flags independently, so one adjustment can both rename and set
    ''' an attribute. The catch is per adjustment, so a failure does not stop the others.
    ''' </summary>
    Private Sub DoListviewItem(ByVal MyListview As myListView, ByVal MyItem As myListViewItem, ByVal MyAdj As AddAdjust)
        Try
            If MyAdj.IsDone Then
                Return
            End If
            If MyAdj.AdjustType <> Localization.MiscTexts.MiscTextFour Then
                Return
            End If
            If MyItem.Text <> MyAdj.Name Then
                Return
            End If
            If MyItem.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) <> MyAdj.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Return
            End If
            DoDelete(MyListview, MyItem, MyAdj)
            DoRename(MyListview, MyItem, MyAdj)
            DoEnaDis(MyListview, MyItem, MyAdj)
            DoAttr(MyListview, MyItem, MyAdj)
        Catch Er As Exception
            Dim ErObj As New ErrControl(Er)
            ErObj.FormErCon()
        End Try
    End Sub

    Private Sub DoDelete(ByVal MyListview As myListView, ByVal MyItem As myListViewItem, ByVal MyAdj As AddAdjust)
        If Not MyAdj.IsDeleted Then
            Return
        End If
        MyItem.Remove()
    End Sub

    ''' <summary>
    ''' The AdsPath is rebuilt from the item's Domain, the Separators.iyw string and the new name.
    ''' CachedAdsPath is set to the same value so both stay in step with the displayed text.
    ''' </summary>
    Private Sub DoRename(ByVal MyListview As myListView, ByVal MyItem As myListViewItem, ByVal MyAdj As AddAdjust)
        If Not MyAdj.IsRenamed Then
            Return
        End If
        MyItem.Text = MyAdj.Newname
        MyItem.AdsPath = MyItem.Domain & Localization.Separators.iyw & MyAdj.Newname
        MyItem.CachedAdsPath = MyItem.AdsPath
    End Sub

    Private Sub DoEnaDis(ByVal MyListview As myListView, ByVal MyItem As myListViewItem, ByVal MyAdj As AddAdjust)
        If Not MyAdj.IsEnaDis Then
            Return
        End If
        ' ConfigTextSeven strips the DisabledPrefix from the icon key and ConfigTextSix prefixes
        ' it. Any other value leaves the icon as it is. Replace removes every occurrence of the
        ' marker, not only a leading one.
        If MyAdj.PropData.NewValue = Localization.ConfigTexts.ConfigTextSeven Then
            MyItem.ImageKey = MyItem.ImageKey.Replace(Localization.StringResources2.DisabledPrefix, String.Empty)
        ElseIf MyAdj.PropData.NewValue = Localization.ConfigTexts.ConfigTextSix Then
            MyItem.ImageKey = Localization.StringResources2.DisabledPrefix & MyItem.ImageKey
        End If
    End Sub

    Private Sub DoAttr(ByVal MyListview As myListView, ByVal MyItem As myListViewItem, ByVal MyAdj As AddAdjust)
        If Not MyAdj.IsAttribute Then
            Return
        End If
        MyItem.SetValue(MyAdj.PropData.Identifier, MyAdj.PropData.NewValue)
    End Sub

    Private Sub DoInheritedListviewItem(ByVal MyListview As myListView)
        If MyListview.Form.InheritedItem Is Nothing Then
            Return
        End If
        For Each MyAdj As AddAdjust In arrayAdjust
            DoInheritedListviewItem(MyListview, MyAdj)
        Next
    End Sub

    ''' <summary>
    ''' Created, not-yet-done MiscTextFour adjustments are added by Name to the form's FormRemoteSam
    ''' list when their Computer equals the InheritedItem text, ignoring case.
    ''' </summary>
    Private Sub DoInheritedListviewItem(ByVal MyListview As myListView, ByVal MyAdj As AddAdjust)
        If MyAdj.IsDone Then
            Return
        End If
        If MyAdj.AdjustType <> Localization.MiscTexts.MiscTextFour Then
            Return
        End If
        If Not MyAdj.IsCreated Then
            Return
        End If
        If MyAdj.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) <> MyListview.Form.InheritedItem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) Then
            Return
        End If
        MyListview.Form.FormRemoteSam.AddToListview(MyAdj.Name)
    End Sub

    ''' <summary>
    ''' RollbackFlags.hfh is set for the whole Cache7 pass and cleared in Finally, so it cannot
    ''' remain set if an error escapes the loop.
    ''' </summary>
    Private Sub DoRemoteSamListviews()
        Try
            Localization.RollbackFlags.hfh = True
            For Each MyObject As Object In Localization.ListCaches.Cache7
                DoRemoteSamListviewObject(MyObject)
            Next
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        Finally
            Localization.RollbackFlags.hfh = False
        End Try
    End Sub

    Private Sub DoRemoteSamListviewObject(ByVal MyObject As Object)
        If MyObject Is Nothing Then
            Return
        End If
        If CType(MyObject, myDataGridView).Form Is Nothing Then
            Return
        End If
        DoInheritedDatagridView(CType(MyObject, myDataGridView))
    End Sub

    ''' <summary>
    ''' Only grids with at least one row and flagged IsLocal are updated. The SID-level rename and
    ''' delete run before row values are copied in.
    ''' </summary>
    Private Sub DoInheritedDatagridView(ByVal MyGrid As myDataGridView)
        If MyGrid.Form Is Nothing Then
            Return
        End If
        If MyGrid.Rows.Count = 0 Then
            Return
        End If
        If Not MyGrid.IsLocal Then
            Return
        End If
        ChangeInheritedSid(MyGrid)
        DoInheritedDatagridViewItem(MyGrid)
    End Sub

    Private Sub ChangeInheritedSid(ByVal MyGrid As myDataGridView)
        For Each MyAdj As AddAdjust In arrayAdjust
            DoInheritedSid(MyGrid, MyAdj)
        Next
    End Sub

    ''' <summary>
    ''' The adjustment applies when its SID equals the grid's SID. Rename and delete are separate
    ''' checks, so both may apply.
    ''' </summary>
    Private Sub DoInheritedSid(ByVal MyGrid As myDataGridView, ByVal MyAdj As AddAdjust)
        Try
            If MyAdj.IsDone Then
                Return
            End If
            If MyAdj.AdjustType <> Localization.MiscTexts.MiscTextFour Then
                Return
            End If
            If MyAdj.SID <> MyGrid.SID Then
                Return
            End If
            DoInheritedSidRename(MyGrid, MyAdj)
            DoInheritedSidDelete(MyGrid, MyAdj)
        Catch Er As Exception
            Dim ErObj As New ErrControl(Er)
            ErObj.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The new name is taken from PropData.NewValue, unlike the list-view rename, which uses
    ''' Newname. The grid text, its cached value and the form caption all take it.
    ''' </summary>
    Private Sub DoInheritedSidRename(ByVal MyGrid As myDataGridView, ByVal MyAdj As AddAdjust)
        If Not MyAdj.IsRenamed Then
            Return
        End If

        MyGrid.Text = MyAdj.PropData.NewValue
        MyGrid.CachedValue = MyAdj.PropData.NewValue
        MyGrid.Form.Text = Localization.InterfaceStrings2.strFrInterfacePropertiesof(MyGrid.Text)
    End Sub

    Private Sub DoInheritedSidDelete(ByVal MyGrid As myDataGridView, ByVal MyAdj As AddAdjust)
        If Not MyAdj.IsDeleted Then
            Return
        End If
        DisableControls(MyGrid)
        MyGrid.SID = MyAdj.SID
    End Sub

    Private Sub DoInheritedDatagridViewItem(ByVal MyGrid As myDataGridView)
        For Each MyAdj As AddAdjust In arrayAdjust
            DoInheritedDatagridViewItem(MyGrid, MyAdj)
        Next
    End Sub

    ''' <summary>
    ''' This step does not test AdjustType: any not-done adjustment with the grid's SID is copied
    ''' into each row whose property Identifier matches.
    ''' </summary>
    Private Sub DoInheritedDatagridViewItem(ByVal MyGrid As myDataGridView, ByVal MyAdj As AddAdjust)
        If MyAdj.IsDone Then
            Return
        End If
        If MyAdj.SID <> MyGrid.SID Then
            Return
        End If
        For Each MyRow As myDataGridViewRow In MyGrid.Rows
            DoInheritedDatagridViewItem(MyGrid, MyAdj, MyRow)
        Next
    End Sub

    ''' <summary>
    ''' Text, CachedValue and the cell at column index 1 all receive the new value, so the row's
    ''' display and cache agree.
    ''' </summary>
    Private Sub DoInheritedDatagridViewItem(ByVal MyGrid As myDataGridView, ByVal MyAdj As AddAdjust, ByVal MyRow As myDataGridViewRow)
        If MyRow.PropData.Identifier <> MyAdj.PropData.Identifier Then
            Return
        End If
        MyRow.Text = MyAdj.PropData.NewValue
        MyRow.CachedValue = MyAdj.PropData.NewValue
        MyRow.Cells(1).Value = MyAdj.PropData.NewValue
    End Sub

    ''' <summary>
    ''' Rows turn LightGray, the grid is disabled, and each of the five buttons is disabled only if
    ''' it exists. Errors are reported here and not rethrown, so DoInheritedSidDelete still assigns
    ''' the SID afterwards.
    ''' </summary>
    Private Sub DisableControls(ByVal MyGrid As myDataGridView)
        Try
            For Each item As myDataGridViewRow In MyGrid.Rows
                item.DefaultCellStyle.BackColor = Drawing.Color.LightGray
            Next
            MyGrid.Enabled = False
            If MyGrid.Form.myButton1 IsNot Nothing Then MyGrid.Form.myButton1.Enabled = False
            If MyGrid.Form.myButton2 IsNot Nothing Then MyGrid.Form.myButton2.Enabled = False
            If MyGrid.Form.myButton3 IsNot Nothing Then MyGrid.Form.myButton3.Enabled = False
            If MyGrid.Form.myButton16 IsNot Nothing Then MyGrid.Form.myButton16.Enabled = False
            If MyGrid.Form.myButton17 IsNot Nothing Then MyGrid.Form.myButton17.Enabled = False
        Catch Ex As Exception
            Dim ErObj As New ErrControl(Ex)
            ErObj.FormErCon()
        End Try
    End Sub

End Class
End Namespace

Namespace AducPlus
Public Class AdjustWmi
    'this class adjust anchor list view items that used wmi .. example ports and shares 
    'after its adjustment.

    Private alAdjusts As ArrayList

    Sub New(ByVal sArray As ArrayList)
        alAdjusts = sArray
    End Sub

    'methods
    Public Sub RunArray()
        ' Adjustment must run before AdjustToTrue, because AdjustAnItm skips entries already done
        ' and marking first would skip them all. If the adjustment throws, the marking is skipped
        ' and the entries stay pending.
        Try
            'adjust anchor first 
            AdjustListViewItemArray()
            'set all add adjust done flag to true
            AdjustToTrue()
        Catch ex As Exception
            Dim erro5 As New ErrControl(ex)
            erro5.FormErCon()
        End Try
    End Sub

    Private Sub AdjustToTrue()
        ' Every AdjustForWmi entry is marked done, including ones that matched no list entry.
        For Each atAd As AddAdjust In alAdjusts
            If atAd.AdjustType = Localization.MiscTexts.MiscTextTwo Then
                atAd.IsDone = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' will loop throw all objects in the array and adjust them
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AdjustListViewItemArray()
        For Each objectItem As Object In Localization.ListCaches.Cache5
            AdjustListViewItem(objectItem)
        Next
    End Sub

    ''' <summary>
    ''' for any object in the list of lav items ... is it wmi or not wmi 
    ''' </summary>
    ''' <param name="objectItem"></param>
    ''' <remarks></remarks>
    Private Sub AdjustListViewItem(ByVal objectItem As Object)
        If objectItem Is Nothing Then Exit Sub
        ' DirectCast throws if an entry of Cache5 is not a myListView. The error reaches
        ' RunArray and ends the whole pass.
        Dim objAct As myListView = DirectCast(objectItem, myListView)
        If objAct.Form Is Nothing Then Exit Sub
        AdjustLvByCategory(objAct)
    End Sub

    Private Sub AdjustLvByCategory(ByVal objAct As myListView)
        Try
            If objAct.Form Is Nothing Then Exit Sub
            If objAct.IsWmi = False Then Exit Sub

            'if sorted 
            objAct.ListViewItemSorter = Nothing

            ' Redrawing stays suspended until EndUpdate in Finally, which also runs when the
            ' adjustment throws.
            objAct.BeginUpdate()
            AdjustAnchor(objAct)
        Catch ex As Exception
            Dim erro5 As New ErrControl(ex)
            erro5.FormErCon()
        Finally
            objAct.EndUpdate()
        End Try
    End Sub

    Private Sub AdjustAnchor(ByVal objAct As myListView)
        For Each wmiItem As myListViewItem In objAct.Items
            AdjustAnchWItem(objAct, wmiItem)
        Next
    End Sub

    Private Sub AdjustAnchWItem(ByVal objAct As myListView, ByVal wmiItem As myListViewItem)
        For Each atAd As AddAdjust In alAdjusts
            AdjustAnItm(objAct, wmiItem, atAd)
        Next
    End Sub

    Private Sub AdjustAnItm(ByVal objAct As myListView, ByVal wmiItem As myListViewItem, ByVal atAd As AddAdjust)
        Try
            If atAd.IsDone Then Exit Sub
            If atAd.AdjustType <> Localization.MiscTexts.MiscTextTwo Then Exit Sub
            'if the computer of the item is null then exit
            If wmiItem.Computer Is Nothing Then Exit Sub
            ' Computer names match ignoring case, and Text and ObjCategory must also be equal.
            If wmiItem.Computer.ToLower(System.Globalization.CultureInfo.CurrentCulture) _
                <> atAd.lItem.Computer.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Exit Sub
            'if computer are not equal or the name not equal or category ... exit it (wont adjust it)
            If wmiItem.Text <> atAd.lItem.Text Then Exit Sub
            If wmiItem.ObjCategory <> atAd.lItem.ObjCategory Then Exit Sub

            'if we pass all exit condition above ..U set the item lvItem.text ,o.data
            'category ,text or process of objdata
            ObjDataRenewisNam(objAct, wmiItem, atAd)
            ' Only one of the two calls acts. Processes go through ObjDataRenewisPid, which also
            ' needs an equal ProcessID because several processes can share a name.
            ObjDataRenewisPid(objAct, wmiItem, atAd)

        Catch ex As Exception
            Dim erro5 As New ErrControl(ex)
            erro5.FormErCon()
        End Try

    End Sub

    Private Sub ObjDataRenewisNam(ByVal objAct As myListView, ByVal wmiItem As myListViewItem, ByVal atAd As AddAdjust)
        'if it is process 
        If wmiItem.ObjCategory = Localization.StringTableTwo.Message60 Then Exit Sub
        'if it not process .. make all adjust 
        If Adjust_NotProcess(wmiItem, atAd) = True Then Exit Sub
        'adjust wmi item 
        adjLiWmiItem(objAct, wmiItem, atAd)
        ' Reset so that a later adjust entry for the same item is not skipped by the check in
        ' adjLiWmiItem.
        wmiItem.IsAlreadyUpdated = False
    End Sub

    Private Sub ObjDataRenewisPid(ByVal objAct As myListView, ByVal wmiItem As myListViewItem, ByVal atAd As AddAdjust)
        'if it not process exit
        If wmiItem.ObjCategory <> Localization.StringTableTwo.Message60 Then Exit Sub
        'if process id is not the same ,exit it 
        If wmiItem.Data.ProcessID <> atAd.lItem.Data.ProcessID Then Exit Sub
        If Adjust_NotProcess(wmiItem, atAd) = True Then Exit Sub

        'adjust wmi item 
        adjLiWmiItem(objAct, wmiItem, atAd)
        wmiItem.IsAlreadyUpdated = False
    End Sub

    Private Function Adjust_NotProcess(ByVal wmiItem As myListViewItem, ByVal atAd As AddAdjust) As Boolean

        ' Nothing converts to False here. When lItem is done, the list entry is removed instead of
        ' updated, and True stops the caller from updating it.
        If atAd.lItem.IsDone = False Then
            Return Nothing
        Else
            wmiItem.Remove()
            Return True
        End If

    End Function

    Private Sub adjLiWmiItem(ByVal objAct As myListView, ByVal wmiItem As myListViewItem, ByVal atAd As AddAdjust)
        If wmiItem.IsAlreadyUpdated = True Then Exit Sub
        wmiItem.Data = atAd.lItem.Data
        Dim oWmi As New WMIshow(wmiItem)

        oWmi.UpdateItem(objAct)
    End Sub


End Class
End Namespace

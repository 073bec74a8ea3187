' Applies group membership changes from the second form to the directory, in copy, move and enter
' modes, each step gated by a flag on the form's FormType. A typical write reads an object's
' current values of one membership attribute (the strFrAdMembers or strFrAdMemberOf key), merges
' new distinguished names into them, and passes the old and merged lists to
' ADMembershipFast.ReturnMe. The Boolean helpers return True to mean stop, after a reported
' ErrorItem or a caught exception. In that case the form stays open; otherwise the caller closes
' it and runs Finish. NameSelected replaces myItem with the object typed in the text box, and the
' enter checks act on that object.
Imports Localization

Namespace AducPlus
Public Class FormMembershipCopy
    Private myFormSecond As FormSecond
    ''' <summary>
    ''' Object whose membership is written: the copy paths set it from InheritedItem, and
    ''' NameSelected replaces it in the enter paths.
    ''' </summary>
    Private myItem As myListViewItem
    ''' <summary>
    ''' Pending AddGroupDivide entries for the move paths. The list lives as long as this instance,
    ''' so entries added by MoveGroupsMembersOf are still present when MoveGroupsMembers runs.
    ''' </summary>
    Private myAddGroupDivideList As New ArrayList()

    Public Sub New(ByVal sForm As FormSecond)
        MyBase.New()
        myFormSecond = sForm
    End Sub
    ''' <summary>
    ''' Both steps are called, but each one returns at once unless its FormType flag is set, so the
    ''' flags decide whether memberOf, members or both are written.
    ''' </summary>
    Public Sub DoCopy()
        Me.CopyGroupsMembersOf()
        Me.CopyReturnCnToOu()
    End Sub
    ''' <summary>
    ''' Each move step first writes the AddGroupDivide changes built from Cache3, then adds the
    ''' inherited items the same way a copy does.
    ''' </summary>
    Public Sub DoMove()
        Me.MoveGroupsMembersOf()
        Me.MoveGroupsMembers()
    End Sub
    Private Sub MoveGroupsMembersOf()
        If Not myFormSecond.FormType.TypeIsEnterAndDrawBoxMemberOf Then Exit Sub
        AddItemsToAddGroupDivideList(LocalizedStrings.strFrAdMemberOf)
        AddItemsToArray()
        RemoveItemsFromServer()
        ' The copy runs even when RemoveItemsFromServer stopped early at an entry that reported an
        ' error.
        CopyGroupsMembersOf()
    End Sub
    Private Sub MoveGroupsMembers()
        If Not myFormSecond.FormType.TypeIsEnterAndDrawBoxMember Then Exit Sub
        AddItemsToAddGroupDivideList(LocalizedStrings.strFrAdMembers)
        AddItemsToArray()
        RemoveItemsFromServer()
        CopyReturnCnToOu()
    End Sub
    ''' <summary>
    ''' Adds one AddGroupDivide per distinct source group of the cached items, skipping a group
    ''' whose AdsPath already matches an entry's Litem.
    ''' </summary>
    Private Sub AddItemsToAddGroupDivideList(ByVal identifier As String)
        Dim litem As myListViewItem
        For Each litem In ListCaches.Cache3
            If ReturnIfAlreadyExists(litem) Then Continue For
            myAddGroupDivideList.Add(New AddGroupDivide(litem.GroupFrom, identifier))
        Next
    End Sub
    ''' <summary>
    ''' Returns the default False when no entry matches, because the loop falls through without an
    ''' explicit Return.
    ''' </summary>
    Private Function ReturnIfAlreadyExists(ByVal lItem As myListViewItem) As Boolean
        Dim addDivideItem As AddGroupDivide
        For Each addDivideItem In myAddGroupDivideList
            If addDivideItem.Litem.AdsPath = lItem.GroupFrom.AdsPath Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Each entry receives the whole Cache3 list, not only the items that came from its own group.
    ''' </summary>
    Private Sub AddItemsToArray()
        Dim addDivideItem As AddGroupDivide
        For Each addDivideItem In myAddGroupDivideList
            addDivideItem.AddToArray(ListCaches.Cache3)
        Next
    End Sub
    ''' <summary>
    ''' Stops at the first entry whose write reports an ErrorItem, so entries after it are not
    ''' written. A caught exception returns False, so the loop goes on.
    ''' </summary>
    Private Sub RemoveItemsFromServer()
        Dim aItem As AddGroupDivide
        For Each aItem In myAddGroupDivideList
            If RemoveItemsFromServer(aItem) Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' Runs all seven checks in order, and each returns unless its FormType flag is set. Each check
    ''' that calls NameSelected overwrites myItem, so a later check works on the object resolved
    ''' last.
    ''' </summary>
    Public Sub DoEnter()
        CheckCopyMemberOf()
        CheckMoveMemberOf()
        CheckMoveMember()
        CheckCopyOtherMemberOf()
        CheckCopyOtherGroupMemberOf()
        CheckCopyOtherMember()
        CheckMoveOtherGroupMemberOf()
    End Sub
    ''' <summary>
    ''' Merges the inherited items' distinguished names into the inherited item's memberOf values.
    ''' On an error the form stays open and Finish is not run.
    ''' </summary>
    Private Sub CopyGroupsMembersOf()
        If Not myFormSecond.FormType.TypeIsEnterAndDrawBoxMemberOf Then Exit Sub
        myItem = myFormSecond.InheritedItem
        If SetCurrentItem(myItem, LocalizedStrings.strFrAdMemberOf) Then Exit Sub
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' Same flow as CopyGroupsMembersOf, applied to the members attribute.
    ''' </summary>
    Private Sub CopyReturnCnToOu()
        If Not myFormSecond.FormType.TypeIsEnterAndDrawBoxMember Then Exit Sub
        myItem = myFormSecond.InheritedItem
        If SetCurrentItem(myItem, LocalizedStrings.strFrAdMembers) Then Exit Sub
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' Only one of the two writes runs, chosen by whether the item is a group. Finish runs even
    ''' when that write failed and the form stayed open.
    ''' </summary>
    Private Sub CheckCopyMemberOf()
        If Not myFormSecond.FormType.TypeIsEnterAndAddObjects Then Exit Sub
        myItem = myFormSecond.InheritedItem
        CopyMemberOf()
        CopyMember()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' For a group, every selected item in the asking form's list is added to its members.
    ''' </summary>
    Private Sub CopyMemberOf()
        If Not myItem.IsGroup Then Exit Sub
        If RemoveItemsFromServer(myItem, _
                                 LocalizedStrings.strFrAdMembers, _
                                 myFormSecond.AskingForm.myListView1, False) Then Exit Sub
        myFormSecond.Close()
    End Sub
    ''' <summary>
    ''' For a non-group, only the selected items that are groups are added to its memberOf.
    ''' </summary>
    Private Sub CopyMember()
        If myItem.IsGroup Then Exit Sub
        If RemoveItemsFromServer(myItem, _
                                 LocalizedStrings.strFrAdMemberOf, _
                                 myFormSecond.AskingForm.myListView1, True) Then Exit Sub
        myFormSecond.Close()
    End Sub
    ''' <summary>
    ''' Adds the inherited items as members of the object typed in the text box. When NameSelected
    ''' returns True there is no usable name, and nothing is written.
    ''' </summary>
    Private Sub CheckMoveMemberOf()
        If Not myFormSecond.FormType.TypeIsEnterAndMakeMem Then Exit Sub
        If NameSelected() Then Exit Sub
        If SetCurrentItem(myItem, LocalizedStrings.strFrAdMembers) Then Exit Sub
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' Mirror of CheckMoveMemberOf: the inherited items are added to the typed object's memberOf
    ''' list.
    ''' </summary>
    Private Sub CheckMoveMember()
        If Not myFormSecond.FormType.TypeIsEnterAndAddMem Then Exit Sub
        If NameSelected() Then Exit Sub
        If SetCurrentItem(myItem, LocalizedStrings.strFrAdMemberOf) Then Exit Sub
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' Reads the typed object's memberOf values once and merges them into each inherited item's own
    ''' memberOf. A failing item does not stop the others, and the form closes afterwards either
    ''' way.
    ''' </summary>
    Private Sub CheckCopyOtherMemberOf()
        If Not myFormSecond.FormType.TypeIsEnterAndSameMemOf Then Exit Sub
        If NameSelected() Then Exit Sub
        Dim myADEntry As New ADEntry(myItem.AdsPath)
        Dim DefaultarrDirectParentPath As ArrayList = myADEntry.RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True)
        Dim litem As myListViewItem
        For Each litem In myFormSecond.InheritedarrLitems
            RemoveItemsFromServer(litem, LocalizedStrings.strFrAdMemberOf, DefaultarrDirectParentPath)
        Next
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' Same pattern on the members attribute: the typed object's members are added to each
    ''' inherited item.
    ''' </summary>
    Private Sub CheckMoveOtherGroupMemberOf()
        If Not myFormSecond.FormType.TypeIsEnterAndGroupAddOther Then Exit Sub
        If NameSelected() Then Exit Sub
        Dim myADEntry As New ADEntry(myItem.AdsPath)
        Dim DefaultarrDirectParentPath As ArrayList = myADEntry.RetAttrToArray(LocalizedStrings.strFrAdMembers, True)
        Dim litem As myListViewItem
        For Each litem In myFormSecond.InheritedarrLitems
            RemoveItemsFromServer(litem, LocalizedStrings.strFrAdMembers, DefaultarrDirectParentPath)
        Next
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' The typed object's members receive the union of all the inherited items' members, without
    ''' repeats.
    ''' </summary>
    Private Sub CheckCopyOtherMember()
        If Not myFormSecond.FormType.TypeIsEnterAndOtherAddGroup Then Exit Sub
        If NameSelected() Then Exit Sub
        RemoveItemsFromServer(myItem, LocalizedStrings.strFrAdMembers, GetDistinguishedNamesFromArrayList(myFormSecond.InheritedarrLitems, LocalizedStrings.strFrAdMembers))
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' The typed object's memberOf receives the union of all the inherited items' memberOf values.
    ''' </summary>
    Private Sub CheckCopyOtherGroupMemberOf()
        If Not myFormSecond.FormType.TypeIsEnterAndOtherMemOf Then Exit Sub
        If NameSelected() Then Exit Sub
        RemoveItemsFromServer(myItem, LocalizedStrings.strFrAdMemberOf, GetDistinguishedNamesFromArrayList(myFormSecond.InheritedarrLitems, LocalizedStrings.strFrAdMemberOf))
        myFormSecond.Close()
        Dim finishas As New Finish()
        finishas.DoFinish()
    End Sub
    ''' <summary>
    ''' Returns nothing, so callers never see an ErrorItem; exceptions still go to ErrControl. The
    ''' default list is copied first because callers pass the same list for every item, and merging
    ''' into it directly would carry one item's old values into the next item's write.
    ''' </summary>
    Private Sub RemoveItemsFromServer(ByVal Litem As myListViewItem, _
                                      ByVal identifier As String, _
                                      ByVal olDefaultarrDirectParentPath As ArrayList)
        Try
            Dim entries As ADEntry = New ADEntry(Litem.AdsPath)
            Dim oldarrDirectParentPath As ArrayList = entries.RetAttrToArray(identifier, True)
            Dim newarrDirectParentPath As ArrayList = CopyArrayList(olDefaultarrDirectParentPath)
            AddOneArrListToOther(oldarrDirectParentPath, newarrDirectParentPath)
            Dim dirTree As ADMembershipFast = New ADMembershipFast(Litem)
            If dirTree.ReturnMe(identifier, oldarrDirectParentPath, newarrDirectParentPath, (New ADEntry(Litem.AdsPath)).RetAttrToString(identifier)).ErrorItem Is Nothing Then Exit Sub
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Maps each item's AdsPath to a distinguished name through ADDomain. Input order is kept, and
    ''' duplicates are not removed.
    ''' </summary>
    Private Function GetDistinguishedNamesFromArrayList(ByVal arrLItems As ArrayList) As ArrayList
        Dim arrlNewTotalDiNames As New ArrayList()
        Dim litem As myListViewItem
        For Each litem In arrLItems
            arrlNewTotalDiNames.Add((New ADDomain()).GetDistNameFromAdsPath(litem.AdsPath))
        Next
        Return arrlNewTotalDiNames
    End Function
    ''' <summary>
    ''' Collects every item's identifier values into one list without repeats. Example: items
    ''' holding [G1, G2] and [G2, G3] give [G1, G2, G3].
    ''' </summary>
    Private Function GetDistinguishedNamesFromArrayList(ByVal arrLitems As ArrayList, ByVal identifier As String) As ArrayList
        Dim newtotalDiNames As New ArrayList()
        Dim litem As myListViewItem
        For Each litem In arrLitems
            For Each newDiName As String In (New ADEntry(litem.AdsPath)).RetAttrToArray(identifier, True)
                If Not newtotalDiNames.Contains(newDiName) Then
                    newtotalDiNames.Add(newDiName)
                End If
            Next
        Next
        Return newtotalDiNames
    End Function
    ''' <summary>
    ''' Uses only the selected items of the list view.
    ''' </summary>
    Private Function GetDistinguishedNamesFromArrayList(ByVal objMyListView As myListView) As ArrayList
        Dim arrlNewTotalDiNames As New ArrayList()
        Dim litem As myListViewItem
        For Each litem In objMyListView.SelectedItems
            arrlNewTotalDiNames.Add((New ADDomain()).GetDistNameFromAdsPath(litem.AdsPath))
        Next
        Return arrlNewTotalDiNames
    End Function
    ''' <summary>
    ''' Same as the list view overload, but skips any item that is not a group.
    ''' </summary>
    Private Function GroupsGetDistinguishedNamesFromArrayList(ByVal objMyListView As myListView) As ArrayList
        Dim arrlNewTotalDiNames As New ArrayList()
        Dim litem As myListViewItem
        For Each litem In objMyListView.SelectedItems
            If litem.IsGroup Then
                arrlNewTotalDiNames.Add((New ADDomain()).GetDistNameFromAdsPath(litem.AdsPath))
            End If
        Next
        Return arrlNewTotalDiNames
    End Function
    ''' <summary>
    ''' Appends to arrlReturn, in place, each string of arrlAdd that it lacks, so arrlReturn becomes
    ''' the union. Example: adding [A, B] to [B, C] gives [B, C, A]. Contains compares strings by
    ''' value and with case.
    ''' </summary>
    Private Sub AddOneArrListToOther(ByVal arrlAdd As ArrayList, ByVal arrlReturn As ArrayList)
        Dim tempstr As String
        For Each tempstr In arrlAdd
            If Not arrlReturn.Contains(tempstr) Then
                arrlReturn.Add(tempstr)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Shallow copy: the strings are shared but the list is new, so later appends leave the source
    ''' untouched.
    ''' </summary>
    Private Function CopyArrayList(ByVal arrlItems As ArrayList) As ArrayList
        Dim arrlHolder As New ArrayList()
        Dim str As String
        For Each str In arrlItems
            arrlHolder.Add(str)
        Next
        Return arrlHolder
    End Function
    ''' <summary>
    ''' Returns True when ADMembershipFast reports an ErrorItem or an exception is caught, so the
    ''' caller keeps the form open. Success returns False, and callers go on to close the form.
    ''' </summary>
    Private Function RemoveItemsFromServer(ByVal Litem As myListViewItem, _
                                           ByVal identifier As String, _
                                           ByVal o As myListView, _
                                           ByVal isReturnGroupsOnly As Boolean) As Boolean
        ' The new list starts as the selected distinguished names, and the current values are
        ' merged in, so existing memberships are kept alongside the added ones.
        Try
            Dim entries As ADEntry = New ADEntry(Litem.AdsPath)
            Dim oldarrDirectParentPath As ArrayList = entries.RetAttrToArray(identifier, True)
            Dim newarrDirectParentPath As ArrayList = Nothing
            If isReturnGroupsOnly = True Then
                newarrDirectParentPath = GroupsGetDistinguishedNamesFromArrayList(o)
            Else
                newarrDirectParentPath = GetDistinguishedNamesFromArrayList(o)
            End If
            AddOneArrListToOther(oldarrDirectParentPath, newarrDirectParentPath)
            Dim dirTree As ADMembershipFast = New ADMembershipFast(Litem)
            ' Exit Function returns the default False, which callers read as success.
            If dirTree.ReturnMe(identifier, oldarrDirectParentPath, newarrDirectParentPath, (New ADEntry(Litem.AdsPath)).RetAttrToString(identifier)).ErrorItem Is Nothing Then Exit Function
            Return True
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Merges the inherited items' distinguished names into Litem's identifier values and writes
    ''' the result. Returns True on an ErrorItem or a caught exception.
    ''' </summary>
    Private Function SetCurrentItem(ByVal Litem As myListViewItem, ByVal identifier As String) As Boolean
        Try
            Dim entries As ADEntry = New ADEntry(Litem.AdsPath)
            Dim oldarrDirectParentPath As ArrayList = entries.RetAttrToArray(identifier, True)
            Dim newarrDirectParentPath As ArrayList = GetDistinguishedNamesFromArrayList(myFormSecond.InheritedarrLitems)
            AddOneArrListToOther(oldarrDirectParentPath, newarrDirectParentPath)
            Dim dirTree As ADMembershipFast = New ADMembershipFast(Litem)
            If dirTree.ReturnMe(identifier, oldarrDirectParentPath, newarrDirectParentPath, (New ADEntry(Litem.AdsPath)).RetAttrToString(identifier)).ErrorItem Is Nothing Then Exit Function
            Return True
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Writes the lists stored in the entry. After a caught exception it falls through and returns
    ''' False, unlike the other Boolean helpers, which return True there.
    ''' </summary>
    Private Function RemoveItemsFromServer(ByVal addDivideItem As AddGroupDivide) As Boolean
        Try
            Dim membership As ADMembershipFast = New ADMembershipFast(addDivideItem.Litem)
            If membership.ReturnMe(addDivideItem.Identifier, addDivideItem.ArrOldDisnames, addDivideItem.ArrNewDisnames, addDivideItem.OldValue).ErrorItem Is Nothing Then Exit Function
            Return True
        Catch ex As Exception
            Dim errorHandler As New ErrControl(ex)
            errorHandler.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Returns True when the enter action must stop: the text box is visible but empty, or Naming
    ''' resolves no object. An empty box that is hidden still goes to Naming. On success myItem
    ''' holds the resolved object, and the box shows the domain-plus-account name that Naming
    ''' returns.
    ''' </summary>
    Private Function NameSelected() As Boolean
        If myFormSecond.myTextbox1.Text = String.Empty Then
            If myFormSecond.myTextbox1.Visible Then
                Return True
            End If
        End If
        Dim nameResolver As New Naming(myFormSecond.myTextbox1.Text, True, False)
        myItem = nameResolver.ReturnItem
        If myItem Is Nothing Then
            Return True
        End If
        myFormSecond.myTextbox1.Text = nameResolver.ReturnDomainNamePlusSamAccountName
        Exit Function
    End Function
End Class
End Namespace

' Applies a change to the members or memberOf list of one directory object. It compares old and
' new distinguished-name lists and writes each difference on the group side, then records the
' result. ChangeMy binds the managed object, and the ArrToAdd and ArrToRemove properties compute
' the differences. ModifieMembershipComplete then runs either the group-members path or the
' memberOf path, chosen by Identifier. Each path first checks every candidate, then writes adds
' and then removes, and stops at the first failure. A failure stores the error item and runs the
' pipeline again with the already-applied lists swapped; on success, adjusted attribute values are
' queued in ListCaches.Cache2 and a change message is added.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
''' <summary>
''' Instance state persists across calls to Change and across the rollback pass that a failure
''' starts: the cached difference lists, the applied-change lists and the error item.
''' </summary>
Public Class ADMembershipFast

#Region " Constructor "
    ''' <summary>
    ''' Item that caused a failure; once it is set, ModifieMembershipComplete skips the final cache
    ''' entry and the message.
    ''' </summary>
    Private Errors As myListViewItem
    ''' <summary>
    ''' Lazily filled backing stores for ArrToAdd and ArrToRemove; Nothing means the difference has
    ''' not been computed yet.
    ''' </summary>
    Private ArrAdd As ArrayList
    Private ArrRem As ArrayList
    Private blnIsAdded As Boolean
    Private blnIsRemoved As Boolean
    ''' <summary>
    ''' The IsNoChange getter only ever sets this to True; only the setter can put it back to False.
    ''' </summary>
    Private IsNoChg As Boolean
    ''' <summary>
    ''' Previous attribute text supplied by the caller; it is used only in the change message.
    ''' </summary>
    Private OldVal As String
    ''' <summary>
    ''' Filled from the directory on the first read of NewValue.
    ''' </summary>
    Private NewVal As String
    Private ManagedItem As myListViewItem
    ''' <summary>
    ''' Localized attribute name being changed; it selects the members or memberOf path and is the
    ''' attribute NewValue reads.
    ''' </summary>
    Private Identifier As String
    ''' <summary>
    ''' Old and new DN lists exactly as passed in; they are compared case-insensitively in
    ''' ArrCompare.
    ''' </summary>
    Private ArrOldDisNames As ArrayList
    Private ArrNewDisNames As ArrayList
    'Distinguished names of items added
    Private ArrItemsAdded As New ArrayList
    'Distinguished names of items removed
    Private ArrItemsRemoved As New ArrayList
    'Items to add
    Private ArrObjectsToAdd As New ArrayList
    'Items to remove
    Private ArrObjectsToRemove As New ArrayList
    ''' <summary>
    ''' Bound in ChangeMy and closed in its Finally; the members path writes to it directly.
    ''' </summary>
    Private ManagedEntry As DirectoryEntry

    Public Sub New(sManagedItem As myListViewItem)
        ManagedItem = sManagedItem
    End Sub
#End Region

#Region " MoveInOneStep "
    Public Sub Change(strIdentifier As String, sArrOldDisNames As ArrayList, sArrNewDisNames As ArrayList, strOldValue As String)
        ChangeMy(strIdentifier, sArrOldDisNames, sArrNewDisNames, strOldValue)
    End Sub
    ''' <summary>
    ''' Runs the same steps as Change and also returns the instance, so the caller can read
    ''' ErrorItem, IsAdded or IsRemoved afterwards.
    ''' </summary>
    Public Function ReturnMe(strIdentifier As String, sArrOldDisNames As ArrayList, sArrNewDisNames As ArrayList, strOldValue As String) As ADMembershipFast
        ChangeMy(strIdentifier, sArrOldDisNames, sArrNewDisNames, strOldValue)
        Return Me
    End Function
    Private Sub ChangeMy(strIdentifier As String, sArrOldDisNames As ArrayList, sArrNewDisNames As ArrayList, strOldValue As String)
        ' An Exit Sub inside this Try still runs the Finally block, which is why CloseEntry
        ' accepts a Nothing entry.
        Try
            'Restricted
            If IsRestricted() OrElse
               ItemTypeIsWrong() Then _
                Exit Sub

#Region " Bind "
            ' Replaces the lowercase LDAP prefix in the stored ADsPath with the canonical one;
            ' null user and password with Secure bind under the current process credentials.
            ManagedEntry = New DirectoryEntry(ManagedItem.AdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, AuthenticationTypes.Secure)
#End Region 'Bind

            'Members, MemberOf
            Identifier = strIdentifier
            ' These must be set before ArrToAdd or ArrToRemove is first read, which happens in
            ' IsNoChange, because the difference is computed once and then cached.
            ArrOldDisNames = sArrOldDisNames
            ArrNewDisNames = sArrNewDisNames
            Me.OldValue = strOldValue

            'Modify Array's
            ModifieMembershipComplete()

        Catch ex As Exception
            ' Errors are shown through ErrControl, and the Finally still closes the bound entry.
            Dim err As New ErrControl(ex) : err.FormErCon()
        Finally
            CloseEntry(ManagedEntry)
        End Try
    End Sub

    ''' <summary>
    ''' Rollback after a failure: DNs already removed become the add list and DNs already added
    ''' become the remove list, then the same pipeline runs again. Example: adds of A and B, where A
    ''' succeeds and B fails, give ArrItemsAdded = {A}, so this pass removes A. If nothing was
    ''' applied yet, both lists are empty and IsNoChange ends the pass at once.
    ''' </summary>
    Private Sub AddRemoveItemsFromArr()
        Try
            ArrToAdd = ArrItemsRemoved
            ArrToRemove = ArrItemsAdded
            ' Cleared so that the rollback pass acts only on the objects it resolves itself.
            ArrObjectsToAdd.Clear()
            ArrObjectsToRemove.Clear()
            ModifieMembershipComplete()
        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        Finally
            ' Emptying the cache drops the entries queued for the changes that were just undone.
            ListCaches.Cache2.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' At most one of the two paths acts, because each compares Identifier with a different
    ''' localized name.
    ''' </summary>
    Private Sub ModifieMembershipComplete()
        Try
            '##########################################################################################
            'NO CHANGE?
            If IsNoChange Then Exit Sub
            '##########################################################################################

            '##########################################################################################
            'GROUP, MEMBERS
            NodeMembers()
            '##########################################################################################

            '##########################################################################################
            'USER, COMPUTER, MEMBEROF
            NodeMemberOf()
            '##########################################################################################

            NodeMembershipProperty()
            NodeMembershipMessaging()
        Catch ex As Exception
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Group side: the managed group's own member attribute is written through ManagedEntry. Every
    ''' add and every remove is checked before the first write, so a failed check leaves this pass
    ''' with nothing written.
    ''' </summary>
    Private Sub NodeMembers()
        'ENDLESS LOOP?
        If Me.Identifier <> LocalizedStrings.strFrAdMembers Then Exit Sub
        'FOR GROUPS AND GROUPS ONLY
        If Not ManagedItem.IsGroup Then Exit Sub

        ' Each step returns False to stop the chain; a step that stops has already rolled back and
        ' reported the error.
        If Not AddItemsToListNodeMembers() Then Exit Sub
        If Not RemoveItemsFromListNodeMembers() Then Exit Sub
        If Not AddNodeMembers() Then Exit Sub
        If Not RemoveNodeMembers() Then Exit Sub
    End Sub
    ''' <summary>
    ''' Member side: the managed object is added to or removed from each group's member attribute
    ''' through a separate connection to that group.
    ''' </summary>
    Private Sub NodeMemberOf()
        'ENDLESS LOOP?
        If Me.Identifier <> LocalizedStrings.strFrAdMemberOf Then _
            Exit Sub

        If Not AddItemsToListNodeMemberOf() Then Exit Sub
        If Not RemoveItemsFromListNodeMemberOf() Then Exit Sub
        If Not AddNodeMemberOf() Then Exit Sub
        If Not RemoveNodeMemberOf() Then Exit Sub
    End Sub
    ''' <summary>
    ''' Inserted at index 0 so the managed object's entry comes before the per-object entries that
    ''' AddAdjustToList appended. Unless NewValue was set earlier, this is its first read, so it
    ''' reflects the directory after the writes.
    ''' </summary>
    Private Sub NodeMembershipProperty()
        If ErrorItem IsNot Nothing Then _
            Exit Sub
        Dim NewModMemberOf As New AddAdjust(New AddProp(Me.Identifier), NewValue)
        NewModMemberOf.AdsPath = ManagedItem.AdsPath
        NewModMemberOf.IsAttribute = True
        ListCaches.Cache2.Insert(0, NewModMemberOf)
    End Sub
    ''' <summary>
    ''' Passes the caller's old value and the freshly read new value together with the object's
    ''' category and DNS domain.
    ''' </summary>
    Private Sub NodeMembershipMessaging()
        If ErrorItem IsNot Nothing Then _
            Exit Sub
        Dim msg As New Messaging(Me.Identifier, ManagedItem.Text, OldValue, NewValue, ManagedItem.ObjCategory, StringTableOne.Text01, ManagedItem.AddDomain.DnsDomain)
        msg.DoAddMessage()
    End Sub
#End Region

#Region " Add "

    ''' <summary>
    ''' Resolves each DN to an item and checks group-type compatibility with the managed group as
    ''' the container. After a failed check the function returns False, its default, because
    ''' rollback has already run.
    ''' </summary>
    Private Function AddItemsToListNodeMembers() As Boolean
        Dim ManagedAdsPath As myListViewItem
        For Each strDisName As String In ArrToAdd
            ManagedAdsPath = New ADEntry(New ADDomain().GetAdsPathFromDistName(strDisName)).RetItem
            ' AddToListCheckIsOk returns True only when the check failed.
            If AddToListCheckIsOk(ManagedItem, ManagedAdsPath, ManagedAdsPath) Then Exit Function
            ArrObjectsToAdd.Add(ManagedAdsPath)
        Next
        Return True
    End Function
    ''' <summary>
    ''' For each item only one of the two writers acts: the first for an object in another forest
    ''' (ADSI Add by SID), the second otherwise (the DN is added to member). The skipped writer
    ''' returns False. After the write, the member's memberOf value is queued.
    ''' </summary>
    Private Function AddNodeMembers() As Boolean
        For Each ManagedAdsPath As myListViewItem In ArrObjectsToAdd
            If AddToListNodeMemberOfIfErrorOccured(ManagedItem, ManagedAdsPath, ManagedAdsPath, ManagedEntry) Then Exit Function
            If AddToListNodeMemberOfIfErrorOccured(ManagedItem, ManagedAdsPath, ManagedAdsPath, New ADDomain().GetDistNameFromAdsPath(ManagedAdsPath.AdsPath), ManagedEntry) Then Exit Function
            AddAdjustToList(ManagedAdsPath, LocalizedStrings.strFrAdMemberOf)
        Next
        Return True
    End Function
    ''' <summary>
    ''' The argument order is reversed here: the candidate group is the container and the managed
    ''' object is the one being added.
    ''' </summary>
    Private Function AddItemsToListNodeMemberOf() As Boolean
        Dim ManagedAdsPath As myListViewItem
        For Each strDisName As String In ArrToAdd
            ManagedAdsPath = New ADEntry(New ADDomain().GetAdsPathFromDistName(strDisName)).RetItem
            If AddToListCheckIsOk(ManagedAdsPath, ManagedItem, ManagedAdsPath) Then Exit Function
            ArrObjectsToAdd.Add(ManagedAdsPath)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Opens one connection per group and closes it on every path, including the early exits.
    ''' </summary>
    Private Function AddNodeMemberOf() As Boolean
        For Each GroupItem As myListViewItem In ArrObjectsToAdd
            Dim GroupEntry As DirectoryEntry
            GroupEntry = New ADEntry(GroupItem.AdsPath).RetConn
            If AddToListNodeMemberOfIfErrorOccured(GroupItem, ManagedItem, GroupItem, GroupEntry) Then
                CloseEntry(GroupEntry)
                Exit Function
            End If
            If AddToListNodeMemberOfIfErrorOccured(GroupItem, ManagedItem, GroupItem, New ADDomain().GetDistNameFromAdsPath(ManagedItem.AdsPath), GroupEntry) Then
                CloseEntry(GroupEntry)
                Exit Function
            End If
            AddAdjustToList(GroupItem, LocalizedStrings.strFrAdMembers)
            CloseEntry(GroupEntry)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Records ErrItem as an added-direction error and rolls back before returning True.
    ''' </summary>
    Private Function AddToListCheckIsOk(ByVal OBJItem As myListViewItem, ByVal AddItem As myListViewItem, ByVal ErrItem As myListViewItem) As Boolean
        If Not New CheckOnGroupType(OBJItem, AddItem).StayInOnGroupType Then
            Me(True) = ErrItem
            AddRemoveItemsFromArr()
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Cross-forest writer: it calls the ADSI Add method with a SID binding string. It returns True
    ''' only after an exception, by which time ListOnError has rolled back and shown the message.
    ''' </summary>
    Private Function AddToListNodeMemberOfIfErrorOccured(ByVal OBJItem As myListViewItem, ByVal AddAdsPath As myListViewItem, ByVal ErrAdsPath As myListViewItem, _
                                      ByVal AdsPathMemberOf As DirectoryEntry) As Boolean
        Try
            'OTHER FOREST ONLY
            If Not IsOtherForest(OBJItem, AddAdsPath) Then Exit Function
            ' The binding string is a fixed prefix, the object's SID and a closing separator
            ' joined together.
            AdsPathMemberOf.Invoke(WmiAdsiNames.AddMethod, New Object() {String.Concat(StringResources2.SidBindPrefix, AddAdsPath.SID, Separators.iyy)})
            ' The DN of ErrAdsPath is stored so that the rollback pass can undo exactly this
            ' change.
            ArrItemsAdded.Add(New ADDomain().GetDistNameFromAdsPath(ErrAdsPath.AdsPath))

            Return False            'SUCCEEDED!
        Catch ex As Exception
            'Error
            ListOnError(AddAdsPath, OBJItem, ErrAdsPath, ex, True)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Same-forest writer: it appends the DN to member and commits at once, one commit per object.
    ''' A later failure therefore leaves earlier commits in place until the rollback pass undoes
    ''' them.
    ''' </summary>
    Private Function AddToListNodeMemberOfIfErrorOccured(ByVal OBJItem As myListViewItem, ByVal AddItem As myListViewItem, ByVal ErrItem As myListViewItem, _
                                      ByVal NewValue As String, ByVal AdsPathMemberOf As DirectoryEntry) As Boolean
        Try
            'SAME FOREST ONLY
            If IsOtherForest(OBJItem, AddItem) Then Exit Function
            AdsPathMemberOf.Properties(New AddProp(LocalizedStrings.strFrAdMembers).PropName).Add(NewValue)
            AdsPathMemberOf.CommitChanges()
            ArrItemsAdded.Add(New ADDomain().GetDistNameFromAdsPath(ErrItem.AdsPath))
            ' May block while the change becomes visible from the member's side.
            ItemsAdded(AdsPathMemberOf.Path, NewValue)

            Return False            'SUCCEEDED!
        Catch ex As Exception
            'Error
            ListOnError(AddItem, OBJItem, ErrItem, ex, True)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Polls only when the group and the member are in different domains and the written path is
    ''' not the managed item's ADsPath. Each round re-reads the member's memberOf and sleeps
    ''' NumericLimits.ValueUpperB milliseconds. It gives up without an error after
    ''' NumericLimits.ValueLowerC rounds.
    ''' </summary>
    Private Sub ItemsAdded(strPath As String, strNewValue As String)
        Dim i As Integer
        If IsSameDomain(strPath, strNewValue) Then Exit Sub
        If ManagedItem.AdsPath = strPath Then Exit Sub
        ' Or does not short-circuit, so the directory is read once more even in the round where i
        ' reaches the limit.
        While Not (i = NumericLimits.ValueLowerC Or ValueAlreadyExists(New ADDomain().GetDistNameFromAdsPath(strPath), New ADEntry(New ADDomain().GetAdsPathFromDistName(strNewValue)).RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True)))
            System.Threading.Thread.Sleep(NumericLimits.ValueUpperB)
            i += 1
        End While
    End Sub
    ''' <summary>
    ''' Compares case-insensitively under the current culture and returns False for an empty list.
    ''' </summary>
    Private Function ValueAlreadyExists(strNewValue As String, ArrList As ArrayList) As Boolean
        Dim Item As String
        For Each Item In ArrList
            If Item.ToUpper(System.Globalization.CultureInfo.CurrentCulture) = strNewValue.ToUpper(System.Globalization.CultureInfo.CurrentCulture) Then
                ValueAlreadyExists = True
                Exit Function
            End If
        Next
    End Function
#End Region

#Region " Remove "

    ''' <summary>
    ''' Mirror of the add check: a candidate member that has the managed group as its primary group
    ''' stops the chain.
    ''' </summary>
    Private Function RemoveItemsFromListNodeMembers() As Boolean
        Dim ManagedAdsPath As myListViewItem
        For Each strDisName As String In ArrToRemove
            ManagedAdsPath = New ADEntry(New ADDomain().GetAdsPathFromDistName(strDisName)).RetItem
            If RemoveFromListCheckIsOk(ManagedItem, ManagedAdsPath, ManagedAdsPath) Then Exit Function
            ArrObjectsToRemove.Add(ManagedAdsPath)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Same single-writer rule as for adds, using ADSI Remove across forests and the member
    ''' attribute otherwise.
    ''' </summary>
    Private Function RemoveNodeMembers() As Boolean
        For Each ManagedAdsPath As myListViewItem In ArrObjectsToRemove
            If RemoveFromListNodeMemberOfIfErrorOccured(ManagedItem, ManagedAdsPath, ManagedAdsPath, ManagedEntry) Then Exit Function
            If RemoveFromListNodeMemberOfIfErrorOccured(ManagedItem, ManagedAdsPath, ManagedAdsPath, New ADDomain().GetDistNameFromAdsPath(ManagedAdsPath.AdsPath), ManagedEntry) Then Exit Function
            AddAdjustToList(ManagedAdsPath, LocalizedStrings.strFrAdMemberOf)
        Next
        Return True
    End Function
    ''' <summary>
    ''' The candidate group is checked as the primary group of the managed object.
    ''' </summary>
    Private Function RemoveItemsFromListNodeMemberOf() As Boolean
        Dim ManagedAdsPath As myListViewItem
        For Each strDisName As String In ArrToRemove
            ManagedAdsPath = New ADEntry(New ADDomain().GetAdsPathFromDistName(strDisName)).RetItem
            If RemoveFromListCheckIsOk(ManagedAdsPath, ManagedItem, ManagedAdsPath) Then Exit Function
            ArrObjectsToRemove.Add(ManagedAdsPath)
        Next
        Return True
    End Function
    ''' <summary>
    ''' One connection per group, closed on every exit path.
    ''' </summary>
    Private Function RemoveNodeMemberOf() As Boolean
        For Each GroupItem As myListViewItem In ArrObjectsToRemove
            Dim GroupEntry As DirectoryEntry
            GroupEntry = New ADEntry(GroupItem.AdsPath).RetConn
            If RemoveFromListNodeMemberOfIfErrorOccured(GroupItem, ManagedItem, GroupItem, GroupEntry) Then
                CloseEntry(GroupEntry)
                Exit Function
            End If
            If RemoveFromListNodeMemberOfIfErrorOccured(GroupItem, ManagedItem, GroupItem, New ADDomain().GetDistNameFromAdsPath(ManagedItem.AdsPath), GroupEntry) Then
                CloseEntry(GroupEntry)
                Exit Function
            End If
            AddAdjustToList(GroupItem, LocalizedStrings.strFrAdMembers)
            CloseEntry(GroupEntry)
        Next
        Return True
    End Function
    ''' <summary>
    ''' Refuses to remove a user or computer from its primary group; Me(False) marks the error as a
    ''' removal before rollback runs.
    ''' </summary>
    Private Function RemoveFromListCheckIsOk(ByVal GroupItem As myListViewItem, ByVal RemItem As myListViewItem, ByVal ErrItem As myListViewItem) As Boolean
        If IsPrimaryGroupMember(GroupItem, RemItem) Then
            Me(False) = ErrItem
            AddRemoveItemsFromArr()
            Return True
        End If
        Return False
    End Function
    Private Function RemoveFromListNodeMemberOfIfErrorOccured(ByVal OBJItem As myListViewItem, ByVal RemItem As myListViewItem, ByVal ErrItem As myListViewItem, _
                                           ByVal AdsPathMemberOf As DirectoryEntry) As Boolean
        Try
            'OTHER FOREST ONLY
            If Not IsOtherForest(OBJItem, RemItem) Then Exit Function
            ' Removes by the same SID binding string format that the add uses.
            AdsPathMemberOf.Invoke(WmiAdsiNames.RemoveMethod, New Object() {String.Concat(StringResources2.SidBindPrefix, RemItem.SID, Separators.iyy)})
            ArrItemsRemoved.Add(New ADDomain().GetDistNameFromAdsPath(ErrItem.AdsPath))
            Return False            'SUCCEEDED!
        Catch ex As Exception
            'Error
            ListOnError(RemItem, OBJItem, ErrItem, ex, False)
            Return True
        End Try
    End Function
    Private Function RemoveFromListNodeMemberOfIfErrorOccured(ByVal OBJItem As myListViewItem, ByVal RemItem As myListViewItem, ByVal ErrItem As myListViewItem, _
                                              ByVal NewValue As String, ByVal AdsPathMemberOf As DirectoryEntry) As Boolean
        Try
            'SAME FOREST ONLY
            If IsOtherForest(OBJItem, RemItem) Then Exit Function
            AdsPathMemberOf.Properties(New AddProp(LocalizedStrings.strFrAdMembers).PropName).Remove(NewValue)
            AdsPathMemberOf.CommitChanges()
            ArrItemsRemoved.Add(New ADDomain().GetDistNameFromAdsPath(ErrItem.AdsPath))
            ' Waits until the group no longer appears in the member's memberOf when they are in
            ' different domains.
            ItemsRemoved(AdsPathMemberOf.Path, NewValue)
            Return False            'SUCCEEDED!
        Catch ex As Exception
            'Error
            ListOnError(RemItem, OBJItem, ErrItem, ex, False)
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Same polling limits as ItemsAdded, but it ends once the group DN is absent.
    ''' </summary>
    Private Sub ItemsRemoved(strPath As String, strNewValue As String)
        Dim i As Integer
        If IsSameDomain(strPath, strNewValue) Then Exit Sub
        If ManagedItem.AdsPath = strPath Then Exit Sub
        While Not (i = NumericLimits.ValueLowerC Or ValueNotExists(New ADDomain().GetDistNameFromAdsPath(strPath), New ADEntry(New ADDomain().GetAdsPathFromDistName(strNewValue)).RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True)))
            System.Threading.Thread.Sleep(NumericLimits.ValueUpperB)
            i += 1
        End While
    End Sub
    ''' <summary>
    ''' Returns True when there is no case-insensitive match, including for an empty list.
    ''' </summary>
    Private Function ValueNotExists(strNewValue As String, Arr As ArrayList) As Boolean
        Dim Item As String
        For Each Item In Arr
            If Item.ToUpper(System.Globalization.CultureInfo.CurrentCulture) = strNewValue.ToUpper(System.Globalization.CultureInfo.CurrentCulture) Then
                Exit Function
            End If
        Next
        Return True
    End Function
#End Region

#Region " Properties "

    'Old Value
    Public Property OldValue() As String
        Get
            Return OldVal
        End Get
        Set(Value As String)
            OldVal = Value
        End Set
    End Property
    'New Value
    Public Property NewValue() As String
        Get
            'Get Values from Item
            If NewVal Is Nothing Then NewVal = New ADEntry(ManagedItem.AdsPath).RetAttrToString(Identifier)
            ' The directory read above happens only while NewVal is Nothing, so later reads return
            ' the cached text.
            Return NewVal
        End Get
        Set(Value As String)
            NewVal = Value
        End Set
    End Property

    'ItemsToAdd
    Public Property ArrToAdd() As ArrayList
        Get
            ' Computed on first read as the new DNs missing from the old list. Example: old {CN=A,
            ' CN=B} and new {cn=b, CN=C} give ArrToAdd {CN=C} and ArrToRemove {CN=A}, because CN=B
            ' matches cn=b.
            If ArrAdd Is Nothing Then
                ArrAdd = New ArrayList
                ArrCompare(ArrAdd, ArrNewDisNames, ArrOldDisNames)
            End If
            Return ArrAdd
        End Get
        Set(Value As ArrayList)
            ArrAdd = Value
        End Set
    End Property
    'ItemsToRemove
    Public Property ArrToRemove() As ArrayList
        Get
            ' Old DNs missing from the new list, with the same caching.
            If ArrRem Is Nothing Then
                ArrRem = New ArrayList
                ArrCompare(ArrRem, ArrOldDisNames, ArrNewDisNames)
            End If
            Return ArrRem
        End Get
        Set(Value As ArrayList)
            ArrRem = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends to sNewVal each entry of the second list that has no case-insensitive match in the
    ''' third, keeping duplicates. If either list is Nothing, nothing is appended, so IsNoChange
    ''' reports no change.
    ''' </summary>
    Private Sub ArrCompare(ByVal sNewVal As ArrayList, ByVal sArrListOLD As ArrayList, ByVal sArrListNew As ArrayList)
        If sArrListOLD Is Nothing Or sArrListNew Is Nothing Then Exit Sub
        For Each OLDValue As String In sArrListOLD
            Dim AddItem As Boolean = False
            For Each NewValue As String In sArrListNew
                If OLDValue.ToUpper(System.Globalization.CultureInfo.CurrentCulture) = NewValue.ToUpper(System.Globalization.CultureInfo.CurrentCulture) Then
                    AddItem = True
                    Exit For
                End If
            Next
            If Not AddItem Then sNewVal.Add(OLDValue)
        Next
    End Sub

    ''' <summary>
    ''' Reading this triggers the lazy difference calculation.
    ''' </summary>
    Public Property IsNoChange() As Boolean
        Get
            If ArrToAdd.Count = 0 AndAlso ArrToRemove.Count = 0 Then _
                IsNoChg = True
            Return IsNoChg
        End Get
        Set(sIsNoChange As Boolean)
            IsNoChg = sIsNoChange
        End Set
    End Property

    'Error Item
    Default Public Property ErrorItemAdded(sIsAdded As Boolean) As myListViewItem
        Get
            ' Reading or writing with an argument sets IsAdded and IsRemoved.
            IsAdded = sIsAdded
            IsRemoved = Not sIsAdded
            Return Errors
        End Get
        Set(Value As myListViewItem)
            IsAdded = sIsAdded
            IsRemoved = Not sIsAdded
            Errors = Value
        End Set
    End Property
    ''' <summary>
    ''' Plain access to the same field; unlike the default property, it leaves IsAdded and IsRemoved
    ''' unchanged.
    ''' </summary>
    Public Property ErrorItem() As myListViewItem
        Get
            Return Errors
        End Get
        Set(Value As myListViewItem)
            Errors = Value
        End Set
    End Property

    ''' <summary>
    ''' Set through the default property, IsAdded and IsRemoved always hold opposite values.
    ''' </summary>
    Public Property IsAdded() As Boolean
        Get
            Return blnIsAdded
        End Get
        Set(Value As Boolean)
            blnIsAdded = Value
        End Set
    End Property
    Public Property IsRemoved() As Boolean
        Get
            Return blnIsRemoved
        End Get
        Set(Value As Boolean)
            blnIsRemoved = Value
        End Set
    End Property

#End Region

#Region " Error "
    ''' <summary>
    ''' In this single-line If, both the message and Return True run only when the type is none of
    ''' the six listed.
    ''' </summary>
    Private Function ItemTypeIsWrong() As Boolean
        'DETERMINE TYPE
        If Not (ManagedItem.IsUser Or
                ManagedItem.IsComputer Or
                ManagedItem.IsGroup Or
                ManagedItem.IsContact Or
                ManagedItem.IsForeignSecurityPrincipal Or
                ManagedItem.IsDynamicDistributionList) Then _
            ErrorMessage(InterfaceStrings.strFrInterfaceisnotoftherightObjecttypetobechanged(ManagedItem.Text)) : Return True
        Return False
    End Function
    ''' <summary>
    ''' Shows the active profile's name when the application restriction applies to this object.
    ''' </summary>
    Private Function IsRestricted() As Boolean
        If New AppIsRestricted(ManagedItem.AdsPath).GetIsRestricted Then _
            ErrorMessage(InterfaceStrings.strFrInterfaceThemembershipofcannotbechangedduetoaccessrestrictionswhichhavebeensetbyprofile(ManagedItem.Text, Helpers.AppHelper.AppUser.ProfileGroup.ProfileName)) : Return True
        Return False
    End Function

    ''' <summary>
    ''' Checks the lowercased exception text for a resource substring and shows a removal message.
    ''' </summary>
    Private Function IsMBREMRestrictedByMaxItems(ByVal sTextBegin As String, ByVal ObjectItem As myListViewItem, ByVal TargetItem As myListViewItem) As Boolean
        If sTextBegin.ToString.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.NoSuchObjectOnServer) Then _
            ErrorMessage(InterfaceStrings.strFrInterfacecouldnotberemovedfrom(ObjectItem.Text, TargetItem.Text)) : Return True
        Return False
    End Function

    ''' <summary>
    ''' Used by the general ErrorMessage to give access-denied errors their own message.
    ''' </summary>
    Private Function IsAddAccessDenied(ByVal sTextBegin As String, ByVal ObjectItem As myListViewItem, ByVal TargetItem As myListViewItem) As Boolean
        If sTextBegin.ToString.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessIsDenied) Then _
            ErrorMessage(InterfaceStrings.strFrInterfacecouldnotbeaddedtoAccessisdenied(ObjectItem.Text, TargetItem.Text)) : Return True
        Return False
    End Function

    ''' <summary>
    ''' Same substring test as IsMBREMRestrictedByMaxItems, but it shows an add message.
    ''' </summary>
    Private Function AddToListCheckMaxItems(ByVal sTextBegin As String, ByVal ObjectItem As myListViewItem, ByVal TargetItem As myListViewItem) As Boolean
        If sTextBegin.ToString.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(SecondaryStrings2.NoSuchObjectOnServer) Then _
            ErrorMessage(InterfaceStrings.strFrInterfacecouldnotbeaddedto(ObjectItem.Text, TargetItem.Text)) : Return True
        Return False
    End Function

    Private Function IsNotAUserItem(ObjectItem As myListViewItem) As Boolean
        If Not ObjectItem.IsUser Then ErrorMessage(InterfaceStrings.strFrInterfaceisnotofobjecttypeUser(ObjectItem.Text)) : Return True
        Return False
    End Function
    ''' <summary>
    ''' Applies only to users and computers; for any other type it returns False.
    ''' </summary>
    Private Function IsPrimaryGroupMember(ByVal MemberOf As myListViewItem, ByVal ObjectItem As myListViewItem) As Boolean
        Try
            If ObjectItem.IsUser OrElse ObjectItem.IsComputer Then
                ' Looks up the object's primary-group value in the object's domain by the
                ' attribute named in strFrAdName, then compares that object's DN with the
                ' candidate group's DN.
                Dim RID As String = New ADEntry(ObjectItem.AdsPath).RetAttrToString(LocalizedStrings.strFrPrimaryGroup), IsMem As String =
                    New ADFind(ObjectItem.AddDomain.LdapDom, StringTableTwo.Message03, LocalizedStrings.strFrAdName, RID).FindOneRetAttrToString(LocalizedStrings.strFrDistinguishedName)
                If MemberOf.DistinguishedName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = IsMem.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                    ErrorMessage(InterfaceStrings.strFrInterfacecannotberemovedasaMemberfrombecauseisthePrimaryGroupof(ObjectItem.Text, MemberOf.Text, MemberOf.Text, ObjectItem.Text))
                    Return True
                End If
            End If
        Catch ex As Exception
            ' A failed lookup is reported and treated as not the primary group, so the removal
            ' goes ahead.
            Dim err As New ErrControl(ex) : err.FormErCon()
        End Try
        Return False
    End Function
#End Region

#Region " ErrorMessageBox "
    'GENERAL
    Private Sub ErrorMessage(ObjectItem As myListViewItem, TargetItem As myListViewItem, ex As Exception)
        ' Access-denied errors get a specific message; any other error is logged and followed by a
        ' generic one.
        If IsAddAccessDenied(ex.Message, ObjectItem, TargetItem) Then Exit Sub
        Dim err As New ErrControl(ex) : err.FormErCon()
        ErrorMessage(InterfaceStrings.strFrInterfaceUnunhandledexceptionoccurred)
    End Sub

    Private Sub ErrorMessage(mText As String)
        ' The message box is opened with no owner.
        Dim ask As New MessageAsker(Nothing)
        ask.AskMessageBox(mText, InterfaceStrings2.strFrInterfaceInformation)
    End Sub

#Region " Errors "
    ''' <summary>
    ''' The rollback pass runs before the message box is shown.
    ''' </summary>
    Private Sub ListOnError(ObjectItem As myListViewItem, TargetItem As myListViewItem, ErrItem As myListViewItem, ex As Exception, IsAddedItem As Boolean)
        Me(IsAddedItem) = ErrItem
        AddRemoveItemsFromArr()
        ErrorMessage(ObjectItem, TargetItem, ex)
    End Sub

#End Region

#End Region

#Region " Getters and Setters "
    Private Sub AddAdjustToList(ByVal ObjectADsPath As myListViewItem, ByVal Identifier As String)
        ' Stops queuing once more than 250 changes in total have been applied.
        If ArrItemsAdded.Count + ArrItemsRemoved.Count > 250 Then Exit Sub
        ' The domain's DomainComputers and DomainUsers groups, matched by SID, are never queued.
        If ObjectADsPath.SID = ObjectADsPath.AddDomain.DomainComputers.SID Or
            ObjectADsPath.SID = ObjectADsPath.AddDomain.DomainUsers.SID Then Exit Sub

        ' The queued value is the object's attribute text read right after the write.
        Dim NewModMemberOf As New AddAdjust(New AddProp(Identifier), New ADEntry(ObjectADsPath.AdsPath).RetAttrToString(Identifier))
        NewModMemberOf.AdsPath = ObjectADsPath.AdsPath
        NewModMemberOf.IsAttribute = True
        ListCaches.Cache2.Add(NewModMemberOf)
    End Sub

    ''' <summary>
    ''' Accepts Nothing and closes and disposes the entry otherwise.
    ''' </summary>
    Private Sub CloseEntry(ByVal Entry As DirectoryEntry)
        If Entry IsNot Nothing Then Entry.Close()
        If Entry IsNot Nothing Then Entry.Dispose()
    End Sub

    ''' <summary>
    ''' Returns True only when both the DNS domain and the forest differ. Two domains of the same
    ''' forest share ForestDnsDomain, so the DN-based writer is used for them.
    ''' </summary>
    Private Function IsOtherForest(ByVal ObjectItem As myListViewItem, ByVal TargetItem As myListViewItem) As Boolean
        'NOT THE SAME DOMAIN AND NOT THE SAME FOREST?
        If ObjectItem.AddDomain.DnsDomain <> TargetItem.AddDomain.DnsDomain AndAlso
            ObjectItem.AddDomain.ForestDnsDomain <> TargetItem.AddDomain.ForestDnsDomain Then _
            Return True
        Return False
    End Function

    ''' <summary>
    ''' Compares the domain derived from an ADsPath with the domain derived from a DN.
    ''' </summary>
    Private Function IsSameDomain(ByVal strPath As String, ByVal strDisName As String) As Boolean
        If New ADDomain().GetDomainFromPath(strPath).DnsDomain = New ADDomain().GetDomainFromPath(strDisName).DnsDomain Then
            Return True
        End If
        Return False
    End Function
#End Region

End Class
End Namespace

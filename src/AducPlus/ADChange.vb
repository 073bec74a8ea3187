' Applies edits made in the UI to directory objects. Each request is wrapped in an Info value
' built from a list item, grid, tree node or grid row. GetAdjust reads the attribute's current
' value into an AddAdjust, and DoChange routes the request by attribute identifier to a handler
' that writes through the DirectoryEntry in Info.Conn. A handler that succeeds sets
' AdjustData.IsAdd; DoChange then queues the adjustment in ListCaches.Cache2, and GetSecondary
' queues the attributes that moved with it, such as the new path after a rename. Info is a
' structure passed by value, so handlers return their changed copy and callers must store it,
' while Conn is one shared reference that DoCloseConn closes unless IsKeepConnOpen is set.
' ChangeGrid and ChangeBulk drive the per-row and per-subitem loops, and restore, delete,
' proxy-address and mail changes add their own follow-up writes.
Imports System.DirectoryServices
Imports System.Globalization
Imports System.Net
Imports Localization

Namespace AducPlus
Partial Public Class ADChange

    ''' <summary>
    ''' Holds the state of the one object this instance edits. Both Change overloads replace it with
    ''' the copy DoChange returns, so handler updates such as a new Name, ImageKey or IsUPNname
    ''' persist between calls on the same instance.
    ''' </summary>
    Public myInfo As ADChange.Info

    ''' <summary>
    ''' Fills myInfo from the item, grid, node or row; sIsMessage shows the messages,
    ''' sIsToOutPutBox sends them to the output box, sIsKeepConnOpen leaves Conn open.
    ''' </summary>
    Public Sub New(ByVal slItem As myListViewItem, ByVal sIsMessage As Boolean, Optional ByVal sIsToOutPutBox As Boolean = False, Optional ByVal sIsKeepConnOpen As Boolean = False)
        ' Each constructor builds Info from its source and then applies the three flags, because
        ' every Info constructor leaves IsMessage, IsToOutPutBox and IsKeepConnOpen False.
        myInfo = New Info(slItem) : SetFlags(sIsMessage, sIsToOutPutBox, sIsKeepConnOpen)
    End Sub
    Public Sub New(ByVal sDataGrid As myDataGridView, ByVal sIsMessage As Boolean, Optional ByVal sIsToOutPutBox As Boolean = False, Optional ByVal sIsKeepConnOpen As Boolean = False)
        myInfo = New Info(sDataGrid) : SetFlags(sIsMessage, sIsToOutPutBox, sIsKeepConnOpen)
    End Sub
    Public Sub New(ByVal sNode As myTreeNode, ByVal sIsMessage As Boolean, Optional ByVal sIsToOutPutBox As Boolean = False, Optional ByVal sIsKeepConnOpen As Boolean = False)
        myInfo = New Info(sNode) : SetFlags(sIsMessage, sIsToOutPutBox, sIsKeepConnOpen)
    End Sub
    Public Sub New(ByVal sRow As myDataGridViewRow, ByVal sIsMessage As Boolean, Optional ByVal sIsToOutPutBox As Boolean = False, Optional ByVal sIsKeepConnOpen As Boolean = False)
        myInfo = New Info(sRow) : SetFlags(sIsMessage, sIsToOutPutBox, sIsKeepConnOpen)
    End Sub
    Private Sub SetFlags(ByVal sIsMessage As Boolean, ByVal sIsToOutPutBox As Boolean, ByVal sIsKeepConnOpen As Boolean)
        myInfo.IsMessage = sIsMessage
        myInfo.IsToOutPutBox = sIsToOutPutBox
        myInfo.IsKeepConnOpen = sIsKeepConnOpen
    End Sub

#Region "Structure"
    ''' <summary>
    ''' Info is a value type, so every ByVal pass and every assignment copies all of its fields. A
    ''' handler's edits reach the caller only through its return value. Reference fields such as
    ''' Conn, lItem and DataGrid still point at the same objects in every copy.
    ''' </summary>
    Public Structure Info

        ''' <summary>
        ''' Open entry for the object at AdsPath. It is Nothing until ConnectEntry assigns it.
        ''' GetAdjust reads the parent path and current value through it, so it must be open before
        ''' GetAdjust runs.
        ''' </summary>
        Public Conn As DirectoryEntry
        Public AskingForm As FormSecond

        Public DomainClass As AddDomain
        Public DataGrid As myDataGridView
        Public lItem As myListViewItem
        Public ObjCategory As String
        Public PrimaryGroup As String
        Public AdsPath As String
        Public Name As String
        Public ImageKey As String
        Public Type As String
        Public Sid As String
        Public CanonicalName As String
        Public CachedSid As String

        Public IsMessage As Boolean
        ''' <summary>
        ''' When True, DoCloseConn(Info) returns at once without queuing timestamps or closing Conn,
        ''' so several handlers can share one entry. ChangeGrid sets it for the whole grid pass and
        ''' clears it in its Finally.
        ''' </summary>
        Public IsKeepConnOpen As Boolean
        Public IsDoMailExtra As Boolean
        Public IsLItem As Boolean
        Public IsExchange As Boolean
        Public IsProfile As Boolean
        ''' <summary>
        ''' Set by Change_UserLogOn after a successful principal-name write. Once it is True, later
        ''' logon-name or suffix requests on the same Info return before writing anything.
        ''' </summary>
        Public IsUPNname As Boolean
        Public IsAddInsteadOfReplace As Boolean

        ''' <summary>
        ''' Each Info constructor sets only its own source flag. Change_UserLogOn reads IsFromGrid
        ''' to decide whether the logon-name parts come from sibling grid rows or from the list
        ''' item.
        ''' </summary>
        Public IsFromItem As Boolean
        Public IsFromGrid As Boolean
        Public IsFromNode As Boolean
        Public IsFromRow As Boolean

        Public arrAdProps As ArrayList
        Public arrExchangeProps As ArrayList
        ''' <summary>
        ''' Built by GetAdjust for the current request. Handlers set its flags (IsAdd, IsAttribute,
        ''' IsRenamed, IsMoved and others), and DoChange queues it in Cache2 only when IsAdd is
        ''' True.
        ''' </summary>
        Public AdjustData As AddAdjust

        ''' <summary>
        ''' A second entry that Change_Email and DeleteAdobject open to read attributes. Each of
        ''' those methods closes it in its own Finally.
        ''' </summary>
        Public FSactdirEntry As ADEntry
        Public ManagedItem As myListViewItem
        Public IsManagedBy As Boolean
        Public IsManagerUpdate As Boolean
        Public ManagedByNewValue As String
        Public ManagedByCachedValue As String
        Public ManagerUpdateNewValue As Boolean
        Public ManagerUpdateCachedValue As Boolean

        Public NewDisname As String
        Public OldDisName As String

        Public IsToOutPutBox As Boolean

        ''' <summary>
        ''' Only this constructor sets lItem and IsLItem. CheckNotSupported refuses password
        ''' requests without IsLItem, and SetPassword, Change_Password, Change_UserLogOn and the
        ''' bulk helpers read lItem.
        ''' </summary>
        Public Sub New(ByVal slItem As myListViewItem)
            lItem = slItem
            Name = slItem.Text
            ImageKey = slItem.ImageKey
            AdsPath = slItem.AdsPath
            ObjCategory = slItem.ObjCategory
            IsDoMailExtra = slItem.IsDoMailExtra
            DomainClass = slItem.AddDomain
            Type = slItem.GetType.ToString
            IsLItem = True
            IsFromItem = True
        End Sub

        ''' <summary>
        ''' Keeps the grid, so Change_UserLogOn and the grid membership and managed-by paths can
        ''' read sibling rows of the same object.
        ''' </summary>
        Public Sub New(ByVal sDataGrid As myDataGridView)
            Name = sDataGrid.Text
            ImageKey = sDataGrid.ImageKey
            AdsPath = sDataGrid.AdsPath
            ObjCategory = sDataGrid.ObjCategory
            IsDoMailExtra = sDataGrid.IsDoMailExtra
            DomainClass = sDataGrid.AddDomain
            DataGrid = sDataGrid
            Type = sDataGrid.GetType.ToString
            IsFromGrid = True
        End Sub

        ''' <summary>
        ''' Leaves lItem and DataGrid as Nothing, so paths that read either of them need an Info
        ''' built by the item or grid constructor.
        ''' </summary>
        Public Sub New(ByVal sNode As myTreeNode)
            Name = sNode.Text
            ImageKey = sNode.ImageKey
            AdsPath = sNode.AdsPath
            ObjCategory = sNode.ObjCategory
            IsDoMailExtra = sNode.IsDoMailExtra
            DomainClass = sNode.AddDomain
            Type = sNode.GetType.ToString
            IsFromNode = True
        End Sub

        ''' <summary>
        ''' ImageKey starts empty and IsDoMailExtra stays False, so MakeExtra never writes proxy
        ''' addresses for a row-based change.
        ''' </summary>
        Public Sub New(ByVal sRow As myDataGridViewRow)
            Name = sRow.Text
            ImageKey = String.Empty
            AdsPath = sRow.AdsPath
            ObjCategory = sRow.ObjCategory
            DomainClass = sRow.AddDomain
            Type = sRow.GetType.ToString
            IsFromRow = True
        End Sub

    End Structure
#End Region


#Region "Public Methods - Change"

    ''' <summary>
    ''' Restores each list item to the last known parent read from the item's own entry. It uses the
    ''' Change overload that takes a form, so the restore-location prompt gets sForm as its parent.
    ''' The Try wraps the whole loop, so an exception on one item skips every item after it.
    ''' Finish.DoFinish runs once at the end either way.
    ''' </summary>
    Public Shared Sub ChangeRestoreMultiple(ByVal sForm As FormSecond, ByVal sArr As ArrayList)
        Try
            For Each tItem As myListViewItem In sArr
                Dim tChange As New ADChange(tItem, True)
                tChange.Change(sForm _
                               , New AddProp(LocalizedStrings.strFrRestoreObject) _
                               , New ADEntry(tItem).RetAttrToString(LocalizedStrings.strFrLastKnownParent))
            Next
        Catch ex As Exception
            ' Errors are shown through ErrControl and not rethrown, as everywhere in this class,
            ' so callers carry on after a failure and learn of it only through a False result or
            ' an unchanged value.
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            Dim tFinish As New Finish
            tFinish.DoFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole proxy-address attribute of the object with sArr. Returns False when the
    ''' profile restriction applies or an error occurs. sInfo is a copy, so the connection opened
    ''' here replaces only the copy's Conn; it is closed in Finally.
    ''' </summary>
    Public Shared Function ChangeProxyAddresses(ByVal sInfo As Info _
                                                , ByVal sArr As ArrayList) _
                                                As Boolean


        Try
            If CheckIsNotSameDomain(sInfo.Name, sInfo.AdsPath) Then Exit Function

            ' Builds the text for the log by prefixing each entry with Separators.iza, walking
            ' from the last entry to the first, and then removing the first separator. For entries
            ' a, b, c the result is c, b and a joined by the separator. An empty list leaves the
            ' text empty.
            Dim strNewValue As String = String.Empty
            If Not (sArr.Count = 0) Then
                For k As Integer = sArr.Count - 1 To 0 Step -1
                    strNewValue = strNewValue & Separators.iza & sArr(k).ToString
                Next
                strNewValue = Replace(strNewValue, Separators.iza, String.Empty, 1, 1)
            End If

            ' Conn must be open before GetAdjust, which reads the current value and parent path
            ' through it. IsKeepConnOpen is forced False so that the Finally closes this
            ' connection.
            sInfo.Conn = ConnectEntry(sInfo.AdsPath)
            sInfo.IsKeepConnOpen = False
            sInfo.AdjustData = GetAdjust(sInfo _
                                          , New AddProp(LocalizedStrings.strFrEmailAddresses) _
                                          , strNewValue)

            ' The attribute is cleared and committed before the new values are added and
            ' committed. Between the two commits the object has no values, and if the second
            ' commit throws the attribute stays empty. An empty sArr commits only the clear.
            sInfo.Conn.Properties(sInfo.AdjustData.PropData.PropName).Value = Nothing
            sInfo.Conn.CommitChanges()

            Dim j As Integer
            If Not (sArr.Count = 0) Then
                For j = 0 To sArr.Count - 1
                    sInfo.Conn.Properties(sInfo.AdjustData.PropData.PropName).Add(sArr(j))
                Next
                sInfo.Conn.CommitChanges()
            End If

            ' Queued here directly because this path does not go through DoChange, which otherwise
            ' does the queuing.
            sInfo.AdjustData.IsAdd = True
            sInfo.AdjustData.IsAttribute = True
            ListCaches.Cache2.Add(sInfo.AdjustData)

            If sInfo.IsMessage Then
                ' The log shows the value GetAdjust read before the clear as the old value, and
                ' the joined text built above as the new one.
                Dim tMess As New Messaging(sInfo.AdjustData.PropData.Identifier _
                                           , sInfo.Name _
                                           , sInfo.AdjustData.CachedValue _
                                           , strNewValue _
                                           , sInfo.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , sInfo.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

            Return True
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            DoCloseConn(sInfo)
        End Try

    End Function

    ''' <summary>
    ''' Same write sequence as the Info overload, but it builds its own Info from the item, whose
    ''' IsKeepConnOpen is False by default. It takes the message switch as a parameter instead of
    ''' reading Info.IsMessage.
    ''' </summary>
    Public Shared Function ChangeProxyAddresses(ByVal slItem As myListViewItem _
                                                , ByVal sArr As ArrayList _
                                                , ByVal sBoolMessage As Boolean) _
                                                As Boolean

        Dim tInfo As New Info(slItem)

        Try
            If CheckIsNotSameDomain(tInfo.Name, tInfo.AdsPath) Then Exit Function

            Dim strNewValue As String = String.Empty
            If Not (sArr.Count = 0) Then
                For k As Integer = sArr.Count - 1 To 0 Step -1
                    strNewValue = strNewValue & Separators.iza & sArr(k).ToString
                Next
                strNewValue = Replace(strNewValue, Separators.iza, String.Empty, 1, 1)
            End If

            tInfo.Conn = ConnectEntry(tInfo.AdsPath)
            tInfo.AdjustData = GetAdjust(tInfo _
                                          , New AddProp(LocalizedStrings.strFrEmailAddresses) _
                                          , strNewValue)
            tInfo.Conn.Properties(tInfo.AdjustData.PropData.PropName).Value = Nothing
            tInfo.Conn.CommitChanges()

            Dim j As Integer
            If Not (sArr.Count = 0) Then
                For j = 0 To sArr.Count - 1
                    tInfo.Conn.Properties(tInfo.AdjustData.PropData.PropName).Add(sArr(j))
                Next
                tInfo.Conn.CommitChanges()
            End If

            tInfo.AdjustData.IsAdd = True
            tInfo.AdjustData.IsAttribute = True
            ListCaches.Cache2.Add(tInfo.AdjustData)

            If sBoolMessage Then
                Dim tMess As New Messaging(tInfo.AdjustData.PropData.Identifier _
                                            , tInfo.Name _
                                            , tInfo.AdjustData.CachedValue _
                                            , strNewValue _
                                            , tInfo.ObjCategory _
                                            , StringTableOne.Text01 _
                                            , tInfo.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

            Return True
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            DoCloseConn(tInfo)
        End Try

    End Function


    ''' <summary>
    ''' Replaces the single-valued target address with strNewValue on a connection opened into the
    ''' copy sInfo. It opens Conn before GetAdjust for the same reason as ChangeProxyAddresses, and
    ''' it queues the adjustment itself. It returns True only after the commit; a profile
    ''' restriction or any exception returns False.
    ''' </summary>
    Public Shared Function ChangeTargetAddress(ByVal sInfo As Info _
                                               , ByVal strNewValue As String) _
                                               As Boolean

        Try
            If CheckIsNotSameDomain(sInfo.Name, sInfo.AdsPath) Then Exit Function

            sInfo.Conn = ConnectEntry(sInfo.AdsPath)
            sInfo.AdjustData = GetAdjust(sInfo _
                                          , New AddProp(LocalizedStrings.strFrTargetAddress) _
                                          , strNewValue)

            sInfo.Conn.Properties(sInfo.AdjustData.PropData.PropName).Value = sInfo.AdjustData.NewValue
            sInfo.Conn.CommitChanges()

            sInfo.AdjustData.IsAdd = True
            sInfo.AdjustData.IsAttribute = True
            ListCaches.Cache2.Add(sInfo.AdjustData)

            If sInfo.IsMessage Then
                Dim tMess As New Messaging(sInfo.AdjustData.PropData.Identifier _
                                           , sInfo.Name _
                                           , sInfo.AdjustData.CachedValue _
                                           , strNewValue _
                                           , sInfo.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , sInfo.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

            Return True
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            DoCloseConn(sInfo)
        End Try

    End Function


#End Region


#Region "PubFunctions"

    ''' <summary>
    ''' Before closing, queues fresh values for the WhenChanged, WhenCreated and two update-sequence
    ''' identifiers, so the cache follows the write that just happened. The first two are read from
    ''' Conn after RefreshCache, the last two through a separate ADResult lookup. With
    ''' IsKeepConnOpen set nothing is queued or closed, so a shared connection is finished by one
    ''' final call after the flag is cleared.
    ''' </summary>
    Public Shared Sub DoCloseConn(ByVal sInfo As Info)
        Try
            If sInfo.IsKeepConnOpen Then Exit Sub
            SetAdjustAdd(sInfo, LocalizedStrings.strFrWhenChanged, True)
            SetAdjustAdd(sInfo, LocalizedStrings.strFrWhenCreated, True)
            SetAdjustAdd(sInfo, LocalizedStrings.strFrUpdateSequenceNumberCurrent, False)
            SetAdjustAdd(sInfo, LocalizedStrings.strFrUpdateSequenceNumberOriginal, False)
            ' Both calls check Conn, because a request stopped before ConnectEntry leaves it
            ' Nothing.
            If Not (sInfo.Conn Is Nothing) Then sInfo.Conn.Close()
            If Not (sInfo.Conn Is Nothing) Then sInfo.Conn.Dispose()
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub

#End Region


#Region "Grid"

    ''' <summary>
    ''' Writes every edited row of a property grid through one connection. IsKeepConnOpen makes
    ''' Change skip ConnectEntry and makes each handler's DoCloseConn return early. The name row
    ''' goes first, so later rows, and the membership helper that reads Conn.Path, act on the
    ''' renamed entry. The Finally clears the flag before DoCloseConn, so the shared entry gets its
    ''' timestamps queued and is closed.
    ''' </summary>
    Public Sub ChangeGrid(ByVal sDataGrid As myDataGridView)
        Try
            If CheckIsNotSameDomain(myInfo.Name, myInfo.AdsPath) Then Exit Sub

            myInfo.IsKeepConnOpen = True
            myInfo.Conn = ConnectEntry(myInfo.AdsPath)

            ' Only the first row carrying the name identifier is handled here. ChangeRow skips
            ' that identifier, so the rename is attempted once per pass.
            For Each tRow As myDataGridViewRow In sDataGrid.Rows
                If tRow.PropData.Identifier = LocalizedStrings.strFrAdName Then
                    ChangeNameRow(tRow, sDataGrid)
                    Exit For
                End If
            Next

            ' Every row is handed to all three helpers, but each helper returns at once unless the
            ' identifier belongs to it, so a row is written by at most one of them.
            For Each tRow As myDataGridViewRow In sDataGrid.Rows
                ChangeRow(tRow)
                ChangeMembersRow(myInfo, tRow)
                ChangeManagedByRow(myInfo, tRow)
            Next

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            myInfo.IsKeepConnOpen = False
            ADChange.DoCloseConn(myInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Reads column 1 as the new value, treating Nothing as empty text, and returns when it equals
    ''' the row's CachedValue. A failed Change puts the cached text back in the cell; a successful
    ''' one makes the new text the cached value, so a second pass writes nothing.
    ''' </summary>
    Private Sub ChangeNameRow(ByVal i As myDataGridViewRow _
                    , ByVal j As myDataGridView)

        Try
            If i.PropData.Identifier <> LocalizedStrings.strFrAdName Then Exit Sub

            Dim tNewValue As String = String.Empty
            If Not (i.Cells(1).Value Is Nothing) Then tNewValue = i.Cells(1).Value.ToString
            If tNewValue = i.CachedValue Then Exit Sub

            If Not Change(i.PropData, tNewValue) Then
                i.Cells(1).Value = i.CachedValue
            Else
                i.CachedValue = tNewValue
            End If
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub


    ''' <summary>
    ''' Handles every row except the name, managed-by and membership-style rows, which have their
    ''' own helpers. It uses the same compare, revert or accept pattern as ChangeNameRow.
    ''' </summary>
    Private Sub ChangeRow(ByVal tGridRow As myDataGridViewRow)

        Try

            If tGridRow.PropData.Identifier = LocalizedStrings.strFrAdName _
            Or tGridRow.PropData.Identifier = LocalizedStrings.strFrManagedBy _
            Or tGridRow.PropData.Identifier = LocalizedStrings.strFrManagerCanUpdate _
            Or tGridRow.PropData.Identifier = LocalizedStrings.strFrAdMembers _
            Or tGridRow.PropData.Identifier = LocalizedStrings.strFrAdMemberOf _
            Or tGridRow.PropData.Identifier = LocalizedStrings.strFrAcceptmessagesonlyfrom _
            Or tGridRow.PropData.Identifier = LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept _
            Or tGridRow.PropData.Identifier = LocalizedStrings.strFrSendonbehalf Then Exit Sub

            Dim tNewValue As String = String.Empty
            If Not (tGridRow.Cells(1).Value Is Nothing) Then tNewValue = tGridRow.Cells(1).Value.ToString
            If tNewValue = tGridRow.CachedValue Then Exit Sub

            If Not Change(tGridRow.PropData, tNewValue) Then
                tGridRow.Cells(1).Value = tGridRow.CachedValue
            Else
                tGridRow.CachedValue = tNewValue
            End If

            ' After a locked-out change, a cell now reading False is made read-only, so it can no
            ' longer be edited in this grid. CBool on text it cannot read throws into the Catch.
            If tGridRow.PropData.Identifier = LocalizedStrings.strFrLockedout Then
                If Not CBool(tGridRow.Cells(1).Value) Then
                    tGridRow.Cells(1).ReadOnly = True
                End If
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Only detects that a membership-style row differs from its cached value. The write itself is
    ''' ChangeMembershipGrid's full pass over the grid, which runs once for every such changed row.
    ''' </summary>
    Private Sub ChangeMembersRow(ByVal i As Info, ByVal tGridRow As myDataGridViewRow)

        Try
            If Not (tGridRow.PropData.Identifier = LocalizedStrings.strFrAdMembers _
                   Or tGridRow.PropData.Identifier = LocalizedStrings.strFrAdMemberOf _
                   Or tGridRow.PropData.Identifier = LocalizedStrings.strFrAcceptmessagesonlyfrom _
                   Or tGridRow.PropData.Identifier = LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept _
                   Or tGridRow.PropData.Identifier = LocalizedStrings.strFrSendonbehalf) Then Exit Sub

            Dim tNewValue As String = String.Empty
            If Not (tGridRow.Cells(1).Value Is Nothing) Then tNewValue = tGridRow.Cells(1).Value.ToString
            If tNewValue = tGridRow.CachedValue Then Exit Sub
            ChangeMembershipGrid(i)
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Same detection for the managed-by and manager-can-update rows. ChangeManagedByGrid then
    ''' processes the grid through ADManagedBy with a copy of the current Info.
    ''' </summary>
    Private Sub ChangeManagedByRow(ByVal i As Info, ByVal tGridRow As myDataGridViewRow)

        Try
            If Not (tGridRow.PropData.Identifier = LocalizedStrings.strFrManagedBy _
                   Or tGridRow.PropData.Identifier = LocalizedStrings.strFrManagerCanUpdate) Then Exit Sub

            Dim tNewValue As String = String.Empty
            If Not (tGridRow.Cells(1).Value Is Nothing) Then tNewValue = tGridRow.Cells(1).Value.ToString
            If tNewValue = tGridRow.CachedValue Then Exit Sub
            ChangeManagedByGrid(i)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

#End Region


#Region "Selection"

    ''' <summary>
    ''' Applies the edited subitems of one list item. Plain attributes go one at a time through
    ''' ChangeSubItem and Change, each opening and closing its own connection because IsKeepConnOpen
    ''' is not set here. Group type, managed-by, membership and SID history are left out of the loop
    ''' and handled once afterwards by their dedicated helpers. Output always goes to the output
    ''' box, whatever the constructor flag said.
    ''' </summary>
    Public Sub ChangeBulk(ByVal sIsAddInsteadOfReplace As Boolean)
        Try
            If CheckIsNotSameDomain(myInfo.Name, myInfo.AdsPath) Then Exit Sub
            myInfo.IsToOutPutBox = True
            myInfo.IsAddInsteadOfReplace = sIsAddInsteadOfReplace

            ' Starts at index 1 because SubItems(0) of a ListViewItem is the item itself. Each
            ' later subitem is cast to mySubItem, so a plain subitem there makes the cast throw
            ' into the Catch and ends the loop.
            For j As Integer = 1 To myInfo.lItem.SubItems.Count - 1
                Dim i As mySubItem = CType(myInfo.lItem.SubItems(j), mySubItem)
                If Not (i.PropData.Identifier = LocalizedStrings.strFrManagedBy _
               Or i.PropData.Identifier = LocalizedStrings.strFrManagerCanUpdate _
               Or i.PropData.Identifier = LocalizedStrings.strFrGroupType _
               Or i.PropData.Identifier = LocalizedStrings.strFrSIDHistory _
               Or i.PropData.Identifier = LocalizedStrings.strFrAdMembers _
               Or i.PropData.Identifier = LocalizedStrings.strFrAdMemberOf _
               Or i.PropData.Identifier = LocalizedStrings.strFrAcceptmessagesonlyfrom _
               Or i.PropData.Identifier = LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept _
               Or i.PropData.Identifier = LocalizedStrings.strFrSendonbehalf) _
                Then
                    ChangeSubItem(i)
                End If
            Next

            ' Group type and SID history compare the item's cached value with its current subitem
            ' value themselves. Managed-by and membership are delegated whole to ADManagedBy and
            ' ADMembership.
            ChangeGroupTypeItem(myInfo)
            ChangeManagedByItem(myInfo)
            ChangeMembershipItem(myInfo)
            ChangeSidHistoryItem(myInfo)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(myInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Treats empty text, Labels.o and ConfigTexts.ConfigTextThirteen as the same value when
    ''' comparing Text with CachedValue. The exception is a cached empty value against Labels.o or
    ''' ConfigTextThirteen text, which still reaches Change. On failure the subitem text reverts to
    ''' CachedValue; on success CachedValue takes the new text.
    ''' </summary>
    Private Sub ChangeSubItem(ByVal tListItem As mySubItem)

        Try

            If tListItem.Text = tListItem.CachedValue Then Exit Sub
            If tListItem.Text = Labels.o AndAlso tListItem.CachedValue = Labels.o Then Exit Sub
            If tListItem.Text = ConfigTexts.ConfigTextThirteen _
            AndAlso tListItem.CachedValue = ConfigTexts.ConfigTextThirteen Then Exit Sub
            If tListItem.Text = String.Empty AndAlso tListItem.CachedValue = Labels.o Then Exit Sub
            If tListItem.Text = String.Empty AndAlso tListItem.CachedValue = ConfigTexts.ConfigTextThirteen Then Exit Sub
            If tListItem.Text = Labels.o AndAlso tListItem.CachedValue = ConfigTexts.ConfigTextThirteen Then Exit Sub
            If tListItem.Text = ConfigTexts.ConfigTextThirteen AndAlso tListItem.CachedValue = Labels.o Then Exit Sub

            If Not Change(tListItem.PropData, tListItem.Text) Then
                tListItem.Text = tListItem.CachedValue
            Else
                tListItem.CachedValue = tListItem.Text
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub

#End Region


#Region "Change"

    ''' <summary>
    ''' Runs the restriction and support checks, builds AdjustData and dispatches through DoChange.
    ''' It returns True only when the handler set IsAdd; a refused check, an exception or a handler
    ''' that leaves IsAdd unset all return False. This overload does not open Conn, so it works with
    ''' whatever connection myInfo already holds, and it stores sForm as the parent for prompts.
    ''' </summary>
    Public Function Change(ByVal sForm As FormSecond, ByVal sPropData As AddProp, ByVal strNewValue As String) As Boolean
        Try
            If CheckIsNotSameDomain(myInfo.Name, myInfo.AdsPath) Then Exit Function
            If CheckNotSupported(myInfo, sPropData, strNewValue) Then Exit Function
            myInfo.AskingForm = sForm
            myInfo.AdjustData = GetAdjust(myInfo, sPropData, strNewValue)
            ' DoChange works on a copy; storing its result keeps the handler's updates to Name,
            ' ImageKey, IsUPNname and AdjustData for the next call.
            myInfo = DoChange(myInfo)
            If myInfo.AdjustData.IsAdd Then Return True
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Function


    ''' <summary>
    ''' Same flow as the form overload, but it opens Conn itself unless a caller is sharing one. The
    ''' handler reached through DoChange, or GetSecondary after it, normally closes it again.
    ''' </summary>
    Public Function Change(ByVal sPropData As AddProp, ByVal strNewValue As String) As Boolean
        Try
            If CheckIsNotSameDomain(myInfo.Name, myInfo.AdsPath) Then Exit Function
            If CheckNotSupported(myInfo, sPropData, strNewValue) Then Exit Function
            ' ChangeGrid keeps one entry open for all rows, so a rename is followed by the rest.
            If Not myInfo.IsKeepConnOpen Then myInfo.Conn = ConnectEntry(myInfo.AdsPath)
            myInfo.AdjustData = GetAdjust(myInfo, sPropData, strNewValue)
            myInfo = DoChange(myInfo)
            If myInfo.AdjustData.IsAdd Then Return True
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Deletes the object at AdsPath by removing it from its parent container and committing the
    ''' parent. Any exception is swallowed without a message, and no cache entry is queued, so the
    ''' caller gets no signal of success or failure.
    ''' </summary>
    Public Sub SetDummyObject()

        Try
            myInfo.Conn = ConnectEntry(myInfo.AdsPath)
            Dim tComp As New DirectoryEntry(myInfo.Conn.Parent.Path, Nothing, Nothing, UiControls.AuthType)

            tComp.Children.Remove(myInfo.Conn)
            tComp.CommitChanges()
        Catch ex As Exception
            ' Do nothing
        Finally
            DoCloseConn(myInfo)
        End Try

    End Sub


    ''' <summary>
    ''' Sets the password only for Message02 objects, on its own connection. Returns False on
    ''' restriction, wrong category, rejected length or error.
    ''' </summary>
    Public Function SetPassword(ByVal strNewValue As String) As Boolean

        Try
            If CheckIsNotSameDomain(myInfo.Name, myInfo.AdsPath) Then Return False
            If Not myInfo.ObjCategory = StringTableTwo.Message02 Then Return False
            ' A password the length check rejects leaves the Try without a return value, so the
            ' function returns False. myInfo.lItem must be set, which only the list-item
            ' constructor does; otherwise this access throws and the Catch reports it.
            If Exits.ExitOnPasswordLength(strNewValue, myInfo.lItem.AddDomain, myInfo.IsToOutPutBox) Then Exit Try

            myInfo.Conn = ConnectEntry(myInfo.AdsPath)
            ' The entry is switched to secure authentication before the password method is invoked
            ' through ADSI by the property name of the password identifier.
            myInfo.Conn.AuthenticationType = AuthenticationTypes.Secure
            myInfo.Conn.Invoke(New AddProp(LocalizedStrings.strFrPassword).PropName, strNewValue)
            myInfo.Conn.CommitChanges()

            If myInfo.IsMessage Then
                Dim tMess As New Messaging(String.Empty _
                                               , myInfo.Name _
                                               , String.Empty _
                                               , String.Empty _
                                               , myInfo.ObjCategory _
                                               , StringTableOne.Text04 _
                                               , myInfo.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

            Return True
        Catch ex As Exception

            ' A failure whose lowercased message contains SecondaryStrings2.PasswordPolicy is
            ' shown as a password-strength notice instead of the general error form. Either way
            ' the function returns False.
            Dim strErrMess As String = ex.Message.ToLower(CultureInfo.CurrentCulture)
            If strErrMess.Contains(SecondaryStrings2.PasswordPolicy) Then
                Dim tAsk As New MessageAsker(Nothing)
                tAsk.AskMessageBox(InterfaceStrings.strFrInterfacewachtwoordkonnietwordengezetControleerwachtwoordsterkte(myInfo.Name) _
                                    , InterfaceStrings2.strFrInterfaceInformation)
            Else
                Dim tErr As New ErrControl(ex)
                tErr.FormErCon()
            End If

        Finally
            DoCloseConn(myInfo)
        End Try

    End Function


#End Region


#Region "With No Selection"

    ''' <summary>
    ''' Closes myInfo.Conn directly. Unlike the shared DoCloseConn(Info), it ignores IsKeepConnOpen
    ''' and queues no timestamp entries.
    ''' </summary>
    Public Sub DoCloseConn()
        If Not myInfo.Conn Is Nothing Then myInfo.Conn.Close()
        If Not myInfo.Conn Is Nothing Then myInfo.Conn.Dispose()
    End Sub

#End Region


#Region "Checks"

    ''' <summary>
    ''' Opens the entry after replacing StringResources2.LdapPrefixLower with LdapPrefix in the path, with no
    ''' explicit credentials and UiControls.AuthType.
    ''' </summary>
    Private Shared Function ConnectEntry(ByVal i As String) As DirectoryEntry
        ConnectEntry = New DirectoryEntry(i.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
    End Function

    ''' <summary>
    ''' Returns True, meaning refuse, for password or re-enter-password requests on an Info not
    ''' built from a list item. It also refuses the saved-user identifier for any category other
    ''' than StringTableTwo.Message04. Every other request, and any exception here, returns False,
    ''' so the change goes ahead.
    ''' </summary>
    Private Shared Function CheckNotSupported(ByVal sInfo As ADChange.Info, ByVal sPropData As AddProp, ByVal oNewValue As Object) As Boolean
        Try

            If Not (sInfo.IsLItem) _
            AndAlso (sPropData.Identifier = LocalizedStrings.strFrPassword _
            Or sPropData.Identifier = LocalizedStrings.strFrReEnterPassword) Then
                Return True
            ElseIf sPropData.Identifier = LocalizedStrings.strFrSavedUser _
            AndAlso Not (sInfo.ObjCategory = StringTableTwo.Message04) Then
                Return True
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Tests only the profile restriction from AppIsRestricted for the path. An unrestricted path
    ''' returns False and the caller continues; a restricted one writes an output-box line naming
    ''' the object and the profile, then returns True.
    ''' </summary>
    Private Shared Function CheckIsNotSameDomain(ByVal sName As String, ByVal sAdsPath As String) As Boolean
        If Not (New AppIsRestricted(sAdsPath).GetIsRestricted) Then
            Exit Function
        Else
            Dim tWrite As WriteOutput
            tWrite = New WriteOutput
            tWrite.WriteToOutputBox(InterfaceStrings.strFrInterfacecannotbeadjustedduetoaccessrestrictionswhichhavebeensetbyprofile(sName _
                                                                                                                                  , Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
            Return True
        End If
    End Function

#End Region


#Region "GetAdjust"

    ''' <summary>
    ''' Builds the adjustment for one request: the new value, the object's path and parent path, and
    ''' CachedValue. CachedValue is the current directory value that handlers compare against and
    ''' messages show as the old value. Conn must already be open, since both the parent path and
    ''' the cached value are read through it.
    ''' </summary>
    Private Shared Function GetAdjust(ByVal i As Info, ByVal j As AddProp, ByVal strNewValue As String) As AddAdjust

        ' The AddAdjust is created from the raw arguments before the Try, so even when a later
        ' read throws the caller still receives an object, holding whatever fields were set before
        ' the exception.
        GetAdjust = New AddAdjust(j, strNewValue)

        Try

            ' Only the local copy is mapped to empty before NewValue is assigned, so handlers
            ' receive empty text where the caller passed Labels.o.
            If strNewValue = Labels.o Then strNewValue = String.Empty
            GetAdjust.PropData = j
            GetAdjust.NewValue = strNewValue
            GetAdjust.AdsPath = i.AdsPath
            GetAdjust.ParentAdsPath = i.Conn.Parent.Path.ToString


            ' CachedValue depends on the identifier. For location and delete it is the parent
            ' path. For logon name and suffix it is the whole user principal name, which
            ' Change_UserLogOn compares with the name it composes. For profile data it is the
            ' values joined by Labels.J. Otherwise it is the attribute read as a string.
            If j.Identifier = LocalizedStrings.strFrADLocation Then
                GetAdjust.CachedValue = i.Conn.Parent.Path
            ElseIf j.Identifier = LocalizedStrings.strFrDeleteObject Then
                GetAdjust.CachedValue = i.Conn.Parent.Path
            ElseIf j.Identifier = LocalizedStrings.strFrUserLogonName _
            Or j.Identifier = LocalizedStrings.strFrUserLogonNameSuffix Then
                GetAdjust.CachedValue = _
                New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrUserPrincipalName)
            ElseIf j.Identifier = LocalizedStrings.strFrProfileData Then
                Dim tArr As ArrayList = _
                New ADEntry(i.Conn.Path).RetAttrToArray(GetAdjust.PropData.Identifier, False)

                ' Each value is prefixed with Labels.J and the first occurrence is then removed,
                ' giving the values joined in the order they were read.
                Dim strValue As String
                For Each strValue In tArr
                    GetAdjust.CachedValue = GetAdjust.CachedValue & Labels.J & strValue
                Next
                GetAdjust.CachedValue = Replace(GetAdjust.CachedValue, Labels.J, String.Empty, 1, 1)
            Else
                GetAdjust.CachedValue = _
                New ADEntry(i.Conn.Path).RetAttrToString(GetAdjust.PropData.Identifier)
            End If

            ' A value equal to the lowercase form of ConfigTextSix or ConfigTextSeven is replaced
            ' by the exact constant, so later equality tests against these constants match. Other
            ' casings are left as they are.
            If GetAdjust.NewValue IsNot Nothing Then
                If GetAdjust.NewValue = ConfigTexts.ConfigTextSix.ToLower(CultureInfo.CurrentCulture) Then GetAdjust.NewValue = ConfigTexts.ConfigTextSix
                If GetAdjust.NewValue = ConfigTexts.ConfigTextSeven.ToLower(CultureInfo.CurrentCulture) Then GetAdjust.NewValue = ConfigTexts.ConfigTextSeven
            End If

            If GetAdjust.CachedValue IsNot Nothing Then
                If GetAdjust.CachedValue = ConfigTexts.ConfigTextSix.ToLower(CultureInfo.CurrentCulture) Then GetAdjust.CachedValue = ConfigTexts.ConfigTextSix
                If GetAdjust.CachedValue = ConfigTexts.ConfigTextSeven.ToLower(CultureInfo.CurrentCulture) Then GetAdjust.CachedValue = ConfigTexts.ConfigTextSeven
            End If

            ' NormalizeDomainProps changes only attributes listed in Arrs.ArrDomainProps; the
            ' domain name is uppercased once here and passed down.
            GetAdjust = NormalizeDomainProps(i.DomainClass.DomainName.ToUpper(CultureInfo.CurrentCulture), GetAdjust)


        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Function


#End Region


#Region "Do Change"

    ' Change to Calling Place
    Private Shared Function DoChange(ByVal i As Info) As Info

        ' Dispatches on the identifier first and on the property type only when no identifier
        ' matches, so a specific handler always wins over the Boolean, Int64 and string fallbacks.
        ' Branches ending in Exit Try (SID history, managed-by, membership-style and group type)
        ' skip the Cache2 queue and GetSecondary below. The handler's copy of i is returned even
        ' after an exception.
        Try
            Dim tId As String = i.AdjustData.PropData.Identifier
            Dim tType As TypeCode = i.AdjustData.PropData.Type

            If tId = LocalizedStrings.strFrAdName Then
                i = Change_Name(i)
            ElseIf tId = LocalizedStrings.strFrADLocation Then
                i = Change_Location(i)
            ElseIf tId = LocalizedStrings.strFrHomeDirectory Then
                ' Home directory and profile path share one handler, which writes whichever
                ' attribute the request names.
                i = Change_HomeDirectory(i)
            ElseIf tId = LocalizedStrings.strFrProfilepath Then
                i = Change_HomeDirectory(i)
            ElseIf tId = LocalizedStrings.strFrDeleteObject Then
                i = DeleteAdobject(i)
            ElseIf tId = LocalizedStrings.strFrRestoreObject Then
                i = RestoresAdObject(i)

            ElseIf tId = LocalizedStrings.strFrKeepdeleteditemsfordays Then
                i = Change_KeepDeletedItemsForDays(i)
            ElseIf tId = LocalizedStrings.strFrEmailAddresses Then
                i = Change_EmailAddresses(i)
            ElseIf tId = LocalizedStrings.strFrEmail Then
                i = Change_Email(i)
            ElseIf tId = LocalizedStrings.strFrmsExchQueryFilterMetadata Then
                i = Change_MetaData(i)

            ElseIf tId = LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon Then
                ' The must-change identifier is stored inverted before Change_Bool. A True request
                ' becomes FalseString, which Change_Bool takes as clear the bit and write 0 to the
                ' password-last-set attribute; a False request becomes TrueString, set the bit and
                ' write -1.
                If CBool(i.AdjustData.NewValue) Then
                    i.AdjustData.NewValue = Boolean.FalseString
                Else
                    i.AdjustData.NewValue = Boolean.TrueString
                End If
                ' Each constant is a single bit of the user-account-control value: 8388608 = 2^23,
                ' 65536 = 2^16, 262144 = 2^18, 1048576 = 2^20, 2097152 = 2^21 and 4194304 = 2^22.
                ' Change_Bool sets or clears only that bit.
                i = Change_Bool(i, 8388608)
            ElseIf tId = LocalizedStrings.strFrPasswordneverexpires Then
                i = Change_Bool(i, 65536)
            ElseIf tId = LocalizedStrings.strFrSmartcardisrequiredforinteractivelogon Then
                i = Change_Bool(i, 262144)
            ElseIf tId = LocalizedStrings.strFrAccountissensitiveandcannotbedelegated Then
                i = Change_Bool(i, 1048576)
            ElseIf tId = LocalizedStrings.strFrUseDESencryptiontypesforthisaccount Then
                i = Change_Bool(i, 2097152)
            ElseIf tId = LocalizedStrings.strFrDonotrequirekerberospreauthentication Then
                i = Change_Bool(i, 4194304)

            ElseIf tId = LocalizedStrings.strFrAdAccountisdisabled Then
                ' The disabled flag uses its own handler because, besides the bit, it rewrites the
                ' image-key prefix and reports enable failures differently.
                i = Change_Disabled(i, ADS_USER_FLAG_ENUM.ADS_UF_ACCOUNTDISABLE)

            ElseIf tId = LocalizedStrings.strFrUserLogonName _
            Or tId = LocalizedStrings.strFrUserLogonNameSuffix _
            Or tId = LocalizedStrings.strFrUserPrincipalName Then
                ' Logon name, suffix and principal name all go to Change_UserLogOn, which writes
                ' only the principal-name attribute.
                i = Change_UserLogOn(i)
            ElseIf tId = LocalizedStrings.strFrCountry Then
                i = Change_Country(i)
            ElseIf tId = LocalizedStrings.strFrManager Then
                i = ChangeAdmanaged(i)

            ElseIf tId = LocalizedStrings.strFrSIDHistory Then
                i = Change_SIDHistory(i)
                Exit Try
            ElseIf tId = LocalizedStrings.strFrManagedBy _
            Or tId = LocalizedStrings.strFrManagerCanUpdate Then
                ' ChangeManagedByEntry reports no result, so IsAdd is set unconditionally and
                ' Change returns True even if nothing was written.
                ChangeManagedByEntry(i)
                i.AdjustData.IsAdd = True
                Exit Try

            ElseIf tId = LocalizedStrings.strFrAdMembers _
            Or tId = LocalizedStrings.strFrAdMemberOf _
            Or tId = LocalizedStrings.strFrAcceptmessagesonlyfrom _
            Or tId = LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept _
            Or tId = LocalizedStrings.strFrSendonbehalf Then
                ' IsAdd is likewise set whether or not ChangeValue wrote anything, and nothing is
                ' queued here for these identifiers.
                ChangeMembershipEntry(i)
                i.AdjustData.IsAdd = True
                Exit Try

            ElseIf tId = LocalizedStrings.strFrGroupType Then
                i = Change_GroupType(i)
                Exit Try

                ' Where there is a connection
            ElseIf tId = LocalizedStrings.strFrForwardingAddress Then
                i = ChangeAdDisName(i)

            ElseIf tId = LocalizedStrings.strFrLockedout Then
                i = NoStrict.ChangeAdLocked(i)
            ElseIf tId = LocalizedStrings.strFrPrimaryGroup Then
                i = Change_PrimaryGroup(i)
            ElseIf tId = LocalizedStrings.strFrPassword Then
                i = Change_Password(i)
            ElseIf tId = LocalizedStrings.strFrPasswordLastSet Then
                i = Change_PasswordLastSet(i)
            ElseIf tId = LocalizedStrings.strFrServicePrincipalName Then
                i = Change_servicePrincipalName(i)
            ElseIf tId = LocalizedStrings.strFrProfileData Then
                i = Change_ProfileData(i)
            ElseIf tId = LocalizedStrings.strFrmsExchMailboxGuid Then
                i = Change_MailBoxGUID(i)
            ElseIf tId = LocalizedStrings.strFrmsexchVersion Then
                i = Change_msExchVersion(i)
            ElseIf tId = LocalizedStrings.strFrmsNPAllowDialin Then
                i = Change_AllowDialIn(i)

            ElseIf tType = TypeCode.Boolean Then
                i = Change_Boolean(i)
            ElseIf tType = TypeCode.Int64 Then
                i = Change_Int64(i)

            Else
                i = Change_String(i)
            End If

            ' Only successful handlers reach the cache. The adjustment is queued first, and
            ' GetSecondary then adds the attributes that changed along with it.
            If i.AdjustData.IsAdd = True Then
                ListCaches.Cache2.Add(i.AdjustData)
                GetSecondary(i)
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Queues follow-up cache entries after a successful change. A rename queues the new location,
    ''' distinguished name and canonical name; a move queues the distinguished and canonical names.
    ''' A logon-name or suffix change queues the principal name read back, and a principal-name
    ''' change queues the logon name and suffix. Each branch ends with DoCloseConn, which is the
    ''' close for handlers such as Change_Name, Change_Location and Change_UserLogOn that leave Conn
    ''' open.
    ''' </summary>
    Private Shared Sub GetSecondary(ByVal i As Info)
        Try
            If i.AdjustData.IsAdd = False Then Exit Sub
            Dim strTemp As String = (i.AdjustData.PropData.Identifier)
            If strTemp = LocalizedStrings.strFrAdName Then
                ' Values are read from Conn.Path, which the rename or move has already updated,
                ' while SetAdjustAdd keys each entry by i.AdsPath, the path held before the
                ' change.
                SetAdjustAdd(i, LocalizedStrings.strFrADLocation, i.Conn.Path)
                SetAdjustAdd(i, LocalizedStrings.strFrDistinguishedName, New ADDomain().GetDistNameFromAdsPath(i.Conn.Path))
                SetAdjustAdd(i, LocalizedStrings.strFrCanonicalName, New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrCanonicalName))

                SetAdjustAdd(i, LocalizedStrings.strFrADLocation, i.Conn.Path)
                SetAdjustAdd(i, LocalizedStrings.strFrDistinguishedName, New ADDomain().GetDistNameFromAdsPath(i.Conn.Path))
                SetAdjustAdd(i, LocalizedStrings.strFrCanonicalName, New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrCanonicalName))
                DoCloseConn(i)

            ElseIf strTemp = LocalizedStrings.strFrADLocation Then
                SetAdjustAdd(i, LocalizedStrings.strFrDistinguishedName, New ADDomain().GetDistNameFromAdsPath(i.Conn.Path))
                SetAdjustAdd(i, LocalizedStrings.strFrCanonicalName, New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrCanonicalName))

                SetAdjustAdd(i, LocalizedStrings.strFrDistinguishedName, New ADDomain().GetDistNameFromAdsPath(i.Conn.Path))
                SetAdjustAdd(i, LocalizedStrings.strFrCanonicalName, New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrCanonicalName))
                DoCloseConn(i)

            ElseIf strTemp = LocalizedStrings.strFrUserLogonName _
            Or strTemp = LocalizedStrings.strFrUserLogonNameSuffix Then
                SetAdjustAdd(i, LocalizedStrings.strFrUserPrincipalName, New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrUserPrincipalName))
                DoCloseConn(i)
            ElseIf strTemp = LocalizedStrings.strFrUserPrincipalName Then
                SetAdjustAdd(i, LocalizedStrings.strFrUserLogonName, New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrUserLogonName))
                SetAdjustAdd(i, LocalizedStrings.strFrUserLogonNameSuffix, New ADEntry(i.Conn.Path).RetAttrToString(LocalizedStrings.strFrUserLogonNameSuffix))
                DoCloseConn(i)
            ElseIf strTemp = LocalizedStrings.strFrGroupType Then
                SetAdjustAdd(i, LocalizedStrings.strFrType)
                DoCloseConn(i)
            End If
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub


    ''' <summary>
    ''' Renames the object in place. An empty new value does nothing. The availability check in the
    ''' parent runs only when the name differs in more than letter case, so a case-only rename skips
    ''' it.
    ''' </summary>
    Private Shared Function Change_Name(ByVal i As Info) As Info
        Try

            If Not (i.AdjustData.NewValue = String.Empty) Then

                If i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) _
                <> i.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then
                    If Not _
                    CheckAdNameAvailable(i.Conn.Parent _
                                          , i.ObjCategory _
                                          , i.DomainClass _
                                          , String.Empty _
                                          , i.AdjustData.NewValue _
                                          , String.Empty _
                                          , String.Empty _
                                          , i.IsToOutPutBox) Then Exit Try
                End If

                Dim strNewValue As String = i.AdjustData.NewValue
                ' Separators.iyv and Separators.iyx are replaced by their escaped forms because
                ' the RDN is built as attribute, iyx, value, and RestoresAdObject joins RDN and
                ' parent with iyv; left unescaped they would split the value.
                strNewValue = strNewValue.Replace(Separators.iyv, StringResources2.EscapedComma)
                strNewValue = strNewValue.Replace(Separators.iyx, StringResources2.EscapedEquals)

                Dim tAttr As New AddProp(LocalizedStrings.strFrCommonName)
                Dim strType As String = tAttr.PropName
                ' Message06 objects use StringResources2.OuAttribute as the RDN attribute; all other
                ' objects use the common-name attribute.
                If i.ObjCategory = StringTableTwo.Message06 Then
                    strType = StringResources2.OuAttribute
                End If

                ' Rename updates Conn in place, so Conn.Path and Conn.Parent now describe the
                ' renamed object, while i.AdsPath keeps the old path for the cache entry.
                i.Conn.Rename(strType & Separators.iyx & strNewValue)
                i.Name = i.AdjustData.NewValue
                i.AdjustData.AdsPath = i.AdsPath
                i.AdjustData.NewAdsPath = i.Conn.Path
                i.AdjustData.ParentAdsPath = i.Conn.Parent.Path
                i.AdjustData.IsRenamed = True
                i.AdjustData.IsAdd = True

                If i.IsMessage Then
                    Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                               , i.Name _
                                               , i.AdjustData.CachedValue _
                                               , i.AdjustData.NewValue _
                                               , i.ObjCategory _
                                               , StringTableOne.Text07 _
                                               , i.DomainClass.DnsDomain)
                    tMess.DoAddMessage()
                End If
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Brings a deleted object back. It reads the tombstone's last known parent and distinguished
    ''' name, and picks a target parent: the requested one, else the last known parent, else one the
    ''' user is asked for. It checks for clashes, sends one LDAP modify, then waits for the object
    ''' to be findable and readable before queuing its cache entries. Any refusal or error leaves
    ''' IsAdd unset, so Change returns False.
    ''' </summary>
    Private Shared Function RestoresAdObject(ByVal i As Info) As Info

        Try
            ' Determine the LastKnownParent
            Dim ts As New ADTombStone(i.AdsPath, True)
            Dim tNewValue As String = i.AdjustData.NewValue

            If tNewValue = String.Empty Then _
            tNewValue = ts.RetAttrToString(LocalizedStrings.strFrLastKnownParent)

            Dim tdistname As String = ts.RetAttrToString(LocalizedStrings.strFrDistinguishedName)

            Dim strName As String = i.Name
            ' The tombstone connection is closed before the user may be prompted and before the
            ' LDAP request is sent.
            ts.DoCloseConn()

            ' A location is asked for when the target is empty or nothing exists at its path. An
            ' empty answer cancels and returns i unchanged.
            If tNewValue = String.Empty _
            Or Not New ADResult(New ADDomain().GetAdsPathFromDistName(tNewValue)).CheckExists Then
                Dim tAskLocation As New MessageAsker(i.AskingForm)
                tNewValue = tAskLocation.AskLocation(strName)
                If tNewValue = String.Empty Then Return i
            End If

            Dim strAttrNameForDeletedObject As String = (New AddProp(LocalizedStrings.strFrCommonName)).PropName

            ' The RDN attribute defaults to the common-name attribute. It switches to
            ' StringResources2.TombstoneOuAttribute only when the tombstone DN, lowercased, starts with that
            ' value.
            If tdistname.ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.TombstoneOuAttribute) Then
                strAttrNameForDeletedObject = StringResources2.TombstoneOuAttribute
            End If

            ' The name is escaped the same way as in Change_Name before it becomes the RDN value.
            Dim strAttrRdn As String = strName _
            .Replace(Separators.iyv, StringResources2.EscapedComma).Replace(Separators.iyx, StringResources2.EscapedEquals)

            ' For attribute A, name x and parent P, the new DN is A, iyx, escaped x, iyv, P,
            ' joined in that order.
            Dim tnewDisName As String = _
            strAttrNameForDeletedObject _
            & Separators.iyx & strAttrRdn _
            & Separators.iyv & tNewValue

            ' Common-name objects are checked for a SAM name and DN clash across the whole domain,
            ' searched as a subtree from the domain root. TombstoneOuAttribute objects are checked only one
            ' level under the target parent. In both cases the plain name is checked one level
            ' under the search base.
            If strAttrNameForDeletedObject = (New AddProp(LocalizedStrings.strFrCommonName)).PropName Then
                If Not _
                CheckCanRestore(i.DomainClass.LdapDom _
                                , strName _
                                , strName _
                                , tnewDisName _
                                , SearchScope.Subtree _
                                , i.IsToOutPutBox) Then Exit Try

            ElseIf strAttrNameForDeletedObject.ToLower(CultureInfo.CurrentCulture) = StringResources2.TombstoneOuAttribute Then
                If Not _
                CheckCanRestore(New ADDomain().GetAdsPathFromDistName(tNewValue) _
                                , strName _
                                , strName _
                                , tnewDisName _
                                , SearchScope.OneLevel _
                                , i.IsToOutPutBox) Then Exit Try
            End If

            ' Uses System.DirectoryServices.Protocols so the request can carry the show-deleted
            ' control. It binds to the domain's DNS name with the current user's network
            ' credentials and Negotiate authentication.
            Dim tConnect As New Protocols.LdapConnection(New Protocols.LdapDirectoryIdentifier(i.DomainClass.DnsDomain) _
            , CredentialCache.DefaultNetworkCredentials _
            , Protocols.AuthType.Negotiate)


            ' Using disposes the connection when the block ends, including on the early Return
            ' after a failed result.
            Using Connection As Protocols.LdapConnection = tConnect

                Connection.Bind()

                tConnect.SessionOptions.ProtocolVersion = 3

                Dim Attribute As New Protocols.DirectoryAttributeModification
                Attribute.Name = New AddProp(LocalizedStrings.strFrIsDeleted).PropName
                Attribute.Operation = Protocols.DirectoryAttributeOperation.Delete

                Dim Attribute1 As New Protocols.DirectoryAttributeModification
                Attribute1.Name = New AddProp(LocalizedStrings.strFrDistinguishedName).PropName
                Attribute1.Operation = Protocols.DirectoryAttributeOperation.Replace
                Attribute1.Add(tnewDisName)

                ' The modify targets the tombstone's current DN. In one request it removes the
                ' is-deleted attribute and replaces the distinguished name; the show-deleted
                ' control lets the server match the deleted object.
                Dim Request As New Protocols.ModifyRequest(tdistname, Attribute, Attribute1)
                Request.Controls.Add(New Protocols.ShowDeletedControl)

                Dim Response As Protocols.ModifyResponse = _
                CType(Connection.SendRequest(Request), Protocols.ModifyResponse)

                ' A non-success result code shows a message box and returns i without IsAdd.
                ' SendRequest can also throw for a failed operation, and the outer Catch reports
                ' that.
                If Response.ResultCode <> Protocols.ResultCode.Success Then
                    Dim tAsk As New MessageAsker(Nothing)
                    tAsk.AskMessageBox(InterfaceStrings.strFrInterfaceErrorRestoring(strName) _
                                       , InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
                    Return i
                End If
            End Using

            ' Polls for the new DN until it is found or NumericLimits.ValueLowerC attempts have
            ' run, sleeping NumericLimits.ValueUpperB milliseconds between tries. Reaching the
            ' limit simply continues.
            Dim y As Integer = 0
            While Not (y = NumericLimits.ValueLowerC _
            Or New ADFind(New ADDomain().GetAdsPathFromDistName(tnewDisName) _
                          , String.Empty _
                          , LocalizedStrings.strFrDistinguishedName _
                          , tnewDisName _
                          , False _
                          , False).FindOneCheckExists)
                y += 1
                Threading.Thread.Sleep(NumericLimits.ValueUpperB)
            End While

            If i.IsMessage Then
                Dim tMess As New Messaging(String.Empty _
                                          , i.Name _
                                          , New ADDomain().GetAdsPathFromDistName(tNewValue) _
                                          , String.Empty _
                                          , i.ObjCategory _
                                          , StringTableOne.Text08 _
                                          , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

            ' WaitForRestoredObject refreshes ObjCategory, Type, Sid and CanonicalName from the
            ' restored entry, and the image key and cache entries below use them.
            i = WaitForRestoredObject(i, New ADDomain().GetAdsPathFromDistName(tnewDisName))

            Dim strNewName As String = String.Empty
            ' Restored user and computer objects get the StringResources2.DisabledPrefix image prefix,
            ' the same prefix Change_Disabled adds while an account is disabled.
            If i.ObjCategory = StringTableTwo.Message02 Then
                strNewName = StringResources2.DisabledPrefix
            ElseIf i.ObjCategory = StringTableTwo.Message04 Then
                strNewName = StringResources2.DisabledPrefix
                ' A restored computer is re-read as a list item and added to the domain-computers
                ' group. A nested ADChange, with messages off and output to the box, then makes
                ' that group its primary group, and only after that is the object removed from
                ' domain users. Removing domain users last keeps the object in its old primary
                ' group until the new one is set.
                Dim tItem As myListViewItem = New ADEntry(New ADDomain().GetAdsPathFromDistName(tnewDisName)).RetItem
                Dim tAddMember As New ADMembership(tItem, True)
                tAddMember.AddValue(LocalizedStrings.strFrAdMemberOf, tItem.AddDomain.DomainComputers.DomainPlusName)
                Dim tChange As New ADChange(tItem, False, True)
                tChange.Change(New AddProp(LocalizedStrings.strFrPrimaryGroup), i.DomainClass.DomainComputers.Name)
                Dim tRemoveMember As New ADMembership(tItem, True)
                tRemoveMember.RemoveValue(LocalizedStrings.strFrAdMemberOf, tItem.AddDomain.DomainUsers.DomainPlusName)
            End If

            ' The image key is the optional prefix, then the category, then
            ' SecondaryStrings.Text001. A computer gets DisabledPrefix, category and Text001,
            ' while other categories get just category and Text001.
            Dim strImageKeyNew As String = strNewName & i.ObjCategory & SecondaryStrings.Text001
            i.Name = strName
            i.ImageKey = strImageKeyNew

            ' SetAdjustRenamed queues the name with the new path. AdjustData is then marked as a
            ' restore carrying the old, new and parent paths, and SetAdjustAdd queues type,
            ' location, DN and canonical name for the restored object.
            SetAdjustRenamed(i, LocalizedStrings.strFrAdName, tnewDisName)
            i.AdjustData.AdsPath = i.AdsPath
            i.AdjustData.NewAdsPath = New ADDomain().GetAdsPathFromDistName(tnewDisName)
            i.AdjustData.ParentAdsPath = New ADDomain().GetAdsPathFromDistName(tNewValue)
            i.AdjustData.ImageKey = strImageKeyNew
            i.AdjustData.SID = i.Sid
            i.AdjustData.ObjCategory = i.ObjCategory
            i.AdjustData.IsAdd = True
            i.AdjustData.IsReStored = True
            SetAdjustAdd(i, LocalizedStrings.strFrType, i.Type)
            SetAdjustAdd(i, LocalizedStrings.strFrADLocation, i.AdjustData.NewAdsPath)
            SetAdjustAdd(i, LocalizedStrings.strFrDistinguishedName, tnewDisName)
            SetAdjustAdd(i, LocalizedStrings.strFrCanonicalName, i.CanonicalName)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Moves the object into the container named by NewValue. It stops, leaving IsAdd unset, when
    ''' the target matches the current parent ignoring case, when Exits reports a move onto itself,
    ''' for a Message06 object into a Message10 container (silently), or when the name is taken in
    ''' the target.
    ''' </summary>
    Private Shared Function Change_Location(ByVal i As Info) As Info

        Dim ForeignCont As DirectoryEntry = Nothing

        Try

            If Not i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) _
            = i.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then

                If Exits.ExitOnMoveOntoItself(i.Name _
                , i.AdjustData.NewValue _
                , i.AdsPath _
                , i.IsToOutPutBox) Then Exit Try

                ' The target path gets the same prefix normalisation as ConnectEntry, and
                ' ForeignCont is closed in Finally whether or not the move happened.
                ForeignCont = New DirectoryEntry(i.AdjustData.NewValue.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)

                If ForeignCont.SchemaClassName.
                ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message10 _
                AndAlso i.Conn.SchemaClassName.
                ToLower(CultureInfo.CurrentCulture) = StringTableTwo.Message06 Then Exit Try

                If Not CheckAdNameAvailable(ForeignCont _
                                              , i.ObjCategory _
                                              , i.DomainClass _
                                              , String.Empty _
                                              , i.Name _
                                              , String.Empty _
                                              , String.Empty _
                                              , i.IsToOutPutBox) Then Exit Try


                ' MoveTo updates Conn so that Path and Parent refer to the new location; the
                ' AdjustData paths below and GetSecondary read them from there.
                i.Conn.MoveTo(ForeignCont)
                i.Conn.CommitChanges()

                i.AdjustData.AdsPath = i.AdsPath
                i.AdjustData.NewAdsPath = i.Conn.Path
                i.AdjustData.ParentAdsPath = i.Conn.Parent.Path
                i.AdjustData.IsMoved = True
                i.AdjustData.IsAdd = True

                If i.IsMessage Then
                    Dim tMess As New Messaging(String.Empty _
                                               , i.Name _
                                               , i.AdjustData.CachedValue _
                                               , i.AdjustData.NewValue _
                                               , i.ObjCategory _
                                               , StringTableOne.Text03 _
                                               , i.DomainClass.DnsDomain)
                    tMess.DoAddMessage()
                End If
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            If Not ForeignCont Is Nothing Then ForeignCont.Close()
            If Not ForeignCont Is Nothing Then ForeignCont.Dispose()
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Sets or clears bit j of the user-account-control value, for Message02 and Message04 only.
    ''' True sets the bit and False clears it, leaving every other bit unchanged; for a current
    ''' value v, setting writes v Or j and clearing writes v And Not j. With v = 16 and j = 2 that
    ''' gives 18, and back to 16. CachedValue is rewritten to the opposite text for the log.
    ''' </summary>
    Private Shared Function Change_Disabled(ByVal i As Info _
                                        , ByVal j As Integer) As Info
        Dim tNewValue As Boolean
        Try
            If Not (i.ObjCategory = StringTableTwo.Message02 _
            Or i.ObjCategory = StringTableTwo.Message04) Then Exit Try
            ' NewValue and CachedValue are compared as text, both prepared by GetAdjust, so a
            ' request for the current state writes nothing.
            If i.AdjustData.NewValue = i.AdjustData.CachedValue Then Exit Try

            tNewValue = CBool(i.AdjustData.NewValue)
            Dim strFlag As Integer = CInt(i.Conn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value)
            If Not tNewValue Then
                i.AdjustData.CachedValue = ConfigTexts.ConfigTextSix
                i.Conn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value = (strFlag And (Not j))
            Else
                i.AdjustData.CachedValue = ConfigTexts.ConfigTextSeven
                i.Conn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value = (strFlag Or j)
            End If

            i.Conn.CommitChanges()

            ' The image key carries the StringResources2.DisabledPrefix exactly while the account
            ' is disabled, and the prefix is added only once.
            If Not tNewValue Then
                i.ImageKey = i.ImageKey.Replace(StringResources2.DisabledPrefix, String.Empty)
            End If
            If tNewValue AndAlso Not i.ImageKey.
            ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.DisabledPrefix) Then
                i.ImageKey = (StringResources2.DisabledPrefix & i.ImageKey)
            End If

            i.AdjustData.ImageKey = i.ImageKey
            i.AdjustData.IsAdd = True
            i.AdjustData.IsEnaDis = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text05 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If
        Catch ex As Exception
            ' tNewValue is declared outside the Try so the Catch can tell an enable from a
            ' disable. A failure while enabling a Message02 object, including one before tNewValue
            ' is assigned (it defaults to False), is reported as could-not-be-enabled instead of
            ' through the error form.
            If i.ObjCategory = StringTableTwo.Message02 _
            AndAlso Not tNewValue Then
                Exits.CouldNotBeEnabled(i.Name _
                                        , i.IsToOutPutBox)
            Else
                Dim tErr As New ErrControl(ex)
                tErr.FormErCon()
            End If
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Writes a Boolean attribute. Empty text or Labels.o clears it; any other text goes through
    ''' CBool, which throws into the Catch for text it cannot read. CachedValue is not read from the
    ''' directory but set to the opposite of the new value, or TrueString after a clear, and the log
    ''' shows that as the old value. Example: new text True writes True and logs False as old.
    ''' </summary>
    Private Shared Function Change_Boolean(ByVal i As Info) As Info

        Try
            If i.AdjustData.NewValue = Labels.o Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
                i.AdjustData.CachedValue = Boolean.TrueString
            ElseIf i.AdjustData.NewValue = String.Empty Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
                i.AdjustData.CachedValue = Boolean.TrueString
            Else
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = CBool(i.AdjustData.NewValue)
                i.AdjustData.CachedValue = (Not CBool(i.AdjustData.NewValue)).ToString
            End If

            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Writes a single string value. Empty text or Labels.o becomes Nothing, which clears the
    ''' attribute, and an unchanged value returns before any write.
    ''' </summary>
    Private Shared Function Change_String(ByVal i As Info) As Info

        Try
            If i.AdjustData.NewValue = i.AdjustData.CachedValue Then Exit Try
            If i.AdjustData.NewValue = Labels.o Or i.AdjustData.NewValue = String.Empty Then i.AdjustData.NewValue = Nothing
            If i.AdjustData.PropData.Identifier = LocalizedStrings.strFrSamAccountName Then
                ' In Visual Basic a string compared with = Nothing is also True for empty text, so
                ' a SAM account name is never cleared here. A new name that differs in more than
                ' letter case must pass the availability checks before it is written.
                If i.AdjustData.NewValue = Nothing Then Exit Try
                If i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) _
                <> i.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then
                    If Not _
                    ADChange.CheckAdNameAvailable(i.Conn.Parent _
                                                   , i.ObjCategory _
                                                   , i.DomainClass _
                                                   , String.Empty _
                                                   , String.Empty _
                                                   , i.AdjustData.NewValue _
                                                   , String.Empty _
                                                   , i.IsToOutPutBox) Then Exit Try
                End If
            ElseIf i.AdjustData.NewValue IsNot Nothing _
            AndAlso i.AdjustData.NewValue = i.AdjustData.CachedValue Then
                Exit Try
            End If

            i.Conn.Properties(i.AdjustData.PropData.PropName).Value = i.AdjustData.NewValue
            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Writes the home-directory or profile-path attribute. Only users pass when a list item is
    ''' present; Info from other sources is not filtered by type. Equality is tested ignoring case
    ''' before variable expansion and exactly after it.
    ''' </summary>
    Private Shared Function Change_HomeDirectory(ByVal i As Info) As Info

        Try

            If i.lItem IsNot Nothing AndAlso Not i.lItem.IsUser Then Exit Try

            If i.AdjustData.NewValue IsNot Nothing _
            AndAlso i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) _
            = i.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then Exit Try

            If i.AdjustData.NewValue = Labels.o _
            Or i.AdjustData.NewValue = String.Empty Then
                i.AdjustData.NewValue = Nothing
            ElseIf i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture).Contains(PrimaryStrings2.UserNameVariable) Then
                Dim tEntry As New ADEntry(i.Conn.Path)
                i.AdjustData.NewValue = _
                i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) _
                .Replace(PrimaryStrings2.UserNameVariable, tEntry.RetAttrToString(LocalizedStrings.strFrSamAccountName))
            End If

            If i.AdjustData.NewValue IsNot Nothing _
            AndAlso i.AdjustData.NewValue = i.AdjustData.CachedValue Then Exit Try

            i.Conn.Properties(i.AdjustData.PropData.PropName).Value = i.AdjustData.NewValue
            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()

        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function


    ''' <summary>
    ''' A real value goes to NoStrict.ChangeAdDateTime. Empty text, Labels.o or ConfigTextThirteen
    ''' writes 0 instead and is logged here. Identical old and new text skips both.
    ''' </summary>
    Private Shared Function Change_Int64(ByVal i As Info) As Info

        Try
            If i.AdjustData.CachedValue = i.AdjustData.NewValue Then Exit Try

            If Not i.AdjustData.NewValue = Labels.o AndAlso Not i.AdjustData.NewValue = ConfigTexts.ConfigTextThirteen AndAlso Not i.AdjustData.NewValue = String.Empty Then
                i = NoStrict.ChangeAdDateTime(i)
            Else
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = 0
                i.Conn.CommitChanges()

                i.AdjustData.IsAdd = True
                i.AdjustData.IsAttribute = True

                If i.IsMessage Then
                    Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                               , i.Name _
                                               , i.AdjustData.CachedValue _
                                               , i.AdjustData.NewValue _
                                               , i.ObjCategory _
                                               , StringTableOne.Text01 _
                                               , i.DomainClass.DnsDomain)
                    tMess.DoAddMessage()
                End If
            End If
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try
        Return i
    End Function


    ''' <summary>
    ''' Clearing reads the old value and then writes 0; setting writes the value and reads it back.
    ''' The log therefore shows directory values, with Labels.o on the empty side, rather than the
    ''' typed text.
    ''' </summary>
    Private Shared Function Change_msExchVersion(ByVal i As Info) As Info
        Try
            If i.AdjustData.CachedValue = i.AdjustData.NewValue Then Exit Try

            Dim strOldValue As String = String.Empty
            Dim strNewValue As String = String.Empty

            If i.AdjustData.NewValue = Labels.o Or i.AdjustData.NewValue = String.Empty Then
                strNewValue = Labels.o
                Dim tEntry As New ADEntry(i.Conn.Path)
                strOldValue = tEntry.RetAttrToString(LocalizedStrings.strFrmsexchVersion, True)
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = 0
                i.Conn.CommitChanges()
            Else
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = i.AdjustData.NewValue
                i.Conn.CommitChanges()

                strOldValue = Labels.o
                Dim tEntry As New ADEntry(i.Conn.Path)
                strNewValue = tEntry.RetAttrToString(LocalizedStrings.strFrmsexchVersion, True)
            End If

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , strOldValue _
                                           , strNewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try
        Return i
    End Function

    ''' <summary>
    ''' Writes without comparing against CachedValue. Empty text or Labels.o clears the attribute;
    ''' other text is uppercased, for the log as well, and stored as the byte array from
    ''' ConvertStrGuidToByteArray. Any exception there is reported by the Catch.
    ''' </summary>
    Private Shared Function Change_MailBoxGUID(ByVal i As Info) As Info

        Try
            If i.AdjustData.NewValue = Labels.o Or i.AdjustData.NewValue = String.Empty Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
            Else
                i.AdjustData.NewValue = i.AdjustData.NewValue.ToUpper(CultureInfo.CurrentCulture)
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Helpers.ConversionsHelper.ConvertStrGuidToByteArray(i.AdjustData.NewValue)
            End If

            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()

        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Accepts only three localized labels: the remote-access-policy label clears the attribute,
    ''' allow writes True and deny writes False. The opening skip ignores case, but the label tests
    ''' compare exactly; any other text only writes an output-box message and changes nothing.
    ''' </summary>
    Private Shared Function Change_AllowDialIn(ByVal i As Info) As Info

        Try
            If i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) = i.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then Exit Try

            If i.AdjustData.NewValue = LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
                i.AdjustData.NewValue = LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy
            ElseIf i.AdjustData.NewValue = LocalizedStrings.strFrAdAllowaccess Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = True
                i.AdjustData.NewValue = LocalizedStrings.strFrAdAllowaccess
            ElseIf i.AdjustData.NewValue = LocalizedStrings.strFrAdDenyaccess Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = False
                i.AdjustData.NewValue = LocalizedStrings.strFrAdDenyaccess
            Else
                Dim tWrite As New WriteOutput
                tWrite.WriteToOutputBox(InterfaceStrings.strFrInterfaceAttemptedvalueforPropertyisnotofvalueAllowaccess(i.AdjustData.NewValue _
                                                                                             , i.AdjustData.PropData.Identifier))
                Exit Try
            End If

            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Clears the attribute, then splits NewValue on Separators.iza followed by Labels.idp. Each
    ''' non-empty piece has every Labels.idp removed and one put back in front. Writing S for iza
    ''' and P for idp, "PaSPb" splits into "Pa" and "b", and both are stored with a leading P as
    ''' "Pa" and "Pb".
    ''' </summary>
    Private Shared Function Change_MetaData(ByVal i As Info) As Info
        Try
            If i.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) = i.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then Exit Try

            i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
            i.Conn.CommitChanges()

            Dim strOneValue As String
            Dim strArr As String() = Split(i.AdjustData.NewValue, Separators.iza & Labels.idp)
            For Each strOneValue In strArr
                If Not strOneValue = String.Empty Then
                    Dim strTemp As String = (Labels.idp & strOneValue.Replace(Labels.idp, String.Empty))
                    i.Conn.Properties(i.AdjustData.PropData.PropName).Add(strTemp)
                End If
            Next

            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Composes the user principal name from logon name and suffix and writes it, for Message02
    ''' objects only. From a grid, the edited part comes from NewValue, the other part from its
    ''' sibling row, and the composed name is also checked for existence. From other sources both
    ''' parts come from GetVar on lItem, NewValue is ignored, and there is no existence check.
    ''' </summary>
    Private Shared Function Change_UserLogOn(ByVal i As Info) As Info

        Try
            ' Change stores the returned copy back into myInfo, so after one successful write
            ' IsUPNname stops the sibling row of the same grid pass; that row's part was already
            ' read from the grid for the first write.
            If i.IsUPNname Then Exit Try
            If Not i.ObjCategory = StringTableTwo.Message02 Then Exit Try
            If i.AdjustData.NewValue = Labels.o Then i.AdjustData.NewValue = String.Empty

            Dim strPre As String = String.Empty
            Dim strPost As String = String.Empty
            Dim strUpn As String = String.Empty

            If i.IsFromGrid Then
                If i.AdjustData.PropData.Identifier = LocalizedStrings.strFrUserLogonName Then
                    strPre = i.AdjustData.NewValue
                    strPost = i.DataGrid.GetValue(LocalizedStrings.strFrUserLogonNameSuffix)
                ElseIf i.AdjustData.PropData.Identifier = LocalizedStrings.strFrUserLogonNameSuffix Then
                    strPre = i.DataGrid.GetValue(LocalizedStrings.strFrUserLogonName)
                    strPost = i.AdjustData.NewValue
                End If

                ' The parts are joined with no separator added here, so for logon name a and
                ' suffix b the name is a followed directly by b, and any separator must already be
                ' part of one of them.
                strUpn = strPre & strPost
                If Not _
                CheckUserLogonName(i.Conn.Parent _
                     , i.ObjCategory _
                     , i.DomainClass _
                     , strUpn _
                     , strPre _
                     , strPost _
                     , i.IsToOutPutBox _
                    , True _
                    ) _
                Then Exit Try
            Else
                strPre = New GetVar(i.lItem).UserLogonName
                strPost = New GetVar(i.lItem).Suffix
                strUpn = (strPre & strPost)

                If Not _
                CheckUserLogonName(i.Conn.Parent _
                        , i.ObjCategory _
                        , i.DomainClass _
                        , strUpn _
                        , strPre _
                        , strPost _
                        , i.IsToOutPutBox _
                        , False _
                        ) _
                Then Exit Try
            End If

            ' For these identifiers CachedValue holds the current principal name, so a composition
            ' equal to it writes nothing.
            If i.AdjustData.CachedValue = strUpn Then Exit Try

            i.Conn.Properties(New AddProp(LocalizedStrings.strFrUserPrincipalName).PropName).Value = strUpn
            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(LocalizedStrings.strFrUserPrincipalName _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , strUpn _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If
            i.IsUPNname = True

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

        ' Conn is not closed here. GetSecondary closes it after reading the related names back,
        ' and it runs only when IsAdd was set.
        Return i

    End Function

    ''' <summary>
    ''' Only Message02, Message05 and Message06 objects. The uppercased new value is looked up by
    ''' CountryName in Arrs.ArrCountry, and the name, short code and numeric code attributes are
    ''' written in one commit. An empty name or short code becomes Nothing, so that attribute is
    ''' cleared.
    ''' </summary>
    Private Shared Function Change_Country(ByVal i As Info) As Info

        Try
            If Not (i.ObjCategory = StringTableTwo.Message02 _
            Or i.ObjCategory = StringTableTwo.Message05 _
            Or i.ObjCategory = StringTableTwo.Message06) Then Exit Try
            i.AdjustData.NewValue = i.AdjustData.NewValue.ToUpper(CultureInfo.CurrentCulture)

            Dim tAddCountry As AddCountry = Nothing
            For Each tCountry As AddCountry In Arrs.ArrCountry
                If i.AdjustData.NewValue = tCountry.CountryName Then
                    tAddCountry = tCountry
                    Exit For
                End If
            Next

            If tAddCountry.CountryName = String.Empty Then tAddCountry.CountryName = Nothing
            If tAddCountry.CountryShortName = String.Empty Then tAddCountry.CountryShortName = Nothing

            i.Conn.Properties(New AddProp(LocalizedStrings.strFrCountry).PropName).Value = tAddCountry.CountryName
            i.Conn.Properties(New AddProp(LocalizedStrings.strFrCountryShortCode).PropName).Value = tAddCountry.CountryShortName
            i.Conn.Properties(New AddProp(LocalizedStrings.strFrCountryCode).PropName).Value = tAddCountry.CountryCode
            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If
        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function


    Private Shared Function Change_Bool(ByVal i As Info, ByVal j As Integer) As Info
        Try
            If Not (i.ObjCategory = StringTableTwo.Message02 _
            Or i.ObjCategory = StringTableTwo.Message04) Then Exit Try

            Dim strFlag As Integer = CInt(i.Conn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value)

            If Not CBool(i.AdjustData.NewValue) Then
                i.AdjustData.CachedValue = ConfigTexts.ConfigTextSix
                ' For bit 2^23 the password-last-set attribute is also written, 0 in this branch
                ' and -1 in the other. NewValue and CachedValue are set to fixed texts, so the log
                ' reads the same whatever text came in.
                If j = 8388608 Then
                    'removing change password at next logon whilst setting password
                    i.Conn.Properties(New AddProp(LocalizedStrings.strFrPasswordLastSet).PropName).Value = 0
                    i.AdjustData.NewValue = ConfigTexts.ConfigTextSix
                    i.AdjustData.CachedValue = ConfigTexts.ConfigTextSeven
                End If
                i.Conn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value = (strFlag And (Not j))
            Else
                i.AdjustData.CachedValue = ConfigTexts.ConfigTextSeven
                If j = 8388608 Then
                    'Setting change password at next logon whilst setting password
                    i.Conn.Properties(New AddProp(LocalizedStrings.strFrPasswordLastSet).PropName).Value = -1
                    i.AdjustData.NewValue = ConfigTexts.ConfigTextSeven
                    i.AdjustData.CachedValue = ConfigTexts.ConfigTextSix
                End If
                i.Conn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName).Value = (strFlag Or j)
            End If

            ' When NewValue equals the rewritten CachedValue the method returns before
            ' CommitChanges. The values already set on Conn stay uncommitted, and the RefreshCache
            ' in DoCloseConn reloads Conn's properties from the directory.
            If i.AdjustData.NewValue = i.AdjustData.CachedValue Then Exit Try

            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If
        Catch ex As Exception

            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()

        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Finds the group by name in the domain (category StringTableTwo.Message03) and writes its
    ''' primary group token, not its name. Empty text, Labels.o or an unchanged name writes nothing,
    ''' so the primary group is never cleared here.
    ''' </summary>
    Private Shared Function Change_PrimaryGroup(ByVal i As Info) As Info
        Try

            If i.AdjustData.NewValue = String.Empty _
            Or i.AdjustData.NewValue = Labels.o Then Exit Try
            If i.AdjustData.CachedValue = i.AdjustData.NewValue Then Exit Try

            Dim tFind As New ADFind(i.DomainClass.LdapDom _
                                    , StringTableTwo.Message03 _
                                    , LocalizedStrings.strFrAdName _
                                    , i.AdjustData.NewValue)

            Dim strNewValue As String = tFind.FindOneRetAttrToString(LocalizedStrings.strFrPrimaryGroupToken)

            i.Conn.Properties(i.AdjustData.PropData.PropName).Value = strNewValue
            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    Private Shared Function Change_KeepDeletedItemsForDays(ByVal i As Info) As Info

        Try
            Dim tNewValue As Object
            tNewValue = i.AdjustData.NewValue

            ' Blanks and StringResources2.ZeroText clear the attribute, and the log shows
            ' ZeroText.
            If i.AdjustData.NewValue = String.Empty Or i.AdjustData.NewValue = Labels.o Or i.AdjustData.NewValue = StringResources2.ZeroText Then
                i.AdjustData.NewValue = StringResources2.ZeroText
                tNewValue = Nothing
            Else
                ' Days are stored as seconds: 14 days becomes 14 × 86400 = 1209600. CInt of
                ' non-numeric text throws into the Catch.
                tNewValue = CInt(tNewValue) * 86400
            End If
            i.Conn.Properties(i.AdjustData.PropData.PropName).Value = tNewValue
            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Replace mode clears the attribute and commits before adding, and counts that clear as a
    ''' change even when no address follows. Add mode keeps the current values in tArr and applies
    ''' the duplicate rules below. The new value is split with FormExchange.SplitProxyAddresses, and
    ''' the second commit runs only if at least one address was added.
    ''' </summary>
    Private Shared Function Change_EmailAddresses(ByVal i As Info) As Info
        Dim j As Boolean
        Try

            Dim tArr As New ArrayList
            If Not i.IsAddInsteadOfReplace Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
                i.Conn.CommitChanges()

                j = True
            Else
                Dim strValue As String
                For Each strValue In i.Conn.Properties(i.AdjustData.PropData.PropName)
                    tArr.Add(strValue)
                Next
            End If

            If Not (i.AdjustData.NewValue = String.Empty _
                    Or i.AdjustData.NewValue = Labels.o) Then

                Dim tArrAddresses As ArrayList = FormExchange.SplitProxyAddresses(i.AdjustData.NewValue)

                If tArrAddresses.Count <> 0 Then

                    Dim recordsAdded As Integer = 0
                    Dim k As Integer
                    For k = 0 To tArrAddresses.Count - 1

                        ' In add mode, an address starting with StringResources2.PrimarySmtpPrefix is
                        ' refused if any existing value contains PrimarySmtpPrefix anywhere
                        ' (case-sensitive), so the object keeps a single such entry.
                        If i.IsAddInsteadOfReplace AndAlso CStr(tArrAddresses(k)).StartsWith(StringResources2.PrimarySmtpPrefix) Then
                            Dim recordAlreadyExists As Boolean = False
                            Dim strRecordAlreadyExists As String
                            For Each strRecordAlreadyExists In tArr
                                If strRecordAlreadyExists.Contains(StringResources2.PrimarySmtpPrefix) Then
                                    Dim wrtBox As New WriteOutput()
                                    wrtBox.WriteToOutputBox(InterfaceStrings.strFrInterfacePrimarySMTPAddresscouldnotbeadded(tArrAddresses(k).ToString, i.Name, strRecordAlreadyExists))
                                    recordAlreadyExists = True
                                    Exit For
                                End If
                            Next

                            If Not recordAlreadyExists Then
                                i.Conn.Properties(i.AdjustData.PropData.PropName).Add(tArrAddresses(k))
                                recordsAdded += 1
                            End If
                        ElseIf i.IsAddInsteadOfReplace AndAlso CStr(tArrAddresses(k)).StartsWith(StringResources2.PrimaryX400Prefix) Then

                            ' Same rule for the X400 primary prefix: any existing value containing
                            ' it anywhere, case-sensitively, blocks the new one and writes a
                            ' message.
                            Dim recordAlreadyExists As Boolean = False
                            Dim strRecordAlreadyExists As String
                            For Each strRecordAlreadyExists In tArr
                                If strRecordAlreadyExists.Contains(StringResources2.PrimaryX400Prefix) Then
                                    Dim wrtBox As New WriteOutput()
                                    wrtBox.WriteToOutputBox(InterfaceStrings.strFrInterfacePrimaryX400Addresscouldnotbeadded(tArrAddresses(k).ToString, i.Name, strRecordAlreadyExists))
                                    recordAlreadyExists = True
                                    Exit For
                                End If
                            Next

                            If Not recordAlreadyExists Then
                                i.Conn.Properties(i.AdjustData.PropData.PropName).Add(tArrAddresses(k))
                                recordsAdded += 1
                            End If
                        ElseIf i.IsAddInsteadOfReplace AndAlso CStr(tArrAddresses(k)).StartsWith(StringResources2.SecondarySmtpPrefix) Then
                            ' A secondary prefix is refused only for an exact case-insensitive
                            ' duplicate of an existing value. tArr holds only the values present
                            ' before this call, so duplicates within the new list itself are all
                            ' added.
                            Dim recordAlreadyExists As Boolean = False
                            Dim strRecordAlreadyExists As String
                            For Each strRecordAlreadyExists In tArr
                                If strRecordAlreadyExists.ToLower(CultureInfo.CurrentCulture) = tArrAddresses(k).ToString.ToLower(CultureInfo.CurrentCulture) Then
                                    Dim wrtBox As New WriteOutput()
                                    wrtBox.WriteToOutputBox(InterfaceStrings.strFrInterfaceSecondarySMTPAddresscouldnotbeadded(tArrAddresses(k).ToString _
                                                                                                  , i.Name _
                                                                                                  , tArrAddresses(k).ToString))
                                    recordAlreadyExists = True
                                    Exit For
                                End If
                            Next

                            If Not recordAlreadyExists Then
                                i.Conn.Properties(i.AdjustData.PropData.PropName).Add(tArrAddresses(k))
                                recordsAdded += 1
                            End If
                        ElseIf i.IsAddInsteadOfReplace AndAlso CStr(tArrAddresses(k)).StartsWith(StringResources2.SecondaryX400Prefix) Then
                            Dim recordAlreadyExists As Boolean = False
                            Dim strRecordAlreadyExists As String
                            For Each strRecordAlreadyExists In tArr
                                If strRecordAlreadyExists.ToLower(CultureInfo.CurrentCulture) = tArrAddresses(k).ToString.ToLower(CultureInfo.CurrentCulture) Then
                                    Dim wrtBox As New WriteOutput()
                                    wrtBox.WriteToOutputBox(InterfaceStrings.strFrInterfaceSecondaryx400Addresscouldnotbeadded(tArrAddresses(k).ToString _
                                                                                                  , i.Name _
                                                                                                  , tArrAddresses(k).ToString))
                                    recordAlreadyExists = True
                                    Exit For
                                End If
                            Next

                            If Not recordAlreadyExists Then
                                i.Conn.Properties(i.AdjustData.PropData.PropName).Add(tArrAddresses(k))
                                recordsAdded += 1
                            End If
                        Else
                            ' In replace mode, and for entries with none of the four prefixes in
                            ' add mode, every address is added without checks.
                            i.Conn.Properties(i.AdjustData.PropData.PropName).Add(tArrAddresses(k))
                            recordsAdded += 1
                        End If
                    Next

                    If recordsAdded > 0 Then
                        i.Conn.CommitChanges()
                        j = True
                    End If
                End If
            End If

            If j Then
                i.AdjustData.IsAdd = True
                i.AdjustData.IsAttribute = True

                If i.IsMessage Then
                    Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                                , i.Name _
                                                , i.AdjustData.CachedValue _
                                                , i.AdjustData.NewValue _
                                                , i.ObjCategory _
                                                , StringTableOne.Text01 _
                                                , i.DomainClass.DnsDomain)
                    tMess.DoAddMessage()
                End If
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            DoCloseConn(i)
        End Try

        Return i
    End Function


#Region "Email"


    ''' <summary>
    ''' Writes the mail attribute and, for Exchange objects, keeps the proxy addresses in step
    ''' through MakeExtra after the commit.
    ''' </summary>
    Private Shared Function Change_Email(ByVal i As Info) As Info

        Try

            i.FSactdirEntry = New ADEntry(i.Conn.Path, True)
            i.IsExchange = i.FSactdirEntry.RetExchange

            ' Exchange objects are refused while SettingDisableExchange is on. Because = Nothing
            ' is also True for empty text, clearing the mail of an Exchange object is refused too,
            ' including a Labels.o request, which GetAdjust has already turned into empty text.
            If Helpers.AppHelper.SettingDisableExchange AndAlso i.IsExchange Then
                Dim tWrite As New WriteOutput()
                tWrite.WriteToOutputBox(InterfaceStrings.strFrInterfaceismailenabledbuttheexchangefunctionalityhasbeendisabledvia(i.Name))
                Exit Try

            ElseIf i.AdjustData.NewValue = Nothing AndAlso i.IsExchange Then
                Dim tWrite As New WriteOutput()
                tWrite.WriteToOutputBox(InterfaceStrings.strFrInterfaceismailenabledsothemailaddresscannotbecleared(i.Name))
                Exit Try

            ElseIf i.AdjustData.NewValue = Labels.o Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing

            ElseIf i.AdjustData.NewValue = String.Empty Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing

            Else
                ' A new address that ExitOnEmailExists reports as already used in the domain stops
                ' the change before anything is written.
                If Exits.ExitOnEmailExists(i.AdjustData.NewValue _
                                       , i.DomainClass _
                                       , i.IsToOutPutBox) Then Exit Try
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = i.AdjustData.NewValue

            End If

            i.Conn.CommitChanges()
            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

            ' MakeExtra runs only after the mail commit, and its result does not affect this
            ' method, so a proxy-address failure leaves the new mail value in place.
            MakeExtra(i)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()

        Finally
            i.FSactdirEntry.DoCloseConn()
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Returns True only when ChangeProxyAddresses succeeds. Non-Exchange objects and Info without
    ''' IsDoMailExtra return False without writing.
    ''' </summary>
    Private Shared Function MakeExtra(ByVal i As Info) As Boolean

        Try
            If Not i.IsExchange Then Exit Try
            If Not i.IsDoMailExtra Then Exit Try

            ' The list is read from FSactdirEntry, the entry Change_Email opened, and rebuilt in
            ' memory before the single ChangeProxyAddresses write.
            Dim tArr As ArrayList = i.FSactdirEntry.RetAttrToArray(LocalizedStrings.strFrEmailAddresses, True)
            Dim bPrimaryFound As Boolean = False

            Dim j As Integer
            ' Every entry starting with StringResources2.PrimarySmtpPrefix is replaced, not only the first.
            ' If none exists, one is appended.
            For j = 0 To tArr.Count - 1
                If tArr(j).ToString.StartsWith(StringResources2.PrimarySmtpPrefix) Then
                    tArr(j) = StringResources2.PrimarySmtpPrefix & i.AdjustData.NewValue
                    bPrimaryFound = True
                End If
            Next

            ' Example: {p, x} where only p starts with PrimarySmtpPrefix becomes
            ' {PrimarySmtpPrefix and the new value, x}; {x} alone becomes {x, PrimarySmtpPrefix
            ' and the new value}.
            If Not bPrimaryFound Then
                tArr.Add(StringResources2.PrimarySmtpPrefix & i.AdjustData.NewValue)
            End If

            ' For Message05 objects whose old mail value equals the target address without its
            ' PrimarySmtpPrefix (ignoring case), the target is moved to the new address first; if
            ' that fails, nothing else is written. The old address is then kept as a SecondarySmtpPrefix
            ' entry.
            If i.ObjCategory = StringTableTwo.Message05 Then
                Dim strTarget As String = i.FSactdirEntry.RetAttrToString(LocalizedStrings.strFrTargetAddress)
                If i.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) _
                = strTarget.Replace(StringResources2.PrimarySmtpPrefix, String.Empty).ToLower(CultureInfo.CurrentCulture) _
                AndAlso Not ChangeTargetAddress(i, StringResources2.PrimarySmtpPrefix & i.AdjustData.NewValue) Then Exit Try
                tArr.Add(StringResources2.SecondarySmtpPrefix & i.AdjustData.CachedValue)
            End If

            ' ChangeProxyAddresses receives a copy of i and opens its own connection, so i.Conn,
            ' already committed above, is not touched.
            If Not ChangeProxyAddresses(i, tArr) Then Exit Try

            Return True

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

        Return False

    End Function


#End Region


    ''' <summary>
    ''' CheckNotSupported has already refused password requests from an Info without IsLItem, so
    ''' lItem is set when the length check reads its domain. IsAdd is never set here, so DoChange
    ''' queues nothing for a password and Change returns False even after a successful set.
    ''' </summary>
    Private Shared Function Change_Password(ByVal i As Info) As Info

        Try
            If Not i.ObjCategory = StringTableTwo.Message02 Then Exit Try
            If Exits.ExitOnPasswordLength(i.AdjustData.NewValue, i.lItem.AddDomain, i.IsToOutPutBox) Then Exit Try

            i.Conn.AuthenticationType = AuthenticationTypes.Secure
            i.Conn.Invoke(New AddProp(LocalizedStrings.strFrPassword).PropName, i.AdjustData.NewValue)
            i.Conn.CommitChanges()

            If i.IsMessage Then
                Dim tMess As New Messaging(String.Empty _
                                           , i.Name _
                                           , String.Empty _
                                           , String.Empty _
                                           , i.ObjCategory _
                                           , StringTableOne.Text04 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If


        Catch ex As Exception

            ' Password-policy failures, detected by the lowercased message containing
            ' SecondaryStrings2.PasswordPolicy, go to Exits.PasswordStrength; every other failure
            ' goes to the error form.
            Dim strErrMess As String = ex.Message.ToLower(CultureInfo.CurrentCulture)
            If strErrMess.Contains(SecondaryStrings2.PasswordPolicy) Then
                Exits.PasswordStrength(i.Name, i.IsToOutPutBox)
            Else
                Dim tErr As New ErrControl(ex)
                tErr.FormErCon()
            End If

        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Always clears and commits first, then adds each non-empty part of NewValue split on
    ''' ControlNames.hwh and commits again. If the first part is empty nothing is added, even when
    ''' later parts are not. The adjustment is marked IsProfile rather than IsAttribute, with no
    ''' comparison against CachedValue.
    ''' </summary>
    Private Shared Function Change_servicePrincipalName(ByVal i As Info) As Info
        Dim j As Integer
        Try

            i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
            i.Conn.CommitChanges()

            If Not (i.AdjustData.NewValue = String.Empty Or i.AdjustData.NewValue = Labels.o) Then

                Dim strArr As String() = Split(i.AdjustData.NewValue, ControlNames.hwh)
                If strArr.Length <> 0 Then
                    If Not strArr(0) = String.Empty Then

                        For j = 0 To strArr.Length - 1
                            If Not strArr(j) = String.Empty Then
                                i.Conn.Properties(i.AdjustData.PropData.PropName).Add(strArr(j))
                            End If
                        Next
                        i.Conn.CommitChanges()
                    End If
                End If
            End If

            i.AdjustData.IsAdd = True
            i.AdjustData.IsProfile = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function


    ''' <summary>
    ''' Clears the attribute, then writes each non-empty part of NewValue split on Labels.J. Input
    ''' without Labels.J is rewritten first: doubled delimiters become StringResources2.Value038,
    ''' single ones Value039, and Value040 becomes the delimiter. Doubled pairs are replaced first
    ''' so they are not read as two singles.
    ''' </summary>
    Private Shared Function Change_ProfileData(ByVal i As Info) As Info
        Dim bHasProfile As Boolean
        Try
            i.Conn.Properties(i.AdjustData.PropData.PropName).Value = Nothing
            i.Conn.CommitChanges()

            If Not (i.AdjustData.NewValue = String.Empty Or i.AdjustData.NewValue = Labels.o) Then

                If Not i.AdjustData.NewValue.Contains(Labels.J) Then
                    i.AdjustData.NewValue = i.AdjustData.NewValue.Replace(Helpers.AppHelper.SettingInstringDelimiter & Helpers.AppHelper.SettingInstringDelimiter, StringResources2.Value038)
                    i.AdjustData.NewValue = i.AdjustData.NewValue.Replace(Helpers.AppHelper.SettingInstringDelimiter, StringResources2.Value039)
                    i.AdjustData.NewValue = i.AdjustData.NewValue.Replace(StringResources2.Value040, Helpers.AppHelper.SettingInstringDelimiter)
                End If

                Dim strArr As String() = Split(i.AdjustData.NewValue, Labels.J)
                If strArr.Length <> 0 Then
                    If Not strArr(0) = String.Empty Then

                        Dim j As Integer
                        For j = 0 To strArr.Length - 1
                            If Not strArr(j) = String.Empty Then
                                i.Conn.Properties(i.AdjustData.PropData.PropName).Add(strArr(j))
                            End If
                        Next
                        i.Conn.CommitChanges()
                        bHasProfile = True
                    End If
                End If
            End If

            ' The SecondaryStrings.Text004 prefix on the image key follows whether any value was
            ' written: it is added once when values exist and removed when none do.
            If Not bHasProfile Then
                i.ImageKey = i.ImageKey.Replace(SecondaryStrings.Text004, String.Empty)
            End If
            If bHasProfile AndAlso Not i.ImageKey.ToLower(CultureInfo.CurrentCulture).StartsWith(SecondaryStrings.Text004) Then
                i.ImageKey = SecondaryStrings.Text004 & i.ImageKey
            End If

            i.AdjustData.ImageKey = i.ImageKey
            i.AdjustData.IsAdd = True
            i.AdjustData.IsProfile = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Any real value writes -1, while empty text, Labels.o or ConfigTextThirteen writes 0. The
    ''' typed text itself is not stored, only logged.
    ''' </summary>
    Private Shared Function Change_PasswordLastSet(ByVal i As Info) As Info

        Try
            If Not i.AdjustData.NewValue = Labels.o AndAlso Not i.AdjustData.NewValue = ConfigTexts.ConfigTextThirteen AndAlso Not i.AdjustData.NewValue = String.Empty Then
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = -1
            Else
                i.Conn.Properties(i.AdjustData.PropData.PropName).Value = 0
            End If

            i.Conn.CommitChanges()

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            If i.IsMessage Then
                Dim tMess As New Messaging(i.AdjustData.PropData.Identifier _
                                           , i.Name _
                                           , i.AdjustData.CachedValue _
                                           , i.AdjustData.NewValue _
                                           , i.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If


        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i
    End Function


    ''' <summary>
    ''' Compares old and new through ADSidHistory on an item freshly read from AdsPath. On success
    ''' NewValue is replaced by the value read back, for the log. The Return inside Try still runs
    ''' the Finally, and DoChange exits right after this handler, so nothing is queued in Cache2 for
    ''' SID history.
    ''' </summary>
    Private Shared Function Change_SIDHistory(ByVal i As Info) As Info

        Try

            If i.AdjustData.NewValue = Labels.o Then i.AdjustData.NewValue = String.Empty

            If Not New ADSidHistory(New ADEntry(i.AdsPath).RetItem _
                                    , i.IsToOutPutBox).CompareAndChange(i.AdjustData.CachedValue _
                                                                        , i.AdjustData.NewValue) _
            Then Exit Try

            i.AdjustData.NewValue = New ADEntry(i.AdsPath).RetAttrToString(LocalizedStrings.strFrSIDHistory)

            i.AdjustData.IsAdd = True
            i.AdjustData.IsAttribute = True

            Return i

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(i)
        End Try

        Return i

    End Function

#Region "Do"

    ''' <summary>
    ''' Resolves the typed manager through Naming (category Message02), refuses one from another
    ''' domain, and writes its distinguished name; empty text or Labels.o clears the attribute. The
    ''' equality test is repeated because NewValue is replaced by the domain-plus-account form
    ''' before the second comparison. The managed-objects value of both old and new manager is then
    ''' queued.
    ''' </summary>
    Public Shared Function ChangeAdmanaged(ByVal sInfo As Info) As Info

        Try

            If sInfo.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) _
            = sInfo.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then Exit Try

            If sInfo.AdjustData.NewValue = Labels.o _
            Or sInfo.AdjustData.NewValue = String.Empty Then sInfo.AdjustData.NewValue = Nothing

            Dim tDistName As String = Nothing
            ' = Nothing is also True for empty text, so only a non-empty value is resolved; a
            ' cleared value writes Nothing as the DN.
            If Not sInfo.AdjustData.NewValue = Nothing Then
                Dim tNam As New Naming(sInfo.AdjustData.NewValue, sInfo.IsMessage, sInfo.IsToOutPutBox, StringTableTwo.Message02)

                If Exits.ExitOnNotSameDomain(tNam.ReturnItem, sInfo.DomainClass, sInfo.IsToOutPutBox) Then Exit Try

                sInfo.AdjustData.NewValue = tNam.ReturnDomainNamePlusSamAccountName
                If sInfo.AdjustData.NewValue = String.Empty Then Exit Try

                If sInfo.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) _
                = sInfo.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then Exit Try

                tDistName = tNam.ReturnDistinguishedName

            End If

            sInfo.Conn.Properties(sInfo.AdjustData.PropData.PropName).Value = tDistName
            sInfo.Conn.CommitChanges()

            sInfo.AdjustData.IsAdd = True
            sInfo.AdjustData.IsAttribute = True

            Dim tArr As ArrayList = New ArrayList
            tArr.Add(sInfo.AdjustData.NewValue)
            tArr.Add(sInfo.AdjustData.CachedValue)
            SetmultipleAdjustAdd(tArr, LocalizedStrings.strFrManagedObjects)

            If sInfo.IsMessage Then
                Dim tMess As New Messaging(sInfo.AdjustData.PropData.Identifier _
                                           , sInfo.Name _
                                           , sInfo.AdjustData.CachedValue _
                                           , sInfo.AdjustData.NewValue _
                                           , sInfo.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , sInfo.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(sInfo)
        End Try

        Return sInfo
    End Function

    ''' <summary>
    ''' Writes a distinguished-name attribute; DoChange routes the forwarding address here. The
    ''' typed value is resolved to a DN through Naming and must lie in the object's own domain,
    ''' otherwise ManagerFromAnotherDomain reports it and nothing is written. For the manager
    ''' identifier, the managed-objects value of the new and old manager is also queued.
    ''' </summary>
    Public Shared Function ChangeAdDisName(ByVal sInfo As Info) As Info

        Try

            If sInfo.AdjustData.NewValue.ToLower(CultureInfo.CurrentCulture) = sInfo.AdjustData.CachedValue.ToLower(CultureInfo.CurrentCulture) Then Exit Try

            If sInfo.AdjustData.NewValue = String.Empty Or sInfo.AdjustData.NewValue = Labels.o Then sInfo.AdjustData.NewValue = Nothing

            Dim tDistName As String = Nothing
            If Not sInfo.AdjustData.NewValue = Nothing Then
                tDistName = New Naming(sInfo.AdjustData.NewValue _
                                       , True _
                                       , sInfo.IsToOutPutBox).ReturnDistinguishedName

                If tDistName Is String.Empty Then Return sInfo

                If New ADDomain().GetDomainFromPath(tDistName) IsNot sInfo.DomainClass Then
                    Exits.ManagerFromAnotherDomain(sInfo.Name, sInfo.IsToOutPutBox)
                    Return sInfo
                End If

            End If

            sInfo.Conn.Properties(sInfo.AdjustData.PropData.PropName).Value = tDistName
            sInfo.Conn.CommitChanges()

            sInfo.AdjustData.IsAdd = True
            sInfo.AdjustData.IsAttribute = True

            If sInfo.AdjustData.PropData.Identifier = LocalizedStrings.strFrManager Then
                Dim tArr As ArrayList = New ArrayList
                If Not sInfo.AdjustData.NewValue = Nothing Then
                    tArr.Add(tDistName)
                End If
                If Not sInfo.AdjustData.CachedValue = String.Empty AndAlso Not sInfo.AdjustData.CachedValue = Labels.o Then
                    tArr.Add(New Naming(sInfo.AdjustData.CachedValue, False, False).ReturnDistinguishedName)
                End If
                SetmultipleAdjustAdd(tArr, LocalizedStrings.strFrManagedObjects)
            End If

            If sInfo.IsMessage Then
                Dim tMess As New Messaging(sInfo.AdjustData.PropData.Identifier _
                                           , sInfo.Name _
                                           , sInfo.AdjustData.CachedValue _
                                           , sInfo.AdjustData.NewValue _
                                           , sInfo.ObjCategory _
                                           , StringTableOne.Text01 _
                                           , sInfo.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            ADChange.DoCloseConn(sInfo)
        End Try

        Return sInfo

    End Function

    ''' <summary>
    ''' Deletes a leaf object; any child stops it with a message. Before the removal it logs the
    ''' attributes that disappear (Return_arr_Props) and reads the SID, members and groups, none of
    ''' which can be read afterwards. After the removal the related objects' lists are queued again
    ''' so cached views drop the object, and DefaultCache is cleared in Finally whatever happened.
    ''' </summary>
    Private Shared Function DeleteAdobject(ByVal i As Info) As Info

        Try
            Dim tEntr As DirectoryEntry
            ' The loop body runs at most once: the first child found writes the message and leaves
            ' the Try.
            For Each tEntr In i.Conn.Children
                Dim tWrite As New WriteOutput
                tWrite.WriteToOutputBox(InterfaceStrings.strFrInterfacesInfoName(i.Name))
                Exit Try
            Next

            i.FSactdirEntry = New ADEntry(i.Conn.Path, True)
            Return_arr_Props(i)

            Dim strSid As String = i.FSactdirEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
            Dim tArrManag As ArrayList = i.FSactdirEntry.RetAttrToArray(LocalizedStrings.strFrAdMembers, True)
            Dim tArrMemof As ArrayList = i.FSactdirEntry.RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True)

            ' The parent comes from AdjustData.ParentAdsPath, set by GetAdjust from Conn.Parent.
            ' The inner Try closes this entry even when the removal fails, and that failure still
            ' reaches the outer Catch.
            Dim tConTarget As New DirectoryEntry(i.AdjustData.ParentAdsPath _
                                        .Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix) _
                                        , Nothing _
                                        , Nothing _
                                        , UiControls.AuthType)

            Try
                tConTarget.Children.Remove(i.Conn)
                tConTarget.CommitChanges()
            Finally
                tConTarget.Close()
                tConTarget.Dispose()
            End Try

            Dim tFinish As New Finish
            tFinish.EmulateHandling()

            i.AdjustData.SID = strSid
            i.AdjustData.IsAdd = True
            i.AdjustData.IsDeleted = True
            ' The lists are crossed: tArrManag holds the object's members, whose member-of value
            ' is re-read, and tArrMemof holds its groups, whose members value is re-read.
            SetmultipleAdjustDelAdd(tArrManag, LocalizedStrings.strFrAdMemberOf)
            SetmultipleAdjustDelAdd(tArrMemof, LocalizedStrings.strFrAdMembers)

            If i.IsMessage Then
                Dim tMess As New Messaging(String.Empty _
                                           , i.Name _
                                           , i.AdjustData.ParentAdsPath _
                                           , String.Empty _
                                           , i.ObjCategory _
                                           , StringTableOne.Text02 _
                                           , i.DomainClass.DnsDomain)
                tMess.DoAddMessage()
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            If i.FSactdirEntry IsNot Nothing Then i.FSactdirEntry.DoCloseConn()
            ListCaches.DefaultCache.Clear()
        End Try

        Return i

    End Function

    ''' <summary>
    ''' Collects the writable attributes for the category, plus category-specific extras, loads
    ''' their values from the entry, and hands them to the DO_ methods, which log each non-default
    ''' value as removed. arrAdProps and PrimaryGroup are set on this copy of i only, which is why
    ''' the DO_ methods are called from here with that copy.
    ''' </summary>
    Private Shared Sub Return_arr_Props(ByVal i As Info)
        Try

            i.arrAdProps = Arrs.ArrAdAttsWrite(i.ObjCategory)

            If i.ObjCategory = StringTableTwo.Message02 Then
                i.PrimaryGroup = i.FSactdirEntry.RetAttrToString(LocalizedStrings.strFrPrimaryGroup)
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrUserPrincipalName))

            ElseIf i.ObjCategory = StringTableTwo.Message04 Then
                i.PrimaryGroup = i.FSactdirEntry.RetAttrToString(LocalizedStrings.strFrPrimaryGroup)
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrOperatingSystem))
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrOSVersion))
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrOSServicepack))
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrPasswordLastSet))
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrServicePrincipalName))
            ElseIf i.ObjCategory = StringTableTwo.Message03 Then
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrSavedUser))
                i.arrAdProps.Add(New AddProp(LocalizedStrings.strFrProfileData))
            End If

            ' After FillPropDataArray, the DO_ methods read OldValue from the same AddProp objects
            ' held in arrAdProps.
            Dim tPropData As New ADPropData(i.Conn.Path, i.arrAdProps)
            tPropData.FillPropDataArray()

            DO_arr_exchangeProps(i)
            DO_arr_props(i)
            DO_arr_MemberProps(i)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Logs each old value that differs from its default as going to that default: strings to
    ''' empty, Int64 values to ConfigTextThirteen, Booleans equal to ConfigTextSix to empty, the
    ''' disabled and must-change flags from ConfigTextSeven to ConfigTextSix, and dial-in to the
    ''' policy label. Names, logon names, members, mail, group type, manager-can-update and
    ''' password-last-set are skipped here.
    ''' </summary>
    Private Shared Sub DO_arr_props(ByVal i As Info)
        Try

            Dim objProp As AddProp
            Dim strTemp As String
            Dim strOldValue As String
            Dim strType As System.TypeCode

            For Each objProp In i.arrAdProps
                strOldValue = objProp.OldValue
                strTemp = objProp.Identifier
                strType = objProp.Type

                If Not strTemp = LocalizedStrings.strFrAdName _
                AndAlso Not strTemp = LocalizedStrings.strFrSamAccountName _
                AndAlso Not strTemp = LocalizedStrings.strFrUserLogonName _
                AndAlso Not strTemp = LocalizedStrings.strFrUserLogonNameSuffix _
                AndAlso Not strTemp = LocalizedStrings.strFrAdMembers _
                AndAlso Not strTemp = LocalizedStrings.strFrAdMemberOf _
                AndAlso Not strTemp = LocalizedStrings.strFrEmail _
                AndAlso Not strTemp = LocalizedStrings.strFrGroupType _
                AndAlso Not strTemp = LocalizedStrings.strFrManagerCanUpdate _
                AndAlso Not strTemp = LocalizedStrings.strFrPasswordLastSet Then

                    ' z is 1 only for a Message02 object whose primary group is not domain users,
                    ' and c only for a Message04 object whose primary group is not domain
                    ' computers, both compared ignoring case. The old value is logged only when
                    ' one of them is 1; a user with another primary group gives z = 1, c = 0 and
                    ' is logged.
                    If strTemp = LocalizedStrings.strFrPrimaryGroup Then
                        Dim z As Integer
                        If Not i.ObjCategory = StringTableTwo.Message02 OrElse i.DomainClass.DomainUsers.Name.ToLower(CultureInfo.CurrentCulture) = i.PrimaryGroup.ToLower(CultureInfo.CurrentCulture) Then
                            z = 0
                        Else
                            z = 1
                        End If

                        Dim c As Integer
                        If Not i.ObjCategory = StringTableTwo.Message04 OrElse i.DomainClass.DomainComputers.Name.ToLower(CultureInfo.CurrentCulture) = i.PrimaryGroup.ToLower(CultureInfo.CurrentCulture) Then
                            c = 0
                        Else
                            c = 1
                        End If

                        If (z Or c) <> 0 Then
                            If Not strOldValue = String.Empty Then
                                Dim tMess As New Messaging(objProp.Identifier _
                                                           , i.Name _
                                                           , strOldValue _
                                                           , String.Empty _
                                                           , i.ObjCategory _
                                                           , StringTableOne.Text01 _
                                                           , i.DomainClass.DnsDomain _
                                                           , True)
                                tMess.DoAddMessage()
                            End If
                        End If

                    ElseIf strTemp = LocalizedStrings.strFrAdAccountisdisabled Then

                        If strOldValue.ToLower(CultureInfo.CurrentCulture) = ConfigTexts.ConfigTextSeven.ToLower(CultureInfo.CurrentCulture) Then
                            Dim tMess As New Messaging(objProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , ConfigTexts.ConfigTextSix _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If

                    ElseIf strTemp = LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon Then

                        If strOldValue.ToLower(CultureInfo.CurrentCulture) = ConfigTexts.ConfigTextSeven.ToLower(CultureInfo.CurrentCulture) Then
                            Dim tMess As New Messaging(objProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , ConfigTexts.ConfigTextSix _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    ElseIf strTemp = LocalizedStrings.strFrmsNPAllowDialin Then
                        If Not strOldValue = LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy Then
                            Dim tMess As New Messaging(objProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If

                    ElseIf strType = [TypeCode].String Then
                        If Not strOldValue = String.Empty Then
                            Dim tMess As New Messaging(objProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , String.Empty _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    ElseIf strType = [TypeCode].Int64 Then
                        If Not strOldValue = ConfigTexts.ConfigTextThirteen Then
                            Dim tMess As New Messaging(objProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , ConfigTexts.ConfigTextThirteen _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    ElseIf strType = [TypeCode].Boolean AndAlso strOldValue.ToLower(CultureInfo.CurrentCulture) = ConfigTexts.ConfigTextSix.
                    ToLower(CultureInfo.CurrentCulture) _
                    AndAlso Not strTemp = LocalizedStrings.strFrUserAccountControl Then
                        Dim tMess As New Messaging(objProp.Identifier _
                                                   , i.Name _
                                                   , ConfigTexts.ConfigTextSix _
                                                   , String.Empty _
                                                   , i.ObjCategory _
                                                   , StringTableOne.Text01 _
                                                   , i.DomainClass.DnsDomain _
                                                   , True)
                        tMess.DoAddMessage()
                    End If
                End If
            Next

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Logs members and member-of values as removed, except a member-of value equal to the default
    ''' group of a user (domain users) or of a computer (domain computers).
    ''' </summary>
    Private Shared Sub DO_arr_MemberProps(ByVal i As Info)
        Try

            Dim objProp As AddProp
            Dim strTemp As String
            Dim strOldValue As String

            For Each objProp In i.arrAdProps

                strTemp = objProp.Identifier
                strOldValue = objProp.OldValue

                If strTemp = LocalizedStrings.strFrAdMembers Then
                    If Not strOldValue = String.Empty Then
                        Dim tMess As New Messaging(objProp.Identifier _
                                                   , i.Name _
                                                   , strOldValue _
                                                   , String.Empty _
                                                   , i.ObjCategory _
                                                   , StringTableOne.Text01 _
                                                   , i.DomainClass.DnsDomain _
                                                   , True)
                        tMess.DoAddMessage()
                    End If
                ElseIf strTemp = LocalizedStrings.strFrAdMemberOf Then
                    If Not strOldValue = String.Empty Then
                        If i.ObjCategory = StringTableTwo.Message02 Then
                            If Not strOldValue.ToLower(CultureInfo.CurrentCulture) = i.DomainClass.DomainUsers.DomainPlusName.ToLower(CultureInfo.CurrentCulture) Then
                                Dim tMess As New Messaging(objProp.Identifier _
                                                           , i.Name _
                                                           , strOldValue _
                                                           , String.Empty _
                                                           , i.ObjCategory _
                                                           , StringTableOne.Text01 _
                                                           , i.DomainClass.DnsDomain _
                                                           , True)
                                tMess.DoAddMessage()
                            End If
                        ElseIf i.ObjCategory = StringTableTwo.Message04 Then
                            If Not strOldValue.ToLower(CultureInfo.CurrentCulture) = i.DomainClass.DomainComputers.DomainPlusName.ToLower(CultureInfo.CurrentCulture) Then
                                Dim tMess As New Messaging(objProp.Identifier _
                                                           , i.Name _
                                                           , strOldValue _
                                                           , String.Empty _
                                                           , i.ObjCategory _
                                                           , StringTableOne.Text01 _
                                                           , i.DomainClass.DnsDomain _
                                                           , True)
                                tMess.DoAddMessage()
                            End If
                        Else
                            Dim tMess As New Messaging(objProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , String.Empty _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Only categories Message02, 03, 05 and 08. Objects without Exchange data log just their mail
    ''' value through DO_arr_props_NoExchange. Others load the Exchange attribute list for the
    ''' category and log old values like DO_arr_props, skipping the legacy DN, proxy addresses and
    ''' home server.
    ''' </summary>
    Private Shared Sub DO_arr_exchangeProps(ByVal i As Info)
        Try

            If Not (i.ObjCategory = StringTableTwo.Message02 _
            OrElse i.ObjCategory = StringTableTwo.Message03 _
            OrElse i.ObjCategory = StringTableTwo.Message05 _
            OrElse i.ObjCategory = StringTableTwo.Message08) Then Exit Try

            If Not i.FSactdirEntry.RetExchange Then
                DO_arr_props_NoExchange(i)
                Exit Try
            End If

            Dim strOldValue As String
            Dim strTemp As String
            Dim strType As System.TypeCode

            i.arrExchangeProps = Arrs.ArrExchangeEmulate(i.ObjCategory)
            Dim tPropData14 As New ADPropData(i.Conn.Path, i.arrExchangeProps)

            tPropData14.FillPropDataArray()

            For Each tProp As AddProp In i.arrExchangeProps
                strOldValue = tProp.OldValue
                strTemp = tProp.Identifier
                strType = tProp.Type

                If Not strTemp = LocalizedStrings.strFrLegacyExchangeDistinguishedname _
                AndAlso Not strTemp = LocalizedStrings.strFrEmailAddresses _
                AndAlso Not strTemp = LocalizedStrings.strFrExchangeHomeServer Then

                    If strTemp = LocalizedStrings.strFrKeepdeleteditemsfordays Then
                        If Not (strOldValue = StringResources2.ZeroText _
                        Or strOldValue = String.Empty) Then
                            Dim tMess As New Messaging(tProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , String.Empty _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    ElseIf strType = [TypeCode].String Then
                        If Not strOldValue = String.Empty Then
                            Dim tMess As New Messaging(tProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , String.Empty _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    ElseIf strType = [TypeCode].Int32 Then
                        If Not strOldValue = String.Empty Then
                            Dim tMess As New Messaging(tProp.Identifier _
                                                       , i.Name _
                                                       , strOldValue _
                                                       , ConfigTexts.ConfigTextThirteen _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    ElseIf strType = [TypeCode].Boolean Then
                        If strOldValue.ToLower(CultureInfo.CurrentCulture) = ConfigTexts.ConfigTextSix.ToLower(CultureInfo.CurrentCulture) Then
                            Dim tMess As New Messaging(tProp.Identifier _
                                                       , i.Name _
                                                       , ConfigTexts.ConfigTextSix _
                                                       , ConfigTexts.ConfigTextSeven _
                                                       , i.ObjCategory _
                                                       , StringTableOne.Text01 _
                                                       , i.DomainClass.DnsDomain _
                                                       , True)
                            tMess.DoAddMessage()
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Logs the first mail attribute found in arrAdProps and stops; for these objects DO_arr_props
    ''' leaves mail out.
    ''' </summary>
    Private Shared Sub DO_arr_props_NoExchange(ByVal i As Info)
        Try
            Dim tProp As AddProp
            Dim tTemp As String
            Dim tOldValue As String

            For Each tProp In i.arrAdProps

                tTemp = tProp.Identifier

                If tTemp = LocalizedStrings.strFrEmail Then
                    tOldValue = tProp.OldValue

                    If Not tOldValue = String.Empty Then
                        Dim tMess As New Messaging(tProp.Identifier _
                                                   , i.Name _
                                                   , tOldValue _
                                                   , String.Empty _
                                                   , i.ObjCategory _
                                                   , StringTableOne.Text01 _
                                                   , i.DomainClass.DnsDomain _
                                                   , True)
                        tMess.DoAddMessage()
                    End If
                    Exit Sub
                End If
            Next

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' For each value that is neither empty nor Labels.o, resolves the object through Naming,
    ''' re-reads attribute j from it and queues that under its own path, so objects linked to the
    ''' changed one get fresh cached values. Nothing also matches String.Empty here and is skipped.
    ''' </summary>
    Private Shared Sub SetmultipleAdjustAdd(ByVal i As ArrayList, ByVal j As String)

        Try

            If i.Count = 0 Then Exit Try

            Dim strValue As String
            For Each strValue In i

                If Not strValue = String.Empty AndAlso Not strValue = Labels.o Then

                    Dim tItem As myListViewItem = New Naming(strValue).ReturnItem

                    Dim tAdjust As New AddAdjust(New AddProp(j) _
                                                 , New ADEntry(tItem.AdsPath).RetAttrToString(j))

                    tAdjust.AdsPath = tItem.AdsPath
                    tAdjust.IsAttribute = True
                    ListCaches.Cache2.Add(tAdjust)
                End If
            Next

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Reads j through a new ADEntry on the current Conn.Path, but keys the entry by i.AdsPath, the
    ''' path held in Info.
    ''' </summary>
    Private Shared Sub SetAdjustAdd(ByVal i As Info, ByVal j As String)

        Try

            Dim tAdjust As New AddAdjust(New AddProp(j) _
                                         , New ADEntry(i.Conn.Path).RetAttrToString(j))

            tAdjust.AdsPath = i.AdsPath
            tAdjust.ParentAdsPath = i.Conn.Parent.Path
            tAdjust.IsAttribute = True
            ListCaches.Cache2.Add(tAdjust)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' t chooses the source. True calls RefreshCache and reads the property from Conn, which
    ''' reloads Conn's property cache and drops any value set but not committed. False reads through
    ''' ADResult on the path. Nothing becomes empty text.
    ''' </summary>
    Private Shared Sub SetAdjustAdd(ByVal i As Info _
                                    , ByVal j As String _
                                    , ByVal t As Boolean)
        Try

            Dim tAdjust As AddAdjust
            Dim tObj As Object
            Dim strA As String

            If t Then
                i.Conn.RefreshCache()
                tObj = i.Conn.Properties(New AddProp(j).PropName).Value
            Else
                tObj = New ADResult(i.Conn.Path).RetAttrToString(j)
            End If

            strA = String.Empty
            If Not tObj Is Nothing Then strA = tObj.ToString

            tAdjust = New AddAdjust(New AddProp(j) _
                                    , strA)


            tAdjust.AdsPath = i.AdsPath
            tAdjust.ParentAdsPath = i.Conn.Parent.Path
            tAdjust.IsAttribute = True
            ListCaches.Cache2.Add(tAdjust)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Queues a value the caller already has, without reading the directory.
    ''' </summary>
    Private Shared Sub SetAdjustAdd(ByVal i As Info _
                                   , ByVal j As String _
                                   , ByVal strValue As String)

        Try

            Dim tAdjust As New AddAdjust(New AddProp(j) _
                                        , strValue)

            tAdjust.AdsPath = i.AdsPath
            tAdjust.ParentAdsPath = i.Conn.Parent.Path
            tAdjust.IsAttribute = True
            ListCaches.Cache2.Add(tAdjust)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Takes the object name from the DN and gives up when GetAdNameFromDisName returns Nothing.
    ''' Otherwise it queues a rename entry with the new path derived from the DN and the old path
    ''' from Info.
    ''' </summary>
    Private Shared Sub SetAdjustRenamed(ByVal i As Info _
                                        , ByVal j As String _
                                        , ByVal strValue As String)

        Try

            Dim strName As String = New ADDomain().GetAdNameFromDisName(strValue)
            If strName Is Nothing Then Exit Sub

            Dim tAdjust As New AddAdjust(New AddProp(j) _
                                        , strName)

            tAdjust.NewAdsPath = New ADDomain().GetAdsPathFromDistName(strValue)
            tAdjust.AdsPath = i.AdsPath
            tAdjust.IsRenamed = True
            ListCaches.Cache2.Add(tAdjust)

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' The values are distinguished names. Each is turned into a path and its domain. An object
    ''' whose SID equals the domain SID followed by LocalNameMarkers.iff or LocalNameMarkers.ifg is
    ''' skipped; every other object has attribute j re-read and queued under its own path.
    ''' </summary>
    Private Shared Sub SetmultipleAdjustDelAdd(ByVal i As ArrayList _
                                        , ByVal j As String)

        Try

            If i.Count = 0 Then Exit Try

            Dim strValue As String
            For Each strValue In i
                Dim strAdsPath As String = New ADDomain().GetAdsPathFromDistName(strValue)

                Dim tDomain As AddDomain = New ADDomain().GetDomainFromPath(strValue)
                Dim strSidSelf As String = (tDomain.SID & LocalNameMarkers.iff)
                Dim strSidSelfSamAccountName As String = (tDomain.SID & LocalNameMarkers.ifg)

                Dim strSidChecked As String = _
                        New ADEntry(strAdsPath).RetAttrToString(LocalizedStrings.strFrObjectSID)

                If Not strSidChecked.ToLower(CultureInfo.CurrentCulture) = strSidSelf.ToLower(CultureInfo.CurrentCulture) AndAlso
                Not strSidChecked.ToLower(CultureInfo.CurrentCulture) = strSidSelfSamAccountName.ToLower(CultureInfo.CurrentCulture) Then

                    Dim tAdjust As New AddAdjust(New AddProp(j) _
                                                  , New ADEntry(strAdsPath).RetAttrToString(j))
                    tAdjust.AdsPath = strAdsPath
                    tAdjust.IsAttribute = True
                    ListCaches.Cache2.Add(tAdjust)

                End If
            Next

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' There is no Try, so exceptions from ADGroupType reach DoChange's Catch. IsAdd follows
    ''' CompareAndChange's result, DoChange exits after this handler without queuing, and Conn is
    ''' not closed here.
    ''' </summary>
    Private Shared Function Change_GroupType(ByVal i As Info) As Info
        Dim tEntry As New ADEntry(i.Conn.Path)
        Dim tGroupType As New ADGroupType(tEntry.RetItem, i.IsToOutPutBox)
        If tGroupType.CompareAndChange(i.AdsPath _
                                       , i.AdjustData.CachedValue _
                                       , i.AdjustData.NewValue) Then
            i.AdjustData.IsAdd = True
        End If
        Return i
    End Function

    Private Shared Sub ChangeManagedByGrid(ByVal i As Info)
        ' Hands a copy of the whole Info to ADManagedBy, which then processes the grid's
        ' managed-by rows.
        Dim tManagedBy As New ADManagedBy(i)
        tManagedBy.DoPropertiesGrid(i.DataGrid)
    End Sub

    Private Shared Sub ChangeMembershipGrid(ByVal i As Info)
        ' Works from the current Conn.Path, so after a rename in the same ChangeGrid pass it reads
        ' the renamed entry; AdsPath is passed separately.
        Dim tMemberOf As New ADMembership(i.Conn.Path, i.DataGrid, i.IsToOutPutBox)
        tMemberOf.ChangeAll(i.AdsPath _
                            , i.IsAddInsteadOfReplace)
    End Sub

    Private Shared Sub ChangeManagedByItem(ByVal i As Info)
        Dim tManaged As New ADManagedBy(i)
        tManaged.DoPropertiesLitem(i.lItem)
    End Sub

    Private Shared Sub ChangeMembershipItem(ByVal i As Info)
        ' Lets ADMembership apply all of the item's membership-style subitems in add or replace
        ' mode.
        Dim tMember As New ADMembership(i.lItem, i.IsToOutPutBox)
        tMember.ChangeAll(i.IsAddInsteadOfReplace)
    End Sub

    Private Shared Sub ChangeSidHistoryItem(ByVal i As Info)
        ' Compares the item's cached SID history with its current subitem value and lets
        ' ADSidHistory apply the difference in add or replace mode.
        Dim tSidHis As New ADSidHistory(i.lItem, True)
        If Not tSidHis.CompareAndChange(i.lItem.GetCachedValue(LocalizedStrings.strFrSIDHistory) _
                                        , i.lItem.GetValue(LocalizedStrings.strFrSIDHistory) _
                                        , i.IsAddInsteadOfReplace) Then Exit Sub
    End Sub

    Private Shared Sub ChangeGroupTypeItem(ByVal i As Info)
        ' Same pattern for group type: cached against current subitem value, applied by
        ' ADGroupType.
        Dim tGroupType As New ADGroupType(i.lItem, i.IsToOutPutBox)
        If Not tGroupType.CompareAndChange(i.lItem.GetCachedValue(LocalizedStrings.strFrGroupType) _
                                           , i.lItem.GetValue(LocalizedStrings.strFrGroupType)) Then Exit Sub
    End Sub

    Private Shared Sub ChangeManagedByEntry(ByVal i As Info)

        ' Get the *current* item attributes from AD
        Dim tEntry As New ADEntry(i.Conn.Path)
        Dim tItm As myListViewItem = tEntry.RetItem

        ' lItem is a reference shared with the caller, so refreshing its Text and AdsPath from the
        ' directory also updates the item shown in the list. It must be set, which means the Info
        ' must come from a list item.
        i.lItem.Text = tItm.Text
        i.lItem.AdsPath = tItm.AdsPath

        Dim tManagedBy As New ADManagedBy(i)
        tManagedBy.DoPropertiesLitem(i.lItem)
    End Sub

    Private Shared Sub ChangeMembershipEntry(ByVal i As Info)
        ' Applies one membership-style value to the object re-read from Conn.Path, in add or
        ' replace mode.
        Dim tEntry As New ADEntry(i.Conn.Path)
        Dim tMemberOf As New ADMembership(tEntry.RetItem, i.IsToOutPutBox)
        tMemberOf.ChangeValue(i.AdsPath _
                              , i.AdjustData.PropData.Identifier _
                              , i.AdjustData.NewValue _
                              , i.IsAddInsteadOfReplace)
    End Sub

#Region "Checks Change"

    Private Shared Function CheckUserLogonName(ByVal sForeignCont As DirectoryEntry _
                                           , ByVal sCategory As String _
                                           , ByVal sDomainClass As AddDomain _
                                           , ByVal strUpn As String _
                                           , ByVal strLogon As String _
                                           , ByVal strSuffix As String _
                                           , ByVal sIsToOutPutBox As Boolean _
                                           , ByVal bCheckExists As Boolean _
                                           ) As Boolean
        ' Returns True only when every check passes, in this order: logon name not empty,
        ' principal name not empty, suffix allowed for the domain, no prohibited logon name, and,
        ' only with bCheckExists, principal name not already used in the domain.
        If Exits.ExitOnUserLogonNameIsEmpty(strLogon, sCategory, sIsToOutPutBox) Then
            Exit Function
        End If
        If Exits.ExitOnUserPrincipalNameIsEmpty(strUpn, sCategory, sIsToOutPutBox) Then
            Exit Function
        End If

        If Exits.ExitOnUPNsuffixWrongValue(strSuffix, sCategory, sDomainClass, sIsToOutPutBox) Then
            Exit Function
        End If
        If Exits.ExitOnUserLogonNameProhibit(strLogon, sCategory, sIsToOutPutBox) Then
            Exit Function
        End If

        If bCheckExists Then
            If Exits.ExitOnUPNExists(strUpn, sCategory, sDomainClass.LdapDom, sIsToOutPutBox) Then Exit Function
        End If

        Return True
    End Function


    Private Shared Function CheckAdNameAvailable(ByVal sForeignCont As DirectoryEntry _
                                           , ByVal sCategory As String _
                                           , ByVal sDomainClass As AddDomain _
                                           , ByVal strName As String _
                                           , ByVal strNewDnameValue As String _
                                           , ByVal strSamName As String _
                                           , ByVal strSamNameOld As String _
                                           , ByVal sIsToOutPutBox As Boolean _
                                           ) As Boolean

        ' Three checks in order: the name inside the container at sForeignCont.Path, the SAM name
        ' in the domain, and prohibited symbols in the SAM name. It returns True only if none
        ' stops, and callers pass empty text for whichever name they are not changing.
        If Exits.ExitOnAdNameExists(strNewDnameValue _
                                , sForeignCont.Path _
                                , sIsToOutPutBox) Then Exit Function
        If Exits.ExitOnSamAccountNameExists(strSamName _
                                , sCategory _
                                , sDomainClass.LdapDom _
                                , sIsToOutPutBox) Then Exit Function
        If Exits.ExitOnSamProhibitedSymbol(strSamName _
                                , sCategory _
                                , sIsToOutPutBox) Then Exit Function

        Return True
    End Function


    ''' <summary>
    ''' i is the search base, j the name, k the SAM name and l the new DN. The name is always
    ''' searched one level under i, while the SAM name and DN use the caller's scope. It returns
    ''' True only if no clash is found.
    ''' </summary>
    Private Shared Function CheckCanRestore(ByVal i As String _
                                            , ByVal j As String _
                                            , ByVal k As String _
                                            , ByVal l As String _
                                            , ByVal sSearchScope As SearchScope _
                                            , ByVal sIsToOutPutBox As Boolean _
                                            ) As Boolean

        If Exits.AlreadyExistsBeforeRestore(j _
                                            , LocalizedStrings.strFrAdName _
                                            , i _
                                            , SearchScope.OneLevel _
                                            , sIsToOutPutBox) Then Exit Function

        If Exits.AlreadyExistsBeforeRestore(k _
                                            , LocalizedStrings.strFrSamAccountName _
                                            , i _
                                            , sSearchScope _
                                            , sIsToOutPutBox) Then Exit Function

        If Exits.AlreadyExistsBeforeRestore(l _
                                            , LocalizedStrings.strFrDistinguishedName _
                                            , i _
                                            , sSearchScope _
                                            , sIsToOutPutBox) Then Exit Function

        Return True

    End Function


    Private Shared Function NormalizeDomainProps(ByVal sDomainName As String _
                            , ByVal i As AddAdjust) _
                            As AddAdjust

        Try

            ' Only attributes listed in Arrs.ArrDomainProps are touched; NewValue = Nothing, which
            ' is also True for empty text, is set to empty.
            If Not Arrs.ArrDomainProps().Contains(i.PropData.PropName) Then Exit Try

            If i.NewValue = Nothing Then
                i.NewValue = String.Empty
            End If

            ' Collapses runs of the delimiter and trims one at each end. Writing D for the
            ' delimiter, "DaDDDbD" becomes "DaDDbD", then "DaDbD", then "aDbD" and finally "aDb".
            While i.NewValue.Contains(Helpers.AppHelper.SettingInstringDelimiter & Helpers.AppHelper.SettingInstringDelimiter)
                i.NewValue = i.NewValue.Replace(Helpers.AppHelper.SettingInstringDelimiter & Helpers.AppHelper.SettingInstringDelimiter, Helpers.AppHelper.SettingInstringDelimiter)
            End While

            If i.NewValue.StartsWith(Helpers.AppHelper.SettingInstringDelimiter) Then
                i.NewValue = i.NewValue.Substring(1, i.NewValue.Length - 1)
            End If

            If i.NewValue.EndsWith(Helpers.AppHelper.SettingInstringDelimiter) Then
                i.NewValue = i.NewValue.Substring(0, i.NewValue.Length - 1)
            End If

            Dim tArrC As String() = Split(i.NewValue, Helpers.AppHelper.SettingInstringDelimiter)
            Dim strAddress As String = String.Empty

            Dim strProxyAddress As String
            For Each strProxyAddress In tArrC

                If Not strProxyAddress = String.Empty Then
                    If Not strProxyAddress.Contains(Separators.iyw) Then
                        strProxyAddress = _
                            sDomainName _
                            & Separators.iyw _
                            & strProxyAddress.ToLower(CultureInfo.CurrentCulture)
                    Else
                        Dim tArrP As String() = Split(strProxyAddress, Separators.iyw)
                        strProxyAddress = _
                            tArrP(0).ToUpper(CultureInfo.CurrentCulture) _
                            & Separators.iyw _
                            & tArrP(1).ToLower(CultureInfo.CurrentCulture)
                    End If

                    strAddress = (strAddress & Helpers.AppHelper.SettingInstringDelimiter & strProxyAddress)

                End If
            Next

            If Not strAddress = String.Empty Then
                If strAddress.StartsWith(Helpers.AppHelper.SettingInstringDelimiter) Then
                    strAddress = Replace(strAddress, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
                End If
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        End Try

        Return i
    End Function

#End Region


    ''' <summary>
    ''' Uses StringTableTwo.Message58 as a not-yet-known marker and polls the category up to 50
    ''' times, 200 ms apart, so for about 10 seconds at most. If the object never reports another
    ''' category, ObjCategory stays Message58, Type, Sid and CanonicalName keep their old values,
    ''' and the caller builds its image key from that category.
    ''' </summary>
    Private Shared Function WaitForRestoredObject(ByVal i As Info, ByVal j As String) As Info
        Dim tEntry As New ADEntry(j, True)
        Try
            i.ObjCategory = StringTableTwo.Message58

            Dim y As Integer = 0
            Do Until y = 50 Or Not i.ObjCategory = StringTableTwo.Message58
                i.ObjCategory = tEntry.RetObjCategory
                Threading.Thread.Sleep(200)
                y += 1
            Loop

            If Not i.ObjCategory = StringTableTwo.Message58 Then
                i.Type = tEntry.RetAttrToString(LocalizedStrings.strFrGroupType)
                i.Sid = tEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
                i.CanonicalName = tEntry.RetAttrToString(LocalizedStrings.strFrCanonicalName)
            End If

        Catch ex As Exception
            Dim tErr As New ErrControl(ex)
            tErr.FormErCon()
        Finally
            tEntry.DoCloseConn()
        End Try

        Return i
    End Function

#End Region

End Class

End Namespace

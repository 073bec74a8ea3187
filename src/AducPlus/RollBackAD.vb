' Reverts one logged directory change per RunItem call, for event IDs 1001 to 1999. A claimed
' record passes a few refusal checks. Its target object is then searched by name under a domain
' root, an ADChange connection is opened on it, and the recorded new value is written back through
' ADChange.Change. Root, Name and ArrObjects cache their lookups for one search only.
' PreviousName, PreviousEventID, lItem and FSAdChange survive between records, so consecutive
' records for the same name reuse one object and connection.
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.globalization
Imports Localization

Namespace AducPlus
Public Class RollBackAD

    ''' <summary>
    ''' Object found for the current record. It is left unchanged when FindTargetItem skips the
    ''' search, so a following record for the same name acts on it again.
    ''' </summary>
    Public lItem As myListViewItem
    Private mForm As FormSecond
    ''' <summary>
    ''' Set only by ClaimItem; every lookup property reads it, so nothing may run before a claim.
    ''' </summary>
    Private mData As AddRollBackData
    Private mChanged As Boolean

    ' if can't revert, then the action is marked as handled so action won't be performed
    Private mSkipAction As Boolean

    ''' <summary>
    ''' Connection to lItem. It is Nothing when no object was found, which makes ApplyChange stop
    ''' without writing.
    ''' </summary>
    Public FSAdChange As ADChange
    ''' <summary>
    ''' Name and ID of the last record, used by FindTargetItem to decide whether lItem and
    ''' FSAdChange can be reused.
    ''' </summary>
    Private mPreviousName As String
    Private mPreviousEventID As Integer

    ''' <summary>
    ''' Lazy caches behind Root, Name and ArrObjects, emptied by ClearCachedLookups after each
    ''' search.
    ''' </summary>
    Private mRoot As String
    Private mName As String
    Private mArrObjects As ArrayList


    Private mIsTombStone As Boolean
    Private mIsGeneric As Boolean


    Public Sub New(ByVal sForm As FormSecond)
        mForm = sForm
    End Sub

    ''' <summary>
    ''' Ignores records already handled or out of range; exceptions from any step are shown through
    ''' ErrControl instead of reaching the caller.
    ''' </summary>
    Public Sub RunItem(ByVal sRollBackData As AddRollBackData)

        Try

            If ClaimItem(sRollBackData) = False Then
                Exit Sub
            End If

            mSkipAction = False
            MarkHandledIfSkipped(sRollBackData)
            ProcessItem(sRollBackData)

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

    Private Sub MarkHandledIfSkipped(ByVal sRollBackData As AddRollBackData)
        If mSkipAction = False Then
            Exit Sub
        End If

        sRollBackData.IsHandled = True
    End Sub

    Private Sub ProcessItem(ByVal sRollBackData As AddRollBackData)
        If mSkipAction = True Then
            Exit Sub
        End If

        Revert(sRollBackData)
    End Sub

    ''' <summary>
    ''' Each refusal check only writes a message. After them the order matters: the property is
    ''' remapped before it is used, the target is found before StorePrevious overwrites the name
    ''' FindTargetItem compares against, and the change comes last.
    ''' </summary>
    Private Sub Revert(ByVal sRollBackData As AddRollBackData)

        Try

            If ExitOnPassword() = True Then
                Exit Sub
            End If
            If ExitOnAdmin() = True Then
                Exit Sub
            End If
            If ExitOnRestoreFSP() = True Then
                Exit Sub
            End If
            If ExitOnRestorePrintQueue() = True Then
                Exit Sub
            End If

            MapLogonNameToUpn()
            FindTargetItem()
            StorePrevious()
            ApplyChange()
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Replaces a logon-name property with the user-principal-name property on the record itself,
    ''' so ExecuteChange and AddCachedSubItem both use the replacement.
    ''' </summary>
    Private Sub MapLogonNameToUpn()
        If mData.PropData.Identifier <> LocalizedStrings.strFrUserLogonName Then
            Exit Sub
        End If

        mData.PropData = New AddProp(LocalizedStrings.strFrUserPrincipalName)
    End Sub

    ''' <summary>
    ''' Skips the search when this record's NewName equals the previous record's and the previous ID
    ''' was not 1002, reusing lItem and FSAdChange. Example: NewName "X" with ID 1001, then "X"
    ''' again with any ID, gives one search; if the first had ID 1002, the second searches again.
    ''' PreviousName starts empty, so a first record with an empty NewName has no connection and
    ''' changes nothing.
    ''' </summary>
    Private Sub FindTargetItem()

        Dim lExecute As Boolean = True
        'Checks to see if the prev item actions are completed
        If (PreviousName = mData.NewName) = True And PreviousEventID <> 1002 Then
            lExecute = False
        End If

        If lExecute = False Then
            Exit Sub
        End If

        LocateItem()
        OpenAdChange()

    End Sub

    ''' <summary>
    ''' Closes the previous object's connection before replacing it; a missing object leaves
    ''' FSAdChange Nothing so ApplyChange does nothing.
    ''' </summary>
    Private Sub OpenAdChange()

        DoCloseConn()
        FSAdChange = Nothing
        If lItem Is Nothing Then
            Exit Sub
        End If

        FSAdChange = New ADChange(lItem, True, True)

    End Sub


    ''' <summary>
    ''' Runs even when the search was skipped, so the next comparison is made against this record.
    ''' </summary>
    Private Sub StorePrevious()
        PreviousName = mData.NewName
        PreviousEventID = mData.EventId
    End Sub

    Private Sub DoCloseConn()
        If FSAdChange Is Nothing Then
            Exit Sub
        End If

        FSAdChange.DoCloseConn()
    End Sub

    Private Sub ApplyChange()
        'Check if proceed...
        If FSAdChange Is Nothing Then
            Exit Sub
        End If

        If ExitOnMove() = True Then
            Exit Sub
        End If

        ' The current attribute value is cached on a sub-item before ExecuteChange overwrites it
        ' in the directory.
        ResetResult()
        AddCachedSubItem()
        ExecuteChange()

    End Sub

    Private Sub ResetResult()
        mChanged = False
    End Sub

    ''' <summary>
    ''' For IDs 1001, 1005 and 1006 only: appends a sub-item carrying the new value and, as its
    ''' cached value, the attribute as currently read from the object's path.
    ''' </summary>
    Private Sub AddCachedSubItem()

        If mData.EventId <> 1001 And mData.EventId <> 1005 And mData.EventId <> 1006 Then
            Exit Sub
        End If

        Dim sSubItem As New mySubItem(mData.NewValue.ToString, mData.PropData)
        Dim sEntry As New ADEntry(FSAdChange.myInfo.Conn.Path)

        sSubItem.CachedValue = sEntry.RetAttrToString(mData.PropData)
        lItem.SubItems.Add(sSubItem)

    End Sub

    ''' <summary>
    ''' For 1002, NewValue goes through GetDistNameFromAdsPath before the write; other IDs pass it
    ''' unchanged. The Boolean result of Change is kept in mChanged.
    ''' </summary>
    Private Sub ExecuteChange()

        Select Case mData.EventId

            Case 1002
                Dim ADd As New ADDomain
                mChanged = FSAdChange.Change(mData.PropData, ADd.GetDistNameFromAdsPath(mData.NewValue.ToString))

            Case Else
                mChanged = FSAdChange.Change(mData.PropData, mData.NewValue)


        End Select

    End Sub


    ''' <summary>
    ''' The three steps each read ArrObjects, but the search runs once because the list stays cached
    ''' until ClearCachedLookups, which must therefore come last. If no object is found, a message
    ''' is written; a single match is taken; several matches are resolved by parent path or by
    ''' asking the user.
    ''' </summary>
    Private Sub LocateItem()

        lItem = Nothing
        ReportNotFound()
        TakeSingleMatch()
        ChooseAmongMultiple()
        ClearCachedLookups()

    End Sub

    ''' <summary>
    ''' Count is read as a Boolean, so only an empty list is reported. A missing domain (for 1007, a
    ''' missing Root) is reported as an unreachable domain. Otherwise the object is reported as
    ''' absent, and for 1007 the message names the searched path.
    ''' </summary>
    Private Sub ReportNotFound()
        If ArrObjects.Count Then
            Exit Sub
        End If

        If mData.EventId = 1002 Then

            If mData.AddDomain Is Nothing Then
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(mData.DnsDomain))

            Else
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceObjectdoesnolongerexist(mData.Name, mData.AddDomain.DnsDomain))

            End If

        ElseIf mData.EventId = 1007 Then

            If Root Is Nothing Then
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(mData.DnsDomain))

            Else
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacedoesnotexistinPath(mData.Name, Root))
            End If

        Else
            If mData.AddDomain Is Nothing Then
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(mData.DnsDomain))

            Else
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacedoesnotexistindomain(mData.Name, mData.AddDomain.DnsDomain))

            End If

        End If


    End Sub

    Private Sub TakeSingleMatch()
        If ArrObjects.Count <> 1 Then
            Exit Sub
        End If

        lItem = ArrObjects.Item(0)
    End Sub

    ''' <summary>
    ''' With two or more candidates, a parent match wins; the user is asked only when none matched.
    ''' </summary>
    Private Sub ChooseAmongMultiple()
        If ArrObjects.Count <= 1 Then
            Exit Sub
        End If

        MatchPreviousParent()
        AskWhenUnresolved()

    End Sub

    ''' <summary>
    ''' For 1003 only: takes the first candidate whose parent path equals the record's CachedValue,
    ''' compared ignoring case.
    ''' </summary>
    Private Sub MatchPreviousParent()
        'attempt to find previous path prior to move
        If mData.EventId <> 1003 Then
            Exit Sub
        End If

        For Each lItemX As myListViewItem In ArrObjects
            Dim sEntry As New ADEntry(lItemX.AdsPath)
            If sEntry.RetMother.ToLower(CultureInfo.CurrentCulture) = mData.CachedValue.ToString.ToLower(CultureInfo.CurrentCulture) Then
                lItem = lItemX
                Exit Sub
            End If
        Next

    End Sub

    Private Sub AskWhenUnresolved()
        If lItem Is Nothing = False Then
            Exit Sub
        End If

        AskRestoreItem()
        AskMultipleItem()
    End Sub

    ''' <summary>
    ''' For 1002 the user picks a candidate. A picked item with empty Text sets mSkipAction and
    ''' clears lItem, so no connection opens and nothing is restored.
    ''' </summary>
    Private Sub AskRestoreItem()
        If mData.EventId <> 1002 Then
            Exit Sub
        End If

        Dim Ask As New MessageAsker(mForm)
        lItem = Ask.AskLitem(ArrObjects, Name)

        If lItem Is Nothing Then
            Exit Sub
        End If

        If lItem.Text <> String.Empty Then
            Exit Sub
        End If

        mSkipAction = True
        lItem = Nothing
    End Sub

    Private Sub AskMultipleItem()
        If mData.EventId = 1002 Then
            Exit Sub
        End If

        Dim Ask As New MessageAsker(mForm)
        lItem = Ask.AskMultipleFound(ArrObjects, Name)
    End Sub

    Private Sub ClearCachedLookups()
        mRoot = Nothing
        mName = Nothing
        mArrObjects = Nothing
    End Sub

    ''' <summary>
    ''' The LDAP path of the record's domain, except that for 1007 NewValue becomes the root when it
    ''' resolves as a DNS domain name. Only a non-Nothing result is cached, so a failed lookup is
    ''' retried on each read until the cache is cleared.
    ''' </summary>
    Public ReadOnly Property Root() As String
        Get
            If mRoot Is Nothing Then
                If mData.AddDomain Is Nothing = False Then
                    mRoot = mData.AddDomain.LdapDom
                End If

                If mData.EventId = 1002 Then
                    If mData.AddDomain Is Nothing = False Then
                        mRoot = mData.AddDomain.LdapDom
                    End If
                ElseIf mData.EventId = 1007 Then

                    Dim addDom As New ADDomain
                    Dim dom As AddDomain = addDom.GetDomainFromDnsName(mData.NewValue.ToString)

                    If dom Is Nothing = False Then
                        mRoot = mData.NewValue.ToString
                    End If
                End If

            End If

            Return mRoot
        End Get
    End Property

    ''' <summary>
    ''' Usually the record's Name. When Text contains the foreign-security-principal type, the
    ''' object is found in the domain derived from the name and its SID string is searched for
    ''' instead. An unknown domain keeps the plain name.
    ''' </summary>
    Public ReadOnly Property Name() As String
        Get
            If mName Is Nothing Then

                mName = mData.Name
                If mData.Text.Contains(PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal) Then

                    Dim sRollBackDataAdDomain As AddDomain = New ADDomain().GetDomainFromDomainNameAndName2(mData.Name)
                    If sRollBackDataAdDomain Is Nothing = False Then

                        Dim sFind As New ADFind(sRollBackDataAdDomain.LdapDom, String.Empty, LocalizedStrings.strFrAdName, mData.Name, IsTombStone, False)
                        mName = sFind.FindOneRetAttrToString(LocalizedStrings.strFrObjectSID)

                    End If
                End If

            End If

            Return mName
        End Get
    End Property

    ''' <summary>
    ''' Candidates named Name under Root. No Root gives an empty list, so LocateItem reports and
    ''' selects nothing.
    ''' </summary>
    Public ReadOnly Property ArrObjects() As ArrayList
        Get
            If mArrObjects Is Nothing Then

                If Root Is Nothing Then
                    mArrObjects = New ArrayList

                Else
                    Dim sFind As New ADFind(Root, String.Empty, LocalizedStrings.strFrAdName, Name, IsTombStone, False)
                    mArrObjects = sFind.FindAllRetItems(IsGeneric)
                    FilterTombstones()

                End If

            End If

            Return mArrObjects
        End Get
    End Property

    ''' <summary>
    ''' For 1002 only: drops Nothing entries and items whose Text differs from the record's Name,
    ''' ignoring case. Walking from the end keeps removals from shifting unvisited items: with [A,
    ''' B, C], removing B going forward would move C to index 1 and skip it.
    ''' </summary>
    Private Sub FilterTombstones()
        If IsTombStone = False Then
            Exit Sub
        End If

        For lCount As Integer = mArrObjects.Count - 1 To 0 Step -1
            If mArrObjects.Item(lCount) Is Nothing = True Then
                mArrObjects.RemoveAt(lCount)

            ElseIf DirectCast(mArrObjects.Item(lCount), myListViewItem).Text.ToLower(CultureInfo.CurrentCulture) <> mData.Name.ToLower(CultureInfo.CurrentCulture) Then
                mArrObjects.RemoveAt(lCount)

            End If
        Next

    End Sub

    Public Property PreviousName() As String
        Get
            If mPreviousName Is Nothing Then
                mPreviousName = String.Empty
            End If
            Return mPreviousName
        End Get
        Set(ByVal value As String)
            mPreviousName = value
        End Set
    End Property


    Public Property PreviousEventID() As Integer
        Get
            Return mPreviousEventID
        End Get
        Set(ByVal value As Integer)
            mPreviousEventID = value
        End Set
    End Property

    ''' <summary>
    ''' True only for ID 1002 and recomputed on each read; IsGeneric follows the same rule.
    ''' </summary>
    Public ReadOnly Property IsTombStone() As Boolean
        Get
            mIsTombStone = False
            If mData.EventId = 1002 Then
                mIsTombStone = True
            End If
            Return mIsTombStone
        End Get
    End Property


    Public ReadOnly Property IsGeneric() As Boolean
        Get
            mIsGeneric = False
            If mData.EventId = 1002 Then
                mIsGeneric = True
            End If
            Return mIsGeneric
        End Get
    End Property


    ''' <summary>
    ''' Claims unhandled records with IDs 1001 to 1999, marking them handled before any work so that
    ''' a refused or failing record is not run again. Without a Return, the function yields False.
    ''' </summary>
    Private Function ClaimItem(ByVal sRollBackData As AddRollBackData) As Boolean

        If sRollBackData.IsHandled = True Then
            'Handled already
        ElseIf sRollBackData.EventId > 1000 AndAlso sRollBackData.EventId < 2000 Then

            sRollBackData.IsHandled = True
            mData = sRollBackData
            Return True

        End If

    End Function

    Public Function ExitOnPassword() As Boolean
        If mData.EventId = 1004 Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacePasswordsarenotloggedtotheEventviewer(mData.Name))

            Return True
        End If
    End Function

    ''' <summary>
    ''' Under 1002, the current user must be a member of Domain Admins, or only a message is
    ''' written.
    ''' </summary>
    Public Function ExitOnAdmin() As Boolean
        If mData.EventId = 1002 Then
            If Helpers.AppHelper.AppUser.IsMemberOfDomainAdmins = False Then
                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceConnectedtodomain)

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Under 1002, a record whose Text contains the foreign-security-principal type is refused;
    ''' ExitOnRestorePrintQueue applies the same rule to print queues.
    ''' </summary>
    Public Function ExitOnRestoreFSP() As Boolean

        If mData.EventId = 1002 Then
            If mData.Text.Contains(PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal) Then

                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceForeignSecurityPrincipalscannotberestored)

                Return True
            End If
        End If

    End Function

    Public Function ExitOnRestorePrintQueue() As Boolean

        If mData.EventId = 1002 Then
            If mData.Text.Contains(PopularObjectTypes.strFrPopularObjTypePrintQueue) Then

                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfacePrintQueuescannotberestored)

                Return True

            End If
        End If

    End Function


    ''' <summary>
    ''' For 1003: stops when the object's parent already equals the destination in NewValue
    ''' (ignoring case), or when the destination location is not found in lItem's domain.
    ''' </summary>
    Public Function ExitOnMove() As Boolean
        'can not move object to same mother
        If mData.EventId = 1003 Then

            Dim sEntry As New ADEntry(lItem.AdsPath)
            If sEntry.RetMother.ToLower(CultureInfo.CurrentCulture) = mData.NewValue.ToString.ToLower(CultureInfo.CurrentCulture) Then

                Dim WriteOutput As New WriteOutput
                WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceObjectalreadybeenmoved(mData.Name, mData.NewValue.ToString))

                Return True
            Else

                Dim sFind As New ADFind(lItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrADLocation, mData.NewValue.ToString, False, False)

                If sFind.FindOneCheckExists = False Then
                    Dim WriteOutput As New WriteOutput
                    WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceObjectdoesnotexistinyourActiveDirectory(mData.NewValue.ToString))

                    Return True
                End If
            End If

        End If
    End Function

End Class
End Namespace

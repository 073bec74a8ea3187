' Reads and changes the Windows access control of one folder: its owner, whether it inherits rules
' from its parents, and its explicit access rules. The Info structure built by a constructor holds
' the DirectoryInfo, a DirectorySecurity snapshot and the folder's rule collection. The list
' properties are built lazily from that state on first read: the rule items, the rules found on
' parent folders, and the rules to add and to remove. Writes re-read the security descriptor,
' change it, save it with SetAccessControl and set IsGotDone, after which DoNoMessageInfo may
' queue an adjust entry in a shared cache. Rules can also arrive as text, parsed by RuleInfo and
' the converter functions, and errors go to ErrControl instead of being thrown to the caller.
Imports System.Globalization
Imports System.IO
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Localization

Namespace AducPlus
Public Class FsSec

#Region " Props "
#Region " Fields "
    ''' <summary>
    ''' Shared by every member. Info is a structure, so members that receive it ByVal get a copy and
    ''' cannot change IsGotDone or Sec through it.
    ''' </summary>
    Public myInfo As FsSec.Info
    ''' <summary>
    ''' For a folder without a list item, so inheritedLitem stays Nothing and any adjust entry
    ''' queued later carries Nothing for it. Form is assigned after Info is built, so reading the
    ''' folder's security does not depend on it.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond, ByVal sDirInfo As DirectoryInfo)
        myInfo = New Info(sDirInfo)
        myInfo.Form = sForm
    End Sub
    ''' <summary>
    ''' Builds Info from the list item's folder. When sIsKeepConnOpen is True, DoNoMessageInfo never
    ''' queues adjust entries for this instance.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond, ByVal slItem As myListViewItem, Optional ByVal sIsKeepConnOpen As Boolean = False)
        myInfo = New Info(slItem)
        myInfo.Form = sForm
        myInfo.IsKeepConnOpen = sIsKeepConnOpen
    End Sub
    Private _RuleInfo As FsSec.RuleInfo
    'arr
    Private _arrParents As ArrayList
    ''' <summary>
    ''' Parent-folder rules without duplicates, each stored with the local path of the parent where
    ''' it was first seen.
    ''' </summary>
    Private _arrInheritedRules As ArrayList
    ''' <summary>
    ''' One item for every rule in the collection captured by Info, each bound to its identity's
    ''' list item.
    ''' </summary>
    Private _arrItems As ArrayList
    ''' <summary>
    ''' Built from Info's rule collection after Sec is re-read; compared against arrItems to derive
    ''' the add and remove lists.
    ''' </summary>
    Private _arrCurrentItems As ArrayList
    ''' <summary>
    ''' Explicit rules of arrItems that have no equal rule in arrCurrentItems.
    ''' </summary>
    Private _arrAddItems As ArrayList
    ''' <summary>
    ''' Items of arrCurrentItems that have no equal rule in arrItems.
    ''' </summary>
    Private _arrRemoveItems As ArrayList
    ''' <summary>
    ''' arrItems merged in by AdsPath without duplicates.
    ''' </summary>
    Private _arrProfileItems As ArrayList
    'target
    Private _OwnerCurOwnerItem As myListViewItem

#End Region
#End Region

#Region " Owner "

    ''' <summary>
    ''' Resolves the owner SID held in Sec to a list item and prefixes the item's Text with its
    ''' domain name and a separator; ChangeOwner compares names against this prefixed text. When Sec
    ''' is Nothing, for example after DoCloseConn, the owner item stays Nothing.
    ''' </summary>
    Private Sub GetOwnerItem()
        Try
            If myInfo.Sec Is Nothing Then
                Exit Sub
            End If
            _OwnerCurOwnerItem = GetLitem.DoGet(myInfo.Form, myInfo.Sec.GetOwner(myInfo.TargetType).Value)
            _OwnerCurOwnerItem.Text = _OwnerCurOwnerItem.AddDomain.DomainName & Separators.iyw & _OwnerCurOwnerItem.Text
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#End Region

#Region " PublicForm "

    ''' <summary>
    ''' Applies all form choices in a fixed order: owner, blocking with copy, blocking without copy,
    ''' restore, then rule removal before rule addition. ChangeOwner runs first and writes the Sec
    ''' snapshot as it is held; each later step re-reads the descriptor before changing it. The
    ''' result is True once any step has written a change, since IsGotDone is only ever set to True.
    ''' </summary>
    Public Function DoAllFromForm(ByVal sIsinheritanceCopy As Boolean, ByVal sIsinheritanceRemove As Boolean, _
                                  ByVal sIsInheritanceRestore As Boolean, ByVal strOwner As String) As Boolean
        Me.ChangeOwner(strOwner)
        Me.RemoveWithPreserve(sIsinheritanceCopy)
        Me.RemoveInheritance(sIsinheritanceRemove, False)
        Me.RestoreInheritance(sIsInheritanceRestore)
        Me.RemoveAccessRules()
        Me.AddAccessRules()
        DoNoMessageInfo(myInfo)
        Return myInfo.IsGotDone
    End Function

    ''' <summary>
    ''' Changes only the owner of a newly created folder.
    ''' </summary>
    Public Sub DoOwnerFromDirectoryCreate(ByVal strOwner As String)
        Me.ChangeOwner(strOwner)
        DoNoMessageInfo(myInfo)
    End Sub

    ''' <summary>
    ''' Blocks inheritance with copy only when sIsinheritanceCopy is True.
    ''' </summary>
    Public Sub DoProhibitFromDirectoryCreate(ByVal sIsinheritanceCopy As Boolean)
        Me.RemoveWithPreserve(sIsinheritanceCopy)
        DoNoMessageInfo(myInfo)
    End Sub

    ''' <summary>
    ''' Reading arrAddItems builds the list on first use. If AskAddRules returns False nothing is
    ''' written, but the Finally still runs DoNoMessageInfo.
    ''' </summary>
    Public Sub AddAccessRules()
        Dim slItem As myListViewItem
        Try
            If Not AskAddRules() Then
                Exit Sub
            End If
            For Each slItem In arrAddItems
                Me.AddAccessRule(slItem.FileSystemRule)
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        Finally
            DoNoMessageInfo(myInfo)
        End Try
    End Sub

    ''' <summary>
    ''' arrRemoveItems holds every current item with no equal rule in arrItems, inherited ones
    ''' included. A failure inside one removal is handled by DoRemove and the loop goes on; only an
    ''' exception escaping the loop stops it.
    ''' </summary>
    Public Sub RemoveAccessRules()
        Dim slItem As myListViewItem
        Try
            For Each slItem In arrRemoveItems
                Me.RemoveAccessRule(slItem.FileSystemRule)
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        Finally
            DoNoMessageInfo(myInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Unparseable text gives Nothing from GetFileRule, which DoAdd ignores.
    ''' </summary>
    Public Sub AddAccessRule(ByVal strRule As String)
        Me.AddAccessRule(GetFileRule(strRule))
    End Sub

    ''' <summary>
    ''' DoAdd skips a rule already present, so adding the same rule twice writes at most once.
    ''' </summary>
    Public Sub AddAccessRule(ByVal sRule As myFileSystemAccessRule)
        Me.DoAdd(sRule)
        DoNoMessageInfo(myInfo)
    End Sub

    ''' <summary>
    ''' Unparseable text gives Nothing from GetFileRule, which DoRemove ignores.
    ''' </summary>
    Public Sub RemoveAccessRule(ByVal strRule As String)
        Me.RemoveAccessRule(GetFileRule(strRule))
    End Sub

    Public Sub RemoveAccessRule(ByVal sRule As myFileSystemAccessRule)
        Me.DoRemove(sRule)
        DoNoMessageInfo(myInfo)
    End Sub

    ''' <summary>
    ''' With sIsFromAdjust True the user chooses between blocking with or without copying the
    ''' inherited rules. Otherwise inheritance is blocked and the inherited rules are dropped,
    ''' because preserve is False.
    ''' </summary>
    Public Sub RemoveInheritance(ByVal sIsinheritanceRemove As Boolean, ByVal sIsFromAdjust As Boolean)
        Try
            If sIsinheritanceRemove = False Then Exit Sub
            If sIsFromAdjust = True Then
                Me.RemoveFromAdjust()
                Exit Sub
            End If
            Me.DoInheritance(True, False, StringTableOne.Text32)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        Finally
            DoNoMessageInfo(myInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks inheritance and copies the inherited rules as explicit ones, so the rules in effect
    ''' stay the same.
    ''' </summary>
    Public Sub RemoveWithPreserve(ByVal sIsinheritanceCopy As Boolean)
        If sIsinheritanceCopy = False Then Exit Sub
        Me.DoInheritance(True, True, StringTableOne.Text55)
        DoNoMessageInfo(myInfo)
    End Sub

    ''' <summary>
    ''' isProtected False turns inheritance back on; SetAccessRuleProtection ignores the preserve
    ''' argument in that case.
    ''' </summary>
    Public Sub RestoreInheritance(ByVal sIsInheritanceRestore As Boolean)
        If sIsInheritanceRestore = False Then Exit Sub
        Me.DoInheritance(False, True, StringTableOne.Text31)
        DoNoMessageInfo(myInfo)
    End Sub

    ''' <summary>
    ''' Same write as RestoreInheritance, but unconditional and with a different message.
    ''' </summary>
    Public Sub RestoreFromPreserve()
        Me.DoInheritance(False, True, StringTableOne.Text33)
        DoNoMessageInfo(myInfo)
    End Sub

    ''' <summary>
    ''' Comparisons ignore case in the current culture. The first check skips the work when the text
    ''' already equals the owner; the second compares the resolved item's name with the owner. The
    ''' owner is set from the resolved item's SID string on the Sec snapshot, which is not re-read
    ''' here. The message is built with the old owner text before OwnerItem is replaced. The new
    ''' OwnerItem keeps its own Text, without the prefix GetOwnerItem adds.
    ''' </summary>
    Public Sub ChangeOwner(ByVal strNewOwner As String)
        Try
            If OwnerItem.Text.ToLower(CultureInfo.CurrentCulture) = strNewOwner.ToLower(CultureInfo.CurrentCulture) Then
                Exit Sub
            End If
            Dim slItem As myListViewItem = New Naming(strNewOwner).ReturnItem()
            If slItem Is Nothing Then
                Dim myWOut As New WriteOutput
                myWOut.WriteToOutputBox(InterfaceStrings.strFrInterfacecouldnotbefound(strNewOwner))
                Exit Sub
            End If
            If slItem.Text.ToLower(CultureInfo.CurrentCulture) = OwnerItem.Text.ToLower(CultureInfo.CurrentCulture) Then
                Dim myWOut As New WriteOutput
                myWOut.WriteToOutputBox(InterfaceStrings.strFrInterfaceOwnerofisalreadysetto(myInfo.DirInfo.FullName, slItem.Text))
                Exit Sub
            End If
            myInfo.Sec.SetOwner(GetIRefence(slItem.SID))
            myInfo.DirInfo.SetAccessControl(myInfo.Sec)
            Dim sMsg As New Messaging(myInfo.DirInfo, OwnerItem.Text)
            sMsg.DoFsSecurityMessage(New Naming(slItem).ReturnDomainNamePlusAdName(), StringTableOne.Text56)
            OwnerItem = slItem
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        Finally
            DoNoMessageInfo(myInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Drops the security snapshot. GetOwnerItem then does nothing, and ChangeOwner has no snapshot
    ''' until DoInheritance, DoAdd, DoRemove or BuildCurrentItems reads Sec again.
    ''' </summary>
    Public Sub DoCloseConn()
        Try
            If myInfo.Sec IsNot Nothing Then
                myInfo.Sec = Nothing
            End If
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#End Region

#Region " PrivateForm "

#Region " DoAdd "

    ''' <summary>
    ''' Without a form the add goes ahead without asking. With a form the user is asked about the
    ''' add list; if the asker throws, blbool keeps its default False and nothing is added.
    ''' </summary>
    Private Function AskAddRules() As Boolean
        Dim blbool As Boolean
        Try
            If myInfo.Form Is Nothing Then
                blbool = True
                Exit Try
            End If
            Dim sAskMsg As New MessageAsker(myInfo.Form)
            If sAskMsg.AskAddRules(myInfo.inheritedLitem, arrAddItems) Then
                blbool = True
                Exit Try
            End If
            blbool = False
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return blbool
    End Function

#End Region

    ''' <summary>
    ''' Yes blocks inheritance and drops the inherited rules, OK blocks it and copies them; any
    ''' other dialog result leaves the folder unchanged.
    ''' </summary>
    Private Sub RemoveFromAdjust()
        Try
            Dim sForm As New FormSecond(UiControls.SecondForm)
            sForm.BuildForm(PrimaryStrings.Text285)
            Select Case sForm.ShowDialog
                Case Windows.Forms.DialogResult.Yes
                    Me.DoInheritance(True, False, StringTableOne.Text32)
                Case Windows.Forms.DialogResult.OK
                    Me.DoInheritance(True, True, StringTableOne.Text55)
            End Select
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Reads a fresh descriptor and changes only its protection, so rules written by earlier steps
    ''' are kept. isProtected True blocks inheritance; preserveInheritance True then copies the
    ''' inherited rules as explicit ones.
    ''' </summary>
    Private Sub DoInheritance(ByVal sIsProt As Boolean, ByVal sPreserveInheritance As Boolean, ByVal strMessage As String)
        Try
            myInfo.Sec = myInfo.DirInfo.GetAccessControl
            myInfo.Sec.SetAccessRuleProtection(sIsProt, sPreserveInheritance)
            myInfo.DirInfo.SetAccessControl(myInfo.Sec)
            myInfo.IsGotDone = True
            Dim sMsg As New Messaging(myInfo.DirInfo)
            sMsg.DoFsSecurityMessage(Nothing, strMessage)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads Sec so the write starts from the folder's current rules. RuleExists checks the rule
    ''' collection captured when Info was built, not the Sec just read.
    ''' </summary>
    Private Sub DoRemove(ByVal sRule As myFileSystemAccessRule)
        Try
            If sRule Is Nothing Then Exit Sub
            myInfo.Sec = myInfo.DirInfo.GetAccessControl
            If RuleExists(sRule) = False Then Exit Sub
            myInfo.Sec.RemoveAccessRule(sRule.ToFileSystemAccessRule)
            myInfo.DirInfo.SetAccessControl(myInfo.Sec)
            myInfo.IsGotDone = True
            DoNoMessage(myInfo, sRule, StringTableOne.Text54)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Works like DoRemove but returns without writing when an equal rule is found in the captured
    ''' collection. The rule's message is skipped when IsNoMessage is set.
    ''' </summary>
    Private Sub DoAdd(ByVal sRule As myFileSystemAccessRule)
        Try
            If sRule Is Nothing Then Exit Sub
            myInfo.Sec = myInfo.DirInfo.GetAccessControl
            If RuleExists(sRule) = True Then Exit Sub
            myInfo.Sec.AddAccessRule(sRule.ToFileSystemAccessRule)
            myInfo.DirInfo.SetAccessControl(myInfo.Sec)
            myInfo.IsGotDone = True
            DoNoMessage(myInfo, sRule, StringTableOne.Text30)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Removes explicit rules that equal a rule found on a parent folder, with their per-rule
    ''' messages suppressed. Reading arrInheritedRules walks all ancestors on first use. Each
    ''' explicit rule is removed at most once, on its first match.
    ''' </summary>
    Private Sub RemoveInheritedFromForm()
        Dim slItem As myListViewItem
        Dim slItemToCheck As AddDirParent
        Try
            For Each slItem In arrCurrentItems
                If slItem.FileSystemRule.IsInherited = False Then
                    For Each slItemToCheck In arrInheritedRules
                        If slItem.FileSystemRule.CompareTo(slItemToCheck.Rule, True) Then
                            slItem.FileSystemRule.IsNoMessage = True
                            Me.RemoveAccessRule(slItem.FileSystemRule)
                            Exit For
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#Region " Adjust "

    ''' <summary>
    ''' Writes a message naming the rule's text; rules flagged IsNoMessage are skipped.
    ''' </summary>
    Private Shared Sub DoNoMessage(ByVal sInfo As FsSec.Info, ByVal sRule As myFileSystemAccessRule, ByVal strMessage As String)
        Try
            If sRule.IsNoMessage = True Then Exit Sub
            If sRule Is Nothing Then Exit Sub
            Dim sMsg As New Messaging(sInfo.DirInfo, String.Empty)
            sMsg.DoFsSecurityMessage(sRule.ToString, strMessage)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Queues an adjust entry for inheritedLitem in Cache2 once a change has been made, unless the
    ''' instance keeps its connection open. IsGotDone is never reset, so each call after the first
    ''' change queues another entry, and DoAllFromForm makes several such calls.
    ''' </summary>
    Private Shared Sub DoNoMessageInfo(ByVal sInfo As FsSec.Info)
        Try
            If sInfo.IsKeepConnOpen Then
                Exit Sub
            End If
            If sInfo.IsGotDone Then
                ListCaches.Cache2.Add(New AddAdjust(sInfo.inheritedLitem, MiscTexts.MiscTextOne))
            End If
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#Region " Inheritance Rules "

    ''' <summary>
    ''' On first read, walks from the parent up to the root and adds one AddDirParent per folder;
    ''' for the root itself the list stays empty. The field is assigned before GetParents runs, so
    ''' the recursive Adds go into this list instead of starting the build again. Assigning Nothing
    ''' makes the next read rebuild the list, and the same holds for every lazy list property below.
    ''' </summary>
    Public Property arrParents() As ArrayList
        Get
            If _arrParents Is Nothing Then
                _arrParents = New ArrayList
                ' The local paths are compared without regard to case to detect the root.
                If DirInfo.GetLocalPath(myInfo.DirInfo).ToLower(CultureInfo.CurrentCulture) <> DirInfo.GetLocalPath(myInfo.DirInfo.Root).ToLower(CultureInfo.CurrentCulture) Then
                    GetParents(myInfo.DirInfo.Parent)
                End If
            End If
            Return _arrParents
        End Get
        Set(ByVal value As ArrayList)
            If _arrParents Is Nothing Then
                _arrParents = New ArrayList
            End If
            _arrParents = value
        End Set
    End Property

    ''' <summary>
    ''' Built from arrParents on first read. DoAddToListAR reads this property while it is being
    ''' filled, which works because the field is set first.
    ''' </summary>
    Public Property arrInheritedRules() As ArrayList
        Get
            If _arrInheritedRules Is Nothing Then
                _arrInheritedRules = New ArrayList
                GetParentRules()
            End If
            Return _arrInheritedRules
        End Get
        Set(ByVal value As ArrayList)
            If _arrInheritedRules Is Nothing Then
                _arrInheritedRules = New ArrayList
            End If
            _arrInheritedRules = value
        End Set
    End Property

#End Region

#Region " Listview "

    ''' <summary>
    ''' Built on first read through BuildCurrentItems, which re-reads Sec.
    ''' </summary>
    Public Property arrCurrentItems() As ArrayList
        Get
            If _arrCurrentItems Is Nothing Then
                _arrCurrentItems = New ArrayList
                BuildCurrentItems()
            End If
            Return _arrCurrentItems
        End Get
        Set(ByVal value As ArrayList)
            If _arrCurrentItems Is Nothing Then
                _arrCurrentItems = New ArrayList
            End If
            _arrCurrentItems = value
        End Set
    End Property

    ''' <summary>
    ''' Built from Info's rule collection. DoAddItem passes this list to the item lookup even while
    ''' it is being filled.
    ''' </summary>
    Public Property arrItems() As ArrayList
        Get
            If _arrItems Is Nothing Then
                _arrItems = New ArrayList
                BuildItems()
            End If
            Return _arrItems
        End Get
        Set(ByVal value As ArrayList)
            If _arrItems Is Nothing Then
                _arrItems = New ArrayList
            End If
            _arrItems = value
        End Set
    End Property

    ''' <summary>
    ''' Built on first read by ManageItemsFromProfiles, which starts from this empty list.
    ''' </summary>
    Public Property arrProfileItems() As ArrayList
        Get
            If _arrProfileItems Is Nothing Then
                _arrProfileItems = New ArrayList
                ManageItemsFromProfiles()
            End If
            Return _arrProfileItems
        End Get
        Set(ByVal value As ArrayList)
            If arrProfileItems Is Nothing Then
                _arrProfileItems = New ArrayList
            End If
            _arrProfileItems = value
        End Set
    End Property

#Region " Add / Remove "

    ''' <summary>
    ''' Built on first read from arrItems and arrCurrentItems, which are built too if needed.
    ''' </summary>
    Public Property arrAddItems() As ArrayList
        Get
            If _arrAddItems Is Nothing Then
                _arrAddItems = New ArrayList
                BuildAddItems()
            End If
            Return _arrAddItems
        End Get
        Set(ByVal value As ArrayList)
            If _arrAddItems Is Nothing Then
                _arrAddItems = New ArrayList
            End If
            _arrAddItems = value
        End Set
    End Property

    ''' <summary>
    ''' Built on first read from arrCurrentItems and arrItems.
    ''' </summary>
    Public Property arrRemoveItems() As ArrayList
        Get
            If _arrRemoveItems Is Nothing Then
                _arrRemoveItems = New ArrayList
                BuildRemoveItems()
            End If
            Return _arrRemoveItems
        End Get
        Set(ByVal value As ArrayList)
            If _arrRemoveItems Is Nothing Then
                _arrRemoveItems = New ArrayList
            End If
            _arrRemoveItems = value
        End Set
    End Property

#End Region

#End Region

#Region " Target "

    ''' <summary>
    ''' Resolved from Sec on first read; it stays Nothing when Sec is Nothing or resolving fails.
    ''' </summary>
    Public Property OwnerItem() As myListViewItem
        Get
            If _OwnerCurOwnerItem Is Nothing Then GetOwnerItem()
            Return _OwnerCurOwnerItem
        End Get
        Set(ByVal value As myListViewItem)
            _OwnerCurOwnerItem = value
        End Set
    End Property

#End Region

#End Region

#End Region

#Region " Build Rules "

#Region " Inheritance Rules "

    ''' <summary>
    ''' Reads the explicit and inherited rules of sDirInfo, then recurses into its parent until
    ''' Parent is Nothing at the root. For a folder C:\a\b, arrParents calls this with C:\a, giving
    ''' C:\a and then C:\, nearest parent first. If reading one folder fails, the walk stops there
    ''' and no higher folder is added. The Finally runs at each level of the recursion.
    ''' </summary>
    Private Sub GetParents(ByVal sDirInfo As DirectoryInfo)
        Try
            Dim myRule As AuthorizationRuleCollection
            Dim myType As WellKnownSidType = WellKnownSidType.SelfSid
            ' The SelfSid instance is only used for its type, so GetAccessRules returns identities
            ' as SIDs rather than account names.
            myRule = sDirInfo.GetAccessControl.GetAccessRules(True, True, New SecurityIdentifier(myType, Nothing).GetType)
            arrParents.Add(New AddDirParent(myRule, sDirInfo))
            If sDirInfo.Parent Is Nothing Then Exit Sub
            GetParents(sDirInfo.Parent)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        Finally
            DoNoMessageInfo(Me.myInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Flattens each parent's rules into arrInheritedRules in parent order, so a rule found on
    ''' several ancestors is recorded with the nearest one.
    ''' </summary>
    Private Sub GetParentRules()
        Try
            Dim myRule As FileSystemAccessRule
            Dim myAdd As AddDirParent
            For Each myAdd In arrParents
                For Each myRule In myAdd.RuleCollection
                    DoAddToListAR(myRule, myAdd.LocalPath)
                Next
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#End Region

#Region " Objects "

    ''' <summary>
    ''' The list stays empty when Info could not read the rule collection.
    ''' </summary>
    Private Sub BuildItems()
        Dim itm As FileSystemAccessRule
        Try
            If myInfo.RuleCollection Is Nothing Then Exit Sub
            For Each itm In myInfo.RuleCollection
                DoAddItem(itm, arrItems)
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The getter calls this with the profile list still empty; each arrItems entry whose AdsPath,
    ''' compared without regard to case, is not yet in the list is appended. Items added earlier in
    ''' the loop count too, so two rule items with the same AdsPath give one entry.
    ''' </summary>
    Private Sub ManageItemsFromProfiles()
        Dim slItemAD As myListViewItem
        Dim slItemProfile As myListViewItem
        Dim blbool As Boolean
        Try
            For Each slItemAD In arrItems
                blbool = False
                For Each slItemProfile In arrProfileItems
                    If slItemProfile.AdsPath.ToLower(CultureInfo.CurrentCulture) = slItemAD.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                        blbool = True
                        Exit For
                    End If
                Next
                If blbool = False Then
                    arrProfileItems.Add(slItemAD)
                End If
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Only Sec is refreshed here; the items come from Info.RuleCollection.
    ''' </summary>
    Private Sub BuildCurrentItems()
        Try
            Dim itm As FileSystemAccessRule
            myInfo.Sec = myInfo.DirInfo.GetAccessControl
            For Each itm In myInfo.RuleCollection
                DoAddItem(itm, arrCurrentItems)
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#End Region

#Region " Compileds "

    ''' <summary>
    ''' Only explicit rules are considered. Example: arrItems holds explicit A and B and inherited
    ''' C, and the current items are B and C; only A is added.
    ''' </summary>
    Private Sub BuildAddItems()
        Dim slItemAD As myListViewItem
        Dim slItemCurrent As myListViewItem
        Dim blbool As Boolean
        Try
            For Each slItemAD In arrItems
                If slItemAD.FileSystemRule.IsInherited = False Then
                    blbool = False
                    For Each slItemCurrent In arrCurrentItems
                        If slItemCurrent.FileSystemRule.CompareTo(slItemAD.FileSystemRule, True) = True Then
                            blbool = True
                            Exit For
                        End If
                    Next
                    If blbool = False Then
                        arrAddItems.Add(slItemAD)
                    End If
                End If
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' There is no IsInherited filter here. Example: the current items are A, B and C and arrItems
    ''' holds only B; A and C are removed.
    ''' </summary>
    Private Sub BuildRemoveItems()
        Dim slItemCurrent As myListViewItem
        Dim slItemAD As myListViewItem
        Dim blbool As Boolean
        Try
            For Each slItemCurrent In arrCurrentItems
                blbool = False
                For Each slItemAD In arrItems
                    If slItemAD.FileSystemRule.CompareTo(slItemCurrent.FileSystemRule, True) = True Then
                        blbool = True
                        Exit For
                    End If
                Next
                If blbool = False Then
                    arrRemoveItems.Add(slItemCurrent)
                End If
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Wraps the rule, scans the whole inherited list with no early exit, and stores the rule with
    ''' its parent path only when no equal rule is present.
    ''' </summary>
    Private Sub DoAddToListAR(ByVal fsar As FileSystemAccessRule, ByVal sParent As String)
        Dim blbool As Boolean
        Try
            Dim cfsar As New myFileSystemAccessRule(fsar, arrInheritedRules)
            blbool = False
            Dim sAdd As AddDirParent
            For Each sAdd In arrInheritedRules
                If cfsar.CompareTo(sAdd.Rule, True) Then
                    blbool = True
                End If
            Next
            If blbool = False Then
                arrInheritedRules.Add(New AddDirParent(cfsar, sParent))
            End If
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Wraps the rule, looks up the list item for its SID value through GetLitem.DoGet, binds the
    ''' rule to it, and refreshes it through RegenerateLocalLitem or RegenerateADILVitem depending
    ''' on IsLocal. Building the wrapper reads arrInheritedRules, so the first item triggers the
    ''' walk over the parent folders.
    ''' </summary>
    Private Sub DoAddItem(ByVal fsar As FileSystemAccessRule, ByVal sList As ArrayList)
        Try
            Dim sslItem As myListViewItem
            Dim cfsar As New myFileSystemAccessRule(fsar, arrInheritedRules)
            sslItem = GetLitem.DoGet(myInfo.Form, arrItems, cfsar.IdentityReference.Value)
            cfsar.SetPropsAndBind(sslItem)
            Me.RegenerateLocalLitem(sslItem)
            Me.RegenerateADILVitem(sslItem)
            sList.Add(sslItem)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

#End Region

#Region " Convert ARs "

#Region " Converters "

    ''' <summary>
    ''' Returns Nothing when parsing throws; DoAdd and DoRemove then skip the rule, and
    ''' RuleExists(String) reports False.
    ''' </summary>
    Private Shared Function GetFileRule(ByVal strRule As String) As myFileSystemAccessRule
        Dim fsRule As myFileSystemAccessRule = Nothing
        Try
            Dim myFSRI As New RuleInfo(strRule)
            fsRule = New myFileSystemAccessRule(myFSRI.IdentityReference, myFSRI.FileSystemRights, myFSRI.AccessControlType, myFSRI.InheritanceFlags, myFSRI.PropagationFlags, myFSRI.IsInherited)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return fsRule
    End Function

    ''' <summary>
    ''' Expects the string form of a SID. On text that cannot be parsed it reports the error and
    ''' returns Nothing.
    ''' </summary>
    Private Shared Function GetIRefence(ByVal strId As String) As IdentityReference
        Dim ir As IdentityReference = Nothing
        Try
            ir = New SecurityIdentifier(strId)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return ir
    End Function

    ''' <summary>
    ''' Each generic right whose name occurs as a substring, ignoring case, is combined with Or, so
    ''' a name contained in a longer name also matches. Text that contains the names of two rights
    ''' yields both values combined; text with no match gives no rights.
    ''' </summary>
    Private Shared Function GetFsR(ByVal strFsar As String) As FileSystemRights
        Dim fsr As FileSystemRights = CType(0, FileSystemRights)
        Try
            For Each fsRes As AddRight In Arrs.ArrFSGenericRights()
                If strFsar.ToLower(CultureInfo.CurrentCulture).Contains(fsRes.RightName.ToLower(CultureInfo.CurrentCulture)) Then
                    fsr = (fsr Or fsRes.FileSystemRights)
                End If
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return fsr
    End Function

    ''' <summary>
    ''' Only text equal to AllowType after lowercasing gives Allow; any other text gives Deny. If
    ''' strType is Nothing, the exception leaves the default Allow.
    ''' </summary>
    Private Shared Function GetFsRightType(ByVal strType As String) As AccessControlType
        Dim ct As AccessControlType = AccessControlType.Allow
        Try
            If strType.ToLower(CultureInfo.CurrentCulture) = StringResources2.AllowType Then
                ct = AccessControlType.Allow
            Else
                ct = AccessControlType.Deny
            End If
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return ct
    End Function

    ''' <summary>
    ''' Every flag whose name appears in the text, case-sensitively, is combined. For "ContainerInherit,
    ''' ObjectInherit" the result is both flags; text with no match gives None.
    ''' </summary>
    Private Shared Function GetFsInheritanceFlags(ByVal strFlag As String) As InheritanceFlags
        Dim ct As InheritanceFlags = InheritanceFlags.None
        Try
            If strFlag.Contains(InheritanceFlags.ContainerInherit.ToString) Then
                ct = InheritanceFlags.ContainerInherit
            ElseIf strFlag.Contains(InheritanceFlags.None.ToString) Then
                ct = InheritanceFlags.None
            End If
            If strFlag.Contains(InheritanceFlags.ObjectInherit.ToString) Then
                ct = ct Or InheritanceFlags.ObjectInherit
            End If
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return ct
    End Function

    ''' <summary>
    ''' Every flag whose name appears in the text is combined. For "InheritOnly, NoPropagateInherit" the
    ''' result is both flags; text with no match gives None.
    ''' </summary>
    Private Shared Function GetFsPropagationFlags(ByVal strFlag As String) As PropagationFlags
        Dim ct As PropagationFlags = PropagationFlags.None
        Try
            If strFlag.Contains(PropagationFlags.None.ToString) Then
                ct = PropagationFlags.None
            End If
            If strFlag.Contains(PropagationFlags.InheritOnly.ToString) Then
                ct = ct Or PropagationFlags.InheritOnly
            End If
            If strFlag.Contains(PropagationFlags.NoPropagateInherit.ToString) Then
                ct = ct Or PropagationFlags.NoPropagateInherit
            End If
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return ct
    End Function

#End Region

#End Region

    ''' <summary>
    ''' Acts only on local items, and only when a form is present.
    ''' </summary>
    Private Sub RegenerateLocalLitem(ByVal sitem As myListViewItem)
        Try
            If Not sitem.IsLocal Then Exit Sub
            If myInfo.Form Is Nothing Then Exit Sub
            myInfo.Form.FormRemoteSam.RegenerateLocalItem(sitem, myInfo.Form.myListView1)
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Acts only on non-local items, and only when a form is present.
    ''' </summary>
    Private Sub RegenerateADILVitem(ByVal sitem As myListViewItem)
        Try
            If sitem.IsLocal Then Exit Sub
            If myInfo.Form Is Nothing Then Exit Sub
            Dim sADLv As New ADListView(sitem, myInfo.Form.myListView1)
            sADLv.AddAttrs()
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Checks against Info.RuleCollection with CompareTo(..., True) and stops at the first match.
    ''' Returns False when the collection is Nothing or a comparison throws.
    ''' </summary>
    Public Function RuleExists(ByVal sRule As myFileSystemAccessRule) As Boolean
        Dim bool As Boolean
        Try
            Dim slItem As FileSystemAccessRule
            Dim fsar As AuthorizationRuleCollection = myInfo.RuleCollection
            For Each slItem In fsar
                Dim itemRule As New myFileSystemAccessRule(slItem)
                If sRule.CompareTo(itemRule, True) = True Then
                    bool = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return bool
    End Function

    ''' <summary>
    ''' Parses the text first; when parsing gives Nothing the comparison throws and the result is
    ''' False.
    ''' </summary>
    Public Function RuleExists(ByVal strRule As String) As Boolean
        Dim bBool As Boolean
        Try
            Dim fsRule As myFileSystemAccessRule = GetFileRule(strRule)
            Dim slItem As FileSystemAccessRule
            Dim fsar As AuthorizationRuleCollection = myInfo.RuleCollection
            For Each slItem In fsar
                Dim itemRule As New myFileSystemAccessRule(slItem)
                If fsRule.CompareTo(itemRule, True) = True Then
                    bBool = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim myErCon As New ErrControl(ex)
            myErCon.FormErCon()
        End Try
        Return bBool
    End Function

#Region " Structures "

    ''' <summary>
    ''' Filled once by a constructor. A failure partway leaves the later fields at their defaults,
    ''' so Sec and RuleCollection stay Nothing if reading the folder's security fails. IsGotDone
    ''' starts False and is set only by successful writes.
    ''' </summary>
    Public Structure Info
        Public Form As FormSecond
        Public DirInfo As DirectoryInfo
        Public Sec As DirectorySecurity
        Public RuleCollection As AuthorizationRuleCollection
        Public SelfSid As WellKnownSidType
        Public TargetType As Type
        Public AddDomain As AddDomain
        Public inheritedLitem As myListViewItem
        Public IsKeepConnOpen As Boolean
        Public IsGotDone As Boolean
        Public arrRemove As ArrayList

        ''' <summary>
        ''' Sec and RuleCollection come from two separate reads of the folder's security. The
        ''' collection holds explicit and inherited rules with SIDs as identities.
        ''' </summary>
        Public Sub New(ByVal slItem As myListViewItem)
            Try
                inheritedLitem = slItem
                Me.AddDomain = inheritedLitem.AddDomain
                Me.DirInfo = inheritedLitem.DirInfo
                SelfSid = WellKnownSidType.SelfSid
                TargetType = New SecurityIdentifier(SelfSid, Nothing).GetType
                Sec = Me.DirInfo.GetAccessControl
                RuleCollection = Me.DirInfo.GetAccessControl.GetAccessRules(True, True, TargetType)
                arrRemove = New ArrayList
            Catch ex As Exception
                Dim myErCon As New ErrControl(ex)
                myErCon.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' For a folder given without a list item: AddDomain and inheritedLitem stay Nothing.
        ''' </summary>
        Public Sub New(ByVal sDirInfo As DirectoryInfo)
            Try
                Me.DirInfo = sDirInfo
                SelfSid = WellKnownSidType.SelfSid
                TargetType = New SecurityIdentifier(SelfSid, Nothing).GetType
                Sec = Me.DirInfo.GetAccessControl
                RuleCollection = Me.DirInfo.GetAccessControl.GetAccessRules(True, True, TargetType)
                arrRemove = New ArrayList
            Catch ex As Exception
                Dim myErCon As New ErrControl(ex)
                myErCon.FormErCon()
            End Try
        End Sub
    End Structure

    Public Structure RuleInfo
        Public IdentityReference As IdentityReference
        Public FileSystemRights As FileSystemRights
        Public AccessControlType As AccessControlType
        Public InheritanceFlags As InheritanceFlags
        Public PropagationFlags As PropagationFlags
        Public IsInherited As Boolean

        ''' <summary>
        ''' Splits the text into parts on Labels.Q and each part into a key and a value on
        ''' Separators.iyx. Keys matching an ApplyToNames constant set a field through the
        ''' converters, and other keys are ignored. Absent keys leave the defaults: Nothing
        ''' identity, no rights, Allow, no flags, not inherited. A part without a separator throws
        ''' on arrPair(1), so the parts after it are never read.
        ''' </summary>
        Public Sub New(ByVal strRule As String)
            Dim arrPair() As String
            Dim strPart As String
            Try
                For Each strPart In Split(strRule, Labels.Q)
                    arrPair = Split(strPart, Separators.iyx)
                    Select Case arrPair(0)
                        Case ApplyToNames.iev
                            IdentityReference = FsSec.GetIRefence(arrPair(1))
                        Case ApplyToNames.b
                            FileSystemRights = FsSec.GetFsR(arrPair(1))
                        Case ApplyToNames.iex
                            AccessControlType = FsSec.GetFsRightType(arrPair(1))
                        Case ApplyToNames.A
                            InheritanceFlags = FsSec.GetFsInheritanceFlags(arrPair(1))
                        Case ApplyToNames.B
                            PropagationFlags = FsSec.GetFsPropagationFlags(arrPair(1))
                        Case ApplyToNames.c
                            ' Text that CBool cannot convert throws and ends the parse.
                            IsInherited = CBool(arrPair(1))
                    End Select
                Next
            Catch ex As Exception
                Dim myErCon As New ErrControl(ex)
                myErCon.FormErCon()
            End Try
        End Sub
    End Structure

#End Region

End Class
End Namespace

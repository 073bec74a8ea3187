' Reads and edits the owner and access rules of one Active Directory object chosen from a list
' view. An ADSec holds an Info value that binds a DirectoryEntry to the item's path and keeps its
' security descriptor. Rule lists are built lazily by properties; the first conversion of any rule
' also walks the object's ancestors up to the domain root to collect the rules they hold.
' DoAllFromForm applies a form's choices in a fixed order (owner, inheritance changes, rule
' removals, then additions), each committed with CommitChanges and reported through Messaging.
' Every public change first checks ChkRestricted, and most steps end in CloseConn, which leaves
' the binding open when IsKeepConnOpen is set.
Imports System.DirectoryServices
Imports System.Globalization
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports Localization

Namespace AducPlus
Public Class ADSec
    ''' <summary>
    ''' Shared state for one target object. Because Info is a Structure, copies passed ByVal (as to
    ''' CloseConn and SetLastMessage) share the same DirectoryEntry and descriptor objects but not
    ''' the Boolean flags, so flags must be set on myInfo itself.
    ''' </summary>
    Public Structure Info
        Public Lview As myListView
        Public Conn As DirectoryEntry
        Public Sec As ActiveDirectorySecurity
        Public SelfSid As WellKnownSidType
        Public TargetType As Type
        Public DomainClass As AddDomain
        Public inheritedLitem As myListViewItem
        Public IsKeepConnOpen As Boolean
        Public IsGotDone As Boolean
        Public arrRemove As ArrayList
        ''' <summary>
        ''' Binds to the item's path and takes a snapshot of its security descriptor at construction
        ''' time.
        ''' </summary>
        Public Sub New(ByVal slItem As myListViewItem)
            inheritedLitem = slItem
            DomainClass = inheritedLitem.AddDomain
            Conn = GetConn(inheritedLitem.AdsPath)
            Sec = Conn.ObjectSecurity
            SelfSid = WellKnownSidType.SelfSid
            ' TargetType is the SecurityIdentifier type, so every GetAccessRules and GetOwner call
            ' in the class returns identities as SIDs, not account names.
            TargetType = (New SecurityIdentifier(SelfSid, Nothing)).GetType
            arrRemove = New ArrayList
        End Sub
    End Structure
    ''' <summary>
    ''' Holds the fields parsed from the text form of one rule, which StringToRule uses to build a
    ''' myActiveDirectoryAccessRule.
    ''' </summary>
    Private Structure RuleInfo
        Public IReference As IdentityReference
        Public ADRights As ActiveDirectoryRights
        Public AControlType As System.Security.AccessControl.AccessControlType
        Public ObjectType As Guid
        Public IType As ActiveDirectorySecurityInheritance
        Public IObjectType As Guid
        Public IFlags As System.Security.AccessControl.InheritanceFlags
        ''' <summary>
        ''' The text is split on Labels.strR into fields, and each field is split on
        ''' Separators.strEq into a key and a value. The value goes to the converter matching the
        ''' key, and unknown keys are ignored. A field with no separator throws on s2(1); the Catch
        ''' reports it, and fields parsed before it keep their values while the rest stay at their
        ''' defaults.
        ''' </summary>
        Public Sub New(ByVal strRule As String)
            Try
                Dim s1() As String = Split(strRule, Labels.strR, , CompareMethod.Binary)
                For Each x As String In s1
                    Dim s2() As String = Split(x, Separators.strEq, , CompareMethod.Binary)
                    If s2(0) = ApplyToNames.strPrincipal Then
                        IReference = GetIReference(s2(1))
                    ElseIf s2(0) = ApplyToNames.strRights Then
                        ADRights = GetADRights(s2(1))
                    ElseIf s2(0) = ApplyToNames.strAccess Then
                        AControlType = GetAccessControlType(s2(1))
                    ElseIf s2(0) = ApplyToNames.strAccessAlt Then
                        AControlType = GetAccessControlType(s2(1))
                    ElseIf s2(0) = ApplyToNames.strAppliesTo Then
                        ObjectType = GetObjectGuid(s2(1))
                    ElseIf s2(0) = ApplyToNames.strAppliesTo1 Then
                        IType = GetInheritanceType(s2(1))
                    ElseIf s2(0) = ApplyToNames.strAppliesTo2 Then
                        IObjectType = GetInheritedObjectGuid(s2(1))
                    ElseIf s2(0) = ApplyToNames.strAppliesTo3 Then
                        IFlags = GetInheritanceFlags(s2(1))
                    End If
                Next
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try
        End Sub
    End Structure
    Public myInfo As Info
    ''' <summary>
    ''' sIsKeepConnOpen lets a caller run several calls on one binding and then close it with
    ''' DoCloseConn. sListView, when given, makes AddAccessRules ask for confirmation and is passed
    ''' to ADListView when list items are built.
    ''' </summary>
    Public Sub New(ByVal slItem As myListViewItem, Optional ByVal sIsKeepConnOpen As Boolean = False, Optional ByVal sListView As myListView = Nothing)
        myInfo = New Info(slItem)
        myInfo.IsKeepConnOpen = sIsKeepConnOpen
        myInfo.Lview = sListView
    End Sub
    ''' <summary>
    ''' Lazily filled caches behind the properties in the Set and Get region. Nothing means not yet
    ''' built, so assigning Nothing forces a rebuild on the next read.
    ''' </summary>
    Private arrAdParents As ArrayList
    Private arrAdInheritedRules As ArrayList
    Private arrAdRules As ArrayList
    Private arrAdcurrentItems As ArrayList
    Private arrAdAddItems As ArrayList
    Private arrAdRemoveItems As ArrayList
    Private adOwnerItem As myListViewItem
    ''' <summary>
    ''' Set by IsDeniedAccess and rulegivenoaccess when a security descriptor is Nothing, for the
    ''' object itself and for an ancestor respectively.
    ''' </summary>
    Public IsDenied As Boolean
    Public IsParentDenied As Boolean
    ''' <summary>
    ''' Clears the add and remove caches so they are recomputed when RemoveAccessRules and
    ''' AddAccessRules read them. Removals run before additions, so a rule whose text changed in the
    ''' form is dropped in its old form before the new form is written. Returns IsGotDone, which is
    ''' True if any inheritance, add or remove step committed; when restricted, Nothing converts to
    ''' False.
    ''' </summary>
    Public Function DoAllFromForm(ByVal sIsinheritanceCopy As Boolean, ByVal sIsinheritanceRemove As Boolean, ByVal sIsInheritanceRestore As Boolean, ByVal strOwner As String) As Boolean
        If ChkRestricted() Then Return Nothing
        arrAdAddItems = Nothing
        arrAdRemoveItems = Nothing
        ChangeOwner(strOwner)
        RemoveWithPreserve(sIsinheritanceCopy)
        RemoveInheritance(sIsinheritanceRemove, False)
        RestoreInheritance(sIsInheritanceRestore)
        RemoveAccessRules()
        AddAccessRules()
        CloseConn(myInfo)
        Return myInfo.IsGotDone
    End Function
    ''' <summary>
    ''' Writes each item of arrAddItems, which are the non-inherited rules in arrItems with no
    ''' CompareTo match in arrCurrentItems. With a list view the whole batch needs confirmation
    ''' through Ask; without one it proceeds. AddParentRule skips any rule already present.
    ''' </summary>
    Public Sub AddAccessRules()
        Try
            If ChkRestricted() Then
                Exit Sub
            End If
            If Ask() = False Then
                Exit Sub
            End If
            For Each i As myListViewItem In arrAddItems
                AddAccessRule(i.ActiveDirectoryRule)
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            CloseConn(myInfo)
        End Try
    End Sub
    ''' <summary>
    ''' Deletes each item of arrRemoveItems, which are the current rules with no match in arrItems.
    ''' Inherited rules are not filtered out here, and RemoveParentRule skips any rule it no longer
    ''' finds.
    ''' </summary>
    Public Sub RemoveAccessRules()
        Try
            If ChkRestricted() Then
                Exit Sub
            End If
            For Each i As myListViewItem In arrRemoveItems
                RemoveAccessRule(i.ActiveDirectoryRule)
            Next
        Catch err As Exception
            Dim er As New ErrControl(err)
            er.FormErCon()
        Finally
            CloseConn(myInfo)
        End Try
    End Sub
    ''' <summary>
    ''' Parses the text through StringToRule; if parsing fails the rule is Nothing and AddParentRule
    ''' returns without change.
    ''' </summary>
    Public Sub AddAccessRule(ByVal strRule As String)
        If ChkRestricted() Then
            Exit Sub
        End If
        AddAccessRule(StringToRule(strRule))
    End Sub
    ''' <summary>
    ''' The binding is closed after this rule unless IsKeepConnOpen is set.
    ''' </summary>
    Public Sub AddAccessRule(ByVal sRule As myActiveDirectoryAccessRule)
        If ChkRestricted() Then
             Exit Sub
        End If
        AddParentRule(sRule)
        CloseConn(myInfo)
    End Sub
    Public Sub RemoveAccessRule(ByVal strRule As String)
        If ChkRestricted() Then
            Exit Sub
        End If
        RemoveAccessRule(StringToRule(strRule))
    End Sub
    Public Sub RemoveAccessRule(ByVal sRule As myActiveDirectoryAccessRule)
        If ChkRestricted() Then
            Exit Sub
        End If
        RemoveParentRule(sRule)
        CloseConn(myInfo)
    End Sub
    ''' <summary>
    ''' With sIsFromAdjust a dialog lets the user choose between dropping inherited rules and
    ''' copying them. Otherwise inheritance is blocked and inherited rules are discarded, which is
    ''' what SetAccessRuleProtection(True, False) does.
    ''' </summary>
    Public Sub RemoveInheritance(ByVal sIsinheritanceRemove As Boolean, ByVal sIsFromAdjust As Boolean)
        Try
            If ChkRestricted() Then
                Exit Sub
            End If
            If sIsinheritanceRemove = False Then
                Exit Sub
            End If
            If sIsFromAdjust = True Then
                AskInheritanceRemove()
            Else
                DoRemoveInheritance(True, False, StringTableOne.Text32)
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            CloseConn(myInfo)
        End Try
    End Sub
    ''' <summary>
    ''' Re-enables inheritance with SetAccessRuleProtection(False, True), whose second argument is
    ''' ignored when the first is False. AddParentInheritance then deletes explicit rules that now
    ''' duplicate inherited ones.
    ''' </summary>
    Public Sub RestoreInheritance(ByVal sIsInheritanceRestore As Boolean)
        If ChkRestricted() Then
            Exit Sub
        End If
        If sIsInheritanceRestore = False Then
            Exit Sub
        End If
        DoRemoveInheritance(False, True, StringTableOne.Text31)
        AddParentInheritance()
        CloseConn(myInfo)
    End Sub
    ''' <summary>
    ''' Blocks inheritance but keeps the inherited rules as explicit copies, through
    ''' SetAccessRuleProtection(True, True).
    ''' </summary>
    Public Sub RemoveWithPreserve(ByVal sIsinheritanceCopy As Boolean)
        If ChkRestricted() Then
            Exit Sub
        End If
        If sIsinheritanceCopy = False Then
            Exit Sub
        End If
        DoRemoveInheritance(True, True, StringTableOne.Text55)
        CloseConn(myInfo)
    End Sub
    ''' <summary>
    ''' Does the same as RestoreInheritance without the flag check, with different message text
    ''' passed to Messaging.
    ''' </summary>
    Public Sub RestoreFromPreserve()
        If ChkRestricted() Then
            Exit Sub
        End If
        DoRemoveInheritance(False, True, StringTableOne.Text33)
        AddParentInheritance()
        CloseConn(myInfo)
    End Sub
    Public Sub ChangeOwner(ByVal strNewOwner As String)
        Try
            If ChkRestricted() Then
                Exit Sub
            End If
            ' Reading OwnerItem fills adOwnerItem when it is empty; the second comparison below
            ' and the message after the change both rely on it.
            Dim current As String = OwnerItem.Text().ToLower(CultureInfo.CurrentCulture)
            Dim [neW] As String = strNewOwner.ToLower(CultureInfo.CurrentCulture)
            If current = [neW] Then
                Exit Sub
            End If
            ' Naming resolves the typed name to a list item. Nothing means no account matched, so
            ' the owner is left unchanged.
            Dim sitem As myListViewItem = New Naming(strNewOwner).ReturnItem
            If sitem Is Nothing Then
                Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfacecouldnotbefound(strNewOwner))
                Exit Sub
            End If
            Dim X As String = sitem.Text.ToLower(CultureInfo.CurrentCulture)
            Dim y As String = adOwnerItem.Text.ToLower(CultureInfo.CurrentCulture)
            ' The resolved name is compared as well as the typed one, which catches a different
            ' spelling that resolves to the current owner.
            If X = y Then
                Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfaceOwnerofisalreadysetto(myInfo.inheritedLitem.AdsPath, New Naming(sitem).ReturnDomainNamePlusAdName))
                Exit Sub
            End If
            ' The owner is set by SID, and the change is reported with the previous owner's text
            ' before the cache moves to the new item.
            myInfo.Sec.SetOwner(GetIReference(sitem.SID))
            myInfo.Conn.CommitChanges()
            Dim m As New Messaging(myInfo.inheritedLitem, adOwnerItem.Text)
            m.DoAdSecurityMessage(New Naming(sitem).ReturnDomainNamePlusAdName, StringTableOne.Text56)
            adOwnerItem = sitem
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            CloseConn(myInfo)
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of CloseConn for callers that built the object with sIsKeepConnOpen: it ignores
    ''' that flag, closes and disposes the binding, and queues the same adjustment when a change was
    ''' committed.
    ''' </summary>
    Public Sub DoCloseConn()
        Try
            If Not myInfo.Conn Is Nothing Then
                myInfo.Conn.Close()
            End If
            If Not myInfo.Conn Is Nothing Then
                myInfo.Conn.Dispose()
            End If
            If myInfo.IsGotDone = True Then
                ListCaches.Cache2.Add(New AddAdjust(myInfo.inheritedLitem, MiscTexts.MiscTextOne))
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Compares the rule with every explicit and inherited rule in myInfo.Sec using CompareTo(...,
    ''' True). myInfo.Sec is a snapshot, so callers re-read ObjectSecurity first. Returns False when
    ''' nothing matches or when reading throws, since a Boolean function's implicit result is False.
    ''' </summary>
    Public Function RuleExists(ByVal sRule As myActiveDirectoryAccessRule) As Boolean
        Try
            Dim accRule As System.DirectoryServices.ActiveDirectoryAccessRule
            For Each accRule In myInfo.Sec.GetAccessRules(True, True, myInfo.TargetType)
                Dim ux As New myActiveDirectoryAccessRule(accRule)
                If sRule.CompareTo(ux, True) = True Then
                    Return True
                End If
            Next accRule
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Runs the same search after StringToRule parses the text.
    ''' </summary>
    Public Function RuleExists(ByVal strRule As String) As Boolean
        Try
            Dim sRule As myActiveDirectoryAccessRule = StringToRule(strRule)
            Dim accRule As System.DirectoryServices.ActiveDirectoryAccessRule
            For Each accRule In myInfo.Sec.GetAccessRules(True, True, myInfo.TargetType)
                Dim ux As New myActiveDirectoryAccessRule(accRule)
                If sRule.CompareTo(ux, True) = True Then
                    Return True
                End If
            Next accRule
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Returns True when there is no list view, so callers without a view add without a prompt.
    ''' Otherwise it returns MessageAsker's answer, and False if the user declines or the dialog
    ''' throws.
    ''' </summary>
    Public Function Ask() As Boolean
        Try
            If myInfo.Lview Is Nothing Then
                Return True
            Else
                Dim a As New MessageAsker(myInfo.Lview.Form)
                If a.AskAddRules(myInfo.inheritedLitem, arrAddItems) = True Then
                    Return True
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Yes drops inherited rules and OK keeps them as explicit copies. Any other result, such as
    ''' closing the dialog, changes nothing.
    ''' </summary>
    Private Sub AskInheritanceRemove()
        Try
            Dim remvadlist As New FormSecond(UiControls.SecondForm)
            remvadlist.BuildForm(PrimaryStrings.Text285)

            Dim a As DialogResult = remvadlist.ShowDialog
            If a = Windows.Forms.DialogResult.Yes Then
                DoRemoveInheritance(True, False, StringTableOne.Text32)
            ElseIf a = Windows.Forms.DialogResult.OK Then
                DoRemoveInheritance(True, True, StringTableOne.Text55)
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' a and b go to SetAccessRuleProtection as isProtected and preserveInheritance, and c is the
    ''' message text. The descriptor is re-read so the change starts from what the binding holds
    ''' now. IsGotDone is set only after CommitChanges succeeds.
    ''' </summary>
    Private Sub DoRemoveInheritance(ByVal a As Boolean, ByVal b As Boolean, ByVal c As String)
        Try
            myInfo.Sec = myInfo.Conn.ObjectSecurity
            myInfo.Sec.SetAccessRuleProtection(a, b)
            myInfo.Conn.CommitChanges()
            myInfo.IsGotDone = True
            Dim m As New Messaging(myInfo.inheritedLitem)
            m.DoAdSecurityMessage(Nothing, c)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Runs after inheritance is turned back on. Each explicit current rule that CompareTo matches
    ''' to a rule collected from the ancestors is deleted, since the ancestor now supplies it.
    ''' IsNoMessage keeps these removals silent, and Exit For stops at the first match, so each rule
    ''' is removed at most once.
    ''' </summary>
    Private Sub AddParentInheritance()
        Try
            For Each i As myListViewItem In arrCurrentItems
                If i.ActiveDirectoryRule.IsInherited = True Then
                    Continue For
                End If
                For Each p As AddAdParent In arrInheritedRules
                    If i.ActiveDirectoryRule.CompareTo(p.Rule, True) = True Then
                        i.ActiveDirectoryRule.IsNoMessage = True
                        RemoveAccessRule(i.ActiveDirectoryRule)
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Queues an attribute adjustment on ListCaches.Cache2 for the item's path with the given
    ''' option. Nothing and non-group items are ignored.
    ''' </summary>
    Private Shared Sub ManagerCanUpdate(ByVal sitem As myListViewItem, ByVal strOption As String)
        Try
            If sitem Is Nothing Then
                Exit Sub
            End If
            If sitem.IsGroup = False Then
                Exit Sub
            End If
            Dim a As New AddProp(LocalizedStrings.strFrManagerCanUpdate)
            Dim x As New AddAdjust(a, strOption)
            x.AdsPath = sitem.AdsPath
            x.IsAttribute = True
            ListCaches.Cache2.Add(x)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Reports one added or removed rule through Messaging with the rule's text; rules flagged
    ''' IsNoMessage produce no message.
    ''' </summary>
    Private Shared Sub SetLastMessage(ByVal inheritedInfo As Info, ByVal sRule As myActiveDirectoryAccessRule, ByVal strOption As String)
        If sRule.IsNoMessage = True Then
            Exit Sub
        End If
        If sRule Is Nothing Then
            Exit Sub
        End If
        Dim m As New Messaging(inheritedInfo.inheritedLitem, String.Empty)
        m.DoAdSecurityMessage(sRule.ToString, strOption)
    End Sub
    ''' <summary>
    ''' Normalises the LDAP prefix of the path with Replace, then binds with
    ''' AuthenticationTypes.Secure and no user name or password, so the current Windows credentials
    ''' are used. On failure the error is reported and Nothing is returned.
    ''' </summary>
    Private Overloads Shared Function GetConn(ByVal strAdsPath As String) As DirectoryEntry
        Dim tConn As DirectoryEntry = Nothing
        Try
            tConn = New DirectoryEntry(strAdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, AuthenticationTypes.Secure)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tConn
    End Function
    ''' <summary>
    ''' Conn is a reference, so closing it through this copy affects the shared binding. When
    ''' IsKeepConnOpen is set nothing happens. After a committed change, an AddAdjust for the item
    ''' is queued on ListCaches.Cache2.
    ''' </summary>
    Private Shared Sub CloseConn(ByVal t As Info)
        Try
            If t.IsKeepConnOpen = True Then
                Exit Sub
            End If
            If Not t.Conn Is Nothing Then
                t.Conn.Close()
            End If
            If Not t.Conn Is Nothing Then
                t.Conn.Dispose()
            End If
            If t.IsGotDone = True Then
                ListCaches.Cache2.Add(New AddAdjust(t.inheritedLitem, MiscTexts.MiscTextOne))
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True after writing a notice to the output box when the current profile restricts the
    ''' object's path; otherwise it falls through to the implicit False.
    ''' </summary>
    Private Function ChkRestricted() As Boolean
        Dim vRestricted As AppIsRestricted = New AppIsRestricted(myInfo.inheritedLitem.AdsPath)
        If vRestricted.GetIsRestricted = True Then
            Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfacecannotbeadjustedduetoaccessrestrictionswhichhavebeensetbyprofile(myInfo.inheritedLitem.Text, Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
            Return True
        End If
    End Function
#Region "Set and Get Arraylists"
    ''' <summary>
    ''' The first read walks from the object itself up to the domain root through FillInParentRules.
    ''' When the object's path equals the domain path (compared case-insensitively) the list stays
    ''' empty, so no ancestor rules exist.
    ''' </summary>
    Public Property arrParents() As ArrayList
        Get
            If arrAdParents Is Nothing Then
                arrAdParents = New ArrayList
                If myInfo.Conn.Path.ToLower(CultureInfo.CurrentCulture) <> myInfo.DomainClass.LdapDom.ToLower(CultureInfo.CurrentCulture) Then
                    FillInParentRules(myInfo.Conn)
                End If
            End If
            Return arrAdParents
        End Get
        Set(ByVal value As ArrayList)
            If arrAdParents Is Nothing Then
                arrAdParents = New ArrayList
            End If
            arrAdParents = value
        End Set
    End Property
    ''' <summary>
    ''' The first read builds this list from arrParents through FillInRules. Because
    ''' myActiveDirectoryAccessRule's constructor is given this list, the first rule conversion
    ''' anywhere in the class triggers the whole ancestor walk.
    ''' </summary>
    Public Property arrInheritedRules() As ArrayList
        Get
            If arrAdInheritedRules Is Nothing Then
                ' The field is assigned before FillInRules runs, so reads of this property made
                ' during the fill return the list being built instead of starting the fill again.
                ' The other lazy properties follow the same pattern.
                arrAdInheritedRules = New ArrayList
                FillInRules()
            End If
            Return arrAdInheritedRules
        End Get
        Set(ByVal value As ArrayList)
            If arrAdInheritedRules Is Nothing Then
                arrAdInheritedRules = New ArrayList
            End If
            arrAdInheritedRules = value
        End Set
    End Property
    ''' <summary>
    ''' The rules as stored now, because GetCurrentRules re-reads ObjectSecurity from the binding.
    ''' </summary>
    Public Property arrCurrentItems() As ArrayList
        Get
            If arrAdcurrentItems Is Nothing Then
                arrAdcurrentItems = New ArrayList
                GetCurrentRules()
            End If
            Return arrAdcurrentItems
        End Get
        Set(ByVal value As ArrayList)
            If arrAdcurrentItems Is Nothing Then
                arrAdcurrentItems = New ArrayList
            End If
            arrAdcurrentItems = value
        End Set
    End Property
    ''' <summary>
    ''' The rules from myInfo.Sec at first read. This is the target side of the diff: the add list
    ''' takes what is here but not stored, and the remove list takes the reverse.
    ''' </summary>
    Public Property arrItems() As ArrayList
        Get
            If arrAdRules Is Nothing Then
                arrAdRules = New ArrayList
                GetRules()
            End If
            Return arrAdRules
        End Get
        Set(ByVal value As ArrayList)
            If arrAdRules Is Nothing Then
                arrAdRules = New ArrayList
            End If
            arrAdRules = value
        End Set
    End Property
    ''' <summary>
    ''' Built by SetAddItems. DoAllFromForm clears it so it is recomputed against the descriptor as
    ''' it stands at that point.
    ''' </summary>
    Public Property arrAddItems() As ArrayList
        Get
            If arrAdAddItems Is Nothing Then
                arrAdAddItems = New ArrayList
                SetAddItems()
            End If
            Return arrAdAddItems
        End Get
        Set(ByVal value As ArrayList)
            If arrAdAddItems Is Nothing Then
                arrAdAddItems = New ArrayList
            End If
            arrAdAddItems = value
        End Set
    End Property
    Public Property arrRemoveItems() As ArrayList
        Get
            If arrAdRemoveItems Is Nothing Then
                arrAdRemoveItems = New ArrayList
                SetRemoveItems()
            End If
            Return arrAdRemoveItems
        End Get
        Set(ByVal value As ArrayList)
            If arrAdRemoveItems Is Nothing Then
                arrAdRemoveItems = New ArrayList
            End If
            arrAdRemoveItems = value
        End Set
    End Property
    ''' <summary>
    ''' Resolves the owner SID from myInfo.Sec to a list item once and caches it; ChangeOwner
    ''' replaces the cache after a successful change.
    ''' </summary>
    Public Property OwnerItem() As myListViewItem
        Get
            If adOwnerItem Is Nothing Then adOwnerItem = GetLitem.DoGet(myInfo.Sec.GetOwner(myInfo.TargetType).Value)
            Return adOwnerItem
        End Get
        Set(ByVal value As myListViewItem)
            adOwnerItem = value
        End Set
    End Property
#End Region
#Region "Subs to Fill Items"
    ''' <summary>
    ''' Records the explicit and inherited rules of the given entry, tagged with its distinguished
    ''' name, then recurses into its parent, stopping after the entry whose path equals the domain
    ''' path. The first entry is the object itself, so arrParents runs from the object upward. A
    ''' Nothing descriptor sets IsParentDenied and stops the walk. Each parent binding is disposed
    ''' by Using after its ancestors return, and each level runs CloseConn on the object's binding
    ''' in Finally.
    ''' </summary>
    Private Sub FillInParentRules(ByVal a As DirectoryEntry)
        Try
            Dim p As ActiveDirectorySecurity = a.ObjectSecurity
            If rulegivenoaccess(p) Then
                Exit Sub
            End If
            Dim w As WellKnownSidType = WellKnownSidType.SelfSid
            Dim tp As Type = (New SecurityIdentifier(w, Nothing)).GetType
            Dim r As AuthorizationRuleCollection = p.GetAccessRules(True, True, tp)
            arrParents.Add(New AddAdParent(r, New ADDomain().GetDistNameFromAdsPath(a.Path)))
            If a.Path.ToLower(CultureInfo.CurrentCulture) = myInfo.DomainClass.LdapDom.ToLower(CultureInfo.CurrentCulture) Then
                Exit Sub
            End If
            Using pa As DirectoryEntry = a.Parent
                FillInParentRules(pa)
            End Using
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            CloseConn(myInfo)
        End Try
    End Sub
    ''' <summary>
    ''' Feeds every rule of every level, nearest level first, through the String overload of
    ''' ConvertAccessRuleToDisplay, with that level's name as the holder.
    ''' </summary>
    Private Sub FillInRules()
        Try
            For Each i As AddAdParent In arrParents
                For Each rule As ActiveDirectoryAccessRule In i.RuleCollection
                    ConvertAccessRuleToDisplay(rule, i.DisName)
                Next
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Passes arrItems as the target list; reads of it during this fill return the same list,
    ''' because its field was set before this call.
    ''' </summary>
    Private Sub GetRules()
        Try
            For Each r As ActiveDirectoryAccessRule In myInfo.Sec.GetAccessRules(True, True, myInfo.TargetType)
                ConvertAccessRuleToDisplay(r, arrItems)
            Next r
        Catch err As Exception
            Dim er As New ErrControl(err)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Re-reads the descriptor so the list reflects what is stored now, not the snapshot taken at
    ''' construction.
    ''' </summary>
    Private Sub GetCurrentRules()
        Try
            myInfo.Sec = myInfo.Conn.ObjectSecurity
            For Each r As ActiveDirectoryAccessRule In myInfo.Sec.GetAccessRules(True, True, myInfo.TargetType)
                ConvertAccessRuleToDisplay(r, arrCurrentItems)
            Next r
        Catch err As Exception
            Dim er As New ErrControl(err)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Diffs arrItems against arrCurrentItems: non-inherited items with no CompareTo match become
    ''' additions. Example: arrItems holds explicit R1 and R2 and inherited R3, and arrCurrentItems
    ''' holds R1; only R2 is added.
    ''' </summary>
    Private Sub SetAddItems()
        Try
            For Each i As myListViewItem In arrItems
                If i.ActiveDirectoryRule.IsInherited = True Then
                    Continue For
                End If
                Dim b As Boolean = False
                For Each c As myListViewItem In arrCurrentItems
                    If c.ActiveDirectoryRule.CompareTo(i.ActiveDirectoryRule, True) = True Then
                        b = True
                        Exit For
                    End If
                Next
                If b = False Then
                    arrAddItems.Add(i)
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Reverse diff: each current item, inherited or not, with no match in arrItems becomes a
    ''' removal. Example: current R1 and R4 against arrItems R1 and R2 gives R4.
    ''' </summary>
    Private Sub SetRemoveItems()
        Try
            For Each i As myListViewItem In arrCurrentItems
                Dim b As Boolean = False
                For Each c As myListViewItem In arrItems
                    If c.ActiveDirectoryRule.CompareTo(i.ActiveDirectoryRule, True) = True Then
                        b = True
                        Exit For
                    End If
                Next
                If b = False Then
                    arrRemoveItems.Add(i)
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True and sets IsParentDenied when the descriptor is Nothing; otherwise it falls
    ''' through to the implicit False.
    ''' </summary>
    Private Function rulegivenoaccess(ByVal a As ActiveDirectorySecurity) As Boolean
        If a Is Nothing Then
            IsParentDenied = True
            Return True
        End If
    End Function
#End Region
#Region "Add and Remove Rules"
    ''' <summary>
    ''' Files one rule found on ancestor level b (a distinguished name) into arrInheritedRules and
    ''' records which level holds it.
    ''' </summary>
    Private Sub ConvertAccessRuleToDisplay(ByVal a As ActiveDirectoryAccessRule, ByVal b As String)
        Try
            Dim myRule As myActiveDirectoryAccessRule = New myActiveDirectoryAccessRule(a, arrInheritedRules)
            ' A container-limited rule with inheritance None applies to that level alone and never
            ' reaches the object.
            If myRule.IsLimitToContainer = True Then
                If myRule.InheritanceType = ActiveDirectorySecurityInheritance.None Then
                    'rule only applied to particular (current object), return
                    Exit Sub
                End If
            End If
            ' A container-limited rule is kept only when b is the object's immediate parent.
            If myRule.IsLimitToContainer = True Then
                If b.ToLower(CultureInfo.CurrentCulture) <> New ConvertNaming().GetParentFromDistName(New ADDomain().GetDistNameFromAdsPath(myInfo.inheritedLitem.AdsPath)).ToLower(CultureInfo.CurrentCulture) Then
                    Exit Sub
                End If
            End If
            ' Rules from levels other than the object itself are rewritten by
            ' ReplaceInheritanceType before they are compared.
            If b.ToLower(CultureInfo.CurrentCulture) <> New ADDomain().GetDistNameFromAdsPath(myInfo.inheritedLitem.AdsPath).ToLower(CultureInfo.CurrentCulture) Then
                myRule = myRule.ReplaceInheritanceType(myRule.IsLimitToContainer)
            End If
            ' An explicit rule at level b is recorded with b as its holder unless a matching entry
            ' already exists.
            If myRule.IsInherited = False Then
        Dim a1 As Boolean = False
        For Each ax1 As AddAdParent In arrInheritedRules
            If myRule.CompareTo(ax1.Rule, True) = True Then
                a1 = True
            End If
            Next
        If a1 = False Then
            arrInheritedRules.Add(New AddAdParent(myRule, b))
        End If
    ElseIf myRule.IsInherited = True Then
        ' An inherited rule at level b came from above b, so each matching entry's holder moves to
        ' b's parent, and a new entry with that parent is added if none matched. Example: a rule
        ' inherited by the object and its parent OU but explicit on the domain root first gets the
        ' parent OU as holder. The parent level then moves the holder to the root, and the root's
        ' explicit copy matches and is not added again.
        Dim mu As Boolean = False
                For Each ax1 As AddAdParent In arrInheritedRules
                    If myRule.CompareTo(ax1.Rule, True) = True Then
                        ax1.DisName = (New ConvertNaming).GetParentFromDistName(b)
                        mu = True
                    End If
                Next
        If mu = False Then
            arrInheritedRules.Add(New AddAdParent(myRule, (New ConvertNaming).GetParentFromDistName(b)))
        End If
    End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Wraps the rule and looks up a list item for its identity SID in arrItems through
    ''' GetLitem.DoGet. It then binds the rule to that item, builds display attributes with
    ''' ADListView, and appends the item to b.
    ''' </summary>
    Private Sub ConvertAccessRuleToDisplay(ByVal a As ActiveDirectoryAccessRule, ByVal b As ArrayList)
        Try
            Dim myRule As myActiveDirectoryAccessRule = New myActiveDirectoryAccessRule(a, arrInheritedRules)
            Dim lItem As myListViewItem = GetLitem.DoGet(arrItems, myRule.IdentityReference.Value)
            myRule.SetPropsAndBind(lItem)
            Dim LvAdd As New ADListView(lItem, myInfo.Lview)
            LvAdd.AddAttrs()
            b.Add(lItem)
        Catch err As Exception
            Dim er As New ErrControl(err)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Re-reads the descriptor so RuleExists checks the stored state. An existing match makes the
    ''' call a no-op and leaves IsGotDone unchanged; after CommitChanges, IsGotDone is set and the
    ''' addition is reported.
    ''' </summary>
    Private Sub AddParentRule(ByVal sRule As myActiveDirectoryAccessRule)
        Try
            If sRule Is Nothing Then
                Exit Sub
            End If
            myInfo.Sec = myInfo.Conn.ObjectSecurity
            If RuleExists(sRule) Then
                Exit Sub
            End If
            myInfo.Sec.AddAccessRule(sRule)
            myInfo.Conn.CommitChanges()
            myInfo.IsGotDone = True
            SetLastMessage(myInfo, sRule, StringTableOne.Text30)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' RemoveAccessRuleSpecific removes only a rule that matches exactly, unlike RemoveAccessRule,
    ''' which can strip rights from broader rules. A rule that RuleExists cannot find is skipped.
    ''' </summary>
    Private Sub RemoveParentRule(ByVal sRule As myActiveDirectoryAccessRule)
        Try
            If sRule Is Nothing Then
                Exit Sub
            End If
            myInfo.Sec = myInfo.Conn.ObjectSecurity
            If Not RuleExists(sRule) Then
                Exit Sub
            End If
            myInfo.Sec.RemoveAccessRuleSpecific(sRule)
            myInfo.Conn.CommitChanges()
            myInfo.IsGotDone = True
            SetLastMessage(myInfo, sRule, StringTableOne.Text54)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub
#End Region

#Region "Strings to Active Directory"
    ''' <summary>
    ''' Builds a rule from RuleInfo's parsed fields, and fields missing from the text keep their
    ''' defaults. Any exception is reported and Nothing is returned, which AddParentRule and
    ''' RemoveParentRule treat as nothing to do.
    ''' </summary>
    Private Shared Function StringToRule(ByVal strRule As String) As myActiveDirectoryAccessRule
        Dim sRule As myActiveDirectoryAccessRule = Nothing
        Try
            Dim rInfo As RuleInfo = New RuleInfo(strRule)
            sRule = New myActiveDirectoryAccessRule(rInfo.IReference, rInfo.ADRights, rInfo.AControlType, rInfo.ObjectType, rInfo.IType, rInfo.IObjectType)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return sRule
    End Function
    ''' <summary>
    ''' Parses the string form of a security identifier; invalid text is reported and Nothing is
    ''' returned.
    ''' </summary>
    Private Shared Function GetIReference(ByVal s As String) As IdentityReference
        Dim ir As IdentityReference = Nothing
        Try
            ir = New SecurityIdentifier(s)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return ir
    End Function
    ''' <summary>
    ''' Matches each right name from Arrs.ArrADGenericRights as a case-insensitive substring of the
    ''' text and ORs together the bits of every name found. A text naming two entries yields both
    ''' entries' bits, and a text naming none yields 0. A name that occurs inside a longer name in
    ''' the text also matches.
    ''' </summary>
    Private Shared Function GetADRights(ByVal s As String) As ActiveDirectoryRights
        Dim ads As ActiveDirectoryRights = Nothing
        Try
            Dim intRights As Integer = 0
            For Each aRights As AddRight In Arrs.ArrADGenericRights()
                If s.ToLower(CultureInfo.CurrentCulture).Contains(aRights.RightName.ToLower(CultureInfo.CurrentCulture)) = True Then
                    intRights = intRights Or aRights.ActiveDirectoryRights
                End If
            Next
            ads = intRights
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return ads
    End Function
    ''' <summary>
    ''' Because the input is lowercased with the current culture, StringResources2.AllowType must
    ''' itself be lowercase for any text to match it.
    ''' </summary>
    Private Shared Function GetAccessControlType(ByVal s As String) As System.Security.AccessControl.AccessControlType
        Dim sAccess As System.Security.AccessControl.AccessControlType = System.Security.AccessControl.AccessControlType.Allow
        Try
            ' Only the text equal to StringResources2.AllowType gives Allow. Any other text,
            ' including an empty one, gives Deny.
            If s.ToLower(CultureInfo.CurrentCulture) = StringResources2.AllowType Then
                sAccess = System.Security.AccessControl.AccessControlType.Allow
            Else
                sAccess = System.Security.AccessControl.AccessControlType.Deny
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return sAccess
    End Function
    ''' <summary>
    ''' Labels.strNone gives a new default Guid; any other text is parsed as a Guid, and a malformed
    ''' one is reported and the default is returned.
    ''' </summary>
    Private Shared Function GetObjectGuid(ByVal s As String) As Guid
        Dim obg As New Guid
        Try
            If s = Labels.strNone Then
                Return obg
            End If
            obg = New Guid(s)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return obg
    End Function
    ''' <summary>
    ''' Tests substrings in a fixed, case-sensitive order and returns the first match. Order matters
    ''' because names overlap: the text SelfAndChildren also contains Children, and checking
    ''' SelfAndChildren first returns SelfAndChildren, not Children. Text that matches none yields
    ''' None.
    ''' </summary>
    Private Shared Function GetInheritanceType(ByVal s As String) As ActiveDirectorySecurityInheritance
        Dim iType As ActiveDirectorySecurityInheritance = ActiveDirectorySecurityInheritance.None
        Try
            If s.Contains(ActiveDirectorySecurityInheritance.All.ToString) = True Then
                iType = ActiveDirectorySecurityInheritance.All
                Return iType
            ElseIf s.Contains(ActiveDirectorySecurityInheritance.SelfAndChildren.ToString) = True Then
                iType = ActiveDirectorySecurityInheritance.SelfAndChildren
                Return iType
            ElseIf s.Contains(ActiveDirectorySecurityInheritance.Children.ToString) = True Then
                iType = ActiveDirectorySecurityInheritance.Children
                Return iType
            ElseIf s.Contains(ActiveDirectorySecurityInheritance.Descendents.ToString) = True Then
                iType = ActiveDirectorySecurityInheritance.Descendents
                Return iType
            ElseIf s.Contains(ActiveDirectorySecurityInheritance.None.ToString) = True Then
                iType = ActiveDirectorySecurityInheritance.None
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return iType
    End Function
    ''' <summary>
    ''' Returns the first match in the order ContainerInherit, None, ObjectInherit. A text such as
    ''' "ContainerInherit, ObjectInherit" returns ContainerInherit alone, and any text containing
    ''' None without ContainerInherit returns None. Unmatched text yields None.
    ''' </summary>
    Private Shared Function GetInheritanceFlags(ByVal s As String) As System.Security.AccessControl.InheritanceFlags
        Dim iFlags As System.Security.AccessControl.InheritanceFlags = System.Security.AccessControl.InheritanceFlags.None
        Try
            If s.Contains(System.Security.AccessControl.InheritanceFlags.ContainerInherit.ToString) = True Then
                iFlags = System.Security.AccessControl.InheritanceFlags.ContainerInherit
                Return iFlags
            ElseIf s.Contains(System.Security.AccessControl.InheritanceFlags.None.ToString) = True Then
                iFlags = System.Security.AccessControl.InheritanceFlags.None
                Return iFlags
            ElseIf s.Contains(System.Security.AccessControl.InheritanceFlags.ObjectInherit.ToString) = True Then
                iFlags = System.Security.AccessControl.InheritanceFlags.ObjectInherit
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return iFlags
    End Function
    ''' <summary>
    ''' Works like GetObjectGuid, for the inherited object type.
    ''' </summary>
    Private Shared Function GetInheritedObjectGuid(ByVal s As String) As Guid
        Dim iog As New Guid
        Try
            If s = Labels.strNone Then
                Return iog
            End If
            iog = New Guid(s)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return iog
    End Function
#End Region
    ''' <summary>
    ''' Sets IsDenied and returns True when myInfo.Sec is Nothing; otherwise it falls through to the
    ''' implicit False.
    ''' </summary>
    Private Function IsDeniedAccess() As Boolean
        If myInfo.Sec Is Nothing Then
            IsDenied = True
            Return True
        End If
    End Function
End Class
End Namespace

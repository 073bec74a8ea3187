' Resolves a SID string to a display object for the UI: GetLitem turns it into a list view item or
' a tree node, and GetVar derives account attributes from one list view item. Each GetLitem lookup
' tries a fixed chain of sources and stops at the first hit, ending with a placeholder built from
' the raw SID. The sources are caller-supplied items, the user and group lists of a
' non-domain-controller remote SAM form, a direct remote SAM query, an Active Directory search in
' the domain the SID belongs to, and the well-known SID table. SIDs are compared by lowercasing
' both sides with the current culture, and every step reports its own exceptions through
' ErrControl and returns Nothing. GetVar fills its backing fields lazily, when a property is first
' read.
Imports Localization

Namespace AducPlus
''' <summary>
''' All members are Shared and the class holds no fields, so any form can call the lookups without
''' an instance.
''' </summary>
Public Class GetLitem
    ''' <summary>
    ''' With no form and no item list, the first four steps of GetItem return Nothing at once, so
    ''' only the AD, well-known and unknown steps can produce the result.
    ''' </summary>
    Public Shared Function DoGet(ByVal strSid As String) As myListViewItem
        Return GetItem(Nothing, Nothing, strSid)
    End Function
    ''' <summary>
    ''' Lets a caller put items it has just created ahead of every other source, for items that are
    ''' not yet in any list or directory.
    ''' </summary>
    Public Shared Function DoGet(ByVal arrItems As ArrayList, ByVal strSid As String) As myListViewItem
        Return GetItem(Nothing, arrItems, strSid)
    End Function
    Public Shared Function DoGet(ByVal sForm As FormSecond, ByVal strSid As String) As myListViewItem
        Return GetItem(sForm, Nothing, strSid)
    End Function
    Public Shared Function DoGet(ByVal sForm As FormSecond, ByVal arrItems As ArrayList, _
    ByVal strSid As String) As myListViewItem
        Return GetItem(sForm, arrItems, strSid)
    End Function
    ''' <summary>
    ''' The order of the steps sets priority: caller items beat the local SAM lists, and those beat
    ''' an AD query. Each step catches its own errors, so a failing step shows the error form and
    ''' the chain moves on to the next one. GetItemUnknown creates a placeholder, so the result is
    ''' Nothing only when that final construction fails as well.
    ''' </summary>
    Private Shared Function GetItem(ByVal frm As FormSecond, ByVal arrItems As ArrayList _
    , ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            litm = GetFromTempAddedObjects(arrItems, strSid)
            If litm Is Nothing Then
                litm = GetFromLocalListFound(frm, strSid)
            End If
            If litm Is Nothing Then
                litm = GetFromGroupItems(frm, strSid)
            End If
            If litm Is Nothing Then
                litm = GetFromLocalListAll(frm, strSid)
            End If
            If litm Is Nothing Then
                litm = GetItemSid(strSid)
            End If
            If litm Is Nothing Then
                litm = GetItemKnown(strSid)
            End If
            If litm Is Nothing Then
                litm = GetItemUnknown(strSid)
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function
    ''' <summary>
    ''' Returns a clone, so the caller can change the result without altering the entry held in
    ''' arrItems. Every element must be a myListViewItem, or the loop cast throws into the handler.
    ''' </summary>
    Private Shared Function GetFromTempAddedObjects(ByVal arrItems As ArrayList _
    , ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            If Not arrItems Is Nothing Then
                For Each lView As myListViewItem In arrItems
                    ' Lowercasing both sides makes "S-1-5-..." match "s-1-5-...". If an entry's
                    ' SID is Nothing, ToLower throws, the scan ends, and the method returns
                    ' Nothing.
                    If lView.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                        litm = DirectCast(lView.Clone(), myListViewItem)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function
    ''' <summary>
    ''' Applies only when the form's remote SAM target is not a domain controller, and only searches
    ''' the user list that form has already loaded.
    ''' </summary>
    Private Shared Function GetFromLocalListFound(ByVal frm As FormSecond, ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            If Not frm Is Nothing Then
                If Not frm.FormRemoteSam Is Nothing Then
                    If Not frm.FormRemoteSam.myInfo.Checker.IsDomainController Then
                        If Not frm.FormRemoteSam.myInfo.LviewUsers Is Nothing Then
                            For Each lView As myListViewItem In frm.FormRemoteSam.myInfo.LviewUsers.Items
                                If lView.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                                    litm = lView.CloneAndStrip()
                                    ' Marks the stripped copy as a local account, so code further
                                    ' on can tell it apart from an item found in AD.
                                    litm.IsLocal = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function
    ''' <summary>
    ''' Same search as GetFromLocalListFound, but over the loaded group list instead of the user
    ''' list.
    ''' </summary>
    Private Shared Function GetFromGroupItems(ByVal frm As FormSecond, ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            If Not frm Is Nothing Then
                If Not frm.FormRemoteSam Is Nothing Then
                    If Not frm.FormRemoteSam.myInfo.Checker.IsDomainController Then
                        If Not frm.FormRemoteSam.myInfo.LviewGroups Is Nothing Then
                            For Each lView As myListViewItem In frm.FormRemoteSam.myInfo.LviewGroups.Items
                                If lView.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                                    litm = lView.CloneAndStrip()
                                    litm.IsLocal = True
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function

    ''' <summary>
    ''' The last local source: it asks the remote SAM form directly, which can find accounts that
    ''' were never loaded into its list views.
    ''' </summary>
    Private Shared Function GetFromLocalListAll(ByVal frm As FormSecond, ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            If Not frm Is Nothing Then
                If Not frm.FormRemoteSam Is Nothing Then
                    If Not frm.FormRemoteSam.myInfo.Checker.IsDomainController Then
                        litm = frm.FormRemoteSam.GetItem(strSid)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function
    ''' <summary>
    ''' Works out which domain the SID belongs to, then searches that domain over LDAP for an object
    ''' whose objectSID attribute equals the string.
    ''' </summary>
    Private Shared Function GetItemSid(ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            Dim domFound As AddDomain = (New ADDomain).GetDomainFromSid(strSid)
            If Not domFound Is Nothing Then
                Dim addFind As New ADFind(domFound.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, strSid, False, False)
                litm = addFind.FindOneRetItem()
                If Not litm Is Nothing Then
                    ' Overwrites the SID on the search result with the lookup key exactly as the
                    ' caller gave it.
                    litm.SID = strSid
                    ' Exit Try only skips to the return, since the handler is not involved.
                    Exit Try
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function
    ''' <summary>
    ''' Builds a new item from the first well-known SID table entry that matches. The item is rooted
    ''' at Helpers.AppHelper.Root, because a well-known SID has no domain object of its own here.
    ''' </summary>
    Private Shared Function GetItemKnown(ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            For Each ksids As AddKnownSids In Arrs.ArrKnownSids()
                If ksids.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    litm = New myListViewItem(ksids.PopName, String.Empty, ksids.ObjCategory, Helpers.AppHelper.Root)
                    litm.IsDoNotOpen = ksids.IsDoNotOpen
                    ' IsKnownSid and the copied IsDoNotOpen flag let later code treat the item
                    ' differently from a real directory object.
                    litm.IsKnownSid = True
                    litm.ObjCategory = ksids.ObjCategory
                    litm.SID = strSid
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function
    ''' <summary>
    ''' Fallback of last resort: the item's text is the SID itself and its category is
    ''' StringTableTwo.Message58, and IsUnknown marks it as unresolved.
    ''' </summary>
    Private Shared Function GetItemUnknown(ByVal strSid As String) As myListViewItem
        Dim litm As myListViewItem = Nothing
        Try
            litm = New myListViewItem(strSid, String.Empty, _
            StringTableTwo.Message58, Helpers.AppHelper.Root)
            litm.SID = strSid
            litm.IsUnknown = True
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return litm
    End Function
    ''' <summary>
    ''' The tree-node version of GetItem, but with a different order: owners from the ACL drop-down
    ''' come first, and well-known SIDs are tried before the AD search in the SID's domain. If sInfo
    ''' is Nothing, reading sInfo.Form throws into this method's handler, and the result is Nothing.
    ''' </summary>
    Public Shared Function GetNode(ByVal sInfo As FormGetFileSystemAcls.Info, _
    ByVal strSid As String) As myTreeNode
        Dim tnode As myTreeNode = Nothing
        Try
            tnode = GetNodeFromGroupOwners(sInfo, strSid)
            If tnode Is Nothing Then
                tnode = GetNodeFromLocalListFound(sInfo.Form, strSid)
            End If
            If tnode Is Nothing Then
                tnode = GetNodeFromGroupItems(sInfo.Form, strSid)
            End If
            If tnode Is Nothing Then
                tnode = GetNodeFromLocalListAll(sInfo.Form, strSid)
            End If
            If tnode Is Nothing Then
                tnode = GetNodeKnown(sInfo, strSid)
            End If
            If tnode Is Nothing Then
                tnode = GetNodeSid(sInfo, strSid)
            End If
            If tnode Is Nothing Then
                tnode = GetNodeUnknown(sInfo, strSid)
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tnode
    End Function
    ''' <summary>
    ''' Returns a clone of the matching entry in sInfo.arrDropDownRightsOwners, so changes made by
    ''' the caller do not reach the drop-down's list.
    ''' </summary>
    Private Shared Function GetNodeFromGroupOwners(ByVal sInfo As FormGetFileSystemAcls.Info, _
    ByVal strSid As String) As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            For Each tn As myTreeNode In sInfo.arrDropDownRightsOwners
                If tn.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    tNode = DirectCast(tn.Clone(), myTreeNode)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tNode
    End Function
    ''' <summary>
    ''' CloneToNode receives the remote SAM checker's computer, which binds the node to that machine
    ''' rather than to a domain.
    ''' </summary>
    Private Shared Function GetNodeFromLocalListFound(ByVal frm As FormSecond, _
    ByVal strSid As String) As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            If Not frm Is Nothing Then
                If Not frm.FormRemoteSam Is Nothing Then
                    If Not frm.FormRemoteSam.myInfo.Checker.IsDomainController Then
                        If Not frm.FormRemoteSam.myInfo.LviewUsers Is Nothing Then
                            For Each lv As myListViewItem In frm.FormRemoteSam.myInfo.LviewUsers.Items
                                If lv.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                                    tNode = lv.CloneToNode(frm.FormRemoteSam.myInfo.Checker.Computer)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tNode
    End Function
    ''' <summary>
    ''' Same as GetNodeFromLocalListFound, but over the loaded group list.
    ''' </summary>
    Private Shared Function GetNodeFromGroupItems(ByVal frm As FormSecond, ByVal strSid As String) As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            If Not frm Is Nothing Then
                If Not frm.FormRemoteSam Is Nothing Then
                    If Not frm.FormRemoteSam.myInfo.Checker.IsDomainController Then
                        If Not frm.FormRemoteSam.myInfo.LviewGroups Is Nothing Then
                            For Each lv As myListViewItem In frm.FormRemoteSam.myInfo.LviewGroups.Items
                                If lv.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                                    tNode = lv.CloneToNode(frm.FormRemoteSam.myInfo.Checker.Computer)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tNode
    End Function
    ''' <summary>
    ''' Asks the remote SAM form for the item and, if one is found, turns it into a node bound to
    ''' that form's computer.
    ''' </summary>
    Private Shared Function GetNodeFromLocalListAll(ByVal frm As FormSecond, ByVal strSid As String) As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            If Not frm Is Nothing Then
                If Not frm.FormRemoteSam Is Nothing Then
                    If Not frm.FormRemoteSam.myInfo.Checker.IsDomainController Then
                        Dim lv As myListViewItem = frm.FormRemoteSam.GetItem(strSid)
                        If Not lv Is Nothing Then
                            tNode = lv.CloneToNode(frm.FormRemoteSam.myInfo.Checker.Computer)
                            Exit Try
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tNode
    End Function
    ''' <summary>
    ''' Makes two passes over the well-known table. On a domain controller it first searches the
    ''' target domain for the SID as a real object; the first hit has the domain name and separator
    ''' put before its text and ends the method through Exit Try. When the target is not a domain
    ''' controller, or no matching entry is found in AD, the second pass builds a node from the
    ''' table entry instead.
    ''' </summary>
    Private Shared Function GetNodeKnown(ByVal sInfo As FormGetFileSystemAcls.Info, ByVal strSid As String) As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            If sInfo.Checker.IsDomainController Then
                For Each ksids As AddKnownSids In Arrs.ArrKnownSids
                    If ksids.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                        Dim adf As New ADFind(sInfo.AddDomain.LdapDom, ksids.ObjCategory, LocalizedStrings.strFrObjectSID, ksids.SID)
                        tNode = adf.FindOneRetNode()
                        If Not tNode Is Nothing Then
                            tNode.Text = sInfo.AddDomain.DomainName & Separators.DomainSeparator & tNode.Text
                            tNode.SID = strSid
                            tNode.IsDoNotOpen = ksids.IsDoNotOpen
                            tNode.ObjCategory = ksids.ObjCategory
                            Exit Try
                        End If
                    End If
                Next
            End If
            For Each ksids As AddKnownSids In Arrs.ArrKnownSids
                If ksids.SID.ToLower(Globalization.CultureInfo.CurrentCulture) = strSid.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    tNode = New myTreeNode(ksids.PopName, String.Empty, ksids.ObjCategory, sInfo.AddDomain)
                    tNode.SID = strSid
                    tNode.IsDoNotOpen = ksids.IsDoNotOpen
                    ' The category given to the constructor is replaced by
                    ' StringTableTwo.Message07. GetNodeSid checks for this same value to leave out
                    ' the domain prefix.
                    tNode.ObjCategory = StringTableTwo.Message07
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tNode
    End Function
    ''' <summary>
    ''' Searches the domain the SID belongs to. The prefix uses the domain of the node that was
    ''' found, not sInfo.AddDomain, so a group "Sales" found in another domain is shown as that
    ''' domain's name plus the separator plus "Sales".
    ''' </summary>
    Private Shared Function GetNodeSid(ByVal sInfo As FormGetFileSystemAcls.Info, ByVal strSid As String) As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            Dim domFound As AddDomain = (New ADDomain).GetDomainFromSid(strSid)
            If Not domFound Is Nothing Then
                Dim addFind As New ADFind(domFound.LdapDom, String.Empty, _
                   LocalizedStrings.strFrObjectSID, strSid, False, False)
                tNode = addFind.FindOneRetNode()
                If Not tNode Is Nothing Then
                    ' Nodes whose category is StringTableTwo.Message07 keep their plain text, with
                    ' no domain prefix.
                    If tNode.ObjCategory <> StringTableTwo.Message07 Then
                        tNode.Text = tNode.AddDomain.DomainName & Separators.DomainSeparator & tNode.Text
                    End If
                    tNode.SID = strSid
                    Exit Try
                End If
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tNode
    End Function
    ''' <summary>
    ''' Placeholder node whose text is the raw SID and whose category is StringTableTwo.Message58,
    ''' attached to sInfo's domain so it still fits into that tree.
    ''' </summary>
    Private Shared Function GetNodeUnknown(ByVal sInfo As FormGetFileSystemAcls.Info, ByVal strSid As String) As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            tNode = New myTreeNode(strSid, String.Empty, _
            StringTableTwo.Message58, sInfo.AddDomain)
            tNode.SID = strSid
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return tNode
    End Function
    ''' <summary>
    ''' Reports whether any node in arrTemp carries the SID, comparing without regard to case. If
    ''' arrTemp is Nothing, or an element is not a myTreeNode, the loop throws, the error form
    ''' appears, and False is returned.
    ''' </summary>
    Public Shared Function GetFromTemp(ByVal strSID As String, ByVal arrTemp As ArrayList) As Boolean
        Dim bFound As Boolean
        Try
            For Each tn As myTreeNode In arrTemp
                If strSID.ToLower(Globalization.CultureInfo.CurrentCulture) = tn.SID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    bFound = True
                    Exit Try
                End If
            Next
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
        Return bFound
    End Function
End Class
''' <summary>
''' Wraps one list view item. Each property getter first calls a helper that fills its backing field
''' only while the field is empty, so the first read does the work and later reads return the cached
''' value. A setter that stores a non-empty value therefore overrides the derived one. A value left
''' empty is looked up again on every read.
''' </summary>
Public Class GetVar
    Private lviewItem As myListViewItem
    Private _SamAccountName As String = String.Empty
    Private _UserLogonName As String = String.Empty
    Private _Suffix As String = String.Empty
    Private _UserPrincipalName As String = String.Empty
    Private _GroupType As String = String.Empty
    Private _Members As String = String.Empty
    Private _MemberOf As String = String.Empty
    Public Sub New(ByVal lItem As myListViewItem)
        Me.lviewItem = lItem
    End Sub
    ''' <summary>
    ''' Maps a localized attribute name to the matching property, which triggers that property's
    ''' lazy fill. Names outside the listed ones return String.Empty.
    ''' </summary>
    Public Function getIdentifier(ByVal strIdentifier As String) As String
        Dim strRet As String = String.Empty
        Select Case strIdentifier
            Case LocalizedStrings.strFrSamAccountName
                strRet = Me.SamAccountName
            Case LocalizedStrings.strFrUserPrincipalName
                strRet = Me.UserPrincipalName
            Case LocalizedStrings.strFrUserLogonName
                strRet = Me.UserLogonName
            Case LocalizedStrings.strFrUserLogonNameSuffix
                strRet = Me.Suffix
            Case LocalizedStrings.strFrGroupType
                strRet = Me.GroupType
            Case LocalizedStrings.strFrAdMembers
                strRet = Me.Members
            Case LocalizedStrings.strFrAdMemberOf
                strRet = Me.MemberOf
        End Select
        Return strRet
    End Function
    Public Property SamAccountName() As String
        Get
            GetSam()
            Return _SamAccountName
        End Get
        Set(ByVal value As String)
            _SamAccountName = value
        End Set
    End Property
    Public Property GroupType() As String
        Get
            GetGroupType()
            Return _GroupType
        End Get
        Set(ByVal value As String)
            _GroupType = value
        End Set
    End Property
    Public Property Members() As String
        Get
            GetMembers()
            Return _Members
        End Get
        Set(ByVal value As String)
            _Members = value
        End Set
    End Property
    Public Property MemberOf() As String
        Get
            GetMemberOf()
            Return _MemberOf
        End Get
        Set(ByVal value As String)
            _MemberOf = value
        End Set
    End Property
    Public Property UserLogonName() As String
        Get
            GetUser()
            Return _UserLogonName
        End Get
        Set(ByVal value As String)
            _UserLogonName = value
        End Set
    End Property
    Public Property Suffix() As String
        Get
            GetUser()
            Return _Suffix
        End Get
        Set(ByVal value As String)
            _Suffix = value
        End Set
    End Property
    Public Property UserPrincipalName() As String
        Get
            GetUser()
            Return _UserPrincipalName
        End Get
        Set(ByVal value As String)
            _UserPrincipalName = value
        End Set
    End Property
    ''' <summary>
    ''' Applies only to users, computers and groups. Falls back from the stored attribute to the
    ''' item's text, and for computers adds Separators.ComputerSuffix, so a computer with text
    ''' "PC01" and no stored value becomes "PC01" plus that suffix.
    ''' </summary>
    Private Sub GetSam()
        If Not (Me.lviewItem.IsUser Or Me.lviewItem.IsComputer _
        Or Me.lviewItem.IsGroup) Then
            Exit Sub
        End If
        If _SamAccountName <> String.Empty Then Exit Sub
        _SamAccountName = Me.lviewItem.GetValue(LocalizedStrings.strFrSamAccountName)
        If _SamAccountName <> String.Empty Then Exit Sub
        _SamAccountName = Me.lviewItem.Text
        If Not Me.lviewItem.IsComputer Then Exit Sub
        _SamAccountName = Me.lviewItem.Text & Separators.ComputerSuffix
    End Sub
    ''' <summary>
    ''' Only groups get a type. A group with no stored value gets the global security group string,
    ''' so the property is never empty for a group.
    ''' </summary>
    Private Sub GetGroupType()
        If Not Me.lviewItem.IsGroup Then Exit Sub
        If _GroupType <> String.Empty Then Exit Sub
        _GroupType = Me.lviewItem.GetValue(LocalizedStrings.strFrGroupType)
        If _GroupType <> String.Empty Then Exit Sub
        _GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal
    End Sub
    ''' <summary>
    ''' Only groups have members. An item with no stored members stays empty, so each read queries
    ''' the item again.
    ''' </summary>
    Private Sub GetMembers()
        If Not Me.lviewItem.IsGroup Then Exit Sub
        If _Members <> String.Empty Then Exit Sub
        _Members = Me.lviewItem.GetValue(LocalizedStrings.strFrAdMembers)
        If _Members <> String.Empty Then Exit Sub
        _Members = String.Empty
    End Sub
    ''' <summary>
    ''' Unlike the other helpers, this runs for every kind of item. With no stored value, a user
    ''' defaults to its domain's DomainUsers name and a computer to its domain's DomainComputers
    ''' name; any other item stays empty.
    ''' </summary>
    Private Sub GetMemberOf()
        If _MemberOf <> String.Empty Then Exit Sub
        _MemberOf = Me.lviewItem.GetValue(LocalizedStrings.strFrAdMemberOf)
        If _MemberOf <> String.Empty Then Exit Sub
        _MemberOf = String.Empty
        If Me.lviewItem.IsUser Then
            _MemberOf = Me.lviewItem.AddDomain.DomainUsers.DomainPlusName
        ElseIf Me.lviewItem.IsComputer Then
            _MemberOf = Me.lviewItem.AddDomain.DomainComputers.DomainPlusName
        End If
    End Sub
    ''' <summary>
    ''' The order is required. The UPN is read first; if it exists, GetSufixUserName splits it into
    ''' logon name and suffix, and GetUserSuffix then exits. Only when no UPN exists does
    ''' GetUserSuffix build one from the logon name and suffix.
    ''' </summary>
    Private Sub GetUser()
        If Not Me.lviewItem.IsUser Then Exit Sub
        GetUserPrincipalName()
        GetSufixUserName()
        GetUserSuffix()
    End Sub
    Private Sub GetUserPrincipalName()
        If _UserPrincipalName <> String.Empty Then Exit Sub
        _UserPrincipalName = Me.lviewItem.GetValue(LocalizedStrings.strFrUserPrincipalName)
        ' The "not set" display label counts as missing, so it is never split into a logon name
        ' and suffix.
        If _UserPrincipalName = Labels.NotSetText Then _UserPrincipalName = String.Empty
    End Sub
    ''' <summary>
    ''' With separator S, a UPN of "a" S "b" gives the logon name "a" and the suffix S "b". Anything
    ''' after a second separator is dropped. Without a separator, only the logon name is set and
    ''' _Suffix keeps its earlier value.
    ''' </summary>
    Private Sub GetSufixUserName()
        If _UserPrincipalName = String.Empty Then Exit Sub
        Dim arr As String() = Split(_UserPrincipalName, Separators.ScopeSplt)
        _UserLogonName = arr(0)
        If arr.Length > 1 Then
            _Suffix = Separators.ScopeSplt & Split(_UserPrincipalName, Separators.ScopeSplt)(1)
        End If
    End Sub
    ''' <summary>
    ''' Runs only when the item had no usable UPN. It builds one by joining the logon name and the
    ''' suffix, each of which falls back as described below.
    ''' </summary>
    Private Sub GetUserSuffix()
        If _UserPrincipalName <> String.Empty Then Exit Sub
        GetSuffix()
        GetLogonName()
        _UserPrincipalName = _UserLogonName & _Suffix
    End Sub
    ''' <summary>
    ''' Uses the stored logon name attribute if there is one, and otherwise the item's display text.
    ''' </summary>
    Private Sub GetLogonName()
        If _UserLogonName <> String.Empty Then Exit Sub
        _UserLogonName = Me.lviewItem.GetValue(LocalizedStrings.strFrUserLogonName)
        If _UserLogonName <> String.Empty Then Exit Sub
        _UserLogonName = Me.lviewItem.Text
    End Sub
    ''' <summary>
    ''' Without a stored suffix attribute, this uses the first UPN suffix listed for the item's own
    ''' domain.
    ''' </summary>
    Private Sub GetSuffix()
        If _Suffix <> String.Empty Then Exit Sub
        _Suffix = Me.lviewItem.GetValue(LocalizedStrings.strFrUserLogonNameSuffix)
        If _Suffix <> String.Empty Then Exit Sub
        _Suffix = Me.lviewItem.AddDomain.arrUPNSuffixes(0).ToString
    End Sub
End Class
End Namespace

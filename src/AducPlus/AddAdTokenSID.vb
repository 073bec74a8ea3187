' Represents one SID gathered for a token view, found either through a distinguished name, by
' resolving a raw SID, or from a well-known SID entry. Directory data is read lazily through one
' ADEntry, which opens on first use and stays open until Close. Each cached value is fetched only
' while the object is alive, that is, while it has a non-empty DisName. Parent links an entry to
' the one it was reached from, and Origin and ConvertFromFPS use that link. Several Boolean
' properties latch: once they turn True they stay True.
Imports Localization
Namespace AducPlus
Public Class AddAdTokenSID
    Public DisName As String = String.Empty
    Public SID As String = String.Empty
    Public IsFromSidHistory As Boolean
    Public IsFromDomain As Boolean
    Public IsKnowSid As Boolean
    Public Parent As AddAdTokenSID
    Public AddKnownSid As AddKnownSids

    Private strGroupType As String
    Private strAdName As String
    Private arrMemberOf As ArrayList
    Private arrSIDHis As ArrayList
    Private IsAliveNow As Boolean
    Private myItem As myListViewItem
    Private IsFps As Boolean
    Private strObjectCategory As String
    Private strDomainSamAccountName As String
    Private myOrigin As String
    Private myADEntry As ADEntry
    Private myDom As AddDomain
    Private IsUsr As Boolean
    Private IsCmp As Boolean
    ''' <summary>
    ''' Set on the first SearchDomain read so the SID-to-domain lookup runs at most once.
    ''' </summary>
    Private myTryToFindDomain As Boolean
    Private myIsSecurityGroup As Boolean
    Private myIsDistributionGroup As Boolean

    ''' <summary>
    ''' The SID is read from the entry's objectSID attribute. This works only because DisName is
    ''' assigned first, since the ADEntry property opens an entry only once DisName is non-empty.
    ''' </summary>
    Public Sub New(ByVal strDisName As String)
        Me.DisName = strDisName
        Me.IsFromDomain = True
        Me.SID = ADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
    End Sub
    ''' <summary>
    ''' A supplied memberOf list is kept, so MemberOf returns it instead of reading the directory.
    ''' </summary>
    Public Sub New(ByVal strDisName As String, ByVal sArrMemberOf As ArrayList)
        Me.DisName = strDisName
        Me.arrMemberOf = sArrMemberOf
        Me.IsFromDomain = True
        Me.SID = ADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
    End Sub
    Public Sub New(ByVal strDisName As String, ByVal sParent As AddAdTokenSID)
        Me.Parent = sParent
        Me.DisName = strDisName
        Me.IsFromDomain = True
        Me.SID = ADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
    End Sub
    ''' <summary>
    ''' Lets the caller mark the entry as not from the domain, while the SID is still read from the
    ''' directory.
    ''' </summary>
    Public Sub New(ByVal strDisName As String, ByVal sParent As AddAdTokenSID, ByVal sIsFromDomain As Boolean)
        Me.Parent = sParent
        Me.DisName = strDisName
        Me.IsFromDomain = sIsFromDomain
        Me.SID = ADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
    End Sub
    ''' <summary>
    ''' Resolves DisName by searching the domain that owns the SID for an object with that
    ''' objectSID. If no domain is found, the constructor stops early and DisName stays empty. The
    ''' entry is then not alive and later shows as an unresolved SID.
    ''' </summary>
    Public Sub New(ByVal sParent As AddAdTokenSID, ByVal strSID As String)
        Me.Parent = sParent
        Me.SID = strSID
        Me.IsFromDomain = True
        If SearchDomain Is Nothing Then Exit Sub
        Me.DisName = New ADFind(SearchDomain.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, strSID).FindOneRetAttrToString(LocalizedStrings.strFrDistinguishedName)
    End Sub
    ''' <summary>
    ''' Does the same lookup as the previous constructor, but IsFromDomain is not set here and keeps
    ''' its default of False.
    ''' </summary>
    Public Sub New(ByVal sParent As AddAdTokenSID, ByVal strSID As String, ByVal sIsFromSidHistory As Boolean)
        Me.Parent = sParent
        Me.SID = strSID
        Me.IsFromSidHistory = sIsFromSidHistory
        If SearchDomain Is Nothing Then Exit Sub
        Me.DisName = New ADFind(SearchDomain.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, strSID).FindOneRetAttrToString(LocalizedStrings.strFrDistinguishedName)
    End Sub
    ''' <summary>
    ''' Builds an entry for a well-known SID with an empty DisName, so the entry is never alive.
    ''' AdName is set directly so its getter returns that value without reading the directory.
    ''' </summary>
    Public Sub New(ByVal sAddKnownSid As AddKnownSids, ByVal sParent As AddAdTokenSID, ByVal sIsFromDomain As Boolean)
        Me.AddKnownSid = sAddKnownSid
        Me.Parent = sParent
        Me.IsFromDomain = sIsFromDomain
        Me.DisName = String.Empty
        Me.SID = sAddKnownSid.SID
        Me.AdName = sAddKnownSid.PopName
        Me.IsKnowSid = True
    End Sub
    ''' <summary>
    ''' Closes the cached directory connection, and the next ADEntry read opens a new one. A second
    ''' Close does nothing because of the Nothing check.
    ''' </summary>
    Public Sub Close()
        If myADEntry Is Nothing Then Exit Sub
        myADEntry.DoCloseConn()
        myADEntry = Nothing
    End Sub

    ''' <summary>
    ''' Returns Nothing while the entry is not alive, which is why the lazy properties below check
    ''' IsAlive before using it.
    ''' </summary>
    Public ReadOnly Property ADEntry As ADEntry
        Get
            If myADEntry Is Nothing AndAlso IsAlive Then myADEntry = New ADEntry(AdsPath, True)
            Return myADEntry
        End Get
    End Property
    Public ReadOnly Property GroupType As String
        Get
            ' Stays Nothing while the entry is not alive, and the read is tried again on each
            ' call.
            If strGroupType Is Nothing AndAlso IsAlive Then strGroupType = ADEntry.RetAttrToString(LocalizedStrings.strFrGroupType)
            Return strGroupType
        End Get
    End Property
    Public ReadOnly Property IsSecurityGroup As Boolean
        Get
            ' A match against any of the three localized security group type strings sets a flag
            ' that is never cleared. The answer can therefore change from False to True but never
            ' back.
            If GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal Or GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Or GroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Then myIsSecurityGroup = True
            Return myIsSecurityGroup
        End Get
    End Property
    Public ReadOnly Property IsDistributionGroup As Boolean
        Get
            ' Uses the same latching test as IsSecurityGroup, here against the three distribution
            ' group type strings.
            If GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal Or GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Or GroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal Then myIsDistributionGroup = True
            Return myIsDistributionGroup
        End Get
    End Property
    Public ReadOnly Property ObjCategory As String
        Get
            If strObjectCategory Is Nothing AndAlso IsAlive Then strObjectCategory = ADEntry.RetObjCategory
            Return strObjectCategory
        End Get
    End Property
    Public ReadOnly Property MemberOf As ArrayList
        Get
            ' A list given to the constructor takes priority, and otherwise memberOf is read once
            ' from the live entry.
            If arrMemberOf Is Nothing AndAlso IsAlive Then arrMemberOf = ADEntry.RetAttrToArray(LocalizedStrings.strFrAdMemberOf, True)
            Return arrMemberOf
        End Get
    End Property
    Public ReadOnly Property DomainSamAccountName As String
        Get
            If strDomainSamAccountName Is Nothing AndAlso IsAlive Then strDomainSamAccountName = New ADDomain().GetDomainFromPath(AdsPath).DomainName + Separators.strBackslash + ADEntry.RetAttrToString(LocalizedStrings.strFrSamAccountName)
            Return strDomainSamAccountName
        End Get
    End Property
    Public Property AdName() As String
        Get
            ' Well-known SID entries set strAdName in their constructor, so for them this getter
            ' returns that value without reading the directory.
            If strAdName Is Nothing Then strAdName = ADEntry.RetAttrToString(LocalizedStrings.strFrAdName)
            Return (strAdName)
        End Get
        Set(ByVal Value As String)
            strAdName = Value
        End Set
    End Property
    Public ReadOnly Property arrSIDhistory() As ArrayList
        Get
            ' Each sIDHistory value arrives as a byte array and is converted to its octet string
            ' form, giving one string per history entry.
            If arrSIDHis Is Nothing AndAlso IsAlive Then
                arrSIDHis = New ArrayList
                For Each myByte As Byte() In ADEntry.RetAttrToArray(LocalizedStrings.strFrSIDHistory, True)
                    arrSIDHis.Add(Helpers.ConversionsHelper.ConvertToOctetString(myByte))
                Next
            End If
            Return arrSIDHis
        End Get
    End Property
    Public ReadOnly Property lItem As myListViewItem
        Get
            ' The item is built once, either from the live entry or, for an unresolved SID, as a
            ' placeholder labelled with the SID and the Message58 text.
            If myItem Is Nothing Then
                If IsAlive Then
                    myItem = ADEntry.RetItem
                Else
                    myItem = New myListViewItem(SID, String.Empty, StringTableTwo.Message58, Nothing)
                End If
            End If
            ' The origin flags are copied on every read, so changes to IsFromDomain or
            ' IsFromSidHistory made after the item was built still reach it.
            myItem.IsFromDomain = IsFromDomain
            myItem.IsFromSidHistory = IsFromSidHistory
            Return myItem
        End Get

    End Property
    ''' <summary>
    ''' Unlike lItem, this builds a new item for the given list view on every call and replaces the
    ''' cached one. Live entries come from ADListView. Well-known SIDs get their popular name,
    ''' NtAuthorityName as the canonical name, and IsDoNotOpen. Any other SID gets a placeholder
    ''' named by the SID.
    ''' </summary>
    Default Public ReadOnly Property lItemInListView(ByVal sListView As myListView) As myListViewItem
        Get
            If IsAlive Then
                myItem = New ADListView(AdsPath, sListView).RetItem
            ElseIf IsKnowSid Then
                myItem = New myListViewItem(AddKnownSid.PopName, String.Empty, AddKnownSid.ObjCategory, Nothing)
                myItem.IsDoNotOpen = True
                myItem.AddEmpySubItems(sListView)
                myItem.SetValue(LocalizedStrings.strFrObjectSID, SID)
                myItem.SetValue(LocalizedStrings.strFrCanonicalName, StringResources2.NtAuthorityName)
            Else
                myItem = New myListViewItem(SID, String.Empty, StringTableTwo.Message58, Nothing)
                myItem.AddEmpySubItems(sListView)
                myItem.SetValue(LocalizedStrings.strFrObjectSID, SID)
            End If
            ' Every variant writes Origin into the token parent column.
            myItem.SetValue(LocalizedStrings.strFrTokenParent, Origin)
            myItem.IsFromDomain = IsFromDomain
            myItem.IsFromSidHistory = IsFromSidHistory
            Return myItem
        End Get

    End Property
    Public ReadOnly Property AdsPath As String
        Get
            ' Recomputed from DisName on each call rather than cached.
            Return New ADDomain().GetAdsPathFromDistName(DisName)
        End Get
    End Property
    Public ReadOnly Property IsForeignSecurityPrincipal() As Boolean
        Get
            ' Becomes True only when the category equals Message07 and the entry is alive, and
            ' then stays True.
            If ObjCategory = StringTableTwo.Message07 AndAlso IsAlive Then IsFps = True
            Return IsFps
        End Get
    End Property
    Public ReadOnly Property IsAlive() As Boolean
        Get
            ' Latches: once a non-empty DisName has been seen, the entry counts as alive even if
            ' DisName is later cleared.
            If DisName <> String.Empty Then IsAliveNow = True
            Return IsAliveNow
        End Get
    End Property
    Public ReadOnly Property Origin() As String
        Get
            ' A root entry reports its own domain and account name, while a child reports its
            ' direct parent's. The value is computed once and then kept.
            If myOrigin Is Nothing Then
                If Parent Is Nothing Then
                    myOrigin = DomainSamAccountName
                Else
                    myOrigin = Parent.DomainSamAccountName
                End If
            End If
            Return myOrigin
        End Get
    End Property


    ''' <summary>
    ''' For a foreign security principal, AdName is treated as a SID: its domain is found and
    ''' searched for an object with that objectSID. When a match is found, a new entry for that
    ''' object is returned with Me as its parent. In every other case, including no domain or no
    ''' match, Me itself is returned.
    ''' </summary>
    Public ReadOnly Property ConvertFromFPS As AddAdTokenSID
        Get
            Dim myReturn As AddAdTokenSID = Me
            If IsForeignSecurityPrincipal Then
                Dim myDom As AddDomain = New ADDomain().GetDomainFromSid(AdName)
                If Not myDom Is Nothing Then
                    Dim myDisName As String = New ADFind(myDom.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, AdName).FindOneRetAttrToString(LocalizedStrings.strFrDistinguishedName)
                    If myDisName <> String.Empty Then
                        myReturn = New AddAdTokenSID(myDisName, Me)
                    End If
                End If
            End If
            Return myReturn
        End Get
    End Property
    Public ReadOnly Property IsUser As Boolean
        Get
            ' Latches True once the category equals Message02, and a Nothing category leaves it
            ' False.
            If Not ObjCategory Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then IsUsr = True
            Return IsUsr
        End Get
    End Property
    Public ReadOnly Property IsComputer As Boolean
        Get
            ' Latches True once the category equals Message04, and a Nothing category leaves it
            ' False.
            If Not ObjCategory Is Nothing AndAlso ObjCategory = StringTableTwo.Message04 Then IsCmp = True
            Return IsCmp
        End Get
    End Property
    Public ReadOnly Property SearchDomain As AddDomain
        Get
            ' A failed lookup stores Nothing and is not tried again. The SID constructors rely on
            ' that Nothing result to skip their search.
            If Not myTryToFindDomain Then
                myTryToFindDomain = True
                If myDom Is Nothing Then
                    myDom = New ADDomain().GetDomainFromSid(SID)
                End If
            End If
            Return myDom
        End Get
    End Property
End Class
End Namespace

' Represents one node in a tree of group members, identified by distinguished name and linked to
' the node it was found under through Parent. Every directory-backed property goes through a
' single ADEntry opened lazily from AdsPath, and most of them cache their first result. Close
' releases that entry, and a later uncached read opens a new one. ConvertFromFPS swaps a foreign
' security principal for the real object in its home domain, with the original node as Parent.
Imports Localization

Namespace AducPlus
 Public Class AddMember
     Public DisName As String
     Public Parent As AddMember
     Public Sub New(ByVal strDisName As String, ByVal sParent As AddMember)
         DisName = strDisName
         Parent = sParent
     End Sub

     ''' <summary>
     ''' Passing arrMembers presets Members, so the member attribute is never read from the
     ''' directory for this node.
     ''' </summary>
     Public Sub New(ByVal strDisName As String, ByVal arrMembers As ArrayList, ByVal sParent As AddMember)
         DisName = strDisName
         m_Members = arrMembers
         Parent = sParent
     End Sub

     ''' <summary>
     ''' Does nothing when no entry is open. Afterwards any property not yet cached reopens a
     ''' connection, so call it once the values needed have been read.
     ''' </summary>
     Public Sub Close()
         If m_ADEntry Is Nothing Then Exit Sub
         m_ADEntry.DoCloseConn()
         m_ADEntry = Nothing
     End Sub

     Private m_ADEntry As ADEntry
     Public ReadOnly Property ADEntry() As ADEntry
         Get
             ' Each instance holds at most one open entry, shared by every property below.
             If m_ADEntry Is Nothing Then m_ADEntry = New ADEntry(AdsPath, True)
             Return m_ADEntry
         End Get
     End Property

     Private m_SID As String
     Public ReadOnly Property SID() As String
         Get
             If m_SID Is Nothing Then m_SID = ADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
             Return m_SID
         End Get
     End Property

     Private m_GroupType As String
     Public ReadOnly Property GroupType() As String
         Get
             If m_GroupType Is Nothing Then m_GroupType = ADEntry.RetAttrToString(LocalizedStrings.strFrGroupType)
             Return m_GroupType
         End Get
     End Property

     Private m_ObjCategory As String
     Public ReadOnly Property ObjCategory() As String
         Get
             If m_ObjCategory Is Nothing Then m_ObjCategory = ADEntry.RetObjCategory
             Return m_ObjCategory
         End Get
     End Property

     Private m_AdName As String
     Public ReadOnly Property AdName() As String
         Get
             If m_AdName Is Nothing Then m_AdName = ADEntry.RetAttrToString(LocalizedStrings.strFrAdName)
             Return m_AdName
         End Get
     End Property

     Private m_DomainSamAccountName As String
     Public ReadOnly Property DomainSamAccountName() As String
         Get
             ' Resolves the domain from AdsPath and puts its name and Separators.iyw in front of
             ' the account name attribute read from the entry.
             If m_DomainSamAccountName Is Nothing Then m_DomainSamAccountName = New ADDomain().GetDomainFromPath(AdsPath).DomainName & Separators.iyw & ADEntry.RetAttrToString(LocalizedStrings.strFrSamAccountName)
             Return m_DomainSamAccountName
         End Get
     End Property

     Private m_Members As ArrayList
     Public ReadOnly Property Members() As ArrayList
         Get
             ' Either preset by the second constructor or read once from the entry's member
             ' attribute.
             If m_Members Is Nothing Then m_Members = ADEntry.RetAttrToArray(LocalizedStrings.strFrAdMembers, True)
             Return m_Members
         End Get
     End Property

     Private m_IsGroup As Boolean
     Public ReadOnly Property IsGroup() As Boolean
         Get
             ' The flag only ever changes from False to True, and ObjCategory is cached, so reads
             ' after the first make no directory call.
             If ObjCategory = StringTableTwo.Message03 Then m_IsGroup = True
             Return m_IsGroup
         End Get
     End Property

     Private m_IsUser As Boolean
     Public ReadOnly Property IsUser() As Boolean
         Get
             If ObjCategory = StringTableTwo.Message02 Then m_IsUser = True
             Return m_IsUser
         End Get
     End Property

     Private m_IsForeignSecurityPrincipal As Boolean
     Public ReadOnly Property IsForeignSecurityPrincipal() As Boolean
         Get
             If ObjCategory = StringTableTwo.Message07 Then m_IsForeignSecurityPrincipal = True
             Return m_IsForeignSecurityPrincipal
         End Get
     End Property

     Private m_IsEnabled As Boolean
     Public ReadOnly Property IsEnabled() As Boolean
         Get
             ' For categories Message02 and Message04, the disabled attribute is read on every
             ' call and inverted; CBool throws if that text, for example an empty string, cannot
             ' be converted. Every other category counts as enabled.
             If ObjCategory = StringTableTwo.Message02 Or ObjCategory = StringTableTwo.Message04 Then
                 m_IsEnabled = Not CBool(ADEntry.RetAttrToString(LocalizedStrings.strFrAdAccountisdisabled))
             Else
                 m_IsEnabled = True
             End If
             Return m_IsEnabled
         End Get
     End Property

     Public ReadOnly Property AdsPath() As String
         Get
             ' Recomputed from DisName through a new ADDomain on each read.
             Return New ADDomain().GetAdsPathFromDistName(DisName)
         End Get
     End Property

     Private m_lItem As myListViewItem
     Public ReadOnly Property lItem() As myListViewItem
         Get
             ' Cached on first read. The indexed property below overwrites this cache each time it
             ' runs.
             If m_lItem Is Nothing Then m_lItem = ADEntry.RetItem
             Return m_lItem
         End Get
     End Property

     Default Public ReadOnly Property lItemInListView(ByVal sListView As myListView) As myListViewItem
         Get
             ' Builds the item for the given list view on every read and stores it in m_lItem, so
             ' a later lItem read returns this item.
             m_lItem = New ADListView(AdsPath, sListView).RetItem
             Return m_lItem
         End Get
     End Property

     'Dit is een waarde-appeltje (betreft enkel evaluatie van Domain Local groepen met InFr/NotInFr domeinen:
     Public ReadOnly Property ConvertFromFPS() As AddMember
         Get
             ' Returns Me unless the member is a foreign security principal whose name, used as a
             ' SID, resolves to a known domain and to an object in it. Only then is a new
             ' AddMember for that object returned, with this node as its Parent. Each read repeats
             ' the lookups and creates a new instance.
             ConvertFromFPS = Me
             If IsForeignSecurityPrincipal Then
                 Dim sAddDomain As AddDomain = New ADDomain().GetDomainFromSid(AdName)
                 If sAddDomain IsNot Nothing Then
                     Dim strDisName As String = New ADFind(sAddDomain.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, AdName).FindOneRetAttrToString(LocalizedStrings.strFrDistinguishedName)
                     ' An empty distinguished name from the search keeps Me as the result.
                     If strDisName <> String.Empty Then Return New AddMember(strDisName, Me)
                 End If
             End If
         End Get
     End Property


 End Class
End Namespace

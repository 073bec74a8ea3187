' Resolves a group from a domain and a primary group token. It joins the token to the domain SID,
' searches that domain with ADFind for the matching SID to get the AdsPath, and reads the
' distinguished name and name from the entry it finds. Every lookup happens in the constructor. If
' a step throws, ErrControl reports the error and any field not yet assigned stays Nothing.
Imports Localization

Namespace AducPlus
 Public Class AddKnownGroup
     Public Sub New(ByVal sAddDomain As AddDomain, ByVal strPrimGroupToken As String)
         Try
             m_PrimaryGroupToken = strPrimGroupToken
             m_SID = sAddDomain.SID & Separators.a & strPrimGroupToken
             m_AdsPath = New ADFind(sAddDomain.LdapDom, StringTableTwo.Message03, LocalizedStrings.strFrObjectSID, m_SID).FindOneRetAttrToString(LocalizedStrings.strFrADLocation)
             ' The entry is opened only to read two attributes and is closed right after; an
             ' exception between opening and closing skips DoCloseConn.
             Dim myADEntry As ADEntry = New ADEntry(m_AdsPath, True)
             m_DistinguishedName = myADEntry.RetAttrToString(LocalizedStrings.strFrDistinguishedName)
             m_Name = myADEntry.RetAttrToString(LocalizedStrings.strFrAdName)
             myADEntry.DoCloseConn()
             m_DomainPlusName = sAddDomain.DomainName & Separators.iyw & m_Name
         Catch ex As Exception
             ' The error is reported instead of rethrown, so the caller still receives an object
             ' whose later fields may be Nothing.
             Dim myErrControl As ErrControl = New ErrControl(ex)
             myErrControl.FormErCon()
         End Try
     End Sub

     Private m_SID As String
     Public Property SID() As String
         Get
             Return m_SID
         End Get
         Set(ByVal value As String)
             m_SID = value
         End Set
     End Property

     Private m_Name As String
     Public Property Name() As String
         Get
             Return m_Name
         End Get
         Set(ByVal value As String)
             m_Name = value
         End Set
     End Property

     Private m_DomainPlusName As String
     Public Property DomainPlusName() As String
         Get
             Return m_DomainPlusName
         End Get
         Set(ByVal value As String)
             m_DomainPlusName = value
         End Set
     End Property

     Private m_AdsPath As String
     Public Property AdsPath() As String
         Get
             Return m_AdsPath
         End Get
         Set(ByVal value As String)
             m_AdsPath = value
         End Set
     End Property

     Private m_DistinguishedName As String
     Public Property DistinguishedName() As String
         Get
             Return m_DistinguishedName
         End Get
         Set(ByVal value As String)
             m_DistinguishedName = value
         End Set
     End Property

     Private m_PrimaryGroupToken As String
     Public Property PrimaryGroupToken() As String
         Get
             Return m_PrimaryGroupToken
         End Get
         Set(ByVal value As String)
             m_PrimaryGroupToken = value
         End Set
     End Property

     Private m_AsItem As myListViewItem
     Public Property AsItem() As myListViewItem
         Get
             ' Builds a new list item from the directory on every read, so any value set through
             ' the setter is ignored by the getter.
             m_AsItem = New ADEntry(AdsPath).RetItem
             Return m_AsItem
         End Get
         Set(ByVal value As myListViewItem)
             m_AsItem = value
         End Set
     End Property


 End Class
End Namespace

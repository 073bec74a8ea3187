' Holds the description of one known SID: the SID, its name, a display name, an object category,
' an optional domain and two flags. The three constructors fill progressively more fields, and any
' field left out is Nothing for the domain or False for the flags. RetArray returns a new instance
' with the same values. ToString joins all seven values with Separators.iyv into one string.
Imports Localization

Namespace AducPlus
 Public Class AddKnownSids
     Private m_SID As String
     Private m_Name As String
     Private m_PopName As String
     Private m_ObjCategory As String
     Private m_Domain As String
     Private m_IsDoNotOpen As Boolean
     Private m_IsDomainController As Boolean

     ''' <summary>
     ''' Domain stays Nothing and both flags stay False.
     ''' </summary>
     Public Sub New(ByVal strSID As String, ByVal strName As String, ByVal strPopName As String, ByVal strObjCategory As String)
         m_SID = strSID
         m_Name = strName
         m_PopName = strPopName
         m_ObjCategory = strObjCategory
     End Sub

     ''' <summary>
     ''' Adds only IsDoNotOpen; Domain stays Nothing and IsDomainController stays False.
     ''' </summary>
     Public Sub New(ByVal strSID As String, ByVal strName As String, ByVal strPopName As String, ByVal strObjCategory As String, ByVal sBoolIsDoNotOpen As Boolean)
         m_SID = strSID
         m_Name = strName
         m_PopName = strPopName
         m_ObjCategory = strObjCategory
         m_IsDoNotOpen = sBoolIsDoNotOpen
     End Sub

     Public Sub New(ByVal strSID As String, ByVal strName As String, ByVal strPopName As String, ByVal sObjCategory As String, ByVal strDomain As String, _
                    ByVal sBoolIsDoNotOpen As Boolean, ByVal sBoolIsDomainController As Boolean)
         m_SID = strSID
         m_Name = strName
         m_PopName = strPopName
         m_ObjCategory = sObjCategory
         m_Domain = strDomain
         m_IsDoNotOpen = sBoolIsDoNotOpen
         m_IsDomainController = sBoolIsDomainController
     End Sub

     Public Property SID() As String
         Get
             Return m_SID
         End Get
         Set(ByVal value As String)
             m_SID = value
         End Set
     End Property

     Public Property Name() As String
         Get
             Return m_Name
         End Get
         Set(ByVal value As String)
             m_Name = value
         End Set
     End Property

     Public Property PopName() As String
         Get
             Return m_PopName
         End Get
         Set(ByVal value As String)
             m_PopName = value
         End Set
     End Property

     Public Property ObjCategory() As String
         Get
             Return m_ObjCategory
         End Get
         Set(ByVal value As String)
             m_ObjCategory = value
         End Set
     End Property

     Public Property Domain() As String
         Get
             Return m_Domain
         End Get
         Set(ByVal value As String)
             m_Domain = value
         End Set
     End Property

     Public Property IsDoNotOpen() As Boolean
         Get
             Return m_IsDoNotOpen
         End Get
         Set(ByVal value As Boolean)
             m_IsDoNotOpen = value
         End Set
     End Property

     Public Property IsDomainController() As Boolean
         Get
             Return m_IsDomainController
         End Get
         Set(ByVal value As Boolean)
             m_IsDomainController = value
         End Set
     End Property

     ''' <summary>
     ''' Declared without a return type, so callers receive an Object holding a new AddKnownSids
     ''' built from the current property values.
     ''' </summary>
     Public Function RetArray()
         Return New AddKnownSids(SID, Name, PopName, ObjCategory, Domain, IsDoNotOpen, IsDomainController)
     End Function

     Public Overrides Function ToString() As String
         ' Booleans render as True or False, and a Nothing Domain becomes an empty field. The
         ' result therefore always has six separators, unless a value itself contains
         ' Separators.iyv.
         Return SID & Separators.iyv & Name & Separators.iyv & PopName & Separators.iyv & ObjCategory & Separators.iyv & Domain & Separators.iyv & IsDoNotOpen & Separators.iyv & IsDomainController
     End Function
 End Class
End Namespace

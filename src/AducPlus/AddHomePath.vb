' Describes one home or profile folder path together with a count of how many times it occurs, and
' derives display text and a server name from it. Path drops the last separator-delimited segment
' of a path that starts with the UNC prefix. ShowText builds a singular or plural occurrence
' message from Path and Occurs. Computer asks a lazily created GetUNCprops for the server. Path
' and Computer are recomputed on each read, but only for UNC-prefixed paths; for other paths they
' keep whatever was last set, or the empty string.
Imports Localization

Namespace AducPlus
 Public Class AddHomePath
     Private m_FullPath As String
     Private m_Path As String
     Private m_ShowText As String
     Private m_Computer As String
     Private m_SamAccountName As String
     Private m_AdsPath As String
     ''' <summary>
     ''' Starts at 1, and ShowText uses the singular message only when it is exactly 1, so 0 also
     ''' gets the plural form.
     ''' </summary>
     Public Occurs As Integer = 1
     Public IsHome As Boolean
     Public IsProfile As Boolean

     Public Sub New(ByVal strFullPath As String, ByVal sIsHome As Boolean, ByVal sIsProfile As Boolean)
         m_FullPath = strFullPath
         IsHome = sIsHome
         IsProfile = sIsProfile
     End Sub

     ''' <summary>
     ''' The account name and AdsPath are only handed on to GetUNCprops; the shorter constructor
     ''' leaves both Nothing.
     ''' </summary>
     Public Sub New(ByVal strFullPath As String, ByVal sIsHome As Boolean, ByVal sIsProfile As Boolean, ByVal sSamAccountName As String, ByVal sAdsPath As String)
         m_FullPath = strFullPath
         IsHome = sIsHome
         IsProfile = sIsProfile
         m_SamAccountName = sSamAccountName
         m_AdsPath = sAdsPath
     End Sub

     Public Property FullPath() As String
         Get
             ' Never returns Nothing, so the StartsWith calls in SetPath and SetComputer need no
             ' null check.
             If m_FullPath Is Nothing Then
                 m_FullPath = String.Empty
             End If
             Return m_FullPath
         End Get
         Set(ByVal value As String)
             m_FullPath = value
         End Set
     End Property

     Public Property Path() As String
         Get
             SetPath()
             If m_Path Is Nothing Then m_Path = String.Empty
             Return m_Path
         End Get
         Set(ByVal value As String)
             m_Path = value
         End Set
     End Property

     Public Property ShowText() As String
         Get
             ' Rebuilt on every read, so a value assigned through the setter is overwritten at the
             ' next read.
             If Occurs = 1 Then
                 m_ShowText = InterfaceStrings2.strFrInterfaceOccursTime(Path, Occurs.ToString)
             Else
                 m_ShowText = InterfaceStrings2.strFrInterfaceOccursTimes(Path, Occurs.ToString)
             End If
             Return m_ShowText
         End Get
         Set(ByVal value As String)
             m_ShowText = value
         End Set
     End Property

     Public Property Computer() As String
         Get
             SetComputer()
             If m_Computer Is Nothing Then m_Computer = String.Empty
             Return m_Computer
         End Get
         Set(ByVal value As String)
             m_Computer = value
         End Set
     End Property

     Private m_UNCpath As GetUNCprops
     Public ReadOnly Property UNCpath() As GetUNCprops
         Get
             ' Created once from the path as it stands at first access; later changes to FullPath
             ' do not reach it.
             If m_UNCpath Is Nothing Then m_UNCpath = New GetUNCprops(FullPath, m_SamAccountName, m_AdsPath)
             Return m_UNCpath
         End Get
     End Property

     'Deze is voor de show text
     Private Sub SetPath()
         If Not FullPath.StartsWith(StringResources2.UncPrefix) Then Exit Sub
         ' Trace: a path that splits into parts a, b, c gives a LastPart of Separators.iyw plus c,
         ' and m_Path becomes the text before it. A path that ends with the separator has an empty
         ' last part, so only the trailing separator is removed. A path without the separator
         ' splits into one part that the path cannot end with, so m_Path becomes the whole path.
         Dim ArrSplitFullPath() As String = Split(FullPath, Separators.iyw)
         Dim LastPart As String = Separators.iyw & ArrSplitFullPath(ArrSplitFullPath.Length - 1)
         If FullPath.EndsWith(LastPart, StringComparison.Ordinal) Then m_Path = FullPath.Substring(0, FullPath.Length - LastPart.Length) Else m_Path = FullPath
     End Sub

     Private Sub SetComputer()
         ' A non-UNC path leaves m_Computer as it was, so the getter returns the empty string
         ' unless a value was set.
         If Not FullPath.StartsWith(StringResources2.UncPrefix) Then Exit Sub
         m_Computer = UNCpath.RetServer
     End Sub

 End Class
End Namespace

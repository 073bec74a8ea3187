' Records a chosen language and four flags for which parts of the program use it. Each IsDutch
' property returns True only when Language equals TertiaryStrings.Text002 and its own flag is set.
Imports Localization

Namespace AducPlus
 Public Class AddLanguage
     Public IsInterface As Boolean
     Public IsMenus As Boolean
     Public IsWmi As Boolean
     Public IsAd As Boolean

     ''' <summary>
     ''' This constructor leaves all four flags False, so every IsDutch property returns False for
     ''' such an instance.
     ''' </summary>
     Public Sub New(ByVal strLanguage As String)
         Language = strLanguage
     End Sub

     Public Sub New(ByVal strLanguage As String, ByVal sIsInterface As Boolean, ByVal sIsMenus As Boolean, ByVal sIsWmi As Boolean, ByVal sIsAd As Boolean)
         Language = strLanguage
         IsInterface = sIsInterface
         IsMenus = sIsMenus
         IsWmi = sIsWmi
         IsAd = sIsAd
     End Sub

     Private m_Language As String
     Public Property Language() As String
         Get
             Return m_Language
         End Get
         Set(ByVal value As String)
             m_Language = value
         End Set
     End Property

     Public ReadOnly Property IsDutchInterface() As Boolean
         Get
             ' Both Exit Property and falling through return the Boolean default, False.
             If Language <> TertiaryStrings.Text002 Then Exit Property
             If IsInterface Then Return True
         End Get
     End Property

     Public ReadOnly Property IsDutchMenus() As Boolean
         Get
             If Language <> TertiaryStrings.Text002 Then Exit Property
             If IsMenus Then Return True
         End Get
     End Property

     Public ReadOnly Property IsDutchWMI() As Boolean
         Get
             If Language <> TertiaryStrings.Text002 Then Exit Property
             If IsWmi Then Return True
         End Get
     End Property

     Public ReadOnly Property IsDutchAD() As Boolean
         Get
             If Language <> TertiaryStrings.Text002 Then Exit Property
             If IsAd Then Return True
         End Get
     End Property
 End Class
End Namespace

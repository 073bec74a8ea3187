' Holds two strings, PropName and PopName. The constructor sets both together, and either can be
' changed later through its property; neither value is checked.
Namespace AducPlus
Public Class AddDelimiters
	Dim myPropName As String
	Dim myPopName As String
	Public Sub New(ByVal strPropName As String, ByVal strPopName As String)
		myPropName = strPropName
		myPopName = strPopName
	End Sub
	Public Property PropName() As String
		Get
			Return myPropName
		End Get
		Set(ByVal value As String)
			myPropName = value
		End Set
	End Property
	Public Property PopName() As String
		Get
			Return myPopName
		End Get
		Set(ByVal value As String)
			myPopName = value
		End Set
	End Property
End Class
End Namespace

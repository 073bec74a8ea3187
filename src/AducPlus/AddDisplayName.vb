' Pairs a name with a display name as plain readable and writable strings.
Namespace AducPlus
Public Class AddDisplayName
	''' <summary>
	''' The constructor replaces these empty defaults, so a property can still return Nothing if
	''' Nothing is passed in.
	''' </summary>
	Dim myName As String = String.Empty
	Dim myDisplayName As String = String.Empty
	Public Sub New(ByVal strName As String, ByVal strDisplayName As String)
		myName = strName
		myDisplayName = strDisplayName
	End Sub
	Public Property Name() As String
		Get
			Return myName
		End Get
		Set(ByVal value As String)
			myName = value
		End Set
	End Property
	Public Property DisplayName() As String
		Get
			Return myDisplayName
		End Get
		Set(ByVal value As String)
			myDisplayName = value
		End Set
	End Property
End Class
End Namespace

' Reads an object's canonical name from the directory. The distinguished name is first turned into
' a path through ADDomain, and that path is opened with ADEntry to read the attribute named by
' strFrCanonicalName. GetString runs this once and caches the outcome. An empty input, an empty
' attribute value or a caught exception all leave an empty string, which is then cached like any
' other result.
Namespace AducPlus
Public Class GetCanonicalNameFromDisName
	Private ReadOnly _disName$
	Private _adsPath$
	Private _canonicalName$
	Private _str$
	Public Sub New(ByVal sDisName As String)
		_disName = sDisName
	End Sub
	Public ReadOnly Property AdsPath() As String
		Get
			If _adsPath Is Nothing Then
				_adsPath = (New ADDomain).GetAdsPathFromDistName(_disName)
			End If
			Return _adsPath
		End Get
	End Property
	Public ReadOnly Property CanonicalName() As String
		Get
			If _canonicalName Is Nothing Then
				' There is no domain check here. If no domain owns the name, AdsPath falls back to
				' the LdapPrefix and the read is still attempted.
				_canonicalName = _
				New ADEntry(AdsPath).RetAttrToString(Localization.LocalizedStrings.strFrCanonicalName)
			End If
			Return _canonicalName
		End Get
	End Property
	Public ReadOnly Property GetString() As String
		Get
			If _str Is Nothing Then
				GetStr()
			End If
			Return _str
		End Get
	End Property
	Private Sub GetStr()
		Try
			If Not NotEmpty() Then Exit Sub
			If SameName() Then Exit Sub

			GetStr1()

			Return
		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		Finally
			GetStrFinally()
		End Try
	End Sub
	Private Sub GetStr1()
		_str = CanonicalName
	End Sub
	Private Sub GetStrFinally()
		If _str Is Nothing = False Then Exit Sub
		_str = String.Empty
	End Sub
	Private Function NotEmpty() As Boolean
		If _disName Is Nothing = True OrElse _disName = String.Empty Then Exit Function
		Return True
	End Function
	Private Function SameName() As Boolean
		' An empty attribute ends the build early, and GetStrFinally then stores the empty string
		' as the result.
		If CanonicalName = String.Empty = False Then Exit Function
		Return True
	End Function
End Class
End Namespace

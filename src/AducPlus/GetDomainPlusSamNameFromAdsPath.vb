' Builds a domain-qualified account name from a directory path. The result is the owning domain's
' DomainName, then Comma3, then the object's SAM account name read through ADEntry. GetString runs
' the build once and caches it. If no domain owns the path, the attribute is empty or an exception
' is caught, the cached result is an empty string.
Namespace AducPlus
Public Class GetDomainPlusSamNameFromAdsPath
	Private ReadOnly _adsPath$
	Private _addDomain As AddDomain
	Private _samAccountName$
	Private _str$
	Public Sub New(ByVal sAdsPath As String)
		_adsPath = sAdsPath
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _addDomain Is Nothing Then
				_addDomain = (New ADDomain).GetDomainFromPath(_adsPath)
			End If
			Return _addDomain
		End Get
	End Property
	Public ReadOnly Property SamAccountName() As String
		Get
			If _samAccountName Is Nothing Then
				_samAccountName = New ADEntry(_adsPath).RetAttrToString(Localization.LocalizedStrings.strFrSamAccountName)
			End If
			Return _samAccountName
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
			' The domain check comes before the SAM check, so no directory read is made for a path
			' that no loaded domain owns.
			If SameDomDis() Then Exit Sub
			If SameDomSam() Then Exit Sub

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
		' Both parts were cached by the checks above, so this line makes no new lookup or
		' directory read.
		_str = GetDomain.DomainName & Localization.Separators.Comma3 & SamAccountName
	End Sub
	Private Sub GetStrFinally()
		If _str Is Nothing = False Then Exit Sub
		_str = String.Empty
	End Sub
	Private Function NotEmpty() As Boolean
		If _adsPath Is Nothing = True OrElse _adsPath = String.Empty Then Exit Function
		Return True
	End Function
	Private Function SameDomDis() As Boolean
		If GetDomain Is Nothing = False Then Return False
		Return True
	End Function
	Private Function SameDomSam() As Boolean
		If SamAccountName = String.Empty = False Then Exit Function
		Return True
	End Function
End Class
End Namespace

' Builds a domain-qualified account name from a distinguished name: the owning domain's
' DomainName, then Comma3, then the SAM account name read through ADEntry. The name is first
' turned into a path with ADDomain, and that conversion finds the owning domain again on its own;
' GetDomain makes its own separate lookup of the same domain. GetString runs the build once and
' caches the result. It uses an empty string when any step finds nothing or throws.
Namespace AducPlus
Public Class GetDomainPlusSamNameFromDistName
	Private ReadOnly _disName$
	Private _addDomain As AddDomain
	Private _adsPath$
	Private _samAccountName$
	Private _str$
	Public Sub New(ByVal sDisName As String)
		_disName = sDisName
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _addDomain Is Nothing Then
				_addDomain = (New ADDomain).GetDomainFromPath(_disName)
			End If
			Return _addDomain
		End Get
	End Property
	Public ReadOnly Property AdsPath() As String
		Get
			If _adsPath Is Nothing Then
				_adsPath = (New ADDomain).GetAdsPathFromDistName(_disName)
			End If
			Return _adsPath
		End Get
	End Property
	Public ReadOnly Property SamAccountName() As String
		Get
			If _samAccountName Is Nothing Then
				_samAccountName = _
				New ADEntry(AdsPath).RetAttrToString(Localization.LocalizedStrings.strFrSamAccountName)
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
			' The checks run in order: the domain lookup, then the path, then the directory read.
			' A name that no loaded domain owns never reaches ADEntry.
			If SameDomDis() Then Exit Sub
			If SameDomAdsP() Then Exit Sub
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
		' All three parts were cached by the checks in GetStr, so building the string repeats no
		' lookup or directory read.
		_str = GetDomain.DomainName & Localization.Separators.Comma3 & SamAccountName
	End Sub
	Private Sub GetStrFinally()
		If _str Is Nothing = False Then Exit Sub
		_str = String.Empty
	End Sub
	Private Function NotEmpty() As Boolean
		If _disName Is Nothing = True OrElse _disName = String.Empty Then Exit Function
		Return True
	End Function
	Private Function SameDomDis() As Boolean
		If GetDomain Is Nothing = False Then Return False
		Return True
	End Function
	Private Function SameDomAdsP() As Boolean
		If AdsPath = String.Empty = False Then Exit Function
		Return True
	End Function
	Private Function SameDomSam() As Boolean
		If SamAccountName = String.Empty = False Then Exit Function
		Return True
	End Function
End Class
End Namespace

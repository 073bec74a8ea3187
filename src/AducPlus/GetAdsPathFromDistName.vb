Namespace AducPlus
''' <summary>
''' Builds a directory path from a distinguished name: the owning domain's Prefix followed by the
''' name with Comma2 replaced by EscapedSlash.
''' </summary>
Public Class GetAdsPathFromDistName
	Private ReadOnly _disName$
	Private _addDomain As AddDomain
	Private _adsPath$
	Public Sub New(ByVal sDisName As String)
		' Not lowercased, so the path keeps the caller's case. GetDomainFromPath lowercases its
		' own copy.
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
	Public ReadOnly Property GetString() As String
		Get
			If _adsPath Is Nothing Then
				GetAdsPath()
			End If
			Return _adsPath
		End Get
	End Property
	Private Sub GetAdsPath()
		Try
			If Not NotEmpty() Then Exit Sub
			' When no loaded domain owns the name, SameDomDis1 uses the LdapPrefix instead of
			' a domain Prefix, and building stops there.
			If SameDomDis() Then Exit Sub

			GetAdsPath1()

			Return
		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		Finally
			' The Finally block turns empty input or any failure into String.Empty. Since that
			' value is not Nothing, GetString does not search again.
			GetAddPathFinally()
		End Try
	End Sub
	Private Sub GetAdsPath1()
		_adsPath = GetDomain.Prefix & _disName.Replace(Localization.Separators.Comma2, Localization.StringResources2.EscapedSlash)
	End Sub
	Private Sub GetAddPathFinally()
		If _adsPath Is Nothing = False Then Exit Sub
		_adsPath = String.Empty
	End Sub
	Private Function NotEmpty() As Boolean
		If _disName Is Nothing = True OrElse _disName = String.Empty Then Exit Function
		Return True
	End Function
	Private Function SameDomDis() As Boolean
		If GetDomain Is Nothing = False Then Return False
		SameDomDis1()
		Return True
	End Function
	Private Sub SameDomDis1()
		If _adsPath Is Nothing = False Then Exit Sub
		_adsPath = _disName.Replace(Localization.Separators.Comma2, Localization.StringResources2.EscapedSlash)
		_adsPath = Localization.StringResources2.LdapPrefix & _adsPath
	End Sub
End Class
End Namespace

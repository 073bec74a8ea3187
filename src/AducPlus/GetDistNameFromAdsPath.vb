' Turns a directory path back into a distinguished name by finding the domain that owns the path
' and removing text from the lowercased input. GetString runs the build once and caches the
' result. GetDomain's lookup through ADDomain is also cached, and the same value serves both the
' fallback check and the normal branch. Any failure ends in an empty string.
Namespace AducPlus
''' <summary>
''' The reverse of GetAdsPathFromDistName. It strips the owning domain's Prefix and maps EscapedSlash
''' back to Comma2.
''' </summary>
Public Class GetDistNameFromAdsPath
	Private ReadOnly _adsPath$
	Private _addDomain As AddDomain
	Private _dname$
	Public Sub New(ByVal sAdsPath As String)
		' Lowercasing here makes every result lowercase, and it means the input must not be
		' Nothing. The domain Prefix is lowercased later so that it matches this text.
		_adsPath = sAdsPath.ToLower
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _addDomain Is Nothing Then
				_addDomain = (New ADDomain).GetDomainFromPath(_adsPath)
			End If
			Return _addDomain
		End Get
	End Property
	Public ReadOnly Property GetString() As String
		Get
			If _dname Is Nothing Then
				GetDname()
			End If
			Return _dname
		End Get
	End Property
	Private Sub GetDname()
		Try
			If Not NotEmpty() Then Exit Sub
			If SameDomDis() Then Exit Sub

			GetDname1()

			Return
		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		Finally
			GetDnameFinally()
		End Try
	End Sub
	Private Sub GetDname1()
		' Replace removes every occurrence of the lowercased Prefix in the path, not just the
		' leading one.
		_dname = _adsPath.Replace(GetDomain.Prefix.ToLower, String.Empty)
		_dname = _dname.Replace(Localization.StringResources2.EscapedSlash, Localization.Separators.Comma2)
	End Sub
	Private Sub GetDnameFinally()
		If _dname Is Nothing = False Then Exit Sub
		_dname = String.Empty
	End Sub
	Private Function NotEmpty() As Boolean
		If _adsPath Is Nothing = True OrElse _adsPath = String.Empty Then Exit Function
		Return True
	End Function
	Private Function SameDomDis() As Boolean
		If GetDomain Is Nothing = False Then Return False
		SameDomDis1()
		Return True

	End Function
	Private Sub SameDomDis1()
		If _dname Is Nothing = False Then Exit Sub
		' With no owning domain, the LdapPrefixLower is removed in place of a domain Prefix.
		_dname = _adsPath.Replace(Localization.StringResources2.LdapPrefixLower, String.Empty)
		_dname = _dname.Replace(Localization.StringResources2.EscapedSlash, Localization.Separators.Comma2)
	End Sub
End Class
End Namespace

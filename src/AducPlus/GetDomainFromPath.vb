Namespace AducPlus
''' <summary>
''' Finds the loaded domain whose distinguished name equals the path, or ends it. It checks the root
''' domain first, then the domain list, and then keeps polling the list until the loading threads
''' finish.
''' </summary>
Public Class GetDomainFromPath
	Private ReadOnly _sPath$
	Private _domain As AddDomain
	Private _ldapDom$
	Private _dname$
	Public Sub New(ByVal sPath As String)
		' Lowercased so that every later comparison ignores case. The argument must not be
		' Nothing, because ToLower runs before any empty check.
		_sPath = sPath.ToLower
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _domain Is Nothing Then
				GetDom()
			End If
			Return _domain
		End Get
	End Property
	Public ReadOnly Property LdapDom() As String
		Get
			If _domain Is Nothing Then
				GetDom()
			End If
			If _domain Is Nothing = False Then
				_ldapDom = _domain.LdapDom
			End If
			Return _ldapDom
		End Get
	End Property
	''' <summary>
	''' Cached after the first call. A path starting with the LdapPrefixLower has EscapedSlash replaced
	''' by Comma2; any other input is used as it stands.
	''' </summary>
	Public ReadOnly Property DisName$()
		Get
			If _dname Is Nothing Then
				_dname = _sPath
				If _sPath.StartsWith(Localization.StringResources2.LdapPrefixLower) Then
					_dname = _sPath.Replace(Localization.StringResources2.EscapedSlash, Localization.Separators.Comma2)
				End If
			End If
			Return _dname
		End Get
	End Property
	''' <summary>
	''' Order matters. The root check is cheap, the list scan catches domains already loaded, and
	''' GetDom2 waits only when neither matched. Errors go to ErrControl and leave the result
	''' Nothing.
	''' </summary>
	Private Sub GetDom()
		Try
			If Not Null() Then Return
			If Not NotEmpty() Then Return
			GetDom1()

			'Search through domains with domain nc retrieval
			GetDom1Threads()

			'If no domain is found then wait for domains
			GetDom2()

		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try
	End Sub
	Private Sub GetDom1()
		'Search through domains without domain nc retrieval
		GetDom1(Localization.Helpers.MustHaveHelper.Root)
	End Sub
	Private Sub GetDom2()
		If _domain Is Nothing = False Then Return
		GetDom3()
		GetDom1Threads()
	End Sub
	Private Sub GetDom3()
		' Polls every ValueLowerF until there is a match or loading ends. GetDom2 then scans once
		' more to catch domains added during the last sleep.
		While Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = False AndAlso _domain Is Nothing = True
			GetDom1Threads()
			Threading.Thread.Sleep(Localization.NumericLimits.ValueLowerF)
		End While
	End Sub
	Private Sub GetDom1Threads()
		Try
			If _domain Is Nothing = False Then Return
			For Each iaddom In Localization.Helpers.MustHaveHelper.ArrDomains
				GetDom1(iaddom)
			Next
		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try
	End Sub
	Private Sub GetDom1(ByVal iaddom As AddDomain)
		' The first match wins. Once _domain is set, no later domain is examined.
		If _domain Is Nothing = False Then Return
		Dim dn$ = iaddom.DistinguishedName.ToLower
		If DisName = dn = False _
		AndAlso DisName.EndsWith(dn) = False Then Return
		Dim ts$ = TrimStart(dn)
		' A candidate is rejected when the part of the path left after removing its name contains
		' DcPrefixLower.
		If ts.Contains(Localization.StringResources2.DcPrefixLower) Then Return
		_domain = iaddom
	End Sub
	Private Function TrimStart(ByVal iad$) As String
		Return DisName.Replace(iad, String.Empty)
	End Function
	Private Function Null() As Boolean
		If _sPath Is Nothing Then Exit Function
		If _sPath = String.Empty Then Exit Function
		Return True
	End Function
	Private Function NotEmpty() As Boolean
		If DisName Is Nothing Then Exit Function
		If DisName = String.Empty Then Exit Function
		Return True
	End Function
End Class
End Namespace

' Finds the loaded AddDomain whose DomainName equals the given name, ignoring case. Root is
' checked first, then the ArrDomains loaded so far. Only if that fails does it poll ArrDomains at
' the ValueLowerF interval until a match appears or the loading threads finish, followed by one
' last scan. A match is cached in _addDom, while a failed search runs again on the next property
' access.
Namespace AducPlus
Public Class GetDomainFromDomainName
	Private ReadOnly _domain$
	Private _addDom As AddDomain
	Private _ldapDom$
	Public Sub New(ByVal sDomainName As String)
		_domain = sDomainName.ToLower
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _addDom Is Nothing Then
				SearchDomain()
			End If
			Return _addDom
		End Get
	End Property
	Public ReadOnly Property LdapDom() As String
		Get
			If _addDom Is Nothing Then
				SearchDomain()
			End If
			If _addDom Is Nothing = False Then
				' _ldapDom is set only from a found domain, so LdapDom stays Nothing when nothing
				' matches.
				_ldapDom = _addDom.LdapDom
			End If
			Return _ldapDom
		End Get
	End Property
	Private Sub SearchDomain()
		Try
			If Not NotEmpty() Then Exit Sub

			'Search through domains without domain nc retrieval
			SearchDomain1()

			'Search through domains with domain nc retrieval
			SearchDomain1Threads()

			'If no domain is found then wait for domains
			SearchDomain2()

		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try
	End Sub
	Private Sub SearchDomain1()
		SearchDomain1(Localization.Helpers.MustHaveHelper.Root)
	End Sub
	Private Sub SearchDomain2()
		If _addDom Is Nothing = False Then Exit Sub
		SearchDomain3()
		SearchDomain1Threads()
	End Sub
	Private Sub SearchDomain3()
		While Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = False AndAlso _addDom Is Nothing
			SearchDomain1Threads()
			Threading.Thread.Sleep(Localization.NumericLimits.ValueLowerF)
		End While
	End Sub
	Private Sub SearchDomain1Threads()
		Try
			If _addDom Is Nothing = False Then Exit Sub
			For Each iaddom In Localization.Helpers.MustHaveHelper.ArrDomains
				SearchDomain1(iaddom)
			Next
		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try

	End Sub
	Private Sub SearchDomain1(ByVal iaddompram As AddDomain)
		' This is exact equality after lowercasing both sides, with none of the suffix matching
		' that GetDomainFromDnsName does.
		If _domain <> iaddompram.DomainName.ToLower Then Exit Sub
		_addDom = iaddompram
	End Sub
	Private Function NotEmpty() As Boolean
		If _domain Is Nothing = True OrElse _domain = String.Empty Then Exit Function
		Return True
	End Function
End Class
End Namespace

' Finds the loaded domain that a DNS name belongs to by comparing the lowercased name with each
' domain's DnsDomain. Unlike the other lookups, it does not try Root first or search while
' loading. Whenever the name is non-empty, it waits until the domain-loading threads finish and
' then scans ArrDomDnsNames once.
Namespace AducPlus
Public Class GetDomainFromDnsName
	Private ReadOnly _domain$
	Private _addDom As AddDomain
	Private _ldapDom$
	Public Sub New(ByVal sDnsName As String)
		_domain = sDnsName.ToLower
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _addDom Is Nothing = True Then SearchDomain()
			Return _addDom
		End Get
	End Property
	Public ReadOnly Property LdapDom() As String
		Get
			If _addDom Is Nothing Then
				SearchDomain()
			End If
			If _addDom Is Nothing = False Then
				_ldapDom = _addDom.LdapDom
			End If
			Return _ldapDom
		End Get
	End Property
	Public ReadOnly Property DomainFound() As Boolean
		Get
			If _addDom Is Nothing Then
				SearchDomain()
			End If
			Return _addDom Is Nothing = False
		End Get
	End Property
	Private Sub SearchDomain()
		Try
			If Not NotEmpty() Then Exit Sub

			SearchDomain1()

			SearchDomain2()

		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try
	End Sub
	Private Sub SearchDomain1()
		While Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = False
			Threading.Thread.Sleep(Localization.NumericLimits.ValueLowerF)
		End While
	End Sub
	Private Sub SearchDomain2()
		For Each iaddom As AddDomain In Localization.Helpers.MustHaveHelper.ArrDomDnsNames
			SearchDomain1(iaddom)
		Next
	End Sub
	Private Sub SearchDomain1(ByVal iaddompram As AddDomain)
		Dim dnsDom$ = iaddompram.DnsDomain.ToLower
		' A domain matches when the name equals it or ends with Dot followed by it. The loop has
		' no early exit, so with nested domains the last match in ArrDomDnsNames wins. For
		' example, corp.local and eu.corp.local both match x.eu.corp.local.
		If _domain <> dnsDom _
		AndAlso _domain.EndsWith(Localization.Separators.Dot & dnsDom) = False Then Exit Sub
		_addDom = iaddompram
	End Sub
	Private Function NotEmpty() As Boolean
		If _domain Is Nothing = True OrElse _domain = String.Empty Then Exit Function
		Return True
	End Function
End Class
End Namespace

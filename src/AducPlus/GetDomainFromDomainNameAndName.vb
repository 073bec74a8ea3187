' Finds the domain part of a combined domain-and-name string by checking which loaded AddDomain's
' DomainName, followed by Comma3, starts the lowercased input. It tries Root, then the ArrDomains
' loaded so far, then polls at the ValueLowerF interval while the loading threads run, ending with
' one final scan. GetDomain and DomainName share the cached match, and a failed search runs again
' on each access.
Namespace AducPlus
Public Class GetDomainFromDomainNameAndName
	Private ReadOnly _domainNameAndName$
	Private _addDom As AddDomain
	Private _domainName$
	Public Sub New(ByVal sDomainNameAndName As String)
		_domainNameAndName = sDomainNameAndName.ToLower
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _addDom Is Nothing Then
				SearchDomain()
			End If
			Return _addDom
		End Get
	End Property
	Public ReadOnly Property DomainName() As String
		Get
			If _addDom Is Nothing Then
				SearchDomain()
			End If
			If _addDom Is Nothing = False Then
				' The result carries the domain's stored DomainName casing rather than the
				' lowercased input.
				_domainName = _addDom.DomainName
			End If
			Return _domainName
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
		' Both sides are lowercased, so the match ignores case. The separator is part of the
		' prefix test, so a domain name must be followed directly by Comma3. With domain corp, the
		' input corp, Comma3, jdoe matches, while corpx, Comma3, jdoe does not.
		If _domainNameAndName.StartsWith((iaddompram.DomainName & Localization.Separators.Comma3).ToLower) = False Then Exit Sub
		_addDom = iaddompram
	End Sub
	Private Function NotEmpty() As Boolean
		If _domainNameAndName Is Nothing = True OrElse _domainNameAndName = String.Empty Then Exit Function
		Return True
	End Function
End Class
End Namespace

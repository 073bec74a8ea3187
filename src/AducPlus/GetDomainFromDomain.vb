' Looks up which loaded domain has the same Sid as a given AddDomain, which tells callers whether
' that domain is among those loaded. The search tries Root first and then the ArrDomains loaded so
' far. If there is still no match, it polls, rescanning ArrDomains while the loading threads run,
' and ends with one final scan after they finish. Each scan of ArrDomains is skipped once a match
' exists, but within a single scan the last Sid match is kept.
Namespace AducPlus
Public Class GetDomainFromDomain
	Private ReadOnly _domPram As AddDomain
	Private _dom As AddDomain
	Public Sub New(ByVal sDom As AddDomain)
		_domPram = sDom
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _dom Is Nothing Then
				SearchDomain()
			End If
			Return _dom
		End Get
	End Property
	Public ReadOnly Property DomainFound() As Boolean
		Get
			If _dom Is Nothing Then
				SearchDomain()
			End If
			Return _dom Is Nothing = False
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
		If _dom Is Nothing = False Then Exit Sub
		SearchDomain3()
		SearchDomain1Threads()
	End Sub
	Private Sub SearchDomain3()
		'waits until domain is found or domains all search
		If Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = True Then Exit Sub
		' The loop polls at the ValueLowerF interval. The final scan in SearchDomain2 after this
		' loop covers domains added just before loading finished.
		While Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = False _
		AndAlso _dom Is Nothing
			SearchDomain1Threads()
			Threading.Thread.Sleep(Localization.NumericLimits.ValueLowerF)
		End While
	End Sub
	Private Sub SearchDomain1Threads()
		Try
			If _dom Is Nothing = False Then Exit Sub
			For Each iaddom In Localization.Helpers.MustHaveHelper.ArrDomains
				SearchDomain1(iaddom)
			Next
		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try

	End Sub
	Private Sub SearchDomain1(ByVal iaddompram As AddDomain)
		' NotEmpty has already rejected a Nothing argument, so _domPram is always set when this
		' runs.
		If _domPram.Sid <> iaddompram.Sid Then Exit Sub
		_dom = iaddompram
	End Sub
	Private Function NotEmpty() As Boolean
		Return _domPram Is Nothing = False

	End Function
End Class
End Namespace

' Finds the loaded domain that a SID belongs to: a domain SID matches itself, and a longer SID
' matches the domain whose SID it extends. The search goes through Root, then the ArrDomains
' loaded so far. It then polls at the ValueLowerF interval while the loading threads run and makes
' a final scan once they finish. A match is cached, while a failed search repeats on the next
' access.
Namespace AducPlus
Public Class GetDomainFromSid
	Private ReadOnly _sid$
	Private _domain As AddDomain
	Public Sub New(ByVal sSid As String)
		_sid = sSid.ToLower
	End Sub
	Public ReadOnly Property GetDomain() As AddDomain
		Get
			If _domain Is Nothing Then
				SearchDomain()
			End If
			Return _domain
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
		If _domain Is Nothing = False Then Exit Sub
		SearchDomain3()
		SearchDomain1Threads()
	End Sub
	Private Sub SearchDomain3()
		While Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = False AndAlso _domain Is Nothing
			SearchDomain1Threads()
			Threading.Thread.Sleep(Localization.NumericLimits.ValueLowerF)
		End While
	End Sub
	Private Sub SearchDomain1Threads()
		Try
			If _domain Is Nothing = False Then Exit Sub
			For Each iaddom In Localization.Helpers.MustHaveHelper.ArrDomains
				SearchDomain1(iaddom)
			Next
		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try

	End Sub
	Private Sub SearchDomain1(ByVal iaddompram As AddDomain)
		Dim dsid As String = iaddompram.SID.ToLower
		' The comparison uses lowercased strings. Appending Dash stops one domain SID from
		' matching another that only shares its leading characters. For a domain SID d, the input
		' d and the input d followed by Dash and more text both match, but d followed directly by
		' another digit does not.
		If _sid <> dsid AndAlso _sid.StartsWith(dsid & Localization.Separators.Dash) = False Then Exit Sub
		_domain = iaddompram
	End Sub
	Private Function NotEmpty() As Boolean
		If _sid Is Nothing = True OrElse _sid = String.Empty Then Exit Function
		Return True
	End Function
End Class
End Namespace

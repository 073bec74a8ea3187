Namespace AducPlus
''' <summary>
''' Joins the DNS names of all loaded domains, separated by CommaSpace, after waiting for loading to
''' finish.
''' </summary>
Public Class GetDomainsAsString
	Private _str$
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
			GetStrWaitTillDomainSearchIsDone()
			GetStr1()

		Catch ex As Exception
			Dim erx As New ErrControl(ex)
			erx.FormErCon()
		End Try
	End Sub
	Private Sub GetStrWaitTillDomainSearchIsDone()
		' There is no timeout: the caller blocks until the domain-loading threads report that they
		' have finished.
		While Localization.Helpers.MustHaveHelper.DomainThreadsAreFinished = False
			Threading.Thread.Sleep(Localization.NumericLimits.ValueLowerF)
		End While
	End Sub
	Private Sub GetStr1()
		For Each iaddom In Localization.Helpers.MustHaveHelper.ArrDomains
			_str &= Localization.StringResources2.CommaSpace & iaddom.DnsDomain
		Next
		' Every name was prefixed with the separator, so removing only the first occurrence (start
		' 1, count 1) leaves separators between names only. For example, a.local and b.local give
		' a.local, CommaSpace, b.local.
		_str = Replace(_str, Localization.StringResources2.CommaSpace, String.Empty, 1, 1)
	End Sub
End Class
End Namespace

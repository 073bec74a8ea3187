' Provides one entry point for domain lookups and name conversions. Each property builds a new
' single-use helper object from its argument and returns one of that helper's results. Nothing is
' kept between calls, so every access repeats the helper's search, and that search may block until
' the domain-loading threads report they are finished. Lookups that match no domain return
' Nothing, while the distinguished-name, path, canonical-name and domain-plus-SAM conversions
' return an empty string.
Namespace AducPlus
Public Class ADDomain
	''' <summary>
	''' This is the default member, so indexing an instance by a domain name returns the matching
	''' AddDomain. The match is on DomainName, ignoring case, not on the DNS name.
	''' </summary>
	Default ReadOnly Property GetDomainFromDomainName(ByVal strDomainName As String) As AddDomain
		Get
			Dim newGetDomainFromDomainName As New GetDomainFromDomainName(strDomainName)
			Return newGetDomainFromDomainName.GetDomain
		End Get
	End Property
	''' <summary>
	''' Only Sid is compared, so any AddDomain whose Sid equals that of a loaded domain counts as
	''' found, even if its other properties differ.
	''' </summary>
	Public ReadOnly Property GetDomainFromDomain(ByVal sAddDomain As AddDomain) As Boolean
		Get
			Dim newGetDomainFromDomain As New GetDomainFromDomain(sAddDomain)
			Return newGetDomainFromDomain.DomainFound
		End Get
	End Property
	Public ReadOnly Property GetDomainFromDnsName(ByVal strDnsName As String) As AddDomain
		Get
			Dim newGetDomainFromDnsName As New GetDomainFromDnsName(strDnsName)
			Return newGetDomainFromDnsName.GetDomain
		End Get
	End Property
	Public ReadOnly Property GetDomainFromDomainNameAndName2(ByVal strDomainNameAndName As String) As AddDomain
		Get
			Dim newGetDomainFromDomainNameAndName As New GetDomainFromDomainNameAndName(strDomainNameAndName)
			Return newGetDomainFromDomainNameAndName.GetDomain
		End Get
	End Property
	Public ReadOnly Property GetDomainFromSid(ByVal strSid As String) As AddDomain
		Get
			Dim newGetDomainFromSid As New GetDomainFromSid(strSid)
			Return newGetDomainFromSid.GetDomain
		End Get
	End Property
	Public ReadOnly Property GetDomainFromPath(ByVal strAdPathOrDisname As String) As AddDomain
		Get
			Dim newGetDomainFromPath As New GetDomainFromPath(strAdPathOrDisname)
			Return newGetDomainFromPath.GetDomain
		End Get
	End Property
	Public ReadOnly Property GetDomainsAsString() As String
		Get
			Dim newGetDomainsAsString As New GetDomainsAsString
			Return newGetDomainsAsString.GetString
		End Get
	End Property
	''' <summary>
	''' This runs the same search as GetDomainFromDnsName, reduced to a yes or no. A loaded DNS
	''' domain matches both itself and any name ending in Dot followed by it.
	''' </summary>
	Public ReadOnly Property GetFromAnyDomain(ByVal strDnsName As String) As Boolean
		Get
			Dim newGetFromAnyDomain As New GetDomainFromDnsName(strDnsName)
			Return newGetFromAnyDomain.DomainFound
		End Get
	End Property
	''' <summary>
	''' The result uses the loaded domain's own DomainName casing, not the lowercased input. It is
	''' Nothing when no domain name followed by Comma3 starts the input.
	''' </summary>
	Public ReadOnly Property GetDomainNameFromDomainNameAndName(ByVal strDomainNameAndName As String) As String
		Get
			Dim newGetDomainNameFromDomainNameAndName As New GetDomainFromDomainNameAndName(strDomainNameAndName)
			Return newGetDomainNameFromDomainNameAndName.DomainName
		End Get
	End Property
	''' <summary>
	''' This returns Nothing, not an empty string, when no domain matches, because the helper sets
	''' its cached value only from a found domain.
	''' </summary>
	Public ReadOnly Property GetLdapDomFromDomainName(ByVal strDomainName As String) As String
		Get
			Dim newGetLdapDomFromDomainName As New GetDomainFromDomainName(strDomainName)
			Return newGetLdapDomFromDomainName.LdapDom
		End Get
	End Property
	Public ReadOnly Property GetLdapDomFromDnsDomain(ByVal strDnsDomain As String) As String
		Get
			Dim newGetLdapDomFromDnsDomain As New GetDomainFromDnsName(strDnsDomain)
			Return newGetLdapDomFromDnsDomain.LdapDom
		End Get
	End Property
	Public ReadOnly Property GetDomainPlusSamNameFromDistName(ByVal strDisName As String) As String
		Get
			Dim newGetDomainPlusSamNameFromDistName As New GetDomainPlusSamNameFromDistName(strDisName)
			Return newGetDomainPlusSamNameFromDistName.GetString
		End Get
	End Property
	Public ReadOnly Property GetDomainPlusSamNameFromAdsPath(ByVal strAdsPath As String) As String
		Get
			Dim newGetDomainPlusSamNameFromAdsPath As New GetDomainPlusSamNameFromAdsPath(strAdsPath)
			Return newGetDomainPlusSamNameFromAdsPath.GetString
		End Get
	End Property
	Public ReadOnly Property GetCanonicalNameFromDisName(ByVal strDisName As String) As String
		Get
			Dim newGetCanonicalNameFromDisName As New GetCanonicalNameFromDisName(strDisName)
			Return newGetCanonicalNameFromDisName.GetString
		End Get
	End Property
	Public ReadOnly Property GetAdNameFromDisName(ByVal strDisName As String) As String
		Get
			Dim newGetAdNameFromDisName As New GetAdNameFromDisName(strDisName)
			Return newGetAdNameFromDisName.GetString
		End Get
	End Property
	''' <summary>
	''' The result is always lowercase, because GetDistNameFromAdsPath lowercases the whole path
	''' before stripping the domain Prefix from it.
	''' </summary>
	Public ReadOnly Property GetDistNameFromAdsPath(ByVal strAdsPath As String) As String
		Get
			Dim newGetDistNameFromAdsPath As New GetDistNameFromAdsPath(strAdsPath)
			Return newGetDistNameFromAdsPath.GetString
		End Get
	End Property
	Public ReadOnly Property GetAdsPathFromDistName(ByVal strDisName As String) As String
		Get
			Dim newGetAdsPathFromDistName As New GetAdsPathFromDistName(strDisName)
			Return newGetAdsPathFromDistName.GetString
		End Get
	End Property
End Class
End Namespace

Imports Localization

Namespace AducPlus
Public Class AddMembershipProps
    Public Sub New(ByVal strDisName As String)
        DistinguishedName = strDisName
        Name = New ADDomain().GetAdNameFromDisName(strDisName)
        DomainPlusName = New ADDomain().GetDomainPlusSamNameFromDistName(strDisName)
        AdsPath = New ADDomain().GetAdsPathFromDistName(strDisName)
        Me.AddDomain = New ADDomain().GetDomainFromPath(strDisName)
        Sid = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrObjectSID)
    End Sub

    Public Sub New(ByVal strName As String, ByVal strDomainPlusName As String, ByVal strAdsPath As String, ByVal strSid As String)
        Name = strName
        DomainPlusName = strDomainPlusName
        AdsPath = strAdsPath
        Me.Sid = strSid
        DistinguishedName = String.Empty
    End Sub

    Public Name As String
    Public DomainPlusName As String
    Public AdsPath As String
    Public DistinguishedName As String
    Public AddDomain As AddDomain 'weliswaar per list afgeleid van AdsPath maar tijdens evaluatie van Members en MemberOf zou dit evaluaties savec kunnen maken bij ieder lid???
    Public Sid As String 'idem
End Class
End Namespace

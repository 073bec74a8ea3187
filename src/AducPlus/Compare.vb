' Looks up the AddInputData whose StringToCheck equals the given string. It searches the domain's
' arrFound cache first and, only while nothing matches, fills that cache with AddArray-generated
' entries. These come from a default AddLData and then from the Arrs.ArrLicData lists for the
' domain's DNS name and its domain name. Each source is expanded at most once, guarded by
' RollbackFlags.blnAskedOnDefault and the domain's IsAsked flags. DoAll returns Nothing when no
' search yields a match.
Imports Localization

Namespace AducPlus
Public Class Compare
    Private Property StringToCheck As String
    Private Property Domain As AddDomain

    Public Sub New(ByVal strToCheck As String, ByVal sDomain As AddDomain)
        StringToCheck = strToCheck
        Domain = sDomain
    End Sub

    Public Function DoAll() As AddInputData
        CheckStringAgainstFound()
        CheckStringAgainstDefault()
        CheckIfToAskOurSourceData()
        Return ReturnInputData
    End Function

    ''' <summary>
    ''' Holds the first matching entry; each later step tests it and exits, so the earliest match in
    ''' search order wins.
    ''' </summary>
    Dim ReturnInputData As AddInputData

    Private Sub CheckStringAgainstFound()
        For Each anInputData As AddInputData In Domain.arrFound
            If anInputData.StringToCheck = StringToCheck Then
                ReturnInputData = anInputData : Exit Sub
            End If
        Next
    End Sub

    Private Sub CheckStringAgainstDefault()
        If ReturnInputData IsNot Nothing Then Exit Sub
        If RollbackFlags.blnAskedOnDefault Then Exit Sub
        ' Entries added here are matched only when a later CheckDns or CheckName rescans arrFound,
        ' or on a later DoAll call.
        DoCheck(New AddLData(StringResources2.Value102, String.Empty))
        RollbackFlags.blnAskedOnDefault = True
    End Sub

    Private Sub CheckIfToAskOurSourceData()
        If ReturnInputData IsNot Nothing Then Exit Sub
        CheckDns()
        CheckName()
    End Sub

    Private Sub CheckDns()
        If ReturnInputData IsNot Nothing Then Exit Sub
        If Domain.IsAskedOnDnsDomain Then Exit Sub
        ' Set before the lookup, so this domain's DNS list is expanded once even if that expansion
        ' throws or adds nothing.
        Domain.IsAskedOnDnsDomain = True
        CheckList(Domain.DnsDomain)
        CheckStringAgainstFound()
    End Sub

    Private Sub CheckName()
        If ReturnInputData IsNot Nothing Then Exit Sub
        If Domain.IsAskedOnDomainName Then Exit Sub
        Domain.IsAskedOnDomainName = True
        CheckList(Domain.DomainName)
        CheckStringAgainstFound()
    End Sub
    Private Sub CheckList(ByVal a As String)
        For Each myLDatas As AddLData In Arrs.ArrLicData(a)
            DoCheck(myLDatas)
        Next
    End Sub

    Private Sub DoCheck(ByVal a As AddLData)
        Dim myArray As New AddArray(a)
        For Each myInputData As AddInputData In myArray.GenerateArray
            Domain.arrFound.Add(myInputData)
        Next
    End Sub
End Class

End Namespace

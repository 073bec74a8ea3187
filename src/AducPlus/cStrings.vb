Namespace AducPlus
Partial Module cStrings
    Friend Const strAdministrativeOrganization As String = "AdministrativeOrganization"
    Friend Const strCountryName As String = "CountryName"
    Friend Const strDisplayMember As String = "Identifier"
    Friend Const strMailboxStore As String = "MailboxStore"
    Friend Const strMailServer As String = "MailServer"
    Friend Const strRight As String = "DisplayName"
End Module

End Namespace

Namespace Localization
Partial Module LdapFilterBuilder
    Friend Const Exchange2007All As String = "(Alias -ne $null)"
    Friend Const Exchange2007Contact As String = "(RecipientType -eq 'MailContact')"
    Friend Const Exchange2007End As String = " -and (-not(Name -like 'SystemMailbox{*')) -and (-not(Name -like 'CAS_{*'))"
    Friend Const Exchange2007Group As String = "(RecipientType -eq 'MailUniversalDistributionGroup') -or (RecipientType -eq 'MailUniversalSecurityGroup') -or (RecipientType -eq 'MailNonUniversalGroup')"
    Friend Const Exchange2007Mailbox As String = "(RecipientType -eq 'UserMailbox')"
    Friend Const Exchange2007Resource As String = "(RecipientTypeDetails -eq 'RoomMailbox') -or (RecipientTypeDetails -eq 'EquipmentMailbox')"
    Friend Const Exchange2007User As String = "(RecipientType -eq 'MailUser')"
    Friend Const Exchange2010All As String = "(Alias -ne $null)"
    Friend Const Exchange2010Contact As String = "(RecipientType -eq 'MailContact')"
    Friend Const Exchange2010End As String = " -and (-not(Name -like 'SystemMailbox{*')) -and (-not(Name -like 'CAS_{*')) -and (-not(RecipientTypeDetailsValue -eq 'MailboxPlan'))"
    Friend Const Exchange2010Group As String = "(RecipientType -eq 'MailUniversalDistributionGroup') -or (RecipientType -eq 'MailUniversalSecurityGroup') -or (RecipientType -eq 'MailNonUniversalGroup')"
    Friend Const Exchange2010Mailbox As String = "(RecipientType -eq 'UserMailbox')"
    Friend Const Exchange2010Resource As String = "(RecipientTypeDetails -eq 'RoomMailbox') -or (RecipientTypeDetails -eq 'EquipmentMailbox')"
    Friend Const Exchange2010User As String = "(RecipientType -eq 'MailUser')"
    Friend Const LdapAll As String = "(mailNickname=*)"
    Friend Const LdapContact As String = "objectCategory=contact"
    Friend Const LdapContact2003 As String = "(objectCategory=contact)"
    Friend Const LdapEnd2003 As String = ")"
    Friend Const LdapEnd2007 As String = "(!(name=SystemMailbox{*))(!(name=CAS_{*)))"
    Friend Const LdapEnd2010 As String = "(!(name=SystemMailbox{*))(!(name=CAS_{*))(!(msExchRecipientTypeDetails=16777216))(!(msExchRecipientTypeDetails=536870912)))"
    Friend Const LdapGroup As String = "objectCategory=group"
    Friend Const LdapGroup2003 As String = "(objectCategory=group)"
    Friend Const LdapMailbox As String = "&(objectCategory=person)(objectClass=user)(homeMDB=*)"
    Friend Const LdapMailbox2003 As String = "(&(objectCategory=person)(objectClass=user)(homeMDB=*))"
    Friend Const LdapPre As String = "(&(mailNickname=*)"
    Friend Const LdapPre2003 As String = "(&(mailNickname=*)"
    Friend Const LdapResource As String = "msExchResourceMetaData=ResourceType:*"
    Friend Const LdapResource2003 As String = "(msExchResourceMetaData=ResourceType:*)"
    Friend Const LdapUser As String = "&(objectCategory=person)(objectClass=user)(!(homeMDB=*))(!(msExchHomeServerName=*))"
    Friend Const LdapUser2003 As String = "(&(objectCategory=person)(objectClass=user)(!(homeMDB=*))(!(msExchHomeServerName=*)))"
    Friend Const RecipientType As String = "RecipientType"
    Friend Function strFrFilterAll(ByVal strFilter As String) As String
        Return String.Format("({0})", strFilter)
    End Function
    Friend Function strFrFilterAnd(ByVal strFilter1 As String, ByVal strFilter2 As String) As String
        Return String.Format("{0}{1}", strFilter1, strFilter2)
    End Function
    Friend Function strFrFilterAndAnd(ByVal strFilter1 As String, ByVal strFilter2 As String, ByVal strFilter3 As String) As String
        Return String.Format("({0}) -and {1}{2}", strFilter1, strFilter2, strFilter3)
    End Function
    Friend Function strFrFilterDoubleHooked(ByVal strFilter As String) As String
        Return String.Format("({0})", strFilter)
    End Function
    Friend Function strFrFiltereq(ByVal strName As String, ByVal strValue As String) As String
        Return String.Format("({0} -eq '{1}')", strName, strValue)
    End Function
    Friend Function strFrFilterName(ByVal strName As String) As String
        Return String.Format("(name={0})", strName)
    End Function
    Friend Function strFrFilterNameObjCategoryAndPropname(ByVal strObjCategory As String, ByVal strPropName As String, ByVal strValue As String) As String
        Return String.Format("(&(objectCategory={0})({1}={2}))", strObjCategory, strPropName, strValue)
    End Function
    Friend Function strFrFilterNameObjCategoryAndPropnameWildCard(ByVal strObjCategory As String, ByVal strPropName As String, ByVal strValue As String) As String
        Return String.Format("(&(objectCategory={0})({1}=*{2}*))", strObjCategory, strPropName, strValue)
    End Function
    Friend Function strFrFilterNameSearchEntry(ByVal strPropName As String, ByVal strValue As String) As String
        Return String.Format("({0}=*{1}*)", strPropName, strValue)
    End Function
    Friend Function strFrFilterNotAll(ByVal strFilter As String) As String
        Return String.Format("(|{0})", strFilter)
    End Function
    Friend Function strFrFilterNotAllSpaced(ByVal strFilter As String) As String
        Return String.Format("(| {0})", strFilter)
    End Function
    Friend Function strFrFilterObjCategory(ByVal strObjCategory As String) As String
        Return String.Format("(objectCategory={0})", strObjCategory)
    End Function
    Friend Function strFrFilterObjClass(ByVal strObjClass As String) As String
        Return String.Format("(objectClass={0})", strObjClass)
    End Function
    Friend Function strFrFilterPropname(ByVal strPropName As String, ByVal strValue As String) As String
        Return String.Format("({0}={1})", strPropName, strValue)
    End Function
End Module

End Namespace

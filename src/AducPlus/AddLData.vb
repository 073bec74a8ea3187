' Carries a number string and a domain name, both lower-cased on construction, so a Nothing
' argument throws at ToLower.
Namespace AducPlus
 Public Class AddLData
     Public Number As String
     Public DomainName As String

     Public Sub New(ByVal strNumber As String, ByVal strDomainName As String)
         Number = strNumber.ToLower
         DomainName = strDomainName.ToLower
     End Sub
 End Class
End Namespace

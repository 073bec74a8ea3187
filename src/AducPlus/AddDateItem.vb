' Holds one logon date read from a directory server: the server's DNS host name, the attribute
' identifier and the date as text.
Namespace AducPlus
Public Class AddDateItem
    Public DnsHostName As String
    Public Identifier As String
    Public DateAsString As String
    Public Sub New(ByVal strDnsHostName As String, ByVal strIdentifier As String, strDate As String)
        DnsHostName = strDnsHostName
        Identifier = strIdentifier
        DateAsString = strDate
    End Sub
End Class
End Namespace

' Stand-in for the SID-history migration object (ProgId DSUtils.ClonePrincipal), which has no COM
' here: Connect names the source and destination domain controllers, and the migration adds the
' source account's SID to the destination account's sIDHistory over LDAP.
Imports System.DirectoryServices
Imports System.Runtime.InteropServices

Namespace ComObjects
<ProgId("DSUtils.ClonePrincipal")> Public Class ClonePrincipal

    Private SourceDomainController As String
    Private DestinationDomainController As String

    Public Sub Connect(ByVal strSourceDc As String, ByVal strSourceDomain As String, ByVal strDestinationDc As String, ByVal strDestinationDomain As String)
        SourceDomainController = strSourceDc
        DestinationDomainController = strDestinationDc
    End Sub

    Public Sub Migrateuserbysourcesamaccountname(ByVal strSourceSam As String, ByVal strDestinationSam As String, ByVal intFlags As Integer)
        If SourceDomainController Is Nothing Then Throw New COMException("Not connected to the domains.")
        Dim oSource As DirectoryEntry = FindAccount(SourceDomainController, strSourceSam)
        Dim oDestination As DirectoryEntry = FindAccount(DestinationDomainController, strDestinationSam)
        oDestination.Properties("sIDHistory").Add(oSource.Properties("objectSid").Value)
        oDestination.CommitChanges()
    End Sub

    Private Shared Function FindAccount(ByVal strDc As String, ByVal strSam As String) As DirectoryEntry
        Dim strDomainDn As String = CStr(New DirectoryEntry("LDAP://" & strDc & "/RootDSE").Properties("defaultNamingContext").Value)
        Dim oSearcher As New DirectorySearcher(New DirectoryEntry("LDAP://" & strDc & "/" & strDomainDn), "(sAMAccountName=" & strSam & ")")
        Dim oResult As SearchResult = oSearcher.FindOne()
        If oResult Is Nothing Then Throw New COMException("The account " & strSam & " was not found on " & strDc & ".")
        Return oResult.GetDirectoryEntry()
    End Function

End Class
End Namespace

' Reads one attribute of a FilterAdData's directory object from each listed server and stores each
' result as an AddDateItem in the item's ArrDateItems. Servers without a host name are reported
' through AddMessage and skipped. A server that already holds an entry for this identifier is not
' read again.
Namespace AducPlus
Public Class GetIdentifier
    Private Thread As FilterAdData
    Private Identifier As String
    Private Servers As ArrayList
    Public Sub New(ByVal sThreadItem As FilterAdData, strIdentifier As String, sArrServers As ArrayList)
        Thread = sThreadItem
        Identifier = strIdentifier
        Servers = sArrServers
    End Sub
    Public Sub GetItems()
        GoThroughServerList()
    End Sub
    Private Sub GoThroughServerList()
        Dim server As AddServer
        For Each server In Servers
            GetItem(server)
        Next
    End Sub
    Private Sub GetItem(ByVal a As AddServer)
        Try
            ' A failure on one server is reported, and the loop goes on with the next.
            If CheckConditions(a) = False Then Exit Sub
            If ContainsItem(a) = True Then Exit Sub
            ' The path is uppercased, then LdapPrefix is replaced by itself plus the host name and
            ' HostSuffix, so the entry is read through this server.
            Thread.ArrDateItems.Add(New AddDateItem(a.DnsHostName, Identifier, New ADEntry(Thread.lItem.AdsPath.ToUpper(Globalization.CultureInfo.CurrentCulture).Replace(Localization.StringResources2.LdapPrefix, Localization.StringResources2.LdapPrefix + a.DnsHostName + Localization.Separators.HostSuffix)).RetAttrToString(Identifier)))
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        End Try
    End Sub
    Private Function CheckConditions(a As AddServer) As Boolean
        ' Returns True only for a non-empty host name; the Nothing and empty cases both fall
        ' through to the default False.
        If a.DnsHostName Is Nothing Then
            a.AddMessage()
        Else
            If a.DnsHostName = String.Empty Then
                a.AddMessage()
            Else
                Return True
            End If
        End If
    End Function
    Private Function ContainsItem(a As AddServer) As Boolean
        Dim item As AddDateItem
        For Each item In Thread.ArrDateItems
            ' Matches on host name and identifier together, so one server can hold entries for
            ' several identifiers.
            If item.DnsHostName = a.DnsHostName Then
                If item.Identifier = Identifier Then Return True
            End If
        Next
    End Function
End Class
End Namespace

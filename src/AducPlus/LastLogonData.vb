' Picks, from collected AddDateItem entries, the latest date reported by the given servers for one
' identifier, together with the server that reported it. The result is computed once, on the first
' read of DateItem. If none of the given servers is in the domain's server list, a
' ConfigTextFourteen placeholder is used. Otherwise a ConfigTextThirteen placeholder is kept until
' a usable entry replaces it.
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Namespace AducPlus
Public Class LastLogonData
    Private ArrLogons As ArrayList
    Private Domain As AddDomain
    Private Identifier As String
    Private Servers As ArrayList
    Private BooContainsServer2 As Boolean
    Private BooContainsServer As Boolean
    Private sDateItem As AddDateItem
    Public Sub New(ByVal sArrLogons As ArrayList, sDomain As AddDomain, strIdentifier As String, sArrServers As ArrayList)
        ArrLogons = sArrLogons
        Domain = sDomain
        Identifier = strIdentifier
        Servers = sArrServers
    End Sub
    ''' <summary>
    ''' Assigning a value before the first read skips the computation; assigning Nothing makes the
    ''' next read compute again.
    ''' </summary>
    Public Property DateItem As AddDateItem
        Get
            If sDateItem Is Nothing Then SetItem()
            Return sDateItem
        End Get
        Set
            sDateItem = value
        End Set
    End Property
    Public ReadOnly Property TrueLastLogon As String
        Get
            Return DateItem.DateAsString
        End Get
    End Property
    Public ReadOnly Property LastLogonServer As String
        Get
            Return DateItem.DnsHostName
        End Get
    End Property
    Private Sub SetItem()
        GetDateItem()
        SetDateItem()
    End Sub
    Private Sub GetDateItem()
        ' GetDateItem and SetDateItem read the same cached flag, so exactly one of them sets the
        ' result.
        If IsContainsServer = True Then Exit Sub
        DateItem = New AddDateItem(Localization.ConfigTexts.ConfigTextTwelve, Identifier, Localization.ConfigTexts.ConfigTextFourteen)
    End Sub
    Private Sub SetDateItem()
        If IsContainsServer = False Then Exit Sub
        DateItem = New AddDateItem(Localization.ConfigTexts.ConfigTextTwelve, Identifier, Localization.ConfigTexts.ConfigTextThirteen)
        GoThroughLogons()
    End Sub
    Private Sub GoThroughLogons()
        Dim login As AddDateItem
        For Each login In ArrLogons
            GetLogin(login)
        Next
    End Sub
    Private Sub GetLogin(ByVal a As AddDateItem)
        Try
            If Continue1(a) = True Then Exit Sub
            If Continue2(a) = True Then Exit Sub
            If Continue3(a) = True Then Exit Sub
            ReplaceStandardValue(a)
            ReplaceValue(a)
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        End Try
    End Sub
    Private Sub ReplaceStandardValue(a As AddDateItem)
        ' The first accepted entry replaces the placeholder; ReplaceValue then compares it with
        ' itself, and the >= test leaves it in place.
        If DateItem.DateAsString <> Localization.ConfigTexts.ConfigTextThirteen Then Exit Sub
        DateItem = a
    End Sub
    Private Sub ReplaceValue(a As AddDateItem)
        If DateItem.DateAsString = Localization.ConfigTexts.ConfigTextThirteen Then Exit Sub
        ' A later entry wins, and on equal dates the earlier one in ArrLogons stays. Text that
        ' Date.Parse cannot read throws, and GetLogin reports the error.
        If Date.Parse(DateItem.DateAsString) >= Date.Parse(a.DateAsString) Then Exit Sub
        DateItem = a
    End Sub
    Private ReadOnly Property IsContainsServer As Boolean
        Get
            ' BooContainsServer2 marks that the search has run, so it happens only once even when
            ' no server matches.
            If BooContainsServer2 = False Then
                BooContainsServer2 = True
                SearchServer()
            End If
            Return BooContainsServer
        End Get
    End Property
    Private Sub SearchServer()
        Dim server As AddServer
        Dim Item As AddServer
        For Each server In Domain.arrAddServers
            For Each Item In Servers
                If EqualServers(server, Item) = True Then
                    BooContainsServer = True
                    Exit Sub
                End If
            Next
        Next
    End Sub
    Private Function EqualServers(a As AddServer, b As AddServer) As Boolean
        ' Servers match by the AdsPath of their list items, not by host name.
        If a.lItem.AdsPath = b.lItem.AdsPath Then Return True
    End Function
    Private Function Continue1(a As AddDateItem) As Boolean
        ' With strFrBothLogons every identifier is accepted; otherwise only entries for this
        ' identifier are accepted.
        If Identifier = Localization.LocalizedStrings.strFrBothLogons _
            Then Exit Function
        If Identifier = a.Identifier Then Exit Function
        Return True
    End Function
    Private Function Continue2(a As AddDateItem) As Boolean
        Dim Item As AddServer
        For Each Item In Servers
            ' Entries from hosts outside Servers are skipped.
            If Item.DnsHostName = a.DnsHostName Then Exit Function
        Next
        Return True
    End Function
    Private Function Continue3(a As AddDateItem) As Boolean
        ' Entries whose text equals the ConfigTextThirteen placeholder are skipped, so they never
        ' replace the placeholder or reach Date.Parse.
        If a.DateAsString = Localization.ConfigTexts.ConfigTextThirteen Then Return True
    End Function
End Class
End Namespace

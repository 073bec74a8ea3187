Option Strict On
Option Explicit On
Option Infer Off

Namespace AducPlus
''' <summary>
''' Reports a user's mailbox size, read over WMI from the mail server that holds the user's home
''' server attribute.
''' </summary>
Public Class ADMailboxSize

    Private strAdsPath As String    '   the adspath
    Private ulngSize As ULong       '   the mailboxsize in kylobytes
    Private strMessage As String    '   the message
    Private strExchangeServer As String '   the strExchangeServer
    Private strDisplayname As String    '   Display name
    Private objDomain As AddDomain      '   domain
    Private objExchange As AddExchange  '   exchange
    Private objChecker As ConnChecker   '   checker

    Public Sub New(ByVal sAdsPath As String)
        strAdsPath = sAdsPath
    End Sub

    Public Function ReturnSize() As String
        ' Order matters. IsNotConnectedToWmi returns False only when Exchange was found, because
        ' Checker stays Nothing without it. That lets the two later checks use Exchange and
        ' Checker without a null test. Exit Try jumps to the Return with whatever message has been
        ' set.
        Try
            '   return Not Connected to WMI
            If IsNotConnectedToWmi() Then Exit Try
            '   return exchange is not 2003
            If ExchangeIsNotCorrect() Then Exit Try
            '   return exchange WMI is not connected
            If ExchangeWmiIsNotConnected() Then Exit Try

            '   return the Mailboxsize
            ReturnMailboxSize()

        Catch exc As Exception
            '   catch any error and write it out.
            Dim myEx As New ErrControl(exc)
            myEx.FormErCon()
        End Try

        ' Nothing is returned when no matching mail server was found, because that check sets no
        ' message.
        Return strMessage
    End Function
    '   return the Mailboxsize
    '---------------------------------------------------------------------------
    Private Sub ReturnMailboxSize()
        '   create an wmi connection
        Dim wmi As New WMIexchange(Checker)
        '   get the mailbox size
        ulngSize = wmi.MailboxSize(WmiObjectType.D, _
                    Localization.WmiLabels.strFrWmiMailboxSize, _
                    DisplayName)
        ' The size is in kilobytes and is shown in megabytes, rounded to two places, e.g. 2560 /
        ' 1024 = 2.5. ToString uses the current culture.
        strMessage = Localization.InterfaceStrings2.strFrInterfaceDataAmount(Math.Round(ulngSize / 1024, 2).ToString)
    End Sub

    '   ExchangeServerDomainController
    '--------------------------------------------------------------------------
    Private ReadOnly Property ExchangeServer() As String
        Get
            '   return it if it is filled
            If strExchangeServer Is Nothing Then
                '   fill the string with the exchange server
                strExchangeServer = New ADEntry(strAdsPath).RetAttrToString(Localization.LocalizedStrings.strFrExchangeHomeServer)
            End If
            '   return the string
            Return strExchangeServer
        End Get
    End Property

    '   the displayname of the user object
    '---------------------------------------------------------------------------
    Private ReadOnly Property DisplayName() As String
        Get
            '   return it if it is filled
            If strDisplayname Is Nothing Then
                '   fill the displayname of the user object
                strDisplayname = New ADEntry(strAdsPath).RetAttrToString(Localization.LocalizedStrings.strFrDisplayName)
            End If
            '   return the string
            Return strDisplayname
        End Get
    End Property
    '   create a domain object
    '---------------------------------------------------------------------------
    Private ReadOnly Property Domain() As AddDomain
        Get
            '   return it if it is filled
            If objDomain Is Nothing Then
                '   fill the domain object
                objDomain = New ADDomain().GetDomainFromPath(strAdsPath)
            End If
            '   return the object
            Return objDomain
        End Get
    End Property
    '   find the corresponding exchange server object
    '--------------------------------------------------------------------------
    Private ReadOnly Property Exchange() As AddExchange
        Get
            '   return it if it is filled
            If objExchange Is Nothing Then
                '   search for the exchange server
                Dim myExchange As AddExchange
                ' The first server in list order whose name equals the home server value, or its
                ' last "=name" part, wins. The match is case-insensitive.
                For Each myExchange In Domain.arrMailServers
                    Dim strHome As String = ExchangeServer.ToLower(System.Globalization.CultureInfo.CurrentCulture)
                    Dim strName As String = myExchange.ServerName.ToLower(System.Globalization.CultureInfo.CurrentCulture)
                    If strHome = strName OrElse strHome.EndsWith("=" & strName, StringComparison.Ordinal) Then
                        objExchange = myExchange
                        Exit For
                    End If
                Next
            End If
            '   return the object
            Return objExchange
        End Get
    End Property
    '   a connection checker
    '--------------------------------------------------------------------------
    Private ReadOnly Property Checker() As ConnChecker
        Get
            '   return it if it is filled
            If objChecker Is Nothing AndAlso Not Exchange Is Nothing Then
                '   create a connection checker
                objChecker = Exchange.Checker
            End If
            '   return the object
            Return objChecker
        End Get
    End Property

    '   return TRUE if connection is not possible
    '--------------------------------------------------------------------------
    Private Function IsNotConnectedToWmi() As Boolean
        '   return if a checker for the exchange server is found
        If Not Checker Is Nothing Then Return False
        '   exchange is not connected, return true
        Return True
    End Function
    '   return TRUE if exchange is not the correct version
    '--------------------------------------------------------------------------
    Private Function ExchangeIsNotCorrect() As Boolean
        '   return false if exchange is 2003
        If Exchange.Is2003 Then Return False
        '   set the message
        strMessage = Localization.LocalizedStrings.strFrNotSupported
        '   set that we want to exit.
        Return True
    End Function
    '   return TRUE if exchange WMI connection is not possible
    '--------------------------------------------------------------------------
    Private Function ExchangeWmiIsNotConnected() As Boolean
        '   return if exchange WMI connection is possible
        If Checker.IsExchangeWmiConnected Then Return False
        '   set the message
        strMessage = Checker.Message
        '   set that we want to exit.
        Return True
    End Function
End Class
End Namespace

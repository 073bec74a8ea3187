' Holds the layered connection checks for one computer. ConnCheckWMI and ConnCheckExchangeWMI
' validate their target and send escaping exceptions to ErrControl, while ConnDNS and
' ConnExchangeWmi do the lookup or connection and keep results in public members. ConnCheckPing
' tries up to three targets for one directory object, its NetBIOS name, its directory DNS host
' name and the first address DNS resolves for the NetBIOS name. Settings choose which targets are
' tried and in what order, each target is retried a configured number of times, and trying stops
' once one answers. ConnDNS resolves a name once and derives the first address, an IPv4 list
' string and per-family lists from that single result.
Imports Localization

Namespace AducPlus
#Region "ConnCheckExchangeWMI"
Public Class ConnCheckExchangeWMI

    ' *************************************************************************
    ' Globals
    ' *************************************************************************

    Public ConString As String
    ''' <summary>
    ''' Created with the wrapper, so WmiException, IsWmiConnected and Scope can be read even when
    ''' Connect skipped an empty ConString.
    ''' </summary>
    Private myConnExchangeWmi As New ConnExchangeWmi


    Public Sub New([strConString] As String)
        ConString = [strConString]
    End Sub

    ''' <summary>
    ''' An empty ConString leaves the worker untouched; exceptions that escape it go to ErrControl
    ''' instead of the caller.
    ''' </summary>
    Public Sub Connect()

        Try

            'If the connection string is not specified return
            If WmiFail() = True Then Exit Sub

            'Make the connection
            myConnExchangeWmi.Connect([ConString])

        Catch ex As System.Exception
            Dim m As New ErrControl(ex)
            m.FormErCon()
        End Try

    End Sub

    '***************************************************************************
    ' External/Get
    '***************************************************************************

    Public ReadOnly Property WmiException() As System.Exception
        Get
            Return myConnExchangeWmi.WmiException
        End Get
    End Property

    Public ReadOnly Property IsWmiConnected() As Boolean
        Get
            Return myConnExchangeWmi.IsWmiConnected
        End Get
    End Property

    Public ReadOnly Property Scope() As Management.ManagementScope
        Get
            Return myConnExchangeWmi.Scope
        End Get
    End Property

    '***************************************************************************
    ' Privates
    '***************************************************************************

    Private Function WmiFail() As Boolean

        'If strConstring is not set exit the function
        If ConString Is Nothing _
          Or ConString = String.Empty Then Return True
    End Function
End Class
#End Region


#Region "ConnCheckPing"
Public Class ConnCheckPing

    ''' <summary>
    ''' Each records whether the attempt on that target left the host up; a target never tried keeps
    ''' False.
    ''' </summary>
    Public IsPingableOnNetbios As Boolean
    Public IsPingableOnAdDnsHostName As Boolean
    Public IsPingableOnIpAddress As Boolean

    Private Netbios As String
    Private AdDnsHostNname As String
    Public myConnCheckDns As ConnCheckDNS
    Private AdsPath As String
    Private myConnPing As New ConnPing
    ''' <summary>
    ''' Attempt counter for the current target, reset before each target's first attempt.
    ''' </summary>
    Private myPingCount As Integer

    Public Sub New(ByVal strAdsPath As String)
        AdsPath = [strAdsPath]
    End Sub

    Public Sub Connect()
        Ping()
    End Sub

    Public Sub RePing()
        ' Pings again whatever target the latest ConnPing used, with the same retry rule, without
        ' updating the per-target flags.
        Pingit(Me.ConString)
    End Sub

    Private Sub Ping()

        Try

            'If Ping Host Name is not specified return
            If PingFail() = True Then Exit Sub

            'Make the connection
            Me.PingNetbiosFirst()
            ' Only one of these two pings anything, since each exits on the opposite value of
            ' SettingNetbiosFirst.
            Me.PingIpAddressFirst()

        Catch ex As System.Exception
            Dim m As New ErrControl(ex)
            m.FormErCon()
        End Try
    End Sub

    '***************************************************************************
    ' Ping Privates
    '***************************************************************************

    Private Sub PingNetbiosFirst()
        If Helpers.AppHelper.SettingNetbiosFirst = False Then Exit Sub
        PingOnNetbios()
        PingOnAdDnsHostName()
        PingOnIpAddress()
    End Sub

    Private Sub PingIpAddressFirst()
        If Helpers.AppHelper.SettingNetbiosFirst = True Then Exit Sub
        PingOnIpAddress()
        PingOnNetbios()
        PingOnAdDnsHostName()
    End Sub

    Private Sub PingOnNetbios()
        If Helpers.AppHelper.SettingOnNetbios = False Then Exit Sub
        ' This is skipped once an earlier target answered. IsUp reflects only the latest
        ' ConnPing.
        If Me.IsUp = True Then Exit Sub
        Pingit(Me.NetbiosName)
        IsPingableOnNetbios = Me.IsUp
    End Sub

    Private Sub PingOnAdDnsHostName()
        ' Gated by SettingOnNetbios like the NetBIOS ping, and skipped once an earlier target
        ' answered.
        If Helpers.AppHelper.SettingOnNetbios = False Then Exit Sub
        If Me.IsUp = True Then Exit Sub
        Pingit(Me.adDnsHostName)
        IsPingableOnAdDnsHostName = Me.IsUp
    End Sub

    Private Sub PingOnIpAddress()
        If Helpers.AppHelper.SettingOnIpAddress = False Then Exit Sub
        If Me.IsUp = True Then Exit Sub
        ' Reading connCheckDns resolves the NetBIOS name on first use. IpAddress is the first
        ' resolved address, or empty when the lookup failed or found none, in which case Pingit
        ' does nothing.
        Pingit(Me.connCheckDns.IpAddress)
        IsPingableOnIpAddress = Me.IsUp
    End Sub

    '***************************************************************************
    ' PingIt Privates
    '***************************************************************************

    Private Sub Pingit([CString] As String)
        ' An empty target makes no attempt, so IsUp stays as the previous ConnPing left it.
        If IsEmptyString([CString]) = True Then Exit Sub
        PingitFirstTime(CString)
        PingitSecondTime(CString)
    End Sub

    Private Sub PingitFirstTime(ByVal [CString] As String)
        ' The counter restarts for each target, so the retry limit applies per target.
        myPingCount = 0
        PingitSingular([CString])
    End Sub

    Private Sub PingitSecondTime(ByVal [CString] As String)
        While PingitIsTrue = True
            PingitSingular([CString])
        End While
    End Sub

    ''' <summary>
    ''' Retries only while the latest attempt was pingable but not up and fewer than
    ''' SettingPingRetries attempts were made. Example: with 3, a down host gets attempts 1, 2 and
    ''' 3, then the count reaches 3 and the loop stops; with 0 or 1 only the first attempt runs.
    ''' </summary>
    Private Function PingitIsTrue() As Boolean
        If Me.IsPingable = False Then Exit Function
        If Me.IsUp = True Then Exit Function
        If Me.myPingCount >= Helpers.AppHelper.SettingPingRetries Then Exit Function
        Return True
    End Function

    Private Sub PingitSingular(ByVal [CString] As String)
        ' A fresh ConnPing per attempt means every status property reflects only the latest
        ' attempt.
        myConnPing = New ConnPing
        Me.myConnPing.Connect([CString])
        Me.myPingCount += 1
    End Sub

    '***************************************************************************
    ' External/Get
    '***************************************************************************

    Public ReadOnly Property ConString() As String
        Get
            Return Me.myConnPing.ConString
        End Get
    End Property

    Public ReadOnly Property IsPingable() As Boolean
        Get
            Return Me.myConnPing.IsPingable
        End Get
    End Property

    Public ReadOnly Property IsUp() As Boolean
        Get
            Return Me.myConnPing.IsUp
        End Get
    End Property

    Public ReadOnly Property IsDestinationNetworkUnreachable() As Boolean
        Get
            Return Me.myConnPing.IsDestinationNetworkUnreachable
        End Get
    End Property

    Public ReadOnly Property IsDestinationProhibited() As Boolean
        Get
            Return Me.myConnPing.IsDestinationProhibited
        End Get
    End Property

    Public ReadOnly Property IsTimedOut() As Boolean
        Get
            Return Me.myConnPing.IsTimedOut
        End Get
    End Property

    Public ReadOnly Property IsHostUnreachable() As Boolean
        Get
            Return Me.myConnPing.IsHostUnreachable
        End Get
    End Property

    Public ReadOnly Property RoundTripTime() As Long
        Get
            Return Me.myConnPing.RoundTripTime
        End Get
    End Property

    Public ReadOnly Property NetbiosName() As String
        Get
            ' Directory name read once it is needed and cached while non-Nothing.
            If Me.Netbios Is Nothing = True Then
                Dim ent As New ADEntry(AdsPath)
                Netbios = ent.RetAttrToString(LocalizedStrings.strFrAdName)
            End If
            Return Me.Netbios
        End Get
    End Property

    Private Property connCheckDns() As ConnCheckDNS
        Get
            ' Built and connected on first read only; a wrapper placed in the public field or
            ' given to the setter beforehand is used without a new lookup.
            If Me.myConnCheckDns Is Nothing = True Then
                myConnCheckDns = New ConnCheckDNS(Me.NetbiosName)
                myConnCheckDns.Connect()
            End If
            Return myConnCheckDns
        End Get
        Set(ByVal value As ConnCheckDNS)
            myConnCheckDns = value
        End Set
    End Property

    Private ReadOnly Property adDnsHostName() As String
        Get
            ' Directory DNS host name, read on first use and cached while non-Nothing.
            If Me.AdDnsHostNname Is Nothing = True Then
                Dim ent As New ADEntry(AdsPath)
                AdDnsHostNname = ent.RetAttrToString(LocalizedStrings.strFrDNSHostName)
            End If
            Return Me.AdDnsHostNname
        End Get
    End Property

    '***************************************************************************
    ' Ping
    '***************************************************************************

    Private Function PingFail() As Boolean

        'If AdsPath is not set exit the function.
        If AdsPath Is Nothing _
          Or AdsPath = String.Empty Then Return True
    End Function

    ''' <summary>
    ''' Falls through to False for any non-empty string.
    ''' </summary>
    Private Function IsEmptyString(ByVal a As String) As Boolean

        'If String is not set exit the function.
        If a Is Nothing _
          Or a = String.Empty Then Return True
    End Function

End Class
#End Region


#Region "ConnCheckWMI"
Public Class ConnCheckWMI

    Public ConString As String
    Private myConnWMI As New ConnWMI

    Public Sub New([strConString] As String)
        ConString = [strConString]
    End Sub

    Public Sub Connect()
        Try
            'If the connection string is not specified return
            If WMIFail() = True Then Exit Sub

            'Make the connection
            myConnWMI.Connect([ConString])

        Catch ex As System.Exception
            Dim m As New ErrControl(ex)
            m.FormErCon()
        End Try
    End Sub

    '***************************************************************************
    ' External/Get
    '***************************************************************************

    Public ReadOnly Property WmiException() As System.Exception
        Get
            Return myConnWMI.WmiException
        End Get
    End Property

    Public ReadOnly Property IsWmiConnected() As Boolean
        Get
            Return myConnWMI.IsWmiConnected
        End Get
    End Property

    Public ReadOnly Property Scope() As Management.ManagementScope
        Get
            Return myConnWMI.Scope
        End Get
    End Property

    '***************************************************************************
    ' Privates
    '***************************************************************************

    Private Function WMIFail() As Boolean

        'If strConstring is not set exit the function
        If ConString Is Nothing _
          Or ConString = String.Empty Then Return True
    End Function

End Class
#End Region


#Region "ConnDNS"
''' <summary>
''' Resolves one name with Net.Dns and keeps the results in public fields and lazily built lists.
''' </summary>
Public Class ConnDNS

    ''' <summary>
    ''' Stays empty until a lookup returns at least one address; then holds the first address as
    ''' text.
    ''' </summary>
    Public IpAddress As String = String.Empty
    Public IpConnect As System.Net.IPAddress
    ''' <summary>
    ''' Set True before the lookup and back to False if it throws, so True means resolution did not
    ''' throw, even with no addresses. An empty name leaves it unchanged.
    ''' </summary>
    Public IsDnsAble As Boolean

    ' *************************************************************************
    ' Globals
    ' *************************************************************************

    Private NetbiosName As String
    ''' <summary>
    ''' Lookup result kept for the life of the instance; a later Connect reuses it, even when given
    ''' another name.
    ''' </summary>
    Private _ipAddresses As Net.IPAddress()
    Private AddressString As String
    Private sIpAddresses As ArrayList
    Private sIPv4Addresses As ArrayList
    Private sIPv6Addresses As ArrayList

    Public Sub Connect(ByVal strNetbiosName As String)
        Me.NetbiosName = strNetbiosName
        Me.DnsCallMethodName()
    End Sub

    Private Sub DnsCallMethodName()
        Try

            'If DNS Host Name is not specified return
            If DnsFail() = True Then Exit Sub

            'Make the connection
            IsDnsAble = True
            Me.CaptureConnectedIP()

        Catch ex As System.Exception
            IsDnsAble = False
        Finally
            ' Pauses on every path, including the empty-name exit, for the delay given by
            ' NumericLimits.ValueLowerD.
            System.Threading.Thread.Sleep(NumericLimits.ValueLowerD)
        End Try
    End Sub

    Private Sub CaptureConnectedIP()
        ' No addresses leaves IpConnect Nothing and IpAddress empty.
        If Me.IPs Is Nothing = True Then Exit Sub
        If Me.IPs.Length = 0 Then Exit Sub
        CaptureConnectedIPAddress()
        CaptureConnectedIPAddressString()
    End Sub

    Private Sub CaptureConnectedIPAddress()
        ' The first address Net.Dns returned, whichever address family it belongs to.
        Me.IpConnect = Me.IPs(0)
    End Sub

    Private Sub CaptureConnectedIPAddressString()
        Me.IpAddress = Me.IPs(0).ToString()
    End Sub

    ' *************************************************************************
    ' Properties
    ' *************************************************************************

    Private ReadOnly Property IPs() As Net.IPAddress()
        Get
            ' Net.Dns.GetHostAddresses throws when the name cannot be resolved; within
            ' DnsCallMethodName that turns IsDnsAble False.
            If Me._ipAddresses Is Nothing = True Then _
                Me._ipAddresses = Net.Dns.GetHostAddresses(Me.NetbiosName)
            Return Me._ipAddresses
        End Get
    End Property

    Public ReadOnly Property IpAddressString() As String
        Get
            ' With no IPv4 address AddressString stays Nothing, so the scan repeats on every read
            ' and Nothing is returned.
            If Me.AddressString Is Nothing = True Then _
                CaptureConnectedIpAsString()
            Return Me.AddressString
        End Get
    End Property

    Private Sub CaptureConnectedIpAsString()
        For Each ip As System.Net.IPAddress In Me.IPs
            CaptureConnectedIpAsStringOne(ip)
        Next
        If Me.AddressString IsNot Nothing AndAlso Me.AddressString.StartsWith(Helpers.AppHelper.SettingInstringDelimiter) = True Then
            Me.AddressString = Replace(Me.AddressString, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
        End If
    End Sub

    Private Sub CaptureConnectedIpAsStringOne(ByVal a As System.Net.IPAddress)
        ' Only IPv4 addresses go into the string; IPv6 ones are skipped.
        If a.AddressFamily <> Net.Sockets.AddressFamily.InterNetwork Then Exit Sub
        Me.AddressString &= Helpers.AppHelper.SettingInstringDelimiter & a.ToString()
    End Sub

    Public ReadOnly Property IPAddresses() As ArrayList
        Get
            ' Each list is built once from the cached lookup and the same instance is returned
            ' afterwards, so changes made by a caller persist.
            If Me.sIpAddresses Is Nothing = True Then
                Me.sIpAddresses = New ArrayList()
                For Each ip As Net.IPAddress In IPs
                    Me.sIpAddresses.Add(ip)
                Next
            End If
            Return Me.sIpAddresses
        End Get
    End Property

    Public ReadOnly Property IPv4Addresses() As ArrayList
        Get
            If Me.sIPv4Addresses Is Nothing = True Then
                Me.sIPv4Addresses = New ArrayList()
                For Each ip As Net.IPAddress In Me.IPs
                    If ip.AddressFamily <> Net.Sockets.AddressFamily.InterNetwork Then Continue For
                    Me.sIPv4Addresses.Add(ip)
                Next
            End If
            Return Me.sIPv4Addresses
        End Get
    End Property

    Public ReadOnly Property IPv6Addresses() As ArrayList
        Get
            If Me.sIPv6Addresses Is Nothing = True Then
                Me.sIPv6Addresses = New ArrayList()
                For Each ip As Net.IPAddress In Me.IPs
                    If ip.AddressFamily <> Net.Sockets.AddressFamily.InterNetworkV6 Then Continue For
                    Me.sIPv6Addresses.Add(ip)
                Next
            End If
            Return Me.sIPv6Addresses
        End Get
    End Property

    '***************************************************************************
    ' Privates
    '***************************************************************************

    Private Function DnsFail() As Boolean

        'If strNetbiosName is not set exit the function.
        If NetbiosName Is Nothing _
          Or NetbiosName = String.Empty Then Return True

    End Function
End Class
#End Region


#Region "ConnExchangeWmi"
Public Class ConnExchangeWmi

    ' *************************************************************************
    ' Globals
    ' *************************************************************************
    Public IsWmiConnected As Boolean
    ''' <summary>
    ''' Holds the last exception from a connection attempt; a later success does not clear it.
    ''' </summary>
    Public WmiException As System.Exception
    Private ConString As String

    ' *************************************************************************
    ' External
    ' *************************************************************************

    Public Sub Connect(ByVal strConString As String)

        'set wmi string
        ConString = strConString

        'connection
        WmiCallMethodName()
    End Sub

    ' *************************************************************************
    ' Privates
    ' *************************************************************************
    ' Wmi Call Method Name
    ' *************************************************************************

    Private Sub WmiCallMethodName()
        Try

            'If the connection string is not specified return
            If WmiFail() = True Then Exit Sub

            'Make the connection
            Me.Scope.Connect()
            ' Written only after a Connect that did not throw, so a failure leaves the previous
            ' value, False on a fresh instance.
            Me.IsWmiConnected = Me.Scope.IsConnected
        Catch ex As System.Exception
            Me.WmiException = ex
        Finally
            ' Pauses on every path, including the empty-target exit, for the delay given by
            ' NumericLimits.ValueLowerD.
            System.Threading.Thread.Sleep(NumericLimits.ValueLowerD)
        End Try
    End Sub

    ' *************************************************************************
    ' Properties
    ' *************************************************************************

    Private _Scope As System.Management.ManagementScope
    Public ReadOnly Property Scope() As System.Management.ManagementScope
        Get
            If Me._Scope Is Nothing = True Then
                ' Connect must store ConString before the first read, because the path is built
                ' once from ConString placed between a fixed prefix and suffix, with options from
                ' ConnOptions, and is never rebuilt.
                Me._Scope = New System.Management.ManagementScope(StringResources2.UncPrefix & ConString & QuaternaryStrings.QuaternarySlot03, New ConnOptions().Options)
            End If
            Return Me._Scope
        End Get
    End Property

    ' *************************************************************************
    ' Privates
    ' *************************************************************************
    Private Function WmiFail() As Boolean
        'If strConstring is not set exit the function
        If ConString Is Nothing Or ConString = String.Empty Then Return True
    End Function

End Class
#End Region

End Namespace

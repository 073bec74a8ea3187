Imports System.Globalization
Imports System.Management
Imports System.Net.NetworkInformation
Imports System.Text
Imports System.Threading
Imports Localization

Namespace AducPlus
''' <summary>
''' Builds one readable status string from a check object. MyMessage lives on the instance and
''' changes only when a branch matches, so a check that matches nothing returns whatever the
''' previous call left, starting from an empty string.
''' </summary>
Public Class ConnMessage
    Private MyMessage As String = String.Empty
    Private MyConnCheckPing As ConnCheckPing
    Private MyConnCheckDns As ConnCheckDNS
    Private MyConnCheckWmi As ConnCheckWMI
    Private MyConnCheckExchangeWmi As ConnCheckExchangeWMI
#Region "MessagePing"
    ''' <summary>
    ''' Will Return The Generated ConnMessage, It Will Test The ConnCheckPing
    ''' Class And It's Related myConnCheckDns Within It.
    ''' </summary>
    ''' <param name="sConnCheckPing">The ConnCheckPing To Assess.</param>
    ''' <returns>ConnMessage Object.</returns>
    Public Function PingMessage(ByVal sConnCheckPing As ConnCheckPing) As String
        MyConnCheckPing = sConnCheckPing
        ' sConnCheckPing must not be Nothing. Its DNS check is read here, before TestPingMessages
        ' reaches its own Nothing test.
        MyConnCheckDns = sConnCheckPing.myConnCheckDns
        ' The ping text is written first and the DNS step may then replace it. A DNS check that
        ' reports IsDnsAble leaves the ping text in place.
        Me.TestPingMessages()
        Me.TestDnsMessages()
        Return MyMessage
    End Function
    ''' <summary>
    ''' Will Try To Test The ConnCheckPing Object And Generate A Readable
    ''' String To Show The User As To The State Of The ConnCheckPing.
    ''' </summary>
    Private Sub TestPingMessages()
        If MyConnCheckPing Is Nothing Then
            Exit Sub
        End If
        ' The order decides which text wins, and an up host is reported before any failure flag is
        ' looked at.
        If Me.TestIsUp Then
            Exit Sub
        End If
        If Me.TestIsTimedOut Then
            Exit Sub
        End If
        If Me.TestIsHostUnreachable Then
            Exit Sub
        End If
        If Me.TestIsDestinationNetworkUnreachable Then
            Exit Sub
        End If
        If Me.TestIsDestinationProhibited Then
            Exit Sub
        End If
        If Me.TestIsPingable Then
            Exit Sub
        End If
        ' Reached when no test returned True. TestIsPingable returns True only for a host that is
        ' not pingable while NetBIOS is on and IP address is off, so a pingable host with no other
        ' flag set also ends here.
        MyMessage = InterfaceStrings.strFrInterfaceUnknownPingError
    End Sub
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Ping Timeout.
    ''' </summary>
    ''' <returns>String Readable Message To The User</returns>
    Private Function TestIsTimedOut() As Boolean
        ' Exit Function returns False, which lets the caller move on to the next test.
        If Not MyConnCheckPing.IsTimedOut Then
            Exit Function
        Else
            MyMessage = InterfaceStrings.strFrInterfaceNoPingReply
            Return True
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Host Unreachable.
    ''' </summary>
    ''' <returns>String Readable Message To The User</returns>
    Private Function TestIsHostUnreachable() As Boolean
        If Not MyConnCheckPing.IsHostUnreachable Then
            Exit Function
        Else
            MyMessage = InterfaceStrings.strFrInterfaceHostUnreachable
            Return True
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Network Unreachable.
    ''' </summary>
    ''' <returns>String Readable Message To The User</returns>
    Private Function TestIsDestinationNetworkUnreachable() As Boolean
        If Not MyConnCheckPing.IsDestinationNetworkUnreachable Then
            Exit Function
        Else
            MyMessage = InterfaceStrings.strFrInterfaceDestinationNetworkProhibited
            Return True
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Destination Network Unreachable.
    ''' </summary>
    ''' <returns>String Readable Message To The User</returns>
    Private Function TestIsDestinationProhibited() As Boolean
        If Not MyConnCheckPing.IsDestinationProhibited Then
            Exit Function
        Else
            MyMessage = InterfaceStrings.strFrInterfaceDestinationProhibited
            Return True
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage for A NetBiosName 
    ''' (Array Contains (NetBiosName)) 'Unable To Connect To Computer.
    ''' Through Netbios.
    ''' </summary>
    ''' <returns>String Readable Message To The User</returns>
    Private Function TestIsPingable() As Boolean
        ' Returns True only when the host is not pingable, SettingOnNetbios is on and
        ' SettingOnIpAddress is off. Every other combination returns False.
        If MyConnCheckPing.IsPingable Then
            'Ignore.
        ElseIf Helpers.AppHelper.SettingOnNetbios Then
            ' SettingOnNetbios is already True here, so this reduces to a test of
            ' SettingOnIpAddress.
            If Helpers.AppHelper.SettingOnNetbios AndAlso Helpers.AppHelper.SettingOnIpAddress Then
                'Ignore.
            Else
                MyMessage = InterfaceStrings.strFrInterfaceUnabletoconnecttocomputeronNetBiosName(MyConnCheckPing.NetbiosName)
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage When The ConnCheckPing Is Up.
    ''' </summary>
    ''' <returns>String Readable Message To The User</returns>
    Private Function TestIsUp() As Boolean
        If Not MyConnCheckPing.IsUp Then
            Exit Function
        Else
            ' Returns True even when none of the three connection flags is set, in which case the
            ' message keeps its earlier value.
            Me.TestWhereConnected()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Will Try And Flesh Out The Readable String For When The ConnCheckPing Is Up.
    ''' </summary>
    Private Sub TestWhereConnected()
        ' Each step overwrites the one before it when it matches. With several flags set, the IP
        ' address text wins over the AD DNS host name text, which wins over the NetBIOS text.
        Me.TestNetbiosBool()
        Me.TestAdDnsHostName()
        Me.TestOnIpAddress()
    End Sub
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Successfull 
    ''' Connection Using NetBiosName.
    ''' </summary>
    Private Sub TestNetbiosBool()
        If Not MyConnCheckPing.IsPingableOnNetbios Then
            Exit Sub
        Else
            MyMessage = InterfaceStrings.strFrInterfaceConnectedOnNetbios
        End If
    End Sub
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Successfull 
    ''' Connection Using AdDnsHostName.
    ''' </summary>
    Private Sub TestAdDnsHostName()
        If Not MyConnCheckPing.IsPingableOnAdDnsHostName Then
            Exit Sub
        Else
            MyMessage = InterfaceStrings.strFrInterfaceConnectedOnAdDNsHostName
        End If
    End Sub
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Successful
    ''' Connection Using IpAddress.
    ''' </summary>
    Private Sub TestOnIpAddress()
        If Not MyConnCheckPing.IsPingableOnIpAddress Then
            Exit Sub
        Else
            MyMessage = InterfaceStrings.strFrInterfaceConnectedOnIpAddress
        End If
    End Sub
#End Region
#Region "MessageDns"
    ''' <summary>
    ''' Will Return The Generated ConnMessage, It Will Test The ConnCheckDns 
    ''' Class.
    ''' </summary>
    ''' <param name="sConnCheckDNS">The ConnCheckDns Object.</param>
    ''' <returns>ConnMessage Object.</returns>
    Public Function DnsMessage(ByVal sConnCheckDNS As ConnCheckDNS) As String
        MyConnCheckDns = sConnCheckDNS
        Me.TestDnsMessages()
        Return MyMessage
    End Function
    ''' <summary>
    ''' Will Test And Generate The ConnMessage Of The ConnCheckDns Object.
    ''' </summary>
    Private Sub TestDnsMessages()
        ' Also called from PingMessage, where a Nothing DNS check keeps the ping text.
        If MyConnCheckDns Is Nothing Then
            Exit Sub
        End If
        If MyConnCheckDns.IsDnsAble Then
            Exit Sub
        Else
            'Must Test IP First.
            If TestOnlyIP() Then
                Exit Sub
            End If
            'Test Netbios First.
            If TestNbFirstSelectionNbAndIp() Then
                Exit Sub
            End If
            'Test IP First.
            If TestIpFirstSelectionNbAndIp() Then
                Exit Sub
            End If
            ' Reached only when SettingOnIpAddress is off. With it on and NetBIOS off, TestOnlyIP
            ' matches. With both on, exactly one of the two order tests matches, chosen by
            ' SettingNetbiosFirst.
            MyMessage = InterfaceStrings.strFrInterfaceUnknownDNSError
        End If
    End Sub
    ''' <summary>
    ''' Will Test And Update The MyMessage In The Event That The 
    ''' The ConnCheckDns Was Only Through Ip.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function TestOnlyIP() As Boolean
        ' Matches when IP address is on and NetBIOS is off. With both on it returns False, so the
        ' order tests below pick the text.
        If Not Helpers.AppHelper.SettingOnIpAddress Then
            Exit Function
        Else
            ' SettingOnIpAddress is True here, so this tests SettingOnNetbios alone.
            If Helpers.AppHelper.SettingOnNetbios AndAlso Helpers.AppHelper.SettingOnIpAddress Then
                'Do Nothing.
            Else
                MyMessage = InterfaceStrings.strFrInterfaceUnabletoconnecttocomputeronIPAddress(MyConnCheckDns.NetbiosName)
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage In The Event That The 
    ''' The ConnCheckDns Was Only Through Netbios First.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function TestNbFirstSelectionNbAndIp() As Boolean
        ' This test and the next are complementary on SettingNetbiosFirst, and both need NetBIOS
        ' and IP address on, so at most one of them matches.
        If Not Helpers.AppHelper.SettingNetbiosFirst Then
            Exit Function
        Else
            If Helpers.AppHelper.SettingOnNetbios Then
                If Helpers.AppHelper.SettingOnIpAddress Then
                    MyMessage = InterfaceStrings.strFrInterfaceUnabletoconnecttocomputeronNetBiosNameandIPAddress(MyConnCheckDns.NetbiosName)
                    Return True
                End If
            End If
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage In The Event That The 
    ''' The ConnCheckDns Was Only Through Ip Then Netbios.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function TestIpFirstSelectionNbAndIp() As Boolean
        If Helpers.AppHelper.SettingNetbiosFirst Then
            Exit Function
        Else
            If Helpers.AppHelper.SettingOnNetbios Then
                If Helpers.AppHelper.SettingOnIpAddress Then
                    MyMessage = InterfaceStrings.strFrInterfaceUnabletoconnecttocomputeronIPAddressandNetBiosName(MyConnCheckDns.NetbiosName)
                    Return True
                End If
            End If
        End If
    End Function
#End Region
#Region "MessageWmi"
    ''' <summary>
    ''' Will Return The Generated ConnMessage, It Will Test The ConnCheckWMI 
    ''' Class.
    ''' </summary>
    ''' <param name="sConnCheckWMI"></param>
    ''' <returns>ConnMessage Object.</returns>
    Public Function WmiMessage(ByVal sConnCheckWMI As ConnCheckWMI) As String
        MyConnCheckWmi = sConnCheckWMI
        Me.TestWmiMessage()
        Return MyMessage
    End Function
    ''' <summary>
    ''' Leaves the message as it was when connected, and also when not connected with no stored
    ''' exception.
    ''' </summary>
    Private Sub TestWmiMessage()
        If MyConnCheckWmi Is Nothing Then
            Exit Sub
        End If
        If MyConnCheckWmi.IsWmiConnected Then
            'Do Nothing.
        Else
            If MyConnCheckWmi.WmiException Is Nothing Then
                Exit Sub
            Else
                ' The RPC test runs before the denied test, so an exception text that matches both
                ' gets the RPC message.
                If Me.TestIsRpcServerAvaible(MyConnCheckWmi.WmiException.Message) Then
                    Exit Sub
                End If
                If Me.TestDeniedAccess(MyConnCheckWmi.WmiException.Message) Then
                    Exit Sub
                End If
            End If
            MyMessage = InterfaceStrings.strFrInterfaceUnabletoconnecttoWMI
        End If
    End Sub
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Rpc Server Unavaible.
    ''' </summary>
    ''' <param name="wmiException"></param>
    ''' <returns></returns>
    Private Function TestIsRpcServerAvaible(ByVal wmiException As String) As Boolean
        ' This match is case-sensitive, unlike the denied-access test, which lowercases both sides
        ' in the current culture.
        If wmiException.Contains(InterfaceStrings.strFrInterfaceRPCserverisunavailable) Then
            MyMessage = InterfaceStrings.strFrInterfaceRPCserverisunavailable(MyConnCheckWmi.ConString)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Wmi Denied Access.
    ''' </summary>
    ''' <param name="wmiException"></param>
    ''' <returns></returns>
    Private Function TestDeniedAccess(ByVal wmiException As String) As Boolean
        ' Either resource text counts as a match. Both sides are lowercased so a case difference
        ' still matches, and Or evaluates both Contains calls even when the first matches.
        If wmiException.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessIsDenied.ToLower(
      CultureInfo.CurrentCulture)) _
                        Or wmiException.ToLower(CultureInfo.CurrentCulture).Contains(
                            SecondaryStrings2.AccessDenied.ToLower(CultureInfo.CurrentCulture)) Then
            MyMessage = InterfaceStrings.strFrInterfaceDeniedAccesstocomputer(MyConnCheckWmi.ConString)
            Return True
        End If
    End Function
#End Region
#Region "MessageExchange"
    ''' <summary>
    ''' Will Return The Generated ConnMessage, It Will Test The ConnCheckExchangeWMI 
    ''' Class.
    ''' </summary>
    ''' <param name="sConnCheckExchangeWMI">The sConnCheckExchangeWMI To Be Assessed.</param>
    ''' <returns>ConnMessage.</returns>
    Public Function ExchangeWmiMessage(ByVal sConnCheckExchangeWMI As ConnCheckExchangeWMI) As String
        MyConnCheckExchangeWmi = sConnCheckExchangeWMI
        Me.TestExchangeWmiMessage()
        Return MyMessage
    End Function
    ''' <summary>
    ''' Will Test And Generate The Message For The MyConnCheckExchangeWmi.
    ''' </summary>
    Private Sub TestExchangeWmiMessage()
        ' Follows the same rules as TestWmiMessage for the Exchange check, with the same generic
        ' WMI text as the fallback.
        If MyConnCheckExchangeWmi Is Nothing Then
            Exit Sub
        End If
        If MyConnCheckExchangeWmi.IsWmiConnected Then
            'Do Nothing.
        Else
            If MyConnCheckExchangeWmi.WmiException Is Nothing Then
                Exit Sub
            Else
                If Me.TestIsExchangeRpcServerAvaible(MyConnCheckExchangeWmi.WmiException.Message) Then
                    Exit Sub
                End If
                If Me.TestExchangeDeniedAccess(MyConnCheckExchangeWmi.WmiException.Message) Then
                    Exit Sub
                End If
            End If
            MyMessage = InterfaceStrings.strFrInterfaceUnabletoconnecttoWMI
        End If
    End Sub
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Rpc Server Unavaible.
    ''' </summary>
    ''' <param name="wmiException"></param>
    ''' <returns></returns>
    Private Function TestIsExchangeRpcServerAvaible(ByVal wmiException As String) As Boolean
        If wmiException.Contains(InterfaceStrings.strFrInterfaceRPCserverisunavailable) Then
            MyMessage = InterfaceStrings.strFrInterfaceRPCserverisunavailable(MyConnCheckExchangeWmi.ConString)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Will Test And Update The MyMessage For A Wmi Denied Access.
    ''' </summary>
    ''' <param name="wmiException"></param>
    ''' <returns></returns>
    Private Function TestExchangeDeniedAccess(ByVal wmiException As String) As Boolean
        If wmiException.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings2.AccessIsDenied.ToLower(
      CultureInfo.CurrentCulture)) _
                        Or wmiException.ToLower(CultureInfo.CurrentCulture).Contains(
                            SecondaryStrings2.AccessDenied.ToLower(CultureInfo.CurrentCulture)) Then
            MyMessage = InterfaceStrings.strFrInterfaceDeniedAccesstocomputer(MyConnCheckExchangeWmi.ConString)
            Return True
        End If
    End Function
#End Region
End Class
''' <summary>
''' Will Create The ConnectionOptions Used For A ManagementScope.
''' </summary>
Public Class ConnOptions
#Region "Creds"
    ''' <summary>
    ''' Will State If To keep The Wmi Credentials, Can Only Be Set
    ''' At Execution The Start Up Of The Program, Cannot Be Reset
    ''' Should Only Be Set.
    ''' </summary>
    Public Shared IsKeepWmiCreds As Boolean
    ''' <summary>
    ''' Will Contain The WmiAdmin.
    ''' </summary>
    Public Shared WmiAdmin As String
    ''' <summary>
    ''' Will Contain The WmiPassword.
    ''' </summary>
    Public Shared WmiPassword As String
#End Region
    ''' <summary>
    ''' Both properties return this one object, so a change a caller makes through one is seen
    ''' through the other.
    ''' </summary>
    Private MyConnOptions As New ConnectionOptions
#Region "Main"
    ''' <summary>
    ''' Will Try And Get The MyConnOptions.
    ''' </summary>
    ''' <returns>ConnectionOptions</returns>
    Public ReadOnly Property Options() As ConnectionOptions
        Get
            ' Defaults are reapplied on every read, overriding any change a caller made to these
            ' three settings.
            Me.SetDefaults()
            ' Credentials are added after the defaults and never cleared. Once set, they stay on
            ' the same object that ConnOptionsLocal returns.
            Me.TestSetCreds()
            Return MyConnOptions
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Will Try And Get The MyConnOptions.
    ''' </summary>
    ''' <returns>ConnectionOptions</returns>
    Public ReadOnly Property ConnOptionsLocal() As ConnectionOptions
        Get
            ' Leaves the shared credentials off, because WMI refuses user credentials on a
            ' connection to the local machine.
            Me.SetDefaults()
            Return MyConnOptions
        End Get
    End Property
#Region "SetDef"
    ''' <summary>
    ''' Will Set The Defaults For MyConnOptions.
    ''' </summary>
    Private Sub SetDefaults()
        ' Impersonate lets the remote side act under the connecting identity, EnablePrivileges
        ' enables that identity's privileges, and Packet authenticates every packet rather than
        ' only the connection.
        MyConnOptions.Impersonation = ImpersonationLevel.Impersonate
        MyConnOptions.EnablePrivileges = True
        MyConnOptions.Authentication = AuthenticationLevel.Packet
    End Sub
    ''' <summary>
    ''' Will Test And Try To Set The Creds If They Exist. 
    ''' </summary>
    Private Sub TestSetCreds()
        ' Only WmiAdmin is checked. When it is set, WmiPassword is copied as it stands, even if it
        ' is Nothing.
        If TestCredsAreNull() Then
            Exit Sub
        End If
        MyConnOptions.Username = WmiAdmin
        MyConnOptions.Password = WmiPassword
    End Sub
    ''' <summary>
    ''' Will Return If The WmiAdmin Does Not Exist.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function TestCredsAreNull() As Boolean
        If Not WmiAdmin Is Nothing Then
            Exit Function
        End If
        Return True
    End Function
#End Region
End Class
''' <summary>
''' Will Create The Ping Object. Holds Connection Informaiton To NetBios Name.
''' </summary>
Public Class ConnPing
    Public ConString As String = String.Empty
#Region "Vars"
    ''' <summary>
    ''' A Reply To A Ping Request.
    ''' </summary>
    Public IsPingable As Boolean 'Means Connetion to Netbios Name, Could Be Blocking By Firewall, True If Netbios works.
    Public IsUp As Boolean    'Has A Netbios Name Reply.
    ''' <summary>
    ''' This flag is set from IPStatus.DestinationProtocolUnreachable.
    ''' </summary>
    Public IsDestinationProhibited As Boolean
    Public IsDestinationNetworkUnreachable As Boolean
    Public IsTimedOut As Boolean
    Public IsHostUnreachable As Boolean
    ''' <summary>
    ''' Taken from the reply whatever its status, but only a Success reply carries a measured time.
    ''' </summary>
    Public RoundTripTime As Long
    ''' <summary>
    ''' Cached by Reply and never cleared, so a later Connect on the same instance with another
    ''' string reuses the first reply.
    ''' </summary>
    Private MyPingReply As PingReply
#End Region
#Region "Connect"
    ''' <summary>
    ''' Will Be The Starting Point When Setting The Connection String
    ''' For The Ping Class. Will Run The Methods To Ping Connection 
    ''' To Pinggable OU.
    ''' </summary>
    ''' <param name="strConString"></param>
    Public Sub Connect(ByVal strConString As String)
        ' Flags are not reset here and only ever turn True, so results from an earlier Connect on
        ' this instance remain.
        Me.ConString = strConString
        Me.DoPingConnect()
    End Sub
    ''' <summary>
    ''' Will Try To Connect To ConString By Pinging.
    ''' </summary>
    Private Sub DoPingConnect()
        Try
            ' An empty or Nothing string sends no ping and leaves every flag False.
            If Me.TestSourePingConString Then
                Exit Sub
            End If
            Me.ExecuteAllPingEvents()
        Catch ex As Exception
            ' Ping.Send throws a PingException when, for example, the name cannot be resolved. No
            ' status flag is set in that case.
            IsPingable = False  'Mainly For Netbios Could Be Blocked By Firewall Or Incorrect IP Address.
        End Try
    End Sub
    ''' <summary>
    ''' Will Run All The Needed Procedures To Check For A Successful 
    ''' Ping Connectivity. 
    ''' </summary>
    Private Sub ExecuteAllPingEvents()
        ' The first Reply read below sends the ping, and later steps read the cached reply. Each
        ' step checks one status, so at most one status flag is set per reply.
        Me.TryGetRoundTripTime()
        Me.TryIsUp()
        Me.TryIsTimedOut()
        Me.TryIsHostUnreachable()
        Me.TryIsDestinationNetworkUnreachable()
        Me.TryIsDestinationProtocolUnreachable()
    End Sub
    ''' <summary>
    ''' Will Try To Store The TryGetRoundTripTime.
    ''' </summary>
    Private Sub TryGetRoundTripTime()
        RoundTripTime = Reply.RoundtripTime
    End Sub
    ''' <summary>
    ''' Will Test And Set If MyConnCheck ping Is Up.
    ''' </summary>
    Private Sub TryIsUp()
        If Not Reply.Status = IPStatus.Success Then
            Exit Sub
        End If
        ' IsPingable is also set for TimedOut and DestinationHostUnreachable. Only the network and
        ' protocol unreachable statuses leave it False.
        Me.IsPingable = True
        Me.IsUp = True
    End Sub
    ''' <summary>
    ''' Will Test And Set IsTimedOut Boolean.
    ''' </summary>
    Private Sub TryIsTimedOut()
        If Not Reply.Status = IPStatus.TimedOut Then
            Exit Sub
        End If
        Me.IsPingable = True
        Me.IsTimedOut = True
    End Sub
    ''' <summary>
    ''' Will Test And Set IsHostUnreachable Boolean.
    ''' </summary>
    Private Sub TryIsHostUnreachable()
        If Not Reply.Status = IPStatus.DestinationHostUnreachable Then
            Exit Sub
        End If
        Me.IsPingable = True
        Me.IsHostUnreachable = True
    End Sub
    ''' <summary>
    ''' Will Test And Set IsDestinationNetworkUnreachable Boolean.
    ''' </summary>
    Private Sub TryIsDestinationNetworkUnreachable()
        If Not Reply.Status = IPStatus.DestinationNetworkUnreachable Then
            Exit Sub
        End If
        Me.IsDestinationNetworkUnreachable = True
    End Sub
    ''' <summary>
    ''' Will Test And Set IsDestinationProhibited Boolean.
    ''' </summary>
    Private Sub TryIsDestinationProtocolUnreachable()
        If Not Reply.Status = IPStatus.DestinationProtocolUnreachable Then
            Exit Sub
        End If
        Me.IsDestinationProhibited = True
    End Sub
#End Region
#Region "Ping Reply & Test Property"
    ''' <summary>
    ''' Will Return The PingReply Object, Will Send The Object Once.
    ''' </summary>
    ''' <remarks>
    ''' PingReply
    ''' </remarks>
    Private ReadOnly Property Reply() As PingReply
        Get
            If MyPingReply Is Nothing Then
                Dim DataBuffer As Byte() = Encoding.ASCII.GetBytes(Labels.strNewPing)
                Dim PingOptions As PingOptions = Helpers.MustHaveHelper.PingOptions
                ' The timeout is SettingPingTimeOut in milliseconds, and Send blocks the calling
                ' thread until a reply arrives or the timeout passes.
                MyPingReply = New Ping().Send(Me.ConString,
                                            Helpers.AppHelper.SettingPingTimeOut,
                                            DataBuffer,
                                            PingOptions)
                ' The pause runs only after an actual send, not on later cached reads.
                System.Threading.Thread.Sleep(NumericLimits.ValueLowerD)
            End If
            Return MyPingReply
        End Get
    End Property
    ''' <summary>
    ''' Will Test If The ConString And Return The Boolean In The Test.
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function TestSourePingConString() As Boolean
        ' VB string comparison treats Nothing as equal to String.Empty, so this does not
        ' dereference a Nothing ConString.
        If ConString Is Nothing _
                Or ConString = String.Empty Then
            Return True
        End If
    End Function
#End Region
End Class
''' <summary>
''' Opens a WMI ManagementScope to one host and records whether it connected or the exception it
''' threw.
''' </summary>
Public Class ConnWMI
    ''' <summary>
    ''' On an exception this stays False and WmiException holds the exception. For an empty
    ''' connection string neither is set.
    ''' </summary>
    Public IsWmiConnected As Boolean
    Public WmiException As System.Exception
    Private MyConString As String
    Private MyScope As ManagementScope
#Region "Connect"
    ''' <summary>
    ''' Will Be The Starting Point When Setting The Connection String
    ''' For The WMI Class. Will Run The Methods To Connect To WMI.
    ''' </summary>
    ''' <param name="strConString"></param>
    Public Sub Connect(ByVal strConString As String)
        MyConString = strConString
        Me.DoWmiConnect()
    End Sub
    ''' <summary>
    ''' Will Try Connect To WMI.
    ''' </summary>
    Private Sub DoWmiConnect()
        Try
            If Me.TestSourceConStringNull Then
                Exit Sub
            End If
            ' Scope is built on first use, so the options, including any shared WmiAdmin
            ' credentials, are read at this point.
            Scope.Connect()
            IsWmiConnected = Scope.IsConnected
        Catch ex As Exception
            WmiException = ex
        Finally
            ' Finally also runs when the empty-string test exits the Try, so every Connect call
            ' pauses, even one that sends nothing.
            System.Threading.Thread.Sleep(NumericLimits.ValueLowerD)
        End Try
    End Sub
    ''' <summary>
    ''' Create The ManagementScope.
    ''' </summary>
    ''' <value>ManagementScope</value>
    Public ReadOnly Property Scope() As ManagementScope
        Get
            If MyScope Is Nothing Then
                ' The path is the host placed between two fixed resource strings. The scope is
                ' cached and never rebuilt, so a later Connect with another string still uses the
                ' first host.
                MyScope = New ManagementScope(StringResources2.UncPrefix _
                                              & MyConString _
                                              & QuaternaryStrings.QuaternarySlot02, New ConnOptions().Options)
            End If
            Return MyScope
        End Get
    End Property
    ''' <summary>
    ''' Will Test And Return If The Source ConString Is
    ''' Null Or Empty. Returns True On Success.
    ''' </summary>
    ''' <returns>Boolean.</returns>
    Private Function TestSourceConStringNull() As Boolean
        If MyConString Is Nothing _
                Or MyConString = String.Empty Then
            Return True
        End If
    End Function
#End Region
End Class
''' <summary>
''' Will Take Input Naming Or Path And Return The FinaleItem
''' Or Many Items. Can Also Return The DistinguishedName, 
''' SamAccountName, AdDomainAndAdname, DomainPlusSamAccN And SID.
''' Can Return Multiple ListViewItem Objects.
''' All Of This Happens As Needed But Can Also Be Forced By The
''' Calling Object.
''' </summary>
Public Class Naming
#Region "MyPassedInItems"
    ''' <summary>
    ''' Will Store The MyPassedInPathOrName.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Private MyPassedInPathOrNameOrSid As String
    Private MyPassedInIsShowingMsgBox As Boolean
    Private MyPassedInIsShowingOutPutBox As Boolean
#End Region
    Private MyIsPath As Boolean
    Private MyIsAdsPath As Boolean
    Private MyIsDistName As Boolean
    Private MyIsDomainAndName As Boolean
    Private MyIsSid As Boolean
    Private MyIsNameOnly As Boolean
    Private AddDomainValue As AddDomain
    Private IsOneDomain As Boolean
    Private ObjCategoryValue As String
    Private NewLitemValue As myListViewItem
    Private IsNewLitem As Boolean
    Private ArrItemsValue As ArrayList
    Private DistinguishedNameValue As String
    Private SamAccountNameValue As String
    Private AdDomainAndAdNameValue As String
    Private DomainAndSamNameValue As String
    Private ObjectSIDValue As String
    ''' <summary>
    ''' No message or output flag is set, so a failed lookup stays silent.
    ''' </summary>
    Public Sub New(ByVal sPathOrNameOrSid As String)
        MyPassedInPathOrNameOrSid = sPathOrNameOrSid
    End Sub
    Public Sub New(ByVal sPathOrNameOrSid As String, ByVal sIsMessage As Boolean, ByVal sIsToOutPutBox As Boolean)
        MyPassedInPathOrNameOrSid = sPathOrNameOrSid
        MyPassedInIsShowingMsgBox = sIsMessage
        MyPassedInIsShowingOutPutBox = sIsToOutPutBox
    End Sub
    Public Sub New(ByVal sPathOrNameOrSid As String, ByVal sIsMessage As Boolean, ByVal sIsToOutPutBox As Boolean, ByVal strObjCategory As String)
        MyPassedInPathOrNameOrSid = sPathOrNameOrSid
        MyPassedInIsShowingMsgBox = sIsMessage
        MyPassedInIsShowingOutPutBox = sIsToOutPutBox
        ObjCategory = strObjCategory
    End Sub
    ''' <summary>
    ''' NewLitem and AddDomain are preset from the item, so the Return* calls use it directly and no
    ''' search runs.
    ''' </summary>
    Public Sub New(ByVal slItem As myListViewItem)
        MyPassedInPathOrNameOrSid = slItem.AdsPath
        ObjCategory = slItem.ObjCategory
        NewLitem = slItem
        AddDomain = slItem.AddDomain
    End Sub
    ''' <summary>
    ''' Every Return* method runs ConnMainNaming first, but the search runs only once because its
    ''' results are cached.
    ''' </summary>
    Public Function ReturnItem() As myListViewItem
        Me.ConnMainNaming()
        Return NewLitem
    End Function
    Public Function ReturnItems() As ArrayList
        Me.ConnMainNaming()
        Return ArrItems
    End Function
    Public Function ReturnDistinguishedName() As String
        Me.ConnMainNaming()
        Return DistinguishedName
    End Function
    Public Function ReturnSamAccountName() As String
        Me.ConnMainNaming()
        Return SamAccountName
    End Function
    Public Function ReturnDomainNamePlusSamAccountName() As String
        Me.ConnMainNaming()
        Return DomainAndSamName
    End Function
    Public Function ReturnDomainNamePlusAdName() As String
        Me.ConnMainNaming()
        Return DomainAndAdName

    End Function
    Public Function ReturnSID() As String
        Me.ConnMainNaming()
        Return ObjectSID
    End Function
#Region "Test Path Name Sid"
    ''' <summary>
    ''' Will Test And Update If So To Return True.
    ''' </summary>
    Private ReadOnly Property IsPath() As Boolean
        Get
            ' These flags only ever turn True, which holds because the input never changes.
            If MyPassedInPathOrNameOrSid.ToLower(CultureInfo.CurrentCulture).Contains(StringResources2.CommaDcPrefixLower) Then
                MyIsPath = True
            End If
            Return MyIsPath
        End Get
    End Property
    ''' <summary>
    ''' Will Test And Update If So To Return True.
    ''' </summary>
    Private ReadOnly Property IsAdsPath() As Boolean
        Get
            If Me.IsPath _
                    AndAlso MyPassedInPathOrNameOrSid.ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.LdapPrefixLower) Then
                MyIsAdsPath = True
            End If
            Return MyIsAdsPath
        End Get
    End Property
    ''' <summary>
    ''' Will Test And Update If So To Return True.
    ''' </summary>
    Private ReadOnly Property IsDisName() As Boolean
        Get
            ' Any path not starting with LdapPrefixLower counts as a distinguished name, so IsAdsPath and
            ' IsDisName never hold together.
            If Me.IsPath _
                    AndAlso Not MyPassedInPathOrNameOrSid.ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.LdapPrefixLower) Then
                MyIsDistName = True
            End If
            Return MyIsDistName
        End Get
    End Property
    ''' <summary>
    ''' Will Test And Update If So To Return True.
    ''' </summary>
    Private ReadOnly Property IsDomainAndName() As Boolean
        Get
            If Not Me.IsPath _
                AndAlso MyPassedInPathOrNameOrSid.Contains(Separators.strbackslash) Then
                MyIsDomainAndName = True
            End If
            Return MyIsDomainAndName
        End Get
    End Property
    ''' <summary>
    ''' Will Test And Update If So To Return True.
    ''' </summary>
    Private ReadOnly Property IsSid() As Boolean
        Get
            ' Because of the length test, a string of 20 characters or fewer that starts with
            ' SidPrefix is treated as a plain name.
            If Not Me.IsPath _
                    AndAlso Not Me.IsDomainAndName _
                    AndAlso MyPassedInPathOrNameOrSid.StartsWith(StringResources2.SidPrefix) _
                    AndAlso MyPassedInPathOrNameOrSid.Length > 20 Then
                MyIsSid = True
            End If
            Return MyIsSid
        End Get
    End Property
    ''' <summary>
    ''' Will Test And Update If So To Return True.
    ''' </summary>
    Private ReadOnly Property IsNameOnly() As Boolean
        Get
            ' Whatever matches no other form is a plain name, so exactly one of IsDomainAndName,
            ' IsSid and IsNameOnly holds for non-path input.
            If Not Me.IsPath _
                AndAlso Not Me.IsDomainAndName _
                AndAlso Not Me.IsSid Then
                MyIsNameOnly = True
            End If
            Return MyIsNameOnly
        End Get
    End Property
#End Region
#Region "_AddDomain"
    Private Property AddDomain() As AddDomain
        Get
            ' Resolved once per instance, and a lookup that returns Nothing is not retried.
            ' Callers take Nothing to mean not found in any domain.
            If Not IsOneDomain Then
                IsOneDomain = True
                If AddDomainValue Is Nothing Then
                    If Me.IsPath Then
                        AddDomainValue = New ADDomain().GetDomainFromPath(MyPassedInPathOrNameOrSid)
                    ElseIf Me.IsDomainAndName Then
                        AddDomainValue = New ADDomain().GetDomainFromDomainNameAndName2(MyPassedInPathOrNameOrSid)
                    ElseIf Me.IsSid Then
                        AddDomainValue = New ADDomain().GetDomainFromSid(MyPassedInPathOrNameOrSid)
                    Else
                        ' A plain name carries no domain, so the current root domain is used.
                        AddDomainValue = Helpers.AppHelper.CurrentRoot
                    End If
                End If
            End If
            Return AddDomainValue
        End Get
        Set(ByVal value As AddDomain)
            AddDomainValue = value
        End Set
    End Property
#End Region
#Region "_ObjCategory"
    ''' <summary>
    ''' Will Store The Object Category.
    ''' </summary>
    Private Property ObjCategory() As String
        Get
            ' For strings, = Nothing is also True for an empty string, so both become String.Empty
            ' before reaching ADFind.
            If ObjCategoryValue = Nothing Then
                ObjCategoryValue = String.Empty
            End If
            Return ObjCategoryValue
        End Get
        Set(ByVal value As String)
            ObjCategoryValue = value
        End Set
    End Property
#End Region
#Region "NewLitems"
    ''' <summary>
    ''' Will Store The Return Value Once Found. If More Than One Item(s) Are Found, I Must Ask The User
    ''' Which One Or Pick Automatically. 
    ''' </summary>
    ''' <remarks>
    '''ADObjEntry 
    ''' </remarks>
    ''' <value></value>
    ''' <returns></returns>
    Private Property NewLitem() As myListViewItem
        Get
            ' Resolved once per instance.
            If Not IsNewLitem Then
                IsNewLitem = True
                If NewLitemValue Is Nothing Then
                    Me.RetSingleNewLitem()
                End If
            End If
            Return NewLitemValue
        End Get
        Set(ByVal value As myListViewItem)
            NewLitemValue = value
        End Set
    End Property
    ''' <summary>
    ''' Will Implement All The Procedures To Get A Single NewLitem.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RetSingleNewLitem()
        Try
            If Not Me.TestSourceString Then
                Exit Sub
            End If
            ' The three steps cover one item, several items off the prompt thread, and several
            ' items on it. Each guards on ArrItems.Count, so at most one assigns, and with no
            ' items NewLitem stays Nothing.
            Me.GetSingleNewLitem()
            Me.GetSingleAskNewLitem()
            Me.GetSingleAutoNewLitem()
        Catch ex As Exception
            Dim ErrEx As New ErrControl(ex)
            ErrEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' If There Is Only One Item Found, Store It In NewLitem.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSingleNewLitem()
        If ArrItems.Count <> 1 Then
            Exit Sub
        End If
        NewLitemValue = CType(ArrItems(0), myListViewItem)
    End Sub
    ''' <summary>
    ''' Used When Multiple Items Are Found.
    ''' Will Auto Pick First In List Unless The Current Thread
    ''' Carries The Excluded Thread Name.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSingleAskNewLitem()
        If ArrItems.Count <= 1 Then
            Exit Sub
        End If
        ' Only a thread named Labels.thrnameexclude may show the choice dialog. Any other thread
        ' takes the first result without asking.
        If Thread.CurrentThread.Name = Labels.thrnameexclude Then
            Exit Sub
        End If
        NewLitemValue = CType(ArrItems(0), myListViewItem)
    End Sub
    ''' <summary>
    ''' Used When Multiple Items Are Found.
    ''' Will Ask The User Which One To Use When The Current Thread
    ''' Carries The Excluded Thread Name.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetSingleAutoNewLitem()
        If ArrItems.Count <= 1 Then
            Exit Sub
        End If
        If Thread.CurrentThread.Name <> Labels.thrnameexclude Then
            Exit Sub
        End If
        ' A Nothing answer means no item was chosen. Clearing the flag stops ConnMainNaming from
        ' following the dialog with a not-found message.
        NewLitemValue = New MessageAsker(Nothing).AskMultipleFound(ArrItems, MyPassedInPathOrNameOrSid)
        If NewLitemValue Is Nothing Then
            MyPassedInIsShowingMsgBox = False
        End If
    End Sub
#End Region
#Region "ArrItems"
    ''' <summary>
    ''' Will Store All The Found ADObjEntries. 
    ''' </summary>
    ''' <remarks>
    ''' ADObjEntry
    ''' </remarks>
    ''' <value></value>
    ''' <returns></returns>
    Private ReadOnly Property ArrItems() As ArrayList
        Get
            ' Built once, and a search that fails partway through keeps whatever was added before
            ' the error.
            If ArrItemsValue Is Nothing Then
                ArrItemsValue = New ArrayList
                Me.GetArray()
            End If
            Return ArrItemsValue
        End Get
    End Property
    ''' <summary>
    ''' Will Implement All The Procedures To Get The Array.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetArray()
        Try
            If Not Me.TestSourceString Then
                Exit Sub
            End If
            Me.GetArrayFromPath()
            Me.GetAllOtherArrays()
        Catch ex As Exception
            Dim ErrEx As New ErrControl(ex)
            ErrEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Will First Get Intial Details And Then Try To Retrieve The ArrItemsValue.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetArrayFromPath()
        If Not Me.IsPath Then
            Exit Sub
        End If
        Me.GetArrayFromAdsPath()
        Me.GetArrayFromDistName()
    End Sub
    ''' <summary>
    ''' Will First Retrieve Intial Details And Then Try To Retrieve The ArrItemsValue. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetArrayFromAdsPath()
        If Not Me.IsAdsPath Then
            Exit Sub
        End If
        ' An LDAP path is read as given, without a domain search.
        Dim MyAdEntry As New ADEntry(MyPassedInPathOrNameOrSid)
        Dim MyReturnItem As myListViewItem = MyAdEntry.RetItem
        If MyReturnItem Is Nothing Then
            Exit Sub
        End If
        ArrItemsValue.Add(MyReturnItem)
    End Sub
    ''' <summary>
    ''' Will First Retrieve Intial Details And Then Try Retrieve The ArrItemsValue.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetArrayFromDistName()
        If Not Me.IsDisName Then
            Exit Sub
        End If
        ' A distinguished name is turned into a full path first.
        Dim MyAdsPath As String = New ADDomain().GetAdsPathFromDistName(MyPassedInPathOrNameOrSid)
        Dim MyAdEntry As New ADEntry(MyAdsPath)
        Dim MyReturnItem As myListViewItem = MyAdEntry.RetItem
        If MyReturnItem Is Nothing Then
            Exit Sub
        End If
        ArrItemsValue.Add(MyReturnItem)
    End Sub
    ''' <summary>
    ''' Will Implement All The Procedures To Get The Array.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetAllOtherArrays()
        ' A distinguished name still passes here and resolves AddDomain. The three searches below
        ' all exclude paths, so nothing more is added for it.
        If Me.IsAdsPath Then
            Exit Sub
        End If
        ' This getter call also fills AddDomainValue, which the searches below read directly, so
        ' it must stay ahead of them.
        If Me.AddDomain Is Nothing Then
            Exit Sub
        End If
        Me.GetFrDomainAnd()
        Me.GetFrSid()
        Me.GetFrName()
    End Sub
    ''' <summary>
    ''' Will First See If Above Methods Succeded And Then
    ''' Go On To Implement The Rest.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFrDomainAnd()
        If Not Me.IsDomainAndName Then
            Exit Sub
        End If
        ' The single SamAccountName match is tried first, and the name search runs only if it
        ' found nothing.
        Me.GetFrDomainAndSamAccountName()
        Me.GetFrDomainAndAdName()
    End Sub
    ''' <summary>
    ''' Will Run A Search By SamAccountName And Get A Single Listview Item.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFrDomainAndSamAccountName()
        ' Runs only while the list is empty, so an earlier match wins.
        If ArrItemsValue.Count <> 0 Then
            Exit Sub
        End If
        Dim myName As String = New ConvertNaming().GetNameFromDomainNamePlusName(MyPassedInPathOrNameOrSid)
        Dim MyFindOneMyOneLdapStringSamAccountName As New ADFind(AddDomainValue.LdapDom, ObjCategory, LocalizedStrings.strFrSamAccountName, myName)
        Dim MyReturnItem As myListViewItem = MyFindOneMyOneLdapStringSamAccountName.FindOneRetItem
        If MyReturnItem Is Nothing Then
            Exit Sub
        End If
        ArrItemsValue.Add(MyReturnItem)
    End Sub
    ''' <summary>
    ''' Will Run A Search By Name Entry And Get All Listview Items That Apply To Search Criteria.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFrDomainAndAdName()
        If ArrItemsValue.Count <> 0 Then
            Exit Sub
        End If
        Dim MyName As String = New ConvertNaming().GetNameFromDomainNamePlusName(MyPassedInPathOrNameOrSid)
        Dim MyFindOneMyOneLdapStringName As New ADFind(AddDomainValue.LdapDom, ObjCategory, LocalizedStrings.strFrAdName, MyName)
        ' Replaces the list with every match rather than adding to it. It only runs on an empty
        ' list, so nothing is lost.
        ArrItemsValue = MyFindOneMyOneLdapStringName.FindAllRetItems(False)
    End Sub
    ''' <summary>
    ''' Will First See If Above Methods Succeded And Then
    ''' Go On To Implement The Rest.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFrSid()
        If Not Me.IsSid Then
            Exit Sub
        End If
        Dim MyFindOneMyOneLdapStringObjectSid As New ADFind(AddDomainValue.LdapDom, ObjCategory, LocalizedStrings.strFrObjectSID, MyPassedInPathOrNameOrSid)
        Dim MyReturnItem As myListViewItem = MyFindOneMyOneLdapStringObjectSid.FindOneRetItem
        If MyReturnItem Is Nothing Then
            Exit Sub
        End If
        ArrItemsValue.Add(MyReturnItem)
    End Sub
    ''' <summary>
    ''' Will First See If Above Methods Succeded And Then
    ''' Go On To Implement The Rest.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub GetFrName()
        If Not Me.IsNameOnly Then
            Exit Sub
        End If
        Me.GetFrAllSamAccountName()
        Me.GetFrAllAdName()
    End Sub
    ''' <summary>
    ''' Will Run A Search By SamAccountName And Get A Single Listview Item.
    ''' </summary>
    Private Sub GetFrAllSamAccountName()
        If ArrItemsValue.Count <> 0 Then
            Exit Sub
        End If
        ' The whole input is the account name here, since it has no domain part.
        Dim MyFindOneMyOneLdapStringSamAccountName As New ADFind(AddDomainValue.LdapDom, ObjCategory, LocalizedStrings.strFrSamAccountName, MyPassedInPathOrNameOrSid)
        Dim MyReturnItem As myListViewItem = MyFindOneMyOneLdapStringSamAccountName.FindOneRetItem
        If MyReturnItem Is Nothing Then
            Exit Sub
        End If
        ArrItemsValue.Add(MyReturnItem)
    End Sub
    ''' <summary>
    ''' Will Run A Search By Name And Get All Listview Items That Apply To Search Criteria.
    ''' </summary>
    Private Sub GetFrAllAdName()
        If ArrItemsValue.Count <> 0 Then
            Exit Sub
        End If
        Dim MyFindOneMyOneLdapStringName As New ADFind(AddDomainValue.LdapDom, ObjCategory, LocalizedStrings.strFrAdName, MyPassedInPathOrNameOrSid)
        ArrItemsValue = MyFindOneMyOneLdapStringName.FindAllRetItems(False)
    End Sub
#End Region
#Region "Properties"
    ''' <summary>
    ''' Will Relay The DistinguishedName, By Calling The MyNewListViewItem.
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    Private ReadOnly Property DistinguishedName() As String
        Get
            ' Computed once from NewLitem, and String.Empty when nothing was found, never Nothing.
            If DistinguishedNameValue Is Nothing Then
                DistinguishedNameValue = String.Empty
                If NewLitem IsNot Nothing Then
                    DistinguishedNameValue = NewLitem.DistinguishedName
                End If
            End If
            Return DistinguishedNameValue
        End Get
    End Property
    ''' <summary>
    ''' Will Relay The SamAccountName, By Calling The MyNewListViewItem.
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    Private ReadOnly Property SamAccountName() As String
        Get
            If SamAccountNameValue Is Nothing Then
                SamAccountNameValue = String.Empty
                If NewLitem IsNot Nothing Then
                    SamAccountNameValue = NewLitem.SamAccountName
                End If
            End If
            Return SamAccountNameValue
        End Get
    End Property
    ''' <summary>
    ''' Will Return The Domain And Ad Name.
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    Private ReadOnly Property DomainAndAdName() As String
        Get
            If AdDomainAndAdNameValue Is Nothing Then
                AdDomainAndAdNameValue = String.Empty
                If NewLitem IsNot Nothing Then
                    ' Example: DomainName CORP and Text Bob give CORP\Bob. Text is read as it
                    ' stands at the first call, including any prefix DrawAddMembership.ItemText
                    ' has written into it.
                    AdDomainAndAdNameValue = NewLitem.AddDomain.DomainName & Separators.strbackslash _
                                             & NewLitem.Text

                End If
            End If
            Return AdDomainAndAdNameValue
        End Get
    End Property
    ''' <summary>
    ''' Will Return The Domain And Sam Name.
    ''' </summary>
    ''' <value></value>
    ''' <returns>String</returns>
    Private ReadOnly Property DomainAndSamName() As String
        Get
            If DomainAndSamNameValue Is Nothing Then
                DomainAndSamNameValue = String.Empty
                If NewLitem IsNot Nothing Then
                    ' ReturnSamAccountName runs ConnMainNaming again, which returns at once
                    ' because NewLitem is set.
                    DomainAndSamNameValue = NewLitem.AddDomain.DomainName & Separators.strbackslash _
                                      & Me.ReturnSamAccountName()
                End If
            End If
            Return DomainAndSamNameValue
        End Get
    End Property
  
    ''' <summary>
    ''' Will Return The Object Sid.
    ''' </summary>
    ''' <value>String</value>
    ''' <returns>String</returns>
    Private ReadOnly Property ObjectSID() As String
        Get
            If ObjectSIDValue Is Nothing Then
                ObjectSIDValue = String.Empty
                If NewLitem IsNot Nothing Then
                    ObjectSIDValue = NewLitem.SID
                End If
            End If
            Return ObjectSIDValue
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Will Implement All The Procedures To Return The Result.
    ''' This Should Only Need Be Implemented Once Per Form Opening.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ConnMainNaming()
        ' A found item ends here. When nothing was found and the message flag is on, every Return*
        ' call repeats the not-found message.
        If NewLitem IsNot Nothing Then
            Exit Sub
        End If
        If Not MyPassedInIsShowingMsgBox Then
            Exit Sub
        End If
        ' Exactly one destination is used: the output box when its flag is set, otherwise a
        ' message box.
        Me.TestIsOutPutBoxAndCanShow()
        Me.TestIsMsgBoxAndCanShow()
    End Sub
    ''' <summary>
    ''' Will Check To See If The Item Was Found, And Call
    ''' Ask Activity To Complete Activity.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TestIsOutPutBoxAndCanShow()
        If Not MyPassedInIsShowingOutPutBox Then
            Exit Sub
        End If
        ' Which of these two runs depends on AddDomain. A resolved domain gives the
        ' not-found-in-domain text, and none gives the not-in-any-domain text with the domain
        ' list.
        Me.AskNotFoundInDomain()
        Me.IsOutPutBoxNotFoundInAnyDomain()
    End Sub
    ''' <summary>
    ''' Will Write The DomainNotFound Message To The Output Box.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AskNotFoundInDomain()
        If Me.AddDomain Is Nothing Then
            Exit Sub
        End If
        Dim MyMsg As String = InterfaceStrings.strFrInterfacewasnotfoundindomain(MyPassedInPathOrNameOrSid, Me.AddDomain.DnsDomain)
        Call New WriteOutput().WriteToOutputBox(MyMsg)
    End Sub
    ''' <summary>
    ''' Will Write The NotFoundInAnyDomain Message To The Output Box.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IsOutPutBoxNotFoundInAnyDomain()
        If Me.AddDomain IsNot Nothing Then
            Exit Sub
        End If
        Dim MyMsg As String = InterfaceStrings.strFrInterfacewasnotfoundinanydomain(MyPassedInPathOrNameOrSid, New ADDomain().GetDomainsAsString)
        Call New WriteOutput().WriteToOutputBox(MyMsg)
    End Sub
    ''' <summary>
    ''' Will Check To See If The Item Was Found, And Call
    ''' Ask Activity To Complete Activity.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub TestIsMsgBoxAndCanShow()
        If MyPassedInIsShowingOutPutBox Then
            Exit Sub
        End If
        Me.AskMsgBoxNotFoundInDomain()
        Me.IsMsgBoxNotFoundInAnyDomain()
    End Sub
    ''' <summary>
    ''' Will Call The Ask Methold With The DomainNotFound Message.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AskMsgBoxNotFoundInDomain()
        If Me.AddDomain Is Nothing Then
            Exit Sub
        End If
        Dim Msg As String = InterfaceStrings.strFrInterfacewasnotfoundindomain(MyPassedInPathOrNameOrSid, Me.AddDomain.DnsDomain)
        Dim MyAsk As New MessageAsker(Nothing)
        MyAsk.AskMessageBox(Msg, InterfaceStrings2.strFrInterfaceInformation)
    End Sub
    ''' <summary>
    ''' Will Call The Ask Methold With The NotFoundInAnyDomain Message.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IsMsgBoxNotFoundInAnyDomain()
        If Me.AddDomain IsNot Nothing Then
            Exit Sub
        End If
        Dim Msg As String = InterfaceStrings.strFrInterfacewasnotfoundinanydomain(MyPassedInPathOrNameOrSid, New ADDomain().GetDomainsAsString)
        Dim MyAsk As New MessageAsker(Nothing)
        MyAsk.AskMessageBox(Msg, InterfaceStrings2.strFrInterfaceInformation)
    End Sub
    ''' <summary>
    ''' Will Test And Update ConditionOK If So To Return True.
    ''' </summary>
    Private Function TestSourceString() As Boolean
        ' Nothing or empty input returns False, so no search runs and the list stays empty.
        If MyPassedInPathOrNameOrSid Is Nothing Then
            Exit Function
        End If
        If MyPassedInPathOrNameOrSid = String.Empty Then
            Exit Function
        End If
        Return True
    End Function
End Class
''' <summary>
''' Splits directory names on fixed separators. Errors are reported through ErrControl, and the
''' input or an empty string is returned.
''' </summary>
Public Class ConvertNaming
    ''' <summary>
    ''' Will Get The Parent Portion From The DistinguishedName.
    ''' </summary>
    ''' <param name="strDisName">String</param>
    ''' <returns>String</returns>
    Public Function GetParentFromDistName(ByVal strDisName As String) As String
        Dim GetParentFromDistNameValue As String = String.Empty
        Try
            ' A Nothing input compares equal to String.Empty here, so it returns String.Empty.
            If strDisName <> String.Empty Then
                ' Escaped commas are parked under CommaMarker so they do not end the first
                ' component.
                Dim MySplitArray As String() = Split(strDisName.Replace(StringResources2.EscapedComma, StringResources2.CommaMarker), Separators.strcomma)
                ' Removes the first component and its separator; with a comma separator,
                ' CN=Bob,OU=Staff,DC=corp gives OU=Staff,DC=corp. Only the leading occurrence of
                ' that text is removed, and input with no separator comes back unchanged.
                GetParentFromDistNameValue = Replace(strDisName, MySplitArray(0).Replace(StringResources2.CommaMarker, StringResources2.EscapedComma) & Separators.strcomma, _
                                                     String.Empty, 1, 1)
            End If
        Catch ex As Exception
            Dim ErrEx As New ErrControl(ex)
            ErrEx.FormErCon()
        End Try
        Return GetParentFromDistNameValue
    End Function
    ''' <summary>
    ''' Will Get The Name Portion From The Domain Name Plus Name.
    ''' </summary>
    ''' <param name="strDomainNamePlusName"></param>
    ''' <returns>String</returns>
    Public Function GetNameFromDomainNamePlusName(ByVal strDomainNamePlusName As String) As String
        Try
            ' Takes the second backslash part: CORP\bob gives bob, a\b\c gives b, and input
            ' without a backslash comes back unchanged.
            Dim MySplitArray As String() = Split(strDomainNamePlusName, Separators.strbackslash)
            If MySplitArray.Length = 1 Then
            Else
                strDomainNamePlusName = MySplitArray(1)
            End If
        Catch ex As Exception
            Dim ErrEx As New ErrControl(ex)
            ErrEx.FormErCon()
        End Try
        Return strDomainNamePlusName
    End Function
    ''' <summary>
    ''' Will Get The DomainName Portion From The Domain Name Plus DomainName.
    ''' </summary>
    ''' <param name="strDomainNamePlusName"></param>
    ''' <returns>String</returns>
    Public Function GetDomainNameFromDomainNamePlusName(ByVal strDomainNamePlusName As String) As String
        Try
            ' Takes the first part: CORP\bob gives CORP, and \bob gives an empty string.
            Dim MySplitArray As String() = Split(strDomainNamePlusName, Separators.strbackslash)
            If MySplitArray.Length = 1 Then
            Else
                strDomainNamePlusName = MySplitArray(0)
            End If
        Catch ex As Exception
            Dim ErrEx As New ErrControl(ex)
            ErrEx.FormErCon()
        End Try
        Return strDomainNamePlusName
    End Function
End Class
#Region "Objects"
Partial Public Class DrawAddMembership
#Region "Vars"
    Public RootDomain As AddDomain
    Public Membership As AddMembership
    ''' <summary>
    ''' Set by DrawItem for AddImage and AddText. Its Graphics is only valid during that paint call.
    ''' </summary>
    Public E As PaintEventArgs
    Public LocImageX As Integer
    Public LocImageY As Integer
    Public LineCount As Integer
    Public Hide As Boolean
    Public IsOrange As Boolean
    Public IsRed As Boolean
    Public IsSelected As Boolean
    Private IsItemText As Boolean
    Private MylItemValue As myListViewItem
    Private ImageValue As Image
    Private DrawFontValue As Font
    Private DrawFormatValue As StringFormat
    Private DrawBrushValue As SolidBrush
    Private DrawRctangleSize As Size
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Will Create The Object And Store The ADDomain And AddMembership.
    ''' </summary>
    ''' <param name="sRootDomain"></param>
    ''' <param name="sAddMembership"></param>
    ''' <remarks>
    ''' ADDomain
    ''' AddMembership
    ''' </remarks>
    Public Sub New _
        (ByVal sRootDomain As AddDomain _
         , ByVal sAddMembership As AddMembership)
        RootDomain = sRootDomain
        Membership = sAddMembership
    End Sub
#End Region
    ''' <summary>
    ''' Will Store The x,y Coordinates.
    ''' </summary>
    ''' <param name="sLocX"></param>
    ''' <param name="slocY"></param>
    Public Sub Coordinates(ByVal sLocX As Integer, ByVal slocY As Integer)
        LocImageX = sLocX
        LocImageY = slocY
    End Sub
    ''' <summary>
    ''' Will Set The Bold Propterty And Allow Redraw.
    ''' </summary>
    ''' <param name="sIsSelected"></param>
    ''' <remarks></remarks>
    Public Sub SetBold(ByVal sIsSelected As Boolean)
        ' Clearing the cached font makes the next Font read rebuild it as bold or regular.
        IsSelected = sIsSelected
        DrawFontValue = Nothing
        DrawRctangleSize = Nothing
    End Sub
#Region "ProcessHeader"
    ''' <summary>
    ''' Will Draw The Objects Image And Text Including Formatting.
    ''' </summary>
    ''' <param name="sE"></param>
    ''' <remarks></remarks>
    Public Sub DrawItem(ByVal sE As PaintEventArgs)
        Try
            ' The image is drawn before the text. A failure such as a missing image key is
            ' reported through ErrControl rather than thrown out of the paint call.
            E = sE
            Me.AddImage()
            Me.AddText()
        Catch ex As Exception
            Dim Errex As New ErrControl(ex)
            Errex.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Will Draw The Image On The Form.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddImage()
        E.Graphics.DrawImage(Image, LocImageX, LocImageY)
    End Sub
    ''' <summary>
    ''' Will Draw The Text On The Form.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddText()
        E.Graphics.DrawString(ItemText, Font, DrawBrush, LocTextX, LocTextY, DrawFormat)
    End Sub
#End Region
#Region "objValues"
    ''' <summary>
    ''' Will Set The myListViewItem.
    ''' </summary>
    Public ReadOnly Property lItem() As myListViewItem
        Get
            If MylItemValue Is Nothing Then
                MylItemValue = Membership.lItem
            End If
            Return MylItemValue
        End Get
    End Property
#Region "sImageFont"
    ''' <summary>
    ''' Will Set The Text With Or Without Domain Name.
    ''' </summary>
    Public ReadOnly Property ItemText() As String
        Get
            If Not IsItemText = True Then
                IsItemText = True
                ' Only items from a domain other than RootDomain get the upper-case domain name
                ' and StringResources2.SingleBackslash in front.
                If RootDomain.DnsDomain <> lItem.AddDomain.DnsDomain Then
                    ' The prefix is written into lItem.Text itself and IsItemText guards only this
                    ' instance, so another DrawAddMembership over the same item adds the prefix
                    ' again. Anything else that reads that item also sees the prefixed text.
                    lItem.Text = lItem.AddDomain.DomainName.ToUpper(CultureInfo.CurrentCulture) & StringResources2.SingleBackslash & lItem.Text
                End If
            End If
            Return lItem.Text
        End Get
    End Property
    ''' <summary>
    ''' Will Try And Return The Image.
    ''' </summary>
    Public ReadOnly Property Image() As Image
        Get
            If ImageValue Is Nothing Then
                ' IndexOfKey returns -1 for an unknown key, and indexing with -1 throws, which
                ' DrawItem catches.
                ImageValue = Form1.ImageList1.Images(Form1.ImageList1.Images.IndexOfKey(lItem.ImageKey))
            End If
            Return ImageValue
        End Get
    End Property
    ''' <summary>
    ''' Will Try And Return The Font.
    ''' </summary>
    Public ReadOnly Property Font() As Font
        Get
            If DrawFontValue Is Nothing Then
                If IsSelected Then
                    ' The font is 8.25 points with character set 0, and it stays cached until
                    ' SetBold clears it.
                    DrawFontValue = New System.Drawing.Font(FontNames.ListFont, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                Else
                    DrawFontValue = New System.Drawing.Font(FontNames.ListFont, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                End If
            End If
            Return DrawFontValue
        End Get
    End Property
    ''' <summary>
    ''' Will Draw The Brush For Text.
    ''' </summary>
    Public ReadOnly Property DrawBrush() As SolidBrush
        Get
            If DrawBrushValue Is Nothing Then
                DrawBrushValue = New SolidBrush(System.Drawing.Color.Black)
            End If
            Return DrawBrushValue
        End Get
    End Property
    ''' <summary>
    ''' Will Create The Drawing Format.
    ''' </summary>
    Public ReadOnly Property DrawFormat() As StringFormat
        Get
            If DrawFormatValue Is Nothing Then
                DrawFormatValue = New StringFormat
            End If
            Return DrawFormatValue
        End Get
    End Property
    ''' <summary>
    ''' Will Return The Size Of Image And Text Together: The Text Follows The Image 3 Pixels Down.
    ''' </summary>
    Public ReadOnly Property Size() As Size
        Get
            If DrawRctangleSize.IsEmpty Then
                ' Measured without a paint event, so it can be read before the first paint. It is
                ' measured again after SetBold changes the font.
                Dim TextSize As Size = TextRenderer.MeasureText(ItemText, Font)
                DrawRctangleSize = New Size(Image.Width + TextSize.Width, Math.Max(Image.Height, 3 + TextSize.Height))
            End If
            Return DrawRctangleSize
        End Get
    End Property
#End Region
#Region "LocXY"
    ''' <summary>
    ''' Will Return The X Low Location Based On The Size And LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocLowX() As Integer
        Get
            Return (LocImageX + Size.Width)
        End Get
    End Property
    ''' <summary>
    ''' Will Return The Y Low Location Based On The Size And LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocLowY() As Integer
        Get
            Return (LocImageY + Size.Height)
        End Get
    End Property
    ''' <summary>
    ''' Will Return The X Text Location Based On The Image And LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocTextX() As Integer
        Get
            ' Text starts right after the image; an image 16 wide at x 10 puts the text at x 26.
            Return (LocImageX + Image.Width)
        End Get
    End Property
    ''' <summary>
    ''' Will Return The Y Text Location Based On The Image And LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocTextY() As Integer
        Get
            ' Text sits 3 pixels below the top of the image.
            Return (LocImageY + 3)
        End Get
    End Property
    ''' <summary>
    ''' Will Return The X Middle Location Based On The Size And LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocMiddleX() As Integer
        Get
            ' Same value as LocLowX.
            Return (LocImageX + Size.Width)
        End Get
    End Property
    ''' <summary>
    ''' Will Return The Y Middle Location Based On The Size And LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocMiddleY() As Integer
        Get
            ' This is half the image height plus 2. CInt rounds halves to even, so a 16-high image
            ' at y 40 gives 40 + 8 + 2 = 50, and a 17-high one gives 8.5 rounded to 8, also 50.
            Return (LocImageY + CInt(Image.Height / 2) + 2)
        End Get
    End Property
    ''' <summary>
    ''' Will Return The X Middle Location For Image Based On The LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocMiddleImageX() As Integer
        Get
            Return LocImageX
        End Get
    End Property
    ''' <summary>
    ''' Will Return The Y Middle Location For Image Based On The LocImage Values.
    ''' </summary>
    ''' <value></value>
    ''' <returns>Integer</returns>
    Public ReadOnly Property LocMiddleImageY() As Integer
        Get
            ' Same value as LocMiddleY.
            Return LocImageY + CInt(Image.Height / 2) + 2
        End Get
    End Property
#End Region
#End Region
End Class
#End Region
End Namespace

' Wraps a ConnDNS resolver for one computer name: the name is fixed at construction, Connect runs
' the lookup, and every read-only property passes through whatever that resolver captured.
Namespace AducPlus
#Region "ConnCheckDNS"
Public Class ConnCheckDNS

    Public NetbiosName As String
    Private myConnDns As New ConnDNS

    Public Sub New([strNetbiosName] As String)
        NetbiosName = [strNetbiosName]
    End Sub

    ''' <summary>
    ''' Does nothing when the name is empty or Nothing, so every property then reports ConnDNS
    ''' defaults. Any exception that escapes ConnDNS is handed to ErrControl and is not rethrown to
    ''' the caller.
    ''' </summary>
    Public Sub Connect()
        Try

            'If DNS Host Name is not specified return
            If DnsFail() = True Then Exit Sub

            'Make the connection
            myConnDns.Connect(NetbiosName)

        Catch ex As System.Exception
            Dim m As New ErrControl(ex)
            m.FormErCon()
        End Try
    End Sub

    '***************************************************************************
    ' External/Get
    '***************************************************************************

    Public ReadOnly Property IpConnect() As System.Net.IPAddress
        Get
            Return myConnDns.IpConnect
        End Get
    End Property

    Public ReadOnly Property IpAddress() As String
        Get
            Return myConnDns.IpAddress
        End Get
    End Property

    Public ReadOnly Property IpAddressString() As String
        Get
            Return myConnDns.IpAddressString
        End Get
    End Property

    ''' <summary>
    ''' Each read goes through to ConnDNS, which builds the list from its one lookup on first read
    ''' and returns the same list afterwards.
    ''' </summary>
    Public ReadOnly Property IpAddresses() As ArrayList
        Get
            Return myConnDns.IPAddresses
        End Get
    End Property

    Public ReadOnly Property Ipv4Addresses() As ArrayList
        Get
            Return myConnDns.IPv4Addresses
        End Get
    End Property

    Public ReadOnly Property Ipv6Addresses() As ArrayList
        Get
            Return myConnDns.IPv6Addresses
        End Get
    End Property

    ''' <summary>
    ''' False until Connect has run a lookup that did not throw; an empty name leaves it False.
    ''' </summary>
    Public ReadOnly Property IsDnsAble() As Boolean
        Get
            Return myConnDns.IsDnsAble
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
End Namespace

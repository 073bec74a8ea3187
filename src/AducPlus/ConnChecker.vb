' Runs and caches reachability checks for one directory computer object, taken from a list item,
' tree node or grid row. Ping is the root: the ping wrapper is created on the first read of any
' ping-based property, and its ConString becomes the target for the WMI and Exchange WMI checks,
' which connect only when the ping left the host up. The DNS, WMI and Exchange WMI wrappers are
' likewise built on first read and then reused. Every check writes its result text into the shared
' Message, which the WMI failure paths can show in a message box or the output box. Directory
' attributes such as the name, operating system and critical-system flag are read at most once per
' instance.
Imports Localization

Namespace AducPlus
#Region "ConnChecker"
Public Class ConnChecker

    '***************************************************************************
    ' Global
    '***************************************************************************
    Private myConnCheckPing As ConnCheckPing
    Private myConnCheckWMI As ConnCheckWMI
    Private myConnCheckExchangeWMI As ConnCheckExchangeWMI
    Private myConnCheckDNS As ConnCheckDNS
    Private sComputer As String
    Private sOs As String
    Private sIsDomainController As Boolean
    ''' <summary>
    ''' Shared by all checks, so it holds the text of whichever check ran last, or the reason Ping
    ''' refused to run.
    ''' </summary>
    Public Message As String = String.Empty
    Public IsIncludeLocal As Boolean
    ''' <summary>
    ''' Source of AdsPath, object category, disabled flag and domain for every check; the tree-node
    ''' and grid constructors store a clone made by CloneToLitem.
    ''' </summary>
    Public lItem As AducPlus.myListViewItem
    Private myConnMessage As New ConnMessage
    ''' <summary>
    ''' Set before the directory read, so the attribute is queried once even when the answer is
    ''' empty.
    ''' </summary>
    Private isSetIsDomainController As Boolean
    Private isSetOs As Boolean
    ''' <summary>
    ''' Share list cache filled by the Shares getter.
    ''' </summary>
    Private sShares As List(Of AddShareProps)

    '***************************************************************************
    ' New
    '***************************************************************************

    Public Sub New(ByVal slItem As myListViewItem)
        lItem = slItem
    End Sub

    Public Sub New(ByVal sNode As myTreeNode)
        lItem = sNode.CloneToLitem
    End Sub

    Public Sub New(ByVal sDataGrid As myDataGridView)
        lItem = sDataGrid.CloneToLitem
    End Sub

    '***************************************************************************
    ' Ping
    '***************************************************************************

    Public Sub Ping()

        'initialize connConCheckPing
        Me.myConnCheckPing = New ConnCheckPing(lItem.AdsPath)
        ' When the object fails a precondition, the new wrapper is kept without connecting, so
        ' later ping properties read its unconnected state and Message holds the refusal reason.
        If Ping_PingableObjects(Me.myConnCheckPing) = False Then Exit Sub
        Me.myConnCheckPing.Connect()
        Me.Message = myConnMessage.PingMessage(Me.myConnCheckPing)
    End Sub

    '***************************************************************************
    ' Dns
    '***************************************************************************

    Public Sub Dns()

        'initialize connConCheckDNS
        Me.myConnCheckDNS = New ConnCheckDNS(NetbiosName)
        ' The name comes from the directory via Computer; an empty name makes ConnCheckDNS skip
        ' the lookup.
        Me.myConnCheckDNS.Connect()
        Me.Message = myConnMessage.DnsMessage(Me.myConnCheckDNS)
    End Sub

    '***************************************************************************
    ' Wmi
    '***************************************************************************

    Public Sub Wmi()
        'initialize connConCheckWMI
        Me.myConnCheckWMI = New ConnCheckWMI(Me.ConString)
        ' Reading ConString above and IsUp here goes through connCheckPing, which runs Ping first
        ' if it has not run. When the host is down the WMI wrapper stays unconnected and Message
        ' is left as the ping set it.
        If Me.IsUp = False Then Exit Sub
        Me.myConnCheckWMI.Connect()
        Me.Message = myConnMessage.WmiMessage(Me.myConnCheckWMI)
    End Sub

    '***************************************************************************
    ' Exchange Wmi
    '***************************************************************************

    Public Sub ExchangeWmi()
        'initialize connConCheckWMI
        Me.myConnCheckExchangeWMI = New ConnCheckExchangeWMI(Me.ConString)
        ' Same gate as Wmi: the Exchange check is attempted only after a ping found the host up.
        If Me.IsUp = False Then Exit Sub
        Me.myConnCheckExchangeWMI.Connect()
        Me.Message = myConnMessage.ExchangeWmiMessage(Me.myConnCheckExchangeWMI)
    End Sub

    '***************************************************************************
    ' RePing
    '***************************************************************************

    Public Sub RePing()
        ' Reading IsPingable may run a first Ping; RePing then repeats the target the latest ping
        ' attempt used and is skipped when that attempt reported the host not pingable at all.
        If IsPingable() = False Then Exit Sub
        Me.connCheckPing.RePing()
        Me.Message = myConnMessage.PingMessage(Me.myConnCheckPing)
    End Sub

    '***************************************************************************
    ' External/Get
    '***************************************************************************

    Private ReadOnly Property connCheckPing() As ConnCheckPing
        Get
            ' Any ping-based property triggers a full Ping on first use, including the directory
            ' precondition checks and the Message update.
            If Me.myConnCheckPing Is Nothing = True Then
                Me.Ping()
            End If
            Return Me.myConnCheckPing
        End Get
    End Property

    Public ReadOnly Property ConString() As String
        Get
            ' Taken from the latest ConnPing attempt; Wmi and ExchangeWmi use it as their
            ' connection target.
            Return connCheckPing.ConString
        End Get
    End Property

    Public ReadOnly Property IsUp() As Boolean
        Get
            Return Me.connCheckPing.IsUp
        End Get
    End Property

    '***************************************************************************
    ' IsUp Properties
    '***************************************************************************

    Public ReadOnly Property IsPingable() As Boolean
        Get
            Return Me.connCheckPing.IsPingable
        End Get
    End Property

    Public ReadOnly Property RoundTripTime() As Long
        Get
            Return Me.connCheckPing.RoundTripTime
        End Get
    End Property

    Public ReadOnly Property IsDestinationNetworkUnreachable() As Boolean
        Get
            Return Me.connCheckPing.IsDestinationNetworkUnreachable
        End Get
    End Property

    Public ReadOnly Property IsDestinationProhibited() As Boolean
        Get
            Return Me.connCheckPing.IsDestinationProhibited
        End Get
    End Property

    Public ReadOnly Property IsTimedOut() As Boolean
        Get
            Return Me.connCheckPing.IsTimedOut
        End Get
    End Property

    Public ReadOnly Property IsHostUnreachable() As Boolean
        Get
            Return Me.connCheckPing.IsHostUnreachable
        End Get
    End Property

    Public ReadOnly Property IsPingableOnNetbios() As Boolean
        Get
            Return Me.connCheckPing.IsPingableOnNetbios
        End Get
    End Property

    Public ReadOnly Property IsPingableOnAdDnsHostName() As Boolean
        Get
            Return Me.connCheckPing.IsPingableOnAdDnsHostName
        End Get
    End Property

    Public ReadOnly Property IsPingableOnIpAddress() As Boolean
        Get
            Return Me.connCheckPing.IsPingableOnIpAddress
        End Get
    End Property

    '***************************************************************************
    ' DNS Properties
    '***************************************************************************

    Private ReadOnly Property connCheckDNS() As ConnCheckDNS
        Get
            ' The first read runs Dns, which resolves the directory name and overwrites Message.
            If Me.myConnCheckDNS Is Nothing = True Then Me.Dns()
            Return Me.myConnCheckDNS
        End Get
    End Property

    Public ReadOnly Property IpConnect() As System.Net.IPAddress
        Get
            Return Me.connCheckDNS.IpConnect
        End Get
    End Property

    Public ReadOnly Property IpAddress() As String
        Get
            Return Me.connCheckDNS.IpAddress
        End Get
    End Property

    Public ReadOnly Property IpAddressString() As String
        Get
            Return Me.connCheckDNS.IpAddressString
        End Get
    End Property

    Public ReadOnly Property IpAddresses() As ArrayList
        Get
            Return Me.connCheckDNS.IpAddresses
        End Get
    End Property

    Public ReadOnly Property IsDnsAble() As Boolean
        Get
            Return Me.connCheckDNS.IsDnsAble
        End Get
    End Property

    '***************************************************************************
    ' WMI Properties
    '***************************************************************************

    Private ReadOnly Property connCheckWMI() As ConnCheckWMI
        Get
            ' The first read runs Wmi, which may in turn run Ping; Message is overwritten either
            ' way.
            If Me.myConnCheckWMI Is Nothing = True Then Me.Wmi()
            Return Me.myConnCheckWMI
        End Get
    End Property

    Public ReadOnly Property WmiException() As System.Exception
        Get
            Return Me.connCheckWMI.WmiException
        End Get
    End Property

    Public ReadOnly Property Scope() As Management.ManagementScope
        Get
            Return Me.connCheckWMI.Scope
        End Get
    End Property

    Public ReadOnly Property IsWmiConnected() As Boolean
        Get
            Return Me.connCheckWMI.IsWmiConnected
        End Get
    End Property

    ''' <summary>
    ''' Runs the WMI check on first read, then reports only a failure; a connected result shows and
    ''' writes nothing.
    ''' </summary>
    Public ReadOnly Property IsWmiConnected(ByVal sBoolMessage As Boolean, _
                                                    ByVal sBoolOutPutBox As Boolean) As Boolean
        Get
            wmiCheck(sBoolMessage, sBoolOutPutBox)
            Return Me.connCheckWMI.IsWmiConnected
        End Get
    End Property

    ''' <summary>
    ''' Default member, so item.Checker(sBoolMessage, sBoolOutPutBox) asks whether the computer
    ''' answers, reporting a failure as IsWmiConnected does.
    ''' </summary>
    Default Public ReadOnly Property IsConnected(ByVal sBoolMessage As Boolean, _
                                                 ByVal sBoolOutPutBox As Boolean) As Boolean
        Get
            Return IsWmiConnected(sBoolMessage, sBoolOutPutBox)
        End Get
    End Property

    ''' <summary>
    ''' True when the computer answers a ping and WMI connects; a failure is reported as
    ''' IsWmiConnected does.
    ''' </summary>
    Public Function IsConnectedOk(ByVal sBoolMessage As Boolean, _
                                  ByVal sBoolOutPutBox As Boolean) As Boolean
        Return IsWmiConnected(sBoolMessage, sBoolOutPutBox)
    End Function

    ''' <summary>
    ''' Connects as IsConnectedOk does and shows a failure in a message box.
    ''' </summary>
    Public ReadOnly Property Connect() As Boolean
        Get
            Return IsWmiConnected(True, False)
        End Get
    End Property

    ''' <summary>
    ''' IsConnectedOk with the two flags given as RType.True_False values.
    ''' </summary>
    Friend Function True_False(ByVal sMessage As RType.True_False, _
                               ByVal sOutPutBox As RType.True_False) As Boolean
        Return IsWmiConnected(sMessage = RType.True_False.SRVTrue, sOutPutBox = RType.True_False.SRVTrue)
    End Function

    Private Sub wmiCheck(ByVal a As Boolean, _
                         ByVal b As Boolean)
        ' A connected result exits silently; otherwise each flag is honoured independently, so
        ' both the box and the output line may appear.
        If Me.connCheckWMI.IsWmiConnected = True Then Exit Sub
        wmiCheckAskBox(a)
        wmiCheckOutPut(b)
    End Sub

    Private Sub wmiCheckAskBox(ByVal a As Boolean)
        If a = False Then Exit Sub
        Dim ask As New MessageAsker(Nothing)
        ' Shows Message, which may hold a ping refusal reason instead of WMI text when the host
        ' was down and WMI was never attempted.
        ask.AskMessageBox(Me.Message, InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    Private Sub wmiCheckOutPut(ByVal a As Boolean)
        If a = False Then Exit Sub
        Dim writeOutput As New WriteOutput()
        writeOutput.WriteToOutputBox(Me.Message)
    End Sub

    '***************************************************************************
    ' Exchange WMI Properties
    '***************************************************************************

    Private ReadOnly Property connCheckExchangeWMI() As ConnCheckExchangeWMI
        Get
            ' The first read runs ExchangeWmi, which may run Ping first and overwrites Message.
            If Me.myConnCheckExchangeWMI Is Nothing Then Me.ExchangeWmi()
            Return Me.myConnCheckExchangeWMI
        End Get
    End Property

    Public ReadOnly Property ExchangeWmiException() As System.Exception
        Get
            Return Me.connCheckExchangeWMI.WmiException
        End Get
    End Property

    Public ReadOnly Property ExchangeScope() As Management.ManagementScope
        Get
            Return Me.connCheckExchangeWMI.Scope
        End Get
    End Property

    Public ReadOnly Property IsExchangeWmiConnected() As Boolean
        Get
            Return Me.connCheckExchangeWMI.IsWmiConnected
        End Get
    End Property

    Public ReadOnly Property IsExchangeWmiConnected(ByVal sBoolMessage As Boolean, _
                                                    ByVal sBoolOutPutBox As Boolean) As Boolean
        Get
            wmiExchangeCheck(sBoolMessage, sBoolOutPutBox)
            Return Me.connCheckExchangeWMI.IsWmiConnected
        End Get
    End Property

    Private Sub wmiExchangeCheck(ByVal a As Boolean, _
         ByVal b As Boolean)
        ' Mirrors wmiCheck against the Exchange WMI wrapper, using the same shared Message.
        If Me.connCheckExchangeWMI.IsWmiConnected = True Then Exit Sub
        wmiExchangeCheckAskBox(a)
        wmiExchangeCheckOutPut(b)
    End Sub

    Private Sub wmiExchangeCheckAskBox(ByVal a As Boolean)
        If a = False Then Exit Sub
        Dim ask As New MessageAsker(Nothing)
        ask.AskMessageBox(Me.Message, InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    Private Sub wmiExchangeCheckOutPut(ByVal a As Boolean)
        If a = False Then Exit Sub
        Dim writeOutput As New WriteOutput()
        writeOutput.WriteToOutputBox(Me.Message)
    End Sub

    '***************************************************************************
    ' Share
    '***************************************************************************

    Public Property Shares() As List(Of AddShareProps)
        Get
            ' Fetched once from the share helper, which receives this checker; the setter replaces
            ' the cache, and setting Nothing makes the next read fetch again.
            If Me.sShares Is Nothing = True Then
                Me.sShares = Helpers.MustHaveHelper.ShareServers.GetShares(Me)
            End If
            Return Me.sShares
        End Get
        Set(ByVal value As List(Of AddShareProps))
            Me.sShares = value
        End Set
    End Property

    '***************************************************************************
    ' Which
    '***************************************************************************

    Public ReadOnly Property Computer() As String
        Get
            ' Read from the directory entry on demand; because the cache test is for Nothing, a
            ' Nothing result is read again on every call.
            If Me.sComputer Is Nothing Then
                Dim ent As New ADEntry(Me.lItem.AdsPath)
                sComputer = ent.RetAttrToString(LocalizedStrings.strFrAdName)
            End If
            Return Me.sComputer
        End Get
    End Property

    '***************************************************************************
    ' Netbios
    '***************************************************************************

    Public ReadOnly Property NetbiosName() As String
        Get
            ' Same value as Computer; this is the name the DNS check resolves.
            Return Me.Computer
        End Get
    End Property

    '***************************************************************************
    ' Domain
    '***************************************************************************

    Public ReadOnly Property AddDomain() As AddDomain
        Get
            Return Me.lItem.AddDomain
        End Get
    End Property

    '***************************************************************************
    ' Domain Controller
    '***************************************************************************

    Public ReadOnly Property IsDomainController() As Boolean
        Get
            ' The flag is set before the read, so the directory is queried only once whatever the
            ' outcome. Empty text gives False. CBool accepts True/False or numeric text. Any other
            ' non-empty text throws InvalidCastException, and later reads then return False.
            If Me.isSetIsDomainController = False Then
                Me.isSetIsDomainController = True
                Dim ent As New ADEntry(Me.lItem.AdsPath)
                Dim sCritical As String = ent.RetAttrToString(LocalizedStrings.strFrIsCriticalSystemObject)
                If sCritical <> String.Empty Then Me.sIsDomainController = CBool(sCritical)
            End If
            Return Me.sIsDomainController
        End Get
    End Property

    '***************************************************************************
    ' Is Enabled
    '***************************************************************************

    Public ReadOnly Property IsObjectEnabled() As Boolean
        Get
            ' IsDisabled also overwrites Message with the disabled-object text when it returns
            ' True.
            Return Not IsDisabled()
        End Get
    End Property

    Public ReadOnly Property IsOsEnabled() As Boolean
        Get
            ' An empty OS attribute counts as an empty computer object; this read may overwrite
            ' Message.
            Return Not IsEmptyComputerObject()
        End Get
    End Property

    '***************************************************************************
    ' Operating System
    '***************************************************************************

    Public ReadOnly Property OS() As String
        Get
            ' Flag set before the read, so an empty operating system value is cached and not
            ' queried again.
            If Me.isSetOs = False Then
                Me.isSetOs = True
                Dim ent As New ADEntry(Me.lItem.AdsPath)
                Me.sOs = ent.RetAttrToString(LocalizedStrings.strFrOperatingSystem)
            End If
            Return Me.sOs
        End Get
    End Property

    '***************************************************************************
    ' Is Pingable (string)
    '***************************************************************************

    Public ReadOnly Property IsPingableAsString() As String
        Get
            ' Pingable and up gives Up, pingable but down gives Down, and not pingable gives
            ' Unknown. Reading IsPingable runs Ping on first use.
            If Me.IsPingable() = True Then
                If Me.IsUp = True Then
                    Return InterfaceStrings.strFrInterfaceUp
                Else
                    Return InterfaceStrings.strFrInterfaceDown
                End If
            Else
                Return InterfaceStrings.strFrInterfaceUnknown
            End If
        End Get
    End Property

    '***************************************************************************
    ' Privates
    '***************************************************************************

    Private Function Ping_PingableObjects(ByVal a As ConnCheckPing) As Boolean

        ' Checks run in this order and stop at the first failure, each setting Message to its
        ' reason; Exit Function returns False. Example: a disabled computer never reaches the OS
        ' lookup.
        If IsLitemNull = True Then Exit Function
        If IsNotAComputer() = True Then Exit Function
        If IsDisabled() = True Then Exit Function
        If IsEmptyComputerObject() = True Then Exit Function
        Return True
    End Function

    Private Function IsLitemNull() As Boolean
        ' A missing item returns True without setting Message; otherwise the function falls
        ' through to False.
        If Me.lItem Is Nothing = True Then Return True
    End Function

    Private Function IsNotAComputer() As Boolean
        ' The object category is compared with a fixed string from StringTableTwo; any other
        ' category is refused and Message names the computer and DNS domain.
        If Me.lItem.ObjCategory <> StringTableTwo.Message04 Then
            Me.Message = InterfaceStrings.strFrInterfaceIsNotAComputerindomain(Me.Computer, Me.lItem.AddDomain.DnsDomain)
            Return True
        End If
    End Function

    Private Function IsDisabled() As Boolean
        If Me.lItem.IsDisabled = True Then
            Me.Message = InterfaceStrings.strFrInterfaceComputerisaDisabledComputerObject(Me.Computer)
            Return True
        End If
    End Function

    Private Function IsEmptyComputerObject() As Boolean
        ' Return Nothing in a Boolean function yields False, so a non-empty OS attribute lets the
        ' object through and leaves Message untouched.
        If Me.OS <> String.Empty Then Return Nothing
        Me.Message = InterfaceStrings.strFrInterfaceComputerisanEmptyComputerObject(Me.Computer)
        Return True
    End Function

End Class
#End Region
End Namespace

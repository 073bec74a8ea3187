' Tracks one computer during a threaded remote operation: its directory path, disabled flag,
' connection checker and the results shown for it. Most members are lazy. The list view item is
' built from AdsPath on first use, the ConnChecker is taken from that item, and the WMI and SAM
' helpers are created from the checker. The Add methods load users, groups, processes or services
' into arrScanItems, while SendMessage and Shut record their outcome in State. Clear drops cached
' helpers and results so that the next access rebuilds them, and IsTooSoon spaces out repeated
' polling through NextTime.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class AddRemoteThreadItem

    ''' <summary>
    ''' No list view item is passed, so lItem is built on its first read from AdsPath.
    ''' </summary>
    Public Sub New(ByVal strAdsPath As String, ByVal sIsDisabled As Boolean)
        Me.NewAdd(Nothing, strAdsPath, sIsDisabled)
    End Sub
    Public Sub New(ByVal slItem As myListViewItem)
        Me.NewAdd(slItem, slItem.AdsPath, slItem.IsDisabled)
    End Sub
    Private Sub NewAdd(ByVal slItem As myListViewItem, ByVal strAdsPath As String, ByVal sIsDisabled As Boolean)
        lItem = slItem
        AdsPath = strAdsPath
        IsDisabled = sIsDisabled
        ' NextTime starts at creation time, so the first IsTooSoon read returns False once the
        ' converted clock value has moved past it.
        NextTime = Helpers.ConversionsHelper.ConvertToInt64(DateTime.Now)
    End Sub

    Public AdsPath As String
    Public IsHandled As Boolean
    Public IsInThread As Boolean
    Public IsDisabled As Boolean
    Public HasBeenAdded As Boolean
    Public Password As String
    Public NewAdminName As String
    Public UsernameIsFound As Boolean
    Public IsAddedToThread As Boolean
    Public IsFirst As Boolean = True
    Public IsLastItem As Boolean
    Public IsDone As Boolean
    Public IntNrOfPcs As Integer
    Public TimerCount As Integer
    ''' <summary>
    ''' Converted clock value before which IsTooSoon returns True; set at construction and advanced
    ''' by IsTooSoon.
    ''' </summary>
    Public NextTime As Long
    Public LogItem As myListViewItem

    Public Sub Clear()
        ' Nothing is reset while IsInThread is True.
        If IsInThread Then
            Exit Sub
        End If
        IsHandled = False
        HasBeenAdded = False
        ' Nulling Checker, WMIget, SamAccess, Message, Success, Row and AdminName makes each
        ' getter rebuild or re-read its value on next access. The WMI and SAM helpers are then
        ' recreated over the new checker.
        Checker = Nothing
        WMIget = Nothing
        SamAccess = Nothing
        Message = Nothing
        Success = Nothing
        Row = Nothing
        AdminName = Nothing
        ' The Props setter stores Nothing whatever it is given, so the next read creates a new
        ' SFRemoteDesktopStartProps from lItem.
        Props = Nothing
        ' The current list is emptied in place rather than replaced, so a reference obtained
        ' earlier from arrScanItems sees it empty as well.
        arrScanItems.Clear()
    End Sub
    Public Sub AddLocalUsers()
        Try
            ' Replaces the whole list with the result. On an exception the error is shown, and
            ' arrScanItems keeps its previous contents.
            arrScanItems = SamAccess.AddLocalUsers
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    Public Sub AddLocalGroups()
        Try
            arrScanItems = SamAccess.AddLocalGroups
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    Public Sub AddProcesses()
        Try
            ' The process, service and base-service loads use different WMI query strings but
            ' follow the same replace-on-success pattern as the SAM lists.
            arrScanItems = WMIget.ReturnProcesses(WmiQueries.strFrSELECTFROMWIN32_PROCESS)
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    Public Sub AddServices()
        Try
            arrScanItems = WMIget.ReturnServices(WmiQueries.strFrInterfaceSELECTFROMWIN32_SERVICE)
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    Public Sub AddBaseServices()
        Try
            arrScanItems = WMIget.ReturnBaseServices(WmiQueries.strFrInterfaceSELECTFROMWIN32_BASESERVICE)
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub

    Public Sub UpdateProcesses()
        Try
            ' Passes this item itself, not just arrScanItems, to WMIget.CompareProcesses; errors
            ' are shown through ErrControl.
            WMIget.CompareProcesses(Me)
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing unless WMI is connected. State changes only when WmiShut returns
    ''' StringResources2.ZeroText and the form type is threaded shutdown, restart or logoff.
    ''' </summary>
    Public Sub Shut(ByVal sFormType As BuildType, ByVal strType As String)
        If Not Checker.IsWmiConnected Then Exit Sub
        UpdateState(sFormType, WMIget.WmiShut(strType))
    End Sub
    Private Sub UpdateState(ByVal sFormType As BuildType, ByVal strReturn As String)
        ' The form-type checks run in order, and the first that holds sets State. Any other return
        ' value leaves State as it was.
        If strReturn = StringResources2.ZeroText Then
            If sFormType.TypeIsThreadedAndShutdown Then
                State = WmiMessages.strFrWmiShuttingDown
            ElseIf sFormType.TypeIsThreadedAndRestart Then
                State = WmiMessages.strFrWmiReStarting
            ElseIf sFormType.TypeIsThreadedAndLogoff Then
                State = WmiMessages.strFrWmiForcingLogoff
            End If
        End If
    End Sub
    Public Sub SendMessage(ByVal strMessageToSend As String)
        Try
            ' State is set to the no-message text first, so an early exit, a failed send or an
            ' exception leaves that text.
            State = WmiMessages.strFrWmiNomessagesent
            ' UsernameIsFound becomes True only inside GetUsername, which runs on the first read
            ' of Username; without that read beforehand, no message is sent.
            If strMessageToSend Is Nothing OrElse Not Me.UsernameIsFound Then Exit Sub
            Dim wmiCreator As New WMIcreate(Checker)
            ' The command line is EnvironmentPathC followed by StringResources2.Value113 and the
            ' message enclosed between two StringTable.Ρ() strings. Only a True return from
            ' WmiSendMessage marks the message as sent.
            If Not wmiCreator.WmiSendMessage(EnvironmentPaths.EnvironmentPathC, EnvironmentPaths.EnvironmentPathC & StringResources2.Value113 & StringTable.Ρ() & strMessageToSend & StringTable.Ρ(), 0) Then Exit Sub
            State = WmiMessages.strFrWmiMessagehasbeensent
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    Public Sub SetIdenticalUsername(ByVal strCompare As String)
        ' Compares case-insensitively under the current culture. A match sets IsIdenticalUsername
        ' True and a mismatch leaves it unchanged, so the flag is never turned back to False here.
        ' Reading Username may trigger a WMI lookup, and strCompare must not be Nothing.
        If Me.Username.ToLower(CultureInfo.CurrentCulture) <> strCompare.ToLower(CultureInfo.CurrentCulture) Then
            Exit Sub
        Else
            Me.IsIdenticalUsername = True
        End If
    End Sub

    Private _strCurrentUser As String
    Public Property Username() As String
        Get
            ' GetUsername stores a value before anything else, so as long as that value is not
            ' Nothing, later reads reuse it instead of repeating the lookup.
            If _strCurrentUser Is Nothing Then GetUsername()
            Return _strCurrentUser
        End Get
        Set(ByVal Value As String)
            _strCurrentUser = Value
        End Set
    End Property
    Public Sub GetUsername()
        Try
            ' ConfigTextEleven is kept when WMI is not connected or the lookup throws.
            ' ConfigTextTwelve marks a disabled object or OS and is also the lookup's fallback
            ' value.
            _strCurrentUser = ConfigTexts.ConfigTextEleven
            If Not Checker.IsObjectEnabled Then
                _strCurrentUser = ConfigTexts.ConfigTextTwelve
                Exit Sub
            End If
            If Not Checker.IsOsEnabled Then
                _strCurrentUser = ConfigTexts.ConfigTextTwelve
                Exit Sub
            End If
            If Not Checker.IsWmiConnected Then Exit Sub
            _strCurrentUser = Me.WMIget.WMIgeneric(StringTableThree.Text01, LocalizedStrings.strFrCurrentUser, ConfigTexts.ConfigTextTwelve)
            ' UsernameIsFound is written only when the WMI lookup runs; the earlier exits leave
            ' its previous value.
            UsernameIsFound = False
            If _strCurrentUser <> ConfigTexts.ConfigTextTwelve Then UsernameIsFound = True
        Catch ex As Exception
            Dim FormEr As New ErrControl(ex)
            FormEr.FormErCon()
        End Try
    End Sub
    Private _SFRemoteDesktopStartProps As SFRemoteDesktopStartProps
    Public Property Props() As SFRemoteDesktopStartProps
        Get
            ' Built once from lItem and reused until Clear resets it through the setter.
            If _SFRemoteDesktopStartProps Is Nothing Then _SFRemoteDesktopStartProps = New SFRemoteDesktopStartProps(lItem)
            Return _SFRemoteDesktopStartProps
        End Get
        Set(ByVal value As SFRemoteDesktopStartProps)
            _SFRemoteDesktopStartProps = Nothing
        End Set
    End Property
    Public ReadOnly Property ServiceItem() As myListViewItem
        Get
            Return Me.Props.ServiceItem
        End Get
    End Property

#Region "Fields"
    Private _lItem As myListViewItem
    Private _strComputerName As String
    Private _strDis As String
    Private _conn As ConnChecker
    Private _strMsg As String
    Private _sams As ArrayList
    Private _Row As myDataGridViewRow
    Private _strSuccess As String
    Private _strIp As String
    Private _strState As String
    Private _WasUp As Boolean
    Private _Sam As SamAccounts
    Private _WMIget As WMIget
    Private _strIpString As String
    Private _RoundTripTime As String
    Private _IsIdenticalUsername As Boolean
    Private _IsTooSoon As Boolean
    Private _AdminName As String
#End Region

#Region "Properties"

    Public Property Checker() As ConnChecker
        Get
            If _conn Is Nothing Then
                ' Assigns Nothing to the item's Checker and then reads it back. The result is
                ' cached here until Clear or the setter replaces it, and reading lItem may first
                ' build the item from AdsPath.
                lItem.Checker = Nothing
                _conn = lItem.Checker
            End If
            Return _conn
        End Get
        Set(ByVal Value As ConnChecker)
            _conn = Value
        End Set
    End Property

    Public Property lItem() As myListViewItem
        Get
            ' The item is built from ComputerName (an AD lookup on AdsPath), the path,
            ' StringTableTwo.Message04, DisabledText and the domain taken from AdsPath.
            ' DisabledText is captured at that moment.
            If _lItem Is Nothing Then _lItem = New myListViewItem(ComputerName, AdsPath, StringTableTwo.Message04, DisabledText, New ADDomain().GetDomainFromPath(AdsPath))
            Return _lItem
        End Get
        Set(ByVal Value As myListViewItem)
            _lItem = Value
        End Set
    End Property

    Public Property Message() As String
        Get
            ' Cached on first read, unlike Connection, which reads Checker.Message every time.
            If _strMsg Is Nothing Then _strMsg = Checker.Message
            Return _strMsg
        End Get
        Set(ByVal Value As String)
            _strMsg = Value
        End Set
    End Property
    Public Property Row() As myDataGridViewRow
        Get
            If _Row Is Nothing Then _Row = New myDataGridViewRow
            Return _Row
        End Get
        Set(ByVal Value As myDataGridViewRow)
            _Row = Value
        End Set
    End Property
    Public Property Success() As String
        Get
            If _strSuccess Is Nothing Then _strSuccess = InterfaceStrings.strFrInterfaceNotSet
            Return _strSuccess
        End Get
        Set(ByVal Value As String)
            _strSuccess = Value
        End Set
    End Property
    Public Property arrScanItems() As ArrayList
        Get
            If _sams Is Nothing Then _sams = New ArrayList
            Return _sams
        End Get
        Set(ByVal Value As ArrayList)
            _sams = Value
        End Set
    End Property
    Public Property State() As String
        Get
            ' Defaults to the no-change text until SendMessage or a successful Shut sets it.
            If _strState Is Nothing Then _strState = WmiMessages.strFrWmiNochange
            Return _strState
        End Get
        Set(ByVal Value As String)
            _strState = Value
        End Set
    End Property

    Public Property WasUp() As Boolean
        Get
            Return _WasUp
        End Get
        Set(ByVal Value As Boolean)
            _WasUp = Value
        End Set
    End Property

    Public Property SamAccess() As SamAccounts
        Get
            ' Created over whatever Checker returns at first access. Clear nulls it, so a later
            ' access uses the new checker.
            If _Sam Is Nothing Then _Sam = New SamAccounts(Checker)
            Return _Sam
        End Get
        Set(ByVal Value As SamAccounts)
            _Sam = Value
        End Set
    End Property

    Public Property WMIget() As WMIget
        Get
            If _WMIget Is Nothing Then _WMIget = New WMIget(Checker)
            Return _WMIget
        End Get
        Set(ByVal Value As WMIget)
            _WMIget = Value
        End Set
    End Property
    Public ReadOnly Property Connection() As String
        Get
            Return Checker.Message
        End Get
    End Property

#Region "ReadOnly"
    Public ReadOnly Property DisabledText() As String
        Get
            _strDis = String.Empty
            ' Recomputed on each read from IsDisabled.
            If Me.IsDisabled Then _strDis = StringResources2.DisabledPrefix
            Return _strDis
        End Get
    End Property
    Public ReadOnly Property IPaddress() As String
        Get
            ' Both IP properties fall back to the not-in-DNS text when the checker reports no DNS
            ' entry; otherwise they read the checker live each time.
            If Not Checker.IsDnsAble Then
                _strIp = WmiErrorStrings.strFrWmiNotpresentinDNSdatabase
            Else
                _strIp = Checker.IpAddress
            End If
            Return _strIp
        End Get
    End Property
    Public ReadOnly Property IPaddressString() As String
        Get
            If Not Checker.IsDnsAble Then
                _strIpString = WmiErrorStrings.strFrWmiNotpresentinDNSdatabase
            Else
                _strIpString = Checker.IpAddressString
            End If
            Return _strIpString
        End Get
    End Property
#End Region

    Public ReadOnly Property ComputerName() As String
        Get
            If _strComputerName Is Nothing Then
                ' Performs one AD lookup per instance. There is no setter, so the name stays
                ' cached even across Clear.
                _strComputerName = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrAdName)
            End If
            Return _strComputerName
        End Get
    End Property
    ''' <summary>
    ''' Empty when the machine is not pingable, and the timed-out text when it is pingable but not
    ''' up. Zero shows as LessThanOne before the unit MillisecondsSuffix. A time of 12 shows as 12 followed by
    ''' MillisecondsSuffix.
    ''' </summary>
    Public ReadOnly Property RoundTripTime() As String
        Get
            _RoundTripTime = String.Empty
            If Checker.IsPingable Then
                If Checker.IsUp Then
                    If Checker.RoundTripTime = 0 Then
                        _RoundTripTime = StringResources2.LessThanOne & StringResources2.MillisecondsSuffix
                    Else
                        _RoundTripTime = Checker.RoundTripTime.ToString & StringResources2.MillisecondsSuffix
                    End If
                Else
                    _RoundTripTime = InterfaceStrings.strFrInterfaceRequestTimedOut
                End If
            End If
            Return _RoundTripTime
        End Get
    End Property
    Public Property IsIdenticalUsername() As Boolean
        Get
            Return _IsIdenticalUsername
        End Get
        Set(ByVal Value As Boolean)
            _IsIdenticalUsername = Value
        End Set
    End Property
    Public ReadOnly Property IsTooSoon() As Boolean
        Get
            ' Reading has a side effect. When the clock has passed NextTime, the read returns
            ' False and pushes NextTime forward by SettingPingTimeOut plus
            ' NumericLimits.ValueUpperC milliseconds, so reads inside that window return True. Two
            ' back-to-back reads after a wait therefore give False, then True.
            _IsTooSoon = True
            If Helpers.ConversionsHelper.ConvertToInt64(DateTime.Now) > NextTime Then
                _IsTooSoon = False
                NextTime = Helpers.ConversionsHelper.ConvertToInt64(DateTime.Now.AddMilliseconds(Helpers.AppHelper.SettingPingTimeOut + NumericLimits.ValueUpperC))
            End If
            Return _IsTooSoon
        End Get
    End Property
    Public Property AdminName() As String
        Get
            ' Queried only when WMI is connected and the machine is not a domain controller.
            ' Otherwise an empty string is cached, and later reads do not retry until AdminName is
            ' set to Nothing, as Clear does.
            If _AdminName Is Nothing AndAlso Checker.IsWmiConnected AndAlso Not Checker.IsDomainController Then _AdminName = WMIget.WmiGetAdminName()
            If _AdminName Is Nothing Then _AdminName = String.Empty
            Return _AdminName
        End Get
        Set(ByVal Value As String)
            _AdminName = Value
        End Set
    End Property
#End Region

End Class
End Namespace

Imports System
Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports Localization

Namespace AducPlus


Public Class AddListener

#Region "fields"
    Public Control As RemoteDesktopControl
    Public IP As IPAddress
    Public IntPortNumber As Integer
    Private fIsActive As Boolean
    Private fListener As TcpListener
    Private fClient As TcpClient

#End Region

#Region "New"
    Public Sub New(ByVal sControl As RemoteDesktopControl, _
        ByVal sIP As IPAddress, _
        ByVal sIntPortNumber As Integer)
        Control = sControl
        IP = sIP
        IntPortNumber = sIntPortNumber
    End Sub
#End Region

#Region "Sub"

    Public Sub StartThread()
        Dim thrStartThread As New Thread(AddressOf StartThreadTask)
        thrStartThread.Start()

    End Sub

    Private Sub StartThreadTask()
        Try
            Listener.Start()
            Do While Client.Connected = True

                WaitForClient()
            Loop

        Catch ex As Exception

        End Try

    End Sub


    Private Sub WaitForClient()

        Try

            If Helpers.MustHaveHelper.IsTool Then
                Dim ToolInvoke As New RDPinvokeTool(Control, Client)

                ToolInvoke.Invoke()


            ElseIf Helpers.MustHaveHelper.IsProcess Then
                Dim processInvoke As New RDPinvokeRemote(Control, Client)
                Call processInvoke.Invoke()

            ElseIf Helpers.MustHaveHelper.IsIcon Then
                Dim iconInvoke As New RDPinvokeRemote(Control, Client)
                Call iconInvoke.Invoke()

            ElseIf Helpers.MustHaveHelper.IsService Then
                Dim invokeService As New RDPinvokeService(Control, Client)
                Call invokeService.Invoke()
            End If


            Call CloseListeners()

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()

        Finally
            Client = Listener.AcceptTcpClient

        End Try

    End Sub

    Private Sub CloseListeners()
        If fIsActive = True Then Exit Sub

        fIsActive = True
        Control.StopOtherListeners(Me)
    End Sub

    Public Sub StopListening()
        If Listener Is Nothing Then Exit Sub
        Listener.Stop()
        If fClient IsNot Nothing Then fClient.Close()
    End Sub

#End Region


#Region "properties"

    Public ReadOnly Property Listener() As TcpListener
        Get
            If fListener Is Nothing Then
                fListener = New TcpListener(IP, IntPortNumber)
            End If
            Return fListener
        End Get
    End Property


    Public Property Client() As TcpClient
        Get
            If fClient Is Nothing Then
                fClient = Listener.AcceptTcpClient
            End If
            Return fClient
        End Get
        Set(ByVal Value As TcpClient)
            fClient = Value
        End Set
    End Property

#End Region

End Class

Public Class AddPort
    ''' <summary>Create a new instance of the AddPort class.</summary>
    ''' <param name="strNumber">StringPortNumber.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strNumber As String)
        fPortNumber = CInt(strNumber)
        fShowText = strNumber
    End Sub

    ''' <summary>Create a new instance of the AddPort class.</summary>
    ''' <param name="intNumber">IntPortNumber.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal intNumber As Integer)
        fPortNumber = intNumber
        fShowText = fPortNumber.ToString
    End Sub

#Region "fields"
    Dim fShowText As String
    Dim fPortNumber As Integer
#End Region

#Region "properties"

    Public ReadOnly Property ShowText() As String
        Get
            Return fShowText

        End Get
    End Property

    Public ReadOnly Property PortNumber() As Integer
        Get
            Return fPortNumber

        End Get
    End Property
#End Region

    Public IsTaken As Boolean


End Class

Public Class BytesReceived


#Region "New"
    Public Sub New(ByVal sStream As NetworkStream)
        fStream = sStream
        fBool = HasHeader()
    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property AddedBytes() As Byte()
        Get
            If fAddedBytes Is Nothing Then
                ReDim fAddedBytes(ReceivedBytes.Length - 9)
                Array.Copy(ReceivedBytes, fAddedBytes, ReceivedBytes.Length - 8)
            End If
            Return fAddedBytes
        End Get
    End Property

#End Region


    Public ReadOnly Property ReceivedBytes() As Byte()
        Get
            If fReceivedBytes Is Nothing Then
                ReDim fReceivedBytes(-1)
                If fStream.CanRead Then InputBytes()
            End If
            Return fReceivedBytes
        End Get
    End Property


    ''' <summary>Read the stream in parts of 8 kb until the received bytes
    ''' end with a known header.</summary>
    Private Sub InputBytes()

        Try
            Do
                intBytesRead = fStream.Read(bytBytesBuffer, 0, bytBytesBuffer.Length)
                If intBytesRead = 0 Then Exit Do
                ReDim Preserve bytBytesBuffer(intBytesRead - 1)
                ReDim Preserve fReceivedBytes(fReceivedBytes.Length + intBytesRead - 1)
                Array.Copy(bytBytesBuffer, 0, fReceivedBytes, _
                fReceivedBytes.Length - intBytesRead, _
                bytBytesBuffer.Length)
                ReDim bytBytesBuffer(8191)
            Loop While ToNextLoop()

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()

        Finally
            fStream.Dispose()
        End Try

    End Sub


    Private fReceivedBytes As Byte()


    Private fHeader(7) As Byte
    Private bytBytesBuffer(8191) As Byte
    Private intBytesRead As Integer

    Private Function HasHeader() As Boolean
        If ReceivedBytes.Length > 7 Then Return True
    End Function

    Private fAddedBytes() As Byte

    Private fBool As Boolean
    Private fStream As NetworkStream


    Public ReadOnly Property PointerX() As Integer
        Get
            Return CInt(Trim(Encoding.ASCII.GetString(ReceivedBytes, _
            ReceivedBytes.Length - 18, 5)))
        End Get
    End Property

    Public ReadOnly Property PointerY() As Integer
        Get
            Return CInt(Trim(Encoding.ASCII.GetString(ReceivedBytes, _
            ReceivedBytes.Length - 13, 5)))
        End Get
    End Property


    Public ReadOnly Property IsMouseMove() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderMouseMove)
        End Get
    End Property

    Public ReadOnly Property IsImage() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderImage)
        End Get
    End Property

    Public ReadOnly Property IsMouse() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderMouse)
        End Get
    End Property

    Public ReadOnly Property IsEncryption() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderEncryption)

        End Get
    End Property

    Public ReadOnly Property IsKey() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderKey)

        End Get
    End Property

    Public ReadOnly Property IsString() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderString)

        End Get
    End Property

    Public ReadOnly Property IsType() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderType)
        End Get
    End Property

    Public ReadOnly Property IsFileSystem() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderFileSystem)
        End Get
    End Property

    Public ReadOnly Property IsPublicKey() As Boolean
        Get
            Return ArraysEqual(ProcessNames.HeaderPublicKey)
        End Get
    End Property

    ''' <summary>Copy the last 8 received bytes to the header and check them
    ''' against the known headers.</summary>
    ''' <returns>False if a known header is found; True to read on.</returns>
    Private Function ToNextLoop() As Boolean

        If fReceivedBytes.Length < fHeader.Length Then Return True
        Array.Copy(fReceivedBytes, fReceivedBytes.Length - fHeader.Length, _
        fHeader, 0, fHeader.Length)

        If ArraysEqual(ProcessNames.HeaderMouseMove) Then Exit Function

        If ArraysEqual(ProcessNames.HeaderMouse) Then Exit Function
        If ArraysEqual(ProcessNames.HeaderImage) Then Exit Function
        If ArraysEqual(ProcessNames.HeaderEncryption) Then Exit Function
        If ArraysEqual(ProcessNames.HeaderKey) Then Exit Function
        If ArraysEqual(ProcessNames.HeaderString) Then Exit Function
        If ArraysEqual(ProcessNames.HeaderType) Then Exit Function
        If ArraysEqual(ProcessNames.HeaderFileSystem) Then Exit Function
        If ArraysEqual(ProcessNames.HeaderPublicKey) Then Exit Function

        Return True
    End Function

    Public Function ArraysEqual(ByVal sCheckByte As Byte()) As Boolean

        Dim i As Integer
        If fHeader Is Nothing Then Exit Function
        If sCheckByte Is Nothing Then Exit Function
        For i = 0 To fHeader.Length - 1
            If fHeader(i) <> sCheckByte(i) Then
                Exit Function
            End If
        Next
        Return True

    End Function

End Class


Public Class Listeners
    Private fControl As RemoteDesktopControl
    Private fArrListeners As ArrayList

    Private fconnDNS As ConnDNS

    Public Sub New(ByVal sControl As RemoteDesktopControl)
        fControl = sControl
    End Sub


#Region "Properties"
    Public ReadOnly Property ArrListeners() As ArrayList
        Get
            If fArrListeners Is Nothing Then
                fArrListeners = New ArrayList
                For Each address As IPAddress In ConnLocalDNS.IPAddresses
                    If Helpers.MustHaveHelper.IsTool Then
                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port1.PortNumber))

                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port2.PortNumber))

                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port3.PortNumber))

                    ElseIf Helpers.MustHaveHelper.IsService Then
                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port1.PortNumber))

                    ElseIf Helpers.MustHaveHelper.IsProcess Then
                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port2.PortNumber))

                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port3.PortNumber))

                    ElseIf Helpers.MustHaveHelper.IsIcon Then
                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port2.PortNumber))

                        fArrListeners.Add(New AddListener(fControl, _
                        address, _
                        fControl.Port3.PortNumber))

                    End If

                Next
            End If
            Return fArrListeners

        End Get

    End Property

    Public ReadOnly Property ConnLocalDNS() As ConnDNS
        Get
            If fconnDNS Is Nothing Then
                fconnDNS = New ConnDNS
                fconnDNS.Connect(fControl.LocalComputer)
            End If
            Return fconnDNS

        End Get

    End Property
#End Region

End Class

Public Class Receiver
    Public Control As RemoteDesktopControl
    Public PortArray As ArrayList

    Public Sub New(ByVal sControl As RemoteDesktopControl)
        Control = sControl
        PortArray = Control.PortArray
    End Sub

    Public Sub Start()
        Dim lst As AddListener
        For Each lst In Control.ArrListeners
            lst.StartThread()
        Next
    End Sub

    Public Sub Close()
        CloseAllListeners()

    End Sub

    Private Sub CloseAllListeners()
        Dim lst As AddListener
        For Each lst In Control.ArrListeners
            lst.StopListening()
        Next
    End Sub

End Class


Public Class StreamMisc

#Region "new"
    Public Sub New(ByVal sDataStream As StreamToData)

        Me.InputString = sDataStream.InputString

    End Sub
#End Region

#Region "properties"
    Private InputString As String

    Public ReadOnly Property IsNotify() As Boolean
        Get
            Return InputString = ProcessNames.strNotify
        End Get

    End Property

    Public ReadOnly Property IsNoUser() As Boolean
        Get
            Return InputString = ProcessNames.strNoUser

        End Get
    End Property

    Public ReadOnly Property IsInsecure() As Boolean
        Get
            Return InputString = ProcessNames.strInsecure

        End Get
    End Property

    Public ReadOnly Property IsAllowed() As Boolean
        Get
            Return InputString = ProcessNames.strAllowed
        End Get
    End Property

    Public ReadOnly Property IsRejected() As Boolean
        Get
            Return InputString = ProcessNames.strRejected
        End Get
    End Property

    Public ReadOnly Property IsLocked() As Boolean
        Get
            Return InputString = ProcessNames.strLocked
        End Get
    End Property

    Public ReadOnly Property IsCropToSize() As Boolean
        Get
            Return InputString = ProcessNames.strCropToSize
        End Get
    End Property

    Public ReadOnly Property IsFullScreen() As Boolean
        Get
            Return InputString = ProcessNames.strFullScreen
        End Get
    End Property
#End Region

End Class

End Namespace

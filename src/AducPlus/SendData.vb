#Region "Imports"

Imports System
Imports System.Data
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Windows.Forms
Imports System.ComponentModel
Imports Localization
#End Region

Namespace AducPlus
<Serializable()> Public Class SendData
#Region "Public Shared Variables (DataObject od_Data as Public)"
  Public ByteArray As Byte()
  Public Image As Bitmap
  Public FileObject As AddFilSysObj
  Public DirObject As AddDirSysObj
  Public RequestFiles As AddRequestFiles
  Public SendPart As AddSendPart
  Public ReceivePart As AddReceivePart
  Public KeyData As AddKeyData
  Public MouseData As AddMouseData
  Public PointerX As Integer
  Public PointerY As Integer
  Public InputString As String

  Public IsMouseMove As Boolean
  Public IsSecLine As Boolean
  Public IsServiceConnect As Boolean
  Public IsTest As Boolean
  Public IsServiceStop As Boolean
  Public IsScreen As Boolean
  Public IsClose As Boolean
  Public IsBitmap As Boolean
  Public IsMouseDownLeft As Boolean
  Public IsMouseUpLeft As Boolean
  Public IsMouseDownRight As Boolean
  Public IsMouseUpRight As Boolean
  Public IsMouseScrollUp As Boolean
  Public IsMouseScrollDown As Boolean
  Public IsKeyString As Boolean
  Public IsReqSubDirs As Boolean
  Public IsDirWindow As Boolean
  Public IsDirObject As Boolean
  Public IsReqDrives As Boolean
  Public IsError As Boolean
  Public IsSendPart As Boolean
  Public IsReqFiles As Boolean
  Public IsSendPublic As Boolean
  Public IsReceivePart As Boolean
  Public IsStopReqFiles As Boolean
  Public IsResumeReqFiles As Boolean
  Public IsCancelReqFiles As Boolean
  Public IsBreakPart As Boolean
  Public IsProhibitPart As Boolean
  Public IsReqFileWindow As Boolean
  Public IsRemoteConnect As Boolean
#End Region
#Region "Declarations (Private)"
  Private m_IsPort1Only As Boolean
  Private m_IsPort3Only As Boolean
  Private m_IsImage As Boolean
  Private m_IsMouse As Boolean
  Private m_IsEncryption As Boolean
  Private m_IsKey As Boolean
  Private m_IsString As Boolean
  Private m_IsType As Boolean
  Private m_IsFileSystem As Boolean
  Private m_IsPublicKey As Boolean
#End Region
#Region "Public Sub New ()"
  Public Sub New(ByVal sIsBitmap As Boolean)
    Me.IsBitmap = sIsBitmap
  End Sub
  Public Sub New(ByVal sSendPart As AddSendPart)
    Me.IsSendPart = True
    Me.SendPart = sSendPart
  End Sub
  Public Sub New(ByVal sInputString As String)
    Me.IsError = True
    Me.InputString = sInputString
  End Sub
  Public Sub New(ByVal sKeyData As AddKeyData)
    Me.IsKeyString = True
    Me.KeyData = sKeyData
  End Sub

  Public Sub New(ByVal sPointerX As Integer, ByVal sPointerY As Integer)
    Me.IsMouseMove = True
    Me.PointerX = sPointerX
    Me.PointerY = sPointerY
  End Sub
  Public Sub New(ByVal sInputString As String, ByVal sIsRemoteConnect As Boolean)
    Me.InputString = sInputString
    Me.IsRemoteConnect = sIsRemoteConnect
  End Sub
  Public Sub New(ByVal sFileObject As AddFilSysObj, ByVal sIsReqSubDirs As Boolean, ByVal sIsReqFileWindow As Boolean)
    Me.FileObject = sFileObject
    Me.IsReqSubDirs = sIsReqSubDirs
    Me.IsReqFileWindow = sIsReqFileWindow
  End Sub
  Public Sub New(ByVal sDirObject As AddDirSysObj, ByVal sIsDirObject As Boolean, ByVal sIsDirWindow As Boolean)
    Me.DirObject = sDirObject
    Me.IsDirObject = sIsDirObject
    Me.IsDirWindow = sIsDirWindow
  End Sub
  Public Sub New(ByVal sReceivePart As AddReceivePart, ByVal sIsReceivePart As Boolean, ByVal sIsBreakPart As Boolean, ByVal sIsProhibitPart As Boolean)
    Me.ReceivePart = sReceivePart
    Me.IsReceivePart = sIsReceivePart
    Me.IsBreakPart = sIsBreakPart
    Me.IsProhibitPart = sIsProhibitPart
  End Sub
  Public Sub New(ByVal sIsClose As Boolean, ByVal sIsReqDrives As Boolean, ByVal sIsSendPublic As Boolean, ByVal sIsTest As Boolean)
    Me.IsClose = sIsClose
    Me.IsReqDrives = sIsReqDrives
    Me.IsSendPublic = sIsSendPublic
    Me.IsTest = sIsTest
  End Sub
  Public Sub New(ByVal sRequestFiles As AddRequestFiles, ByVal sIsReqFiles As Boolean, ByVal sIsStopReqFiles As Boolean, ByVal sIsResumeReqFiles As Boolean, ByVal sIsCancelReqFiles As Boolean)
    Me.RequestFiles = sRequestFiles
    Me.IsReqFiles = sIsReqFiles
    Me.IsStopReqFiles = sIsStopReqFiles
    Me.IsResumeReqFiles = sIsResumeReqFiles
    Me.IsCancelReqFiles = sIsCancelReqFiles
  End Sub
  Public Sub New(ByVal sInputString As String, ByVal sIsServiceConnect As Boolean, ByVal sIsScreen As Boolean, ByVal sIsServiceStop As Boolean, ByVal sIsSecLine As Boolean)
    Me.InputString = sInputString
    Me.IsServiceConnect = sIsServiceConnect
    Me.IsScreen = sIsScreen
    Me.IsServiceStop = sIsServiceStop
    Me.IsSecLine = sIsSecLine
  End Sub
  Public Sub New(ByVal sMouseData As AddMouseData, ByVal sIsMouseDownLeft As Boolean, ByVal sIsMouseUpLeft As Boolean, ByVal sIsMouseDownRight As Boolean, ByVal sIsMouseUpRight As Boolean, ByVal sIsMouseScrollUp As Boolean, ByVal sIsMouseScrollDown As Boolean, ByVal sPointerX As Integer, ByVal sPointerY As Integer)
    Me.MouseData = sMouseData
    Me.IsMouseDownLeft = sIsMouseDownLeft
    Me.IsMouseUpLeft = sIsMouseUpLeft
    Me.IsMouseDownRight = sIsMouseDownRight
    Me.IsMouseUpRight = sIsMouseUpRight
    Me.IsMouseScrollUp = sIsMouseScrollUp
    Me.IsMouseScrollDown = sIsMouseScrollDown
    Me.PointerX = sPointerX
    Me.PointerY = sPointerY
  End Sub
#End Region
#Region "Encrypt"
  Public Sub Encrypt(ByVal sSym As Asymmetric)
    Me.ByteArray = sSym.Encrypt(Me.InputString)
    Me.InputString = Nothing
  End Sub
  Public Sub PublicKey(ByVal sSym As Asymmetric)
    Me.ByteArray = sSym.PublicKey
    Me.InputString = Nothing
  End Sub
#End Region
#Region "Properties"
  Public ReadOnly Property IsPort1Only() As Boolean
    Get
      If Me.IsSecLine = True Then GoTo GoOn
      If Me.IsServiceConnect = True Then GoTo GoOn
      If Me.IsServiceStop = True Then GoTo GoOn
      Return Me.m_IsPort1Only

GoOn:
      Me.m_IsPort1Only = True
      Return Me.m_IsPort1Only

    End Get
  End Property
  Public ReadOnly Property IsPort3Only() As Boolean
    Get
      If Me.IsMouseMove = True Then GoTo GoOn
      If Me.IsMouse = True Then GoTo GoOn
      If Me.IsFileSystem = True Then GoTo GoOn
      Return Me.m_IsPort3Only

GoOn:
      Me.m_IsPort3Only = True
      Return Me.m_IsPort3Only

    End Get
  End Property
  Public ReadOnly Property IsImage() As Boolean
    Get
      If Me.IsBitmap = True Then Me.m_IsImage = True
      Return Me.m_IsImage
    End Get
  End Property
  Public ReadOnly Property IsMouse() As Boolean
    Get
      If Me.IsMouseDownLeft = True Then GoTo GoOn
      If Me.IsMouseUpLeft = True Then GoTo GoOn
      If Me.IsMouseDownRight = True Then GoTo GoOn
      If Me.IsMouseUpRight = True Then GoTo GoOn
      If Me.IsMouseScrollUp = True Then GoTo GoOn
      If Me.IsMouseScrollDown = True Then GoTo GoOn
      Return Me.m_IsMouse

GoOn:
      Me.m_IsMouse = True
      Return Me.m_IsMouse

    End Get
  End Property
  Public ReadOnly Property IsEncryption() As Boolean
    Get
      Return Me.m_IsEncryption
    End Get
  End Property
  Public ReadOnly Property IsKey() As Boolean
    Get
      If Me.IsKeyString = True Then Me.m_IsKey = True
      Return Me.m_IsKey
    End Get
  End Property
  Public ReadOnly Property IsString() As Boolean
    Get
      If Me.IsError = True Then GoTo GoOn
      If Me.IsScreen = True Then GoTo GoOn
      If Me.IsRemoteConnect = True Then GoTo GoOn
      If Me.IsServiceConnect = True Then GoTo GoOn
      If Me.IsServiceStop = True Then GoTo GoOn
      If Me.IsSecLine = True Then GoTo GoOn
      Return Me.m_IsString

GoOn:
      Me.m_IsString = True
      Return Me.m_IsString

    End Get
  End Property
  Public ReadOnly Property IsType() As Boolean
    Get
      If Me.IsClose = True Then GoTo GoOn
      If Me.IsReqDrives = True Then GoTo GoOn
      If Me.IsTest = True Then GoTo GoOn
      Return Me.m_IsType

GoOn:
      Me.m_IsType = True
      Return Me.m_IsType

    End Get
  End Property
  Public ReadOnly Property IsFileSystem() As Boolean
    Get
      If Me.IsReqSubDirs = True Then GoTo GoOn
      If Me.IsReqFiles = True Then GoTo GoOn
      If Me.IsReqFileWindow = True Then GoTo GoOn
      If Me.IsDirWindow = True Then GoTo GoOn
      If Me.IsDirObject = True Then GoTo GoOn
      If Me.IsSendPart = True Then GoTo GoOn
      If Me.IsReceivePart = True Then GoTo GoOn
      If Me.IsBreakPart = True Then GoTo GoOn
      If Me.IsProhibitPart = True Then GoTo GoOn
      If Me.IsStopReqFiles = True Then GoTo GoOn
      If Me.IsResumeReqFiles = True Then GoTo GoOn
      If Me.IsCancelReqFiles = True Then GoTo GoOn
      Return Me.m_IsFileSystem

GoOn:
      Me.m_IsFileSystem = True
      Return Me.m_IsFileSystem

    End Get
  End Property
  Public ReadOnly Property IsPublicKey() As Boolean
    Get
      If Me.IsSendPublic = True Then Me.m_IsPublicKey = True
      Return Me.m_IsPublicKey
    End Get
  End Property
#End Region

End Class
Public Class SendDataOverTCP
#Region "Declarations (od_Inherit as Public, od_DataObject as Public)"
  Public SendBytes As Byte()
  Public SendData As SendData
  Public Sender As Sender

  Public ScreenShot As Bitmap
#End Region
#Region "Declarations (od_Inherit as Private, od_DataObject as Private)"
  Private IsCheckClient As Boolean
  Private IsCheckSendData As Boolean
#End Region
#Region "Objects (InitObjects as Private)"
  Private od_Client As Net.Sockets.TcpClient
  Private ns_NS As Net.Sockets.NetworkStream
#End Region
#Region "Constructor (Sub New ())"
  Public Sub New(ByVal sSender As Sender)
    Me.SendBytes = New Byte() {}
    Me.Sender = sSender
  End Sub
#End Region
#Region "Subs"
  ''' <summary>
  ''' Puts bytes on the end of the bytes to send: the serialized data, a pointer, the header.
  ''' </summary>
  Public Sub AddBytes(ByVal bytAdd As Byte())
    Dim intStart As Integer = Me.SendBytes.Length
    ReDim Preserve Me.SendBytes(intStart + bytAdd.Length - 1)
    Array.Copy(bytAdd, 0, Me.SendBytes, intStart, bytAdd.Length)
  End Sub
  Public Sub Send(ByVal sSendData As SendData)
    Try
      Me.SendData = sSendData
      If Me.CheckSendData() = False Then Exit Sub
      Me.SendToServer()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
  Public Function Test(ByVal sSendData As SendData) As Boolean
    Try
      Me.SendData = sSendData
      If Me.CheckSendData() = False Then Exit Function
      Me.SendToServer()
      Return True
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Function
  Private Sub SendToServer()
    Select Case True
      Case Me.SendData.IsMouseMove
        Dim oSendMouseMoveOverTCP As New TCPsendMouseMove(Me)
        oSendMouseMoveOverTCP.Send()
      Case Me.SendData.IsImage
        Dim oSendImageOverTCP As New TCPsendImage(Me)
        oSendImageOverTCP.Send()
      Case Me.SendData.IsPublicKey
        Dim oSendPublicKeyOverTCP As New TCPsendPublicKey(Me)
        oSendPublicKeyOverTCP.Send()
      Case Me.SendData.IsEncryption
        Dim oSendEncryptionOverTCP As New TCPsendEncryption(Me)
        oSendEncryptionOverTCP.Send()
      Case Me.SendData.IsMouse
        Dim oSendSendDataOverTCP As New TCPsendSendData(Me)
        oSendSendDataOverTCP.Send()
      Case Me.SendData.IsKey
        Dim oSendSendDataOverTCP As New TCPsendSendData(Me)
        oSendSendDataOverTCP.Send()
      Case Me.SendData.IsString
        Dim oSendSendDataOverTCP As New TCPsendSendData(Me)
        oSendSendDataOverTCP.Send()
      Case Me.SendData.IsType
        Dim oSendSendDataOverTCP As New TCPsendSendData(Me)
        oSendSendDataOverTCP.Send()
      Case Me.SendData.IsFileSystem
        Dim oSendSendDataOverTCP As New TCPsendSendData(Me)
        oSendSendDataOverTCP.Send()
    End Select
  End Sub
#End Region
#Region "Properties"
  Public ReadOnly Property Client() As Net.Sockets.TcpClient
    Get
      If Me.IsCheckClient = False Then
        IsCheckClient = True
        If SendData.IsPort3Only = True Then
          Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port3.PortNumber)
        ElseIf Helpers.MustHaveHelper.IsProcess = True Then
          Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port2.PortNumber)
        ElseIf Helpers.MustHaveHelper.IsIcon = True Then
          Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port2.PortNumber)
        ElseIf Helpers.MustHaveHelper.IsService = True Then
          Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port1.PortNumber)
        ElseIf Helpers.MustHaveHelper.IsTool = True Then
          If SendData.IsPort1Only = True Then
            Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port1.PortNumber)
          ElseIf SendData.IsTest = True Then
            If Me.Sender.Control.IsService Then
              Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port1.PortNumber)
            ElseIf Me.Sender.Control.IsIcon Then
              Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port2.PortNumber)
            End If
          Else
            Me.od_Client = New Net.Sockets.TcpClient(Me.Sender.ServerIpAddress, Me.Sender.Port2.PortNumber)
          End If
        End If
      End If
      Return od_Client
    End Get
  End Property
  Public ReadOnly Property Stream() As Net.Sockets.NetworkStream
    Get
      If ns_NS Is Nothing Then
        ns_NS = Me.Client.GetStream
      End If
      Return ns_NS
    End Get
  End Property
#End Region
#Region "Function"
  Private Function CheckSendData() As Boolean
    If Me.SendData Is Nothing Then Exit Function
    If Me.Sender.ServerIpAddress Is Nothing Then Exit Function
    If Me.Client Is Nothing Then Exit Function
    Return True
  End Function
#End Region

End Class
#Region "TCP - SendTurns"
Public Class TCPsendEncryption
#Region "Declarations"
  Private InstanceOverTCP As SendDataOverTCP
#End Region
#Region "Constructor"
  Public Sub New(ByVal sInstanceOverTCP As SendDataOverTCP)
    Me.InstanceOverTCP = sInstanceOverTCP
  End Sub
#End Region
#Region "Subs"
  Public Sub Send()
    Try
      Me.Encrypt()
      Me.AddComponents()
      Me.SendOverTCP()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
  Private Sub Encrypt()
    InstanceOverTCP.SendData.Encrypt(InstanceOverTCP.Sender.Control.ReceivedEncryptor)
  End Sub
  Private Sub AddComponents()
    Dim oAddSendData As New AddSendData(Me.InstanceOverTCP)
    With oAddSendData
      .DoAdd()
    End With
    Dim oAddType As New AddType(Me.InstanceOverTCP)
    With oAddType
      .DoAdd()
    End With
  End Sub
  Private Sub SendOverTCP()
    Dim oSend As New Send(Me.InstanceOverTCP)
    With oSend
      .DoSend()
    End With
  End Sub
#End Region

End Class
Public Class TCPsendImage
#Region "Declarations (InheritOverTCP as Public)"
  Public InstanceOverTCP As SendDataOverTCP
#End Region
#Region "Constructor"
  Public Sub New(ByVal sSendImageOverTCP As SendDataOverTCP)
    Me.InstanceOverTCP = sSendImageOverTCP
  End Sub
#End Region
#Region "Subs"
  Public Sub Send()
    Try
      Me.GetBitmap()
      Me.AddComponents()
      Me.SendOverTCP()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
  Private Sub GetBitmap()
    Dim oScreenShot As New ScreenShot()
    Me.InstanceOverTCP.SendData.Image = oScreenShot.GetImage()
  End Sub
  Private Sub AddComponents()
    Dim oAddSendData As New AddSendData(Me.InstanceOverTCP)
    With oAddSendData
      .DoAdd()
    End With
    Dim oAddType As New AddType(Me.InstanceOverTCP)
    With oAddType
      .DoAdd()
    End With
  End Sub
  Private Sub SendOverTCP()
    Dim oSend As New Send(Me.InstanceOverTCP)
    With oSend
      .DoSend()
    End With
  End Sub
#End Region
End Class
Public Class TCPsendMouseMove
#Region "Declarations (Private)"
  Private InstanceOverTCP As SendDataOverTCP
#End Region
#Region "Constructor"
  Public Sub New(ByVal sInstanceOverTCP As SendDataOverTCP)
    Me.InstanceOverTCP = sInstanceOverTCP
  End Sub
#End Region
#Region "Subs"
  Public Sub Send()
    Try
      Me.AddComponents()
      Me.SendOverTCP()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
  Private Sub AddComponents()
    Dim oAddPointer As New AddPointer(Me.InstanceOverTCP)
    With oAddPointer
      .DoAdd()
    End With
    Dim oAddType As New AddType(Me.InstanceOverTCP)
    With oAddType
      .DoAdd()
    End With
  End Sub
  Private Sub SendOverTCP()
    Dim oSend As New Send(Me.InstanceOverTCP)
    With oSend
      .DoSend()
    End With
  End Sub
#End Region
End Class
Public Class TCPsendPublicKey
#Region "Declarations"
  Private InstanceOverTCP As SendDataOverTCP
#End Region
#Region "Constructor"
  Public Sub New(ByVal sInstanceOverTCP As SendDataOverTCP)
    Me.InstanceOverTCP = sInstanceOverTCP
  End Sub
#End Region
#Region "Subs"
  Public Sub Send()
    Try
      Me.Encrypt()
      Me.AddComponents()
      Me.SendOverTCP()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
  Private Sub Encrypt()
    InstanceOverTCP.SendData.PublicKey(InstanceOverTCP.Sender.Control.GeneratedEncryptor)
  End Sub
  Private Sub AddComponents()
    Dim oAddSendData As New AddSendData(Me.InstanceOverTCP)
    With oAddSendData
      .DoAdd()
    End With
    Dim oAddType As New AddType(Me.InstanceOverTCP)
    With oAddType
      .DoAdd()
    End With
  End Sub
  Private Sub SendOverTCP()
    Dim oSend As New Send(Me.InstanceOverTCP)
    With oSend
      .DoSend()
    End With
  End Sub
#End Region

End Class
Public Class TCPsendSendData
#Region "Declarations"
  Private InstanceOverTCP As SendDataOverTCP
#End Region
#Region "Constructor"
  Public Sub New(ByVal sInstanceOverTCP As SendDataOverTCP)
    Me.InstanceOverTCP = sInstanceOverTCP
  End Sub
#End Region
#Region "Subs"
  Public Sub Send()
    Try
      Me.AddComponents()
      Me.SendOverTCP()
    Catch oException As Exception
      Dim oErrControl As New ErrControl(oException)
      With oErrControl
        .FormErCon()
      End With
    End Try
  End Sub
  Private Sub AddComponents()
    Dim oAddSendData As New AddSendData(Me.InstanceOverTCP)
    With oAddSendData
      .DoAdd()
    End With
    Dim oAddType As New AddType(Me.InstanceOverTCP)
    With oAddType
      .DoAdd()
    End With
  End Sub
  Private Sub SendOverTCP()
    Dim oSend As New Send(Me.InstanceOverTCP)
    With oSend
      .DoSend()
    End With
  End Sub
#End Region

End Class
#End Region

End Namespace

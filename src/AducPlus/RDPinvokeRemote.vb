#Region "Imports"

Imports System
Imports System.Drawing
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Forms
#End Region

Namespace AducPlus
''' <summary>
''' Handles one message that came in on the computer taken over (icon or process): the viewer's
''' public key starts the screen, its clicks, wheel turns, moves and keys are played here, and a
''' close ends the session.
''' </summary>
Public Class RDPinvokeRemote
#Region "Declarations"
  Protected Control As RemoteDesktopControl
  Protected Client As TcpClient
  Private od_Received As BytesReceived
  Private od_Data As SendData
  Protected ClientAddress As String
  Private Const MOUSEEVENTF_LEFTDOWN As Integer = &H2
  Private Const MOUSEEVENTF_LEFTUP As Integer = &H4
  Private Const MOUSEEVENTF_RIGHTDOWN As Integer = &H8
  Private Const MOUSEEVENTF_RIGHTUP As Integer = &H10
  Private Const MOUSEEVENTF_WHEEL As Integer = &H800
  Private Const WHEEL_DELTA As Integer = 120
#End Region
#Region "API"
  <DllImport("user32.dll")> _
  Private Shared Sub mouse_event(ByVal dwFlags As Integer, ByVal dx As Integer, ByVal dy As Integer, ByVal dwData As Integer, ByVal dwExtraInfo As IntPtr)
  End Sub
#End Region
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl, ByVal sClient As TcpClient)
    Me.Control = sControl
    Me.Client = sClient
    ' Taken before reading, since the stream closes the socket when the message is read.
    Me.ClientAddress = CType(sClient.Client.RemoteEndPoint, IPEndPoint).Address.ToString
  End Sub
#End Region
#Region "Subs"
  Public Overridable Sub Invoke()
    If Me.Received.IsPublicKey Then
      Me.Control.ReceivePublicKey(Me.Data.ByteArray, Me.ClientAddress)
    ElseIf Me.Received.IsMouseMove Then
      Cursor.Position = New Point(Me.Received.PointerX, Me.Received.PointerY)
    ElseIf Me.Received.IsMouse Then
      Me.PlayMouse(Me.Data)
    ElseIf Me.Received.IsKey Then
      Me.PlayKey(Me.Data.KeyData)
    ElseIf Me.Received.IsFileSystem Then
      Me.InvokeFileSystem(Me.Data)
    ElseIf Me.Received.IsType Then
      If Me.Data.IsClose Then Me.Control.EndSession()
      If Me.Data.IsReqDrives Then Me.SendDirObject(Me.DrivesObject(), True)
    End If
  End Sub
  ''' <summary>
  ''' The viewer's file window: folders and files of this computer are listed for it, its uploads
  ''' are written here, and the files it asks for go to it through a queue of their own.
  ''' </summary>
  Private Sub InvokeFileSystem(ByVal sData As SendData)
    If sData.IsSendPart Then Me.Control.InvokeFile.AddPart(sData.SendPart)
    If sData.IsReqSubDirs Then Me.SendDirObject(Me.FolderObject(sData.FileObject.Path, True), True)
    If sData.IsReqFileWindow Then Me.SendDirObject(Me.FolderObject(sData.FileObject.Path, False), False)
    If sData.IsReqFiles Then Me.StartRequestedFiles(sData.RequestFiles)
    If sData.IsStopReqFiles Or sData.IsResumeReqFiles Or sData.IsCancelReqFiles Then
      For Each oQueue As FileQueue In Me.Control.ArrFileQueues.ToArray()
        If oQueue.QueueNumber <> sData.RequestFiles.QueueNumber OrElse oQueue.TargetPath <> sData.RequestFiles.TargetFileObject.Path Then Continue For
        If sData.IsStopReqFiles Then oQueue.StopTimer()
        If sData.IsResumeReqFiles Then oQueue.StartTimer()
        If sData.IsCancelReqFiles Then oQueue.Dispose()
      Next
    End If
  End Sub
  Private Sub StartRequestedFiles(ByVal sRequest As AddRequestFiles)
    Dim oFiles As New SendFiles(sRequest.ArrSourceFileObjects, sRequest.TargetFileObject, sRequest.IsOverwrite, sRequest.QueueNumber)
    Dim oQueue As New FileQueue(Me.Control, sRequest.QueueNumber, sRequest.TargetFileObject.Path, True)
    oQueue.FileQueueArray = oFiles.ArrPartsAsSendData
    Me.Control.ArrFileQueues.Add(oQueue)
    oQueue.StartTimer()
  End Sub
  Private Sub SendDirObject(ByVal sDirObject As AddDirSysObj, ByVal sIsFolders As Boolean)
    Dim oSend As New SendDataOverTCP(Me.Control.Sender)
    oSend.Send(New SendData(sDirObject, sIsFolders, Not sIsFolders))
  End Sub
  Private Function DrivesObject() As AddDirSysObj
    Dim oDir As New AddDirSysObj(Me.Control.LocalComputer, True)
    For Each oDrive As DriveInfo In DriveInfo.GetDrives()
      If Not oDrive.IsReady Then Continue For
      oDir.FileObjectArray.Add(New AddFilSysObj(oDrive.Name, oDrive.RootDirectory.FullName, Me.Control.LocalComputer, True))
    Next
    Return oDir
  End Function
  ''' <summary>
  ''' The subfolders of a folder, or with sIsFolders False its files with icon, size and time.
  ''' </summary>
  Public Shared Function FolderObject(ByVal strPath As String, ByVal sIsFolders As Boolean) As AddDirSysObj
    Dim oDir As New AddDirSysObj(strPath, sIsFolders)
    Dim oInfo As New DirectoryInfo(strPath)
    If sIsFolders Then
      For Each oSub As DirectoryInfo In oInfo.GetDirectories()
        oDir.FileObjectArray.Add(New AddFilSysObj(oSub.Name, oSub.FullName, strPath, True))
      Next
    Else
      For Each oFile As FileInfo In oInfo.GetFiles()
        oDir.FileObjectArray.Add(New AddFilSysObj(oFile.Name, oFile.FullName, strPath, False, Icon.ExtractAssociatedIcon(oFile.FullName).ToBitmap(), oFile.Length, oFile.LastWriteTime.ToString()))
      Next
    End If
    Return oDir
  End Function
  Private Sub PlayMouse(ByVal sData As SendData)
    Cursor.Position = New Point(sData.PointerX, sData.PointerY)
    If sData.IsMouseDownLeft Then mouse_event(MOUSEEVENTF_LEFTDOWN, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseUpLeft Then mouse_event(MOUSEEVENTF_LEFTUP, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseDownRight Then mouse_event(MOUSEEVENTF_RIGHTDOWN, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseUpRight Then mouse_event(MOUSEEVENTF_RIGHTUP, 0, 0, 0, IntPtr.Zero)
    If sData.IsMouseScrollUp Then mouse_event(MOUSEEVENTF_WHEEL, 0, 0, WHEEL_DELTA, IntPtr.Zero)
    If sData.IsMouseScrollDown Then mouse_event(MOUSEEVENTF_WHEEL, 0, 0, -WHEEL_DELTA, IntPtr.Zero)
  End Sub
  ''' <summary>
  ''' The key comes encrypted with this side's public key. Held modifiers go in front of it in the
  ''' notation of SendKeys.
  ''' </summary>
  Private Sub PlayKey(ByVal sKeyData As AddKeyData)
    Dim strKey As String = Me.Control.GeneratedEncryptor.DecryptToString(sKeyData.ByteArray)
    If sKeyData.ControlIsDown Then strKey = "^" & strKey
    If sKeyData.ShiftIsDown Then strKey = "+" & strKey
    If sKeyData.AltIsDown Then strKey = "%" & strKey
    SendKeys.SendWait(strKey)
  End Sub
#End Region
#Region "Properties"
  Protected ReadOnly Property Received() As BytesReceived
    Get
      If Me.od_Received Is Nothing Then Me.od_Received = New BytesReceived(Me.Client.GetStream())
      Return Me.od_Received
    End Get
  End Property
  ''' <summary>
  ''' The SendData that the other side serialized in front of the header.
  ''' </summary>
  Protected ReadOnly Property Data() As SendData
    Get
      If Me.od_Data Is Nothing Then
        Using oStream As New MemoryStream(Me.Received.AddedBytes)
          Me.od_Data = CType(New BinaryFormatter().Deserialize(oStream), SendData)
        End Using
      End If
      Return Me.od_Data
    End Get
  End Property
#End Region

End Class
End Namespace

#Region "Imports"

Imports System
Imports System.Threading
Imports System.Windows.Forms
Imports Localization
#End Region

Namespace AducPlus
''' <summary>
''' Sends to the other side of a session. The viewer queues its keys, clicks, wheel turns and moves
''' here and a thread sends them in turn; the computer taken over sends its screen and pointer over
''' and over until the sender is closed.
''' </summary>
Public Class Sender
#Region "Declarations"
  Public Control As RemoteDesktopControl
  Public ServerIpAddress As String
  Public SendKeyQueueArray As ArrayList = ArrayList.Synchronized(New ArrayList)
  Public SendClickQueueArray As ArrayList = ArrayList.Synchronized(New ArrayList)
  Public SendScrollQueueArray As ArrayList = ArrayList.Synchronized(New ArrayList)
  Public SendMoveQueueArray As ArrayList = ArrayList.Synchronized(New ArrayList)
  Private IsRunning As Boolean
  Private Const intInterval As Integer = 20
#End Region
#Region "Objects"
  Public Sub New(ByVal sControl As RemoteDesktopControl, ByVal strServerIpAddress As String)
    Me.Control = sControl
    Me.ServerIpAddress = strServerIpAddress
  End Sub
#End Region
#Region "Subs"
  Public Sub Start()
    If Me.IsRunning Then Exit Sub
    Me.IsRunning = True
    Dim thrSend As Thread
    If Helpers.MustHaveHelper.IsTool Then
      thrSend = New Thread(AddressOf Me.SendQueues)
    Else
      thrSend = New Thread(AddressOf Me.SendScreens)
    End If
    thrSend.IsBackground = True
    thrSend.Start()
  End Sub
  Public Sub Close()
    Me.IsRunning = False
  End Sub
  Public Sub SendClose()
    Me.SendNow(New SendData(True, False, False, False))
  End Sub
  Public Sub SendStop()
    Me.SendNow(New SendData(Me.Control.LocalComputer, False, False, True, False))
  End Sub
  Public Sub SendCropToSize()
    Me.SendNow(New SendData(ProcessNames.strCropToSize, False, True, False, False))
  End Sub
  Public Sub SendFullScreen()
    Me.SendNow(New SendData(ProcessNames.strFullScreen, False, True, False, False))
  End Sub
  ''' <summary>
  ''' Tells the sending side that a file part has arrived.
  ''' </summary>
  Public Sub SendFileConfirm(ByVal sSendPart As AddSendPart)
    Me.SendNow(New SendData(New AddReceivePart(sSendPart), True, False, False))
  End Sub
  Private Sub SendNow(ByVal sSendData As SendData)
    Dim oSend As New SendDataOverTCP(Me)
    oSend.Send(sSendData)
  End Sub
  ''' <summary>
  ''' Clicks, wheel turns and keys are sent in the order they came; of the moves only the last
  ''' one counts.
  ''' </summary>
  Private Sub SendQueues()
    Do While Me.IsRunning
      Me.SendQueue(Me.SendClickQueueArray)
      Me.SendQueue(Me.SendScrollQueueArray)
      Me.SendQueue(Me.SendKeyQueueArray)
      Me.SendLastMove()
      Thread.Sleep(intInterval)
    Loop
  End Sub
  Private Sub SendQueue(ByVal sQueue As ArrayList)
    Do While Me.IsRunning AndAlso sQueue.Count > 0
      Dim oData As SendData = CType(sQueue(0), SendData)
      sQueue.RemoveAt(0)
      Me.SendNow(oData)
    Loop
  End Sub
  Private Sub SendLastMove()
    If Me.SendMoveQueueArray.Count = 0 Then Exit Sub
    Dim oData As SendData
    SyncLock Me.SendMoveQueueArray.SyncRoot
      oData = CType(Me.SendMoveQueueArray(Me.SendMoveQueueArray.Count - 1), SendData)
      Me.SendMoveQueueArray.Clear()
    End SyncLock
    Me.SendNow(oData)
  End Sub
  Private Sub SendScreens()
    Do While Me.IsRunning
      Me.SendNow(New SendData(True))
      Me.SendNow(New SendData(Cursor.Position.X, Cursor.Position.Y))
      Thread.Sleep(intInterval)
    Loop
  End Sub
#End Region
#Region "Properties"
  Public ReadOnly Property Port1() As AddPort
    Get
      Return Me.Control.Port1
    End Get
  End Property
  Public ReadOnly Property Port2() As AddPort
    Get
      Return Me.Control.Port2
    End Get
  End Property
  Public ReadOnly Property Port3() As AddPort
    Get
      Return Me.Control.Port3
    End Get
  End Property
#End Region

End Class
End Namespace

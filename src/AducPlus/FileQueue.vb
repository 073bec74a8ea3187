Imports System.Timers

Namespace AducPlus
''' <summary>
''' Sends the parts of one upload in turn, one part a tick of its timer, over the session's sender.
''' ItemSent follows each part; it is raised on the timer's thread.
''' </summary>
Public Class FileQueue

    Public Event ItemSent()

    Public Control As RDP
    Public QueueNumber As Integer
    Public TargetPath As String
    Public PartCount As Integer

    Private IsStopWhenEmpty As Boolean
    Private m_FileQueueArray As ArrayList = ArrayList.Synchronized(New ArrayList)
    Private WithEvents QueueTimer As New Timer(20)
    Private IsSending As Boolean

    Public Sub New(ByVal sControl As RDP, ByVal sQueueNumber As Integer, ByVal sTargetPath As String, ByVal sIsStopWhenEmpty As Boolean)
        Control = sControl
        QueueNumber = sQueueNumber
        TargetPath = sTargetPath
        IsStopWhenEmpty = sIsStopWhenEmpty
    End Sub

    ''' <summary>
    ''' The parts to send; PartCount keeps how many there were when the list was handed in.
    ''' </summary>
    Public Property FileQueueArray() As ArrayList
        Get
            Return m_FileQueueArray
        End Get
        Set(ByVal value As ArrayList)
            m_FileQueueArray = ArrayList.Synchronized(New ArrayList(value))
            PartCount = m_FileQueueArray.Count
        End Set
    End Property

    Public Sub StartTimer()
        QueueTimer.Start()
    End Sub

    Public Sub StopTimer()
        QueueTimer.Stop()
    End Sub

    Public Sub Dispose()
        QueueTimer.Stop()
        QueueTimer.Dispose()
        Control.ArrFileQueues.Remove(Me)
    End Sub

    Private Sub QueueTimer_Elapsed(ByVal sender As Object, ByVal e As ElapsedEventArgs) Handles QueueTimer.Elapsed
        ' A tick that comes while a part is still going out waits for the next one.
        If IsSending Then Exit Sub
        IsSending = True
        Try
            SendNext()
        Catch ex As Exception
            Dim a As New ErrControl(ex)
            a.FormErCon()
        Finally
            IsSending = False
        End Try
    End Sub

    Private Sub SendNext()
        If m_FileQueueArray.Count = 0 Then
            If IsStopWhenEmpty Then StopTimer()
            Exit Sub
        End If

        Dim oData As SendData = CType(m_FileQueueArray(0), SendData)
        Dim oSend As New SendDataOverTCP(Control.Sender)
        oSend.Send(oData)
        m_FileQueueArray.RemoveAt(0)
        RaiseEvent ItemSent()
    End Sub

End Class
End Namespace

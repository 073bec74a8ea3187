' Waits after a run stops until no item is still in a worker, then runs Finish on the form's UI
' thread and stops. Start hooks a System.Timers.Timer whose Elapsed event fires on a pool thread
' every DefaultTimeout. Each tick scans ArrThreadItems for IsInThread, and once no item has it
' set, it marshals DoFinish through Form.Invoke and stops the timer.
Imports Localization

Namespace AducPlus
Public Class RDPdistributeFinish
    Private FormDistribute As FormRemoteDesktopDistribute
    Private FinishTimer As New System.Timers.Timer
    Private isInTick As Boolean
    Private ReadOnly TickLock As New Object
    Private isFinished As Boolean
    Public Sub New(sFormDistribute As FormRemoteDesktopDistribute)
        FormDistribute = sFormDistribute
    End Sub
    Public Sub Start()
        AddHandler FinishTimer.Elapsed, AddressOf TimerElapsed
        FinishTimer.Interval = QuaternaryStrings.DefaultTimeout
        FinishTimer.Start()
    End Sub
    Private Sub TimerElapsed(sender As Object, e As System.Timers.ElapsedEventArgs)
        Try
            ' The lock makes checking and setting isInTick atomic, so a tick that overlaps a slow
            ' earlier one returns at once.
            SyncLock TickLock
                If isInTick Then Return
                isInTick = True
            End SyncLock
            Try
                CheckThreadsDone()
                FinishOnDone()
            Finally
                isInTick = False
            End Try
        Catch ex As Exception
            ' A closed form can take no Finish, so the timer stops.
            If FormDistribute.Form.IsDisposed Then Close()
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        End Try
    End Sub
    Private Sub CheckThreadsDone()
        Dim ThrItem As AddRemoteThreadItem
        For Each ThrItem In FormDistribute.ArrThreadItems
            ' One busy item is enough to wait for the next tick.
            If ThrItem.IsInThread Then Return
        Next
        isFinished = True
    End Sub
    Private Sub FinishOnDone()
        If Not isFinished Then Return
        InvokeFinish()
        Close()
    End Sub
    Private Sub InvokeFinish()
        ' Invoke blocks this pool thread until DoFinish has run on the UI thread, so Close follows
        ' only a completed Finish.
        FormDistribute.Form.Invoke(New FinishDelegate(AddressOf DoFinish))
    End Sub
    Private Sub DoFinish()
        Dim fin As New Finish()
        fin.DoFinish()
    End Sub
    Public Sub Close()
        FinishTimer.Stop()
    End Sub
    Private Delegate Sub FinishDelegate()
End Class
End Namespace

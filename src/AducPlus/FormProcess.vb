' Shows the processes of one remote machine in the form's list view, refreshes the list on a
' timer, and keeps a text history of processes seen starting and stopping. TimerTick gathers the
' data through WMI and passes the shared AddRemoteThreadItem to ProcessDelegate, which writes it
' into the list. That item holds the state both sides share. IsInThread keeps ticks from
' overlapping, and TimerCount separates the first pass, which adds every process, from later
' passes, which apply per-process added, removed or changed flags. LoadToForm sets IsWait, and the
' first delivered result clears it.
Imports System.Text

Namespace AducPlus
Public Class FormProcess

    Private frm As FormSecond
    Private _addRemoteThreadItem As AddRemoteThreadItem
    ''' <summary>
    ''' One formatted line per start or stop event, read by LoadHistory; entries are only ever
    ''' added.
    ''' </summary>
    Private _listHistoryData As New ArrayList

    Public Sub New(ByVal sForm As FormSecond)

        frm = sForm

        ' Built once from the form's item, so every tick and every delivery in this instance work
        ' on the same object.
        _addRemoteThreadItem = New AddRemoteThreadItem(frm.InheritedItem)

    End Sub


    Public Sub LoadToForm()

        frm.Show()
        frm.Refresh()
        frm.Cursor = Cursors.Default
        frm.AskingForm.Cursor = Cursors.Default
        frm.IsWait = True

    End Sub

    Public Sub StartThread()

        Try

            Dim th As New AllThreads(frm, AddressOf ProcessDelegate, _addRemoteThreadItem)
            th.Start()

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        End Try

    End Sub

    Private Sub CountItems()

        Localization.Helpers.GridHelpers.ToolStrip(frm.myListView1, frm.myToolStripStatusLabel1)

    End Sub

    Public Sub DoView()

        ' The timer is stopped around the on-demand redraw and started again afterwards; both
        ' calls do nothing when the form has no timer.
        StopTimer()

        WriteData(_addRemoteThreadItem)

        StartTimer()

    End Sub

    Private Sub StartTimer()

        If frm.myTimer1 Is Nothing Then Return
        frm.myTimer1.Start()

    End Sub

    Private Sub StopTimer()

        If frm.myTimer1 Is Nothing Then Return
        frm.myTimer1.StopNow()

    End Sub

    Public Sub TimerTick(ByVal FSAllThreads As AllThreads)

        Try

            ' A tick is skipped while the previous result is still outstanding, or while the
            ' machine or its WMI connection is reported down.
            If IsInForm() Then Return
            If IsDown() Then Return
            If IsWmiDown() Then Return

            ' IsInThread is raised before any work; ProcessDelegate's Finally, or the Catch below,
            ' lowers it again.
            SetInThread()
            SetNrOfPcs()
            HandleAddProcesses()
            HandleUpdateProcesses()

            FSAllThreads.NotifyUIRemoteThreadItem(_addRemoteThreadItem)

        Catch ex As Exception

            ' No result reaches the UI delegate after a failed tick, so clear the flag here.
            SetInThread(_addRemoteThreadItem)

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        End Try

    End Sub

    Private Sub SetInThread()

        _addRemoteThreadItem.IsInThread = True

    End Sub

    Private Sub SetNrOfPcs()

        ' The process count is read only on the first pass, while TimerCount is still 0; the three
        ' older Windows versions use the legacy count property.
        If _addRemoteThreadItem.TimerCount > 0 Then Return

        If _addRemoteThreadItem.lItem.IsWin2k Or _
            _addRemoteThreadItem.lItem.IsWin2k3 Or _
            _addRemoteThreadItem.lItem.IsWinXp Then

            _addRemoteThreadItem.IntNrOfPcs = New WMIget(_addRemoteThreadItem.Checker).GenericPropToInt(Localization.StringTableThree.Text01, Localization.ShareTypeProperties.LegacyProcessCountProperty)
        Else
            _addRemoteThreadItem.IntNrOfPcs = New WMIget(_addRemoteThreadItem.Checker).GenericPropToInt(Localization.StringTableThree.Text01, Localization.ShareTypeProperties.ProcessCountProperty)
        End If

    End Sub

    Private Sub HandleAddProcesses()

        ' On the item, 0 means a full load and any higher count means a diff update; the list-side
        ' methods use a threshold of 1 because ProcessDelegate has already incremented the count
        ' before they run.
        If _addRemoteThreadItem.TimerCount > 0 Then Return
        _addRemoteThreadItem.AddProcesses()

    End Sub

    Private Sub HandleUpdateProcesses()

        If _addRemoteThreadItem.TimerCount <= 0 Then Return
        _addRemoteThreadItem.UpdateProcesses()

    End Sub

    Public Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)

        Try

            ' A result arriving after the form is missing, disposed or interrupted is dropped
            ' without counting it, but the Finally still clears IsInThread so ticks are not
            ' blocked.
            If Not IsFormActive() Then Return

            ' The first tick sees 0 and loads everything, and this raises the count to 1, so
            ' WriteData adds every row and AllFinish ends the wait. The next tick sees 1 and
            ' updates, and this raises the count to 2, so WriteData applies updates and removals.
            IncreaseTimerCount()

            WriteData(sThreadItem)

            AllFinish()

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        Finally

            Dim writeOut As New WriteOutput
            writeOut.WriteArrayToBox()

            SetInThread(sThreadItem)

        End Try

    End Sub

    Private Sub IncreaseTimerCount()

        _addRemoteThreadItem.TimerCount += 1

    End Sub

    Private Sub AllFinish()

        ' Only the delivery that brings the count to exactly 1 ends the wait state.
        If _addRemoteThreadItem.TimerCount <> 1 Then Return

        frm.IsWait = False
        frm.StopWait()

    End Sub

    Private Sub SetInThread(ByVal sItem As AddRemoteThreadItem)

        sItem.IsInThread = False

    End Sub

    Private Sub WriteData(ByVal sItem As AddRemoteThreadItem)

        Try

            ' EndUpdate sits in Finally so the list view is not left suspended if a step throws.
            BeginViewUpdate()
            AddProcesses()
            UpdateProcesses()
            ' Must come after UpdateProcesses, which has already taken those rows off the list and
            ' written their stop history.
            RemoveProcesses()
            CountItems()

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        Finally

            EndViewUpdate()

        End Try

    End Sub

    Private Sub BeginViewUpdate()

        frm.myListView1.BeginUpdate()

    End Sub

    Private Sub EndViewUpdate()

        frm.myListView1.EndUpdate()

    End Sub

    Private Sub AddProcesses()

        If _addRemoteThreadItem.TimerCount > 1 Then Return
        If _addRemoteThreadItem.arrScanItems Is Nothing Then Return

        For Each oItem As AddWmiProcess In _addRemoteThreadItem.arrScanItems
            Dim fsWmsh As New WMIshow(oItem.WmiItem)
            fsWmsh.AddItem(frm.myListView1)
        Next

    End Sub

    Private Sub UpdateProcesses()

        If _addRemoteThreadItem.TimerCount <= 1 Then Return
        If _addRemoteThreadItem.arrScanItems Is Nothing Then Return

        For Each oItem As AddWmiProcess In _addRemoteThreadItem.arrScanItems
            DoView(oItem)
        Next

    End Sub

    Private Sub DoView(ByVal aItem As AddWmiProcess)

        Select Case True
            ' Order matters: an entry flagged both added and removed is caught here first and only
            ' gets a start and a stop history line, with no row added or removed.
            Case aItem.IsAddedAndRemoved
                DoViewAddRemove(aItem)

            Case aItem.IsAdded
                DoViewAdd(aItem)

            Case aItem.IsRemoved
                DoViewRemove(aItem)

            Case Else
                DoViewUpdate(aItem)

        End Select

    End Sub

    Private Sub DoViewAddRemove(ByVal aItem As AddWmiProcess)

        DoView(aItem.WmiItem.Data)
        DoViewStop(aItem.WmiItem.Data)

    End Sub

    Private Sub DoViewUpdate(ByVal bItem As AddWmiProcess)

        Dim fsWmsh As New WMIshow(bItem.WmiItem)
        fsWmsh.UpdateItem(frm.myListView1)

    End Sub

    Private Sub DoViewAdd(ByVal cItem As AddWmiProcess)

        DoView(cItem.WmiItem.Data)

        Dim fsWmsh As New WMIshow(cItem.WmiItem)
        fsWmsh.AddItem(frm.myListView1)

    End Sub

    Private Sub DoViewRemove(ByVal dItem As AddWmiProcess)

        DoViewStop(dItem.WmiItem.Data)

        Dim fsWmsh As New WMIshow(dItem.WmiItem)
        fsWmsh.RemoveItem(frm.myListView1)

    End Sub

    Private Sub RemoveProcesses()

        If _addRemoteThreadItem.TimerCount <= 1 Then Return
        If _addRemoteThreadItem.arrScanItems Is Nothing Then Return

        ' Walks backwards so that removing an entry does not shift the indices still to be
        ' visited.
        For i As Integer = _addRemoteThreadItem.arrScanItems.Count - 1 To 0 Step -1

            Dim oItem As AddWmiProcess = CType(_addRemoteThreadItem.arrScanItems(i), AddWmiProcess)

            If oItem.IsRemoved Or oItem.IsAddedAndRemoved Then
                _addRemoteThreadItem.arrScanItems.Remove(oItem)
            End If

        Next

    End Sub

    Private Sub DoView(ByVal dProcess As AddData)

        ' The localized start message is filled with the process name, the current local time as a
        ' string and the data's history text.
        _listHistoryData.Add(Localization.WmiMessages.strFrWmiProcessdataStartedOn(dProcess.GetPropValue(Localization.WmiLabels.strFrProcessName), _
        System.DateTime.Now.ToString, dProcess.ToHistory))

    End Sub

    Private Sub DoViewStop(ByVal eProcess As AddData)

        _listHistoryData.Add(Localization.WmiMessages.strFrWmiProcessDataStoppedOn(eProcess.GetPropValue(Localization.WmiLabels.strFrProcessName), _
        System.DateTime.Now.ToString, eProcess.ToHistory))

    End Sub

    Public Sub LoadHistory(ByVal sForm As FormSecond)

        Try

            Dim sb As New Text.StringBuilder
            For Each oItem As String In _listHistoryData
                ' Every entry is followed by the separator, the last one included.
                sb.Append(oItem & Localization.StringTable.LineSeparator)
            Next

            sForm.myTextbox1.Text = sb.ToString
            sForm.Show()

        Catch ex As Exception

            Dim fsErCon As New ErrControl(ex)
            fsErCon.FormErCon()

        End Try

    End Sub

    Private Function IsInForm() As Boolean

        If Not _addRemoteThreadItem.IsInThread Then Return False
        Return True

    End Function

    Private Function IsDown() As Boolean

        If _addRemoteThreadItem.Checker.IsUp Then Return False
        Return True

    End Function

    Private Function IsWmiDown() As Boolean

        If _addRemoteThreadItem.Checker.IsWmiConnected Then Return False
        Return True

    End Function

    Private Function IsFormActive() As Boolean

        If frm Is Nothing Then Return False
        If frm.IsDisposed Then Return False
        If frm.IsInterrupted Then Return False

        Return True

    End Function

End Class
End Namespace

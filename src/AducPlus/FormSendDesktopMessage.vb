' Sends a text message to the desktops of a list of computers, starting one background job per
' computer and showing each result as a grid row. LoadToForm builds the target list on a worker
' through RunThreadFind and ThreadGetArray, then ProcessArrItems fills the list view and creates
' the timer. Pressing Send validates the text, resets the grid and progress bar, stores the text
' in remDomain and starts the timer. Each TimerTick picks the next item through ThreadNextItem and
' starts RunThread for it, and ProcessDelegate adds the finished row and advances the progress
' bar. arrThreadItems, currentItem and progressBarCount are the state these calls share.
Namespace AducPlus
Public Class FormSendDesktopMessage

#Region "Declarations variables"

    Public IsLoad As Boolean
    ''' <summary>
    ''' Targets built by ThreadGetArray; the last element carries IsLastItem, and the progress bar
    ''' measures progressBarCount against its Count.
    ''' </summary>
    Private arrThreadItems As ArrayList
    ''' <summary>
    ''' Rows added to the grid since the last Send; reaching arrThreadItems.Count hides the progress
    ''' bar.
    ''' </summary>
    Private progressBarCount As Integer
    Private currentform As FormSecond

    ''' <summary>
    ''' Set around StartProcessNextItem so that a TimerTick arriving while the previous one is still
    ''' inside it returns at once.
    ''' </summary>
    Private unParallel As Boolean
    ''' <summary>
    ''' Cursor of the round: the item most recently chosen by ThreadNextItem, or Nothing to start
    ''' again from the first element.
    ''' </summary>
    Private currentItem As AddRemoteThreadItem
    Private NewItem As AddRemoteThreadItem
    ''' <summary>
    ''' Holds the message text copied from myTextbox1 at Send time; RunThread passes it to
    ''' SendMessage, so later edits to the box do not change a send in progress.
    ''' </summary>
    Private remDomain As String = String.Empty
    Private remUsername As String = String.Empty
    Private remHostname As String = String.Empty
    Private remIP As String = String.Empty

#End Region
#Region "Contructor/destructor"
    Public Sub New(ByVal sForm As FormSecond)
        currentform = sForm
    End Sub
#End Region

#Region "LoadToForm"

    Public Sub LoadToForm()
        LoadForm()
        StartThread()
    End Sub

    Private Sub LoadForm()
        ' IsLoad stays True and the send button stays disabled until ProgressBarCreate runs, after
        ' the target list has been shown.
        IsLoad = True
        currentform.myButton1.Enabled = False
        currentform.Show()
        currentform.Refresh()
        currentform.Cursor = Cursors.Default
        currentform.AskingForm.Cursor = Cursors.Default
        currentform.IsWait = True
    End Sub

    Private Sub StartThread()
        Try

            Dim FSAllThreads As New AllThreads(currentform, AddressOf ProcessArrItems)
            FSAllThreads.Start()

        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        End Try
    End Sub
    Public Sub RunThreadFind(ByVal FSAllThreads As AllThreads)
        Try
            ' If GetArray throws, arrThreadItems keeps its previous value, which is Nothing on
            ' first load, and the Finally still notifies AllThreads.
            arrThreadItems = New ThreadGetArray(currentform).GetArray
        Catch ex As Exception
            Dim err As New ErrControl(ex)
            err.FormErCon()
        Finally
            FSAllThreads.NotifyUIarrItems(arrThreadItems)
        End Try
    End Sub

    ''' <summary>
    ''' Works on the field arrThreadItems set by RunThreadFind rather than on sArrItems;
    ''' ProgressBarCreate comes last because it re-enables the button and ends the wait.
    ''' </summary>
    Private Sub ProcessArrItems(ByVal sArrItems As ArrayList)
        ShowArrItems()
        ShowCount()
        TimerCreate()
        ProgressBarCreate()
    End Sub
    Private Sub ShowArrItems()
        Try
            currentform.myListView1.BeginUpdate()
            For Each item As AddRemoteThreadItem In arrThreadItems
                currentform.myListView1.Items.Add(item.lItem)
            Next
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            currentform.myListView1.EndUpdate()
        End Try
    End Sub
    Private Sub TimerCreate()
        currentform.TimerInterval = Localization.Helpers.Delimiters.SettingThreadFireTime
        currentform.myTimer1 = New myTimer(currentform)
    End Sub

    Private Sub ProgressBarCreate()
        IsLoad = False
        currentform.IsWait = False
        currentform.StopWait()
        currentform.myButton1.Enabled = True
    End Sub
#End Region

    Public Sub GridReact(ByVal sE As System.Windows.Forms.DataGridViewCellEventArgs)
        Dim tnc As New ThreadGridReact(currentform)
        tnc.GridReact(sE)
    End Sub

    Public Sub LoadFile(ByVal strFileName As String)
        currentform.myTextbox1.Text = My.Computer.FileSystem.ReadAllText(strFileName, System.Text.Encoding.Default)
    End Sub

    Public Sub Buttons(ByVal sButton As myButton)
        Dim buttontext As String = sButton.Text
        Select Case buttontext
            ' The single button toggles: its caption is Stop while a send runs and Send otherwise,
            ' so the current caption picks the action; any other caption does nothing.
            Case Localization.InterfaceStrings2.strFrInterfaceStop : ButtonInterrupt()
            Case Localization.InterfaceStrings2.strFrInterfaceSend : ButtonSendMessage()
        End Select
    End Sub

    Private Sub ButtonInterrupt()
        ' IsInterrupted makes RunThread skip items not yet started and makes
        ' ProcessResultsProperty add no rows for jobs that finish later.
        currentform.IsInterrupted = True
        TimerStop()
        ProgressBarHide()
    End Sub

    Private Sub ButtonSendMessage()
        ' Empty text is rejected silently; more than 255 characters, for example 256, is refused
        ' through MessageAsker, while exactly 255 passes.
        If SendMessageIfEmpty() Then Exit Sub
        If SendMessageIfTooBig() Then Exit Sub
        ' The timer stays stopped while the state is reset and is started again only by
        ' ProcessAllLines, and not at all when the list is empty.
        TimerStop()
        ProgressBarCreateForStart()
        ProcessFirstLineAndStoreItNow()
        ProcessAllLines()
    End Sub

    Private Sub ProcessFirstLineAndStoreItNow()
        remDomain = currentform.myTextbox1.Text
    End Sub

    Private Sub ProcessAllLines()
        If ListIsEmpty() Then Exit Sub
        ' Order matters: clearing items when myCheckBox2 is checked comes before the pass over
        ' IsHandled items, and the timer restarts only after both.
        SetUnParallelProperty()
        ProcessFirstEntryAsNotYetProcessed()
        TimerRestart()
    End Sub

    Private Sub SetUnParallelProperty()
        If currentform.myCheckBox2.Checked = True Then
            ' With myCheckBox2 checked every item is cleared and the cursor reset, so the round
            ' starts again from the first element.
            currentItem = Nothing
            For Each item As AddRemoteThreadItem In arrThreadItems
                item.Clear()
            Next
        End If
    End Sub

    Private Sub ProcessFirstEntryAsNotYetProcessed()
        ' Items still marked IsHandled are counted and added to the grid here without a new job;
        ' OpenThreadNewItem refuses to start them again.
        For Each item As AddRemoteThreadItem In arrThreadItems
            If item.IsHandled = True Then
                ProcessResultsProperty(item)
            End If
        Next
    End Sub

    Private Sub TimerRestart()
        TimerStart()
    End Sub

    Private Sub ProgressBarCreateForStart()
        currentItem = Nothing
        currentform.myDataGridView1.Rows.Clear()
        progressBarCount = 0
        currentform.IsInterrupted = False
        currentform.myProgressBar1.Value = 0
        currentform.myProgressBar1.Visible = True
        currentform.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        currentform.Refresh()
    End Sub

    Private Sub ShowCount()
        Localization.Helpers.GridHelpers.ToolStrip(currentform.myListView1, currentform.myToolStripStatusLabel1)
    End Sub

    Private Sub ProgressBarHide()
        currentform.myProgressBar1.Value = 0
        currentform.myProgressBar1.Visible = False
        currentform.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceSend
        currentform.Refresh()
    End Sub

    Private Sub TimerStop()
        If currentform.myTimer1 Is Nothing Then Exit Sub
        currentform.myTimer1.StopNow()
    End Sub

    Private Sub TimerStart()
        If currentform.myTimer1 Is Nothing Then Exit Sub
        currentform.myTimer1.Start()
    End Sub

    Public Sub TimerTick()
        ' A tick does nothing while the process already runs SettingThreadMax or more threads,
        ' after the last item has been chosen, or while the previous tick is still inside
        ' StartProcessNextItem.
        If MaxedThreadsCount() Then Exit Sub
        If LastitemEndTimer() Then Exit Sub
        If unParallel = True Then Exit Sub
        unParallel = True
        StartProcessNextItem()
        unParallel = False
    End Sub

    Private Sub StartProcessNextItem()
        Try
            ' Returns the element after currentItem, or the first one when currentItem is Nothing.
            NewItem = New ThreadNextItem().GetItem(currentItem, arrThreadItems)
            If OpenThreadNewItem() = False Then Exit Sub
            Dim FSAllThreads As New AllThreads(currentform, AddressOf ProcessDelegate, NewItem)
            FSAllThreads.Start()
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            ' The cursor advances even when OpenThreadNewItem declines the item, so handled or
            ' running items are stepped over on the next tick.
            currentItem = NewItem
        End Try
    End Sub


    ' При увелечении счётчика проверяем что в потоке запущен процесс а также исключаем запуск этого процесса несколько раз
    Private Function OpenThreadNewItem() As Boolean
        If NewItem Is Nothing Then Exit Function
        ' If this thread already processed already nothing process nothing
        If NewItem.IsHandled = True Then Exit Function
        If NewItem.IsInThread = True Then Exit Function
        NewItem.IsInThread = True
        Return True
    End Function

    Public Sub RunThread(ByVal sThreadItem As AddRemoteThreadItem, ByVal FSAllThreads As AllThreads)
        Try
            If sThreadItem Is Nothing Then Exit Sub
            ' An interrupted send skips the work, but the Finally still notifies with the item.
            If RequestStopThread() = True Then Exit Sub
            SetupStartProperty(sThreadItem)
            ExecuteProcess(sThreadItem)
            GetResultsProcess(sThreadItem)
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            ' Notification happens on every path, including skips and exceptions, so AllThreads
            ' hears about each item that reached RunThread.
            FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)
        End Try
    End Sub

    Private Sub SetupStartProperty(ByVal Item As AddRemoteThreadItem)
        Try
            Item.Row = Nothing
            For Each Column As myDataGridViewColumn In currentform.myDataGridView1.Columns
                Item.Row.Cells.Add(New myDataGridViewTextBoxCell(String.Empty, Column.Propdata))
            Next
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        End Try
    End Sub

    Private Sub ExecuteProcess(ByVal Item As AddRemoteThreadItem)
        ' The username is fetched before the message is sent; Username, Connection and State are
        ' read back afterwards in GetResultsProcess.
        Item.GetUsername()
        Item.SendMessage(remDomain)
    End Sub

    Private Sub GetResultsProcess(ByVal Item As AddRemoteThreadItem)
        Item.Row.SetValue(Localization.LocalizedStrings.strFrComputer, Item.Checker.Computer)
        Item.Row.SetValue(Localization.WmiLabels.strFrUserName, Item.Username)
        Item.Row.SetValue(Localization.LocalizedStrings.strFrConnection, Item.Connection)
        Item.Row.SetValue(Localization.WmiLabels.strFrStatus, Item.State)
    End Sub

    Public Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            If sThreadItem Is Nothing Then Exit Sub
            ProcessResultsProperty(sThreadItem)
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            Dim wo As New WriteOutput
            wo.WriteArrayToBox()
        End Try
    End Sub

    Private Sub ProcessResultsProperty(ByVal Item As AddRemoteThreadItem)
        Try
            ' ItemDisposedOrTerminated returns True only while the form exists, is not disposed
            ' and is not interrupted; otherwise no row is added, yet the Finally still marks the
            ' item handled.
            If ItemDisposedOrTerminated() = False Then Exit Sub
            AddComputerRowIntoGrid(Item)
            CalcCounterProgressBar(Item)
            CounterShow()
            LastRowProcessed(Item)
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            ' Runs on every path, so an item that finishes during an interrupt is also marked
            ' handled and out of thread, and OpenThreadNewItem will not start it again.
            Item.IsInThread = False
            Item.IsHandled = True
        End Try
    End Sub

    Private Sub AddComputerRowIntoGrid(ByVal Item As AddRemoteThreadItem)
        currentform.myDataGridView1.Rows.Add(Item.Row)
    End Sub

    Private Sub CalcCounterProgressBar(ByVal Item As AddRemoteThreadItem)
        progressBarCount = progressBarCount + 1
        ' Percentage of items done, rounded by CInt: with 3 items the bar goes 33, 67 (66.67
        ' rounded), 100.
        Dim Counter As Integer = CInt((progressBarCount / arrThreadItems.Count) * 100)
        currentform.myProgressBar1.Value = Counter
        currentform.myProgressBar1.Refresh()
    End Sub

    Private Sub CounterShow()
        Localization.Helpers.GridHelpers.ToolStrip(currentform.myDataGridView1, currentform.myToolStripStatusLabel1)
    End Sub

    Private Sub LastRowProcessed(ByVal Item As AddRemoteThreadItem)
        ' Only the row that brings progressBarCount exactly to arrThreadItems.Count hides the bar
        ' and puts the button caption back to Send.
        If progressBarCount <> arrThreadItems.Count Then Exit Sub
        ProgressBarHide()
    End Sub

#Region "Functions"

    Private Function SendMessageIfEmpty() As Boolean
        ' Without a Return the function yields False, so only completely empty text stops the
        ' send; whitespace passes.
        If currentform.myTextbox1.Text = String.Empty Then Return True
    End Function

    Private Function SendMessageIfTooBig() As Boolean
        If currentform.myTextbox1.Text.Length > 255 Then
            Dim AskForm As New MessageAsker(currentform)
            AskForm.AskMessageTooLong()
            Return True
        End If
    End Function

    Private Function ListIsEmpty() As Boolean
        ' An empty target list resets the status count and the progress bar instead of starting
        ' the timer.
        If arrThreadItems.Count = 0 Then
            ShowCount()
            ProgressBarHide()
            Return True
        End If
    End Function

    Private Function MaxedThreadsCount() As Boolean
        ' Counts all operating-system threads of the current process, not only the send jobs,
        ' against the configured maximum.
        If System.Diagnostics.Process.GetCurrentProcess().Threads.Count >= Localization.Helpers.Delimiters.SettingThreadMax Then
            Return True
        End If
    End Function

    Private Function LastitemEndTimer() As Boolean
        ' With no item chosen yet the result is False; once the cursor reaches the element flagged
        ' IsLastItem, ticks stop starting items.
        If currentItem Is Nothing Then Exit Function
        If currentItem.IsLastItem = True Then Return True
    End Function

    Private Function RequestStopThread() As Boolean
        If currentform.IsInterrupted = True Then Return True
    End Function

    Private Function ItemDisposedOrTerminated() As Boolean
        If currentform Is Nothing Then Exit Function
        If currentform.IsDisposed = True Then Exit Function
        If currentform.IsInterrupted = True Then Exit Function
        Return True
    End Function

#End Region

End Class
End Namespace

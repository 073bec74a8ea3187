' Runs a bulk logoff, restart, shutdown or ping against a list of computers shown on a FormSecond,
' and then keeps rechecking the ones that answered. LoadToForm loads the list on a worker through
' RunThreadFind, and ThreadReturnedArray then fills the list view and creates the timer. Each
' TimerTick hands one item to a worker. RunThread does the remote work there, and ProcessDelegate
' writes the result to the grid and state. An item's IsFirst flag picks the path: the first visit
' saves a row (SaveComputer), and later visits recheck it (CheckComputer). cIsRunning picks the
' list a tick walks: cArr during a run, and cFound of answering computers after it.
Imports Localization

Namespace AducPlus
Public Class FormComputerShut

    ''' <summary>
    ''' True from SetForm until SetFormUnwait, that is, while the list is being loaded and the form
    ''' is in wait mode.
    ''' </summary>
    Public IsLoad As Boolean

#Region "Variables"

    ''' <summary>
    ''' The items fetched by RunThreadFind, walked in order during a run. It starts as Nothing until
    ''' the first fetch succeeds.
    ''' </summary>
    Private cArr As ArrayList
    ''' <summary>
    ''' Items whose first visit found them pingable. The rechecks after a run walk this list, and
    ''' the shown code only adds to it.
    ''' </summary>
    Private cFound As New ArrayList
    ''' <summary>
    ''' Rows saved in the current run. It drives the progress bar, and reaching cArr.Count ends the
    ''' run.
    ''' </summary>
    Private cTotalFound As Integer
    Private cFSForm As FormSecond
    Private cIsRunning As Boolean
    ''' <summary>
    ''' Reentrancy guard, so a tick that arrives while another is still choosing and starting a
    ''' thread does nothing.
    ''' </summary>
    Private cIsRunningLoop As Boolean
    ''' <summary>
    ''' The cursor: the item last returned by ThreadNextItem, passed back to it to get the following
    ''' one.
    ''' </summary>
    Private cLThreadItem As AddRemoteThreadItem
    Private cNextThreadItem As AddRemoteThreadItem

#End Region

#Region "Subs"

    ''' <summary>
    ''' Only keeps the form; nothing is loaded until LoadToForm.
    ''' </summary>
    Sub New(ByVal sForm As FormSecond)
        cFSForm = sForm
    End Sub

    Public Sub LoadToForm()
        SetForm()
        StartThread()
    End Sub

    Private Sub SetForm()

        IsLoad = True

        ' The run button stays disabled until SetFormUnwait, so no run can start before cArr
        ' exists.
        cFSForm.myButton1.Enabled = False
        cFSForm.Show()
        cFSForm.Refresh()

        cFSForm.Cursor = Cursors.Default
        cFSForm.AskingForm.Cursor = Cursors.Default

        cFSForm.IsWait = True

    End Sub

    Private Sub StartThread()

        Try

            ' ThreadReturnedArray is the callback for when the worker finishes the list fetch.
            Dim myThread As New AllThreads(cFSForm, AddressOf ThreadReturnedArray)
            myThread.Start()

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker started by StartThread. The Finally hands cArr back even when the fetch
    ''' throws, so the form always leaves wait mode; after a failed first fetch that value is
    ''' Nothing.
    ''' </summary>
    Public Sub RunThreadFind(ByVal FSAllThreads As AllThreads)

        Try

            Dim myGetArray As New ThreadGetArray(cFSForm)

            cArr = myGetArray.GetArray

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        Finally

            FSAllThreads.NotifyUIarrItems(cArr)

        End Try

    End Sub

    ''' <summary>
    ''' Works from cArr, the list RunThreadFind stored, not from its nArr argument. The timer is
    ''' only created here, so StartTimer and StopTimer do nothing before the list has loaded.
    ''' </summary>
    Private Sub ThreadReturnedArray(ByVal nArr As ArrayList)
        AddListViewItems()
        SetToolStrip()
        SetTimer()
        SetFormUnwait()
    End Sub

    Private Sub AddListViewItems()

        Try

            cFSForm.myListView1.BeginUpdate()

            ' A Nothing cArr makes this loop throw, which the Catch reports; EndUpdate still runs.
            For Each myThrItem As AddRemoteThreadItem In cArr
                cFSForm.myListView1.Items.Add(myThrItem.lItem)
            Next

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        Finally

            cFSForm.myListView1.EndUpdate()

        End Try

    End Sub

    Private Sub SetTimer()
        cFSForm.TimerInterval = Helpers.Delimiters.SettingThreadFireTime
        ' A new timer replaces any earlier one each time a list is loaded.
        cFSForm.myTimer1 = New myTimer(cFSForm)
    End Sub

    Private Sub SetFormUnwait()

        IsLoad = False

        cFSForm.IsWait = False
        cFSForm.StopWait()
        cFSForm.myButton1.Enabled = True

    End Sub

    Public Sub GridReact(ByVal sE As DataGridViewCellEventArgs)
        Dim myGridReactor As New ThreadGridReact(cFSForm)
        myGridReactor.GridReact(sE)
    End Sub

    ''' <summary>
    ''' Dispatches on the caption that SetFormRun and SetFormStop switch between Stop and Run; any
    ''' other caption does nothing.
    ''' </summary>
    Public Sub Buttons(ByVal sButton As myButton)

        Select Case sButton.Text

            Case InterfaceStrings2.strFrInterfaceStop
                StopButton()

            Case InterfaceStrings2.strFrInterfaceRun
                RunButton()

        End Select

    End Sub

    Private Sub StopButton()
        ' Only cIsRunning and the controls change; the timer keeps running while there are
        ' computers that answered to recheck.
        SetFormStop()
    End Sub

    Private Sub RunButton()
        ' The timer is stopped before the state is reset, so no tick runs against half-cleared
        ' fields; SetFormStart restarts it.
        StopTimer()
        SetFormRun()
        RunfromFirst()
    End Sub

    Private Sub RunfromFirst()

        ' With an empty list the form goes straight back to the stopped state. This also keeps the
        ' progress division by cArr.Count from ever seeing zero.
        If RunfromFirst_NoItems() Then Exit Sub

        SetItemsHasRanOnce()
        SetFormStart()

    End Sub

    ''' <summary>
    ''' The grid was just cleared, so items handled in an earlier run get their rows back and count
    ''' toward progress without a new worker. If every item was handled before, the count reaches
    ''' cArr.Count here, and SetFormStop ends the run before the timer starts. For example, 5 of 5
    ''' handled means the ticks go straight to cFound.
    ''' </summary>
    Private Sub SetItemsHasRanOnce()
        For Each myRemoteThreadItem As AddRemoteThreadItem In cArr
            If Not myRemoteThreadItem.IsHandled Then Continue For

            ProcessDelegate_SaveComputer(myRemoteThreadItem)
        Next
    End Sub

    Private Sub SetFormStart()
        StartTimer()
    End Sub

    Private Sub SetFormRun()

        cIsRunning = True
        ' With no previous item, ThreadNextItem gets Nothing as its cursor on the first tick of
        ' the run.
        cLThreadItem = Nothing

        cFSForm.myDataGridView1.Rows.Clear()

        cTotalFound = 0

        cFSForm.IsInterrupted = False
        cFSForm.myProgressBar1.Value = 0
        cFSForm.myProgressBar1.Visible = True
        cFSForm.myButton1.Text = InterfaceStrings2.strFrInterfaceStop
        cFSForm.Refresh()

    End Sub

    Private Sub SetToolStrip()
        Helpers.GridHelpers.ToolStrip(cFSForm.myListView1, cFSForm.myToolStripStatusLabel1)
    End Sub

    Private Sub SetFormStop()

        cIsRunning = False
        ' The rechecks after a run walk cFound; with no computer in it there is nothing to tick for.
        If cFound.Count = 0 Then StopTimer()

        cFSForm.myProgressBar1.Value = 0
        cFSForm.myProgressBar1.Visible = False
        cFSForm.myButton1.Text = InterfaceStrings2.strFrInterfaceRun
        cFSForm.Refresh()

    End Sub

    Private Sub StopTimer()

        If cFSForm.myTimer1 Is Nothing Then Exit Sub

        cFSForm.myTimer1.StopNow()

    End Sub

    Private Sub StartTimer()

        If cFSForm.myTimer1 Is Nothing Then Exit Sub

        cFSForm.myTimer1.Start()

    End Sub

    Public Sub TimerTick()

        ' The cap counts every OS thread of the process, not only the workers started here,
        ' against SettingThreadMax.
        If TimerTick_GetNewThread_NoThreadAvail() Then
            Exit Sub
        End If

        If cIsRunningLoop Then
            Exit Sub
        End If

        ' The flag is cleared only on the normal path; both callees catch their own exceptions
        ' from the list walk.
        cIsRunningLoop = True
        TimerTick_GetNextThreadItem()
        TimerTick_GetNewThread()
        cIsRunningLoop = False

    End Sub

    ''' <summary>
    ''' Acts only outside a run: it rechecks the computers in cFound.
    ''' </summary>
    Private Sub TimerTick_GetNextThreadItem()

        If cIsRunning Then
            Exit Sub
        End If

        TimerTick_GetNextThreadItem_GetFromList(cFound)

    End Sub

    ''' <summary>
    ''' Acts only during a run. Once the item last handed out is marked IsLastItem, no further item
    ''' of cArr is started, although running workers may still report back.
    ''' </summary>
    Private Sub TimerTick_GetNewThread()

        If Not cIsRunning Then Exit Sub

        If TimerTick_GetNewThread_LastItem_IsLast() Then Exit Sub

        TimerTick_GetNextThreadItem_GetFromList(cArr)

    End Sub

    Private Function TimerTick_GetNewThread_LastItem_IsLast() As Boolean

        ' Exit Function returns False, so a Nothing cursor never counts as the end.
        If cLThreadItem Is Nothing Then Exit Function

        If Not cLThreadItem.IsLastItem Then Exit Function

        'LTHR IS LAST ITEM
        Return True

    End Function

    ''' <summary>
    ''' The Finally moves the cursor even when the chosen item is skipped as too soon or busy, or
    ''' when GetItem throws. A Nothing result resets the cursor to Nothing.
    ''' </summary>
    Private Sub TimerTick_GetNextThreadItem_GetFromList(ByVal sList As ArrayList)

        Try

            'GET NEXT ITEM
            cNextThreadItem = New ThreadNextItem().GetItem(cLThreadItem, sList)

            'GOT A NEXT THREAD TO RUN
            If Not TimerTick_GetNextThreadItem_GetFromList_NextItem_RunThread() Then Exit Sub

            'RUN THREAD
            Dim myThread As New AllThreads(cFSForm, AddressOf ProcessDelegate, cNextThreadItem)
            myThread.Start()

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        Finally

            cLThreadItem = cNextThreadItem

        End Try

    End Sub

    Private Function TimerTick_GetNextThreadItem_GetFromList_NextItem_RunThread() As Boolean

        If cNextThreadItem Is Nothing Then Exit Function

        'DONT RUN NEXTTHREADITEM
        If cNextThreadItem.IsTooSoon Then Exit Function

        'DONT RUN NEXTTHREADITEM
        If cNextThreadItem.IsInThread Then Exit Function

        ' Set here on the timer side before the worker starts, so a later tick cannot pick the
        ' same item twice; ProcessDelegate clears it.
        cNextThreadItem.IsInThread = True

        'RUN THREAD
        Return True

    End Function

    ''' <summary>
    ''' Worker-side step of a per-item thread. The Finally reports the item back through
    ''' NotifyUIRemoteThreadItem whatever happened, including a Nothing item or an exception.
    ''' </summary>
    Public Sub RunThread(ByVal sThreadItem As AddRemoteThreadItem, ByVal FSAllThreads As AllThreads)

        Try

            If sThreadItem Is Nothing Then
                Exit Sub
            End If

            Select Case sThreadItem.IsFirst

                Case False
                    CheckComputer(sThreadItem)

                Case True
                    SaveComputer(sThreadItem)

            End Select

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        Finally

            FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)

        End Try

    End Sub

    ''' <summary>
    ''' First visit. An interrupted form or a missing WMI connection leaves the item without a row
    ''' or grid values.
    ''' </summary>
    Private Sub SaveComputer(ByVal sThreadItem As AddRemoteThreadItem)

        'NOT INTERRUPTED
        If SaveComputer_IsInterrupted() Then Exit Sub

        'CANCELLED DUE TO FORM TYPE REASONS
        If SaveComputer_WmiError(sThreadItem) Then Exit Sub

        SaveComputer_ListView(sThreadItem)

    End Sub

    ''' <summary>
    ''' The order matters: the action and the ping must finish before WasUp, IsDone and the row
    ''' values are read from the item.
    ''' </summary>
    Private Sub SaveComputer_ListView(ByVal cThreadItem As AddRemoteThreadItem)

        SaveComputer_ListView_GetUsernameForLogoff(cThreadItem)
        SaveComputer_ListView_ForceLogoff(cThreadItem)
        SaveComputer_ListView_ForceRestart(cThreadItem)
        SaveComputer_ListView_ForceShutdown(cThreadItem)
        SaveComputer_ListView_LoadPingerInstance(cThreadItem)
        SaveComputer_ListView_LoadPing(cThreadItem)

        SaveComputer_ListView_SetListViewRow(cThreadItem)

        SaveComputer_ListView_SetColumnItems_ThreadItem(cThreadItem)

        SaveComputer_ListView_SetColumnItems_ThreadItem_SetWmiItems(cThreadItem)

    End Sub

    Private Sub SaveComputer_ListView_GetUsernameForLogoff(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndLogoff Then Exit Sub

        sThreadItem.GetUsername()

    End Sub

    Private Sub SaveComputer_ListView_ForceLogoff(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndLogoff Then Exit Sub

        ' Each action type passes its own QuaternaryStrings code to Shut.
        sThreadItem.Shut(cFSForm.FormType, QuaternaryStrings.QuaternaryUpperI)

    End Sub

    Private Sub SaveComputer_ListView_ForceRestart(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndRestart Then Exit Sub

        sThreadItem.Shut(cFSForm.FormType, QuaternaryStrings.QuaternaryLowerJ)

    End Sub

    Private Sub SaveComputer_ListView_ForceShutdown(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndShutdown Then Exit Sub

        sThreadItem.Shut(cFSForm.FormType, QuaternaryStrings.QuaternaryUpperJ)

    End Sub

    Private Sub SaveComputer_ListView_LoadPingerInstance(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndPing Then Exit Sub

        sThreadItem.Checker.Ping()

    End Sub

    Private Sub SaveComputer_ListView_LoadPing(ByVal sThreadItem As AddRemoteThreadItem)
        ' WasUp is the baseline that the ping-state rules compare later answers against. IsDone
        ' gates all of those rules.
        sThreadItem.WasUp = sThreadItem.Checker.IsUp
        sThreadItem.IsDone = True
    End Sub

    Private Sub SaveComputer_ListView_SetListViewRow(ByVal cThreadItem As AddRemoteThreadItem)

        Try

            cThreadItem.Row = Nothing

            For Each myColumn As myDataGridViewColumn In cFSForm.myDataGridView1.Columns
                ' One empty text cell for each grid column, carrying that column's Propdata, so
                ' SetValue can address the cells by label.
                cThreadItem.Row.Cells.Add(New myDataGridViewTextBoxCell(String.Empty, myColumn.Propdata))
            Next

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        End Try

    End Sub

    Private Sub SaveComputer_ListView_SetColumnItems_ThreadItem(ByVal sThreadItem As AddRemoteThreadItem)

        sThreadItem.Row.SetValue(LocalizedStrings.strFrComputer, sThreadItem.Checker.Computer)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrConnection, sThreadItem.Connection)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrRoundtripTime, sThreadItem.RoundTripTime)
        sThreadItem.Row.SetValue(WmiLabels.strFrStatus, sThreadItem.State)

        SaveComputer_ListView_SetColumnItems_ThreadItem_SetUsername(sThreadItem)
        SaveComputer_ListView_SetColumnItems_ThreadItem_PingResponse(sThreadItem)

    End Sub

    Private Sub SaveComputer_ListView_SetColumnItems_ThreadItem_SetUsername(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndLogoff Then Exit Sub

        sThreadItem.Row.SetValue(WmiLabels.strFrUserName, sThreadItem.Username)

    End Sub

    Private Sub SaveComputer_ListView_SetColumnItems_ThreadItem_PingResponse(ByVal sThreadItem As AddRemoteThreadItem)

        ' A logoff form shows the username instead of the ping column.
        If cFSForm.FormType.TypeIsThreadedAndLogoff Then Exit Sub

        sThreadItem.Row.SetValue(WmiLabels.strFrPing, sThreadItem.Checker.IsPingableAsString)

    End Sub

    Private Sub SaveComputer_ListView_SetColumnItems_ThreadItem_SetWmiItems(ByVal sThreadItem As AddRemoteThreadItem)

        ' Only computers that answered here are rechecked after the run.
        If Not sThreadItem.Checker.IsPingable Then Exit Sub

        cFound.Add(sThreadItem)

    End Sub

    ''' <summary>
    ''' Later visits. Items that were not pingable are never rechecked; for those that were, the
    ''' checks run before NowSetAsChecked advances the state.
    ''' </summary>
    Private Sub CheckComputer(ByVal sThreadItem As AddRemoteThreadItem)

        If Not sThreadItem.Checker.IsPingable Then
            Exit Sub
        End If

        CheckComputer_ListView_GetUsername(sThreadItem)
        CheckComputer_ListView_ForceRestart(sThreadItem)
        CheckComputer_ListView_ForceShutdown(sThreadItem)
        CheckComputer_ListView_Ping(sThreadItem)
        CheckComputer_ListView_NowSetAsChecked(sThreadItem)

    End Sub

    Private Sub CheckComputer_ListView_GetUsername(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndLogoff Then Exit Sub

        'CANCELLED DUE TO FORM TYPE REASONS
        If SaveComputer_WmiError(sThreadItem) Then Exit Sub

        sThreadItem.GetUsername()

    End Sub

    Private Sub CheckComputer_ListView_ForceRestart(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndRestart Then Exit Sub

        sThreadItem.Checker.RePing()

    End Sub

    Private Sub CheckComputer_ListView_ForceShutdown(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndShutdown Then Exit Sub

        sThreadItem.Checker.RePing()

    End Sub

    Private Sub CheckComputer_ListView_Ping(ByVal sThreadItem As AddRemoteThreadItem)

        If Not cFSForm.FormType.TypeIsThreadedAndPing Then Exit Sub

        sThreadItem.Checker.RePing()

    End Sub

    Private Sub CheckComputer_ListView_NowSetAsChecked(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            CheckComputer_ListView_NowSetAsChecked_ForIdRestart(sThreadItem)
            CheckComputer_ListView_NowSetAsChecked_ForIdShutdown(sThreadItem)
            CheckComputer_ListView_NowSetAsChecked_ForIdLogoff(sThreadItem)
            CheckComputer_ListView_NowSetAsChecked_ForIdPing(sThreadItem)
        Catch ex As Exception
            Dim ec As New ErrControl(ex)
            ec.FormErCon()
        End Try
    End Sub

    Private Sub CheckComputer_ListView_NowSetAsChecked_ForIdRestart(ByVal sThreadItem As AddRemoteThreadItem)
        ' The shutdown and restart form types both run this same four-step chain, each through one
        ' of these two methods. The steps run in reverse, so a stop needs two down checks. Traced:
        ' down ReStarting to ShuttingDown; down again to SuccessfullyShutdown; up to Starting,
        ' then straight to SuccessfullyRestarted in the same pass.
        If Not cFSForm.FormType.TypeIsThreadedAndShutdown Then Exit Sub
        NowSetAsChecked_ListView_ShuttingDownCompleted(sThreadItem)
        NowSetAsChecked_ListView_ShuttingDown(sThreadItem)
        NowSetAsChecked_ListView_Starting(sThreadItem)
        NowSetAsChecked_ListView_StartingCompleted(sThreadItem)
    End Sub

    Private Sub CheckComputer_ListView_NowSetAsChecked_ForIdShutdown(ByVal sThreadItem As AddRemoteThreadItem)
        If Not cFSForm.FormType.TypeIsThreadedAndRestart Then Exit Sub
        NowSetAsChecked_ListView_ShuttingDownCompleted(sThreadItem)
        NowSetAsChecked_ListView_ShuttingDown(sThreadItem)
        NowSetAsChecked_ListView_Starting(sThreadItem)
        NowSetAsChecked_ListView_StartingCompleted(sThreadItem)
    End Sub

    Private Sub NowSetAsChecked_ListView_ShuttingDown(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.State = WmiMessages.strFrWmiReStarting Then Exit Sub
        If sThreadItem.Checker.IsUp Then Exit Sub
        sThreadItem.State = WmiMessages.strFrWmiShuttingDown
    End Sub

    Private Sub NowSetAsChecked_ListView_ShuttingDownCompleted(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.State = WmiMessages.strFrWmiShuttingDown Then Exit Sub
        If sThreadItem.Checker.IsUp Then Exit Sub
        sThreadItem.State = WmiMessages.strFrWmiSuccessfullyShutdown
    End Sub

    Private Sub NowSetAsChecked_ListView_Starting(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.State = WmiMessages.strFrWmiSuccessfullyShutdown Then Exit Sub
        If Not sThreadItem.Checker.IsUp Then Exit Sub
        sThreadItem.State = WmiMessages.strFrWmiStarting
    End Sub

    Private Sub NowSetAsChecked_ListView_StartingCompleted(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.State = WmiMessages.strFrWmiStarting Then Exit Sub
        If Not sThreadItem.Checker.IsUp Then Exit Sub
        sThreadItem.State = WmiMessages.strFrWmiSuccessfullyRestarted
    End Sub

    Private Sub CheckComputer_ListView_NowSetAsChecked_ForIdLogoff(ByVal sThreadItem As AddRemoteThreadItem)
        If Not cFSForm.FormType.TypeIsThreadedAndLogoff Then Exit Sub
        NowSetAsChecked_ListView_ForcingLogoff(sThreadItem)
        NowSetAsChecked_ListView_Logoff(sThreadItem)
    End Sub

    Private Sub NowSetAsChecked_ListView_ForcingLogoff(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.State = WmiMessages.strFrWmiForcingLogoff Then Exit Sub
        ' A forced logoff counts as done once the username read back equals ConfigTextTwelve.
        If Not sThreadItem.Username = ConfigTexts.ConfigTextTwelve Then Exit Sub
        sThreadItem.State = WmiMessages.strFrWmiSuccessfullyForcedLogoff
    End Sub

    Private Sub NowSetAsChecked_ListView_Logoff(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.State = WmiMessages.strFrWmiSuccessfullyForcedLogoff Then Exit Sub
        ' A username that differs from ConfigTextTwelve again afterwards means someone has logged
        ' back on. Both logoff steps test the same username, so at most one of them advances the
        ' state in a pass.
        If sThreadItem.Username = ConfigTexts.ConfigTextTwelve Then Exit Sub
        sThreadItem.State = WmiMessages.strFrWmiReloggedOn
    End Sub

    Private Sub NowSetAsChecked_ListView_SetWasUp(ByVal sThreadItem As AddRemoteThreadItem)
        sThreadItem.WasUp = sThreadItem.Checker.IsUp
    End Sub

    Private Sub CheckComputer_ListView_NowSetAsChecked_ForIdPing(ByVal sThreadItem As AddRemoteThreadItem)
        If Not cFSForm.FormType.TypeIsThreadedAndPing Then Exit Sub
        ' The four ping rules only fire once IsDone is set. Example: up at save (WasUp True), down
        ' on a check goes NoChange to GoneDown with WasUp False, then up goes to BeenDown. None of
        ' the shown rules leaves BeenDown or BeenUp.
        NowSetAsChecked_ListView_For_NoChange(sThreadItem)
        NowSetAsChecked_ListView_For_NoChangeUp(sThreadItem)
        NowSetAsChecked_ListView_For_GoneDown(sThreadItem)
        NowSetAsChecked_ListView_For_GoneUp(sThreadItem)
    End Sub

    Private Sub NowSetAsChecked_ListView_For_NoChange(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.IsDone Then Exit Sub
        If Not sThreadItem.State = WmiMessages.strFrWmiNochange Then Exit Sub
        If Not sThreadItem.WasUp Then Exit Sub
        If sThreadItem.Checker.IsUp Then Exit Sub
        NowSetAsChecked_ListView_SetWasUp(sThreadItem)
        sThreadItem.State = WmiMessages.strFrWmiGoneDown
    End Sub

    Private Sub NowSetAsChecked_ListView_For_NoChangeUp(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.IsDone Then Exit Sub
        If Not sThreadItem.State = WmiMessages.strFrWmiNochange Then Exit Sub
        If sThreadItem.WasUp Then Exit Sub
        If Not sThreadItem.Checker.IsUp Then Exit Sub
        NowSetAsChecked_ListView_SetWasUp(sThreadItem)
        sThreadItem.State = WmiMessages.strFrWmiGoneUp
    End Sub

    Private Sub NowSetAsChecked_ListView_For_GoneDown(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.IsDone Then Exit Sub
        If Not sThreadItem.State = WmiMessages.strFrWmiGoneDown Then Exit Sub
        If Not sThreadItem.Checker.IsUp Then Exit Sub
        NowSetAsChecked_ListView_SetWasUp(sThreadItem)
        sThreadItem.State = WmiMessages.strFrWmiBeenDown
    End Sub

    Private Sub NowSetAsChecked_ListView_For_GoneUp(ByVal sThreadItem As AddRemoteThreadItem)
        If Not sThreadItem.IsDone Then Exit Sub
        If Not sThreadItem.State = WmiMessages.strFrWmiGoneUp Then Exit Sub
        If sThreadItem.Checker.IsUp Then Exit Sub
        NowSetAsChecked_ListView_SetWasUp(sThreadItem)
        sThreadItem.State = WmiMessages.strFrWmiBeenUp
    End Sub

    ''' <summary>
    ''' The result side of a per-item thread, passed to AllThreads in the tick. IsFirst chooses
    ''' between adding the row and refreshing it. The output box is rewritten after every item, even
    ''' after an exception.
    ''' </summary>
    Public Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)

        Try

            If sThreadItem Is Nothing Then
                Exit Sub
            End If

            Select Case sThreadItem.IsFirst

                Case False
                    ProcessDelegate_CheckComputer(sThreadItem)

                Case True
                    ProcessDelegate_SaveComputer(sThreadItem)

            End Select

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        Finally

            Dim myWriteOutputDelegate As WriteOutput = New WriteOutput
            myWriteOutputDelegate.WriteArrayToBox()

        End Try

    End Sub

    Private Sub ProcessDelegate_SaveComputer(ByVal sThreadItem As AddRemoteThreadItem)

        Try

            'NOT INTERRUPTED
            If Not ProcessDelegate_IsFormAvailable() Then Exit Sub

            ProcessDelegate_SaveComputer_AddRow(sThreadItem)
            ProcessDelegate_SaveComputer_AddRow_DisplayProgress(sThreadItem)
            ProcessDelegate_SaveComputer_AddRow_UpdateToolStrip()
            ProcessDelegate_SaveComputer_CheckRunAgain(sThreadItem)

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        Finally

            ' These run even when the form is gone or the work threw. The item is then free for
            ' the next tick and is rechecked, not saved again.
            sThreadItem.IsInThread = False
            sThreadItem.IsFirst = False
            sThreadItem.IsHandled = True

        End Try

    End Sub

    Private Sub ProcessDelegate_SaveComputer_AddRow(ByVal sThreadItem As AddRemoteThreadItem)
        cFSForm.myDataGridView1.Rows.Add(sThreadItem.Row)
    End Sub

    Private Sub ProcessDelegate_SaveComputer_AddRow_DisplayProgress(ByVal sThreadItem As AddRemoteThreadItem)
        cTotalFound = cTotalFound + 1
        ' "/" gives a Double, and CInt rounds half to even. For example, 1 of 8 gives 12.5, which
        ' shows as 12, and 3 of 8 gives 37.5, which shows as 38.
        cFSForm.myProgressBar1.Value = CInt(cTotalFound / cArr.Count * 100)
        cFSForm.myProgressBar1.Refresh()
    End Sub

    Private Sub ProcessDelegate_SaveComputer_AddRow_UpdateToolStrip()
        Helpers.GridHelpers.ToolStrip(cFSForm.myDataGridView1, cFSForm.myToolStripStatusLabel1)
    End Sub

    Private Sub ProcessDelegate_SaveComputer_CheckRunAgain(ByVal sThreadItem As AddRemoteThreadItem)
        ' The run ends when every item of cArr has a saved row. Rechecks of cFound keep the timer
        ' going if any computer answered.
        If Not cTotalFound = cArr.Count Then Exit Sub
        SetFormStop()
    End Sub

    Private Sub ProcessDelegate_CheckComputer(ByVal sThreadItem As AddRemoteThreadItem)

        Try

            'NOT INTERRUPTED
            If Not ProcessDelegate_IsFormAvailable() Then Exit Sub

            ProcessDelegate_CheckComputer_ListView_Shutdown(sThreadItem)
            ProcessDelegate_CheckComputer_ListView_Restart(sThreadItem)
            ProcessDelegate_CheckComputer_ListView_Logoff(sThreadItem)
            ProcessDelegate_CheckComputer_ListView_Ping(sThreadItem)

        Catch ex As Exception

            Dim ec As New ErrControl(ex)
            ec.FormErCon()

        Finally

            ' Only the busy flag is cleared; IsFirst stays False, so the item keeps being
            ' rechecked.
            sThreadItem.IsInThread = False

        End Try

    End Sub

    Private Sub ProcessDelegate_CheckComputer_ListView_Shutdown(ByVal cThreadItem As AddRemoteThreadItem)
        If Not cFSForm.FormType.TypeIsThreadedAndShutdown Then Exit Sub
        cThreadItem.Row.SetValue(LocalizedStrings.strFrConnection, cThreadItem.Connection)
        cThreadItem.Row.SetValue(LocalizedStrings.strFrRoundtripTime, cThreadItem.RoundTripTime)
        cThreadItem.Row.SetValue(WmiLabels.strFrStatus, cThreadItem.State)
        CheckComputer_RemoteThreadItem_SetListViewStatus(cThreadItem, cThreadItem.Checker.IsPingableAsString)
    End Sub

    Private Sub ProcessDelegate_CheckComputer_ListView_Restart(ByVal cThreadItem As AddRemoteThreadItem)
        If Not cFSForm.FormType.TypeIsThreadedAndRestart Then Exit Sub
        cThreadItem.Row.SetValue(LocalizedStrings.strFrConnection, cThreadItem.Connection)
        cThreadItem.Row.SetValue(LocalizedStrings.strFrRoundtripTime, cThreadItem.RoundTripTime)
        cThreadItem.Row.SetValue(WmiLabels.strFrStatus, cThreadItem.State)
        CheckComputer_RemoteThreadItem_SetListViewStatus(cThreadItem, cThreadItem.Checker.IsPingableAsString)
    End Sub

    Private Sub ProcessDelegate_CheckComputer_ListView_Logoff(ByVal cThreadItem As AddRemoteThreadItem)
        If Not cFSForm.FormType.TypeIsThreadedAndLogoff Then Exit Sub
        cThreadItem.Row.SetValue(LocalizedStrings.strFrConnection, cThreadItem.Connection)
        cThreadItem.Row.SetValue(WmiLabels.strFrStatus, cThreadItem.State)
        ' A logoff form puts the username in the status cell instead of the ping text.
        CheckComputer_RemoteThreadItem_SetListViewStatus(cThreadItem, cThreadItem.Username)
    End Sub

    Private Sub ProcessDelegate_CheckComputer_ListView_Ping(ByVal cThreadItem As AddRemoteThreadItem)
        If Not cFSForm.FormType.TypeIsThreadedAndPing Then Exit Sub
        cThreadItem.Row.SetValue(LocalizedStrings.strFrConnection, cThreadItem.Connection)
        cThreadItem.Row.SetValue(LocalizedStrings.strFrRoundtripTime, cThreadItem.RoundTripTime)
        cThreadItem.Row.SetValue(WmiLabels.strFrStatus, cThreadItem.State)
        CheckComputer_RemoteThreadItem_SetListViewStatus(cThreadItem, cThreadItem.Checker.IsPingableAsString)
    End Sub

    Private Shared Sub CheckComputer_RemoteThreadItem_SetListViewStatus(ByVal cThreadItem As AddRemoteThreadItem, _
                ByVal IpStatus As String)

        ' A row with no cells was never built by a first visit that passed the WMI test, so only a
        ' message is written.
        If cThreadItem.Row.Cells.Count = 0 Then
            Dim myOutput As New WriteOutput
            myOutput.WriteToOutputBox(cThreadItem.lItem.Text & StringTable.UnableAccessWmi())
            Exit Sub
        End If

        ' Index 4 is the fixed position of the status cell in the row's cell order.
        Dim myCell As myDataGridViewTextBoxCell = CType(cThreadItem.Row.Cells(4), myDataGridViewTextBoxCell)

        Dim myCellVal As String = CType(myCell.Value, String)

        Select Case myCellVal

            Case InterfaceStrings.strFrInterfaceUnknown
                Exit Sub

            ' Under VB string comparison this also matches an empty string, so a freshly built
            ' empty cell takes IpStatus directly.
            Case Nothing
                myCell.Value = IpStatus

            Case Else

                ' A different status replaces the text; the same status with RemainedPingableSuffix is reset to
                ' the status alone; otherwise AndRemainedPingable is appended.
                If Not myCellVal.StartsWith(IpStatus) Then
                    myCell.Value = IpStatus

                ElseIf myCellVal = IpStatus & StringResources2.RemainedPingableSuffix Then
                    myCell.Value = IpStatus

                Else
                    myCell.Value = myCellVal & Separators.AndRemainedPingable

                End If

        End Select

    End Sub

#End Region

#Region "Function"

    Private Function RunfromFirst_NoItems() As Boolean

        ' Exit without Return gives False, meaning the list has items.
        If cArr.Count = 0 Then
            SetToolStrip()
            SetFormStop()
            Return True
        End If

    End Function

    Private Function TimerTick_GetNewThread_NoThreadAvail() As Boolean

        If Not System.Diagnostics.Process.GetCurrentProcess.Threads.Count >= Helpers.Delimiters.SettingThreadMax Then
            Exit Function
        End If

        'CANT USE ANOTHER THREAD YET
        Return True

    End Function

    Private Function SaveComputer_WmiError(ByVal sThreadItem As AddRemoteThreadItem) As Boolean

        ' The ping type needs no WMI, so only the other types can fail this check.
        If cFSForm.FormType.TypeIsThreadedAndPing Then
            'No error
        ElseIf sThreadItem.Checker.IsWmiConnected Then
            'No error
        Else
            Return True
        End If

    End Function

    Private Function SaveComputer_IsInterrupted() As Boolean

        If Not cFSForm.IsInterrupted Then
            Exit Function
        End If

        'CANCELLED
        Return True

    End Function

    Private Function ProcessDelegate_IsFormAvailable() As Boolean

        ' Each early exit returns False, and the caller then skips writing to the grid.
        If cFSForm Is Nothing Then
            Exit Function
        End If

        If cFSForm.IsDisposed Then
            Exit Function
        End If

        If cFSForm.IsInterrupted Then
            Exit Function
        End If

        Return True

    End Function

#End Region

End Class
End Namespace

' Finds the computers a named user is logged on to and lists them on the host FormSecond, while
' keeping a log row for every computer queried that a separate log window can show. A search
' resolves the name, resets the UI and gets the computer list, then starts a timer. The list is
' built once on a worker thread through AllThreads and reused by later searches. Each timer tick
' picks the next item, marks it IsInThread and hands it to a worker in RunThread, whose result
' comes back through ProcessDelegate into ReturnUserOnline, which counts it, updates progress and
' ends the search when every computer is counted. The button caption doubles as the running flag:
' StartSearching sets the stop caption, StopSearching restores it, and ThreadStoppingRun reads it.
Option Explicit On
Option Strict On
Option Infer Off


Namespace AducPlus
Public Class FormFindCurrentUser

#Region " FIELDS "

    'True while the list of computers is being retrieved
    Public IsLoad As Boolean

    ''' <summary>
    ''' Get the main class
    ''' </summary>
    ''' <remarks></remarks>
    Private myFormMain As FormSecond
    ''' <summary>
    ''' Set by LoadLog to the log window; LogFormPrepare uses it to bring back an open window
    ''' instead of building a second one.
    ''' </summary>
    Private FormLogView As FormSecond

    ''' <summary>
    ''' Get the Searchname Class
    ''' </summary>
    ''' <remarks></remarks>
    Private SearchName As Naming

    ''' <summary>
    ''' The list of computers to scan
    ''' </summary>
    ''' <remarks></remarks>
    Private ThreadGetArrayList As System.Collections.ArrayList

    ''' <summary>
    ''' One cloned row per queried computer, added by worker threads in AddRemoteThreadItemToList
    ''' and read by LogSetProperties, so every access takes a SyncLock on this list.
    ''' </summary>
    Private LogArrayList As New System.Collections.ArrayList
    ''' <summary>
    ''' Number of computers scanned
    ''' </summary>
    ''' <remarks></remarks>
    Private ComputerCount As Integer
    ''' <summary>
    ''' Re-entrancy guard set around FindNextComputer, so a tick that arrives while another is still
    ''' running returns at once.
    ''' </summary>
    Private viewingTimer_Tick As Boolean
    ''' <summary>
    ''' Cursor into ThreadGetArrayList; ThreadNextItem picks the item after it, and
    ''' NewsThreadingClear sets it back to Nothing to start over.
    ''' </summary>
    Private CurrentThreadItem As AddRemoteThreadItem
    ''' <summary>
    ''' Item chosen by the current tick; FindNextComputer copies it into CurrentThreadItem in its
    ''' Finally, whether or not a worker was started for it.
    ''' </summary>
    Private NextThreadItem As AddRemoteThreadItem
    ''' <summary>
    ''' Captured after FindIsADUCValid has rewritten the textbox, so workers compare against the
    ''' resolved domain-plus-account form of the name.
    ''' </summary>
    Private ThreadUsername As String

#End Region

#Region " CreateNewForm "

    ''' <summary>
    ''' Creates the class
    ''' </summary>
    ''' <remarks>Keeps the form that the search runs on</remarks>
    Public Sub New(ByVal sForm As FormSecond)
        'set the subject form
        myFormMain = sForm
    End Sub

#End Region

#Region " LogView "

#Region " OPEN LOG VIEW "

    ''' <summary>
    ''' Open the logging form 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OpenLog()
        ' LogFormPrepare returns True when the log window is still open, restoring it if
        ' minimized; only a missing or disposed window leads to a new one.
        If LogFormPrepare() Then Exit Sub

        'Create the new form
        Dim tmpForm As New FormSecond(myFormMain)

        tmpForm.BuildForm(Localization.PrimaryStrings.Text305)
    End Sub

#End Region

#Region " LOAD INIT "

    Public Sub LoadLog(ByVal sForm As FormSecond)
        'Setting properties
        FormLogView = sForm
        ' Rows are copied in before DisplayLogArray, so the status label reflects the filled list.
        LogSetProperties()
        DisplayLogArray()
        'Show the form
        sForm.Show()
    End Sub

    Private Sub LogSetProperties()
        Dim tmpItem As myListViewItem

        'Begin Updating and Adding: myListView
        Try
            FormLogView.myListView1.BeginUpdate()
            ' Locked because worker threads may still be appending to LogArrayList while the
            ' window is being filled.
            SyncLock LogArrayList
                For Each tmpItem In LogArrayList
                    If tmpItem IsNot Nothing Then
                        FormLogView.myListView1.Items.Add(tmpItem)
                    End If
                Next
            End SyncLock
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            'End Updating: myListView
            FormLogView.myListView1.EndUpdate()
        End Try

    End Sub

    Private Sub DisplayLogArray()
        Localization.Helpers.GridHelpers.ToolStrip(FormLogView.myListView1, FormLogView.myToolStripStatusLabel1)
    End Sub

#End Region

#End Region

#Region " TOOLSTRIP BUTTONS "

    Public Sub Buttons(ByVal sButton As myButton)
        ' One button both starts and stops the search: StartSearching and StopSearching swap its
        ' caption, so the caption decides which action runs.
        Select Case sButton.Text

            Case Localization.InterfaceStrings2.strFrInterfaceSearchComputers
                StartSearch()

            Case Localization.InterfaceStrings2.strFrInterfaceStop
                StopSearch()

        End Select
    End Sub

    Private Sub StopSearch()
        StopSearching()
    End Sub

#End Region

#Region " START SEARCH "

    ''' <summary>
    ''' The order matters: the caption must already read Stop before BeginUserSearch runs, or
    ''' ThreadStoppingRun refuses to start the timer. Only one of StartWithExistingList and
    ''' GetNewThread acts, chosen by whether ThreadGetArrayList is already set.
    ''' </summary>
    Private Sub StartSearch()
        ' FindIsADUCValid must run first because it sets SearchName, which IsNotFindCurrentUser
        ' reads, and rewrites the textbox to the resolved name.
        If Not FindIsADUCValid() Then Exit Sub
        If IsNotFindCurrentUser() Then Exit Sub

        'Get the naming object
        GetSearchname()

        ' With myCheckBox2 checked, the log is emptied so it only holds the computers of this
        ' search.
        DisableFindOptions()

        'prepares everything to search
        StartSearching()
        'enabled the WAIT CURSOR, and starts searching
        StartStartThreadFindList()
        'Uses the list already retrieved
        StartWithExistingList()
        'Starts a thread
        GetNewThread()
    End Sub
    Private Sub GetSearchname()
        ThreadUsername = myFormMain.myTextbox1.Text
    End Sub
    Private Sub DisableFindOptions()
        If myFormMain.myCheckBox2.Checked = False Then
            Exit Sub
        End If

        SyncLock LogArrayList
            LogArrayList.Clear()
        End SyncLock
    End Sub
    Private Sub StartStartThreadFindList()
        ' Only the first search, when no computer list exists yet, shows the loading group box and
        ' disables the button; later searches skip this.
        If (ThreadGetArrayList IsNot Nothing) Then Exit Sub

        ThreadFindingList(True)
        IsLoad = True
        myFormMain.myButton1.Enabled = False
        myFormMain.IsWait = True
    End Sub
    Private Sub ThreadFindingList(ByVal bstatus As Boolean)
        'Swap the group boxes while the list is being found
        If myFormMain.myGroupBox2 Is Nothing Then Exit Sub
        ' myGroupBox2 is shown and myGroupBox1 hidden while loading; FormNoLoadState calls this
        ' with False to swap them back.
        myFormMain.myGroupBox2.Visible = bstatus
        myFormMain.myGroupBox1.Visible = Not bstatus
        myFormMain.Refresh()
    End Sub


    Private Sub StartWithExistingList()
        If ThreadGetArrayList Is Nothing Then Exit Sub

        BeginUserSearch()
    End Sub

#End Region

#Region " THREAD GET ARRARYLIST "

    Private Sub GetNewThread()
        Try
            ' The list is fetched at most once per instance and kept for later searches.
            If ThreadGetArrayList IsNot Nothing Then Exit Sub

            'Create the thread that retrieves the list
            Dim FSAllThreads As New AllThreads(myFormMain, AddressOf ArrarListIsCreated)
            FSAllThreads.Start()
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread started by GetNewThread. The Finally hands the list back even
    ''' after an error, so BeginUserSearch can end the search when it is Nothing.
    ''' </summary>
    Public Sub RunThreadFind(ByVal FSAllThreads As AllThreads)
        'Wait for a responce
        Try
            ThreadGetArrayList = New ThreadGetArray(myFormMain).GetArray
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            FSAllThreads.NotifyUIarrItems(ThreadGetArrayList)
        End Try

    End Sub

    ''' <summary>
    ''' Runs after RunThreadFind has finished; undoes the loading state set in
    ''' StartStartThreadFindList before the search itself begins.
    ''' </summary>
    Private Sub ArrarListIsCreated(ByVal arrItems As System.Collections.ArrayList)

        'Sub: Called after arraylist is retrieved and 'RunThreadFind' has completed
        FormNoLoadState()
        'Start searching the computers
        BeginUserSearch()
    End Sub

    Private Sub FormNoLoadState()
        IsLoad = False
        myFormMain.IsWait = False
        myFormMain.StopWait()

        myFormMain.myButton1.Enabled = True
        myFormMain.CurSet(False)

        ThreadFindingList(False)
    End Sub

#End Region

#Region " TIMER STARTS "

    ''' <summary>
    ''' Start the timer
    ''' </summary>
    Private Sub BeginUserSearch()
        ' A Nothing or empty list, for example after retrieval failed, stops the search here and
        ' puts back the search caption.
        If ThreadGetArrayListNotSet() Then Exit Sub

        NewsThreadingClear()
        NewReportThreadView()
        StartFindingUserAcross()

    End Sub
    Private Sub NewsThreadingClear()
        'If user centric found then begin with fresh array
        If myFormMain.myCheckBox2.Checked = False Then
            Exit Sub
        End If

        ' Resets the cursor so ticks start again from the first item, and clears every item's
        ' earlier result so all computers are queried afresh.
        CurrentThreadItem = Nothing


        Dim ThreadItem As AddRemoteThreadItem
        For Each ThreadItem In ThreadGetArrayList
            ThreadItem.Clear()
        Next

    End Sub
    ''' <summary>
    ''' Without the fresh start, earlier results are reused: with 5 of 8 items handled, the count
    ''' starts at 5 and only the other 3 go to workers.
    ''' </summary>
    Private Sub NewReportThreadView()
        Dim ThreadItem As AddRemoteThreadItem
        ' Computers handled in an earlier search are counted again, because StartSearching reset
        ' ComputerCount to 0. Each is compared again with this search's name; SetIdenticalUsername
        ' only sets the flag, so the earlier search's result is cleared first.
        For Each ThreadItem In ThreadGetArrayList
            If ThreadItem.IsHandled Then
                ThreadItem.IsIdenticalUsername = False
                ThreadItem.SetIdenticalUsername(ThreadUsername)
                ReturnUserOnline(ThreadItem)
            End If
        Next
    End Sub
    Private Sub StartFindingUserAcross()
        ' If NewReportThreadView already counted every computer, IncrementAndStop has put back the
        ' search caption, so no timer is started.
        If ThreadStoppingRun() Then Exit Sub
        StartTimer()
    End Sub


    Private Sub DisplayComputerCount()
        myFormMain.myLabel2.Text = Localization.InterfaceStrings2.strFrInterfaceNumberComputersScanned(ComputerCount.ToString(), ThreadGetArrayList.Count.ToString(), myFormMain.myTextbox1.Text)
        myFormMain.myLabel2.Refresh()
    End Sub

    Private Sub DisplayToolStripStatus()
        Localization.Helpers.GridHelpers.ToolStrip(myFormMain.myListView1, myFormMain.myToolStripStatusLabel1)
    End Sub

    Private Sub StartSearching()
        myFormMain.myLabel2.Text = String.Empty
        ComputerCount = 0
        myFormMain.myListView1.Items.Clear()
        myFormMain.myProgressBar1.Value = 0
        myFormMain.myProgressBar1.Visible = True
        ' The Stop caption marks the search as running, both for ThreadStoppingRun and for
        ' Buttons.
        myFormMain.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        myFormMain.Refresh()
    End Sub

    Private Sub StopSearching()
        myFormMain.myProgressBar1.Value = 0
        myFormMain.myProgressBar1.Visible = False
        myFormMain.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceSearchComputers
        ' Replaces the scanned-count text with a result line based on how many rows were found.
        ChangeHeading()
        StopTimer()
        myFormMain.Refresh()
    End Sub


#Region " CHANGE HEADING "

    ''' <summary>
    ''' Changes the heading to the correct number of objects found
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeHeading()
        ' With no rows found, the message also gives the size of the computer list, or 0 when no
        ' list was built; one row and several rows use the singular and plural texts.
        If myFormMain.myListView1.Items.Count = 0 Then
            myFormMain.myLabel2.Text = Localization.InterfaceStrings2.strFrInterfaceisnotloggedontoanycomputer(myFormMain.myTextbox1.Text, If(ThreadGetArrayList Is Nothing, 0, ThreadGetArrayList.Count).ToString())
        ElseIf myFormMain.myListView1.Items.Count = 1 Then
            myFormMain.myLabel2.Text = Localization.InterfaceStrings2.strFrInterfaceloggedontothefollowingcomputer(myFormMain.myTextbox1.Text)
        Else
            myFormMain.myLabel2.Text = Localization.InterfaceStrings2.strFrInterfaceloggedontothefollowingcomputers(myFormMain.myTextbox1.Text)
        End If
    End Sub

#End Region

#Region " STOP TIMER "

    Private Sub StopTimer()
        ' myTimer1 exists only after StartTimer has run at least once.
        If myFormMain.myTimer1 Is Nothing Then Exit Sub

        myFormMain.myTimer1.StopNow()
    End Sub

#End Region

#End Region

#Region " TIMER "

    Public Sub StartTimer()
        myFormMain.TimerInterval = Localization.Helpers.Delimiters.SettingThreadFireTime
        ' Each search gets a new timer object in myTimer1.
        myFormMain.myTimer1 = New myTimer(myFormMain)
        myFormMain.myTimer1.Start()
    End Sub

    ''' <summary>
    ''' Each guard returns without moving the cursor, so a tick paused by the thread limit retries
    ''' the same step on the next tick.
    ''' </summary>
    Public Sub TimerTick()
        'Cancel: the search is complete
        If TimerNowInValid() Then Exit Sub
        'Pause: Too many threads currently in system
        If CanNotCreateThread() Then Exit Sub
        ' Once the last item has been reached, no further workers start; the search ends in
        ' IncrementAndStop when the remaining results are counted.
        If IsLastItemInArray() Then Exit Sub

        If viewingTimer_Tick Then Exit Sub

        viewingTimer_Tick = True
        FindNextComputer()
        viewingTimer_Tick = False
    End Sub
    Private Function IsLastItemInArray() As Boolean
        If CurrentThreadItem Is Nothing Then Exit Function
        If CurrentThreadItem.IsLastItem = False Then Exit Function

        Return True
    End Function
    Private Sub FindNextComputer()
        Try
            ' Items already handled or already in a worker are refused by GetNextThread, but they
            ' still become the cursor.
            NextThreadItem = New ThreadNextItem().GetItem(CurrentThreadItem, ThreadGetArrayList)
            If GetNextThread() = False Then Exit Sub
            Dim FSAllThreads As New AllThreads(myFormMain, AddressOf ProcessDelegate, NextThreadItem)
            FSAllThreads.Start()

        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            ' Advances the cursor even when no worker was started or an error occurred, so one bad
            ' item cannot stall the ticks.
            CurrentThreadItem = NextThreadItem
        End Try
    End Sub
    Private Function GetNextThread() As Boolean
        If NextThreadItem Is Nothing Then Exit Function
        If NextThreadItem.IsHandled Then Exit Function
        If NextThreadItem.IsInThread Then Exit Function

        ' Set before the worker starts so no second worker is sent for this item; ReturnUserOnline
        ' clears it.
        NextThreadItem.IsInThread = True

        Return True
    End Function

#End Region

#Region " HANDLE THREAD "

    ''' <summary>
    ''' Runs on a worker thread: reads the computer's logged-on username, compares it with
    ''' ThreadUsername and logs the row. The Finally passes the item back even on failure, so it
    ''' still gets counted.
    ''' </summary>
    Public Sub RunThread(ByVal sThreadItem As AddRemoteThreadItem, ByVal FSAllThreads As AllThreads)
        Try
            If sThreadItem Is Nothing Then Exit Sub

            sThreadItem.GetUsername()

            sThreadItem.SetIdenticalUsername(ThreadUsername)
            AddRemoteThreadItemToList(sThreadItem)

        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)

        End Try
    End Sub
    Private Sub AddRemoteThreadItemToList(ByVal sThreadItem As AddRemoteThreadItem)
        ' HasNotBeenAdded sets HasBeenAdded on first use, so later calls for the same item skip
        ' logging.
        If Not HasNotBeenAdded(sThreadItem) Then Exit Sub

        ' The log row is a stripped clone of the computer's row, with connection and username
        ' columns added.
        sThreadItem.LogItem = sThreadItem.lItem.CloneAndStrip
        sThreadItem.LogItem.SubItems.Add(New mySubItem(sThreadItem.Connection, New AddProp(Localization.LocalizedStrings.strFrConnection)))
        sThreadItem.LogItem.SubItems.Add(New mySubItem(sThreadItem.Username, New AddProp(Localization.WmiLabels.strFrUserName)))
        SyncLock LogArrayList
            LogArrayList.Add(sThreadItem.LogItem)
        End SyncLock

    End Sub
    ''' <summary>
    ''' Receives the item from the worker; the output is written in the Finally even if counting
    ''' failed.
    ''' </summary>
    Public Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            If sThreadItem Is Nothing Then Exit Sub

            'Return the user online
            ReturnUserOnline(sThreadItem)

        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            Dim WriteItems As New WriteOutput
            WriteItems.WriteArrayToBox()
        End Try

    End Sub


    Private Sub ReturnUserOnline(ByVal sitem As AddRemoteThreadItem)
        Try
            ' A closed, disposed or interrupted form, or a stopped search, skips the counting, but
            ' the Finally still marks the item handled.
            If ThreadCanRun() = False Then Exit Sub
            If ThreadStoppingRun() = True Then Exit Sub

            'Add Computer Name to Online Listbox
            BuildFoundList(sitem)
            IncrementAndProgress()
            DisplayComputerCount()
            DisplayToolStripStatus()
            IncrementAndStop()

        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        Finally
            ' Set in every case so GetNextThread never sends this item again, and
            ' NewReportThreadView recounts it in later searches.
            sitem.IsInThread = False
            sitem.IsHandled = True
        End Try
    End Sub
    Private Sub BuildFoundList(ByVal sitem As AddRemoteThreadItem)
        If TimerNowInValid() Then Exit Sub
        ' Only matching computers are added to the found list, yet every item is still counted.
        If sitem.IsIdenticalUsername = False Then Exit Sub

        Dim lvAdd As New ADListView(sitem.lItem.AdsPath, myFormMain.myListView1)
        lvAdd.AddItem()
    End Sub
    Private Sub IncrementAndProgress()
        ComputerCount += 1
        ' Percentage of the list counted: with 1 of 3 computers, 1/3*100 is 33.3 and CInt gives
        ' 33; the last item gives 100.
        myFormMain.myProgressBar1.Value = CInt((ComputerCount / ThreadGetArrayList.Count) * 100)
        myFormMain.myProgressBar1.Refresh()
    End Sub
    Private Sub IncrementAndStop()
        ' Or evaluates both sides, so TimerNowInValid runs for every result and stops the timer as
        ' soon as a match is listed with myCheckBox1 checked.
        If (ComputerCount = ThreadGetArrayList.Count) Or TimerNowInValid() Then
            StopSearching()
        End If
    End Sub
#End Region

#Region " INVALID "

    Private Function FindIsADUCValid() As Boolean
        ' An empty name returns False, and StartSearch then does nothing.
        If (myFormMain.myTextbox1.Text.Length = 0) Then Exit Function

        SearchName = New Naming(myFormMain.myTextbox1.Text, True, False)

        If (SearchName.ReturnItem Is Nothing) Then Exit Function
        ' Later labels and ThreadUsername use this resolved domain-qualified name, not what was
        ' typed.
        myFormMain.myTextbox1.Text = SearchName.ReturnDomainNamePlusSamAccountName

        Return True
    End Function


    Private Function IsNotFindCurrentUser() As Boolean
        ' Returns True, after a message, only when the resolved object is not a user.
        Dim UserFound As Boolean = SearchName.ReturnItem().IsUser
        If (Not (UserFound)) Then
            Dim msgAsk As New MessageAsker(myFormMain)
            msgAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceisnotauser(myFormMain.myTextbox1.Text), Localization.InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function

    Private Function ThreadGetArrayListNotSet() As Boolean
        ' A missing or empty computer list ends the search at once.
        If ThreadGetArrayList IsNot Nothing AndAlso ThreadGetArrayList.Count <> 0 Then Exit Function

        DisplayToolStripStatus()
        StopSearching()
        Return True
    End Function

    Private Function TimerNowInValid() As Boolean
        'Return: True if cancel, else False
        If myFormMain.myCheckBox1.Checked = False Then Exit Function

        ' With myCheckBox1 checked, the search stops once one computer is listed; with no rows
        ' listed it keeps going.
        If myFormMain.myListView1.Items.Count = 0 Then Exit Function
        myFormMain.myTimer1.StopNow()
        Return True
    End Function

    Private Function CanNotCreateThread() As Boolean
        'Running too many threads
        If System.Diagnostics.Process.GetCurrentProcess.Threads.Count < Localization.Helpers.Delimiters.SettingThreadMax Then Exit Function
        Return True
    End Function

    Private Function LastItem(ByVal sitem As AddRemoteThreadItem) As Boolean
        If sitem IsNot Nothing Then Exit Function
        myFormMain.myTimer1.StopNow()
        Return True
    End Function
    Private Function ThreadStoppingRun() As Boolean
        ' Any caption other than the stop text counts as stopped.
        If myFormMain.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop Then Exit Function
        Return True
    End Function

    Private Function ThreadCanRun() As Boolean
        'Main Form has been closed
        If myFormMain Is Nothing Then Exit Function
        If myFormMain.IsDisposed Then Exit Function

        'User wishes to stop the search
        If myFormMain.IsInterrupted Then Exit Function

        Return True
    End Function
    Private Function LogFormPrepare() As Boolean
        ' Returns False when there is no window or it was disposed, so OpenLog builds a new one.
        If FormLogView Is Nothing Then Exit Function
        If FormLogView.IsDisposed = True Then Exit Function
        If FormLogView.WindowState = FormWindowState.Minimized Then
            FormLogView.WindowState = FormWindowState.Normal
        End If

        'Form is already open so don't load it again!!
        Return True
    End Function
    Private Function HasNotBeenAdded(ByVal sitem As AddRemoteThreadItem) As Boolean
        If sitem.HasBeenAdded Then Exit Function
        sitem.HasBeenAdded = True
        Return True
    End Function

#End Region

End Class
End Namespace

' Applies a remote-desktop service action (distribute, change or remove, chosen by the form type)
' to each item that a domain read returns. Run resets the form, fetches the item list once and
' replays items already handled. It then starts a timer whose ticks claim the next unhandled item
' and pass it to an AllThreads worker. RunThread does the work for one item, and
' AllThreadFinishWork writes its rows, marks it handled and counts progress; when the count
' reaches the list size the form stops and RDTimerEndFinish waits for busy items. handledCount,
' headItem and each item's IsInThread and IsHandled flags are the state that ticks and workers
' share.
Imports Localization

Namespace AducPlus
Public Class FormRemoteDesktopDistribute
    Public Form As FormSecond
    Public PushProps As New SFRdpServiceProps
    ''' <summary>
    ''' ListReadDomain fills this once and it is kept across runs, so a second Run reuses the same
    ''' items and their handled flags instead of reading the domain again.
    ''' </summary>
    Public ArrThreadItems As ArrayList
    ''' <summary>
    ''' Counts the items WriteHandled has written in the current run; FormStarter zeroes it and
    ''' ProgressEnd compares it with ArrThreadItems.Count to detect the end of the run.
    ''' </summary>
    Private handledCount As Integer
    Private isInTick As Boolean
    ''' <summary>
    ''' Cursor for the last item a tick looked at. ThreadNextItem reads it to pick the following
    ''' item, and a Nothing value lets ErCheckNextItem pass the tick through.
    ''' </summary>
    Private headItem As AddRemoteThreadItem
    Private nextItem As AddRemoteThreadItem
    ''' <summary>
    ''' FormStopped starts this; it polls from a timer thread until no item is in a worker, then
    ''' runs Finish on the UI thread.
    ''' </summary>
    Private RDTimerEndFinish As New RDPdistributeFinish(Me)
    Public Sub New(sForm As FormSecond)
        Form = sForm
        Form.Owner = Nothing
    End Sub

    ''' <summary>
    ''' Rebuilds only the service list (myListView1) from items already handled; the info list, the
    ''' counters and the progress bar are left as they are.
    ''' </summary>
    Public Sub RegenerateItems()
        If ArrThreadItems Is Nothing Then Return
        Form.myListView1.Items.Clear()
        Dim ThrItem As AddRemoteThreadItem
        For Each ThrItem In ArrThreadItems
            If ThrItem.IsHandled Then WriteListviewItem(ThrItem)
        Next
    End Sub

    ''' <summary>
    ''' Dispatches on the button's current caption, so the same button runs or stops depending on
    ''' the text that FormStarter or FormStopped last set on myButton1.
    ''' </summary>
    Public Sub Buttons(sButton As myButton)
        Select Case sButton.Text
            Case InterfaceStrings2.strFrInterfaceStop
                StopManipulation()
            Case InterfaceStrings2.strFrInterfaceRun
                RunMainSub()
            Case InterfaceStrings2.strFrInterfaceServiceSettings
                Dim frmSec As New FormSecond(Form)
                frmSec.BuildForm(PrimaryStrings.Text331)
        End Select
    End Sub
    ''' <summary>
    ''' Button is STOP
    ''' </summary>
    Private Sub StopManipulation()
        FormStopped()
    End Sub

    ''' <summary>
    ''' Button is RUN
    ''' </summary>
    Private Sub RunMainSub()
        ' Only a True result blocks the run, and the check shows its own message.
        If ErCheckUsersComputersSubnets() Then Return
        DoRun()
    End Sub
    ''' <summary>
    ''' Order matters here. FormStarter zeroes handledCount and clears both lists before RunHandled
    ''' writes the replayed items back, and ListReadDomain must fill ArrThreadItems before
    ''' FetchDomainEnd counts it.
    ''' </summary>
    Public Sub DoRun()
        FormStarter()
        ListReadDomain()
        FetchDomainEnd()
    End Sub
    Private Sub ListReadDomain()
        ' Returns early on later runs, so the domain is read only the first time; groupbox2 is
        ' shown in place of groupbox1 for the length of the read.
        If ArrThreadItems IsNot Nothing Then Return
        Form.myGroupBox1.Visible = False
        Form.myGroupBox2.Visible = True
        Form.Refresh()
        ArrThreadItems = New ThreadGetArray(Form).GetArray()
        Form.myGroupBox1.Visible = True
        Form.myGroupBox2.Visible = False
        Form.Refresh()
    End Sub
    Private Sub FetchDomainEnd()
        ' With an empty list the run ends at once, and only the status line is written.
        If ErCheckArrThreadItemsIsEmpty() Then Return
        StateIsDifferent()
        RunHandled()
        ' When every item is already handled, RunHandled has pushed handledCount up to the list
        ' size and ProgressEnd has already stopped the form, so no timer is started.
        If handledCount = ArrThreadItems.Count Then Return
        StartTimer()
    End Sub
    ''' <summary>
    ''' Acts only in change mode when the settings changed: each item gets Clear() and headItem goes
    ''' back to Nothing, which ErCheckNextItem treats as not yet at the last item.
    ''' </summary>
    Private Sub StateIsDifferent()
        If Not Form.FormType.TypeIsRemoteDesktopAndChangeServices Then Return
        If Not PushProps.HasChanged Then Return
        headItem = Nothing
        Dim ThrItem As AddRemoteThreadItem
        For Each ThrItem In ArrThreadItems
            ThrItem.Clear()
        Next
    End Sub
    ''' <summary>
    ''' Replays items finished earlier through WriteHandled, which also advances handledCount and
    ''' the progress bar for each one.
    ''' </summary>
    Public Sub RunHandled()
        If ArrThreadItems Is Nothing Then Return
        Dim ThrItem As AddRemoteThreadItem
        For Each ThrItem In ArrThreadItems
            If ThrItem.IsHandled Then WriteHandled(ThrItem)
        Next
    End Sub
    Private Sub FormStarter()
        handledCount = 0
        ' myButton3 stays disabled while a run is active; FormStopped enables it again.
        Form.myButton3.Enabled = False
        Form.myListView1.Items.Clear()
        Form.myListView2.Items.Clear()
        Form.myProgressBar1.Value = 0
        Form.myProgressBar1.Visible = True
        ' This caption change is what sends the next click on this button to StopManipulation in
        ' Buttons.
        Form.myButton1.Text = InterfaceStrings2.strFrInterfaceStop
        Form.Refresh()
    End Sub
    Private Sub WriteStatusLine()
        Helpers.ToPageHelper.ToolStrip(Form.myListView1, Form.myToolStripStatusLabel1)
    End Sub
    Private Sub FormStopped()
        Form.myButton3.Enabled = True
        Form.myProgressBar1.Value = 0
        Form.myProgressBar1.Visible = False
        Form.myButton1.Text = InterfaceStrings2.strFrInterfaceRun
        StopTimer()
        ' Started both on completion and on a manual Stop, so items still in a worker are waited
        ' for before Finish runs.
        RDTimerEndFinish.Start()
        Form.Refresh()
    End Sub
    Private Sub StopTimer()
        ' Only StartTimer creates myTimer1, so it can be Nothing when Stop is pressed before any
        ' timer ran or when the list was empty.
        If Form.myTimer1 Is Nothing Then Return
        Form.myTimer1.StopNow()
    End Sub
    Public Sub StartTimer()
        Form.TimerInterval = Helpers.AppHelper.SettingThreadFireTime
        Form.myTimer1 = New myTimer(Form)
        Form.myTimer1.Start()
    End Sub
    ''' <summary>
    ''' Each tick starts at most one worker. It does nothing when the process already has
    ''' ProcessNames.MaxThreadCount threads, when the cursor sits on the last item, or when an
    ''' earlier tick is still inside DoNextItem.
    ''' </summary>
    Public Sub TimerTick()
        If ErCheckThreadCount() Then Return
        If ErCheckNextItem() Then Return
        If isInTick Then Return
        isInTick = True
        DoNextItem()
        isInTick = False
    End Sub
    Private Function ErCheckNextItem() As Boolean
        ' A Nothing cursor, on a new run or after StateIsDifferent, returns False and lets the
        ' tick go ahead.
        If headItem Is Nothing Then Exit Function
        If headItem.IsLastItem Then Return True
    End Function
    Private Sub DoNextItem()
        Try
            nextItem = New ThreadNextItem().GetItem(headItem, ArrThreadItems)
            ' ErCheckNexItem returns True only for an item that is free to run. It claims that
            ' item by setting IsInThread before the worker starts, so a later tick cannot start
            ' the same item twice.
            If Not ErCheckNexItem() Then
                Exit Sub
            End If
            Dim allThr As New AllThreads(Form,
                                         AddressOf AllThreadFinishWork,
                                         nextItem)
            allThr.Start()

        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        Finally
            ' The cursor advances even when the item was skipped or an exception was thrown, so
            ' one bad item does not stall the walk.
            headItem = nextItem
        End Try
    End Sub
    Private Function ErCheckNexItem() As Boolean
        If nextItem Is Nothing Then Exit Function
        If nextItem.IsHandled Then Exit Function
        If nextItem.IsInThread Then Exit Function
        nextItem.IsInThread = True
        Return True
    End Function
    ''' <summary>
    ''' Runs the work for one item. Items without a WMI connection are skipped and their message is
    ''' left unchanged, and the Finally notifies FSAllThreads on every path, including skip and
    ''' error.
    ''' </summary>
    Public Sub RunThread(sThreadItem As AddRemoteThreadItem, FSAllThreads As AllThreads)
        Try
            If sThreadItem Is Nothing Then Return
            If ErCheckInfo(sThreadItem) Then Return
            DoItem(sThreadItem)
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        Finally
            FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)
        End Try
    End Sub
    Private Sub DoItem(sThreadItem As AddRemoteThreadItem)
        ' Select Case True takes the first form type that is True, so one handler runs, or none if
        ' the type is none of the three.
        Select Case True
            Case (Form.FormType.TypeIsRemoteDesktopAndDistributeServices)
                Dim rdpHand As New RDPthreadDistribute(sThreadItem, PushProps)
                rdpHand.RunThread()
            Case (Form.FormType.TypeIsRemoteDesktopAndChangeServices)
                Dim rdpHand As New RDPthreadChange(sThreadItem, PushProps)
                rdpHand.RunThread()
            Case (Form.FormType.TypeIsRemoteDesktopAndRemoveServices)
                Dim rdpHand As New RDPthreadRemove(sThreadItem, PushProps)
                rdpHand.RunThread()
        End Select
    End Sub
    ''' <summary>
    ''' Callback handed to AllThreads; WriteArrayToBox in the Finally runs even when writing the
    ''' rows fails.
    ''' </summary>
    Private Sub AllThreadFinishWork(sThreadItem As AddRemoteThreadItem)
        Try
            If sThreadItem Is Nothing Then Return
            WriteHandled(sThreadItem)
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        Finally
            Dim wo As New WriteOutput()
            wo.WriteArrayToBox()
        End Try
    End Sub
    ''' <summary>
    ''' Rows, progress and the status line are written only when ErCheckFormIsStopped returns True,
    ''' that is, while the form is alive and not interrupted.
    ''' </summary>
    Private Sub WriteHandled(sThreadItem As AddRemoteThreadItem)
        Try

            If Not ErCheckFormIsStopped() Then Return
            ListviewStop(Form.myListView1)
            ListviewStop(Form.myListView2)
            WriteListviewItem(sThreadItem)
            WriteInfoBoxItem(sThreadItem)
            ProgressAdd()
            WriteStatusLine()
            ProgressEnd()

        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        Finally
            ListviewStart(Form.myListView1)
            ListviewStart(Form.myListView2)
            ' These flags are set on every path, even when the form is gone, so
            ' RDPdistributeFinish sees the item leave its worker and no tick claims it again.
            sThreadItem.IsInThread = False
            sThreadItem.IsHandled = True
        End Try
    End Sub
    Private Sub ListviewStop(sListview As myListView)
        If sListview Is Nothing Then Return
        sListview.BeginUpdate()
    End Sub
    Private Sub ListviewStart(sListview As myListView)
        If sListview Is Nothing Then Return
        sListview.EndUpdate()
    End Sub
    Private Sub WriteListviewItem(sThreadItem As AddRemoteThreadItem)
        If sThreadItem.ServiceItem Is Nothing Then Return
        WriteServiceDistributed(sThreadItem)
        WriteServiceChanged(sThreadItem)
    End Sub
    Private Sub WriteServiceDistributed(sThreadItem As AddRemoteThreadItem)
        ' The variants with the terminator exist because WriteInfoBoxItem runs after this and
        ' FoldMessage appends Separators.MessageEnd to the item's Message, so a later
        ' RegenerateItems or RunHandled sees the suffixed text.
        If Not Form.FormType.TypeIsRemoteDesktopAndDistributeServices Then Exit Sub
        ' Only the two successful install messages add a service row. The match is exact against
        ' the localized strings, with or without the appended terminator.
        If Not (sThreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsInstalled Or
                sThreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsInstalled & Separators.MessageEnd Or
                sThreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsAlreadyInstalled Or
                sThreadItem.Message = InterfaceStrings.strFrInterfaceServiceIsAlreadyInstalled & Separators.MessageEnd) Then Exit Sub
        Dim objShow As New WMIshow(sThreadItem.ServiceItem.CloneAndStrip)
        objShow.AddItem(Form.myListView1)
    End Sub
    Private Sub WriteServiceChanged(sThreadItem As AddRemoteThreadItem)
        If Not Form.FormType.TypeIsRemoteDesktopAndChangeServices Then Exit Sub
        ' The not-installed message is the one RDPthreadChange sets when an item has no service;
        ' every other change outcome gets a row.
        If sThreadItem.Message = InterfaceStrings.strFrInterfacestheserviceisnotinstalledshort Then Exit Sub
        Dim objShow As New WMIshow(sThreadItem.ServiceItem.CloneAndStrip)
        objShow.AddItem(Form.myListView1)
    End Sub
    Private Sub WriteInfoBoxItem(sThreadItem As AddRemoteThreadItem)
        ' The row is a stripped clone of the item's own row, with the connection and the folded
        ' message appended as two more columns.
        Dim newlistItem As myListViewItem = sThreadItem.lItem.CloneAndStrip
        ' FoldMessage runs before the message is copied into the row, so the row shows the
        ' terminated text.
        FoldMessage(sThreadItem)
        FoldDisplayNameComputer(newlistItem, sThreadItem)
        AddAttrs(newlistItem)
        AddListViewItem(newlistItem)
    End Sub
    Private Sub FoldMessage(sThreadItem As AddRemoteThreadItem)
        ' Either terminator counts as already folded, so writing the same item again never stacks
        ' terminators.
        If sThreadItem.Message.EndsWith(Separators.MessageEndAlt) Then Exit Sub
        If sThreadItem.Message.EndsWith(Separators.MessageEnd) Then Exit Sub
        sThreadItem.Message = sThreadItem.Message & Separators.MessageEnd
    End Sub
    Private Sub FoldDisplayNameComputer(sListItem As myListViewItem, sThreadItem As AddRemoteThreadItem)
        sListItem.SubItems.Add(New mySubItem(sThreadItem.Connection))
        sListItem.SubItems.Add(New mySubItem(sThreadItem.Message))
    End Sub
    Private Sub AddAttrs(sListItem As myListViewItem)
        If Form.myListView2.Columns.Count = 3 Then Exit Sub
        Dim lstView As New ADListView(sListItem, Form.myListView2)
        lstView.AddAttrs()
    End Sub
    Private Sub AddListViewItem(sListItem As myListViewItem)
        Form.myListView2.Items.Add(sListItem)
    End Sub
    Private Sub ProgressAdd()
        handledCount += 1
        ' Percentage of items written. For example, 3 of 8 gives 37.5, which CInt rounds to 38;
        ' when handledCount equals Count the value is exactly 100.
        Form.myProgressBar1.Value = CInt((handledCount / ArrThreadItems.Count) * 100)
        Form.myProgressBar1.Refresh()
    End Sub
    Private Sub ProgressEnd()
        ' Reaching the list size within the run is what ends it on its own; FormStopped then stops
        ' the tick timer.
        If handledCount <> ArrThreadItems.Count Then Exit Sub
        FormStopped()
    End Sub
    Private Function ErCheckUsersComputersSubnets() As Boolean
        ' Remove mode skips this check. For the other modes, Run is blocked with a message until
        ' at least one of Users, Computers or Subnets is non-empty.
        If Form.FormType.TypeIsRemoteDesktopAndRemoveServices Then Exit Function
        If PushProps.Users = String.Empty And PushProps.Computers = String.Empty And PushProps.Subnets = String.Empty Then
            Dim ask As New MessageAsker(Form)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceEnterAtLeastOneSecOption, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    Private Function ErCheckArrThreadItemsIsEmpty() As Boolean
        If ArrThreadItems.Count = 0 Then
            WriteStatusLine()
            FormStopped()
            Return True
        End If
    End Function
    Private Function ErCheckThreadCount() As Boolean
        ' The thread count of the whole process acts as the throttle: while it is at or above
        ' ProcessNames.MaxThreadCount, ticks start no new worker.
        If Process.GetCurrentProcess().Threads.Count >= ProcessNames.MaxThreadCount Then Return True
    End Function
    Private Function ErCheckInfo(sThreadItem As AddRemoteThreadItem) As Boolean
        ' Items whose Checker reports no WMI connection keep whatever message they already had.
        If Not sThreadItem.Checker.IsWmiConnected Then Return True
    End Function
    ''' <summary>
    ''' Returns True when the form is usable, meaning present, not disposed and not interrupted,
    ''' which is when WriteHandled may touch it.
    ''' </summary>
    Private Function ErCheckFormIsStopped() As Boolean
        If Form Is Nothing Then Exit Function
        If Form.IsDisposed Then Exit Function
        If Form.IsInterrupted Then Exit Function
        Return True
    End Function
End Class
End Namespace

' Looks up which user is logged on to each computer in a list and shows one row per computer in
' the second form. The first Get fetches the computer list through AllThreads, RunThreadFind and
' DoFinishGet, and caches it in ThreadArrItems. Later Gets reuse that cache. StartTimer then
' starts a myTimer, and on each TimerTick the next item is picked and an AllThreads run is started
' for it. RunThread does the WMI check and the user name lookup, and ProcessDelegate is the
' callback that shows the item. PrepareUiThread adds the row, advances the counter and ends the
' run when every item is shown. The button text Stop marks a run as active.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Threading
Imports System.Management
Imports Localization

#End Region

Namespace AducPlus
    Public Class FormCurrentUsers

#Region "Variables"

        ''' <summary>
        ''' Public flag that is True from PrepareVariables until PrepareWaitVariables, that is,
        ''' while the computer list is being fetched.
        ''' </summary>
        Public IsLoad As Boolean

        Private frCur As FormSecond

        ''' <summary>
        ''' Cached items for all computers. It is Nothing until the first fetch reports, and once
        ''' set, later Gets skip the fetch and reuse these items.
        ''' </summary>
        Private ThreadArrItems As ArrayList
        ''' <summary>
        ''' Number of items shown in the current run. It is compared with ThreadArrItems.Count to
        ''' drive the progress bar and to detect the end of the run.
        ''' </summary>
        Private ThreadCounter As Integer
        ''' <summary>
        ''' Guards TimerTick against reentry while ProcessThread is still choosing and starting an
        ''' item.
        ''' </summary>
        Private IsRunning As Boolean
        ''' <summary>
        ''' Cursor over ThreadArrItems: the item last picked by ProcessThread, passed to
        ''' ThreadNextItem to find the following one.
        ''' </summary>
        Private ThreadItem As AddRemoteThreadItem
        Private NextThreadItem As AddRemoteThreadItem

#End Region

#Region "Constructor"

        Public Sub New(ByVal sForm As FormSecond)
            frCur = sForm
        End Sub

#End Region

#Region "Buttons"

        ''' <summary>
        ''' Dispatches on the button's current text, so the same button starts a run while it reads
        ''' Get and stops it while it reads Stop. Any other text does nothing.
        ''' </summary>
        Public Sub Buttons(ByVal sButton As myButton)
            Select Case sButton.Text
                Case InterfaceStrings2.strFrInterfaceStop
                    Stopp()
                Case InterfaceStrings2.strFrInterfaceGet
                    [Get]()
            End Select
        End Sub

        ''' <summary>
        ''' Only resets the UI and stops the timer. Items already started still finish, but
        ''' PrepareUiThread then finds that the button no longer reads Stop, so it skips the row and
        ''' still marks the item handled.
        ''' </summary>
        Private Sub [Stopp]()
            EndWait()
        End Sub

        ''' <summary>
        ''' Order matters: PrepareForm sets the button to Stop before later steps test it.
        ''' PrepareWait and BeginThread each act only on their side of the cached-or-not test, so
        ''' exactly one of them proceeds.
        ''' </summary>
        Private Sub [Get]()
            PrepareForm()
            PrepareVariables()
            PrepareWait()
            BeginThread()
        End Sub

#End Region

#Region "Prepare"

        ''' <summary>
        ''' Acts only for the first Get. It shows the wait panel and disables the button while the
        ''' list is fetched, so the fetch cannot be stopped or restarted midway.
        ''' </summary>
        Private Sub PrepareVariables()
            If Not ThreadArrItems Is Nothing Then
                Exit Sub
            End If

            ShowWaitPanel(True)

            IsLoad = True

            frCur.myButton1.Enabled = False
            frCur.IsWait = True
        End Sub

        ''' <summary>
        ''' Swaps the two group boxes: True shows box 2 and hides box 1, and False does the reverse.
        ''' Nothing happens when box 2 does not exist.
        ''' </summary>
        Private Sub ShowWaitPanel(ByVal bL As Boolean)
            If Not frCur.myGroupBox2 Is Nothing Then
                frCur.myGroupBox1.Visible = Not bL
                frCur.myGroupBox2.Visible = bL

                frCur.Refresh()
            End If
        End Sub


        ''' <summary>
        ''' On a later Get the cached items are checked at once, with no fetch.
        ''' </summary>
        Private Sub PrepareWait()
            If ThreadArrItems Is Nothing Then
                Exit Sub
            End If

            DoCheckUsers()
        End Sub


        Private Sub BeginThread()
            Try
                If Not ThreadArrItems Is Nothing Then
                    Exit Sub
                End If

                ' DoFinishGet is the callback that receives whatever list is passed to
                ' NotifyUIarrItems.
                Dim Obj As New AllThreads(frCur, New AllThreads.NotifyArrItems(AddressOf DoFinishGet))
                Obj.Start()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' The Finally reports even when the fetch fails, so the UI is always restored.
        ''' ThreadArrItems may then still be Nothing, which DoCheckUsers treats as an empty list.
        ''' </summary>
        Public Sub RunThreadFind(ByVal FSAllThreads As AllThreads)
            Try
                'Find members
                ThreadArrItems = New ThreadGetArray(frCur).GetArray()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                FSAllThreads.NotifyUIarrItems(ThreadArrItems)
            End Try
        End Sub

#End Region

#Region "DoFinish"

        ''' <summary>
        ''' Works on the ThreadArrItems field rather than its argument; RunThreadFind passes that
        ''' same field.
        ''' </summary>
        Private Sub DoFinishGet(ByVal arrItems As ArrayList)
            PrepareWaitVariables()
            DoCheckUsers()
        End Sub


        ''' <summary>
        ''' Undoes PrepareVariables: it clears the wait flags, re-enables the button and shows group
        ''' box 1 again.
        ''' </summary>
        Private Sub PrepareWaitVariables()
            IsLoad = False
            frCur.IsWait = False
            frCur.StopWait()

            frCur.myButton1.Enabled = True

            frCur.CurSet(False)

            ShowWaitPanel(False)
        End Sub

#End Region

#Region "Users"

        ''' <summary>
        ''' With no items the run ends at once. Otherwise handled items are redrawn first, and the
        ''' timer starts only if that did not already finish the run. Example: a second Get with all
        ''' 10 cached items handled redraws all 10, CheckFinish calls EndWait, the button reads Get
        ''' again, and FinVar starts no timer.
        ''' </summary>
        Private Sub DoCheckUsers()
            If CheckNoItems() Then
                Exit Sub
            End If

            PreVar()
            PrepareThreadCheckUsers()
            FinVar()
        End Sub


        ''' <summary>
        ''' When box 2 is checked, cached results are discarded: every item is cleared and the
        ''' cursor is reset to Nothing.
        ''' </summary>
        Private Sub PreVar()
            If Not frCur.myCheckBox2.Checked Then
                Exit Sub
            End If

            ThreadItem = Nothing

            Dim AllThreadItem As AddRemoteThreadItem
            For Each AllThreadItem In ThreadArrItems
                AllThreadItem.Clear()
            Next
        End Sub


        ''' <summary>
        ''' PrepareForm emptied the list view, so results already gathered are added back from the
        ''' cache without a new query.
        ''' </summary>
        Private Sub PrepareThreadCheckUsers()
            Dim AllThreadItem As AddRemoteThreadItem
            For Each AllThreadItem In ThreadArrItems
                If AllThreadItem.IsHandled Then
                    PrepareUiThread(AllThreadItem)
                End If
            Next
        End Sub


        ''' <summary>
        ''' Starts polling only while the run is still active, that is, while the button reads Stop.
        ''' </summary>
        Private Sub FinVar()
            If CheckButton1Not() Then
                Exit Sub
            End If

            StartTimer()
        End Sub

#End Region

#Region "Prepare Form"

        ''' <summary>
        ''' Resets the per-run counter and the list. The button text Stop set here is what
        ''' CheckButton1Not tests to see whether a run is active.
        ''' </summary>
        Private Sub PrepareForm()
            ThreadCounter = 0
            frCur.myListView1.Items.Clear()

            frCur.myProgressBar1.Value = 0
            frCur.myProgressBar1.Visible = True

            frCur.myButton1.Text = InterfaceStrings2.strFrInterfaceStop

            frCur.myLabel1.Text = InterfaceStrings2.strFrInterfaceRetrievingdatafromcomputerspleasebepatient

            frCur.Refresh()
        End Sub

        Private Sub CheckColumns()
            Helpers.GridHelpers.ToolStrip(frCur.myListView1, frCur.myToolStripStatusLabel1)
        End Sub

        Private Sub EndWait()
            frCur.myProgressBar1.Value = 0
            frCur.myProgressBar1.Visible = False

            frCur.myButton1.Text = InterfaceStrings2.strFrInterfaceGet

            ' Shows how many computers were displayed out of the total, using 0 when no list
            ' exists.
            frCur.myLabel1.Text = InterfaceStrings2.strFrInterfaceInvestigatedofcomputers(ThreadCounter.ToString(), If(ThreadArrItems Is Nothing, 0, ThreadArrItems.Count).ToString())

            StopTimer()

            frCur.Refresh()
        End Sub

#End Region

#Region "Timer"

        Private Sub StopTimer()
            If Not frCur.myTimer1 Is Nothing Then
                frCur.myTimer1.StopNow()
            End If
        End Sub


        ''' <summary>
        ''' Creates a new myTimer for each run, with the interval taken from the settings.
        ''' </summary>
        Public Sub StartTimer()
            frCur.TimerInterval = Helpers.Delimiters.SettingThreadFireTime
            frCur.myTimer1 = New myTimer(frCur)
            frCur.myTimer1.Start()
        End Sub


        ''' <summary>
        ''' Each tick starts at most one item. It starts none when the process already has the
        ''' maximum number of threads, when the cursor is on the last item, or when an earlier tick
        ''' is still inside ProcessThread.
        ''' </summary>
        Public Sub TimerTick()
            If CheckThreadMaxReached() Then
                Exit Sub
            End If

            If LastThreadItemAllowed() Then
                Exit Sub
            End If

            If IsRunning Then
                Exit Sub
            End If

            IsRunning = True
            ProcessThread()
            IsRunning = False
        End Sub


        ''' <summary>
        ''' Returns True when the cursor is on the last item. Otherwise the function ends without a
        ''' Return and yields False.
        ''' </summary>
        Private Function LastThreadItemAllowed() As Boolean
            If Not ThreadItem Is Nothing Then
                If ThreadItem.IsLastItem Then
                    Return True
                End If
            End If
        End Function


        Private Sub ProcessThread()
            Try
                ' The cursor advances in the Finally even when the picked item is not started, so
                ' handled or claimed items are passed over instead of blocking the walk.
                NextThreadItem = New ThreadNextItem().GetItem(ThreadItem, ThreadArrItems)

                If CheckThreadItem() Then
                    Dim Obj As New AllThreads(frCur, New AllThreads.NotifyRemoteThreadItem(AddressOf ProcessDelegate), NextThreadItem)
                    Obj.Start()
                End If
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                ThreadItem = NextThreadItem
            End Try
        End Sub


        ''' <summary>
        ''' Claims the item by setting IsInThread before it is started, so a later tick that lands
        ''' on it does not start it twice. Returns False for Nothing and for items already handled
        ''' or claimed.
        ''' </summary>
        Private Function CheckThreadItem() As Boolean
            If Not NextThreadItem Is Nothing Then
                If Not NextThreadItem.IsHandled Then
                    If Not NextThreadItem.IsInThread Then
                        NextThreadItem.IsInThread = True
                        Return True
                    End If
                End If
            End If
        End Function

#End Region

#Region "Thread"

        ''' <summary>
        ''' The item is passed to NotifyUIRemoteThreadItem in the Finally even after a failure,
        ''' carrying whatever Wmi and GetUsername set before it.
        ''' </summary>
        Public Sub RunThread(ByVal sThreadItem As AddRemoteThreadItem, ByVal FSAllThreads As AllThreads)
            Try
                If sThreadItem Is Nothing Then
                    Exit Sub
                End If

                'Now check the user
                sThreadItem.Checker.Wmi()

                'Get username.
                sThreadItem.GetUsername()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)
            End Try
        End Sub

        ''' <summary>
        ''' Output text is written in the Finally whether or not the row was added.
        ''' </summary>
        Public Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)
            Try
                If sThreadItem Is Nothing Then
                    Exit Sub
                End If

                PrepareUiThread(sThreadItem)
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                Dim WO As New WriteOutput
                WO.WriteArrayToBox()
            End Try
        End Sub

#End Region

#Region "Ui"

#Region " Main "

        ''' <summary>
        ''' The Finally always clears IsInThread and sets IsHandled, even when no row was added
        ''' because the form is gone or the run was stopped. CheckThreadItem then rejects the item,
        ''' and a later Get redraws it from the cache.
        ''' </summary>
        Private Sub PrepareUiThread(ByVal tItem As AddRemoteThreadItem)
            Try
                If Not CheckUiThreadInterrupted() Then
                    Exit Sub
                End If

                If CheckButton1Not() Then
                    Exit Sub
                End If

                DoUiThread(tItem)

                IncreaseCounterAndShowProgress()
                CheckColumns()
                CheckFinish()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                tItem.IsInThread = False
                tItem.IsHandled = True
            End Try
        End Sub

#End Region

#Region " DoUI "

        Private Sub DoUiThread(ByVal tItem As AddRemoteThreadItem)
            ' Each row is built from a stripped clone of the item's list entry, with the
            ' connection and user name appended as sub-items.
            Dim myListViewItem As myListViewItem = tItem.lItem.CloneAndStrip

            'Build mySubItem
            BuildSubItemAndAdd(myListViewItem, tItem)

            'Add to Listview
            AddAttrs(myListViewItem)
            AddToListView(myListViewItem)
        End Sub

        Private Sub BuildSubItemAndAdd(ByVal Item As myListViewItem, ByVal tItem As AddRemoteThreadItem)
            Item.SubItems.Add(New mySubItem(tItem.Connection))
            Item.SubItems.Add(New mySubItem(tItem.Username))
        End Sub


        Private Sub AddAttrs(ByVal Item As myListViewItem)
            ' With exactly three columns, no extra attribute columns are filled; otherwise
            ' ADListView fills them for this row.
            If frCur.myListView1.Columns.Count = 3 Then
                Exit Sub
            End If

            Dim ADList As New ADListView(Item, frCur.myListView1)
            ADList.AddAttrs()
        End Sub


        Private Sub AddToListView(ByVal Item As myListViewItem)
            frCur.myListView1.BeginUpdate()
            frCur.myListView1.Items.Add(Item)
            frCur.myListView1.EndUpdate()
        End Sub

#End Region

#Region "Check - Restriction"

        Private Sub IncreaseCounterAndShowProgress()
            ThreadCounter += 1
            ' The / operator gives a Double that is rounded into the Integer value: 1 of 3 gives
            ' 33, 2 of 3 gives 67, and 3 of 3 gives 100.
            frCur.myProgressBar1.Value = (ThreadCounter / ThreadArrItems.Count) * 100
            frCur.myProgressBar1.Refresh()
        End Sub


        Private Sub CheckFinish()
            ' Ends the run once every item in the list has been shown in this run.
            If Not ThreadCounter = ThreadArrItems.Count Then
                Exit Sub
            End If

            EndWait()
        End Sub

#End Region

#Region " CheckRestriction "

        Private Function CheckNoItems() As Boolean
            ' Treats a failed fetch (Nothing) like an empty list: the status line and label are
            ' updated and no timer starts.
            If ThreadArrItems Is Nothing OrElse ThreadArrItems.Count = 0 Then
                CheckColumns()
                EndWait()
                Return True
            End If
        End Function

        Private Function CheckThreadMaxReached() As Boolean
            ' Counts every thread of the current process, not only those started here, against the
            ' configured maximum.
            If Process.GetCurrentProcess.Threads.Count >= Helpers.Delimiters.SettingThreadMax Then
                Return True
            End If
        End Function

        ''' <summary>
        ''' Stops the timer and returns True when given Nothing; otherwise returns False.
        ''' </summary>
        Private Function LastThreadItemDone(ByVal Item As AddRemoteThreadItem) As Boolean
            If Item Is Nothing Then
                frCur.myTimer1.StopNow()
                Return True
            End If
        End Function

        ''' <summary>
        ''' Returns True when the button does not read Stop, meaning no run is active.
        ''' </summary>
        Private Function CheckButton1Not() As Boolean
            If frCur.myButton1.Text = InterfaceStrings2.strFrInterfaceStop Then
                Exit Function
            End If
            Return True
        End Function

        ''' <summary>
        ''' Returns True only when the form exists, is not disposed and is not interrupted.
        ''' </summary>
        Private Function CheckUiThreadInterrupted() As Boolean
            If frCur Is Nothing Then Exit Function
            If frCur.IsDisposed Then Exit Function
            If frCur.IsInterrupted Then Exit Function
            Return True
        End Function

#End Region

#End Region

    End Class
End Namespace

' Scans the gathered directory items on a worker thread and keeps only those whose value for a
' chosen property contains typed text, ignoring case. Run starts RunThread, which builds the list
' sub-items for each FilterAdData and then hands the item through Form.Invoke to
' DoBuildDataNoArgs. There the filters decide whether FilterAdProps.DoAddItem receives it. The UI
' code and the worker share one FilterAdProps instance, the search key and text fields, and
' _IsThreadCompleted. After a run ends, typing re-applies the same filter without a new scan, and
' Stop sets the abort flag that both threads check.
Imports System.Threading

Namespace AducPlus
    Public Class FormFilterAdCrissCross

#Region "Threads"

        ''' <summary>
        ''' Holds the most recently started worker, which AbortVaribles reads to decide whether
        ''' there is a live thread to stop.
        ''' </summary>
        Private objThread As Thread

        Private Delegate Sub CrissCrossItemHandler(ByVal sThreadData As FilterAdData)

        ''' <summary>
        ''' Bound once at construction; Form.Invoke uses it to run DoBuildDataNoArgs for each item
        ''' the worker finishes, and once more with Nothing at the end of a run.
        ''' </summary>
        Private delFunctionNoArgs As New CrissCrossItemHandler(AddressOf DoBuildDataNoArgs)

#End Region

#Region "Object Form"

        Public Form As FormSecond

#End Region

#Region "Search Props"

        ''' <summary>
        ''' Set in RunThread's Finally before the closing Nothing is invoked, so it is already True
        ''' when the UI side handles that item.
        ''' </summary>
        Private _IsThreadCompleted As Boolean
        ''' <summary>
        ''' Identifier of the property selected in the combo box; DoBuildDataNoArgsIsWrongCategory
        ''' reads this value from each item.
        ''' </summary>
        Private _ComboBoxCrissCrossSearch As String
        ''' <summary>
        ''' Text that the property value must contain; an empty string matches every item because
        ''' Contains with an empty string is True.
        ''' </summary>
        Private _TextBoxCrissCross As String
        Private _FilterAdProps As FilterAdProps

#End Region

        Public Sub New(ByVal sForm As FormSecond)
            Form = sForm
        End Sub

        Public Sub LoadForm()

            ' Inherited items are loaded only for the threaded criss-cross form type; for any
            ' other type the call returns at once.
            If Form.FormType.TypeIsThreadedAndScanCrissCross = False Then Exit Sub

            Me.FilterAdProps.LoadInheritedItems()

        End Sub

        ''' <summary>
        ''' The abort flag is raised first so that the worker loop and RunThreadReturnProc stop at
        ''' their next check; the thread itself is stopped only while the form waits and the thread
        ''' is still alive.
        ''' </summary>
        Public Sub Abort()
            AbortThread()
            AbortVaribles()
        End Sub

        Private Sub AbortThread()
            Me.FilterAdProps.IsAborted = True
        End Sub

        Private Sub AbortVaribles()
            If Form.IsWait = False Then Exit Sub
            If objThread Is Nothing Then Exit Sub
            If objThread.IsAlive = False Then Exit Sub
            FilterAdSurround.AbortWorker(objThread)
        End Sub

        Public Sub Buttons(ByVal sButton As myButton)
            ' Dispatches on the button caption, compared with the localized Run and Stop strings;
            ' any other caption does nothing.
            Select Case sButton.Text
                Case Localization.InterfaceStrings2.strFrInterfaceRun
                    Start_frInterfaceRun()
                Case Localization.InterfaceStrings2.strFrInterfaceStop
                    Start_frInterfaceAbort()
            End Select
        End Sub

        Public Sub DoComboboxCrissCross()

            ' Only the key and PreRun change here; this call does not re-filter the items already
            ' gathered.
            _ComboBoxCrissCrossSearch = DirectCast(Form.myComboBox1.SelectedItem, AddProp).Identifier
            Me.FilterAdProps.PreRun()

        End Sub

        Public Sub DoTextboxes()

            ' The text is stored before re-filtering because the filter reads the field, not the
            ' text box.
            _TextBoxCrissCross = Form.myTextbox1.Text()
            DoTextboxesProcessItems()

        End Sub

        Private Sub DoTextboxesProcessItems()

            ' Re-filters the already gathered items on the UI thread without a new scan.
            ' _IsThreadCompleted is cleared when a run starts and set when it ends, so nothing
            ' happens before the first run ends.
            If Me.FilterAdProps.ArrIsGathered = False Then Exit Sub
            If Me._IsThreadCompleted = False Then Exit Sub

            Me.FilterAdProps.PreRun()
            DoTextboxesProcessItemsThread()
        End Sub

        Private Sub DoTextboxesProcessItemsThread()
            ' Each gathered item goes, in list order, through the same DoBuildDataNoArgs that
            ' handles worker results, so both paths apply identical filters.
            For Each ithreadData As FilterAdData In Me.FilterAdProps.ArrThreadItems
                DoBuildDataNoArgs(ithreadData)
            Next
        End Sub

        Private Sub Start_frInterfaceRun()

            ' The counter and the completion flag are reset before anything else, so a re-filter
            ' triggered during the new run returns early.
            Me.FilterAdProps.intProcessedThreadItems = 0
            Me._IsThreadCompleted = False

            ' Columns and search values are fixed before PreRun and before the thread starts, so
            ' the worker and the UI filter both see this run's key and text.
            Start_frInterfaceRunVars()
            Me.FilterAdProps.PreRun()
            Dim a As New FilterAdSurround(Form) : a.SetForm(False)
            objThread = New Thread(AddressOf RunThread)
            objThread.Start()

        End Sub

        Private Sub Start_frInterfaceRunVars()

            'The ListView gets its Column from the form properties 
            Dim a As New DefaultColumns(Form.myListView1) : a.DoBuildListView(Form.FormType)

            'Get the Column Specific for the CrissCrossSearch and Set them in the Search gets its Data.
            Dim b As New myListViewColumnHeader(DirectCast(Form.myComboBox1.SelectedItem, AddProp))
            ' One extra column is appended after the defaults, for the property chosen in the
            ' combo box.
            Form.myListView1.Columns.Add(b)

            'Set the Varible for the Search Itself 
            _ComboBoxCrissCrossSearch = DirectCast(Form.myComboBox1.SelectedItem, AddProp).Identifier
            Me._TextBoxCrissCross = Form.myTextbox1.Text()

        End Sub

        Private Sub Start_frInterfaceAbort()

            ' After Abort, RunThreadReturnProc no longer invokes, so the worker's closing item
            ' never arrives; DoEnd runs here on the UI thread instead.
            Abort()
            Me.FilterAdProps.DoEnd()

        End Sub

        Public Sub RunThread()

            Try

                ' The abort flag is checked before each item, and Exit Try still runs Finally, so
                ' the completion flag is set even on abort. A ThreadAbortException is swallowed
                ' without a report, while other exceptions go to ErrControl.
                For Each ithreadData As FilterAdData In Me.FilterAdProps.ArrThreadItems
                    If DoThreadIsAborted() = True Then Exit Try
                    RunThreadDoItem(ithreadData)
                Next

            Catch ex As ThreadAbortException
            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                Me._IsThreadCompleted = True
                ' Nothing passes through every UI-side check straight to Finally, so the only
                ' effect on the UI side is FilterAdProps.DoOther(Nothing).
                RunThreadReturnProc(Nothing)

            End Try


        End Sub

        Private Sub RunThreadDoItem(ByVal sThreadData As FilterAdData)

            Try

                ' The counter advances only if building succeeded; Finally sends the item to the
                ' UI even after a failure, so DoOther sees every item.
                RunThreadDoBuildData(sThreadData)
                RunThreadProcessedCounter()

            Catch ex As ThreadAbortException
            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                RunThreadReturnProc(sThreadData)

            End Try

        End Sub

        Private Sub RunThreadDoBuildData(ByVal sThreadData As FilterAdData)

            Dim a As New FilterAdCreateSubItemsOther(sThreadData)
            a.Create(Form.myListView1)

        End Sub

        Private Sub RunThreadProcessedCounter()
            Me.FilterAdProps.SetProcessedCounter()
        End Sub

        Private Sub RunThreadReturnProc(ByVal sThreadData As FilterAdData)

            Try

                ' No Invoke happens once the run is aborted or the form is gone or disposed;
                ' failures are reported here rather than thrown back into the worker loop.
                If DoThreadIsAborted() = True Then Exit Try
                If Form Is Nothing Then Exit Try
                If Form.IsDisposed = True Then Exit Try
                Form.Invoke(delFunctionNoArgs, sThreadData)

            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            End Try

        End Sub

        Private Sub DoBuildDataNoArgs(ByVal sThreadData As FilterAdData)

            Try

                ' The checks run in order: a null item stops first so that lItem can be read, an
                ' item with no built sub-items is skipped before GetValue is called, and only a
                ' text match reaches DoAddItem. DoOther runs in Finally whether the item was
                ' added, skipped or failed.
                If DoBuildDataNoArgsIsNothing(sThreadData) = True Then Exit Try
                If DoBuildDataNoArgsIsEmptyCategory(sThreadData.lItem) = True Then Exit Try
                If DoBuildDataNoArgsIsWrongCategory(sThreadData.lItem) = True Then Exit Try
                Me.FilterAdProps.DoAddItem(sThreadData.lItem)

            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                Me.FilterAdProps.DoOther(sThreadData)

            End Try

        End Sub

        Public ReadOnly Property FilterAdProps() As FilterAdProps
            Get

                ' Created on first use with the form, then shared by the UI code and the worker
                ' for the life of this object.
                If (_FilterAdProps Is Nothing) = True Then
                    _FilterAdProps = New FilterAdProps(Form)
                End If
                Return _FilterAdProps

            End Get
        End Property

        Private Function DoBuildDataNoArgsIsNothing(ByVal sThreadData As FilterAdData) As Boolean
            ' Without a Return the function yields the Boolean default False, so only a null item
            ' counts as missing; the other single-line checkers here rely on the same default.
            If (sThreadData Is Nothing) = True Then Return True
        End Function

        Private Function DoBuildDataNoArgsIsEmptyCategory(ByVal sItem As myListViewItem) As Boolean
            ' A SubItems count of 1 means the item has only its own text and no built sub-items.
            If sItem.SubItems.Count = 1 Then Return True
        End Function

        Private Function DoThreadIsAborted() As Boolean
            If Me.FilterAdProps.IsAborted = True Then Return True
        End Function

        Private Function DoBuildDataNoArgsIsWrongCategory(ByVal sItem As myListViewItem) As Boolean

            ' A substring test under the current culture, ignoring case. For example, if the key's
            ' value is "Sales Team" and the text is "team", then "sales team" contains "team", so
            ' False is returned and the item is kept.
            If sItem.GetValue(Me._ComboBoxCrissCrossSearch).ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(Me._TextBoxCrissCross.ToLower(System.Globalization.CultureInfo.CurrentCulture)) = True Then
                Return False
            Else
                Return True
            End If

        End Function

    End Class

End Namespace

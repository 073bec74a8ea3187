' Finds groups by member count. A worker thread walks the gathered directory items and, for those
' of the scanned category, builds sub-items and calls SetCount. Every item then goes through
' Form.Invoke to DoBuildDataNoArgs, where a chain of checks rejects items of another category,
' optionally those with an e-mail value, and those whose MemberCount fails the comparison chosen
' by two check boxes against the number in the combo box. Surviving items go to
' FilterAdProps.DoAddItem. After a run ends, changing the combo box or a check box re-applies the
' checks to the gathered items without rescanning.
Imports System.Threading

Namespace AducPlus
    Public Class FormFilterAdEmptyGroups

#Region "Threads"

        Private objThread As Thread

        Private Delegate Sub EmptyGroupsItemHandler(ByVal sThreadData As FilterAdData)

        ''' <summary>
        ''' Bound at construction; every Invoke from the worker, including the closing call with
        ''' Nothing, runs DoBuildDataNoArgs through it.
        ''' </summary>
        Private delRunThreadEndProc As New EmptyGroupsItemHandler(AddressOf DoBuildDataNoArgs)

#End Region

#Region "Object Form"

        Public Form As FormSecond

#End Region

#Region "Properties: Search"

        ''' <summary>
        ''' The member-count threshold taken from the combo box; it stays 0 until the combo box
        ''' selection is first handled.
        ''' </summary>
        Private int As Integer
        Private _IsThreadCompleted As Boolean

#End Region

#Region "Property Classes"

        Private _FilterAdProps As FilterAdProps

#End Region

        Public Sub New(ByVal sForm As FormSecond)
            Form = sForm
        End Sub

        Public Sub LoadForm()

            If Form.FormType.TypeIsThreadedAndScanEmpty = False Then Exit Sub
            Me.FilterAdProps.LoadInheritedItems()

        End Sub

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
            Select Case sButton.Text
                Case Localization.InterfaceStrings2.strFrInterfaceRun
                    Start_frInterfaceRun()
                Case Localization.InterfaceStrings2.strFrInterfaceStop
                    Start_frInterfaceStop()
            End Select
        End Sub

        Public Sub DoComboboxEmpty()
            Try
                ' CInt fails for a selection that cannot be converted; the error is reported and
                ' the previous threshold stays.
                int = CInt(Form.myComboBox1.SelectedItem)
                DoProcessItems()
            Catch ex As Exception
                Dim a As New ErrControl(ex) : a.FormErCon()
            End Try
        End Sub

        Public Sub DoCheckboxes(ByVal sCheckBox As myCheckBox)
            Try
                ' Any check-box change re-runs all filters, since the checkers read the check
                ' boxes live.
                DoProcessItems()
            Catch ex As Exception
                Dim a As New ErrControl(ex) : a.FormErCon()
            End Try
        End Sub

        Private Sub DoProcessItems()
            If Me.FilterAdProps.ArrIsGathered = False Then Exit Sub
            ' _IsThreadCompleted is cleared when a run starts and set when it ends, so filtering
            ' again waits for the run to finish.
            If Me._IsThreadCompleted = False Then Exit Sub
            Me.FilterAdProps.PreRun()
            DoProcessItemsThread()
        End Sub

        Private Sub DoProcessItemsThread()
            ' Runs on the caller's thread and feeds each gathered item through DoBuildDataNoArgs,
            ' in list order.
            For Each ithreadData As FilterAdData In Me.FilterAdProps.ArrThreadItems
                DoBuildDataNoArgs(ithreadData)
            Next
        End Sub

        Private Sub Start_frInterfaceRun()

            ' Reset before the thread starts, so DoProcessItems refuses to re-filter while this
            ' run is in progress.
            Me.FilterAdProps.intProcessedThreadItems = 0
            Me._IsThreadCompleted = False
            Me.FilterAdProps.PreRun()
            Dim a As New FilterAdSurround(Form) : a.SetForm(False)
            objThread = New Thread(AddressOf RunThread)
            objThread.Start()

        End Sub

        Private Sub Start_frInterfaceStop()

            Abort()
            Me.FilterAdProps.DoEnd()

        End Sub

        Public Sub RunThread()

            Try

                For Each ithreadData As FilterAdData In Me.FilterAdProps.ArrThreadItems
                    ' Abort is checked before each item; Exit Try still reaches Finally, which
                    ' marks the run completed and sends Nothing to the UI side, where only DoOther
                    ' receives it.
                    If DoThreadIsAborted() = True Then Exit Try
                    RunThreadDoItem(ithreadData)
                Next

            Catch ex As ThreadAbortException
            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                Me._IsThreadCompleted = True
                RunThreadReturnProc(Nothing)

            End Try


        End Sub

        Private Sub RunThreadDoItem(ByVal sThreadData As FilterAdData)

            Try

                ' Items of another category are skipped before any work, so they get no sub-items,
                ' no member count and no progress count; Finally still sends them to the UI, where
                ' the same check rejects them again.
                If DoThreadIsBackupOwn(sThreadData.lItem) = True Then Exit Try
                RunThreadDoBuildData(sThreadData)
                ' The member-count checkers on the UI side read sThreadData.MemberCount after this
                ' step has run for the item.
                RunThreadSetCount(sThreadData)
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

        Private Sub RunThreadSetCount(ByVal sThreadData As FilterAdData)
            sThreadData.SetCount()
        End Sub

        Private Sub RunThreadProcessedCounter()
            Me.FilterAdProps.SetProcessedCounter()
        End Sub

        Private Sub RunThreadReturnProc(ByVal sThreadData As FilterAdData)

            Try

                ' Items stop being delivered after an abort or once the form is gone; failures are
                ' reported here, not rethrown into the worker.
                If DoThreadIsAborted() = True Then Exit Try
                If Form Is Nothing Then Exit Try
                If Form.IsDisposed = True Then Exit Try
                Form.Invoke(delRunThreadEndProc, sThreadData)

            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            End Try

        End Sub

        Private Sub DoBuildDataNoArgs(ByVal sThreadData As FilterAdData)

            Try

                ' The null check comes first so that lItem can be read. The empty and category
                ' checks follow, then the optional e-mail check, and then at most one of the three
                ' member-count checks can reject, depending on the check boxes. DoOther is called
                ' in Finally whatever the outcome.
                If DoThreadIsNothing(sThreadData) = True Then Exit Try
                If DoThreadIsEmptyCategory(sThreadData.lItem) = True Then Exit Try
                If DoThreadIsBackupOwn(sThreadData.lItem) = True Then Exit Try
                If DoThreadIsNotAGroup(sThreadData.lItem) = True Then Exit Try
                If DoProcessItemsWithoutMembers(sThreadData) = True Then Exit Try
                If DoProcessItemsWithOneMember(sThreadData) = True Then Exit Try
                If DoProcessItemMoreThanOne(sThreadData) = True Then Exit Try
                Me.FilterAdProps.DoAddItem(sThreadData.lItem)

            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                Me.FilterAdProps.DoOther(sThreadData)

            End Try


        End Sub

        Public ReadOnly Property FilterAdProps() As FilterAdProps
            Get
                ' Created on first use and shared by every path in this class, on both threads.
                If (_FilterAdProps Is Nothing) = True Then
                    _FilterAdProps = New FilterAdProps(Form)
                End If
                Return _FilterAdProps
            End Get
        End Property

        Private Function DoThreadIsNothing(ByVal sThreadData As FilterAdData) As Boolean
            If (sThreadData Is Nothing) = True Then Return True
        End Function

        Private Function DoThreadIsEmptyCategory(ByVal sItem As myListViewItem) As Boolean
            ' One sub-item means only the item's own text was built.
            If sItem.SubItems.Count = 1 Then Return True
        End Function

        Private Function DoThreadIsBackupOwn(ByVal sItem As myListViewItem) As Boolean
            ' Any category differing from the one FilterAdProps holds returns True, and the item
            ' is dropped on both threads.
            If sItem.ObjCategory <> Me.FilterAdProps.ObjCategory Then Return True
        End Function

        Private Function DoThreadIsNotAGroup(ByVal sItem As myListViewItem) As Boolean
            ' With check box 3 unchecked the function falls through to the default False; when it
            ' is checked, an item whose e-mail value is not empty is rejected.
            If Form.myCheckBox3.Checked = False Then Exit Function
            If sItem.GetValue(Localization.LocalizedStrings.strFrEmail) <> String.Empty Then Return True
        End Function

        Private Function DoProcessItemsWithoutMembers(ByVal sThreadData As FilterAdData) As Boolean
            ' Applies only when neither check box 1 nor 2 is checked, and the count must equal the
            ' threshold. With int 0, a group of 2 members is rejected and one with 0 is kept.
            If Form.myCheckBox1.Checked = True Then Exit Function
            If Form.myCheckBox2.Checked = True Then Exit Function
            If int <> sThreadData.MemberCount Then Return True
        End Function

        Private Function DoProcessItemsWithOneMember(ByVal sThreadData As FilterAdData) As Boolean
            ' Applies only with check box 1 checked and 2 unchecked, and counts above the
            ' threshold are rejected. With int 2, MemberCount 3 gives 2 < 3, so the group is
            ' dropped, while 2 or 1 is kept.
            If Form.myCheckBox1.Checked = False Then Exit Function
            If Form.myCheckBox2.Checked = True Then Exit Function
            If int < sThreadData.MemberCount Then Return True
        End Function

        Private Function DoProcessItemMoreThanOne(ByVal sThreadData As FilterAdData) As Boolean
            ' Applies only with check box 2 checked and 1 unchecked, and counts below the
            ' threshold are rejected. With int 2, MemberCount 1 is dropped. With both boxes
            ' checked none of the three checks rejects, so member count does not filter.
            If Form.myCheckBox1.Checked = True Then Exit Function
            If Form.myCheckBox2.Checked = False Then Exit Function
            If int > sThreadData.MemberCount Then Return True
        End Function

        Private Function DoThreadIsAborted() As Boolean
            If Me.FilterAdProps.IsAborted = True Then Return True
        End Function

    End Class

End Namespace

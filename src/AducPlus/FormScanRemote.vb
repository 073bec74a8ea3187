Imports Localization

Namespace AducPlus
Public Class FormScanRemote

#Region " Properties "

    Public ArrThreadItems As ArrayList
    Private FSForm As FormSecond
    Private ResultCount As Integer
    Private IsBusy As Boolean
    Private LastItem As AddRemoteThreadItem
    Private NextItem As AddRemoteThreadItem

#End Region

#Region " New "

    Public Sub New(ByVal sForm As FormSecond)
        FSForm = sForm
    End Sub

#End Region

#Region " Buttons "

    Public Sub Buttons(ByVal sButton As myButton)
        Select Case sButton.Text
            Case InterfaceStrings2.strFrInterfaceStop : DoStop()
            Case InterfaceStrings2.strFrInterfaceRun : DoRunChecked()
            Case InterfaceStrings2.strFrInterfaceExtendFilter : OpenFilterForm()
        End Select
    End Sub

    Private Sub OpenFilterForm()
        ' The filter form is a new FormSecond built with this form as its argument.
        Dim uForm As New FormSecond(FSForm)
        uForm.BuildForm(PrimaryStrings.Text284)
    End Sub

#End Region

#Region " DoStop "

    Private Sub DoStop()
        DoFinish()
    End Sub

#End Region

#Region " DoRun "

    Private Sub DoRunChecked()
        ' Run is refused without any message while the filter text is empty.
        If _IsZeroFilter() Then Return
        DoRun()
    End Sub

    Public Sub DoRun()
        DoBefore()
        DoAssignment()
        DoFinal()
    End Sub

    Private Sub DoAssignment()
        If ArrThreadItems IsNot Nothing Then Return
        ' The group boxes are swapped and the form is repainted, so the swap shows while the item
        ' list is built.
        FSForm.myGroupBox1.Visible = False
        FSForm.myGroupBox2.Visible = True
        FSForm.Refresh()
        Dim u As New ThreadGetArray(FSForm)
        ArrThreadItems = u.GetArray()
        FSForm.myGroupBox1.Visible = True
        FSForm.myGroupBox2.Visible = False
        FSForm.Refresh()
    End Sub

    Private Sub DoFinal()
        If _IsNoFiltered() Then Return
        _DoCheckReset()
        _DoTextColor()
        _DoStart()
    End Sub

    Private Sub _DoCheckReset()
        ' With myCheckBox2 checked every item is cleared and the whole list is scanned again.
        ' Otherwise items handled earlier are only re-shown by _DoTextColor.
        If FSForm.myCheckBox2.Checked = False Then Return
        LastItem = Nothing
        For Each Item As AddRemoteThreadItem In ArrThreadItems
            Item.Clear()
        Next
    End Sub

    Private Sub _DoTextColor()
        For Each Item As AddRemoteThreadItem In ArrThreadItems
            If Item.IsHandled _
                Then FilterDoStripeColors(Item)
        Next
    End Sub

    Private Sub _DoStart()
        StartTimer()
    End Sub

#End Region

#Region " DoBefore "

    Private Sub DoBefore()
        ResultCount = 0
        ' myButton3 stays disabled for the whole run. DoFinish enables it again.
        FSForm.myButton3.Enabled = False
        FSForm.myListView1.Items.Clear()
        FSForm.myListView2.Items.Clear()
        FSForm.myProgressBar1.Value = 0
        FSForm.myProgressBar1.Visible = True
        FSForm.myButton1.Text = InterfaceStrings2.strFrInterfaceStop
        FSForm.Refresh()
    End Sub

#End Region

#Region " DoToolStrip "

    Private Sub DoToolStrip()
        Helpers.GridHelpers.ToolStrip(FSForm.myListView1, FSForm.myToolStripStatusLabel1)
    End Sub

#End Region

#Region " DoFinish "

    Private Sub DoFinish()
        FSForm.myButton3.Enabled = True
        FSForm.myProgressBar1.Value = 0
        FSForm.myProgressBar1.Visible = False
        FSForm.myButton1.Text = InterfaceStrings2.strFrInterfaceRun
        _StopTimer()
        FSForm.Refresh()
    End Sub

#End Region

#Region " _StopTimer "

    Private Sub _StopTimer()
        If FSForm.myTimer1 Is Nothing Then Return
        FSForm.myTimer1.StopNow()
    End Sub

#End Region

#Region " StartTimer "

    Public Sub StartTimer()
        FSForm.TimerInterval = Helpers.Delimiters.SettingThreadFireTime
        FSForm.myTimer1 = New myTimer(FSForm)
        FSForm.myTimer1.Start()
    End Sub

#End Region

#Region " TimerTick "

    Public Sub TimerTick()
        If _IsMaxThreadCountReached() Then Return
        ' Dispatch stops once the cursor has reached the last item. Items still in threads report
        ' back through ProcessDelegate.
        If _IsLastItem() Then Return
        If IsBusy Then Return
        IsBusy = True
        GetNextItem()
        IsBusy = False
    End Sub

    Private Function _IsLastItem() As Boolean
        If LastItem Is Nothing Then Return Nothing
        If LastItem.IsLastItem Then Return True
    End Function

#End Region

#Region " GetNextItem "

    Private Sub GetNextItem()
        Try
            ' The Finally block moves the cursor forward even when CanRunThread rejects the item.
            NextItem = New ThreadNextItem().GetItem(LastItem, ArrThreadItems)

            If CanRunThread() = False Then Return

            Dim uAt As New AllThreads(FSForm, AddressOf ProcessDelegate, NextItem)
            uAt.Start()
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            LastItem = NextItem
        End Try
    End Sub

    Private Function CanRunThread() As Boolean
        If NextItem Is Nothing Then Return Nothing
        If NextItem.IsHandled Then Return Nothing
        If NextItem.IsInThread Then Return Nothing
        ' Marked before the worker starts, so the item cannot be given to two threads.
        NextItem.IsInThread = True
        Return True
    End Function

#End Region

#Region " RunThread "

    Public Sub RunThread(ByVal sThreadItem As AddRemoteThreadItem, ByVal FSAllThreads As AllThreads)
        Try
            If sThreadItem Is Nothing Then Return
            ' NoSam is checked before WMI, so a domain controller gets its NoSam message even when
            ' WMI is not connected.
            If _IsNoSam(sThreadItem) Then Return
            If _IsNoWmi(sThreadItem) Then Return
            _AddLocalUsers(sThreadItem)
            _AddLocalGroups(sThreadItem)
            _AddProcess(sThreadItem)
            _AddService(sThreadItem)
            ' Exactly one of these two sets Message, depending on whether the scan found anything.
            _DoMessageFound(sThreadItem)
            _DoMessageNothing(sThreadItem)
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            ' This runs in Finally, so every item is reported back, even after an exception.
            FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)
        End Try
    End Sub

    Private Sub _AddLocalUsers(ByVal sThreadItem As AddRemoteThreadItem)
        If FSForm.FormType.TypeIsThreadedAndScanLocalUser = False Then Return
        sThreadItem.AddLocalUsers()
    End Sub

    Private Sub _AddLocalGroups(ByVal sThreadItem As AddRemoteThreadItem)
        If FSForm.FormType.TypeIsThreadedAndScanLocalGroup = False Then Return
        sThreadItem.AddLocalGroups()
    End Sub

    Private Sub _AddProcess(ByVal sThreadItem As AddRemoteThreadItem)
        If FSForm.FormType.TypeIsThreadedAndScanProcess = False Then Return
        sThreadItem.AddProcesses()
    End Sub

    Private Sub _AddService(ByVal sThreadItem As AddRemoteThreadItem)
        If FSForm.FormType.TypeIsThreadedAndScanService = False Then Return
        sThreadItem.AddServices()
    End Sub

    Private Sub _DoMessageFound(ByVal sThreadItem As AddRemoteThreadItem)
        If sThreadItem.arrScanItems.Count = 0 Then Return
        sThreadItem.Message = InterfaceStrings.strFrInterfaceFound
    End Sub

    Private Sub _DoMessageNothing(ByVal sThreadItem As AddRemoteThreadItem)
        If sThreadItem.arrScanItems.Count <> 0 Then Return
        sThreadItem.Message = InterfaceStrings.strFrInterfaceFoundNothing
    End Sub

#End Region

#Region " ProcessDelegate "

    Private Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            If sThreadItem Is Nothing Then Return
            FilterDoStripeColors(sThreadItem)
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            Dim u As New WriteOutput
            u.WriteArrayToBox()
        End Try
    End Sub

#End Region

#Region " FilterDoStripeColors "

    Private Sub FilterDoStripeColors(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            If _IsLegit() = False Then Return
            If _IsNoStop() Then Return
            ' BeginUpdate and EndUpdate are paired through Finally, so both lists repaint even
            ' when building rows throws.
            _LOCK(FSForm.myListView1)
            _LOCK(FSForm.myListView2)
            BuildNewRowUsers(sThreadItem)
            BuildNewRowProcess(sThreadItem)
            BuildNewRowService(sThreadItem)
            AddRow(sThreadItem)
            DoResult()
            DoToolStrip()
            _IsThreadsFinished()
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            _UNLOCK(FSForm.myListView1)
            _UNLOCK(FSForm.myListView2)
            ' Always marked handled, even when the run was stopped, so the item is not sent to a
            ' thread again.
            sThreadItem.IsInThread = False
            sThreadItem.IsHandled = True
        End Try
    End Sub

#End Region

#Region " _LOCKListView "

    Private Sub _LOCK(ByVal sBox As myListView)
        sBox.BeginUpdate()
    End Sub

#End Region

#Region " _UNLOCKListView "

    Private Sub _UNLOCK(ByVal sBox As myListView)
        sBox.EndUpdate()
    End Sub

#End Region

#Region " BuildNewRowUsersGroups "

    Private Sub BuildNewRowUsers(ByVal sThreadItem As AddRemoteThreadItem)
        ' Each builder is gated by its own form-type flag and reads the same arrScanItems list.
        ' The For Each casts every element to that builder's item type.
        If FSForm.FormType.IsScanLocal = False Then Return
        If sThreadItem.arrScanItems Is Nothing Then Return
        For Each Item As AddSamItem In sThreadItem.arrScanItems
            Dim u As New SAMshow(Item.ScanItem)
            u.AddItem(FSForm.myListView1, FSForm.myTextbox1.Text, FSForm.FormFilterRemote.arrFilter)
        Next
    End Sub

#End Region

#Region " BuildNewRowProcess "

    Private Sub BuildNewRowProcess(ByVal sThreadItem As AddRemoteThreadItem)
        If FSForm.FormType.TypeIsThreadedAndScanProcess = False Then Return
        If sThreadItem.arrScanItems Is Nothing Then Return
        For Each Item As AddWmiProcess In sThreadItem.arrScanItems
            Dim u As New WMIshow(Item.WmiItem)
            u.AddItem(FSForm.myListView1, FSForm.myTextbox1.Text, FSForm.FormFilterRemote.arrFilter)
        Next
    End Sub

#End Region

#Region " BuildNewRowService "

    Private Sub BuildNewRowService(ByVal sThreadItem As AddRemoteThreadItem)
        If FSForm.FormType.TypeIsThreadedAndScanService = False Then Return
        If sThreadItem.arrScanItems Is Nothing Then Return
        For Each Item As AddWmiService In sThreadItem.arrScanItems
            Dim u As New WMIshow(Item.WmiItem)
            u.AddItem(FSForm.myListView1, FSForm.myTextbox1.Text, FSForm.FormFilterRemote.arrFilter)
        Next
    End Sub

#End Region

#Region " AddRow "

    Private Sub AddRow(ByVal sThreadItem As AddRemoteThreadItem)
        ' A copy is added, so the item's own lItem stays out of myListView2.
        Dim u As myListViewItem = sThreadItem.lItem.CloneAndStrip()
        _AddColumnMessage(u, sThreadItem)
        AddAttrColumns(u)
        AddRow(u)
    End Sub

    ''' <summary>
    ''' The row always gets two sub-items: the connection, then the status. Any other message,
    ''' including none at all, shows as Unknown.
    ''' </summary>
    Private Sub _AddColumnMessage(ByVal Litem As myListViewItem, ByVal sThreadItem As AddRemoteThreadItem)
        '-No SAM
        If sThreadItem.Message = InterfaceStrings.strFrInterfaceNoSam Then
            Litem.SubItems.Add(New mySubItem(sThreadItem.Connection))
            Litem.SubItems.Add(New mySubItem(InterfaceStrings.strFrInterfaceNoSam))
            '-No Found
        ElseIf sThreadItem.Message = InterfaceStrings.strFrInterfaceFoundNothing Then
            Litem.SubItems.Add(New mySubItem(sThreadItem.Connection))
            Litem.SubItems.Add(New mySubItem(InterfaceStrings.strFrInterfaceFoundNothing))
            '-Found
        ElseIf sThreadItem.Message = InterfaceStrings.strFrInterfaceFound Then
            Litem.SubItems.Add(New mySubItem(sThreadItem.Connection))
            Litem.SubItems.Add(New mySubItem(InterfaceStrings.strFrInterfaceFound))
        Else
            Litem.SubItems.Add(New mySubItem(sThreadItem.Connection))
            Litem.SubItems.Add(New mySubItem(InterfaceStrings.strFrInterfaceUnknown))
        End If
    End Sub

    Private Sub AddAttrColumns(ByVal LItem As myListViewItem)
        ' Attribute columns are added only while myListView2 does not have exactly 3 columns.
        If FSForm.myListView2.Columns.Count = 3 Then Return
        Dim u As New ADListView(LItem, FSForm.myListView2)
        u.AddAttrs()
    End Sub

    Private Sub AddRow(ByVal LItem As myListViewItem)
        FSForm.myListView2.Items.Add(LItem)
    End Sub

#End Region

#Region " DoResult "

    Private Sub DoResult()
        ResultCount += 1
        ' 1 of 8 gives 12.5, which CInt rounds half to even and shows as 12. An empty list never
        ' reaches here.
        FSForm.myProgressBar1.Value = CInt(ResultCount / ArrThreadItems.Count * 100)
        FSForm.myProgressBar1.Refresh()
    End Sub

#End Region

#Region " DoFinish "

    Private Sub _IsThreadsFinished()
        If ResultCount <> ArrThreadItems.Count Then Return
        DoFinish()
    End Sub

#End Region

#Region " _IsZeroFilter "

    Private Function _IsZeroFilter() As Boolean
        If FSForm.myTextbox1.Text <> String.Empty Then Return Nothing
        Return True
    End Function

#End Region

#Region " _IsNoFiltered "

    Private Function _IsNoFiltered() As Boolean
        ' An empty list updates the status strip and finishes the run at once, without starting a
        ' timer.
        If ArrThreadItems.Count = 0 Then
            DoToolStrip()
            DoFinish()
            Return True
        End If
    End Function

#End Region

#Region " _IsMaxThreadCountReached "

    Private Function _IsMaxThreadCountReached() As Boolean
        ' Counts every thread in the process, not only the scan workers.
        If Process.GetCurrentProcess.Threads.Count >= Helpers.Delimiters.SettingThreadMax Then Return True
    End Function

#End Region

#Region " _IsLegit "

    Private Function _IsLegit() As Boolean
        If FSForm Is Nothing Then Return Nothing
        If FSForm.IsDisposed Then Return Nothing
        If FSForm.IsInterrupted Then Return Nothing
        Return True
    End Function

#End Region

#Region " _IsNoStop "

    Private Function _IsNoStop() As Boolean
        If FSForm.myButton1.Text <> InterfaceStrings2.strFrInterfaceStop Then Return True
    End Function

#End Region

#Region " _IsNoWmi "

    Private Function _IsNoWmi(ByVal sThreadItem As AddRemoteThreadItem) As Boolean
        If sThreadItem.Checker.IsWmiConnected = False Then Return True
    End Function

#End Region

#Region " _IsNoSam "

    Private Function _IsNoSam(ByVal sThreadItem As AddRemoteThreadItem) As Boolean
        ' The NoSam check applies only to local user and group scans. Process and service scans
        ' still run on domain controllers.
        If FSForm.FormType.IsScanLocal = False Then Return Nothing
        If sThreadItem.Checker.IsDomainController = True _
            Then sThreadItem.Message = InterfaceStrings.strFrInterfaceNoSam : Return True
    End Function

#End Region

End Class
End Namespace

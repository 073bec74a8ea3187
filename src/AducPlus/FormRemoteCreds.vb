Imports Localization

Namespace AducPlus
Public Class FormRemoteCreds

#Region " Properties "

    Private FSForm As FormSecond
    Private ArrThreadItems As ArrayList
    Private ArrPasswords As New ArrayList
    Private ArrNames As New ArrayList
    Private ResultCount As Integer
    Private IsBusy As Boolean
    Private LastItem As AddRemoteThreadItem
    Private NextItem As AddRemoteThreadItem

#End Region

#Region " New "

    ''' <summary>
    ''' FSForm owns the grid, buttons, timer and IsInterrupted flag that every step of a run reads
    ''' and writes.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond)
        FSForm = sForm
    End Sub

#End Region

#Region " Buttons "

    Public Sub Buttons(ByVal sButton As myButton)
        Select Case sButton.Text
            Case InterfaceStrings2.strFrInterfaceStop : DoStop()
            Case InterfaceStrings2.strFrInterfaceRun : DoRun()
        End Select
    End Sub

#End Region

#Region " DoStop "

    Private Sub DoStop()
        DoFinish()
    End Sub

#End Region

#Region " DoRun "

    Private Sub DoRun()
        ' Either check shows its own message and returns True, so a failed check leaves the grid
        ' and progress bar as they were.
        If _BuildCheckPasswordBox() Then Return
        If _BuildCheckNameBox() Then Return
        DoBefore()
        ' The item list is built only once for this object, so later runs reuse the same items and
        ' their handled state.
        DoAssignment()
        DoFinal()
    End Sub

    ''' <summary>
    ''' A second run skips ThreadGetArray, so the item list is never rebuilt after the first run.
    ''' </summary>
    Private Sub DoAssignment()
        If ArrThreadItems IsNot Nothing Then Return
        Dim u As New ThreadGetArray(FSForm)
        ArrThreadItems = u.GetArray()
    End Sub

    ''' <summary>
    ''' An empty list ends the run here and no timer is started.
    ''' </summary>
    Private Sub DoFinal()
        If _IsNoFiltered Then Return
        _DoCheckReset()
        _DoTextColor()
        _DoStart()
    End Sub

    Private Sub _DoCheckReset()
        ' With myCheckBox2 checked every item is cleared and the cursor is reset, so the whole
        ' list is processed again. Otherwise only items not yet handled are sent to threads.
        If FSForm.myCheckBox2.Checked = False Then Return
        LastItem = Nothing
        For Each Item As AddRemoteThreadItem In ArrThreadItems
            Item.Clear()
        Next
    End Sub

    Private Sub _DoTextColor()
        ' Items handled in an earlier run get their rows re-added and count toward ResultCount.
        ' For this, DoBefore must already have set the button to Stop and cleared IsInterrupted,
        ' or Filter drops every row.
        For Each Item As AddRemoteThreadItem In ArrThreadItems
            If Item.IsHandled _
                Then Filter(Item)
        Next
    End Sub

    Private Sub _DoStart()
        StartTimer()
    End Sub

#End Region

#Region " DoBefore "

    Private Sub DoBefore()
        ResultCount = 0
        FSForm.IsInterrupted = False
        ArrPasswords.Clear()
        ArrNames.Clear()
        FSForm.myDataGridView1.Rows.Clear()
        FSForm.myProgressBar1.Value = 0
        FSForm.myProgressBar1.Visible = True
        FSForm.myButton1.Text = InterfaceStrings2.strFrInterfaceStop
        FSForm.Refresh()
    End Sub

#End Region

#Region " DoResult "

    Private Sub DoResult()
        ResultCount += 1
        ' Percentage of items shown so far. CInt rounds half to even, so 3 of 8 gives 37.5 and
        ' shows 38, and 1 of 8 gives 12.5 and shows 12. Count is never 0 here, because an empty
        ' list ends the run in _IsNoFiltered.
        FSForm.myProgressBar1.Value = CInt(ResultCount / ArrThreadItems.Count * 100)
        FSForm.myProgressBar1.Refresh()
    End Sub

#End Region

#Region " DoToolStrip "

    Private Sub DoToolStrip()
        Helpers.GridHelpers.ToolStrip(FSForm.myDataGridView1, FSForm.myToolStripStatusLabel1)
    End Sub

#End Region

#Region " DoFinish "

    Private Sub DoFinish()
        ' Setting IsInterrupted makes Filter and _IsStop ignore workers that finish after Stop was
        ' pressed.
        FSForm.IsInterrupted = True
        _StopTimer()
        FSForm.myProgressBar1.Value = 0
        FSForm.myProgressBar1.Visible = False
        FSForm.myButton1.Text = InterfaceStrings2.strFrInterfaceRun
        FSForm.Refresh()
        Dim uFinish As New Finish
        uFinish.DoFinish()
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

    ''' <summary>
    ''' Each tick starts at most one worker. IsBusy stops a tick from running inside another, and
    ''' GetNextItem catches every exception, so IsBusy is always cleared.
    ''' </summary>
    Public Sub TimerTick()
        If _IsMaxThreadCountReached() Then Return
        If _IsLastItemSet() Then Return
        If IsBusy Then Return
        IsBusy = True
        GetNextItem()
        IsBusy = False
    End Sub

    Private Function _IsLastItemSet() As Boolean
        ' Return Nothing in a Boolean function yields False, here and in the other checks.
        If LastItem Is Nothing Then Return Nothing
        If LastItem.IsLastItem Then Return True
    End Function

#End Region

#Region " GetNextItem "

    Private Sub GetNextItem()
        Try
            ' LastItem is the cursor through ArrThreadItems. The Finally block moves it forward
            ' even when CanAddThread rejects the item, so handled and busy items are stepped over.
            NextItem = New ThreadNextItem().GetItem(LastItem, ArrThreadItems)

            If CanAddThread() = False Then Return

            Dim uAt As New AllThreads(FSForm, AddressOf ProcessDelegate, NextItem)
            uAt.Start()
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            LastItem = NextItem
        End Try
    End Sub

#End Region

#Region " CanAddThread "

    Private Function CanAddThread() As Boolean
        If NextItem Is Nothing Then Return Nothing
        If NextItem.IsHandled Then Return Nothing
        If NextItem.IsInThread Then Return Nothing
        ' IsInThread is set before the worker starts, so the next tick cannot hand the same item
        ' to a second thread.
        NextItem.IsInThread = True
        Return True
    End Function

#End Region

#Region " RunThread "

    Public Sub RunThread(ByVal sThreadItem As AddRemoteThreadItem, ByVal FSAllThreads As AllThreads)
        Try
            If sThreadItem Is Nothing Then Return
            Helper1(sThreadItem)
            Helper2(sThreadItem)
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            ' This runs in Finally, so the item is reported back even when a step throws.
            FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)
        End Try
    End Sub

    Private Sub Helper1(ByVal a As AddRemoteThreadItem)
        ' Helper1 and Helper2 share myCheckBox1 and myTextbox1. The form type decides whether they
        ' mean a password or a new name.
        If FSForm.FormType.TypeIsThreadedAndPasswordSet = False Then Return
        _RunThreadPassword(a)
        _RunThreadPasswordCreate(a)
    End Sub

    Private Sub _RunThreadPassword(ByVal a As AddRemoteThreadItem)
        _CreatePassword(a)
        _SetPassword(a)
    End Sub

    Private Sub _CreatePassword(ByVal a As AddRemoteThreadItem)
        Try
            If FSForm.myCheckBox1.Checked = False Then Return
            Dim um As String = String.Empty
            ' The loop ends only once it keeps a 20-character value not already given out in this
            ' run. ArrPasswords is cleared in DoBefore, so values are unique per run only.
            While um.Length <> 20
                um = RKey.Generate(20, True)
                SyncLock ArrPasswords
                    If ArrPasswords.Contains(um) Then
                        um = String.Empty
                    Else
                        ArrPasswords.Add(um)
                    End If
                End SyncLock
            End While
            a.Password = um
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub

    Private Sub _SetPassword(ByVal a As AddRemoteThreadItem)
        If FSForm.myCheckBox1.Checked = True Then Return
        a.Password = FSForm.myTextbox1.Text
    End Sub

    Private Sub _RunThreadPasswordCreate(ByVal a As AddRemoteThreadItem)
        ' The guards run in this order, and the first one that applies sets the outcome. The
        ' policy message is set only when ChangePassword itself returns False.
        If _IsNoWmi(a) Then Return
        If _IsNoSam(a) Then Return
        If _IsEmptyAdminName(a) Then Return
        If _CreatePasswordIsSame(a) Then Return
        a.Success = InterfaceStrings2.strFrInterfaceThepasswordcouldnotbesetChecktheminimumpasswordlengthpasswordcomplexityandpasswordhistoryrequirements
    End Sub

    Private Function _CreatePasswordIsSame(ByVal a As AddRemoteThreadItem) As Boolean
        Dim ug As New SamAccounts(a.Checker)
        If ug.ChangePassword(a.AdminName, a.Password) = False Then Return Nothing
        a.Success = InterfaceStrings2.strFrInterfacePasswordhasbeensuccessfullychanged
        Return True
    End Function

    Private Sub Helper2(ByVal a As AddRemoteThreadItem)
        If FSForm.FormType.TypeIsThreadedAndNameSet = False Then Return
        _RunThreadName(a)
        _RunThreadNameCreate(a)
    End Sub

    Private Sub _RunThreadName(ByVal a As AddRemoteThreadItem)
        _CreateName(a)
        _SetName(a)
    End Sub

    Private Sub _CreateName(ByVal a As AddRemoteThreadItem)
        Try
            If FSForm.myCheckBox1.Checked = False Then Return
            Dim um As String = String.Empty
            ' Same rule as for passwords, with 10 characters and ArrNames.
            While um.Length <> 10
                um = RKey.Generate(10, False)
                SyncLock ArrNames
                    If ArrNames.Contains(um) Then
                        um = String.Empty
                    Else
                        ArrNames.Add(um)
                    End If
                End SyncLock
            End While
            a.NewAdminName = um
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub

    Private Sub _SetName(ByVal a As AddRemoteThreadItem)
        If FSForm.myCheckBox1.Checked = True Then Return
        a.NewAdminName = FSForm.myTextbox1.Text
    End Sub

    Private Sub _RunThreadNameCreate(ByVal a As AddRemoteThreadItem)
        If _IsNoWmi(a) Then Return
        If _IsNoSam(a) Then Return
        If _IsEmptyAdminName(a) Then Return
        If _NameEqualsNewName(a) Then Return
        ' A stop is checked just before ChangeName, so a stopped run renames no more computers.
        If _IsStop() Then Return
        If _NameIsDifferent(a) Then Return
        a.Success = InterfaceStrings2.strFrInterfaceAnunidentifiedErroroccurred
    End Sub

    Private Function _NameIsDifferent(ByVal a As AddRemoteThreadItem) As Boolean
        Dim ug As New SamAccounts(a.Checker)
        If ug.ChangeName(a.AdminName, a.NewAdminName) = False Then Return Nothing
        a.Success = InterfaceStrings2.strFrInterfaceAdministratorNamehasbeensuccessfullychanged
        Return True
    End Function

#End Region

#Region " ProcessDelegate "

    Public Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            If sThreadItem Is Nothing Then Return
            Filter(sThreadItem)
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            Dim u As New WriteOutput
            u.WriteArrayToBox()
        End Try
    End Sub

#End Region

#Region " Filter "

    Private Sub Filter(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            If _IsCorrectForm() = False Then Return
            If _IsNoStop() Then Return
            BuildNewRow(sThreadItem)
            BuildNewColumns(sThreadItem)
            AddRow(sThreadItem)
            DoResult()
            DoToolStrip()
            _IsThreadsFinished()
        Catch ex As Exception
            Dim uEx As New ErrControl(ex)
            uEx.FormErCon()
        Finally
            ' The item is marked handled even when the run was stopped or the row failed. This
            ' keeps CanAddThread from sending it to a thread again.
            sThreadItem.IsInThread = False
            sThreadItem.IsHandled = True
        End Try
    End Sub

    Private Sub BuildNewRow(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            sThreadItem.Row = Nothing
            For Each Column As myDataGridViewColumn In FSForm.myDataGridView1.Columns
                sThreadItem.Row.Cells.Add(New myDataGridViewTextBoxCell(String.Empty, Column.Propdata))
            Next
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub

    Private Sub BuildNewColumns(ByVal sThreadItem As AddRemoteThreadItem)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrComputer, sThreadItem.ComputerName)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrConnection, sThreadItem.Connection)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrOutput, sThreadItem.Success)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrOldName, sThreadItem.AdminName)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrNewName, sThreadItem.NewAdminName)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrAdminName, sThreadItem.AdminName)
        sThreadItem.Row.SetValue(LocalizedStrings.strFrPassword, sThreadItem.Password)
    End Sub

    Private Sub AddRow(ByVal sThreadItem As AddRemoteThreadItem)
        FSForm.myDataGridView1.Rows.Add(sThreadItem.Row)
    End Sub

#End Region

#Region " _IsThreadsFinished "

    Private Sub _IsThreadsFinished()
        ' The run ends when rows shown equal the number of items, including items re-shown from an
        ' earlier run.
        If ResultCount <> ArrThreadItems.Count Then Return
        DoFinish()
    End Sub

#End Region

#Region " Helpers "

    Private Function _IsStop() As Boolean
        If FSForm.IsInterrupted = False Then Return Nothing
        FSForm.BeginInvoke(New Action(AddressOf DoFinish))
        Return True
    End Function

    Private Function _BuildCheckPasswordBox() As Boolean
        If FSForm.FormType.TypeIsThreadedAndPasswordSet = False Then Return Nothing
        If FSForm.myCheckBox1.Checked = True Then Return Nothing
        ' Text of 7 characters or fewer is rejected, so the minimum is 8. A generated password
        ' skips this check.
        If FSForm.myTextbox1.Text.Length <= 7 Then
            Dim ua As New MessageAsker(FSForm)
            ua.AskMessageBox(InterfaceStrings.strFrInterfacePassworddoesnotmeetminimumpasswordlengthof8characters, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function

    Private Function _BuildCheckNameBox() As Boolean
        If FSForm.FormType.TypeIsThreadedAndNameSet = False Then Return Nothing
        If FSForm.myCheckBox1.Checked = True Then Return Nothing
        If FSForm.myTextbox1.Text <> String.Empty Then Return Nothing
        Dim ua As New MessageAsker(FSForm)
        ua.AskMessageBox(InterfaceStrings.strFrInterfaceNamedoesnotmeetminimumlengthof1character, InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function

    Private Function _IsNoFiltered() As Boolean
        If ArrThreadItems.Count = 0 Then
            DoToolStrip()
            DoFinish()
            Return True
        End If
    End Function

    Private Function _IsMaxThreadCountReached() As Boolean
        ' This counts every thread in the process, including the UI and runtime threads, not only
        ' workers.
        If Process.GetCurrentProcess.Threads.Count >= Helpers.Delimiters.SettingThreadMax Then Return True
    End Function

    Private Function _IsCorrectForm() As Boolean
        If FSForm Is Nothing Then Return Nothing
        If FSForm.IsDisposed Then Return Nothing
        If FSForm.IsInterrupted Then Return Nothing
        Return True
    End Function

    Private Function _IsNoStop() As Boolean
        ' Rows are added only while the button reads Stop, that is, during a run.
        If FSForm.myButton1.Text <> InterfaceStrings2.strFrInterfaceStop Then Return True
    End Function

    Private Function _IsNoWmi(ByVal a As AddRemoteThreadItem) As Boolean
        If a.Checker.IsWmiConnected = False Then Return True
    End Function

    Private Function _IsNoSam(ByVal a As AddRemoteThreadItem) As Boolean
        ' A domain controller has no local SAM account database, so the item stops here with the
        ' NoSam message.
        If a.Checker.IsDomainController = True Then a.Success = InterfaceStrings.strFrInterfaceNoSam : Return True
    End Function

    Private Function _IsEmptyAdminName(ByVal a As AddRemoteThreadItem) As Boolean
        If a.AdminName = String.Empty _
            Then a.Success = InterfaceStrings2.strFrInterfaceAdministratorAccountcouldnotbelocated : Return True
    End Function

    Private Function _NameEqualsNewName(ByVal a As AddRemoteThreadItem) As Boolean
        If a.AdminName = a.NewAdminName _
            Then a.Success = InterfaceStrings2.strFrInterfaceAdministratorAccountalreadysettoNewName : Return True
    End Function

#End Region

End Class
End Namespace

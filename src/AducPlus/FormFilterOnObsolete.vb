' Drives a filter window that lists directory items by a logon property compared with a picked
' date, in obsolete or active mode, optionally limited to chosen domain controllers. UI handlers
' set the mode flags, MyProperty, MyDateTime and ArrServers. Run starts a worker thread that walks
' FilterAdProps.ArrThreadItems, processes each item and hands it to the UI thread through
' Form.Invoke. There SetFormToProperties applies the filter chain and adds the items that pass.
' The abort flag in FilterAdProps is the shared signal that stops both the loop and further UI
' calls, and once items are gathered a date or checkbox change re-filters them on the UI thread
' without a new run.
Imports System.Threading
Imports Localization

Namespace AducPlus
Public Class FormFilterOnObsolete
    Inherits Object
    ''' <summary>
    ''' Worker started by EnterRunThread; AbortThread touches it only while it is alive.
    ''' </summary>
    Private myThread As Thread
    ''' <summary>
    ''' Delegate given to Form.Invoke so that SetFormToProperties runs on the form's UI thread.
    ''' </summary>
    Private myEventHandler As New ThreadDataHandler(AddressOf SetFormToProperties)
    Public Form As FormSecond

    ''' <summary>
    ''' Domain controller mode: SetDcFlags sets exactly one of IsDefault, IsSelection and IsExcept;
    ''' LoadDateTime sets IsDefault on load.
    ''' </summary>
    Public IsDefault As Boolean
    Public IsSelection As Boolean
    Public IsExcept As Boolean
    ''' <summary>
    ''' AddServer entries chosen in selection or except mode; DoOwnStuff passes them to each item's
    ''' SetDCs when IsDefault is False, and ClearServers empties them when the mode changes.
    ''' </summary>
    Public ArrServers As New ArrayList()

    ''' <summary>
    ''' Copied from Form.FormType by LoadSomeValues; the IsObsolete and IsActive pairs decide which
    ''' date check in NullLastLogonError applies, and the Scan flags also decide whether EnterRun
    ''' loads inherited items.
    ''' </summary>
    Public IsObsolete As Boolean
    Public IsScanObsolete As Boolean
    Public IsActive As Boolean
    Public IsScanActive As Boolean

    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub


    ''' <summary>
    ''' Order matters: the mode flags must be set before EnterRun tests them, and MyProperty and
    ''' MyDateTime before any filtering.
    ''' </summary>
    Public Sub LoadForm()
        LoadSomeValues()
        LoadDateTime()
        EnterRun()
    End Sub

    Private Sub LoadSomeValues()
        Me.IsObsolete = Me.Form.FormType.IsObsolete
        Me.IsScanObsolete = Me.Form.FormType.IsScanObsolete
        Me.IsActive = Me.Form.FormType.IsActive
        Me.IsScanActive = Me.Form.FormType.IsScanActive
    End Sub

    ''' <summary>
    ''' Starts with the LastLogon property and the picker's current date, in default domain
    ''' controller mode.
    ''' </summary>
    Private Sub LoadDateTime()
        Me.MyDateTime = Me.Form.myDateTimePicker1.Value
        Me.MyProperty = LocalizedStrings.strFrLastLogon
        IsDefault = True
    End Sub

    Private Sub EnterRun()
        ' Only the scan modes load inherited items here.
        If (IsScanObsolete = False) And (IsScanActive = False) Then Return
        Me.FilterAdProps.LoadInheritedItems()
    End Sub


    Public Sub Abort()
        ' The flag is set before the thread is aborted, so the loop in RunThread and the Finally
        ' that calls InvokeSetFormToProperties see it and make no further Form.Invoke.
        SetIsAborted()
        AbortThread()
    End Sub

    Private Sub SetIsAborted()
        Me.FilterAdProps.IsAborted = True
    End Sub

    ''' <summary>
    ''' Does nothing unless the form is waiting and the worker thread exists and is still alive.
    ''' </summary>
    Private Sub AbortThread()
        If Not Form.IsWait Then Return
        If myThread Is Nothing Then Return
        If Not myThread.IsAlive Then Return
        FilterAdSurround.AbortWorker(myThread)
    End Sub

    ''' <summary>
    ''' Dispatches on the button's caption, so a button whose text is neither Run nor Stop does
    ''' nothing.
    ''' </summary>
    Public Sub Buttons(ByVal sButton As myButton)
        Select Case sButton.Text
            Case InterfaceStrings2.strFrInterfaceRun
                EnterRunThread()
            Case InterfaceStrings2.strFrInterfaceStop
                EnterStop()
                ' After stopping, the checkbox and date picker are enabled again, but only once
                ' items have been gathered.
                SetMyControls(True)
        End Select
    End Sub

    Private Sub SetMyControls(ByVal b As Boolean)
        If Me.FilterAdProps.ArrIsGathered = False Then Return
        Form.myCheckBox1.Enabled = b
        Form.myDateTimePicker1.Enabled = b
    End Sub

    ''' <summary>
    ''' The list view is emptied first; each of the two handlers returns unless the button belongs
    ''' to its group. The checkbox and date picker are then disabled if items were gathered.
    ''' </summary>
    Public Sub DoRadioButtons(ByVal sRadioButton As myRadioButton)
        Form.myListView1.Items.Clear()
        Me.DoFilterRadioButtons(sRadioButton)
        Me.DoDcRadioButtons(sRadioButton)
        SetMyControls(False)
    End Sub

    Private Sub DoFilterRadioButtons(ByVal myRadioButton As myRadioButton)
        ' Only the three logon property buttons are handled here.
        If (myRadioButton.Name <> LabelStrings.LabelText004) And (myRadioButton.Name <> LabelStrings.LabelText005) And (myRadioButton.Name <> LabelStrings.LabelText006) Then Return
        SetMyProperty(myRadioButton)
        ' For the chosen property, ChangeReplacePropData is called once with each of the other two
        ' property names paired with the chosen one; e.g. LabelText005 pairs LastLogon and
        ' BothLogons each with LastLogonTimeStamp.
        ChangeReplacePropData(myRadioButton)
    End Sub

    Private Sub SetMyProperty(ByVal myRadioButton As myRadioButton)
        If myRadioButton.Name = LabelStrings.LabelText004 Then
            Me.MyProperty = LocalizedStrings.strFrLastLogon
        ElseIf myRadioButton.Name = LabelStrings.LabelText005 Then
            Me.MyProperty = LocalizedStrings.strFrLastLogonTimeStamp
        ElseIf myRadioButton.Name = LabelStrings.LabelText006 Then
            Me.MyProperty = LocalizedStrings.strFrBothLogons
        End If
    End Sub

    Private Sub ChangeReplacePropData(ByVal myRadioButton As myRadioButton)
        If myRadioButton.Name = LabelStrings.LabelText004 Then
            Form.myListView1.ChangeReplacePropData(LocalizedStrings.strFrLastLogonTimeStamp, LocalizedStrings.strFrLastLogon)
            Form.myListView1.ChangeReplacePropData(LocalizedStrings.strFrBothLogons, LocalizedStrings.strFrLastLogon)
        ElseIf myRadioButton.Name = LabelStrings.LabelText005 Then
            Form.myListView1.ChangeReplacePropData(LocalizedStrings.strFrLastLogon, LocalizedStrings.strFrLastLogonTimeStamp)
            Form.myListView1.ChangeReplacePropData(LocalizedStrings.strFrBothLogons, LocalizedStrings.strFrLastLogonTimeStamp)
        ElseIf myRadioButton.Name = LabelStrings.LabelText006 Then
            Form.myListView1.ChangeReplacePropData(LocalizedStrings.strFrLastLogon, LocalizedStrings.strFrBothLogons)
            Form.myListView1.ChangeReplacePropData(LocalizedStrings.strFrLastLogonTimeStamp, LocalizedStrings.strFrBothLogons)
        End If
    End Sub


    Private Sub DoDcRadioButtons(ByVal sRadioButton As myRadioButton)
        If (sRadioButton.Name <> LabelStrings.LabelText007) And (sRadioButton.Name <> LabelStrings.LabelText008) And (sRadioButton.Name <> LabelStrings.LabelText009) Then Return
        ' Each setter returns unless the button is its own, so one of them acts.
        SetDefaultDcs(sRadioButton)
        SetSelectionDcs(sRadioButton)
        SetExceptDcs(sRadioButton)
    End Sub

    Private Sub SetDefaultDcs(ByVal sRadioButton As myRadioButton)
        If sRadioButton.Name <> LabelStrings.LabelText007 Then Return
        SetDcFlags(True, False, False)
    End Sub

    Private Sub SetSelectionDcs(ByVal sRadioButton As myRadioButton)
        If sRadioButton.Name <> LabelStrings.LabelText008 Then Return
        ClearServers(sRadioButton)
        SetDcFlags(False, True, False)
        ' Opens a new FormSecond, passed this form, and builds it for PrimaryStrings.Text327.
        Dim myFormSecond As New FormSecond(Form)
        myFormSecond.BuildForm(PrimaryStrings.Text327)
    End Sub

    Private Sub SetExceptDcs(ByVal sRadioButton As myRadioButton)
        If sRadioButton.Name <> LabelStrings.LabelText009 Then Return
        ClearServers(sRadioButton)
        SetDcFlags(False, False, True)
        Dim myFormSecond As New FormSecond(Form)
        myFormSecond.BuildForm(PrimaryStrings.Text327)
    End Sub

    ''' <summary>
    ''' The parameters shadow the fields, hence the Me. qualifiers.
    ''' </summary>
    Private Sub SetDcFlags(ByVal IsDefault As Boolean, ByVal IsSelection As Boolean, ByVal IsExcept As Boolean)
        Me.IsDefault = IsDefault
        Me.IsSelection = IsSelection
        Me.IsExcept = IsExcept
    End Sub

    ''' <summary>
    ''' Runs before SetDcFlags, so the flags still hold the previous mode. Example: with IsSelection
    ''' True, clicking LabelText008 again keeps ArrServers, while clicking LabelText009 clears it
    ''' because IsExcept is still False.
    ''' </summary>
    Private Sub ClearServers(ByVal myRadioButton As myRadioButton)
        If (myRadioButton.Name = LabelStrings.LabelText008) AndAlso (Me.IsSelection = True) Then Return
        If (myRadioButton.Name = LabelStrings.LabelText009) AndAlso (Me.IsExcept = True) Then Return
        Me.ArrServers.Clear()
    End Sub

    ''' <summary>
    ''' Keeps MyDateTime in step with the picker and, once items are gathered, re-filters them
    ''' against the new date.
    ''' </summary>
    Public Sub DoDateTimePickers()
        Try
            If Form.myDateTimePicker1 Is Nothing Then Return
            Me.MyDateTime = Form.myDateTimePicker1.Value
            DoIfIsAdded()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Public Sub DoCheckboxes(ByVal sCheckBox As myCheckBox)
        Try
            ' Each setter checks the checkbox name itself, so at most one of them acts.
            SetDateTimePickerFlag(sCheckBox)
            SetCheckBoxReRunFlag(sCheckBox)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Sub SetDateTimePickerFlag(ByVal sCheckBox As myCheckBox)
        If sCheckBox.Name <> LabelStrings.LabelText011 Then Return
        DoIfIsAdded()
    End Sub

    Private Sub SetCheckBoxReRunFlag(ByVal sCheckBox As myCheckBox)
        If sCheckBox.Name <> LabelStrings.LabelText012 Then Return
        ' Read by the next EnterRunThread, which passes it to FilterAdRefreshOnRerun.
        Me.IsReRun = sCheckBox.Checked
    End Sub

    Public Sub WhatsWhat()
        Dim myFormSecond As New FormSecond(Form)
        myFormSecond.BuildForm(PrimaryStrings.Text106)
    End Sub
#Region "Re_Prerun"

    ''' <summary>
    ''' Re-filters without a new run: only after items are gathered, PreRun is called and each
    ''' gathered item goes straight through SetFormToProperties, with no Invoke, because this
    ''' already runs on the UI thread.
    ''' </summary>
    Private Sub DoIfIsAdded()
        If Me.FilterAdProps.ArrIsGathered = False Then Return
        Me.FilterAdProps.PreRun()
        SetFormToGatheredItems()
    End Sub

    Private Sub SetFormToGatheredItems()
        For Each threadData As FilterAdData In Me.FilterAdProps.ArrThreadItems
            SetFormToProperties(threadData)
        Next
    End Sub

#End Region

#Region "Thread"
    ''' <summary>
    ''' Set by the LabelText012 checkbox.
    ''' </summary>
    Private IsReRun As Boolean

    ''' <summary>
    ''' Any of the three guards may show a prompt and cancel the run. After them the processed
    ''' counter is zeroed and the per-server notify flags are reset before PreRun, and the form is
    ''' switched by SetForm(False) before the worker starts.
    ''' </summary>
    Private Sub EnterRunThread()
        If IfIsHigherLimit() = True Then Return
        If IfIsNoLastLogon() Then Return
        If IfIsNoDcs() Then Return

        Me.FilterAdProps.intProcessedThreadItems = 0
        SetAreadyCounted()
        Me.FilterAdProps.PreRun()


        Dim myFilterAddSurround As New FilterAdSurround(Form)
        myFilterAddSurround.SetForm(False)

        Dim myFilterAdRefreshOnRerun As New FilterAdRefreshOnRerun(Me.FilterAdProps)
        myFilterAdRefreshOnRerun.SetForm(Me.IsReRun)

        ' The worker touches the form only through InvokeSetFormToProperties.
        myThread = New Thread(AddressOf Me.RunThread)
        myThread.Start()
    End Sub

    Private Sub SetAreadyCounted()
        ' Resets NotifyHasBeenMade on every server of each domain in Helpers.AppHelper.ArrDomains
        ' that has a server list.
        For Each myDomain As AddDomain In Helpers.AppHelper.ArrDomains
            If Not myDomain.myArrAddServers Is Nothing Then
                For Each myServer As AddServer In myDomain.arrAddServers
                    myServer.NotifyHasBeenMade = False
                Next
            End If
        Next

    End Sub

    ''' <summary>
    ''' Abort raises the flag and stops the worker before DoEnd runs.
    ''' </summary>
    Private Sub EnterStop()
        Abort()
        Me.FilterAdProps.DoEnd()
    End Sub

    ''' <summary>
    ''' Worker body. The abort flag is checked before each item, and a ThreadAbortException is
    ''' caught silently so an abort is not reported as an error. The Finally sends Nothing to the UI
    ''' thread unless aborted; there IfIsAbortedThreadItem rejects it, and DoOther(Nothing) still
    ''' runs.
    ''' </summary>
    Public Sub RunThread()
        Try
            For Each myThreadData As FilterAdData In Me.FilterAdProps.ArrThreadItems
                If BeAborted() = True Then Return
                RunThreadItem(myThreadData)
            Next
        Catch ex As ThreadAbortException
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            InvokeSetFormToProperties(Nothing)
        End Try
    End Sub

    'this is where Thread is run
    Private Sub RunThreadItem(ByVal threadData As FilterAdData)
        Try
            ' Items of another category are not queried and not counted. InvokeSetFormToProperties still runs for
            ' them, where the same category check rejects them.
            If IsOtherObjCategory(threadData.lItem) = True Then Return
            DoOwnStuff(threadData)
            CreateSubItems(threadData)
            DoNewDoNewStuff(threadData)
            SetProcessedCounter()
        Catch ex As ThreadAbortException
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            ' Runs after a failed item too, so DoOther sees each item once unless an abort or a
            ' disposed form stops the call.
            InvokeSetFormToProperties(threadData)
        End Try
    End Sub

    ''' <summary>
    ''' With IsDefault the item gets Nothing for its domain controllers; otherwise it gets the
    ''' chosen ArrServers.
    ''' </summary>
    Private Sub DoOwnStuff(ByVal threadData As FilterAdData)
        If Me.IsDefault = True Then
            threadData.SetDCs(Nothing)
        Else
            threadData.SetDCs(Me.ArrServers)
        End If
    End Sub

    Private Sub CreateSubItems(ByVal threadData As FilterAdData)
        Dim myCreateSubItemsRestore As New FilterAdCreateSubItemsObsolete(threadData)
        ' Sub-items are built for MyProperty; an item left with only its own column is later
        ' rejected by NullLastLogon.
        myCreateSubItemsRestore.Create(Form.myListView1, MyProperty)
    End Sub

    Private Sub DoNewDoNewStuff(ByVal threadData As FilterAdData)
        Dim myFilterAdRunThreadItem As New FilterAdRunThreadItem(threadData)
        myFilterAdRunThreadItem.RunThreadItem(MyProperty)
    End Sub

    Private Sub SetProcessedCounter()
        Me.FilterAdProps.SetProcessedCounter()
    End Sub

    ''' <summary>
    ''' Form.Invoke blocks the worker until SetFormToProperties has finished on the UI thread, so
    ''' items are applied one at a time in list order. No call is made after an abort or once the
    ''' form is gone, and an exception from the call is reported instead of ending the worker.
    ''' </summary>
    Private Sub InvokeSetFormToProperties(ByVal sThreadData As FilterAdData)
        Try
            If BeAborted() Then Return
            If Me.Form Is Nothing Then Return
            If Me.Form.IsDisposed Then Return

            Form.Invoke(myEventHandler, sThreadData)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Delegate Sub ThreadDataHandler(ByVal sThreadData As FilterAdData)

    'this is where the form is modified
    Private Sub SetFormToProperties(ByVal threadData As FilterAdData)
        ' The Nothing from RunThread's Finally is rejected first; then items without sub-items,
        ' with an empty MyProperty value, or failing a category or date check are skipped.
        ' DoAddItem runs only for items that pass, while DoOther in Finally runs for every call,
        ' including rejected and failing ones.
        Try
            If IfIsAbortedThreadItem(threadData) Then Return
            If NullLastLogon(threadData.lItem) = True Then Return
            If NullParent(threadData.lItem) = True Then Return
            If NullLastLogonError(threadData.lItem) = True Then Return

            Me.FilterAdProps.DoAddItem(threadData.lItem)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            Me.FilterAdProps.DoOther(threadData)
        End Try
    End Sub
#End Region

#Region "PassFilter"
    Private MyProperty As String
    ''' <summary>
    ''' Created on first access with the current Form, so Form must be set, as the constructor does,
    ''' before any use.
    ''' </summary>
    Public ReadOnly Property FilterAdProps() As FilterAdProps
        Get
            If MyFilterAdProps Is Nothing Then
                MyFilterAdProps = New FilterAdProps(Form)
            End If

            Return MyFilterAdProps
        End Get
    End Property
    Private MyFilterAdProps As FilterAdProps
    ''' <summary>
    ''' Date the logon values are compared with; taken from the picker at load and on each picker
    ''' change.
    ''' </summary>
    Dim MyDateTime As Date

#Region "ThreadItemPassFilter"
    Private Function IfIsAbortedThreadItem(ByVal threadData As FilterAdData) As Boolean
        Return IsNothing(threadData)
    End Function

    Private Function BeAborted() As Boolean
        Return Me.FilterAdProps.IsAborted
    End Function

    Private Function NullLastLogon(ByVal sItem As myListViewItem) As Boolean
        ' A count of 1 means the item has only its own text and no sub-item for the logon value.
        Return (sItem.SubItems.Count = 1)
    End Function

    Private Function NullParent(ByVal sItem As myListViewItem) As Boolean
        Return (sItem.GetValue(MyProperty) = String.Empty)
    End Function

    Private Function NullLastLogonError(ByVal sItem As myListViewItem) As Boolean
        ' OrElse stops at the first match; e.g. an item of another category is rejected before its
        ' value is ever parsed as a date.
        Return IsOtherObjCategory(sItem) OrElse _
               ActiveHigher(sItem) OrElse _
               ObsoleteLower(sItem) OrElse _
               ActiveDisabled(sItem) OrElse _
               ObsoleteDisabled(sItem)
    End Function
#End Region
    Private Function IsOtherObjCategory(ByVal sItem As myListViewItem) As Boolean
        Return sItem.ObjCategory <> Me.FilterAdProps.ObjCategory
    End Function

    ''' <summary>
    ''' Rejects a value equal to ConfigTextFourteen in every mode.
    ''' </summary>
    Private Function ActiveHigher(ByVal sItem As myListViewItem) As Boolean
        Return sItem.GetValue(MyProperty) = ConfigTexts.ConfigTextFourteen
    End Function

    ''' <summary>
    ''' Obsolete modes only. A value equal to ConfigTextThirteen passes; any other value is parsed
    ''' as a date and the item is rejected when it is later than MyDateTime, so items on or before
    ''' the picked date remain. A value Date.Parse cannot read throws, and SetFormToProperties
    ''' reports it.
    ''' </summary>
    Private Function ObsoleteLower(ByVal sItem As myListViewItem) As Boolean
        If (Me.IsObsolete = False) And (Me.IsScanObsolete = False) Then Return False
        If sItem.GetValue(MyProperty) = ConfigTexts.ConfigTextThirteen Then Return False
        Return Date.Parse(sItem.GetValue(MyProperty)) > MyDateTime
    End Function

    ''' <summary>
    ''' Active modes only, with the opposite test: ConfigTextThirteen is rejected, and so is a date
    ''' earlier than MyDateTime, so items on or after the picked date remain.
    ''' </summary>
    Private Function ActiveDisabled(ByVal sItem As myListViewItem) As Boolean
        If (Me.IsActive = False) And (Me.IsScanActive = False) Then Return False
        If sItem.GetValue(MyProperty) = ConfigTexts.ConfigTextThirteen Then Return True
        Return Date.Parse(sItem.GetValue(MyProperty)) < MyDateTime
    End Function

    Private Function ObsoleteDisabled(ByVal sItem As myListViewItem) As Boolean
        ' Disabled items are rejected only while myCheckBox1 is ticked.
        If Form.myCheckBox1.Checked = False Then Return False
        Return sItem.IsDisabled = True
    End Function

#End Region

#Region "IfAsks"
    Private Function IfIsHigherLimit() As Boolean
        ' In selection or except mode an empty ArrServers shows a notice and cancels the run;
        ' otherwise the function falls through and returns False.
        If (IsSelection = True) Or (IsExcept = True) Then
            If ArrServers.Count = 0 Then
                Dim myAsk As New MessageAsker(Form)
                myAsk.AskMessageBox(InterfaceStrings.strFrInterfaceYouhavenotselectedanyDomainControllers, InterfaceStrings2.strFrInterfaceInformation)
                Return True
            End If
        End If
    End Function

    Private Function IfIsNoLastLogon() As Boolean
        ' No prompt is shown when the rollback flag is set, in default mode, or when
        ' LastLogonTimeStamp is chosen; otherwise the run goes on only if AskLastLogons returns
        ' True.
        If RollbackFlags.IsNoLastLogon = True Then Return False
        If Me.IsDefault = True Then Return False
        If Me.MyProperty = LocalizedStrings.strFrLastLogonTimeStamp Then Return False

        Dim myAsk As New MessageAsker(Form)
        If myAsk.AskLastLogons() = True Then Return False
        Return True
    End Function

    Private Function IfIsNoDcs() As Boolean
        ' Prompts only for chosen domain controllers with LastLogonTimeStamp, and only if some
        ' domain in ArrDomains is Is2000; the first such domain decides, and without one the
        ' function returns False.
        If RollbackFlags.IsNoLastLogon = True Then Return False
        If Me.IsDefault = True Then Return False
        If Me.MyProperty <> LocalizedStrings.strFrLastLogonTimeStamp Then Return False

        For Each sAddDomain As AddDomain In Helpers.AppHelper.ArrDomains
            If sAddDomain.Is2000 Then
                Dim myAsk As New MessageAsker(Form)
                If myAsk.AskLastLogons() = True Then Return False
                Return True
            End If
        Next
    End Function
#End Region

End Class
End Namespace

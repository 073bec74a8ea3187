' Runs one background task for a FormSecond window and carries its results back to that window's
' UI thread. A constructor stores the window, its build type and one callback delegate. Start then
' uses the build type's flags to pick the window-specific routine, and runs it on a named
' background thread. That routine calls into a part of FormSecond, passing this object, and the
' part reports progress through the Notify methods, which marshal each call through the window.
' KillThread silences callbacks and may abort the thread; ThreadRun finds the tasks to stop in the
' window's ArrFSAllThreads list.
Imports AducPlus

Namespace AducPlus
''' <summary>
''' Each call to Start builds and starts a new thread, and tThread then refers only to the newest
''' one, so KillThread can reach only that thread.
''' </summary>
Public Class AllThreads
    Public Form As FormSecond
    Public BoolAbort As Boolean
    ''' <summary>
    ''' Set by KillThread and never cleared in this class; once True, InvokeUI drops every later
    ''' callback from this task.
    ''' </summary>
    Public BoolIsInterrupted As Boolean
    ''' <summary>
    ''' The constructor's delegate, kept as Object; its type decides which Notify method fits, since
    ''' InvokeUI hands the argument array to it without checking.
    ''' </summary>
    Private oUiObject As Object
    Private tThread As Threading.Thread
    ''' <summary>
    ''' The same window as Form, seen as ISynchronizeInvoke, so callbacks run on the thread that
    ''' owns the window.
    ''' </summary>
    Private iInvoker As ComponentModel.ISynchronizeInvoke
    ''' <summary>
    ''' Read by every build step in Start to choose the routine; taken from the window at
    ''' construction.
    ''' </summary>
    Private FormType As BuildType
    ''' <summary>
    ''' Only the three-argument constructor sets this; with the other overloads it stays Nothing,
    ''' and the remote-computer routines still pass it to RunThread.
    ''' </summary>
    Private myAddThreadItem As AddRemoteThreadItem
    ''' <summary>
    ''' The overloads differ only in delegate type, so the overload chosen fixes which callback
    ''' shape, and so which Notify method, the worker must use.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyRemoteThreadItem)
        Form = sForm
        Me.oUiObject = sNotify
        FormType = sForm.FormType
        Me.iInvoker = sForm
    End Sub


    ''' <summary>
    ''' Same as the other overloads, plus the thread item that the remote-computer routines pass to
    ''' their RunThread calls.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyRemoteThreadItem, ByVal sThreadItem As AddRemoteThreadItem)
        Form = sForm
        Me.oUiObject = sNotify
        FormType = sForm.FormType
        Me.iInvoker = sForm
        myAddThreadItem = sThreadItem
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyAdThreadItem)
        Form = sForm
        Me.oUiObject = sNotify
        FormType = sForm.FormType
        Me.iInvoker = sForm
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyRights)
        Form = sForm
        FormType = sForm.FormType
        Me.iInvoker = sForm
        Me.oUiObject = sNotify
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyDefault)
        Form = sForm
        FormType = sForm.FormType
        Me.iInvoker = sForm
        Me.oUiObject = sNotify
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyAcl)
        Form = sForm
        FormType = sForm.FormType
        Me.iInvoker = sForm
        Me.oUiObject = sNotify
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyArrItems)
        Form = sForm
        FormType = sForm.FormType
        Me.iInvoker = sForm
        Me.oUiObject = sNotify
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyHomePath)
        Form = sForm
        FormType = sForm.FormType
        Me.iInvoker = sForm
        Me.oUiObject = sNotify
    End Sub

    Public Sub New(ByVal sForm As FormSecond, ByVal sNotify As AllThreads.NotifyListViewItem)
        Form = sForm
        FormType = sForm.FormType
        Me.iInvoker = sForm
        Me.oUiObject = sNotify
    End Sub


    ''' <summary>
    ''' Every build step runs in turn, and each one whose flag is set overwrites tThread, so if
    ''' several flags are set the last in this order wins; for example, IsProcess and IsAccessToken
    ''' both True start tAccessToken. If no flag is set, tThread stays Nothing and Thread starts
    ''' nothing.
    ''' </summary>
    Public Sub Start()
        buildProcess()
        buildService()
        buildFullListCreate()
        buildCreateCsv()
        buildBulk()
        buildHomeFolder()
        buildFullListFind()
        buildSendWinMessage()
        BuildScanNetWork()
        BuildMultiplePageCreateRDPMStsc()
        buildCurPageIsSearch()
        buildODirectories()
        buildFindLogon()
        buildCurUsers()
        BuildComputerInfo()
        BuildFandR()
        buildRemoteCreds()
        buildUsersAndPrinters()
        buildGetFileSystemAcls()
        buildGetActiveDirectoryAcls()
        buildActiveDirectoryModify()
        buildEnterAndDeleteObject()
        buildDeleteFromScan()
        buildADMoveCrea()
        BuildAccessToken()
        Thread()
    End Sub

    ''' <summary>
    ''' Marked as background so a running task does not keep the process alive after the foreground
    ''' threads end.
    ''' </summary>
    Private Sub Thread()
        If Not Me.tThread Is Nothing Then
            Me.tThread.IsBackground = True
            Me.tThread.Name = Localization.Labels.N
            Me.tThread.Start()
        End If
    End Sub

    Private Sub buildSendWinMessage()
        If Me.FormType.TypeIsThreadedAndSendDesktopMessage = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf threadSend))
        End If
    End Sub

    Private Sub buildFullListFind()
        If Me.FormType.IsShut Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf threadShut))
        End If
    End Sub

    Private Sub buildFindLogon()
        If Me.FormType.TypeIsThreadedAndCurrentUser = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf threadCur))
        End If
    End Sub

    Private Sub buildCurUsers()
        If Me.FormType.TypeIsThreadedAndCurUsers = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.threadCurs))
        End If
    End Sub

    Private Sub BuildMultiplePageCreateRDPMStsc()
        If Me.FormType.IsMultipleRCPServices Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.BuildMultipleDesktop))
        End If


    End Sub

    Private Sub buildProcess()
        If Me.FormType.IsProcess = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tProcess))
        End If
    End Sub

    Private Sub buildService()
        If Me.FormType.IsService Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tService))
        End If
    End Sub

    Private Sub buildFullListCreate()
        If Me.FormType.IsListAll = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tFullListCreate))
        End If

    End Sub

    Private Sub buildCreateCsv()
        If Me.FormType.TypeIsEventviewerAndAll = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tCreateCsv))
        End If
    End Sub

    Private Sub BuildScanNetWork()
        If Me.FormType.IsScan = True Then

            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tScanRemote))

        End If
    End Sub

    Private Sub BuildComputerInfo()
        If Me.FormType.IsComputerInfo Then

            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.BuildComputerInfoC))

        End If
    End Sub


    Private Sub buildCurPageIsSearch()
        If Me.FormType.IsLocalMultiple Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tLocalMultiple))
        End If
    End Sub

    Private Sub BuildFandR()
        If Me.FormType.IsFindAndReplace Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tFindAndReplace))
        End If
    End Sub

    Private Sub buildRemoteCreds()
        If Me.FormType.IsRemoteCreds Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tRemoteCreds))
        End If
    End Sub

    Private Sub buildADMoveCrea()
        If Me.FormType.IsAdMove Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tAdMoveTo))
        End If
    End Sub

    Private Sub buildEnterAndDeleteObject()
        If Me.FormType.TypeIsEnterAndDeleteObject = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tEnterOrDeleteObject))
        End If
    End Sub

    Private Sub buildBulk()
        If Me.FormType.IsBulk Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tBulk))
        End If
    End Sub

    Private Sub buildHomeFolder()
        If Me.FormType.IsHome Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tHomeDirectory))
        End If
    End Sub

    Private Sub buildODirectories()
        If Me.FormType.IsObsoleteDirs Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tObsoleteDirectories))
        End If
    End Sub

    Private Sub buildUsersAndPrinters()
        If Me.FormType.IsPrinters Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tUsersAndPrinters))
        End If
    End Sub

    Private Sub buildGetFileSystemAcls()
        If Me.FormType.TypeIsGetFsAclsAndAclFileSystem = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tGetFileSystemAcls))
        End If
    End Sub

    Private Sub buildGetActiveDirectoryAcls()
        If Me.FormType.TypeIsGetAdAclsAndAclActiveDirectory = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tGetActiveDirectoryAcls))
        End If
    End Sub

    Private Sub buildActiveDirectoryModify()
        If Me.FormType.TypeIsPropertiesAdAndProps = True Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tProperties))
        End If
    End Sub

    Private Sub BuildAccessToken()
        If Me.FormType.IsAccessToken Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tAccessToken))
        End If
    End Sub

    ''' <summary>
    ''' Shares tLocalMultiple with buildCurPageIsSearch, so both flags lead to
    ''' FormLocalMultiple.RunThread.
    ''' </summary>
    Private Sub buildDeleteFromScan()
        If Me.FormType.TypeIsThreadedAndDeleteFromScan Then
            Me.tThread = New Threading.Thread(New Threading.ThreadStart(AddressOf Me.tLocalMultiple))
        End If
    End Sub


    ''' <summary>
    ''' With sBoolAbort False this only silences callbacks and stops the process timer, and the
    ''' worker runs on to its end unseen. The Try sends any failure, including one from Dispose or
    ''' Abort, to ErrControl.
    ''' </summary>
    Public Sub KillThread(ByVal sBoolAbort As Boolean)
        Try
            ' This is set before anything else so InvokeUI drops every later callback, even when no
            ' abort follows or the abort fails.
            Me.BoolIsInterrupted = True
            If Not Me.Form.myTimer1 Is Nothing Then
                ' Stops the periodic refresh that tProcess set up, whether or not an abort
                ' follows.
                Me.Form.myTimer1.Dispose()
            End If

            If sBoolAbort = False Then Exit Sub
            ' tThread is Nothing when no flag matched, and a thread that has already ended needs
            ' no abort.
            If Me.tThread Is Nothing OrElse Me.tThread.IsAlive = False Then Exit Sub

            ' The worker gets a ThreadAbortException wherever it is, so it does not finish its
            ' remaining steps or callbacks.
            Me.tThread.Abort()

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Each Notify method packs its arguments in the parameter order of the matching delegate
    ''' below. The array must fit the constructor's delegate in count, order and types; otherwise
    ''' Invoke throws and InvokeUI drops the error.
    ''' </summary>
    Public Sub NotifyUIRemoteThreadItem(ByVal sThreadItem As AddRemoteThreadItem)
        Dim a(0) As Object
        a(0) = sThreadItem

        Me.InvokeUI(a)
    End Sub

    Public Sub NotifyUIAdThreadItem(ByVal sThreadItem As AddAdThreadItem)
        Dim a(0) As Object
        a(0) = sThreadItem

        Me.InvokeUI(a)
    End Sub

    Public Sub NotifyUIarrItems(ByVal sArrItems As ArrayList)
        Dim a(0) As Object
        a(0) = sArrItems

        Me.InvokeUI(a)
    End Sub

    ''' <summary>
    ''' Example: NotifyUIDefault(40, item) builds {40, item}, which a NotifyDefault callback
    ''' receives as percent 40 and that item.
    ''' </summary>
    Public Sub NotifyUIDefault(ByVal sIntValue As Integer, ByVal slItem As myListViewItem)
        Dim a(1) As Object
        a(0) = sIntValue
        a(1) = slItem

        Me.InvokeUI(a)
    End Sub


    Public Sub NotifyUIHomePaths(ByVal sIntValue As Integer, ByVal sAddHomePath As AddHomePath)
        Dim a(1) As Object
        a(0) = sIntValue
        a(1) = sAddHomePath

        Me.InvokeUI(a)
    End Sub

    ''' <summary>
    ''' Three elements in NotifyAcl order: percent complete, directory count, then the tree node.
    ''' </summary>
    Public Sub NotifyUIAcl(ByVal sIntPercentComplete As Integer, ByVal sIntDirCount As Integer, ByVal sNode As myTreeNode)
        Dim a(2) As Object
        a(0) = sIntPercentComplete
        a(1) = sIntDirCount
        a(2) = sNode

        Me.InvokeUI(a)
    End Sub

    Public Sub NotifyUIListviewItem(ByVal slItem As myListViewItem)
        Dim a(0) As Object
        a(0) = slItem

        Me.InvokeUI(a)
    End Sub

    ''' <summary>
    ''' Runs the callback on the window's thread and waits for it to return, so the worker cannot
    ''' run ahead of the UI. Each guard returns silently, and the empty Catch swallows any
    ''' exception, whether from the checks or from the callback itself, so the worker never learns
    ''' that a notice was lost.
    ''' </summary>
    Private Sub InvokeUI(ByVal a() As Object)
        Try
            ' Two stop flags apply: this object's own flag, set by KillThread, and the window's
            ' IsInterrupted flag checked below.
            If Me.BoolIsInterrupted = True Then Exit Sub
            If Me.Form Is Nothing Then Exit Sub
            If Me.Form.IsDisposed Then Exit Sub
            If Me.Form.IsInterrupted Then Exit Sub

            If Me.iInvoker Is Nothing Then Exit Sub
            If CType(Me.iInvoker, FormSecond).IsDisposed Then Exit Sub

            ' ISynchronizeInvoke.Invoke blocks the worker until the UI thread has run the delegate
            ' with the elements of a as its arguments.
            Me.iInvoker.Invoke(CType(Me.oUiObject, [Delegate]), a)


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does no long work itself: it hands refreshing to a timer built from the window and this
    ''' object, then the thread ends. KillThread later disposes that timer through Form.myTimer1.
    ''' </summary>
    Private Sub tProcess()
        Me.Form.TimerInterval = Localization.Helpers.Delimiters.SettingProcessesRefresh
        Me.Form.myTimer1 = New myTimer(Me.Form, Me)
        Me.Form.myTimer1.Start()
    End Sub

    ''' <summary>
    ''' threadShut, threadCur and threadCurs follow the same pattern. RunThread runs with the thread
    ''' item while the target part is not loaded. RunThreadFind then runs if IsLoad is True when it
    ''' is checked again after the first step returns.
    ''' </summary>
    Private Sub threadSend()
        Me.sendMsg()
        Me.findSendMsg()
    End Sub

    Private Sub threadShut()
        Me.shutComp()
        Me.findShutComp()
    End Sub

    Private Sub threadCur()
        Me.findCur()
        Me.findFindCur()
    End Sub

    Private Sub threadCurs()
        Me.findCurs()
        Me.findFindCurs()
    End Sub

    Private Sub sendMsg()
        If Me.Form.FormSendDesktopMessage.IsLoad = False Then
            Me.Form.FormSendDesktopMessage.RunThread(Me.myAddThreadItem, Me)
        End If
    End Sub

    Private Sub shutComp()
        If Me.Form.FormComputerShut.IsLoad = False Then
            Me.Form.FormComputerShut.RunThread(Me.myAddThreadItem, Me)
        End If
    End Sub

    Private Sub findCur()
        If Me.Form.FormFindCurrentUser.IsLoad = False Then
            Me.Form.FormFindCurrentUser.RunThread(Me.myAddThreadItem, Me)
        End If
    End Sub

    Private Sub findCurs()
        If Me.Form.FormCurrentUsers.IsLoad = False Then
            Me.Form.FormCurrentUsers.RunThread(Me.myAddThreadItem, Me)
        End If
    End Sub

    ''' <summary>
    ''' Unlike sendMsg and its siblings, these remote routines call RunThread without checking
    ''' IsLoad first.
    ''' </summary>
    Private Sub tScanRemote()
        Me.Form.FormScanRemote.RunThread(Me.myAddThreadItem, Me)
    End Sub

    Private Sub BuildMultipleDesktop()
        Me.Form.FormRemoteDesktopDistribute.RunThread(Me.myAddThreadItem, Me)
    End Sub

    Private Sub BuildComputerInfoC()
        Me.Form.FormComputerInfo.RunThread(Me.myAddThreadItem, Me)
    End Sub

    Private Sub tRemoteCreds()
        Me.Form.FormRemoteCreds.RunThread(Me.myAddThreadItem, Me)
    End Sub

    Private Sub findSendMsg()
        If Me.Form.FormSendDesktopMessage.IsLoad = True Then
            Me.Form.FormSendDesktopMessage.RunThreadFind(Me)
        End If
    End Sub

    Private Sub findShutComp()
        If Me.Form.FormComputerShut.IsLoad = True Then
            Me.Form.FormComputerShut.RunThreadFind(Me)
        End If
    End Sub

    Private Sub findFindCur()
        If Me.Form.FormFindCurrentUser.IsLoad = True Then
            Me.Form.FormFindCurrentUser.RunThreadFind(Me)
        End If
    End Sub

    Private Sub findFindCurs()
        If Me.Form.FormCurrentUsers.IsLoad = True Then
            Me.Form.FormCurrentUsers.RunThreadFind(Me)
        End If
    End Sub

    Private Sub tService()
        Me.Form.FormService.RunThread(Me)
    End Sub

    Private Sub tFullListCreate()
        Me.Form.FormListAll.RunThread(Me)
    End Sub

    Private Sub tCreateCsv()
        Me.Form.FormEventViewer.RunThread(Me)
    End Sub

    Private Sub tLocalMultiple()
        Me.Form.FormLocalMultiple.RunThread(Me)
    End Sub

    Private Sub tFindAndReplace()
        Me.Form.FormFindAndReplace.RunThread(Me)
    End Sub


    Private Sub tAdMoveTo()
        Me.Form.FormAdMoveTo.RunThread(Me)
    End Sub

    Private Sub tEnterOrDeleteObject()
        Me.Form.FormDelete.RunThread(Me)
    End Sub

    Private Sub tProperties()
        Me.Form.FormPropertiesAD.RunThread(Me)
    End Sub

    ''' <summary>
    ''' Only the routines that add this object to ArrFSAllThreads can be reached and killed by
    ''' ThreadRun.doFinish. The add happens on the worker thread, before the work starts.
    ''' </summary>
    Private Sub tBulk()
        Me.Form.ArrFSAllThreads.Add(Me)
        Me.Form.FormBulk.RunThread(Me)
    End Sub

    Private Sub tGetActiveDirectoryAcls()
        Me.Form.ArrFSAllThreads.Add(Me)
        ' Passes the part's own myInfo and the window's PublicNode, both read on the worker thread
        ' when the task begins.
        Me.Form.FormGetActiveDirectoryAcls.RunThread(Me.Form.FormGetActiveDirectoryAcls.myInfo, Me.Form.PublicNode, Me)
    End Sub

    Private Sub tObsoleteDirectories()
        Me.Form.ArrFSAllThreads.Add(Me)
        Me.Form.FormObsoleteDirectories.RunThread(Me.Form.FormObsoleteDirectories.myInfo, Me)
    End Sub

    Private Sub tGetFileSystemAcls()
        Me.Form.ArrFSAllThreads.Add(Me)
        Me.Form.FormGetFileSystemAcls.RunThread(Me.Form.FormGetFileSystemAcls.myInfo, Me.Form.PublicNode, Me)
    End Sub

    Private Sub tUsersAndPrinters()
        Me.Form.ArrFSAllThreads.Add(Me)
        Me.Form.FormUsersAndPrinters.RunThread(Me)
    End Sub

    Private Sub tHomeDirectory()
        Me.Form.ArrFSAllThreads.Add(Me)
        Me.Form.FormHomeDirectory.RunThread(Me)
    End Sub

    Private Sub tAccessToken()
        Me.Form.ArrFSAllThreads.Add(Me)
        Me.Form.FormAccessToken.RunThread(Me)
    End Sub

    ''' <summary>
    ''' Each constructor overload takes one of these, and the worker reports through the Notify
    ''' method whose parameter list matches.
    ''' </summary>
    Public Delegate Sub NotifyAdThreadItem(ByVal sThreadItem As AddAdThreadItem)
    Public Delegate Sub NotifyRemoteThreadItem(ByVal sThreadItem As AddRemoteThreadItem)
    Public Delegate Sub NotifyRights(ByVal sBoolSuccess As Boolean)
    Public Delegate Sub NotifyDefault(ByVal sIntPercentComplete As Integer, ByVal sIItem As myListViewItem)
    Public Delegate Sub NotifyAcl(ByVal sIntPercentComplete As Integer, ByVal sIntDirCount As Integer, ByVal sNode As myTreeNode)
    Public Delegate Sub NotifyArrItems(ByVal sArrItems As ArrayList)
    Public Delegate Sub NotifyHomePath(ByVal sIntPercentComplete As Integer, ByVal sAddHomePath As AddHomePath)
    Public Delegate Sub NotifyListViewItem(ByVal slItem As myListViewItem)
End Class


End Namespace

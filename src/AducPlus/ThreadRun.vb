Imports AducPlus

Namespace AducPlus
Partial Public Class ThreadRun
    Private FForm As FormSecond
    Private FormType As BuildType
    Private nAllTheads As AllThreads
    Public Sub New(ByVal sForm As FormSecond)
        Me.FForm = sForm
        Me.FormType = Me.FForm.FormType
    End Sub

    ''' <summary>
    ''' The steps run in this order. An exception skips the remaining steps and is reported through
    ''' ErrControl.
    ''' </summary>
    Public Sub DoThreads()
        Try
            buildRunThread()
            buildSearchFillTree()
            buildSearchFillListView()
            buildSearchFillItems()
            buildStart()
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    Public Sub DoThreads(ByVal sIntDiep As Integer)
        Try
            ' IntDiep is set before both tree builds run.
            Me.FForm.IntDiep = sIntDiep

            buildFillBaseTree()
            buildFillTreeCont()

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Each build step acts only for its own window type, so one DoThreads serves every window
    ''' below. A step whose button shows Stop ends the running task instead of starting one.
    ''' </summary>
    Private Sub buildRunThread()
        ' Access token: Run and Stop on myButton1. The checks of StayInOnTextbox pick the domain
        ' and computer the worker reads; a failed check starts nothing.
        If Not Me.FormType.IsAccessToken Then Exit Sub
        If Me.FForm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop Then
            Me.doStop(Me.FForm.myButton1, Localization.InterfaceStrings2.strFrInterfaceRun)
            Exit Sub
        End If
        If Not Me.FForm.FormAccessToken.StayInOnTextbox() Then Exit Sub
        Me.buildRunnable()
        Me.fillListView()
        Me.FForm.myListView2.Items.Clear()
        Me.FForm.myListView3.Items.Clear()
        Dim myThread As New AllThreads(Me.FForm, New AllThreads.NotifyListViewItem(AddressOf Me.FForm.DelegateAccessToken))
        myThread.Start()
    End Sub

    Private Sub buildSearchFillTree()
        ' Obsolete directories: Run and Stop on myButton1. The list is emptied by the caller.
        If Not Me.FormType.IsObsoleteDirs Then Exit Sub
        If Me.FForm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop Then
            Me.doStop(Me.FForm.myButton1, Localization.InterfaceStrings2.strFrInterfaceRun)
            Exit Sub
        End If
        Me.buildRunnable()
        Dim myThread As New AllThreads(Me.FForm, New AllThreads.NotifyDefault(AddressOf Me.FForm.DelegateObsoleteDirectories))
        myThread.Start()
    End Sub

    Private Sub buildSearchFillListView()
        ' Users and printers: every call scans anew; the callers empty the lists first.
        If Not Me.FormType.IsPrinters Then Exit Sub
        Me.doShowProgressBar()
        Dim myThread As New AllThreads(Me.FForm, New AllThreads.NotifyDefault(AddressOf Me.FForm.DelegatePrinters))
        myThread.Start()
    End Sub

    Private Sub buildSearchFillItems()
        ' Home and profile paths: Generate and Stop on myButton4. DelegateHomePaths gives the
        ' Generate caption back at the end of the search.
        If Not Me.FormType.IsHome Then Exit Sub
        If Me.FForm.myButton4.Text = Localization.InterfaceStrings2.strFrInterfaceStop Then
            Me.doStop(Me.FForm.myButton4, Localization.InterfaceStrings2.strFrInterfaceGenerate)
            Exit Sub
        End If
        Me.FForm.myButton4.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        Me.doShowProgressBar()
        Dim myThread As New AllThreads(Me.FForm, New AllThreads.NotifyHomePath(AddressOf Me.FForm.DelegateHomePaths))
        myThread.Start()
    End Sub

    Private Sub buildStart()
        ' Bulk: FormBulk sets the Stop caption (myButton1 for a real run, myButton7 for a test
        ' run) after starting, and restores the captions and the bar itself after stopping.
        If Not Me.FormType.IsBulk Then Exit Sub
        If Me.FForm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop Or Me.FForm.myButton7.Text = Localization.InterfaceStrings2.strFrInterfaceStop Then
            Me.doFinish(True)
            Exit Sub
        End If
        Dim myThread As New AllThreads(Me.FForm, New AllThreads.NotifyDefault(AddressOf Me.FForm.DelegateBulk))
        myThread.Start()
    End Sub

    ''' <summary>
    ''' The file-system scan of the node in PublicNode, IntDiep levels deep.
    ''' </summary>
    Private Sub buildFillBaseTree()
        If Not Me.FormType.TypeIsGetFsAclsAndAclFileSystem Then Exit Sub
        Me.FForm.FormGetFileSystemAcls.BeforeThread()
        Me.doShowProgressBar()
        Dim myThread As New AllThreads(Me.FForm, New AllThreads.NotifyAcl(AddressOf Me.FForm.DelegateAclFileSystem))
        myThread.Start()
    End Sub

    ''' <summary>
    ''' The directory scan of the container in PublicNode, IntDiep levels deep.
    ''' </summary>
    Private Sub buildFillTreeCont()
        If Not Me.FormType.TypeIsGetAdAclsAndAclActiveDirectory Then Exit Sub
        Me.FForm.FormGetActiveDirectoryAcls.BeforeThread()
        Me.doShowProgressBar()
        Dim myThread As New AllThreads(Me.FForm, New AllThreads.NotifyAcl(AddressOf Me.FForm.DelegateAclActiveDirectory))
        myThread.Start()
    End Sub

    ''' <summary>
    ''' Aborts the running tasks and gives the button its start caption back. The worker's end
    ''' notice never arrives after the abort, so the bar is hidden here.
    ''' </summary>
    Private Sub doStop(ByVal sButton As myButton, ByVal strCaption As String)
        Me.doFinish(True)
        sButton.Text = strCaption
        Me.doHideProgressBar()
    End Sub

    ''' <summary>
    ''' This touches controls, so it must run on the UI thread. Refresh paints now instead of
    ''' waiting for the message loop.
    ''' </summary>
    Private Sub buildRunnable()
        Me.FForm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        Me.FForm.myToolStripStatusLabel1.Text = String.Empty
        Me.FForm.myProgressBar1.Value = 0
        Me.FForm.myProgressBar1.Visible = True
        Me.FForm.myProgressBar1.Refresh()
        Me.FForm.Refresh()
    End Sub

    Private Sub fillListView()
        Me.FForm.myListView1.Items.Clear()
        Me.FForm.ArrItems.Clear()
    End Sub

    ''' <summary>
    ''' sFinishDialog becomes the abort flag. False only cuts each task off from the UI; True also
    ''' aborts live threads.
    ''' </summary>
    Private Sub doFinish(ByVal sFinishDialog As Boolean)
        Try

            Dim a As Integer

            For a = 0 To FForm.ArrFSAllThreads.Count - 1

                Me.nAllTheads = CType(FForm.ArrFSAllThreads(a), AllThreads)


                If Not Me.nAllTheads Is Nothing Then
                    Me.nAllTheads.KillThread(sFinishDialog)
                End If


            Next
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        Finally
            ' Finish runs even when a kill throws or the list is empty.
            Dim myf As New Finish
            myf.DoFinish()
        End Try
    End Sub

    Private Sub doHideProgressBar()
        Me.FForm.myProgressBar1.Value = 0
        Me.FForm.myProgressBar1.Visible = False
        Me.FForm.Refresh()
    End Sub

    Private Sub doShowProgressBar()
        Me.FForm.myProgressBar1.Value = 0
        Me.FForm.myProgressBar1.Visible = True
        Me.FForm.myProgressBar1.Refresh()
        Me.FForm.Refresh()
    End Sub
End Class
End Namespace

' Lists the disabled items of the scanned category. A worker thread walks the gathered items,
' builds sub-items for those whose category matches FilterAdProps, and counts them as processed.
' Every item then goes through Form.Invoke to DoBuildDataNoArgs, which adds only items of that
' category whose IsDisabled is True. Stop raises the shared abort flag, which also halts further
' Invoke calls, and ends the run from the UI thread.
Imports System.Threading

Namespace AducPlus
    Public Class FormFilterDisabled

#Region "Threads"

        Private objThread As Thread

        Private Delegate Sub DisabledItemHandler(ByVal sThreadData As FilterAdData)

        ''' <summary>
        ''' Bound at construction; Invoke uses it for each finished item and for the closing
        ''' Nothing.
        ''' </summary>
        Private delRunThreadEndProc As New DisabledItemHandler(AddressOf DoBuildDataNoArgs)

#End Region

#Region "Object Form"

        Public Form As FormSecond

#End Region

#Region "Property Classes"

        Private _FilterAdProps As FilterAdProps

#End Region

        Public Sub New(ByVal sForm As FormSecond)
            Form = sForm
        End Sub

        Public Sub LoadForm()

            ' Only the disabled-scan form type loads inherited items; any other type returns at
            ' once.
            If Form.FormType.IsScanDisabled = False Then Exit Sub
            Me.FilterAdProps.LoadInheritedItems()

        End Sub

        Public Sub Abort()
            ' The flag is raised first so the loop and the return path stop at their next check;
            ' the thread itself is stopped only while the form waits and the thread is alive.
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
                    Start_frInterfaceAbort()
            End Select
        End Sub

        Private Sub Start_frInterfaceRun()
            ' The counter reset and PreRun happen before the worker exists, so the run starts
            ' counting from zero.
            Me.FilterAdProps.intProcessedThreadItems = 0
            Me.FilterAdProps.PreRun()
            Dim a As New FilterAdSurround(Form) : a.SetForm(False)
            objThread = New Thread(AddressOf RunThread)
            objThread.Start()
        End Sub

        Private Sub Start_frInterfaceAbort()

            ' Abort halts further Invoke calls, so the closing item never arrives and DoEnd runs
            ' here on the UI thread.
            Abort()
            Me.FilterAdProps.DoEnd()

        End Sub

        Public Sub RunThread()

            Try

                ' Abort is checked before each item; Exit Try still runs Finally, which sends
                ' Nothing to the UI side, where only DoOther sees it.
                For Each ithreadData As FilterAdData In Me.FilterAdProps.ArrThreadItems
                    If DoThreadIsAborted() = True Then Exit Try
                    RunThreadDoItem(ithreadData)
                Next

            Catch ex As ThreadAbortException
            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                RunThreadReturnProc(Nothing)

            End Try


        End Sub

        Private Sub RunThreadDoItem(ByVal sThreadData As FilterAdData)

            Try

                ' Items of another category get no sub-items and no progress count, but Finally
                ' still hands them to the UI, where they are dropped again.
                If DoBuildDataNoArgsIsWrongCategory(sThreadData.lItem) = True Then Exit Try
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

                ' No Invoke happens after an abort or once the form is gone or disposed; failures
                ' are reported, not rethrown into the worker.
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

                ' The null check comes first so that lItem can be read, then the category and the
                ' disabled state are checked; DoOther runs in Finally for added, skipped and
                ' failed items alike.
                If DoBuildDataNoArgsIsNothing(sThreadData) = True Then Exit Try
                If DoBuildDataNoArgsIsWrongCategory(sThreadData.lItem) = True Then Exit Try
                If DoBuildDataNoArgsIsDisabled(sThreadData.lItem) = True Then Exit Try
                Me.FilterAdProps.DoAddItem(sThreadData.lItem)

            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                Me.FilterAdProps.DoOther(sThreadData)

            End Try

        End Sub

        Public ReadOnly Property FilterAdProps() As FilterAdProps
            Get
                ' Created on first use with the form and shared by the UI code and the worker.
                If (_FilterAdProps Is Nothing) = True Then
                    _FilterAdProps = New FilterAdProps(Form)
                End If
                Return _FilterAdProps
            End Get
        End Property

        Private Function DoBuildDataNoArgsIsNothing(ByVal sThreadData As FilterAdData) As Boolean
            If (sThreadData Is Nothing) = True Then Return True
        End Function

        Private Function DoThreadIsAborted() As Boolean
            If Me.FilterAdProps.IsAborted = True Then Return True
        End Function

        Private Function DoBuildDataNoArgsIsWrongCategory(ByVal sItem As myListViewItem) As Boolean
            ' Any category differing from the one FilterAdProps holds returns True and drops the
            ' item; otherwise the default False is returned.
            If sItem.ObjCategory <> Me.FilterAdProps.ObjCategory Then Return True
        End Function

        Private Function DoBuildDataNoArgsIsDisabled(ByVal sItem As myListViewItem) As Boolean
            ' Returns True for an enabled item, so enabled items are dropped and only disabled
            ' ones reach DoAddItem; for a disabled item the default False is returned.
            If sItem.IsDisabled = False Then Return True
        End Function

    End Class
End Namespace

' Processes the gathered items for the last-logon scan. A worker thread walks the items and, for
' each one of the scanned category, builds sub-items with FilterAdCreateSubItemsObsolete and then
' runs FilterAdRunThreadItem, both keyed by the last-logon string. Every item then goes through
' Form.Invoke to DoBuildDataNoArgs, which adds non-empty items of the matching category via
' FilterAdProps. Before a run, each server's NotifyHasBeenMade flag is cleared. Stop raises the
' abort flag shared with the worker and ends the run from the UI thread.
Imports System.Threading

Namespace AducPlus
    Public Class FormFilterAdLastLogons

#Region "Threads"

        Private objThread As Thread

        Private Delegate Sub LastLogonsItemHandler(ByVal sThreadData As FilterAdData)

        ''' <summary>
        ''' Bound at construction; each Invoke from the worker, including the closing call with
        ''' Nothing, runs DoBuildDataNoArgs through it.
        ''' </summary>
        Private delRunThreadEndProc As New LastLogonsItemHandler(AddressOf DoBuildDataNoArgs)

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

            ' Only the last-logon form type loads inherited items; any other type returns at once.
            If Form.FormType.IsScanLastLogon = False Then Exit Sub
            Me.FilterAdProps.LoadInheritedItems()

        End Sub

        Public Sub Abort()
            ' The flag is raised first so the worker loop and RunThreadReturnProc stop at their
            ' next check; the thread is stopped only while the form waits and the thread is alive.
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

        Private Sub Start_frInterfaceRun()

            Me.FilterAdProps.intProcessedThreadItems = 0

            ' Server flags are reset before PreRun and before the worker starts, so the new run
            ' begins with none of them set.
            Start_frInterfaceRunVars()

            Me.FilterAdProps.PreRun()
            Dim a As New FilterAdSurround(Form) : a.SetForm(False)
            objThread = New Thread(AddressOf RunThread)
            objThread.Start()

        End Sub

        Private Sub Start_frInterfaceRunVars()

            ' Every server of every listed domain has NotifyHasBeenMade cleared; domains whose
            ' myArrAddServers is Nothing are skipped.
            For Each domainItem As AddDomain In Localization.Helpers.AppHelper.ArrDomains
                If (domainItem.myArrAddServers Is Nothing) = True Then Continue For
                For Each serverItem As AddServer In domainItem.arrAddServers
                    serverItem.NotifyHasBeenMade = False
                Next
            Next

        End Sub

        Private Sub Start_frInterfaceStop()

            ' After Abort no further Invoke happens, so the worker's closing item never arrives;
            ' DoEnd is called here on the UI thread instead.
            Abort()
            Me.FilterAdProps.DoEnd()

        End Sub

        Public Sub RunThread()

            Try

                ' Abort is checked before each item; Exit Try still runs Finally, which sends
                ' Nothing to the UI side, where only DoOther receives it.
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

                ' Items of another category skip both build steps but still reach the UI through
                ' Finally, where the same check drops them.
                If DoBuildDataNoArgsIsBackupOwn(sThreadData.lItem) = True Then Exit Try
                ' Sub-items are built before the per-item last-logon step; a failure in either
                ' step is reported, and the item is still sent to the UI.
                RunThreadDoBuildData(sThreadData)
                RunThreadDoBuildThreadData(sThreadData)

            Catch ex As ThreadAbortException
            Catch ex As Exception

                Dim a As New ErrControl(ex) : a.FormErCon()

            Finally

                RunThreadReturnProc(sThreadData)

            End Try

        End Sub

        Private Sub RunThreadDoBuildData(ByVal sThreadData As FilterAdData)

            Dim a As New FilterAdCreateSubItemsObsolete(sThreadData)
            a.Create(Form.myListView1, Localization.LocalizedStrings.strFrLastLogon)

        End Sub

        Private Sub RunThreadDoBuildThreadData(ByVal sThreadData As FilterAdData)

            Dim a As New FilterAdRunThreadItem(sThreadData)
            a.RunThreadItem(Localization.LocalizedStrings.strFrLastLogon)

        End Sub

        Private Sub RunThreadReturnProc(ByVal sThreadData As FilterAdData)

            Try

                ' No Invoke happens after an abort or once the form is gone or disposed; failures
                ' are reported here rather than thrown back into the worker.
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

                ' The null check comes first so that lItem can be read; items with no built
                ' sub-items and items of another category are then skipped, and DoOther runs in
                ' Finally regardless.
                If DoBuildDataNoArgsIsNothing(sThreadData) = True Then Exit Try
                If DoBuildDataNoArgsIsEmpty(sThreadData.lItem) = True Then Exit Try
                If DoBuildDataNoArgsIsBackupOwn(sThreadData.lItem) = True Then Exit Try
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

        Private Function DoThreadIsAborted() As Boolean
            If Me.FilterAdProps.IsAborted = True Then Return True
        End Function

        Private Function DoBuildDataNoArgsIsNothing(ByVal sThreadData As FilterAdData) As Boolean
            If (sThreadData Is Nothing) = True Then Return True
        End Function

        Private Function DoBuildDataNoArgsIsEmpty(ByVal sItem As myListViewItem) As Boolean
            ' One sub-item means only the item's own text exists and nothing was built for it.
            If sItem.SubItems.Count = 1 Then Return True
        End Function

        Private Function DoBuildDataNoArgsIsBackupOwn(ByVal sItem As myListViewItem) As Boolean
            If sItem.ObjCategory <> Me.FilterAdProps.ObjCategory Then Return True
        End Function
    End Class

End Namespace

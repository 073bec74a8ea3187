' Runs one operation, chosen by the owning form's type, against each item in that form's list on a
' worker, and reports progress back to the form. One button's caption selects between StartThread
' and StopThread. StartThread claims m_Running, resets the form and starts an AllThreads with
' ProcessDelegate as its callback. RunThread picks the per-item loop, and each loop checks the
' form's IsInterrupted flag before every item. ProcessDelegate moves the progress bar, and when
' the reported item is the list's last it resets the button, runs the finish step and closes the
' form.
Namespace AducPlus
Public Class FormLocalMultiple

    ''' <summary>
    ''' The form whose list, flags, button and progress bar every method here reads and writes; the
    ''' constructor supplies it once.
    ''' </summary>
    Private frm As FormSecond

    ' 1 while a worker is still inside RunThread, 0 otherwise.
    Private m_Running As Integer

    Public Sub New(ByVal sForm As FormSecond)

        frm = sForm

    End Sub

    Public Sub Buttons(ByVal sButton As myButton)

        ' Dispatch is by the button's current caption, which InitInterface and SetInterface_ToStop
        ' flip, so one button serves as both start and stop; any other caption does nothing.
        Select Case sButton.Text
            Case Localization.InterfaceStrings2.strFrInterfaceStop
                StopThread()
            Case Localization.InterfaceStrings2.strFrInterfaceOk
                StartThread()
        End Select

    End Sub

    Private Sub StartThread()

        ' A worker that was told to stop may still be finishing its current machine. Starting
        ' now would clear the flag it has not yet seen, so wait until it has left.
        If System.Threading.Interlocked.CompareExchange(m_Running, 1, 0) <> 0 Then Return

        ' Reached only when the flag moved from 0 to 1; m_Running returns to 0 only in RunThread's
        ' Finally, so further Ok clicks are ignored until then.
        InitInterface()

        Dim th As New AllThreads(frm, AddressOf ProcessDelegate)
        th.Start()

    End Sub

    Private Sub StopThread()

        ' Stopping only raises IsInterrupted and resets the controls; the worker loops see the
        ' flag before their next item, so the item in progress still completes.
        SetInterface_ToStop()

    End Sub

    Private Sub InitInterface()

        ' Must be cleared before the worker starts, because every loop returns at once while it is
        ' True.
        frm.IsInterrupted = False
        frm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        frm.myToolStripStatusLabel1.Text = String.Empty
        frm.myProgressBar1.Value = 0
        frm.myProgressBar1.Visible = True

    End Sub

    Private Sub SetInterface_ToStop()

        frm.IsInterrupted = True
        frm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceOk
        frm.myProgressBar1.Value = 0
        frm.myProgressBar1.Visible = False

    End Sub

    Public Sub RunThread(ByVal FSAllThreads As AllThreads)

        Try

            ' Select Case True runs the first case whose form-type flag is True; the four
            ' membership-related types share one loop, and if no flag is set nothing runs but
            ' m_Running is still reset.
            Select Case True
                Case frm.FormType.TypeIsThreadedAndMakeLocalUserMember
                    ThreadedAndMakeLocalUserMember(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndRemoveLocalUserFromGroup
                    ThreadedAndMakeLocalUserMember(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndAddToLocalGroup
                    ThreadedAndMakeLocalUserMember(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndRemoveFromLocalGroup
                    ThreadedAndMakeLocalUserMember(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndChangePasswordFromScan
                    ThreadedAndChangePasswordFromScan(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndDeleteFromScan
                    ThreadedAndDeleteFromScan(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndEnableFromScan
                    ThreadedAndEnaDisFromScan(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndDisableFromScan
                    ThreadedAndEnaDisFromScan(FSAllThreads)

                Case frm.FormType.TypeIsThreadedAndEnaDisFromScan
                    ThreadedAndEnaDisFromScan(FSAllThreads)

            End Select

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        Finally

            ' In Finally so that an exception or an early return still lets StartThread accept the
            ' next start.
            System.Threading.Interlocked.Exchange(m_Running, 0)

        End Try

    End Sub

    Public Sub ProcessDelegate(ByVal intPercentComplete As Integer, ByVal lItem As myListViewItem)

        Try

            Dim myWriteOutput As New WriteOutput
            myWriteOutput.WriteArrayToBox()

            Dim AdjustFin As New Finish
            AdjustFin.DoImmediateAdjust()

            'the delegate runs on the UI thread, so we can interact with the gui here.
            frm.myProgressBar1.Value = intPercentComplete

            AllStop()

            ' The reported item is located by position: with three items, only the one at index 2
            ' equals Count - 1 and triggers the finish and close.
            If frm.InheritedarrLitems.IndexOf(lItem) = frm.InheritedarrLitems.Count - 1 Then
                'toggle the start/stop button
                frm.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceOk
                frm.myProgressBar1.Visible = False
                frm.myProgressBar1.Value = 0

                Dim DoFin As New Finish
                DoFin.DoFinish()
                frm.Close()

            End If

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        End Try

    End Sub

    ''' <summary>
    ''' Called on every progress callback, so while a stop is pending DoFinish runs on each one, not
    ''' just once.
    ''' </summary>
    Private Sub AllStop()

        If frm.IsInterrupted = True Then
            Dim Fin As New Finish
            Fin.DoFinish()

        End If

    End Sub

    Private Sub ThreadedAndEnaDisFromScan(ByVal sThread As AllThreads)

        Try

            For Each lItem As myListViewItem In frm.InheritedarrLitems

                ' The check sits before each item, so after a stop the current item finishes and
                ' the loop returns before the next.
                If frm.IsInterrupted = True Then Return

                Dim samChange As New SamChangeFromScan(frm, lItem)
                samChange.EnaDisFromMenu(sThread)

            Next

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        Finally

            ' Finally also runs on the interrupted Return and on exceptions, so the UI always gets
            ' a closing 100 percent notice with no item.
            sThread.NotifyUIDefault(100, Nothing)

        End Try

    End Sub

    Private Sub ThreadedAndChangePasswordFromScan(ByVal sThread As AllThreads)

        Try

            ' When ExitOnPassword returns True no item is touched, but the Finally below still
            ' sends the 100 percent notice.
            If Exits.ExitOnPassword(frm.myTextbox1.Text, frm.myTextbox2.Text, True) Then Return

            For Each lItem As myListViewItem In frm.InheritedarrLitems

                If frm.IsInterrupted = True Then Return

                Dim samChange As New SamChangeFromScan(frm, lItem)
                samChange.PasswordFromMenu(sThread)

            Next

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        Finally

            sThread.NotifyUIDefault(100, Nothing)

        End Try

    End Sub

    Private Sub ThreadedAndMakeLocalUserMember(ByVal sThread As AllThreads)

        Try

            For Each lItem As myListViewItem In frm.InheritedarrLitems

                If frm.IsInterrupted = True Then Return

                Dim samChange As New SamChangeFromScan(frm, lItem)
                samChange.MembershipFromMenu(sThread)

            Next

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        Finally

            sThread.NotifyUIDefault(100, Nothing)

        End Try

    End Sub

    Private Sub ThreadedAndDeleteFromScan(ByVal sThread As AllThreads)

        Try

            For Each lItem As myListViewItem In frm.InheritedarrLitems

                If frm.IsInterrupted = True Then Return

                Dim samChange As New SamChangeFromScan(frm, lItem)
                samChange.DeleteFromMenu(sThread)

            Next

        Catch ex As Exception

            Dim FSErCon As New ErrControl(ex)
            FSErCon.FormErCon()

        Finally

            sThread.NotifyUIDefault(100, Nothing)

        End Try

    End Sub

End Class
End Namespace

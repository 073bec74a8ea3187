' Deletes the objects listed in the second form. Each object goes either to an ADChange delete or
' to the form's FormRemoteSam, depending on whether it is an AD object. LoadToForm wraps the
' form's items once. Yes resets the counter and starts an AllThreads run, whose RunThread sends
' every item through RunAll and passes each one to NotifyUIAdThreadItem. ProcessDelegate is the
' callback: it writes output, advances the progress bar and closes the form once the count reaches
' the number of items. Stop sets the interrupt flags on both the form and the current run.
#Region "Imports"

Imports System.Threading
Imports System.Windows.Forms
Imports Localization

#End Region

Namespace AducPlus
    Public Class FormDelete

#Region "Variables"

        Private frCur As FormSecond

        ''' <summary>
        ''' Items reported in the current run. Each Yes resets it, and it is compared with the item
        ''' count to decide when to finish.
        ''' </summary>
        Private CounterDeleteItems As Integer
        ''' <summary>
        ''' Built once by LoadToForm and reused by every run, so the IsDone flags on its items carry
        ''' over between runs.
        ''' </summary>
        Private frCurDeleteArrItems As ArrayList
        ''' <summary>
        ''' The run started last, kept so Stop can mark it as interrupted.
        ''' </summary>
        Private CurRun As AllThreads

#End Region

#Region "Constructor"

        Public Sub New(ByVal sForm As FormSecond)
            frCur = sForm
        End Sub

#End Region

#Region "LoadToForm"

        Public Sub LoadToForm()
            PrepareAd()
        End Sub

#Region " PrepareAd "

        ''' <summary>
        ''' Must run before Yes, because RunThread and the progress counter read this list.
        ''' </summary>
        Private Sub PrepareAd()
            frCurDeleteArrItems = New ArrayList

            For Each myListViewItem As myListViewItem In frCur.InheritedarrLitems
                frCurDeleteArrItems.Add(New AddAdThreadItem(myListViewItem))
            Next
        End Sub

#End Region

#End Region

#Region "Buttons Pressed"

        ''' <summary>
        ''' The same button switches between Yes and Stop by its text; other texts do nothing.
        ''' </summary>
        Public Sub Buttons(ByVal sButton As myButton)
            Select Case sButton.Text
                Case InterfaceStrings2.strFrInterfaceStop
                    Stop1()
                Case InterfaceStrings2.strFrInterfaceYes
                    DeleteStart()
            End Select
        End Sub

        Private Sub [Stop1]()
            InterruptDeleting()
        End Sub

#End Region

#Region "DeleteStart"

        ''' <summary>
        ''' Each Yes starts a new run over the whole list. Items completed earlier are skipped by
        ''' their IsDone flag.
        ''' </summary>
        Private Sub DeleteStart()
            PrepareVariables()

            Dim Obj As New AllThreads(frCur, New AllThreads.NotifyAdThreadItem(AddressOf ProcessDelegate))
            CurRun = Obj
            Obj.Start()
        End Sub


        ''' <summary>
        ''' Clearing IsInterrupted lets a new run go ahead after an earlier Stop.
        ''' </summary>
        Private Sub PrepareVariables()
            CounterDeleteItems = 0
            frCur.IsInterrupted = False

            frCur.myProgressBar1.Value = 0
            frCur.myProgressBar1.Visible = True

            frCur.myButton1.Text = InterfaceStrings2.strFrInterfaceStop

            frCur.Refresh()
        End Sub


        Private Sub IncreaseCounterAndShowProgress()
            CounterDeleteItems += 1
            ' Uses floating division rounded into the bar: 2 of 8 gives 25, and 1 of 3 gives 33.
            frCur.myProgressBar1.Value = (CounterDeleteItems / frCurDeleteArrItems.Count) * 100
            frCur.myProgressBar1.Refresh()
        End Sub


        ''' <summary>
        ''' Setting IsInterrupted makes RunAll skip every later item; the item in progress still
        ''' completes. The stopped run is marked as well, so after a new Yes it neither goes on
        ''' with later items nor reports the item it was on: the new run counts that item.
        ''' </summary>
        Private Sub InterruptDeleting()
            frCur.IsInterrupted = True
            If CurRun IsNot Nothing Then CurRun.BoolIsInterrupted = True
            frCur.myProgressBar1.Value = 0
            frCur.myProgressBar1.Visible = False
            frCur.myButton1.Text = InterfaceStrings2.strFrInterfaceYes
            frCur.Refresh()
        End Sub

#End Region

#Region "Main Control - Critical 1"

#Region " RunAll "

        Public Sub RunThread(ByVal FSAllThreads As AllThreads)
            For Each AdItem As AddAdThreadItem In frCurDeleteArrItems
                RunAll(AdItem, FSAllThreads)
            Next
        End Sub

        ''' <summary>
        ''' The first check tests the form flag and the second tests this run's own flag, so a
        ''' stopped run stays stopped even after a new Yes clears the form flag. Exactly one of
        ''' RunAd and RunLocal acts on each item.
        ''' </summary>
        Public Sub RunAll(ByVal sThreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
            If Not CheckThreadItem() Then Exit Sub
            If FSAllThreads.BoolIsInterrupted Then Exit Sub
            RunAd(sThreadItem, FSAllThreads)
            RunLocal(sThreadItem, FSAllThreads)
        End Sub


        Public Sub RunAd(ByVal sThreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
            If CheckIsNotAd(sThreadItem) Then Exit Sub
            ThreadAd(sThreadItem, FSAllThreads)
        End Sub

        Public Sub RunLocal(ByVal sThreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
            If Not CheckIsNotAd(sThreadItem) Then Exit Sub
            ThreadLocal(sThreadItem, FSAllThreads)
        End Sub

#End Region

#Region " ThreadAd "

        ''' <summary>
        ''' The Exit for a done item sits inside the Try, so the Finally still reports it. In a
        ''' rerun of 5 items with 2 already done, all 5 are passed to NotifyUIAdThreadItem, so the
        ''' count can reach 5. Restricted items are also marked done and reported without being
        ''' deleted.
        ''' </summary>
        Private Sub ThreadAd(ByVal sThreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
            Try
                If sThreadItem.IsDone Then Exit Sub
                sThreadItem.IsDone = True

                If CheckRestriction(sThreadItem) Then Exit Sub

                Dim ADChangeValue As New ADChange(sThreadItem.lItem, True)
                ADChangeValue.Change(New AddProp(LocalizedStrings.strFrDeleteObject), Nothing)

            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                FSAllThreads.NotifyUIAdThreadItem(sThreadItem)
            End Try
        End Sub

#Region " RunAd.Local "

        ''' <summary>
        ''' Uses the same IsDone guard and Finally reporting as ThreadAd, with the deletion done by
        ''' FormRemoteSam.
        ''' </summary>
        Private Sub ThreadLocal(ByVal sThreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
            Try
                If sThreadItem.IsDone Then Exit Sub
                sThreadItem.IsDone = True

                frCur.FormRemoteSam.ChangeDelete(sThreadItem.lItem)
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                FSAllThreads.NotifyUIAdThreadItem(sThreadItem)
            End Try
        End Sub

#End Region

#End Region

#End Region

#Region "Ui"

#Region " Main "

        ''' <summary>
        ''' Runs once per reported item. It writes output, adjusts the view and counts the item,
        ''' then finishes early when interrupted, and closes the form when all items are counted.
        ''' </summary>
        Public Sub ProcessDelegate(ByVal sThreadItem As AddAdThreadItem)
            Try
                Dim WO As New WriteOutput
                WO.WriteArrayToBox()

                Dim F As New Finish
                F.DoImmediateAdjust()

                IncreaseCounterAndShowProgress()
                CheckInterrupted()
                RefreshLObject(sThreadItem.lItem)
                CheckFinish()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            End Try
        End Sub

#End Region

#Region " DoUI "

        Private Sub CheckInterrupted()
            If Not frCur.IsInterrupted Then Exit Sub

            Dim F As New Finish
            F.DoFinish()
        End Sub


        ''' <summary>
        ''' When the deleted object is the current user's profile group, matched by AdsPath compared
        ''' in lower case, the cached settings are reset.
        ''' </summary>
        Private Sub RefreshLObject(ByVal lItem As myListViewItem)
            If Not lItem.IsProfile Then Exit Sub
            If Helpers.Delimiters.AppUser.ProfileGroup Is Nothing Then Exit Sub
            If lItem.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) <> Helpers.Delimiters.AppUser.ProfileGroup.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Exit Sub
            Helpers.Delimiters.ResetAll()
        End Sub

#End Region

#Region " Check "

        ''' <summary>
        ''' Closes the form once every item has been counted in this run.
        ''' </summary>
        Private Sub CheckFinish()
            If CounterDeleteItems <> frCurDeleteArrItems.Count Then Exit Sub

            Dim F As New Finish
            F.DoFinish()
            frCur.Close()
        End Sub

#End Region

#End Region

#Region "Check"

        ''' <summary>
        ''' Returns True only when the form exists, is not disposed and has not been stopped.
        ''' </summary>
        Private Function CheckThreadItem() As Boolean
            If frCur Is Nothing Then Exit Function
            If frCur.IsDisposed Then Exit Function
            If frCur.IsInterrupted Then Exit Function
            Return True
        End Function

#Region " Check - Restriction "

        ''' <summary>
        ''' Returns True when the item is not an AD object. RunAd and RunLocal read it in opposite
        ''' ways, so exactly one of them handles each item.
        ''' </summary>
        Private Function CheckIsNotAd(ByVal sThreadItem As AddAdThreadItem) As Boolean
            If sThreadItem.lItem.IsAd Then Exit Function
            Return True
        End Function


        ''' <summary>
        ''' Returns True when the profile restricts the object, after writing a message to the
        ''' output box; ThreadAd then skips the deletion.
        ''' </summary>
        Private Shared Function CheckRestriction(ByVal sThreadItem As AddAdThreadItem) As Boolean
            If Not New AppIsRestricted(sThreadItem.lItem.AdsPath).GetIsRestricted() Then Exit Function
            Dim WO As New WriteOutput
            WO.WriteToOutputBox(InterfaceStrings.strFrInterfacecannotbedeletedduetoaccessrestrictionswhichhavebeensetbyprofileFSAppAppUserProfileGroupProfileName(sThreadItem.lItem.Text))
            Return True
        End Function

#End Region

#End Region

    End Class
End Namespace

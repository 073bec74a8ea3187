' Loads event log entries from the configured computer into the second form's list view.
' LoadToForm turns sorting off and shows the form in a waiting state. StartThread starts an
' AllThreads run whose RunThread fills arrItems through EventViewer and passes it to
' NotifyUIarrItems. DoRefreshListview is the callback: it fills the list or reports that no log
' could be read, and in every case it updates the status line and ends the wait.
#Region "Imports"

Imports System.Collections
Imports System.Windows.Forms
Imports Localization

#End Region

Namespace AducPlus
    Public Class FormEventViewer

#Region "Variables"

        Private frCur As FormSecond
        ''' <summary>
        ''' Starts as an empty list, so a failed fetch reports an empty list rather than Nothing.
        ''' </summary>
        Private arrItems As New ArrayList

#End Region

#Region "Constructor"

        Public Sub New(ByVal sForm As FormSecond)
            frCur = sForm
        End Sub

        Public Sub LoadToForm()
            PrepareListView()
            StartForm()
        End Sub


        ''' <summary>
        ''' Sorting is off so the entries keep the order in which EventViewer returns them.
        ''' </summary>
        Private Sub PrepareListView()
            frCur.myListView1.Sorting = SortOrder.None
        End Sub


        Private Sub StartForm()
            frCur.Show()
            frCur.Refresh()
            frCur.Cursor = Cursors.Default
            frCur.AskingForm.Cursor = Cursors.Default
            frCur.IsWait = True
        End Sub

#End Region

#Region "Thread"

        Public Sub StartThread()
            Try
                Dim Obj As New AllThreads(frCur, New AllThreads.NotifyArrItems(AddressOf DoRefreshListview))
                Obj.Start()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            End Try
        End Sub


        Public Sub RunThread(ByVal FSAllThreads As AllThreads)
            Try
                GetItems()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                ' The Finally reports even after a failure, so the callback still runs and ends
                ' the wait state.
                FSAllThreads.NotifyUIarrItems(arrItems)
            End Try
        End Sub


        Private Sub GetItems()
            Dim EW As New EventViewer(frCur)
            arrItems = EW.ReturnItems(Helpers.Delimiters.SettingEventComputer)
            ' Marked loaded only when ReturnItems returns without an exception.
            frCur.IsLoaded = True
        End Sub

#End Region

#Region "DoRefreshListview"

        ''' <summary>
        ''' Works on the field arrItems, through CheckArrItems and BuildAd. The Finally updates the
        ''' status line and ends the wait even when the form is gone or no entries came back.
        ''' </summary>
        Private Sub DoRefreshListview(ByVal arrItems As ArrayList)
            Try
                If Not CheckForm() Then Exit Sub
                If CheckArrItems() Then Exit Sub

                BuildAd()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                CheckColumns()
                PrepareUI()
            End Try
        End Sub

#Region " BuildAd "

        Private Sub BuildAd()
            Try
                ' EndUpdate sits in the Finally so the list view is not left with drawing
                ' suspended if adding fails.
                frCur.myListView1.BeginUpdate()
                For Each myListViewItem As myListViewItem In arrItems
                    frCur.myListView1.Items.Add(myListViewItem)
                Next
                frCur.myListView1.ChangeAdNameColumn()
            Catch ex As Exception
                Dim Err As New ErrControl(ex)
                Err.FormErCon()
            Finally
                frCur.myListView1.EndUpdate()
            End Try
        End Sub

#End Region

#Region " DoFinish "

        Private Sub CheckColumns()
            Helpers.GridHelpers.ToolStrip(frCur.myListView1, frCur.myToolStripStatusLabel1)
        End Sub


        Private Sub PrepareUI()
            frCur.IsWait = False
            frCur.StopWait()
        End Sub

#End Region

#Region " Check "

        Private Sub DoNoLogs()
            Dim ASKForm As New MessageAsker(frCur)
            ASKForm.AskMessageBox(InterfaceStrings.strFrInterfaceCannotopenlogforsourceYoumaynothavewriteaccess(Helpers.Delimiters.SettingEventComputer), InterfaceStrings2.strFrInterfaceInformation)
        End Sub

        ''' <summary>
        ''' An empty result shows a message that the log could not be opened, and the list is not
        ''' filled.
        ''' </summary>
        Private Function CheckArrItems() As Boolean
            If arrItems.Count = 0 Then
                DoNoLogs()
                Return True
            End If
        End Function

        ''' <summary>
        ''' Returns True only when the form exists, is not disposed and is not interrupted.
        ''' </summary>
        Private Function CheckForm() As Boolean
            If frCur Is Nothing Then Exit Function
            If frCur.IsDisposed Then Exit Function
            If frCur.IsInterrupted Then Exit Function
            Return True
        End Function

#End Region

#End Region

    End Class
End Namespace

' Refreshes every item of a list view on a background thread and swaps each result into the list
' on the UI thread. DoAll runs on the UI thread: it stamps the list with this instance's random
' ThreadNumber, strips subitems, starts the worker and shows a wait cursor. The worker rebuilds
' each item through ADListView and hands it to ReplaceOnUi with Control.Invoke. CanContinue fails
' once the list is disposed or another run, including RegenerateNormal, has restamped the list,
' and the run then stops without error. The Disposed handler stays attached for the whole run and
' is removed at the end.
Imports System.Threading


Namespace AducPlus

    Public Class RegenerateThread


        Sub New(ByVal sListView As myListView)
            targetListView = sListView
        End Sub

        Private targetListView As myListView
        ''' <summary>
        ''' Holds the list's own item objects as enumerated in CollectItems, so the worker does not
        ''' enumerate the live collection.
        ''' </summary>
        Private clonedItems As New ArrayList
        Private workerThread As Thread
        ''' <summary>
        ''' Written by the worker and read by ReplaceOnUi. Invoke waits for the UI call to finish,
        ''' so the next item cannot overwrite this field during a replace.
        ''' </summary>
        Private regeneratedItem As myListViewItem
        ''' <summary>
        ''' Set from the Disposed event. Once it is True, CanContinue blocks all further access to
        ''' the list.
        ''' </summary>
        Private isListDisposed As Boolean

        ''' <summary>
        ''' Same scheme as RegenerateNormal: -100 means not yet chosen, and the first read fixes a
        ''' number from 1 upward for this instance.
        ''' </summary>
        Private threadNumberValue As Integer = -100

        Private ReadOnly Property ThreadNumber() As Integer
            Get
                If threadNumberValue = -100 Then
                    Dim qRandom As New Random
                    threadNumberValue = qRandom.Next(1, Localization.NumericLimits.ValueUpperD)
                End If
                Return threadNumberValue
            End Get
        End Property

        Private ReadOnly Property IsSameThreadNumber() As Boolean
            Get
                Return targetListView.ThreadNumber = ThreadNumber
            End Get
        End Property

        Private Function CanContinue() As Boolean
            If isListDisposed Then
                Return False
            End If
            If Not IsSameThreadNumber Then
                Return False
            End If
            Return True
        End Function

#Region " Main Run "

        Public Sub DoAll()
            Try
                AttachDisposedHandler()
                AssignThreadNumber()
                CollectItems()
                StartWorkerThread()
                SetWaitCursor(True)
            Catch erException As Exception
                ' On a setup failure the handler is removed so the abandoned run stops listening.
                DetachDisposedHandler()
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub AttachDisposedHandler()
            AddHandler targetListView.Disposed, AddressOf OnListDisposed
        End Sub

        Private Sub DetachDisposedHandler()
            RemoveHandler targetListView.Disposed, AddressOf OnListDisposed
        End Sub

        Private Sub AssignThreadNumber()
            targetListView.ThreadNumber = ThreadNumber
        End Sub

        Private Sub CollectItems()
            For Each sClonedItem As myListViewItem In targetListView.Items()
                sClonedItem.ClearSubItems()
                clonedItems.Add(sClonedItem)
            Next
        End Sub

        Private Sub StartWorkerThread()
            workerThread = New Thread(AddressOf WorkerRun)
            ' A background thread does not keep the process alive if the application exits
            ' mid-run.
            workerThread.IsBackground = True
            workerThread.Priority = ThreadPriority.Normal
            workerThread.Start()
        End Sub

        Private Sub WorkerRun()
            Try
                RegenerateAll()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            Finally
                ' InvokeFinish runs even after an error so the cursor and the handler are cleaned
                ' up.
                InvokeFinish()
            End Try
        End Sub

        Private Sub RegenerateAll()
            For Each item As myListViewItem In clonedItems
                RegenerateOne(item)
            Next
        End Sub

        Private Sub RegenerateOne(ByVal item As myListViewItem)
            Try
                ' CanContinue is checked again in InvokeReplace and on the UI thread, because the
                ' list may be disposed or restamped while the item is built.
                If Not CanContinue() Then
                    Exit Sub
                End If
                BuildRegeneratedItem(item)
                InvokeReplace()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            End Try
        End Sub

        Private Sub BuildRegeneratedItem(ByVal item As myListViewItem)
            ' The new item is built from a stripped clone on the worker thread, so no list access
            ' happens here.
            regeneratedItem = New ADListView(item.CloneAndStrip, targetListView).RetItem
        End Sub

        Private Sub InvokeReplace()
            If Not CanContinue() Then
                Exit Sub
            End If
            targetListView.Invoke(New UpdateDelegate(AddressOf ReplaceOnUi))
        End Sub

        Private Sub ReplaceOnUi()
            Try
                If Not CanContinue() Then
                    Exit Sub
                End If
                BeginListUpdate()
                FindAndReplace()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            Finally
                EndListUpdate()
            End Try
        End Sub

        Private Sub FindAndReplace()
            For Each item As myListViewItem In targetListView.Items()
                ' Items are matched by exact AdsPath and only the first match is replaced. If the
                ' item has left the list, nothing happens.
                If item.AdsPath = regeneratedItem.AdsPath Then
                    ReplaceListItem(item)
                    Exit Sub
                End If
            Next
        End Sub

        Private Sub ReplaceListItem(ByVal item As myListViewItem)
            ' Insert then remove keeps the position. If the old item is at index 3, the insert
            ' pushes it to 4, and the remove leaves the new item at 3.
            targetListView.Items.Insert(targetListView.Items().IndexOf(item), regeneratedItem)
            targetListView.Items.Remove(item)
        End Sub

        Private Sub InvokeFinish()
            ' When another run has taken over, only the handler is removed on the UI thread and
            ' the cursor is left to the newer run. When the list is disposed, the control is not
            ' invoked at all.
            If Not CanContinue() Then
                If Not isListDisposed Then
                    targetListView.Invoke(New UpdateDelegate(AddressOf DetachDisposedHandler))
                End If
                Exit Sub
            End If
            targetListView.Invoke(New UpdateDelegate(AddressOf FinishOnUi))
        End Sub

        Private Sub FinishOnUi()
            Try
                RunFinish()
            Catch erException As Exception
                Dim erControl As New ErrControl(erException)
                erControl.FormErCon()
            Finally
                SetWaitCursor(False)
                DetachDisposedHandler()
            End Try
        End Sub

#End Region 'Fertig

#Region " Helper "

        ''' <summary>
        ''' It is very imortant for performance to have lstListView.BeginUpdate and lstListView.EndUpdate.
        ''' </summary>
        Private Sub BeginListUpdate()
            targetListView.BeginUpdate()
        End Sub

        ''' <summary>
        ''' It is very important for performance to use BeginUpdate() and EndUpdate().
        ''' </summary>
        Private Sub EndListUpdate()
            targetListView.EndUpdate()
        End Sub

        Private Sub SetWaitCursor(ByVal bFlag As Boolean)
            ' A superseded or disposed run leaves the cursor alone, so it cannot clear a wait
            ' cursor set by a newer run.
            If Not CanContinue() Then
                Exit Sub
            End If
            targetListView.UseWaitCursor = bFlag
            Cursor.Position = New Point(Cursor.Position.X + 1, Cursor.Position.Y + 1)
        End Sub

        Private Sub RunFinish()
            Dim qFinish As New Finish
            qFinish.DoFinish()
        End Sub

        Private Sub OnListDisposed(ByVal sender As Object, ByVal e As System.EventArgs)
            isListDisposed = True
            ' Clears the wait cursor at once and nudges the mouse back so the change shows.
            targetListView.UseWaitCursor = False
            Cursor.Position = New Point(Cursor.Position.X - 1, Cursor.Position.Y - 1)
        End Sub

#End Region 'Fertig


        ''' <summary>
        ''' Parameterless delegate used for every Invoke call to the UI thread.
        ''' </summary>
        Private Delegate Sub UpdateDelegate()


    End Class

End Namespace

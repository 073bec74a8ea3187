Namespace AducPlus
Public Class FormAdMoveTo

    Private FSform As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        ' A public sub new occures before the form is loaded to the computer's memory.
        ' This is a good place to instanciate variables.
        Me.FSform = sForm
    End Sub

    Private FSadsMoveFromPath As String
    Private FSintTotald As Integer
    Private FSarrNewMoveTo As New ArrayList()

    ''' <summary>
    ''' Each step acts only for its own form type. SetMessageToUser runs last because it reads the
    ''' path set by the first two steps.
    ''' </summary>
    Public Sub LoadToForm()
        Me.GetSadsMoveFromPath()
        Me.SelListItems()
        Me.GetArray()
        Me.SetMessageToUser()
    End Sub

    Private Sub GetSadsMoveFromPath()
        If Not Me.FSform.FormType.TypeIsEnterAndDropOnNode Then
            Exit Sub
        End If
        Me.FSadsMoveFromPath = Me.FSform.AskingForm.PublicNode.AdsPath
        Me.FSarrNewMoveTo = Me.GetListItemArray(Me.FSform.AskingForm.myListView1)
    End Sub

    Private Sub SelListItems()
        If Not Me.FSform.FormType.TypeIsEnterAndDropOnLitem Then
            Exit Sub
        End If

        ' The first entry of Cache3 gives the target path, so the cache must not be empty here.
        Me.FSadsMoveFromPath = CType(AppGlobals.ListCaches.Cache3(0), myListViewItem).AdsPath
        Me.FSarrNewMoveTo = Me.GetListItemArray(Me.FSform.AskingForm.myListView1)
    End Sub

    Private Sub GetArray()
        If Not Me.FSform.FormType.TypeIsEnterAndAdMove Then
            Exit Sub
        End If

        Me.FSarrNewMoveTo = Me.GetInheritedArray()

    End Sub

    Private Function GetListItemArray(ByVal sMylistview As myListView) As ArrayList
        ' Fill our list arraylist with items from the selected items from some form.
        ' Important to create a new list, because passing by referance, this list
        ' can be changed.

        Dim FSarrNewMoveTo As New ArrayList()
        For Each FSmyItem As myListViewItem In sMylistview.SelectedItems
            FSarrNewMoveTo.Add(New AddAdThreadItem(FSmyItem))
        Next

        Return FSarrNewMoveTo
    End Function

    Private Function GetInheritedArray() As ArrayList
        ' Fill our list arraylist with items from the selected items from some form.
        ' Important to create a new list, because passing by referance, this list
        ' can be changed.

        Dim FSarrNewMoveTo As New ArrayList()
        For Each FSmyItem As myListViewItem In Me.FSform.InheritedarrLitems()
            FSarrNewMoveTo.Add(New AddAdThreadItem(FSmyItem))
        Next

        Return FSarrNewMoveTo
    End Function

    Private Sub SetMessageToUser()
        ' Verify we are actually the right forms.
        If Not (Me.FSform.FormType.TypeIsEnterAndDropOnNode Or Me.FSform.FormType.TypeIsEnterAndDropOnLitem) Then
            Exit Sub
        End If

        Dim FSmyADEntry As New ADEntry(Me.FSadsMoveFromPath)
        Me.FSform.myLabel1.Text = AppGlobals.InterfaceStrings2.strFrInterfaceAreyousureyouwanttomovetheseobjectstoADDomainGetNameFromAdsPathMeAdsPath(FSmyADEntry.RetAttrToString(AppGlobals.LocalizedStrings.strFrAdName))
    End Sub

#Region "Load Treeview"

    Public Sub LoadTreeview()
        Me.StartLoadTreeview(Me.FSform.InheritedItem.AddDomain.LdapDom)
    End Sub

    Private Sub StartLoadTreeview(ByVal FSadsPath As String)

        Try

            ' LOAD TREEVIEW FORM
            Me.FSform.IsCanRun = False
            Me.FSform.myTreeView1.Nodes.Clear()
            Me.FSform.PublicNode = AppGlobals.Helpers.GridHelpers.TreeViewRoot(Me.FSform.myTreeView1, FSadsPath)

            AppGlobals.ListCaches.Cache3.Add(Me.FSform.PublicNode.CloneToLitem())

            ' Obtain Children
            Dim FSaDchildren As New ADChildren(Me.FSform.PublicNode)
            FSaDchildren.TviewChildren()

            Me.FSform.PublicNode.Expand()
            Me.FSform.Show()
        Catch ex As Exception
            Dim FSErcon As New ErrControl(ex)
            FSErcon.FormErCon()
        Finally
            ' These are restored in Finally so the flags are reset even when loading the tree
            ' fails.
            Me.FSform.IsCanRun = True
            Me.FSform.IsHasRun = False
        End Try

    End Sub

#End Region

    Public Sub Buttons(ByVal sButton As myButton)

        ' One button toggles between Move and Stop. Its text, set by DisplayBeginThread and
        ' SetDisplayFinished, decides the action, so both must use these same strings.
        Select Case sButton.Text
            Case AppGlobals.InterfaceStrings2.strFrInterfaceStop
                Me.AdMoveStop()
            Case AppGlobals.InterfaceStrings2.strFrInterfaceMove
                Me.AdMove()
        End Select
    End Sub

    Private Sub AdMoveStop()
        Me.SetDisplayFinished()
    End Sub

    Private Sub AdMove()
        Me.SetadsMoveToPath()
        Me.DisplayBeginThread()
        Dim FSfsAllThreads As New AllThreads(Me.FSform, AddressOf Me.ProcessDelegate)
        FSfsAllThreads.Start()
    End Sub

    Private Sub SetadsMoveToPath()
        If Not Me.FSform.FormType.TypeIsEnterAndAdMove Then
            Exit Sub
        End If
        ' With no node selected, the path is left unchanged.
        If Me.FSform.myTreeView1.SelectedNode Is Nothing Then
            Exit Sub
        End If
        Me.FSadsMoveFromPath = CType(Me.FSform.myTreeView1.SelectedNode, myTreeNode).AdsPath
    End Sub

    Private Sub DisplayBeginThread()
        ' The counter and the stop flag are reset before the threads start, so progress and the
        ' final-item check count from zero for this run.
        Me.FSintTotald = 0
        Me.FSform.IsInterrupted = False
        Me.FSform.myProgressBar1.Value = 0
        Me.FSform.myProgressBar1.Visible = True
        Me.FSform.myButton1.Text = AppGlobals.InterfaceStrings2.strFrInterfaceStop
        Me.FSform.Refresh()
    End Sub

    Private Sub DisplayProgress()
        Me.FSintTotald += 1
        ' The / operator divides as Double before rounding. For example, with 3 items the bar
        ' shows 33, 67 and 100.
        Me.FSform.myProgressBar1.Value = CInt(Me.FSintTotald / Me.FSarrNewMoveTo.Count * 100)
        Me.FSform.myProgressBar1.Refresh()
    End Sub

    Private Sub SetDisplayFinished()
        ' Setting IsInterrupted makes EvaluateThreadToRun skip every item that has not started
        ' yet, while an item already being moved still completes.
        Me.FSform.IsInterrupted = True
        Me.FSform.myProgressBar1.Value = 0
        Me.FSform.myProgressBar1.Visible = False
        Me.FSform.myButton1.Text = AppGlobals.InterfaceStrings2.strFrInterfaceMove
        Me.FSform.Refresh()
    End Sub

    Public Sub RunThread(ByVal FSAllThreads As AllThreads)

        For Each FSthreadItem As AddAdThreadItem In Me.FSarrNewMoveTo
            Me.RunThread(FSthreadItem, FSAllThreads)
        Next
    End Sub

    Private Sub RunThread(ByVal FSthreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
        If Not Me.EvaluateThreadToRun() Then
            Exit Sub
        End If

        Me.DoThreadRun(FSthreadItem, FSAllThreads)
    End Sub

    Private Sub DoThreadRun(ByVal FSthreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
        Try
            If FSthreadItem.IsDone Then
                Exit Sub
            End If
            ' The item is marked done before the move is tried, so it is never processed twice,
            ' even when it is restricted, the change fails or an exception is raised.
            FSthreadItem.IsDone = True

            'If the account cannot be atomatically moved because of restrictions, tell the user.
            If Me.MoveIsRestricted(FSthreadItem) Then
                Exit Try
            End If

            ' CHANGE ADS OBJECT
            ' Criteria, Adds the object to the new location
            Dim FSad As New ADChange(FSthreadItem.lItem, True, True, False)
            ' FSadsMoveFromPath is passed as the new location, so despite its name it holds the
            ' container the objects are moved into.
            If Not FSad.Change(New AddProp(AppGlobals.LocalizedStrings.strFrADLocation), Me.FSadsMoveFromPath) Then
                Exit Try
            End If

        Catch ex As Exception
            Dim FSErcon As New ErrControl(ex)
            FSErcon.FormErCon()
        Finally
            ' This code will run once each thread is called, once the thread is started. As you have code to break the threads and finish
            ' them in the locations above, the thread might start but never finish in those locations, thus you still need this statement.
            FSAllThreads.NotifyUIAdThreadItem(FSthreadItem)

        End Try
    End Sub

    Public Sub ProcessDelegate(ByVal sThreadItem As AddAdThreadItem)

        Try
            Dim FSwriteout As New WriteOutput
            FSwriteout.WriteArrayToBox()

            ' FINISH
            ' Things to do for last step.
            Dim FSfinish As New Finish
            FSfinish.DoImmediateAdjust()

            'Child Form Was Canceled
            Me.ChildCancel()
            ' The counter must be raised before FinishAllthreads compares it with the item count,
            ' or the last notification would never close the form.
            Me.DisplayProgress()

            ' FINISH ALL THREADS
            ' Things to do only after all the threads have finished running.
            Me.FinishAllthreads()
        Catch ex As Exception
            Dim FSErcon As New ErrControl(ex)
            FSErcon.FormErCon()
        End Try
    End Sub

    Private Sub ChildCancel()
        If Me.FSform.IsInterrupted = False Then
            Exit Sub
        End If
        ' Finish
        ' Things to do for last step.
        Dim FSfinish As New Finish
        ' This runs for every notification that arrives after Stop was pressed.
        FSfinish.DoFinish()
    End Sub

    Private Sub FinishAllthreads()
        ' Only run once the final thread is finished.
        If Me.FSintTotald <> Me.FSarrNewMoveTo.Count Then
            Exit Sub
        End If

        Dim FSfinish As New Finish
        FSfinish.DoFinish()

        Me.FSform.Close()
    End Sub

#Region "Business Logic"

    ''' <summary>
    ''' Returns False when the location is not restricted. When it is restricted, the user is told
    ''' in the output box and the item is skipped.
    ''' </summary>
    Private Shared Function MoveIsRestricted(ByVal FSthreadItem As AddAdThreadItem) As Boolean
        ' Checks to see if move is restricted due to processing procedures.
        ' We do not allow a move of an item if it is perhaps in an area
        ' that has become restricted becuse the user is a member of the group based
        ' processing or because of profile processing. The cannot drop into those
        ' areas, thus users cannot drag these objects over to that location

        If New AppIsRestricted(FSthreadItem.lItem.AdsPath).GetIsRestricted() Then
            Dim FSwrite As New WriteOutput()
            FSwrite.WriteToOutputBox(AppGlobals.InterfaceStrings.strFrInterfacecannotbemovedduetoaccessrestrictionswhichhavebeensetbyprofileFSAppAppUserProfileGroupProfileName(FSthreadItem.lItem.Text))
            Return True
        End If
    End Function

    ''' <summary>
    ''' This is checked again before every item, so a closed or disposed form, or a press of Stop,
    ''' ends processing of the rest of the list.
    ''' </summary>
    Private Function EvaluateThreadToRun() As Boolean

        If Me.FSform Is Nothing Then
            Exit Function
        End If

        If Me.FSform.IsDisposed Then
            Exit Function
        End If

        'This line verifies whether the stop button has been pressed.
        If Me.FSform.IsInterrupted Then
            Exit Function
        End If

        Return True
    End Function

#End Region

End Class
End Namespace

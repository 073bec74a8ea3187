' Drives a two-phase find-and-replace over directory objects shown in the owning FormSecond grid.
' Clicks routed through Buttons start or stop the find phase (myButton1) or the implement phase
' (myButton2). Each phase prepares the UI, sets the flag that tells RunThread what to do, and
' starts an AllThreads worker. On the worker, Search fills AllDom and builds one grid row per
' item, while DoReplace writes the computed values back. Each item and a final Nothing go to a
' UI-side delegate that adds rows or status text, advances the progress bar and resets the
' buttons; implement reuses the values, AllDom and rows left by find.
Namespace AducPlus
Public Class FormFindAndReplace
    ''' <summary>
    ''' The form whose controls, IsWait and IsInterrupted flags and grid this class reads and
    ''' drives; set once in the constructor.
    ''' </summary>
    Private F As FormSecond
    Private oDataGrid As myDataGridView
    ''' <summary>
    ''' Items found by the last search. The worker loops and the UI-side progress math both read it,
    ''' and the implement phase reuses it unchanged.
    ''' </summary>
    Private AllDom As ArrayList
    ''' <summary>
    ''' Number of item notifications handled on the UI side in the current phase. PrepareFind and
    ''' PrepareImplement reset it to 0, and it is compared with AllDom.Count to detect completion.
    ''' </summary>
    Private i As Integer

    Public Sub New(ByVal sForm As FormSecond)
        F = sForm
        oDataGrid = sForm.myDataGridView1
    End Sub

#Region "Main"
    ''' <summary>
    ''' Search value and new value. They are not cleared between runs, so a read step whose control
    ''' is hidden leaves the previous run's value in place.
    ''' </summary>
    Private index As Object
    Private replaceValue As Object
    Private FSAddPropIndex As AddProp
    Private FSAddPropReplace As AddProp
    ''' <summary>
    ''' PrepareFind and PrepareImplement set these to opposite values, which selects the work
    ''' RunThread performs.
    ''' </summary>
    Private isThreadReplace As Boolean
    Private isThreadImplement As Boolean

    ''' <summary>
    ''' Passes the clicked button to both handlers. Each handler ignores any button other than its
    ''' own, so at most one of them acts.
    ''' </summary>
    Public Sub Buttons(ByVal sButton As myButton)
        ButtonFind(sButton)
        ButtonImplement(sButton)
    End Sub

#Region "Btn Find"
    Private Sub ButtonFind(ByVal b As myButton)
        If Not b Is F.myButton1 Then Exit Sub
        ' The button text doubles as the state: while a find runs it reads Stop, otherwise it
        ' shows the check-output caption. Any other text does nothing.
        Select Case b.Text
            Case Localization.InterfaceStrings2.strFrInterfaceStop
                StopFind()
            Case Localization.InterfaceStrings2.strFrInterfaceCheckOutputfirst
                StartFind()
        End Select
    End Sub

    Private Sub StopFind() 'When button 'Stop' is clicked before thread is Finished
        ' ResetFind sets IsInterrupted, which the worker polls in CanContinue before each item.
        ' This happens before the form's threads are finished.
        UpdateToolStrip()
        ResetFind()
        F.FinishKillThreads(True)
    End Sub

    Private Sub StartFind()
        ReadSelectedProps()
        ' Both property selections must have identifiers before any value is read.
        If NotEnoughInput() Then Return
        ReadValues()
        RunFind()
    End Sub

    Private Sub ReadSelectedProps()
        FSAddPropIndex = CType(F.myComboBox1.SelectedItem, AddProp)
        FSAddPropReplace = CType(F.myComboBox2.SelectedItem, AddProp)
    End Sub

    Private Sub ReadValues()
        ReadIndexText()
        ReadIndexDate()
        ReadIndexCombo()
        ReadReplaceText()
        ReadReplaceDate()
        ReadReplaceCombo()
        ' Runs last so that values still Nothing after the reads become empty strings, and the
        ' later ToString calls have an object to work on.
        SetEmptyDefaults()
    End Sub

    Private Sub ReadIndexText()
        If Not F.myTextbox1.Visible Then Exit Sub
        index = F.myTextbox1.Text
    End Sub

    Private Sub ReadIndexDate()
        If Not F.myDateTimePicker1.Visible Then Exit Sub
        index = F.myDateTimePicker1.Value
    End Sub

    Private Sub ReadIndexCombo()
        If Not F.myComboBox3.Visible Then Exit Sub
        ' A country selection yields the item's CountryName, a group-type selection the combo's
        ' SelectedValue, and any other property the selected AddProp's PropName.
        If FSAddPropIndex.Identifier = Localization.LocalizedStrings.strFrCountry Then
            index = CType(F.myComboBox3.SelectedItem, AddCountry).CountryName
        ElseIf FSAddPropIndex.Identifier = Localization.LocalizedStrings.strFrGroupType Then
            index = F.myComboBox3.SelectedValue
        Else
            index = CType(F.myComboBox3.SelectedItem, AddProp).PropName
        End If
    End Sub

    Private Sub ReadReplaceText()
        If Not F.myTextbox2.Visible Then Exit Sub
        replaceValue = F.myTextbox2.Text
    End Sub

    Private Sub ReadReplaceDate()
        If Not F.myDateTimePicker2.Visible Then Exit Sub
        replaceValue = F.myDateTimePicker2.Value
    End Sub

    Private Sub ReadReplaceCombo()
        If Not F.myComboBox4.Visible Then Exit Sub
        ' Same selection rule as ReadIndexCombo, applied to the replacement property.
        If FSAddPropReplace.Identifier = Localization.LocalizedStrings.strFrCountry Then
            replaceValue = CType(F.myComboBox4.SelectedItem, AddCountry).CountryName
        ElseIf FSAddPropReplace.Identifier = Localization.LocalizedStrings.strFrGroupType Then
            replaceValue = F.myComboBox4.SelectedValue
        Else
            replaceValue = CType(F.myComboBox4.SelectedItem, AddProp).PropName
        End If
    End Sub

    Private Sub SetEmptyDefaults()
        If index Is Nothing Then index = String.Empty
        If replaceValue Is Nothing Then replaceValue = String.Empty
    End Sub

    Private Sub RunFind()
        ' Stops only when both values are empty; for example, an empty search value with
        ' replacement "X" still searches.
        If NoInput() Then Return
        PrepareFind()
        BuildColumns()
        SetColumnWidths()
        StartFindThread()
    End Sub

    'Build DataGridView
    Private Sub BuildColumns()
        ' Cells are later addressed by position in this order: 1 the searched attribute, 2 the
        ' search value, 3 the attribute to change, 4 the new value and 5 the status.
        oDataGrid.Columns.Add(New myDataGridViewColumn(Localization.LocalizedStrings.strFrAdName, Localization.LocalizedStrings.strFrAdForeachADName))
        oDataGrid.Columns.Add(New myDataGridViewColumn(FSAddPropIndex.Identifier, Localization.LocalizedStrings.strFrAdwithIdentifier(FSAddPropIndex.Identifier)))
        oDataGrid.Columns.Add(New myDataGridViewColumn(index.ToString, Localization.LocalizedStrings.strFrContaining))
        oDataGrid.Columns.Add(New myDataGridViewColumn(FSAddPropReplace.Identifier, Localization.LocalizedStrings.strFrAdreplaceIdentifier(FSAddPropReplace.Identifier)))
        oDataGrid.Columns.Add(New myDataGridViewColumn(replaceValue.ToString, Localization.LocalizedStrings.strFrAdwith))
        oDataGrid.Columns.Add(New myDataGridViewColumn(Localization.LocalizedStrings.strFrAdStatus, Localization.LocalizedStrings.strFrAdStatus))
    End Sub

    Private Sub SetColumnWidths()
        ' Columns 0 to 4 get 120 each and the status column 119, giving 719 in total.
        For c As Integer = 0 To 4
            oDataGrid.Columns(c).Width = 120
        Next c
        oDataGrid.Columns(5).Width = 119
    End Sub

    Private Sub StartFindThread()
        ' The worker calls back into RunThread, and ProcessDelegateReplace receives each notified
        ' item on the UI side.
        Dim myAllThreads As New AllThreads(F, AddressOf ProcessDelegateReplace)
        myAllThreads.Start()
    End Sub

    Private Sub PrepareFind()
        ' Selects Search for RunThread and resets the progress counter before the worker starts.
        isThreadReplace = True
        isThreadImplement = False

        i = 0
        F.IsWait = True
        F.IsInterrupted = False

        ' The implement button stays disabled until ResetFind finds at least one row.
        F.myButton2.Enabled = False
        F.myProgressBar1.Value = 0
        F.myProgressBar1.Visible = True
        F.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceStop
        F.myLabel1.Text = Localization.InterfaceStrings.strFrInterfaceRetrievingdataPleasebepatient
        ' Rows are cleared before columns, and BuildColumns then adds the new set of six.
        oDataGrid.Rows.Clear()
        oDataGrid.Columns.Clear()
    End Sub

    Private Sub ResetFind()
        F.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceCheckOutputfirst
        F.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceNoObjectsfound
        F.myProgressBar1.Value = 0
        F.myProgressBar1.Visible = False

        F.IsInterrupted = True
        F.IsWait = False

        ' With no rows the label keeps the no-objects text and Implement stays disabled.
        If oDataGrid.Rows.Count = 0 Then Exit Sub
        F.myButton2.Enabled = True
        ShowFoundCount()
    End Sub
#End Region

#Region "Btn Implement"
    Private Sub ButtonImplement(ByVal b As myButton)
        If Not b Is F.myButton2 Then Exit Sub
        Select Case b.Text
            Case Localization.InterfaceStrings2.strFrInterfaceStop
                StopImplement()
            Case Localization.InterfaceStrings2.strFrInterfaceImplement
                StartImplement()
        End Select
    End Sub

    Private Sub StopImplement() ' When Button 'Stop' is clicked before thread is Finished
        ' ResetImplement sets IsInterrupted, which ProcessOneReplaceItem checks before each item.
        ResetImplement()
    End Sub

    Private Sub StartImplement()
        SetChangingLabel()
        ' Works on the rows and AllDom left by the last find; nothing is searched again.
        PrepareImplement()
        StartImplementThread()
    End Sub

    Private Sub SetChangingLabel()
        F.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceChangingobjectsPleasebepatient
    End Sub
    Private Sub StartImplementThread()
        Dim myAllThreads As New AllThreads(F, AddressOf ProcessDelegateImplement)
        myAllThreads.Start()
    End Sub

    Private Sub PrepareImplement()
        isThreadReplace = False
        isThreadImplement = True

        i = 0
        ' IsWait is left unchanged here, unlike in PrepareFind.
        F.IsInterrupted = False

        ' Find is disabled while changes run, so AllDom and the grid are not rebuilt while the
        ' worker reads them.
        F.myButton1.Enabled = False
        F.myProgressBar1.Value = 0
        F.myProgressBar1.Visible = True
        F.myButton2.Text = Localization.InterfaceStrings2.strFrInterfaceStop
    End Sub

    Private Sub ResetImplement()
        F.myButton1.Enabled = True
        F.myButton2.Text = Localization.InterfaceStrings2.strFrInterfaceImplement
        F.myProgressBar1.Value = 0
        F.myProgressBar1.Visible = False

        F.IsInterrupted = True

        ' The count and Finish.DoFinish are only reported when the grid has rows.
        If oDataGrid.Rows.Count = 0 Then Exit Sub
        ShowImplementCount()
        Dim mFinish As New Finish
        mFinish.DoFinish()
    End Sub
#End Region

    'Progress bar
    Private Sub UpdateProgress()
        ' Runs on the UI side once per item notification. For example, the 3rd of 8 items gives
        ' 3/8*100 = 37.5, which CInt rounds to 38. An empty AllDom produces no item notifications,
        ' so this is never reached with a zero count.
        i += 1
        F.myProgressBar1.Value = CInt(CDbl(i) / CDbl(AllDom.Count) * 100)
        F.myProgressBar1.Refresh()
    End Sub

    Private Sub UpdateToolStrip()
        Localization.Helpers.GridHelpers.ToolStrip(oDataGrid, F.myToolStripStatusLabel1)
    End Sub

    Private Sub ShowFoundCount()
        ' Picks the singular text for exactly one row and the plural text for zero or several.
        If oDataGrid.Rows.Count = 1 Then
            F.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceFoundObject(oDataGrid.Rows.Count.ToString)
        Else
            F.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceFoundObjects(oDataGrid.Rows.Count.ToString)
        End If
    End Sub

    Private Sub ShowImplementCount()
        If oDataGrid.Rows.Count = 1 Then
            F.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceImplementObject(oDataGrid.Rows.Count.ToString)
        Else
            F.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceImplementObjects(oDataGrid.Rows.Count.ToString)
        End If
    End Sub

    ''' <summary>
    ''' This is the routine that is executed by the thread started through AllThreads. It contains the code that does the 'work'.
    ''' </summary>
    ''' <param name="FSAllThreads">Allows you to use this reference to notify the UI thread that something has happened </param>
    Public Sub RunThread(ByVal FSAllThreads As AllThreads)
        ' Only one flag is True at a time, so one call performs either the search or the
        ' write-back.
        If isThreadReplace Then Search(FSAllThreads)
        If isThreadImplement Then DoReplace(FSAllThreads)
    End Sub

#End Region

#Region "Replace"
    'Threaded
    Private Sub Search(ByVal FSAllThreads As AllThreads)
        Try
            'Loads data
            Dim myADFind As New ADFind(F.InheritedItem.AdsPath, String.Empty, FSAddPropIndex.Identifier, index.ToString, False, False)
            AllDom = myADFind.FindAllRetAdThreadItems(True) 'Find all items matching the criteria
            'Load data into Datagridview
            F.IsWait = False
            ProcessArraylist(FSAllThreads)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            'Raise an event to the UI thread, by passing 'Nothing' we signal that the search is finished.
            FSAllThreads.NotifyUIAdThreadItem(Nothing)
        End Try
    End Sub

    Private Sub ProcessArraylist(ByVal FSAllThreads As AllThreads)
        For Each s As AddAdThreadItem In AllDom
            ProcessOneAdThreadItem(s, FSAllThreads)
        Next s
    End Sub

    'Split arraylist enties into single rows
    Private Sub ProcessOneAdThreadItem(ByVal FSAddAdThreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
        ' Once the form is gone or Stop was pressed, the remaining items are skipped without
        ' notification. The counter then never reaches AllDom.Count, and the closing Nothing from
        ' Search resets the UI instead.
        If Not CanContinue() Then Exit Sub
        GenerateThreadOutput(FSAllThreads, FSAddAdThreadItem)
    End Sub

    Private Sub GenerateThreadOutput(ByVal FSAllThreads As AllThreads, ByVal FSAddAdThreadItem As AddAdThreadItem)
        Try
            FillRow(FSAddAdThreadItem)
            RetAndReplaceValues(FSAddAdThreadItem)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            ' Notifying in Finally lets the UI count each processed item even when building its
            ' row failed.
            FSAllThreads.NotifyUIAdThreadItem(FSAddAdThreadItem)
        End Try
    End Sub

    Private Sub FillRow(ByVal FSAddAdThreadItem As AddAdThreadItem)
        'Build cell
        FSAddAdThreadItem.Row = New ADDataGrid(FSAddAdThreadItem.AdsPath, oDataGrid).RetRow
    End Sub

    Private Sub RetAndReplaceValues(ByVal FSAddAdThreadItem As AddAdThreadItem)
        'Fill the search value into the row (for later match)
        FSAddAdThreadItem.Row.Cells(2).Value = index.ToString
        'Find and Replace: Depending on choice, only the matching part is replaced or the whole value is replaced.
        If F.myCheckBox1.Checked Then
            ' Only the matched part is swapped. For example, "Sales East" with index "East" and
            ' replacement "West" becomes "Sales West".
            ' With an empty search value or an empty attribute cell there is nothing to swap, so the
            ' current value is kept and Implement reports it as already set.
            Dim currentValue As Object = FSAddAdThreadItem.Row.Cells(1).Value
            ' The swapped text is taken from cell 1, the searched attribute's value. The result
            ' goes into cell 4 as the new value for the property in column 3.
            If index.ToString = String.Empty OrElse currentValue Is Nothing OrElse currentValue.ToString = String.Empty Then
                FSAddAdThreadItem.Row.Cells(4).Value = FSAddAdThreadItem.Row.Cells(3).Value
            Else
                FSAddAdThreadItem.Row.Cells(4).Value = currentValue.ToString.Replace(index.ToString, replaceValue.ToString).ToString
            End If
        Else
            ' When unchecked, every found object gets the whole replacement value regardless of
            ' its current contents.
            FSAddAdThreadItem.Row.Cells(4).Value = replaceValue.ToString
        End If
    End Sub

    'Replace
    Private Sub DoReplace(ByVal FSAllThreads As AllThreads)
        Try
            ProcessOneRow(FSAllThreads)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            'Raise an event to the UI thread, by passing 'Nothing' we signal that the changes are finished.
            FSAllThreads.NotifyUIAdThreadItem(Nothing)
        End Try
    End Sub

    Private Sub ProcessOneRow(ByVal FSAllThreads As AllThreads)
        ' Walks the same AllDom the search produced, in the same order.
        For Each s As AddAdThreadItem In AllDom
            ProcessOneReplaceItem(s, FSAllThreads)
        Next s
    End Sub

    Private Sub ProcessOneReplaceItem(ByVal FSAddAdThreadItem As AddAdThreadItem, ByVal FSAllThreads As AllThreads)
        ' Interrupted or row-less items send no notification, so completion then comes from the
        ' closing Nothing in DoReplace.
        If F.IsInterrupted Then Exit Sub
        ' Items the search never gave a row have nothing to change.
        If FSAddAdThreadItem.Row Is Nothing Then Exit Sub
        ProcessReplaceValues(FSAllThreads, FSAddAdThreadItem)
    End Sub

    Private Sub ProcessReplaceValues(ByVal FSAllThreads As AllThreads, ByVal FSAddAdThreadItem As AddAdThreadItem)
        Try
            ' Stays as no change unless one of the change calls below reports success.
            FSAddAdThreadItem.Message = Localization.WmiMessages.strFrWmiNochange

            Dim ComboValue As String = String.Empty
            ' Empty cells compare as empty strings, so a Nothing new value against a Nothing
            ' current value counts as already set.
            If Not FSAddAdThreadItem.Row.Cells(4).Value Is Nothing Then
                ComboValue = FSAddAdThreadItem.Row.Cells(4).Value.ToString
            End If
            Dim DataGridValue As String = String.Empty
            If Not FSAddAdThreadItem.Row.Cells(3).Value Is Nothing Then
                DataGridValue = FSAddAdThreadItem.Row.Cells(3).Value.ToString
            End If

            If ComboValue = DataGridValue Then
                FSAddAdThreadItem.Message = Localization.InterfaceStrings2.strFrInterfaceAlreadysettonewvalue
                ' Exit Sub still runs the Finally block, so the UI receives the already-set
                ' message.
                Exit Sub
            End If
            ' Both calls receive the property held in column 3's Propdata, and IsChangeable lets
            ' exactly one of them act.
            DirectorySearch(FSAddAdThreadItem, CType(oDataGrid.Columns(3), myDataGridViewColumn).Propdata, ComboValue)
            ChangeListItem(FSAddAdThreadItem, CType(oDataGrid.Columns(3), myDataGridViewColumn).Propdata, ComboValue)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            FSAllThreads.NotifyUIAdThreadItem(FSAddAdThreadItem)
        End Try
    End Sub

    Private Sub DirectorySearch(ByVal FSAddAdThreadItem As AddAdThreadItem, ByVal FSAddProp As AddProp, ByVal SearchText As String)
        If Not IsChangeable(FSAddProp) Then Exit Sub
        'Change Value
        Dim mADChange As New ADChange(FSAddAdThreadItem.Row, True, False)
        ' The message becomes done only when ADChange reports success; otherwise the no-change
        ' text stays.
        If Not mADChange.Change(FSAddProp, SearchText) Then Exit Sub
        FSAddAdThreadItem.Message = Localization.WmiMessages.strFrWmiDone
    End Sub

    Private Sub ChangeListItem(ByVal FSAddAdThreadItem As AddAdThreadItem, ByVal FSAddProp As AddProp, ByVal SearchText As String)
        ' Acts only for the five identifiers that IsChangeable rejects.
        If IsChangeable(FSAddProp) Then Exit Sub 'Property is ADchangeable
        'Save the value to a subitem of the list item
        Dim mySubItem As New mySubItem(SearchText, FSAddProp) 'Create subitem for the non-ADChangeable Property
        ' The subitem carries both the new value and the object's current attribute value, read
        ' through ADEntry, before ADChange is applied to the list item.
        mySubItem.CachedValue = New ADEntry(FSAddAdThreadItem.AdsPath).RetAttrToString(FSAddProp) 'Add current AD value to the subitem
        FSAddAdThreadItem.lItem.SubItems.Add(mySubItem)
        'Change Value
        Dim mADChange As New ADChange(FSAddAdThreadItem.lItem, True, True)
        If Not mADChange.Change(FSAddProp, SearchText) Then Exit Sub
        FSAddAdThreadItem.Message = Localization.WmiMessages.strFrWmiDone
    End Sub

    Private Sub ProcessDelegateReplace(ByVal sThreadItem As AddAdThreadItem)
        Try
            Dim mWriteOutput As New WriteOutput
            mWriteOutput.WriteArrayToBox()
            ' A Nothing item marks the end of the search and resets the UI; StopWait in Finally
            ' still runs.
            If IsFindDone(sThreadItem) Then Return
            AddRow(sThreadItem)
            UpdateProgress()
            UpdateToolStrip()
            FinishFindIfDone()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            F.StopWait()
        End Try
    End Sub

    Private Sub AddRow(ByVal sThreadItem As AddAdThreadItem)
        F.myDataGridView1.Rows.Add(sThreadItem.Row)
    End Sub

    Private Sub FinishFindIfDone()
        ' ResetFind can run here on the last item and again when the closing Nothing arrives; both
        ' calls set the same final state.
        If i <> AllDom.Count Then Exit Sub
        ResetFind()
    End Sub

    ''' <summary>
    ''' UI-side counterpart of ProcessDelegateReplace for the implement phase; unlike it, this does
    ''' not call StopWait.
    ''' </summary>
    Public Sub ProcessDelegateImplement(ByVal sThreadItem As AddAdThreadItem)
        Try
            Dim mWriteOutput As New WriteOutput
            mWriteOutput.WriteArrayToBox()
            If IsImplementDone(sThreadItem) Then Return
            FillCell(sThreadItem)
            UpdateProgress()
            ' After Stop, ResetImplement has set IsInterrupted, so any notification that still
            ' arrives also triggers Finish.DoFinish.
            FinishIfInterrupted()
            FinishImplementIfDone()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Sub FinishIfInterrupted()
        If Not F.IsInterrupted Then Exit Sub
        Dim mFinish As New Finish
        mFinish.DoFinish()
    End Sub

    Private Sub FillCell(ByVal sThreadItem As AddAdThreadItem)
        ' Every row whose AdsPath matches receives the item's status message in column 5.
        For Each row As myDataGridViewRow In oDataGrid.Rows
            FillCells(sThreadItem, row)
        Next
    End Sub

    Private Sub FillCells(ByVal sThreadItem As AddAdThreadItem, ByVal row As myDataGridViewRow)
        If row.AdsPath <> sThreadItem.AdsPath Then Exit Sub
        row.Cells(5).Value = sThreadItem.Message
    End Sub

    Private Sub FinishImplementIfDone()
        ' Reached only when every item sent a notification. When items were skipped,
        ' IsImplementDone handles the reset instead.
        If i <> AllDom.Count Then Exit Sub
        ResetImplement()
    End Sub
#End Region

#Region "Validation"
    Private Function NotEnoughInput() As Boolean
        ' Both identifiers must be non-empty. On failure the find button gets its start caption
        ' back so a new attempt is possible.
        If FSAddPropIndex.Identifier <> String.Empty And FSAddPropReplace.Identifier <> String.Empty Then Return False
        F.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceNotenoughinput
        F.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceCheckOutputfirst
        Return True
    End Function

    Private Function NoInput() As Boolean
        ' Returns False as soon as either value is non-empty.
        If index.ToString <> String.Empty Then Return False
        If replaceValue.ToString <> String.Empty Then Return False
        Return True
    End Function

    Private Function IsFindDone(ByVal FSAddAdThreadItem As AddAdThreadItem) As Boolean
        If FSAddAdThreadItem Is Nothing Then
            ResetFind()
            Return True
        End If
        Return False
    End Function

    Private Function IsImplementDone(ByVal FSAddAdThreadItem As AddAdThreadItem) As Boolean
        If FSAddAdThreadItem Is Nothing Then
            ResetImplement()
            Return True
        End If
        Return False
    End Function

    Private Function IsChangeable(ByVal FSAddProp As AddProp) As Boolean
        ' The five listed identifiers are handled through ChangeListItem instead of a direct row
        ' change; every other property counts as changeable.
        If FSAddProp.Identifier = Localization.LocalizedStrings.strFrManagedBy Or FSAddProp.Identifier = Localization.LocalizedStrings.strFrAdMembers Or FSAddProp.Identifier = Localization.LocalizedStrings.strFrAdMemberOf Or FSAddProp.Identifier = Localization.LocalizedStrings.strFrGroupType Or FSAddProp.Identifier = Localization.LocalizedStrings.strFrSIDHistory Then Return False
        Return True
    End Function

    Private Function CanContinue() As Boolean
        ' Checked per item on the worker, so disposing the form or pressing Stop ends the search
        ' loop early.
        If F Is Nothing Then Return False
        If F.IsDisposed Then Return False
        If F.IsInterrupted Then Return False
        Return True
    End Function

#End Region

End Class
End Namespace

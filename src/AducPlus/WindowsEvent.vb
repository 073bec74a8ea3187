' Drives the event-log dialogs of a FormSecond owner; both classes keep that form and read and
' write its controls, FormType flags and event arrays. FormEventEnter handles the confirm action:
' DoEnter calls every operation in a fixed order, and each one returns at once unless its own
' FormType flag is set. The operations search cached entries by message text, merge one log into
' another, clear or delete a log, or highlight matches in the asking form. FormEventOpen backs the
' event-detail form, covering property loading, previous/next navigation, select all/none and
' rollbacks that set and reset the shared RollbackFlags. Exceptions in these paths are passed to
' ErrControl rather than rethrown.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class FormEventEnter
    ''' <summary>
    ''' Owner form, set once by the constructor; every method works through its controls, its
    ''' FormType flags and its AskingForm chain.
    ''' </summary>
    Private ownerForm As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        ownerForm = sForm
    End Sub
    ''' <summary>
    ''' Must run before a search, because it fills ArrEvents, the cache that DoSearchEventAndFud
    ''' scans.
    ''' </summary>
    Public Sub LoadSearchEventAndFind()
        ownerForm.myComboBox1.DataSource = Arrs.ArrEventView
        ownerForm.myComboBox1.DisplayMember = ResourceStrings.ResourceString08
        Dim column As myListViewColumnHeader
        For Each column In ownerForm.myListView1.Columns
            column.Width = 100
        Next
        ' Comparing with Nothing tests against the type's default value, which is False for a
        ' Boolean, so this prefill runs only when the asking form does not report itself as
        ' loaded.
        If ownerForm.AskingForm.IsLoaded = Nothing Then

            Dim strInheritanceEvent As String = String.Empty
            Dim inheritedItem As myListViewItem
            For Each inheritedItem In ownerForm.InheritedarrLitems
                ' Every name gets the delimiter in front of it. For items A and B with delimiter
                ' d, this builds dAdB.
                strInheritanceEvent &= Helpers.Delimiters.SettingInstringDelimiter & inheritedItem.Text
            Next
            ' Replace with start 1 and count 1 removes only the first occurrence, which is the
            ' leading delimiter, so dAdB becomes AdB.
            ownerForm.myTextbox1.Text = Replace(strInheritanceEvent, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
        End If
        ' Loaded from the same computer setting that the clear and delete paths compare against.
        ownerForm.ArrEvents = EventViewer.AddItemsToArray(Helpers.Delimiters.SettingEventComputer)
    End Sub
    ''' <summary>
    ''' Runs every operation, and each one checks its own flag, so only the ones matching this
    ''' form's FormType do any work. The ones that succeed close the form.
    ''' </summary>
    Public Sub DoEnter()
        DoSearchEventAndFud()
        DoMergeLogs()
        DoClearLogFile()
        DoDeleteLogFile()
        DoFindInEventViewer()
    End Sub
    ''' <summary>
    ''' Splits the text into terms and adds every cached entry whose message contains any term,
    ''' ignoring case. An entry is skipped if the list already holds one with the same lower-cased
    ''' message, so the result is the union of matches with no repeated message. For example, terms
    ''' disk and error both match "Disk error", but it is added once.
    ''' </summary>
    Private Sub DoSearchEventAndFud()
        Try
            If ownerForm.FormType.TypeIsEventViewerAndFind = Nothing Then Return
            Dim dlForm As FormSecond = ownerForm.AskingForm
            Dim strText As String = ownerForm.myTextbox1.Text
            Dim lstSearch As myListView = ownerForm.myListView1
            ' With empty text the previous results and the status label stay as they are.
            If strText = String.Empty Then Return
            ownerForm.myToolStripStatusLabel1.Text = String.Empty
            lstSearch.Items.Clear()
            ' Used only to fill in the subitems of the new rows.
            Dim ev As New EventViewer(lstSearch)

            Dim StrSplit() As String = Split(strText, Helpers.Delimiters.SettingInstringDelimiter)
            Dim index As Integer
            For index = 0 To StrSplit.Length - 1
                Dim Citem As myListViewItem
                For Each Citem In ownerForm.ArrEvents
                    If Citem.EventEntry.Message.ToLower(CultureInfo.CurrentCulture).Contains(StrSplit(index).ToLower(CultureInfo.CurrentCulture)) Then
                        Dim Ccheck As Boolean = Nothing
                        Dim Cnewitem As myListViewItem
                        For Each Cnewitem In lstSearch.Items
                            If Citem.EventEntry.Message.ToLower(CultureInfo.CurrentCulture) = Cnewitem.EventEntry.Message.ToLower(CultureInfo.CurrentCulture) Then
                                Ccheck = True
                                Exit For
                            End If
                        Next
                        If Ccheck = Nothing Then
                            ' A fresh item is built from the entry, so the cached items in
                            ' ArrEvents stay separate from the rows shown in the list.
                            Dim ce As New myListViewItem(Citem.EventEntry)
                            ev.DoAddSubitems(ce)
                            lstSearch.Items.Add(ce)
                        End If
                    End If
                Next

            Next
            ' The status label is refreshed once, after all terms have been processed.
            Helpers.GridHelpers.ToolStrip(ownerForm.myListView1, ownerForm.myToolStripStatusLabel1)
        Catch ex As Exception
            Dim o As New ErrControl(ex)
            o.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Resolves both textboxes through Naming and stops without merging if either name does not
    ''' resolve, both share an AdsPath, a Checker call fails, or a log is missing. It then copies
    ''' each source entry that has no destination entry with the same message and category number.
    ''' </summary>
    Private Sub DoMergeLogs()
        Try
            If ownerForm.FormType.TypeIsEventViewerAndMerge = Nothing Then
                Return
            End If
            Dim lviSource As myListViewItem
            Dim lviDestination As myListViewItem
            lviSource = New Naming(ownerForm.myTextbox1.Text, True, False, StringTableTwo.Message04).ReturnItem
            lviDestination = New Naming(ownerForm.myTextbox2.Text, True, False, StringTableTwo.Message04).ReturnItem
            If lviSource Is Nothing Or lviDestination Is Nothing Then Return

            If IsRootDomain(lviSource, lviDestination) = True Then
                Return
            End If
            If lviSource.Checker(True, False) = Nothing Then
                Return
            End If

            If lviDestination.Checker(True, False) = Nothing Then
                Return
            End If
            If EventViewer.CheckLogExists(lviSource.Text, True) = Nothing Then
                Return
            End If
            If EventViewer.CheckLogExists(lviDestination.Text, True) = Nothing Then
                Return
            End If
            Dim srcArr As ArrayList = EventViewer.AddEntriesToArray(lviSource)
            Dim dstArr As ArrayList = EventViewer.AddEntriesToArray(lviDestination)

            ' Starts True so that entries skipped as already present do not end the loop; only a
            ' write that returns False stops the copy.
            Dim flag As Boolean = True
            Dim srcEntry As EventLogEntry
            For Each srcEntry In srcArr
                Dim logCheck As Boolean = Nothing
                Dim dstEntry As EventLogEntry
                For Each dstEntry In dstArr
                    ' The match is exact and case-sensitive, unlike the search. An entry with the
                    ' same message but a different category number is still copied.
                    If srcEntry.Message = dstEntry.Message AndAlso srcEntry.CategoryNumber = dstEntry.CategoryNumber Then
                        logCheck = True
                        Exit For
                    End If
                Next

                If logCheck = Nothing Then
                    flag = EventViewer.WriteToEventLog(lviDestination.Text, srcEntry)
                End If
                If flag = Nothing Then
                    Exit For
                End If
            Next

            Dim msg As New Messaging(lviSource.Text, lviDestination.Text, String.Empty, StringTableOne.Text51)
            msg.DoAddMessage()
            EventViewer.DoAddEvent()
            ownerForm.Close()
        Catch ex As Exception
            Dim o As New ErrControl(ex)
            o.FormErCon()
        Finally
            ' The Finally block also runs after the early Return for other modes, so the flag is
            ' checked again here so that Finish fires only for a merge form, including after a
            ' failed check or an error.
            If ownerForm.FormType.TypeIsEventViewerAndMerge = True Then
                Dim fLast As Finish = New Finish()
                fLast.DoFinish()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' If the checkbox is unchecked, nothing is deleted and the form just closes. If it is checked,
    ''' a failed check or a failed DelLogFile returns without closing the form.
    ''' </summary>
    Private Sub DoDeleteLogFile()
        Try
            If ownerForm.FormType.TypeIsEventViewerAndDelete = Nothing Then
                Return
            End If
            Dim lviTarget As myListViewItem = New Naming(ownerForm.myTextbox1.Text, True, False, StringTableTwo.Message04).ReturnItem
            If lviTarget Is Nothing Then Return
            If ownerForm.myCheckBox1.Checked = True Then
                If lviTarget.Checker(True, False) = Nothing Then
                    Return
                End If
                If EventViewer.CheckLogExists(lviTarget.Text, True) = Nothing Then
                    Return
                End If
                Dim bResult As Boolean = EventViewer.DelLogFile(lviTarget)
                If bResult = Nothing Then
                    Return
                End If
                ' A case-insensitive match against the setting that LoadSearchEventAndFind uses to
                ' load ArrEvents; deleting on that computer calls DoCloseForms.
                If lviTarget.Text.ToLower(CultureInfo.CurrentCulture) = Helpers.Delimiters.SettingEventComputer.ToLower(CultureInfo.CurrentCulture) Then
                    EventViewer.DoCloseForms()
                End If
            End If
            ownerForm.Close()
        Catch ex As Exception
            Dim o As New ErrControl(ex)
            o.FormErCon()
        Finally
            If ownerForm.FormType.TypeIsEventViewerAndDelete = True Then
                Dim fLast As Finish = New Finish()
                fLast.DoFinish()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Follows the delete flow step for step, but calls ClearLogFile and, for the event computer,
    ''' DoRemoveEvents.
    ''' </summary>
    Private Sub DoClearLogFile()
        Try
            If ownerForm.FormType.TypeIsEventViewerAndClear = Nothing Then
                Return
            End If
            Dim lviTarget As myListViewItem = New Naming(ownerForm.myTextbox1.Text, True, False, StringTableTwo.Message04).ReturnItem
            If lviTarget Is Nothing Then Return
            If ownerForm.myCheckBox1.Checked = True Then
                If lviTarget.Checker(True, False) = Nothing Then
                    Return
                End If
                If EventViewer.CheckLogExists(lviTarget.Text, True) = Nothing Then
                    Return
                End If
                Dim bResult As Boolean = EventViewer.ClearLogFile(lviTarget)
                If bResult = Nothing Then Return

                If lviTarget.Text.ToLower(CultureInfo.CurrentCulture) = Helpers.Delimiters.SettingEventComputer.ToLower(CultureInfo.CurrentCulture) Then
                    EventViewer.DoRemoveEvents()
                End If
            End If
            ownerForm.Close()
        Catch ex As Exception
            Dim o As New ErrControl(ex)
            o.FormErCon()
        Finally
            If ownerForm.FormType.TypeIsEventViewerAndClear = True Then
                Dim fLast As Finish = New Finish()
                fLast.DoFinish()
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Both helpers are called, and each one tests the asking form's own FormType, so the form that
    ''' opened this dialog decides which one acts.
    ''' </summary>
    Private Sub DoFindInEventViewer()
        If ownerForm.FormType.TypeIsEventViewerAndFindInEvent = Nothing Then Return
        DoFindInEventTreeview()
        DoFindInEventRichtextbox()
    End Sub
    ''' <summary>
    ''' Resets every top-level node to white first, so highlights from an earlier search do not
    ''' remain. Child nodes are neither reset nor searched.
    ''' </summary>
    Private Sub DoFindInEventTreeview()
        Try
            If ownerForm.AskingForm.FormType.TypeIsEventViewerAndOpenEvent = Nothing Then
                Return
            End If
            Dim nodeMain As myTreeNode
            For Each nodeMain In ownerForm.AskingForm.myTreeView1.Nodes
                nodeMain.BackColor = Color.White
            Next
            Dim nodeMain1 As myTreeNode
            For Each nodeMain1 In ownerForm.AskingForm.myTreeView1.Nodes
                ' An empty search text is contained in every string, so every top-level node turns
                ' green.
                If nodeMain1.Text.ToLower(CultureInfo.CurrentCulture).Contains(ownerForm.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture)) Then
                    nodeMain1.BackColor = Color.LightGreen
                End If
            Next
            ownerForm.Close()
        Catch ex As Exception
            Dim o2 As ErrControl = New ErrControl(ex)
            o2.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the asking form's rich text box from the messages held two forms up the chain,
    ''' adding each message that matches the case-insensitive text followed by a newline.
    ''' </summary>
    Private Sub DoFindInEventRichtextbox()
        Try
            If ownerForm.AskingForm.FormType.TypeIsEventViewerAndEventCopy = Nothing Then Return
            ownerForm.AskingForm.myRichTextBox1.Clear()
            Dim strItem As String
            For Each strItem In ownerForm.AskingForm.AskingForm.ArrEventMessage
                If strItem.ToLower(CultureInfo.CurrentCulture).Contains(ownerForm.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture)) Then
                    ownerForm.AskingForm.myRichTextBox1.Text += strItem & StringTable.NewLine()
                End If
            Next
            ownerForm.Close()
        Catch ex As Exception
            Dim oe As New ErrControl(ex)
            oe.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns True after telling the user when both items share an AdsPath. Otherwise it returns
    ''' Nothing, which is False for a Boolean.
    ''' </summary>
    Private Function IsRootDomain(lviSource As myListViewItem, lviDestination As myListViewItem) As Boolean
        If lviSource IsNot Nothing AndAlso lviDestination IsNot Nothing AndAlso lviSource.AdsPath = lviDestination.AdsPath Then
            Dim ask As New MessageAsker(ownerForm)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceNoCopyLogfileOntoItself, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
        Return Nothing
    End Function
End Class

''' <summary>
''' Handles the event-detail form, whose InheritedItem is the entry currently shown and whose tree
''' holds rollback nodes.
''' </summary>
Public Class FormEventOpen
    Private ownerForm As FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        ownerForm = sForm
    End Sub

    ''' <summary>
    ''' LightGray marks the shown entry; the previous/next navigation in CheckingMode skips items
    ''' with that color. The index comes from the first item in Cache3.
    ''' </summary>
    Public Sub LoadToForm()
        ownerForm.InheritedItem.BackColor = Color.LightGray
        EventViewer.EventProps(ownerForm, ownerForm.InheritedItem, DirectCast(ListCaches.Cache3.Item(0), myListViewItem).Index)
    End Sub
    ''' <summary>
    ''' Puts a newline before each message, so the report starts with a blank line. The text goes
    ''' into sForm, not into the owner.
    ''' </summary>
    Public Sub LoadEventCopy(ByVal sForm As FormSecond)
        Dim strReport As String = String.Empty
        Dim strItem As String
        For Each strItem In ownerForm.ArrEventMessage
            strReport &= StringTable.NewLine() & strItem
        Next
        sForm.myRichTextBox1.Text = strReport
    End Sub
    ''' <summary>
    ''' Builds nodes from RollBackForm.Message, checks all top-level nodes and rolls back without
    ''' setting either flag. The Finally block still clears both flags.
    ''' </summary>
    Public Sub RollbackFromOutputBox()
        Try
            EventViewer.AddNodes(UiControls.RollBackForm.Message, ownerForm)

            Dim node As myTreeNode
            For Each node In ownerForm.myTreeView1.Nodes
                node.Checked = True
            Next
            Dim rlb As New RollBack(ownerForm)
            rlb.DoRollBack(ownerForm.myTreeView1)
        Catch ex As Exception
            Dim oerr As New ErrControl(ex)
            oerr.FormErCon()
        Finally
            RollbackFlags.BoolEventRollCreated = Nothing
            RollbackFlags.BoolEventRollEdited = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Both shared flags are True only while DoRollBack runs; the Finally block clears them even if
    ''' it throws.
    ''' </summary>
    Public Sub RollbackFromButton()

        Try
            EventViewer.AddNodes(UiControls.RollBackForm.Message, ownerForm)

            Dim node As myTreeNode
            For Each node In ownerForm.myTreeView1.Nodes
                node.Checked = True
            Next
            RollbackFlags.BoolEventRollCreated = True
            RollbackFlags.BoolEventRollEdited = True
            Dim rlb As New RollBack(ownerForm)
            rlb.DoRollBack(ownerForm.myTreeView1)
        Catch ex As Exception
            Dim oerr As New ErrControl(ex)
            oerr.FormErCon()
        Finally

            RollbackFlags.BoolEventRollCreated = Nothing
            RollbackFlags.BoolEventRollEdited = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Returns early when RMessage is empty, and the Finally block still clears both flags. Only
    ''' BoolEventRollCreated is set for this rollback.
    ''' </summary>
    Public Sub UndoRollbackFromButton()
        Try
            If UiControls.RollBackForm.RMessage = String.Empty Then Return
            EventViewer.AddNodes(UiControls.RollBackForm.RMessage, ownerForm)

            Dim node As myTreeNode
            For Each node In ownerForm.myTreeView1.Nodes
                node.Checked = True
            Next
            RollbackFlags.BoolEventRollCreated = True
            Dim rlb As New RollBack(ownerForm)
            rlb.DoRollBack(ownerForm.myTreeView1)
        Catch ex As Exception
            Dim oerr As New ErrControl(ex)
            oerr.FormErCon()
        Finally
            RollbackFlags.BoolEventRollCreated = Nothing
            RollbackFlags.BoolEventRollEdited = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The argument must equal one of the localized constants in CheckingMode; any other text does
    ''' nothing.
    ''' </summary>
    Public Sub DoEvent(ByVal strButtonTextOrName As String)
        Me.CheckingMode(strButtonTextOrName)
    End Sub
    Private Sub CheckingMode(ByVal buttonText As String)

        Dim dlTreeview As myTreeView = Nothing
        Dim dlListview As myListView = Nothing
        Dim dlItem As myListViewItem = Nothing
        Try
            dlTreeview = ownerForm.myTreeView1
            dlListview = ownerForm.AskingForm.myListView1
            dlItem = ownerForm.InheritedItem

            ' The cases compare against localized interface and label strings, so the caller has
            ' to pass the exact text of the button.
            Select Case buttonText
                Case InterfaceStrings2.strFrInterfaceAll
                    Dim nodeMain As myTreeNode
                    For Each nodeMain In dlTreeview.Nodes
                        nodeMain.Checked = True
                    Next
                Case InterfaceStrings2.strFrInterfaceNone
                    Dim nodeMain As myTreeNode
                    For Each nodeMain In dlTreeview.Nodes
                        nodeMain.Checked = Nothing
                    Next
                ' Finds the shown entry in the asking list by TimeWritten, lower-cased message and
                ' InstanceId, scanning from the top so the first duplicate wins. It then walks
                ' backward to the nearest item that is not gray. For example, with a match at 5
                ' and item 4 gray, item 3 is shown. A match at index 0 or an all-gray run above
                ' shows nothing.
                Case LabelStrings.LabelText002
                    Dim index As Integer
                    For index = 0 To dlListview.Items.Count - 1
                        Dim item As myListViewItem = dlListview.Items(index)
                        If item.EventEntry.TimeWritten = dlItem.EventEntry.TimeWritten Then
                            If item.EventEntry.Message.ToLower(CultureInfo.CurrentCulture) = dlItem.EventEntry.Message.ToLower(CultureInfo.CurrentCulture) Then
                                If item.EventEntry.InstanceId = dlItem.EventEntry.InstanceId Then
                                    If index <= 0 Then Exit For
                                    Dim index2 As Integer
                                    For index2 = index - 1 To 0 Step -1
                                        Dim item2 As myListViewItem = dlListview.Items(index2)
                                        If item2.BackColor = Color.LightGray Then Continue For
                                        EventViewer.EventProps(ownerForm, item2, dlListview.Items(index2).Index)
                                        ' A clone is stored rather than the list row, which is why
                                        ' the next navigation finds the current entry by its
                                        ' fields and not by reference.
                                        ownerForm.InheritedItem = CType(item2.Clone(), myListViewItem)
                                        Exit For
                                    Next
                                    ' Leaves after the first match whether or not a target was
                                    ' found, so later duplicates are never considered.
                                    Exit Sub


                                End If
                            End If
                        End If
                    Next
                ' The mirror of the previous case: it scans from the bottom so the last duplicate
                ' wins, then walks forward to the next item that is not gray. A match on the last
                ' item shows nothing.
                Case LabelStrings.LabelText003
                    Dim index As Integer
                    For index = dlListview.Items.Count - 1 To 0 Step -1
                        Dim item As myListViewItem = dlListview.Items(index)
                        If item.EventEntry.TimeWritten = dlItem.EventEntry.TimeWritten Then
                            If item.EventEntry.Message.ToLower(CultureInfo.CurrentCulture) = dlItem.EventEntry.Message.ToLower(CultureInfo.CurrentCulture) Then
                                If item.EventEntry.InstanceId = dlItem.EventEntry.InstanceId Then
                                    If index >= dlListview.Items.Count - 1 Then Exit For
                                    Dim index2 As Integer
                                    For index2 = index + 1 To dlListview.Items.Count - 1
                                        Dim item2 As myListViewItem = dlListview.Items(index2)
                                        If item2.BackColor = Color.LightGray Then Continue For
                                        EventViewer.EventProps(ownerForm, item2, dlListview.Items(index2).Index)
                                        ownerForm.InheritedItem = CType(item2.Clone(), myListViewItem)
                                        Exit For
                                    Next
                                    Exit Sub
                                End If
                            End If
                        End If
                    Next
                ' Rolls back only if at least one top-level node is checked; otherwise it shows an
                ' information message and changes nothing.
                Case InterfaceStrings2.strFrInterfaceRollBack
                    Dim chekHgt As Boolean = Nothing
                    Dim nodeMain As myTreeNode
                    For Each nodeMain In dlTreeview.Nodes
                        If nodeMain.Checked = True Then
                            chekHgt = True
                            Exit For
                        End If
                    Next
                    If chekHgt = Nothing Then
                        Dim ask As New MessageAsker(ownerForm)
                        ask.AskMessageBox(InterfaceStrings.strFrInterfaceYouhavenotselectedanythingtoRollBack, InterfaceStrings2.strFrInterfaceInformation)
                    Else
                        Dim rlb As New RollBack(ownerForm)
                        rlb.DoRollBack(ownerForm.myTreeView1)
                    End If
            End Select
        Catch ex As Exception
            Dim o As New ErrControl(ex)
            o.FormErCon()
        End Try
    End Sub

End Class
End Namespace

' Helper routines for FormSecond windows and their list views, data grids and tree views: they
' apply a change to each object in a shared cache, add or strip image-key prefixes, react to grid
' cell clicks, write object counts into status and summary labels, and build, prune or check tree
' nodes. The methods keep no state of their own and work on the form or control passed in. The one
' shared state is ListCaches.Cache3, which FEnaDis reads as its work list and GridReact replaces
' with a single item before opening a source-account form. Every method catches its own exceptions
' and passes them to ErrControl.FormErCon instead of rethrowing, so a caller gets a default result
' (Nothing, False or the unchanged item) rather than an error. The count-based ToolStrip overloads
' all map zero and more than one to the plural text and exactly one to the singular text, and
' ToolStripFinal ends by calling the integer overload.
Imports System.Globalization
Imports Localization

Namespace AducPlus

''' <summary>
''' Has no fields, so calls do not depend on one another except through the shared caches and the
''' controls they are handed.
''' </summary>
Public Class ToPage

    ''' <summary>
    ''' Walks ListCaches.Cache3 and applies one change per object. Users and computers go through
    ''' ADChange, and objects whose category equals StringTableTwo.Message63 go through the form's
    ''' FormRemoteSam. For both, the value passed depends on whether the image key starts with
    ''' StringResources2.DisabledPrefix. strDoType is not read here. Objects matching none of these
    ''' cases are skipped.
    ''' </summary>
    Public Sub FEnaDis( _
        ByVal sForm As FormSecond, ByVal strDoType As String)
        Try
            Dim slRemoveTouchedItems As Boolean
            ' Holds only the items whose change returned True. It is used to skip later cache
            ' entries that have the same AdsPath, so an object listed twice is changed once. If
            ' the first attempt fails, a later duplicate is tried again.
            Dim arrTempGridRows As New ArrayList
            ' Cache3 is shared. GridReact clears it and refills it with a single item, so whatever
            ' it holds at the moment of the call is what gets processed.
            For Each someObj As myListViewItem In ListCaches.Cache3
                slRemoveTouchedItems = False
                For Each sRow As myListViewItem In arrTempGridRows
                    ' Both paths are lowercased with the current culture, so paths that differ
                    ' only in letter case count as the same object. The scan is linear, so the
                    ' total work grows with the square of the cache size.
                    If (someObj.AdsPath.ToLower(CultureInfo.CurrentCulture) = sRow.AdsPath.ToLower(CultureInfo.CurrentCulture)) Then
                        slRemoveTouchedItems = True
                        Exit For
                    End If
                Next

                If Not slRemoveTouchedItems Then
                    Try
                        ' Or evaluates both properties. An item that is both a user and a computer
                        ' still takes this branch only once.
                        If someObj.IsUser Or someObj.IsComputer Then
                            ' The prefix test picks the value. A key starting with DisabledPrefix
                            ' sends ConfigTextSeven, and any other key sends ConfigTextSix. The
                            ' second ADChange argument is True on both paths.
                            If someObj.ImageKey.StartsWith(StringResources2.DisabledPrefix) Then
                                Dim editDisableAdProps As New ADChange(someObj, True)
                                If editDisableAdProps.Change( _
                                    New AddProp(LocalizedStrings.strFrAdAccountisdisabled), _
                                    ConfigTexts.ConfigTextSeven) Then
                                    arrTempGridRows.Add(someObj)
                                End If
                            Else
                                Dim editDisableAdProps As New ADChange(someObj, True)
                                If editDisableAdProps.Change( _
                                    New AddProp(LocalizedStrings.strFrAdAccountisdisabled), _
                                    ConfigTexts.ConfigTextSix) Then
                                    arrTempGridRows.Add(someObj)
                                End If
                            End If
                        ElseIf (someObj.ObjCategory = StringTableTwo.Message63) Then
                            ' This path does not use ADChange. It delegates to ChangeEnaDis on the
                            ' form's FormRemoteSam and uses the same prefix rule to choose between
                            ' ConfigTextSeven and ConfigTextSix.
                            If someObj.ImageKey.StartsWith(StringResources2.DisabledPrefix) Then
                                If sForm.FormRemoteSam.ChangeEnaDis( _
                                    someObj, _
                                    ConfigTexts.ConfigTextSeven) Then
                                    arrTempGridRows.Add(someObj)
                                End If
                            Else
                                If sForm.FormRemoteSam.ChangeEnaDis( _
                                    someObj, _
                                    ConfigTexts.ConfigTextSix) Then
                                    arrTempGridRows.Add(someObj)
                                End If
                            End If
                        End If
                    Catch ex As Exception
                        ' The per-item catch reports the error and lets the loop continue, so one
                        ' failing object does not stop the rest of the cache from being processed.
                        Dim erControl As New ErrControl(ex)
                        erControl.FormErCon()
                    End Try
                End If
            Next
        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        Finally
            ' Runs on every exit path, including a failure of the outer loop itself, so DoFinish
            ' is always called once per FEnaDis call.
            Dim d As New Finish
            d.DoFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Prefixes each item's image key to switch it to another image. The prefix is
    ''' SecondaryStrings.Text002 when the computer reports IsWin7 and SecondaryStrings.Text003
    ''' otherwise. whiteItems undoes this. A Nothing list view is ignored.
    ''' </summary>
    Public Sub grayItems(ByVal sListView As myListView)
        Try
            If sListView Is Nothing Then
                Exit Sub
            End If

            ' Read once before the loop, so every item gets the same prefix. whiteItems reads the
            ' same flag, and it strips only the prefix that was added when the flag has the same
            ' value in both calls.
            Dim IsWin7 As Boolean = Helpers.AppHelper.AppComputer.Litem.IsWin7

            For Each sLitem As myListViewItem In sListView.Items
                If IsWin7 Then
                    ' The StartsWith guard keeps repeated calls from stacking the prefix. For
                    ' example, key K becomes Text002 & K on the first call and stays that way on
                    ' the second.
                    If Not sLitem.ImageKey.StartsWith(SecondaryStrings.Text002) Then
                        sLitem.ImageKey = SecondaryStrings.Text002 & sLitem.ImageKey
                    End If
                Else
                    If Not sLitem.ImageKey.StartsWith(SecondaryStrings.Text003) Then
                        sLitem.ImageKey = SecondaryStrings.Text003 & sLitem.ImageKey
                    End If
                End If
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Reverses grayItems by deleting the prefix string from each item's image key. The IsWin7 flag
    ''' selects Text002 or Text003 in the same way. A Nothing list view is ignored.
    ''' </summary>
    Public Sub whiteItems(ByVal sListView As myListView)
        Try
            If sListView Is Nothing Then
                Exit Sub
            End If
            Dim IsWin7 As Boolean = Helpers.AppHelper.AppComputer.Litem.IsWin7

            For Each sLitem As myListViewItem In sListView.Items
                If IsWin7 Then
                    ' Replace removes every occurrence of the prefix anywhere in the key, not only
                    ' a leading one. A key that already lacks it is left unchanged.
                    sLitem.ImageKey = sLitem.ImageKey.Replace( _
                        SecondaryStrings.Text002, System.String.Empty)
                Else
                    sLitem.ImageKey = sLitem.ImageKey.Replace( _
                        SecondaryStrings.Text003, System.String.Empty)
                End If
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Handles a cell event on a property grid. It first enables myButton3 according to the form's
    ''' kind. Then a click in column 1 starts editing, and a click on a button cell in column 0
    ''' either opens a follow-up FormSecond for the row's property or fills the value cell directly.
    ''' </summary>
    Public Sub GridReact( _
        ByVal sDataGrid As myDataGridView, ByVal sE As DataGridViewCellEventArgs)
        Try
            ' Profile forms never touch the button. For AD property forms the button is set only
            ' when not IsRestricted. For SAM property forms it is set only when
            ' SettingDisableToRemoteUsersandGroups is off. Any other form always takes the
            ' IsEnableApp value. Where a condition blocks the update, the button keeps its current
            ' state.
            If Not sDataGrid.Form.FormType.IsProfile Then
                If sDataGrid.Form.FormPropertiesAD IsNot Nothing Then
                    If Not sDataGrid.Form.FormPropertiesAD.IsRestricted Then
                        sDataGrid.Form.myButton3.Enabled = Helpers.AppHelper.IsEnableApp
                    End If

                ElseIf sDataGrid.Form.FormPropertiesSAM IsNot Nothing Then
                    If Not Helpers.AppHelper.SettingDisableToRemoteUsersandGroups Then
                        sDataGrid.Form.myButton3.Enabled = Helpers.AppHelper.IsEnableApp
                    End If
                Else
                    sDataGrid.Form.myButton3.Enabled = Helpers.AppHelper.IsEnableApp
                End If
            End If

            ' Column 1 holds the value. It opens for editing with its text selected, except in the
            ' grid whose Name equals LabelStrings.LabelText051.
            If sE.ColumnIndex = 1 Then
                If sDataGrid.Name <> LabelStrings.LabelText051 Then
                    sDataGrid.BeginEdit(True)
                End If

            ElseIf sE.ColumnIndex = 0 Then
                ' The exact type must match. A cell of a subclass of myDataGridViewButtonCell does
                ' not pass, and neither does a plain text cell.
                If GetType(myDataGridViewButtonCell) Is sDataGrid.myCurrentRow.Cells(0).GetType() Then

                    Dim sProp As AddProp = sDataGrid.myCurrentRow.PropData
                    ' Each recognised identifier opens a new FormSecond owned by this grid's form,
                    ' in the mode named by a PrimaryStrings value. ManagedBy and Manager both use
                    ' Text225. An identifier matching none of the branches does nothing.
                    If sProp.Identifier = LocalizedStrings.strFrManagedBy _
                       Or sProp.Identifier = LocalizedStrings.strFrManager Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text225)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrAdMembers Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text226)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrAdMemberOf Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text227)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrSamMembers Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text228)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrSamMemberOf Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text229)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrPrimaryGroup Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        ' The primary group uses the same mode, Text227, as the AD member-of list.
                        sPageForm.BuildForm(PrimaryStrings.Text227)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrSIDHistory Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text230)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrHomeDirectory Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text231)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrProfilepath Then
                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text232)

                    ElseIf sProp.Identifier = LocalizedStrings.strFrAccountExpires Then
                        ' No form opens for account expiry. The value cell is overwritten with
                        ' ConfigTextThirteen in place.
                        sDataGrid.myCurrentRow.Cells(1).Value = _
                            ConfigTexts.ConfigTextThirteen

                    ElseIf sProp.Identifier = LocalizedStrings.strFrSourceAccount Then
                        ' Cache3 is cleared first so it holds only this one item when the source
                        ' account form is built. This replaces whatever the shared cache held
                        ' before, including items gathered for FEnaDis.
                        ListCaches.Cache3.Clear()
                        ' The source account is resolved from the text in the value cell. If that
                        ' cell's Value is Nothing, the ToString call throws before the form is
                        ' built and the error goes to ErrControl, and Cache3 stays empty.
                        ListCaches.Cache3.Add(New Naming( _
                            sDataGrid.myCurrentRow.Cells(1).Value.
                            ToString).ReturnItem())

                        Dim sPageForm As New FormSecond(sDataGrid.Form)
                        sPageForm.BuildForm(PrimaryStrings.Text082)

                    End If
                End If
            End If
        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a clicked cell enters edit mode. On two-list forms every column whose
    ''' lowercased header text differs from strFrComputerName is editable. On all other forms only
    ''' column index 4 is editable.
    ''' </summary>
    Public Sub GridBeginEdit( _
        ByVal sDataGrid As myDataGridView, ByVal sE As DataGridViewCellEventArgs)
        Try
            Dim sForm As FormSecond = sDataGrid.Form
            If sForm.FormType.IsTwoLists Then

                ' Only the header is lowercased before the comparison. strFrComputerName is used
                ' exactly as it is stored.
                If sDataGrid.Columns(sE.ColumnIndex).HeaderText.ToLower(CultureInfo.CurrentCulture) _
                    <> LocalizedStrings.strFrComputerName Then
                    sDataGrid.BeginEdit(True)
                End If
            Else
                ' Column 4 is the only editable column on single-list forms. Clicks on any other
                ' index are ignored.
                If sE.ColumnIndex = 4 Then
                    sDataGrid.BeginEdit(True)
                End If
            End If
        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub


    ''' <summary>
    ''' Builds a node for the given ADs path with ADEntry.RetNode, adds it at the top level of the
    ''' tree view, and returns it. When the node's category equals StringTableTwo.Message09, its
    ''' text is replaced by the DNS domain name derived from the path.
    ''' </summary>
    Public Function TreeViewRoot( _
        ByVal sTreeView As myTreeView, _
        ByVal strAdsPath As String) As myTreeNode

        Dim sNode As myTreeNode = Nothing
        Try
            sNode = New ADEntry(strAdsPath).RetNode()

            ' The domain lookup runs only for this category. Every other node keeps the text
            ' RetNode gave it.
            If sNode.ObjCategory = StringTableTwo.Message09 Then
                sNode.Text = New ADDomain().GetDomainFromPath(strAdsPath).DnsDomain
            End If

            sTreeView.Nodes.Add(sNode)

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
        ' Returns Nothing if ADEntry fails. If the node is created but the domain lookup or
        ' Nodes.Add throws, the node is still returned even though it is not in the tree.
        Return sNode

    End Function

    ''' <summary>
    ''' Removes every grid row whose cells are all selected, refreshes the status count, and returns
    ''' True. It returns False only if an exception was caught along the way.
    ''' </summary>
    Public Function DeleteSelectedRows( _
        ByVal sForm As FormSecond) As Boolean

        Dim slComplete As Boolean
        Try
            Dim arrDelete As New ArrayList

            For Each sRow As myDataGridViewRow In sForm.myDataGridView1.Rows
                ' A row counts as selected only when every one of its cells is. A single
                ' unselected cell keeps the row, and a row with no cells at all is deleted.
                Dim slDelete As Boolean = True
                For Each sCell As DataGridViewCell In sRow.Cells
                    If Not sCell.Selected Then
                        slDelete = False
                    End If
                Next

                If slDelete Then
                    arrDelete.Add(sRow)
                End If

            Next
            ' Removal happens in a second pass over the collected rows, so the Rows collection is
            ' not changed while the first loop is enumerating it.
            For n As Integer = 0 To arrDelete.Count - 1
                sForm.myDataGridView1.Rows.Remove( _
                    CType(arrDelete(n), myDataGridViewRow))
            Next

            If sForm.FormType.IsBulk Then
                ' Bulk forms report one fewer than Rows.Count. For example, 4 rows give a count of
                ' 3, and an empty grid gives -1, which the integer overload clamps to 0.
                ToolStrip(sForm.myDataGridView1.Rows.Count - 1, sForm.myToolStripStatusLabel1)
            Else
                ToolStrip(sForm.myDataGridView1, sForm.myToolStripStatusLabel1)
            End If
            slComplete = True

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try

        Return slComplete
    End Function

    ''' <summary>
    ''' Writes a count into a status label. Exactly one uses the singular text, and zero or more
    ''' than one use the plural text. The number is passed to the format method as a string.
    ''' </summary>
    Public Sub ToolStrip( _
        ByVal sCount As Integer, _
        ByVal sToolStripLabel As ToolStripStatusLabel)

        Try
            ' Negative counts are clamped first, so -1 is shown as 0 with the plural text. Because
            ' of this the Case Is > 1 branch is the last case that can be reached.
            If sCount < 0 Then
                sCount = 0
            End If
            If sToolStripLabel Is Nothing Then
                Exit Sub
            End If

            ' Worked example: 0 gives strFrInterfaceCountObjects("0"), 1 gives
            ' strFrInterfaceCountObject("1"), and 7 gives strFrInterfaceCountObjects("7").
            Select Case sCount
                Case 0
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(sCount.ToString())
                Case 1
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObject(sCount.ToString)
                Case Is > 1
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(sCount.ToString())
            End Select

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same singular/plural rule to the number of items in a list view. Nothing is done
    ''' if either the list view or the label is Nothing.
    ''' </summary>
    Public Sub ToolStrip( _
        ByVal sListView As myListView, _
        ByVal sToolStripLabel As ToolStripStatusLabel)

        Try
            If sListView Is Nothing Then
                Exit Sub
            End If
            If sToolStripLabel Is Nothing Then
                Exit Sub
            End If

            Dim strCount As Integer = sListView.Items.Count

            Select Case strCount
                Case 0
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(strCount.ToString())
                Case 1
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObject(strCount.ToString)
                Case Is > 1
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(strCount.ToString())
            End Select

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same rule to Rows.Count of a grid. Unlike the bulk path in DeleteSelectedRows,
    ''' no row is subtracted.
    ''' </summary>
    Public Sub ToolStrip( _
        ByVal sDataGrid As myDataGridView, _
        ByVal sToolStripLabel As ToolStripStatusLabel)
        Try
            If sDataGrid Is Nothing Then
                Exit Sub
            End If
            If sToolStripLabel Is Nothing Then
                Exit Sub
            End If

            Dim strCount As Integer = sDataGrid.Rows.Count

            Select Case strCount
                Case 0
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(strCount.ToString())
                Case 1
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObject(strCount.ToString)
                Case Is > 1
                    sToolStripLabel.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(strCount.ToString())
            End Select

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Progress version of the summary, using present-tense Investigating texts. sType selects
    ''' whether the count comes from the list view or the grid, and the form's type flags choose the
    ''' object-type word shown in myLabel1. The status label gets the singular or plural count text.
    ''' If sType is neither control type, the count stays 0 and the type word stays empty.
    ''' </summary>
    Public Sub ToolStrip( _
        ByVal sForm As FormSecond, ByVal sType As System.Type)
        Try
            Dim sCount As Integer = 0
            Dim strProp As String = String.Empty

            ' Criss-cross list forms use the generic Message80 word. This check must come before
            ' the general list-view branch, which would otherwise match first.
            If sType Is GetType(myListView) _
                AndAlso sForm.FormType.IsCrissCross Then
                sCount = sForm.myListView1.Items.Count
                strProp = StringTableTwo.Message80

            ElseIf sType Is GetType(myListView) Then
                sCount = sForm.myListView1.Items.Count

                ' Only the All and Scanall flags are checked here. Disabled, active and obsolete
                ' variants and IsGroup are left with an empty type word, whereas ToolStripFinal
                ' covers them.
                If sForm.FormType.TypeIsThreadedAndAllDynList _
                    Or sForm.FormType.TypeIsThreadedAndScanallDynlist Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList

                ElseIf sForm.FormType.TypeIsThreadedAndAllUser _
                    Or sForm.FormType.TypeIsThreadedAndScanallUser Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeUser

                ElseIf sForm.FormType.TypeIsThreadedAndAllComputer _
                    Or sForm.FormType.TypeIsThreadedAndScanallComputer Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeComputer

                ElseIf sForm.FormType.TypeIsThreadedAndAllGroup _
                    Or sForm.FormType.TypeIsThreadedAndScanallGroup Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeGroup

                ElseIf sForm.FormType.TypeIsThreadedAndAllContact _
                    Or sForm.FormType.TypeIsThreadedAndScanallContact Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeContact

                ElseIf sForm.FormType.TypeIsThreadedAndAllOU _
                    Or sForm.FormType.TypeIsThreadedAndScanallOU Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeOU
                End If

            ElseIf sType Is GetType(myDataGridView) Then
                ' For grids the shown count is the full Rows.Count, and the type word is always
                ' Message80.
                sCount = sForm.myDataGridView1.Rows.Count
                strProp = StringTableTwo.Message80
            End If

            ' myLabel1 wording depends on both numbers. With nothing shown, one investigated item
            ' gives the "doesn't meet the criteria" text and several give the "no objects meet"
            ' text. With zero investigated, the "none found" text is used whatever is shown.
            Select Case sCount
                Case 0
                    sForm.myToolStripStatusLabel1.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(sCount.ToString())

                    If sForm.ArrItems.Count = 0 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceNosfound(strProp)

                    ElseIf sForm.ArrItems.Count = 1 Then
                        sForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceInvestigatingbutitdoesntmeetthecriteria( _
                            sForm.ArrItems.Count.ToString, strProp)

                    Else
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigatingsbutnoobjectsmeetthecriteria( _
                            sForm.ArrItems.Count.ToString, strProp)
                    End If

                ' The branches for one shown item and for more than one produce the same myLabel1
                ' texts. Only the status-label count text differs between them.
                Case 1
                    sForm.myToolStripStatusLabel1.Text = _
                        InterfaceStrings2.strFrInterfaceCountObject(sCount.ToString())

                    If sForm.ArrItems.Count = 0 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceNosfound(strProp)

                    ElseIf sForm.ArrItems.Count = 1 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigating( _
                            sForm.ArrItems.Count.ToString, strProp)

                    Else
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigatings( _
                            sForm.ArrItems.Count.ToString, strProp)
                    End If

                Case Is > 1
                    sForm.myToolStripStatusLabel1.Text = _
                        InterfaceStrings2.strFrInterfaceCountObjects(sCount.ToString())

                    If sForm.ArrItems.Count = 0 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceNosfound(strProp)

                    ElseIf sForm.ArrItems.Count = 1 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigating( _
                           sForm.ArrItems.Count.ToString, strProp)

                    Else
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigatings( _
                            sForm.ArrItems.Count.ToString, strProp)
                    End If
            End Select

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Final version of the summary, called when work is done, using past-tense Investigated texts.
    ''' sCount1 is the number of items investigated, taken from ArrItems, and sCount0 is the number
    ''' shown. The type word comes from a wider set of FormType flags than in ToolStrip.
    ''' </summary>
    Public Sub ToolStripFinal( _
        ByVal sForm As FormSecond, ByVal sType As System.Type)
        Try
            Dim sCount1 As Integer = 0
            Dim sCount0 As Integer = 0
            Dim strProp As String = String.Empty

            If sType Is GetType(myListView) _
                AndAlso sForm.FormType.IsCrissCross Then
                ' Example: 12 entries in ArrItems and 3 list items give sCount1 = 12 and sCount0 =
                ' 3. The label then uses strFrInterfaceInvestigateds("12", type) and the status
                ' bar shows 3 with the plural text.
                sCount1 = sForm.ArrItems.Count
                sCount0 = sForm.myListView1.Items.Count
                strProp = StringTableTwo.Message80

            ElseIf sType Is GetType(myListView) Then
                sCount1 = sForm.ArrItems.Count
                sCount0 = sForm.myListView1.Items.Count

                If sForm.FormType.TypeIsThreadedAndAllDynList _
                   Or sForm.FormType.TypeIsThreadedAndScanallDynlist Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList

                ElseIf sForm.FormType.TypeIsThreadedAndAllUser _
                  Or sForm.FormType.TypeIsThreadedAndScanallUser _
                  Or sForm.FormType.TypeIsThreadedAndDisabledUser _
                  Or sForm.FormType.TypeIsThreadedAndActiveUser _
                  Or sForm.FormType.TypeIsThreadedAndObsoleteUser _
                  Or sForm.FormType.TypeIsThreadedAndScanActiveUser _
                  Or sForm.FormType.TypeIsThreadedAndScanObsoleteUser _
                  Or sForm.FormType.TypeIsThreadedAndScanDisabledUser Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeUser

                ElseIf sForm.FormType.TypeIsThreadedAndAllComputer _
                 Or sForm.FormType.TypeIsThreadedAndScanallComputer _
                 Or sForm.FormType.TypeIsThreadedAndDisabledComputer _
                 Or sForm.FormType.TypeIsThreadedAndActiveComputer _
                 Or sForm.FormType.TypeIsThreadedAndObsoleteComputer _
                 Or sForm.FormType.TypeIsThreadedAndScanActiveComputer _
                 Or sForm.FormType.TypeIsThreadedAndScanObsoleteComputer _
                 Or sForm.FormType.TypeIsThreadedAndScanDisabledComputer Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeComputer

                ElseIf sForm.FormType.IsGroup Then
                    ' Groups are chosen by the single IsGroup flag instead of a list of
                    ' threaded-type flags.
                    strProp = PopularObjectTypes.strFrPopularObjTypeGroup

                ElseIf sForm.FormType.TypeIsThreadedAndAllContact _
                   Or sForm.FormType.TypeIsThreadedAndScanallContact Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeContact

                ElseIf sForm.FormType.TypeIsThreadedAndAllOU _
                  Or sForm.FormType.TypeIsThreadedAndScanallOU Then
                    strProp = PopularObjectTypes.strFrPopularObjTypeOU
                End If

            ElseIf sType Is GetType(myDataGridView) Then
                ' Both counts are the same grid row count, so a grid with 0 rows always gives the
                ' "none found" text.
                sCount1 = sForm.myDataGridView1.Rows.Count
                sCount0 = sForm.myDataGridView1.Rows.Count
                strProp = StringTableTwo.Message80
            End If

            ' The label wording depends on sCount0, the number shown, and sCount1, the number of
            ' items investigated. The status bar count below uses sCount0. For grids both come
            ' from Rows.Count.
            Select Case sCount0
                ' Example: 5 investigated and 0 shown gives
                ' strFrInterfaceInvestigatedsbutnoobjectsmeetthecriteria("5", type). 1
                ' investigated and 0 shown gives the singular "doesn't meet the criteria" text
                ' instead.
                Case 0
                    If sCount1 = 0 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceNosfound(strProp)

                    ElseIf sCount1 = 1 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigatedbutitdoesntmeetthecriteria( _
                            sCount1.ToString(), strProp)
                    Else
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigatedsbutnoobjectsmeetthecriteria( _
                            sCount1.ToString(), strProp)
                    End If

                Case 1
                    If sCount1 = 0 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceNosfound(strProp)

                    ElseIf sCount1 = 1 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigated( _
                            sCount1.ToString(), strProp)
                    Else
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigateds( _
                            sCount1.ToString(), strProp)
                    End If


                Case Is > 1
                    If sCount1 = 0 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceNosfound(strProp)

                    ElseIf sCount1 = 1 Then
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigated( _
                            sCount1.ToString(), strProp)
                    Else
                        sForm.myLabel1.Text = _
                            InterfaceStrings2.strFrInterfaceInvestigateds( _
                           sCount1.ToString(), strProp)
                    End If

            End Select

            ' The status label goes through the integer overload last, so it gets the same
            ' clamping and singular/plural rule as the other count displays.
            ToolStrip(sCount0, sForm.myToolStripStatusLabel1)

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Removes each selected item from the given list view. It has the same effect as
    ''' RemoveSelectedLitems.
    ''' </summary>
    Public Sub RemoveLitem( _
        ByVal sForm As FormSecond, _
        ByVal sListView As myListView)
        Try
            For Each sLitem As myListViewItem In sListView.SelectedItems
                sLitem.Remove()
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Matching is by display Text, not by reference. Every item whose text equals slItem's is
    ''' removed, including items other than slItem itself.
    ''' </summary>
    Public Sub RemoveLitem( _
        ByVal slItem As myListViewItem, _
        ByVal sListView As myListView)
        Try
            For Each tmpLitem As myListViewItem In sListView.Items
                If tmpLitem.Text = slItem.Text Then
                    tmpLitem.Remove()
                End If
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Removes the currently selected items from the list view. The items left afterwards keep
    ''' their order.
    ''' </summary>
    Public Sub RemoveSelectedLitems( _
        ByVal sListView As myListView)
        Try
            For Each sLitem As myListViewItem In sListView.SelectedItems
                sLitem.Remove()
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Attaches sNodeToAdd under sNodeToAddTo and always gives it one child whose text is
    ''' Labels.EmptyNodeText. Because the node has a child, the TreeView draws an expand marker for
    ''' it.
    ''' </summary>
    Public Sub CreateNode( _
        ByVal sNodeToAddTo As TreeNode, _
        ByVal sNodeToAdd As TreeNode)

        Try
            sNodeToAddTo.Nodes.Add(sNodeToAdd)
            Dim tmpTreeNode As New myTreeNode
            tmpTreeNode.Text = Labels.EmptyNodeText
            sNodeToAdd.Nodes.Add(tmpTreeNode)
        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Same as the two-argument overload, but the placeholder child is added only when
    ''' sIsAddEmptyNode is True. The node is attached in both cases.
    ''' </summary>
    Public Sub CreateNode( _
        ByVal sNodeToAddTo As TreeNode, _
        ByVal sNodeToAdd As TreeNode, _
        ByVal sIsAddEmptyNode As Boolean)

        Try
            sNodeToAddTo.Nodes.Add(sNodeToAdd)
            If Not sIsAddEmptyNode Then
                Exit Sub
            End If
            Dim tmpTreeNode As New myTreeNode
            tmpTreeNode.Text = Labels.EmptyNodeText
            sNodeToAdd.Nodes.Add(tmpTreeNode)

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Trims an item's extra sub-items so it has no more entries than the list has columns, then
    ''' refills its attributes. Local items go through the form's FormRemoteSam, and all other items
    ''' go through ADListView.AddAttrs.
    ''' </summary>
    Public Sub RegenerateItem( _
        ByVal slItem As myListViewItem, _
        ByVal sListView As myListView)
        Try
            ' Counts down from the last sub-item to index Columns.Count. Example: 7 sub-items and
            ' 5 columns remove indices 6 and 5, leaving 5. When there are no more sub-items than
            ' columns, the loop body never runs.
            For n As Integer = slItem.SubItems.Count - 1 To sListView.Columns.Count Step -1
                slItem.SubItems.RemoveAt(n)
            Next

            ' The IsLocal flag picks the source. Local items are rebuilt by
            ' FormRemoteSam.RegenerateLocalItem, and the rest are queried through ADListView.
            If slItem.IsLocal Then
                sListView.Form.FormRemoteSam.RegenerateLocalItem(slItem, sListView)
            Else
                Dim ADList As New ADListView(slItem, sListView)
                ADList.AddAttrs()
            End If

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Fills the item's attributes through ADListView and returns the same item instance. Unlike
    ''' RegenerateItem, it does not trim sub-items and does not check IsLocal.
    ''' </summary>
    Public Function ReturnItem( _
        ByVal slItem As myListViewItem, _
        ByVal sListView As myListView) As myListViewItem

        Try
            Dim ADList As New ADListView(slItem, sListView)
            ADList.AddAttrs()

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try

        ' Returned even after a caught failure, in which case the item may be only partly filled.
        Return slItem
    End Function

    ''' <summary>
    ''' Removes from their trees every node in the list whose lowercased image key contains any of
    ''' SecondaryStrings Text007 to Text011. The ArrayList itself is not changed.
    ''' </summary>
    Public Sub RemoveNodes(ByVal sArrAllNodes As ArrayList)

        Try
            ' The loop indexes a separate ArrayList rather than a tree's Nodes collection, so
            ' removing a node from its tree does not shift the positions being visited.
            For n As Integer = 0 To sArrAllNodes.Count - 1
                If CType(sArrAllNodes(n), myTreeNode) _
                    .ImageKey.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings.Text008) _
                    Or CType(sArrAllNodes(n), myTreeNode) _
                    .ImageKey.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings.Text009) _
                    Or CType(sArrAllNodes(n), myTreeNode) _
                    .ImageKey.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings.Text007) _
                    Or CType(sArrAllNodes(n), myTreeNode) _
                    .ImageKey.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings.Text010) _
                    Or CType(sArrAllNodes(n), myTreeNode) _
                    .ImageKey.ToLower(CultureInfo.CurrentCulture).Contains(SecondaryStrings.Text011) Then

                    CType(sArrAllNodes(n), myTreeNode).Remove()
                End If
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Turns the flat property list from Arrs.ArrAdView into a two-level tree under sNode. Each
    ''' root-flagged property becomes a child of sNode, and the non-root properties after it become
    ''' its children until the next root property. Example: [R1, a, b, R2, c] gives R1 with a and b,
    ''' and R2 with c.
    ''' </summary>
    Public Sub ColumnNodesAd(ByVal sNode As myTreeNode)

        Try
            Dim arrTemp As ArrayList = Arrs.ArrAdView()
            For m As Integer = 0 To arrTemp.Count - 1
                Dim sProp As AddProp = CType(arrTemp(m), AddProp)

                ' Non-root entries that appear before the first root property are never attached,
                ' because only a root starts a group.
                If sProp.IsRootNode Then
                    Dim tmpNode As New myTreeNode
                    tmpNode.Text = sProp.Identifier
                    tmpNode.PropData = sProp
                    sNode.Nodes.Add(tmpNode)

                    ' The inner scan starts right after the current root and stops at the next
                    ' root. The outer loop still visits the non-root entries, but skips them.
                    For l As Integer = m + 1 To arrTemp.Count - 1

                        Dim tmpProp As AddProp = CType(arrTemp(l), AddProp)
                        If tmpProp.IsRootNode Then
                            Exit For
                        End If

                        Dim tmpNode1 As New myTreeNode
                        tmpNode1.Text = tmpProp.Identifier
                        tmpNode1.PropData = tmpProp
                        tmpNode.Nodes.Add(tmpNode1)
                    Next
                End If
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Checks every descendant of sNode depth-first through recursion. sNode itself is not changed.
    ''' Each child must be a myTreeNode, or the cast in the For Each throws and the remaining
    ''' siblings at that level are skipped.
    ''' </summary>
    Public Sub FindAndSelect(ByVal sNode As myTreeNode)
        Try
            For Each tmpNode As myTreeNode In sNode.Nodes
                tmpNode.Checked = True
                FindAndSelect(tmpNode)
            Next

        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of FindAndSelect. It clears Checked on every descendant depth-first and leaves sNode
    ''' itself unchanged.
    ''' </summary>
    Public Sub FindAndDeSelect(ByVal sNode As myTreeNode)
        Try
            For Each tmpNode As myTreeNode In sNode.Nodes
                tmpNode.Checked = False
                FindAndDeSelect(tmpNode)
            Next
        Catch ex As Exception
            Dim erControl As New ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Sub

End Class

End Namespace

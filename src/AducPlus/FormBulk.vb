' Drives a bulk-edit grid on a FormSecond: delimited text, read either from a file or built from
' the selected list items, is split into records and fields and shown as rows. Row 0 (RootRow)
' holds one combo-box cell per column, and the property picked there decides how every text cell
' below it is normalized by PrepareCell. Entering a cell swaps it for a combo-box or calendar
' editor when its property has one, and leaving it turns it back into a text cell and normalizes
' it again. Before a real or test run, a chain of checks in LoadFromGridToBulk must all pass.
' LoadToGrid then starts the run, and RunThread hands each non-root row to a BulkItem. State is
' shared through myInfo, RootRow, FirstRow, the two delimiters and the option flags, so the load
' and edit helpers depend on running in the order their callers use.
Option Explicit On
Imports System.ComponentModel
Imports System.Drawing
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Windows.Forms.ComboBox
Imports System.Text
Imports System.Security.Principal
Imports Localization

Namespace AducPlus
Public Class FormBulk
    ''' <summary>
    ''' Info is a Structure, so statements such as myInfo.IsTestRun = True change the copy held in
    ''' this field. A copy taken from it elsewhere would not see later changes, although its
    ''' arrCopyColumn would still point to the same ArrayList.
    ''' </summary>
    Public myInfo As Info
    Public Sub New(ByVal sForm As FormSecond, ByVal strObjCategory As String)
        myInfo = New Info(sForm, strObjCategory)
    End Sub
    ''' <summary>
    ''' Set to zero by DoResetRun at the start of each run.
    ''' </summary>
    Public intCounted As Integer
    ''' <summary>
    ''' Set by DoResetRun to the number of grid rows minus the root row. For example, a grid with
    ''' RootRow and five data rows gives 5.
    ''' </summary>
    Public intRowCount As Integer
    ''' <summary>
    ''' Row 0 of the grid. Each cell is a myDataGridViewComboBoxCell whose value and Propdata name
    ''' the property of its column. Almost every loop over the rows skips it.
    ''' </summary>
    Public RootRow As myDataGridViewRow
    ''' <summary>
    ''' Holds the text cells of the first record. It sits in the grid at index 1 while the first
    ''' line is treated as data. It is detached, but kept here, while the first line serves as
    ''' column headers.
    ''' </summary>
    Public FirstRow As myDataGridViewRow
    ''' <summary>
    ''' Passed to the constructor of every myDataGridViewColumn this class creates.
    ''' </summary>
    Private intMaxNumberOfColumns As Integer = 170
    ''' <summary>
    ''' Field count of the widest record in the current load. It only grows during a load and is
    ''' reset to zero by DoResetDatagrid.
    ''' </summary>
    Private intMaxNumberOfStrings As Integer
    ''' <summary>
    ''' Records of the loaded text after splitting on StringTable.ColumnEndProp. Element 0 becomes
    ''' FirstRow and each later element becomes one data row.
    ''' </summary>
    Private arrAllObjects() As String
    ''' <summary>
    ''' Separates the fields of one record. It is read from myComboBox1.
    ''' </summary>
    Private strDelimBetweenProp As String
    ''' <summary>
    ''' The in-string delimiter chosen in myComboBox2. DoTextBoxCellSuffix replaces it with the
    ''' configured setting delimiter.
    ''' </summary>
    Private strDelimInString As String
    ''' <summary>
    ''' Grid rows queued for the current run, in grid order. CollectAllData fills it and
    ''' DoThreadAction reads it.
    ''' </summary>
    Private arrThreads As New ArrayList
    ''' <summary>
    ''' The text cell that the last CellEnter on a data row is working on. EditNoRoot and
    ''' CheckOther1 to CheckOther3 read it.
    ''' </summary>
    Private sngTextBoxCell As myDataGridViewTextBoxCell
    ''' <summary>
    ''' The combo-box cell currently being set up or converted. It is shared by DoRootRowCellEdit,
    ''' the ChangeComboBoxCell* helpers and ComboBoxCellToTextBoxCell.
    ''' </summary>
    Private sngComboBoxCell As myDataGridViewComboBoxCell
    ''' <summary>
    ''' Mirrors myCheckBox2. A test run forces it to False and CommitGrid restores it.
    ''' </summary>
    Public IsRemoveRow As Boolean
    Private IsDisableAutoEditing As Boolean
    Private IsDisableAutoFilling As Boolean
    Private IsDisableUserNameConversion As Boolean
#Region "Load objects to Bulkload"
    ''' <summary>
    ''' Only reads the delimiter choices and writes the data-row count, which is all rows minus
    ''' RootRow, to the status label. The file itself is loaded by LoadFile.
    ''' </summary>
    Public Sub LoadFileToBulk()
        DoDelimiters()
        Helpers.GridHelpers.ToolStrip(myInfo.Form.myDataGridView1.Rows.Count - 1, myInfo.Form.myToolStripStatusLabel1)
    End Sub
    ''' <summary>
    ''' The order matters. Delimiters and Root must be known first. DoCheckBox then forces header
    ''' mode, because CollectProperties makes the first record a line of column names before
    ''' LoadDescendants adds one record per item.
    ''' </summary>
    Public Sub LoadObjectsToBulk()
        DoDelimiters()
        GetRoot()
        DoCheckBox()
        LoadToGrid(LoadDescendants(CollectProperties))
    End Sub
    ''' <summary>
    ''' Takes the domain and parent container from the first selected item. If any selected item has
    ''' a different parent, Root becomes the domain's LDAP path instead of that parent.
    ''' </summary>
    Private Sub GetRoot()
        myInfo.AddDomain = CType(myInfo.Form.InheritedarrLitems(0), myListViewItem).AddDomain
        Dim motherEntry As New ADEntry(CType(myInfo.Form.InheritedarrLitems(0), myListViewItem).AdsPath)
        Dim strMother As String = motherEntry.RetMother
        If CheckMother(strMother) Then
            myInfo.Root = myInfo.AddDomain.LdapDom
        Else
            myInfo.Root = strMother
        End If
    End Sub
    ''' <summary>
    ''' Returns True as soon as one item's parent differs from strMother. If the loop ends without a
    ''' difference, the function returns the default False. For example, items drawn from two
    ''' different containers give True.
    ''' </summary>
    Private Function CheckMother(ByVal strMother As String) As Boolean
        For Each LI As myListViewItem In myInfo.Form.InheritedarrLitems
            Dim adsentry As New ADEntry(LI.AdsPath)
            Dim strMother2 As String = adsentry.RetMother
            If strMother <> strMother2 Then Return True
        Next
    End Function
    ''' <summary>
    ''' Header mode is forced on and locked, because the record built by CollectProperties always
    ''' carries the column names.
    ''' </summary>
    Private Sub DoCheckBox()
        myInfo.Form.myCheckBox1.Checked = True
        myInfo.Form.myCheckBox1.Enabled = False
    End Sub
    ''' <summary>
    ''' The first item's column string becomes the header record. For a group, a Type column is
    ''' renamed to GroupType unless a GroupType column already exists, so that group columns select
    ''' the group-type property. ColumnEndProp ends the record, so it becomes element 0 after the
    ''' split.
    ''' </summary>
    Private Function CollectProperties() As String
        Dim strCollect As String = CType(myInfo.Form.InheritedarrLitems(0), myListViewItem).ColumnsAsString
        If CType(myInfo.Form.InheritedarrLitems(0), myListViewItem).IsGroup Then
            If Not strCollect.Contains(New AddProp(LocalizedStrings.strFrGroupType).Identifier) Then
                If strCollect.Contains(ControlNames.ColumnBegin & New AddProp(LocalizedStrings.strFrType).Identifier) Then
                    strCollect = strCollect.Replace(ControlNames.ColumnBegin & New AddProp(LocalizedStrings.strFrType).Identifier, ControlNames.ColumnBegin & New AddProp(LocalizedStrings.strFrGroupType).Identifier)
                End If
            End If
        End If
        Return strCollect & StringTable.ColumnEndProp()
    End Function
    ''' <summary>
    ''' Each selected item adds its sub-items as one record ending in ColumnEndProp. Because of that
    ''' terminator, the final Split also yields an empty last element, which becomes a row with one
    ''' empty cell before DoRemoveEmptyRecords runs.
    ''' </summary>
    Private Function LoadDescendants(ByVal strItems As String) As String
        Dim strTemp As String = strItems
        For Each LI As myListViewItem In myInfo.Form.InheritedarrLitems
            strTemp = strTemp & LI.SubItemsAsString & StringTable.ColumnEndProp()
        Next
        Return strTemp
    End Function
    ''' <summary>
    ''' This is the real or test run. DoResetRun must come before ThreadRun, because it empties
    ''' arrThreads, which RunThread then refills.
    ''' </summary>
    Private Sub LoadToGrid()
        DoResetRun()
        DoStartRun()
        Dim runner As New ThreadRun(myInfo.Form)
        runner.DoThreads()
        ' DoLockTestRun exits early for a real run and CommitBoxes exits early for a test run, so
        ' only one of them changes the buttons.
        DoLockTestRun()
        CommitBoxes()
        DoShowProgress()
    End Sub
    Private Sub DoResetRun()
        intRowCount = myInfo.DataGridView.Rows.Count - 1
        intCounted = 0
        IsDisableAutoFilling = False
        IsDisableUserNameConversion = False
        arrThreads.Clear()
        myInfo.DataGridView.SetGridColorToDefault()
        ' Cache9 is emptied at the start of every run, so entries from an earlier run are not
        ' reused.
        ListCaches.Cache9.Clear()
    End Sub
    ''' <summary>
    ''' Only a test run opens a second FormSecond. Its output box becomes myInfo.OutPutBox, which
    ''' DoUnlockTestRun writes to and GoToRow reads from.
    ''' </summary>
    Private Sub DoStartRun()
        If Not myInfo.IsTestRun Then Exit Sub
        Dim TestForm As New FormSecond(myInfo.Form)
        TestForm.BuildForm(PrimaryStrings.Text233)
        myInfo.OutPutBox = TestForm.myOutputBox2
        myInfo.OutPutBox.Items.Add(InterfaceStrings.strFrInterfaceStartingTestRun)
    End Sub
    ''' <summary>
    ''' Locks the form for the test run. The new Stop caption on myButton7 makes Buttons send the
    ''' next click on that button to EndRun.
    ''' </summary>
    Private Sub DoLockTestRun()
        If Not myInfo.IsTestRun Then Exit Sub
        IsRemoveRow = False
        myInfo.Form.myGroupBox1.Enabled = False
        myInfo.Form.myGroupBox2.Enabled = False
        myInfo.Form.myGroupBox3.Enabled = False
        myInfo.Form.myGroupBox4.Enabled = False
        myInfo.Form.myGroupBox5.Enabled = False
        myInfo.Form.myButton1.Enabled = False
        myInfo.Form.myButton8.Enabled = False
        myInfo.Form.myButton7.Text = InterfaceStrings2.strFrInterfaceStop
    End Sub
    ''' <summary>
    ''' A real run turns myButton1 into Stop. DoEndModifyRun or DoEndImportRun later gives it back
    ''' its Modify or Import caption.
    ''' </summary>
    Private Sub CommitBoxes()
        If myInfo.IsTestRun Then Exit Sub
        myInfo.Form.myButton7.Enabled = False
        myInfo.Form.myButton1.Text = InterfaceStrings2.strFrInterfaceStop
    End Sub
    ''' <summary>
    ''' Resets and shows the progress bar. The forced Refresh calls make it paint before the work of
    ''' the run continues.
    ''' </summary>
    Private Sub DoShowProgress()
        myInfo.Form.myToolStripStatusLabel1.Text = String.Empty
        myInfo.Form.myProgressBar1.Value = 0
        myInfo.Form.myProgressBar1.Visible = True
        myInfo.Form.myProgressBar1.Refresh()
        myInfo.Form.Refresh()
    End Sub
#End Region
#Region "Bulkload From Grid"
    ''' <summary>
    ''' Reached from Buttons when a caption reads Stop. The run is handed to ThreadRun.DoThreads,
    ''' and the form is then restored by DoEndRun.
    ''' </summary>
    Public Sub EndRun()
        Dim runner As New ThreadRun(myInfo.Form)
        runner.DoThreads()
        DoEndRun()
    End Sub
    ''' <summary>
    ''' CommitGrid must run first. DoResetRun set IsDisableAutoFilling and IsDisableUserNameConversion
    ''' to False for the run, and they stay False until CommitGrid reads the check boxes again.
    ''' </summary>
    Public Sub DoEndRun()
        CommitGrid()
        DoUnlockTestRun()
        DoEndModifyRun()
        DoEndImportRun()
        DoHideProgress()
    End Sub
    ''' <summary>
    ''' Reads myCheckBox2, myCheckBox5 and myCheckBox6 back into the matching flags.
    ''' </summary>
    Private Sub CommitGrid()
        ' IsRemoveRow is restored here because DoLockTestRun clears it for a test run.
        IsRemoveRow = myInfo.Form.myCheckBox2.Checked
        IsDisableAutoFilling = myInfo.Form.myCheckBox5.Checked
        IsDisableUserNameConversion = myInfo.Form.myCheckBox6.Checked
    End Sub
    ''' <summary>
    ''' Undoes DoLockTestRun, gives myButton7 back its Test run caption and sets IsTestHasRun. It
    ''' then adds a closing line to the output box and selects it.
    ''' </summary>
    Private Sub DoUnlockTestRun()
        If Not myInfo.IsTestRun Then Exit Sub
        myInfo.Form.myGroupBox1.Enabled = True
        myInfo.Form.myGroupBox2.Enabled = True
        myInfo.Form.myGroupBox3.Enabled = True
        myInfo.Form.myGroupBox4.Enabled = True
        myInfo.Form.myGroupBox5.Enabled = True
        myInfo.Form.myButton1.Enabled = True
        myInfo.Form.myButton8.Enabled = True
        myInfo.Form.myButton7.Text = InterfaceStrings2.strFrInterfaceTestRun
        myInfo.IsTestHasRun = True
        myInfo.OutPutBox.Items.Add(InterfaceStrings.strFrInterfaceEndTestRun)
        myInfo.OutPutBox.SetSelected(myInfo.OutPutBox.Items.Count - 1, True)
    End Sub
    ''' <summary>
    ''' This finishes only a real run of a modify-all form. DoEndImportRun does the same for an
    ''' import from a file.
    ''' </summary>
    Private Sub DoEndModifyRun()
        If myInfo.IsTestRun Then Exit Sub
        If Not myInfo.FormType.IsBulkModifyAll Then Exit Sub
        myInfo.Form.myButton7.Enabled = True
        myInfo.Form.myButton1.Text = InterfaceStrings2.strFrInterfaceModify
        ' A real run clears IsTestHasRun, while DoUnlockTestRun sets it to True after a test run.
        myInfo.IsTestHasRun = False
        Dim Fin As New Finish()
        Fin.DoFinish()
    End Sub
    Private Sub DoEndImportRun()
        If myInfo.IsTestRun Then Exit Sub
        If Not myInfo.FormType.IsBulkImportFromFile Then Exit Sub
        myInfo.Form.myButton7.Enabled = True
        myInfo.Form.myButton1.Text = InterfaceStrings2.strFrInterfaceImport
        myInfo.IsTestHasRun = False
        Dim Fin As New Finish()
        Fin.DoFinish()
    End Sub
    ''' <summary>
    ''' Hides the progress bar again, so the next DoShowProgress starts from zero.
    ''' </summary>
    Private Sub DoHideProgress()
        myInfo.Form.myProgressBar1.Value = 0
        myInfo.Form.myProgressBar1.Visible = False
        myInfo.Form.myProgressBar1.Refresh()
    End Sub
#End Region
#Region "Search and Replace"
    ''' <summary>
    ''' Works on the column given by IntColumnNumber and skips row 0. With an empty search box, only
    ''' cells whose text is empty get the replacement. Otherwise every case-sensitive match is
    ''' replaced: "Sales" with "les" replaced by "x" becomes "Sax". A cell whose value is Nothing
    ''' throws at ToString. ErrControl then reports it and sForm stays open.
    ''' </summary>
    Public Sub ReplaceInAllCells(ByVal sForm As FormSecond)
        Try
            For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
                If myDataGridViewRow.Index <> 0 Then
                    If sForm.myTextbox1.Text = String.Empty Then
                        If myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value.ToString = String.Empty Then
                            myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value = sForm.myTextbox2.Text
                        End If
                    Else
                        myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value = myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value.ToString.Replace(sForm.myTextbox1.Text, sForm.myTextbox2.Text)
                    End If
                End If
            Next myDataGridViewRow
            sForm.Close()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
#End Region
#Region "Copy Paste Column"
    ''' <summary>
    ''' Copies the values of the selected column from every row except RootRow, in grid order.
    ''' IsCopyFilled is cleared first and only set once the loop has finished, so an exception
    ''' leaves it False.
    ''' </summary>
    Public Sub CopyEntireColumn()
        Try
            myInfo.IsCopyFilled = False
            myInfo.arrCopyColumn.Clear()
            For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
                If Not myDataGridViewRow Is RootRow Then
                    myInfo.arrCopyColumn.Add(myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value)
                End If
            Next
            myInfo.IsCopyFilled = True
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The copied count must equal the number of data rows, which is Rows.Count - 1. Row index k
    ''' takes element k - 1. For example, with RootRow and three data rows, three values are needed
    ''' and row 3 gets element 2.
    ''' </summary>
    Public Sub PasteEntireColumn()
        Try
            If myInfo.DataGridView.Rows.Count = 0 Then Exit Sub
            If myInfo.arrCopyColumn.Count <> myInfo.DataGridView.Rows.Count - 1 Then
                Dim ask As New MessageAsker(myInfo.Form)
                ask.AskMessageBox(InterfaceStrings.strFrInterfaceThenumberofcopiedcellsisnotthesameasthenumberofcellsyouwanttocopyto, InterfaceStrings2.strFrInterfaceInformation)
                Exit Sub
            End If
            For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
                If Not myDataGridViewRow Is RootRow Then
                    myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value = myInfo.arrCopyColumn.Item(myDataGridViewRow.Index - 1).ToString
                End If 'End If Not myDataGridViewRow is RootRow
            Next 'For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
#End Region
#Region "Prefix Suffix"
    ''' <summary>
    ''' A Nothing value becomes an empty string first, so ToString cannot fail. Prefixing "smith"
    ''' with "x_" gives "x_smith". sForm closes only when every row has been done.
    ''' </summary>
    Public Sub PrefixEntireColumn(ByVal sForm As FormSecond)
        Try
            For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
                If Not myDataGridViewRow Is RootRow Then
                    If myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value Is Nothing Then
                        myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value = String.Empty
                    End If
                    myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value = sForm.myTextbox1.Text & myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value.ToString
                End If 'If Not myDataGridViewRow Is RootRow Then
            Next 'For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
            sForm.Close()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Works like PrefixEntireColumn but appends, so "smith" with "_x" becomes "smith_x".
    ''' </summary>
    Public Sub SuffixEntireColumn(ByVal sForm As FormSecond)
        Try
            For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
                If Not myDataGridViewRow Is RootRow Then
                    If myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value Is Nothing Then
                        myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value = String.Empty
                    End If
                    myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value = myDataGridViewRow.Cells.Item(myInfo.DataGridView.IntColumnNumber).Value.ToString & sForm.myTextbox1.Text
                End If 'If Not myDataGridViewRow Is RootRow Then
            Next 'For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
            sForm.Close()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
#End Region
#Region "Outputbox"
    ''' <summary>
    ''' Only rows 1 to 10000 can be found. The first row number wrapped in SingleSpace and CommaSpace
    ''' that appears in the selected line is used.
    ''' </summary>
    Public Sub GoToRow()
        If myInfo.OutPutBox.SelectedItem Is Nothing Then Exit Sub
        Dim strRow As String = myInfo.OutPutBox.SelectedItem.ToString
        For i As Integer = 1 To 10000
            If strRow.Contains(StringResources2.SingleSpace & i.ToString & StringResources2.CommaSpace) Then
                ' Row 0 is RootRow, so the number i in an output line is used directly as a grid
                ' row index. A number beyond the last row makes Rows(i) throw, and this method
                ' does not catch it.
                myInfo.DataGridView.CurrentCell = myInfo.DataGridView.Rows(i).Cells(0)
                Exit For
            End If
        Next
    End Sub
#End Region
#Region "Remove or Add Column"
    ''' <summary>
    ''' Removing a grid column also removes that column's cell from RootRow and from FirstRow while
    ''' FirstRow is in the grid. DoRemoveColumnToRootRow trims FirstRow only while it is detached,
    ''' so its header cells stay lined up with the columns.
    ''' </summary>
    Public Sub RemoveColumn()
        myInfo.DataGridView.Columns.RemoveAt(myInfo.DataGridView.IntColumnNumber)
        DoRemoveColumnToRootRow(myInfo.DataGridView.IntColumnNumber)
    End Sub
    ''' <summary>
    ''' Inserts at IntColumnNumber + 1, after the current column. DoAddColumnToRootRow adds a
    ''' matching blank header cell to a detached FirstRow.
    ''' </summary>
    Public Sub AddColumnToRight()
        DoAddColumnToFirstrow(myInfo.DataGridView.IntColumnNumber + 1)
        DoAddColumnToRootRow(myInfo.DataGridView.IntColumnNumber + 1)
    End Sub
    ''' <summary>
    ''' Inserts at IntColumnNumber, so the current column and those after it move one place to the
    ''' right.
    ''' </summary>
    Public Sub AddColumnToLeft()
        DoAddColumnToFirstrow(myInfo.DataGridView.IntColumnNumber)
        DoAddColumnToRootRow(myInfo.DataGridView.IntColumnNumber)
    End Sub
#End Region
#Region "Save Column"
    ''' <summary>
    ''' An empty grid has nothing to save. Otherwise SaveColumnToTXT does the writing.
    ''' </summary>
    Public Sub SaveEntireColumnAsString()
        If myInfo.DataGridView.Rows.Count = 0 Then Exit Sub
        Dim SaveToTXT As New SaveColumnToTXT(myInfo.Form)
        SaveToTXT.ToFile()
    End Sub
#End Region
    ''' <summary>
    ''' Dispatches on the caption of the clicked button, so one button acts differently as its
    ''' caption changes, for example between Modify, Import and Stop. Import and Modify both start a
    ''' real run. Reload goes through LoadFile with its path checks, while Reload file reads
    ''' myInfo.FilePath again through DoReLoad.
    ''' </summary>
    Public Sub Buttons(ByVal strButtonText As String)
        Try
            Select Case strButtonText
                Case InterfaceStrings2.strFrInterfaceLoadFile
                    Dim Opentxttogrid As New OpenTXTtoDatagrid(myInfo.Form)
                    Opentxttogrid.OpenFile()
                Case InterfaceStrings2.strFrInterfaceImport
                    LoadFromGridToBulk(False)
                Case InterfaceStrings2.strFrInterfaceModify
                    LoadFromGridToBulk(False)
                Case InterfaceStrings2.strFrInterfaceTestRun
                    LoadFromGridToBulk(True)
                Case InterfaceStrings2.strFrInterfaceStop
                    EndRun()
                Case InterfaceStrings2.strFrInterfaceAddColumn
                    DoAdd()
                Case InterfaceStrings2.strFrInterfaceAddRow
                    DoAddRow()
                Case InterfaceStrings2.strFrInterfaceRemoveExcludedColumns
                    DoRemoveExcludedColumns()
                Case InterfaceStrings2.strFrInterfaceReload
                    LoadFile(myInfo.FilePath)
                Case InterfaceStrings2.strFrInterfaceReloadFile
                    DoReLoad()
            End Select
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' A run needs at least one column and at least one data row besides RootRow. Each check shows
    ''' its own message and returns True to stop the run. Only when all of them pass does LoadToGrid
    ''' start it.
    ''' </summary>
    Private Sub LoadFromGridToBulk(ByVal isTestRun As Boolean)
        Try
            If myInfo.DataGridView.Columns.Count = 0 Then Exit Sub
            If myInfo.DataGridView.Rows.Count = 1 Then Exit Sub
            myInfo.IsTestRun = isTestRun
            ' Cleared before the checks, because CheckOther25 to CheckOther27 may set it and
            ' CheckMail reads it. A value left over from an earlier attempt must not carry into
            ' this one.
            myInfo.IsExchange = False
            ' Cells are normalized again with the current flags, so the checks and the run see the
            ' same values that PrepareCell would produce.
            DoStartSub()
            If DoCopyData() Then Exit Sub
            If CheckSIDTestRun() Then Exit Sub
            If CheckOther5() Then Exit Sub
            If CheckOther6() Then Exit Sub
            If CheckOther23() Then Exit Sub
            If CheckSID() Then Exit Sub
            If CheckOther25() Then Exit Sub
            If CheckOther26() Then Exit Sub
            If CheckOther27() Then Exit Sub
            ' CheckMail has to come after CheckOther25 to CheckOther27, because only they can set
            ' IsExchange.
            If CheckMail() Then Exit Sub
            If CheckOther7() Then Exit Sub
            If CheckOther8() Then Exit Sub
            If CheckOther9() Then Exit Sub
            If CheckOther10() Then Exit Sub
            If CheckOther11() Then Exit Sub
            If CheckOther12() Then Exit Sub
            If CheckOther13() Then Exit Sub
            If CheckOther14() Then Exit Sub
            If CheckOther15() Then Exit Sub
            If CheckOther16() Then Exit Sub
            If CheckOther17() Then Exit Sub
            If CheckOther18() Then Exit Sub
            If CheckOther19() Then Exit Sub
            If CheckOther20() Then Exit Sub
            If CheckOther21() Then Exit Sub
            If CheckOther22() Then Exit Sub
            If CheckOther31() Then Exit Sub
            If CheckOther30() Then Exit Sub
            LoadToGrid()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' On a grid that already has columns, DoAddColumnToFirstrow appends the new column and
    ''' DoAddColumn returns at once. On an empty grid the reverse happens, and DoAddColumn creates
    ''' the first column together with RootRow. In both cases Count - 1 is the index of the new last
    ''' column.
    ''' </summary>
    Private Sub DoAdd()
        Try
            DoAddColumnToFirstrow(myInfo.DataGridView.Columns.Count)
            DoAddColumn()
            DoAddColumnToRootRow(myInfo.DataGridView.Columns.Count - 1)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            DoToggleLabel3visible() 'in case a column has been added, than the user must be informed that something must be included
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing without columns. The new row is added first and then given property data by
    ''' PrepareRow, which reads its column index and therefore needs the row to be in the grid.
    ''' </summary>
    Private Sub DoAddRow()
        Try
            If myInfo.DataGridView.Columns.Count = 0 Then Exit Sub
            Dim tempRow As New myDataGridViewRow
            myInfo.DataGridView.Rows.Add(tempRow)
            PrepareRow(tempRow)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Helpers.GridHelpers.ToolStrip(myInfo.Form.myDataGridView1.Rows.Count - 1, myInfo.Form.myToolStripStatusLabel1)
        End Try
    End Sub
    Private Sub DoRemoveExcludedColumns()
        Try
            If RootRow Is Nothing Then Exit Sub
            ' Walks from the last column to the first, so removing column i does not shift the
            ' columns still to be visited. For example, with columns 1 and 3 excluded out of 0 to
            ' 3, column 3 is removed first and then column 1.
            For i As Integer = RootRow.Cells.Count - 1 To 0 Step -1
                If CType(RootRow.Cells.Item(i), myDataGridViewComboBoxCell).Value.ToString = LocalizedStrings.strFrExcludeColumn Then
                    myInfo.DataGridView.Columns.RemoveAt(i)
                    DoRemoveColumnToRootRow(i)
                End If
            Next
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Helpers.GridHelpers.ToolStrip(myInfo.Form.myDataGridView1.Rows.Count - 1, myInfo.Form.myToolStripStatusLabel1)
            DoToggleLabel3visible() 'in case a column has been removed, than the user must be informed that something must be included
        End Try
    End Sub
    ''' <summary>
    ''' ReadAllText reads the file with Encoding.Default, the system ANSI code page, just as
    ''' LoadFile does.
    ''' </summary>
    Private Sub DoReLoad()
        DoResetDatagrid()
        LoadFileString(My.Computer.FileSystem.ReadAllText(myInfo.FilePath, Encoding.Default))
    End Sub
    Public Sub RemoveRows(ByVal sCheckBox As myCheckBox)
        IsRemoveRow = sCheckBox.Checked
    End Sub
    ''' <summary>
    ''' Checked means the first record becomes the column headers. Unchecked puts it back as a data
    ''' row. Nothing happens on an empty grid or when FilePath holds the UnauthorizedAccess label.
    ''' </summary>
    Public Sub FirstLineToColumns(ByVal sCheckBox As myCheckBox)
        If myInfo.DataGridView.Rows.Count = 0 Then Exit Sub
        If myInfo.FilePath = Labels.UnauthorizedAccess Then Exit Sub
        If Not sCheckBox.Checked Then
            DoRemoveFirstRow()
        Else
            DoAddFirstRow(True)
        End If
        Helpers.GridHelpers.ToolStrip(myInfo.Form.myDataGridView1.Rows.Count - 1, myInfo.Form.myToolStripStatusLabel1)
    End Sub
    ''' <summary>
    ''' Only read by ClickCell and CheckOther2. With the box checked, cells stay plain text boxes
    ''' and are not converted when entered or left.
    ''' </summary>
    Public Sub DisableAutoEditing(ByVal sCheckBox As myCheckBox)
        IsDisableAutoEditing = sCheckBox.Checked
    End Sub
    ''' <summary>
    ''' Turning filling on again re-normalizes every cell at once. Turning it off leaves values that
    ''' were already filled unchanged.
    ''' </summary>
    Public Sub DisableAutoFilling(ByVal sCheckBox As myCheckBox)
        IsDisableAutoFilling = sCheckBox.Checked
        If IsDisableAutoFilling Then Exit Sub
        DoStartSub()
    End Sub
    ''' <summary>
    ''' Same pattern as DisableAutoFilling: only unchecking re-applies the home-folder and
    ''' profile-path name replacement to all cells.
    ''' </summary>
    Public Sub DisableUserNameConversion(ByVal sCheckBox As myCheckBox)
        IsDisableUserNameConversion = sCheckBox.Checked
        If IsDisableUserNameConversion Then Exit Sub
        DoStartSub()
    End Sub
    ''' <summary>
    ''' The grid is cleared before the path is checked, so a rejected path leaves an empty grid.
    ''' FilePath is stored first so that Reload can use it again. CheckNoString stops without a
    ''' message, while CheckNoPath shows one.
    ''' </summary>
    Public Sub LoadFile(ByVal strFilePath As String)
        DoResetDatagrid()
        myInfo.FilePath = strFilePath
        If CheckNoString(myInfo.FilePath) Then Exit Sub
        If CheckNoPath(myInfo.FilePath) Then Exit Sub
        DoActivity()
        LoadFileString(My.Computer.FileSystem.ReadAllText(myInfo.FilePath, Encoding.Default))
    End Sub
    ''' <summary>
    ''' A successful file load enables myButton8 and unlocks the header check box. It also unchecks
    ''' that box, so the first line starts as data.
    ''' </summary>
    Private Sub DoActivity()
        myInfo.Form.myButton8.Enabled = True
        myInfo.Form.myCheckBox1.Checked = False
        myInfo.Form.myCheckBox1.Enabled = True
    End Sub
    ''' <summary>
    ''' Overload used by LoadObjectsToBulk. It takes the record string built from the list items.
    ''' </summary>
    Private Sub LoadToGrid(ByVal strItems As String)
        LoadFileString(strItems)
    End Sub
    ''' <summary>
    ''' The order is required. The text is split first. Then the widest record decides the number of
    ''' columns, and RootRow gets one combo per column. FirstRow is then built, and RootRow,
    ''' FirstRow and the other records are added. After that, header mode may promote FirstRow,
    ''' empty rows are dropped, and all cells are normalized. The status count and label update in
    ''' Finally, even after an error.
    ''' </summary>
    Private Sub LoadFileString(ByVal strContent As String)
        Try
            SplitStringByDelimiter(strContent)
            DoMaxNumberOfStrings()
            DoMaxNumberOfColumns()
            DoRootRowAddMoreCells()
            DoFirstRowAddMoreCells()
            DoAddRows()
            DoAddFirstRow(myInfo.Form.myCheckBox1.Checked)
            DoRemoveEmptyRecords()
            DoStartSub()
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        Finally
            Helpers.GridHelpers.ToolStrip(myInfo.Form.myDataGridView1.Rows.Count - 1, myInfo.Form.myToolStripStatusLabel1)
            DoToggleLabel3visible() 'in case a row has been added, than the user must be informed that something must be included
        End Try
    End Sub
    ''' <summary>
    ''' Split with a limit of -1 keeps empty trailing fields. With ";" as the delimiter, "a;b;"
    ''' counts as 3 fields and "a;b;c;d" as 4, so a load of both records creates 4 columns.
    ''' </summary>
    Private Sub DoMaxNumberOfStrings()
        For i As Integer = 0 To arrAllObjects.Length - 1
            Dim strFirstRow() As String = Split(arrAllObjects(i), strDelimBetweenProp, -1, CompareMethod.Binary)
            If strFirstRow.Length > intMaxNumberOfStrings Then
                intMaxNumberOfStrings = strFirstRow.Length
            End If
        Next
    End Sub
    Private Sub DoMaxNumberOfColumns()
        For i As Integer = 0 To intMaxNumberOfStrings - 1
            myInfo.DataGridView.Columns.Add(New myDataGridViewColumn(intMaxNumberOfColumns))
        Next
    End Sub
    ''' <summary>
    ''' Every load creates a new RootRow with one combo cell per column. Each cell starts on the
    ''' exclude-column choice.
    ''' </summary>
    Private Sub DoRootRowAddMoreCells()
        If myInfo.DataGridView.Columns.Count = 0 Then Exit Sub
        RootRow = New myDataGridViewRow()
        For Each myDataGridViewColumn As myDataGridViewColumn In myInfo.DataGridView.Columns
            RootRow.Cells.Add(PrepareComboBoxCell)
        Next
    End Sub
    ''' <summary>
    ''' FirstRow is kept outside the grid until DoAddRows adds it. One text cell is made per field
    ''' of record 0.
    ''' </summary>
    Private Sub DoFirstRowAddMoreCells()
        If arrAllObjects.Length = 0 Then Exit Sub
        FirstRow = New myDataGridViewRow()
        Dim strFirstRow() As String = Split(arrAllObjects(0), strDelimBetweenProp, -1, CompareMethod.Binary)
        For i As Integer = 0 To strFirstRow.Length - 1
            FirstRow.Cells.Add(New myDataGridViewTextBoxCell(strFirstRow(i)))
        Next
    End Sub
    ''' <summary>
    ''' The result is RootRow at index 0, FirstRow at index 1, and record j at index j + 1 for the
    ''' records from 1 on.
    ''' </summary>
    Private Sub DoAddRows()
        myInfo.DataGridView.Rows.Add(RootRow)
        myInfo.DataGridView.Rows.Add(FirstRow)
        DoAddNewRowsToGrid(1)
    End Sub
    ''' <summary>
    ''' Each header text is compared exactly and case-sensitively with the property identifiers. A
    ''' match selects that property in the RootRow cell of the same column, and a header with no
    ''' match leaves the column excluded. FirstRow is then removed from the grid but kept in the
    ''' field, so it stays detached.
    ''' </summary>
    Private Sub DoAddFirstRow(ByVal isFirstLineHeader As Boolean)
        If Not isFirstLineHeader Then Exit Sub
        If FirstRow Is Nothing Then Exit Sub
        For Each sngCell As myDataGridViewTextBoxCell In FirstRow.Cells
            ComboBoxCheck(CType(RootRow.Cells(sngCell.ColumnIndex), myDataGridViewComboBoxCell), sngCell.Value.ToString)
        Next
        myInfo.DataGridView.Rows.Remove(FirstRow)
        DoStartSub()
    End Sub
    ''' <summary>
    ''' Header text no longer decides the columns, so every RootRow choice goes back to
    ''' exclude-column. FirstRow returns to index 1 as a data row.
    ''' </summary>
    Private Sub DoRemoveFirstRow()
        If FirstRow Is Nothing Then Exit Sub
        For Each cell As myDataGridViewComboBoxCell In RootRow.Cells
            cell.Value = LocalizedStrings.strFrExcludeColumn
            cell.Propdata = New AddProp(LocalizedStrings.strFrExcludeColumn)
        Next
        myInfo.DataGridView.Rows.Insert(1, FirstRow)
        DoStartSub()
    End Sub
    ''' <summary>
    ''' Called with 1, because record 0 is already placed as FirstRow.
    ''' </summary>
    Private Sub DoAddNewRowsToGrid(ByVal intStart As Integer)
        For j As Integer = intStart To arrAllObjects.Length - 1
            myInfo.DataGridView.Rows.Add(PrepareRow(arrAllObjects(j)))
        Next
    End Sub
    ''' <summary>
    ''' Builds one text cell per field. A record with fewer fields than the grid has columns gives a
    ''' row with fewer cells.
    ''' </summary>
    Private Function PrepareRow(ByVal strRow As String) As myDataGridViewRow
        Dim NewDataGridViewRow As New myDataGridViewRow
        Dim strNewRow() As String = Split(strRow, strDelimBetweenProp, -1, CompareMethod.Binary)
        For j As Integer = 0 To strNewRow.Length - 1
            NewDataGridViewRow.Cells.Add(New myDataGridViewTextBoxCell(strNewRow(j)))
        Next
        Return NewDataGridViewRow
    End Function
    Private Sub DoRemoveEmptyRecords()
        myInfo.Form.myDataGridView1.RemoveEmptyTextBoxCellRows()
    End Sub
#Region "Commit"
    ''' <summary>
    ''' The single entry point used after loads, option changes and header toggles to re-normalize
    ''' every cell.
    ''' </summary>
    Private Sub DoStartSub()
        ApplyChanges()
    End Sub
    Private Sub ApplyChanges()
        For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
            PrepareRow(myDataGridViewRow)
        Next 'prepare each row
    End Sub
    ''' <summary>
    ''' RootRow is skipped. Every other cell in the row is cast to myDataGridViewTextBoxCell, so
    ''' this expects no combo or calendar editor cell to be in the row at the time.
    ''' </summary>
    Private Sub PrepareRow(ByVal sDGVRow As myDataGridViewRow)
        If sDGVRow Is RootRow Then Exit Sub
        For Each sTextBoxCell As myDataGridViewTextBoxCell In sDGVRow.Cells
            PrepareCell(sTextBoxCell)
        Next
    End Sub
    ''' <summary>
    ''' The order is required. PropData is set first because every later step reads it. An empty
    ''' string value is filled before the delimiter replacement runs. Boolean and suffix filling
    ''' obey IsDisableAutoFilling, and path name replacement obeys IsDisableUserNameConversion.
    ''' </summary>
    Public Sub PrepareCell(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        DoTextBoxCellPropData(sTextBoxCell)
        DoTextBoxFillEmptyString(sTextBoxCell)
        DoTextBoxCellSuffix(sTextBoxCell)
        DoTextBoxFillEmptyBoolean(sTextBoxCell)
        CommitProps(sTextBoxCell)
    End Sub
    Private Sub DoTextBoxFillEmptyBoolean(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If IsDisableAutoFilling Then Exit Sub
        CorrectBoolean(sTextBoxCell)
        JustSuffix(sTextBoxCell)
    End Sub
    Private Sub CommitProps(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If IsDisableUserNameConversion Then Exit Sub
        PrecorrectHomeFolder(sTextBoxCell)
        PrecorrectHomeProfilePath(sTextBoxCell)
    End Sub
    ''' <summary>
    ''' Normalizes one column in every data row, for example after its RootRow property changes or
    ''' after a column is inserted.
    ''' </summary>
    Public Sub PrepareColumn(ByVal sIntColumn As Integer)
        For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
            If Not myDataGridViewRow Is RootRow Then
                PrepareCell(CType(myDataGridViewRow.Cells(sIntColumn), myDataGridViewTextBoxCell))
            End If
        Next
    End Sub
    ''' <summary>
    ''' A cell's property always follows the displayed value of the RootRow combo in its column.
    ''' That is why changing a RootRow choice requires PrepareColumn afterwards.
    ''' </summary>
    Private Sub DoTextBoxCellPropData(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        sTextBoxCell.PropData = New AddProp(CType(RootRow.Cells(sTextBoxCell.ColumnIndex), myDataGridViewComboBoxCell).Value.ToString)
    End Sub
    ''' <summary>
    ''' Only string properties turn a Nothing value into an empty string. Other types keep Nothing.
    ''' </summary>
    Private Sub DoTextBoxFillEmptyString(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If sTextBoxCell.PropData.Type <> TypeCode.String Then Exit Sub
        If Not sTextBoxCell.Value Is Nothing Then Exit Sub
        sTextBoxCell.Value = String.Empty
    End Sub
    ''' <summary>
    ''' The comparison ignores case, and an accepted value keeps its own casing. "TRUE" stays
    ''' "TRUE", while "yes" and Nothing both become Boolean.FalseString.
    ''' </summary>
    Private Sub CorrectBoolean(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If sTextBoxCell.PropData.Type <> TypeCode.Boolean Then Exit Sub
        If sTextBoxCell.Value Is Nothing Then
            sTextBoxCell.Value = Boolean.FalseString
        Else
            If (sTextBoxCell.Value.ToString.ToLower(CultureInfo.CurrentCulture) = Boolean.TrueString.ToLower(CultureInfo.CurrentCulture)) Or (sTextBoxCell.Value.ToString.ToLower(CultureInfo.CurrentCulture) = Boolean.FalseString.ToLower(CultureInfo.CurrentCulture)) Then Exit Sub
            sTextBoxCell.Value = Boolean.FalseString
        End If
    End Sub
    ''' <summary>
    ''' When the chosen in-string delimiter differs from the configured one, every occurrence of it
    ''' is replaced. For example, with "|" chosen and a setting S, "a|b" becomes "a" &amp; S &amp;
    ''' "b".
    ''' </summary>
    Private Sub DoTextBoxCellSuffix(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If strDelimInString = Helpers.Delimiters.SettingInstringDelimiter Then Exit Sub
        If sTextBoxCell.Value Is Nothing Then Exit Sub
        sTextBoxCell.Value = sTextBoxCell.Value.ToString.Replace(strDelimInString, Helpers.Delimiters.SettingInstringDelimiter)
    End Sub
    ''' <summary>
    ''' Only for the user logon name suffix. An empty value takes the domain's first UPN suffix.
    ''' Otherwise the at sign is added in front when missing, so "sales.test" gets Separators.AtSign
    ''' added at its start.
    ''' </summary>
    Private Sub JustSuffix(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If sTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrUserLogonNameSuffix Then Exit Sub
        If sTextBoxCell.Value.ToString = String.Empty Then
            sTextBoxCell.Value = myInfo.AddDomain.arrUPNSuffixes(0)
        Else
            If Not sTextBoxCell.Value.ToString.StartsWith(Separators.AtSign) Then sTextBoxCell.Value = Separators.AtSign & sTextBoxCell.Value.ToString
        End If
    End Sub
    ''' <summary>
    ''' The UserNameVariable placeholder is replaced by the row's SAM account name, or by its AdName
    ''' value when that is empty. The whole path is lower-cased in the current culture, not only the
    ''' placeholder.
    ''' </summary>
    Private Sub PrecorrectHomeFolder(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If sTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrHomeDirectory Then Exit Sub
        If Not sTextBoxCell.Value.ToString.ToLower(CultureInfo.CurrentCulture).Contains(PrimaryStrings2.UserNameVariable) Then Exit Sub
        ' The nested Ifs exit only when neither the AdName column nor the SAM account name column
        ' exists. One of them is enough.
        If Not CheckColumn(LocalizedStrings.strFrAdName) Then If Not CheckColumn(LocalizedStrings.strFrSamAccountName) Then Exit Sub
        ' The value is lower-cased before the replacement, so the inserted name keeps its own
        ' casing. For example, "\\Srv\Home\" followed by the UserNameVariable text, for SAM name
        ' "JDoe", becomes "\\srv\home\JDoe".
        sTextBoxCell.Value = sTextBoxCell.Value.ToString.ToLower(CultureInfo.CurrentCulture).Replace(PrimaryStrings2.UserNameVariable, GetSAM(CType(sTextBoxCell.OwningRow, myDataGridViewRow)))
    End Sub
    ''' <summary>
    ''' Works the same way as PrecorrectHomeFolder, but for the profile path column.
    ''' </summary>
    Private Sub PrecorrectHomeProfilePath(ByVal sTextBoxCell As myDataGridViewTextBoxCell)
        If sTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrProfilepath Then Exit Sub
        If Not sTextBoxCell.Value.ToString.ToLower(CultureInfo.CurrentCulture).Contains(PrimaryStrings2.UserNameVariable) Then Exit Sub
        If Not CheckColumn(LocalizedStrings.strFrAdName) Then If Not CheckColumn(LocalizedStrings.strFrSamAccountName) Then Exit Sub
        sTextBoxCell.Value = sTextBoxCell.Value.ToString.ToLower(CultureInfo.CurrentCulture).Replace(PrimaryStrings2.UserNameVariable, GetSAM(CType(sTextBoxCell.OwningRow, myDataGridViewRow)))
    End Sub
    ''' <summary>
    ''' Prefers the SAM account name cell of the row. It falls back to the AdName cell only when
    ''' that value is empty.
    ''' </summary>
    Private Function GetSAM(ByVal sDataGridViewRow As myDataGridViewRow) As String
        Dim strSam As String = GetSamAccountName(sDataGridViewRow)
        If strSam = String.Empty Then strSam = GetAdName(sDataGridViewRow)
        Return strSam
    End Function
    ''' <summary>
    ''' Scans every cell of the row without stopping early, so when two columns hold the property
    ''' the later one wins. Convert.ToString turns a Nothing value into an empty string, which lets
    ''' GetSAM fall back.
    ''' </summary>
    Private Function GetSamAccountName(ByVal sDataGridViewRow As myDataGridViewRow) As String
        Dim strSam As String = String.Empty
        For Each sTextBoxCell As myDataGridViewTextBoxCell In sDataGridViewRow.Cells
            If Not CType(RootRow.Cells(sTextBoxCell.ColumnIndex), myDataGridViewComboBoxCell).Value Is Nothing Then
                If New AddProp(CType(RootRow.Cells(sTextBoxCell.ColumnIndex), myDataGridViewComboBoxCell).Value.ToString).Identifier = LocalizedStrings.strFrSamAccountName Then
                    strSam = Convert.ToString(sTextBoxCell.Value)
                End If
            End If
        Next
        Return strSam
    End Function
    ''' <summary>
    ''' Same scan as GetSamAccountName, but for the AdName column.
    ''' </summary>
    Private Function GetAdName(ByVal sDataGridViewRow As myDataGridViewRow) As String
        Dim strSam As String = String.Empty
        For Each sTextBoxCell As myDataGridViewTextBoxCell In sDataGridViewRow.Cells
            If Not CType(RootRow.Cells(sTextBoxCell.ColumnIndex), myDataGridViewComboBoxCell).Value Is Nothing Then
                If New AddProp(CType(RootRow.Cells(sTextBoxCell.ColumnIndex), myDataGridViewComboBoxCell).Value.ToString).Identifier = LocalizedStrings.strFrAdName Then
                    strSam = Convert.ToString(sTextBoxCell.Value)
                End If
            End If
        Next
        Return strSam
    End Function
#End Region
#Region "CorrectComboBoxCell"
    ''' <summary>
    ''' Acts only on a Boolean column whose RootRow cell is a combo box. It then overwrites that
    ''' column in every data row with strChoice.
    ''' </summary>
    Private Sub ReturnCorrectComboBoxCell(ByVal intColumn As Integer, ByVal strChoice As String)
        If RootRow Is Nothing Then Exit Sub
        If RootRow.Cells(intColumn).GetType IsNot GetType(myDataGridViewComboBoxCell) Then Exit Sub
        If CType(RootRow.Cells(intColumn), myDataGridViewComboBoxCell).Propdata.Type <> TypeCode.Boolean Then Exit Sub
        For Each sDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
            If Not sDataGridViewRow Is RootRow Then CType(sDataGridViewRow.Cells.Item(intColumn), myDataGridViewTextBoxCell).Value = strChoice
        Next
    End Sub
#End Region
#Region "MouseEnter"
    ''' <summary>
    ''' Runs during cell formatting. It acts only when the RootRow combo's Propdata no longer
    ''' matches its displayed value, which happens after a new property is picked there.
    ''' ComboBoxCheck then brings the two back in line, so the formatting events that follow stop at
    ''' the identifier test.
    ''' </summary>
    Public Sub ChangeColumn(ByVal sE As DataGridViewCellFormattingEventArgs)
        If sE.Value Is Nothing Then Exit Sub
        If RootRow Is Nothing Then Exit Sub
        If RootRow.Cells(sE.ColumnIndex).GetType Is GetType(myDataGridViewTextBoxCell) Then Exit Sub
        If CType(RootRow.Cells.Item(sE.ColumnIndex), myDataGridViewComboBoxCell).Propdata Is Nothing Then Exit Sub
        If CType(RootRow.Cells.Item(sE.ColumnIndex), myDataGridViewComboBoxCell).Propdata.Identifier = New AddProp(RootRow.Cells.Item(sE.ColumnIndex).Value.ToString).Identifier Then Exit Sub
        ComboBoxCheck(CType(RootRow.Cells.Item(sE.ColumnIndex), myDataGridViewComboBoxCell), sE.Value.ToString)
        ' The column is normalized under its new property. For a Boolean column, every value is
        ' then set to ConfigTexts.ConfigTextSix.
        PrepareColumn(sE.ColumnIndex)
        ReturnCorrectComboBoxCell(sE.ColumnIndex, ConfigTexts.ConfigTextSix)
    End Sub
#End Region
#Region "CellEnter"
    ''' <summary>
    ''' Both handlers run for every CellEnter. Each one returns at once unless the row is row 0 or a
    ''' data row, as the case may be.
    ''' </summary>
    Public Sub EditCell(ByVal sE As DataGridViewCellEventArgs)
        Try
            DoRootRowCellEdit(sE)
            DonotRootRowCellEdit(sE)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' A RootRow cell opens its property drop-down as soon as it is entered.
    ''' </summary>
    Private Sub DoRootRowCellEdit(ByVal sE As DataGridViewCellEventArgs)
        If sE.RowIndex <> 0 Then Exit Sub
        sngComboBoxCell = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex), myDataGridViewComboBoxCell)
        SpawnDropDown()
    End Sub
    ''' <summary>
    ''' Only text cells of data rows get editors. Entering one also resets its background to white.
    ''' </summary>
    Private Sub DonotRootRowCellEdit(ByVal sE As DataGridViewCellEventArgs)
        If sE.RowIndex = 0 Then Exit Sub
        If myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex).GetType IsNot GetType(myDataGridViewTextBoxCell) Then Exit Sub
        sngTextBoxCell = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex), myDataGridViewTextBoxCell)
        sngTextBoxCell.Style.BackColor = Color.White
        EditNoRoot(sE)
    End Sub
    ''' <summary>
    ''' The first check that returns True ends the chain. AdName cells get no editor at all. With
    ''' auto editing disabled, and for properties with no special editor, a plain text edit is
    ''' started. Otherwise the cell is swapped for a Boolean combo, a calendar cell, an Exchange
    ''' list or a fixed list.
    ''' </summary>
    Private Sub EditNoRoot(ByVal sE As DataGridViewCellEventArgs)
        If CheckOther1() Then Exit Sub
        If CheckOther2() Then Exit Sub
        If CheckOther3() Then Exit Sub
        If EditCellBoolean(sE) Then Exit Sub
        If EditCellString(sE) Then Exit Sub
        EditCellExchange(sE)
        EditCellArrAds(sE)
    End Sub
    ''' <summary>
    ''' The text value is saved before the cell is replaced by a Boolean combo.
    ''' ChangeComboBoxCellSuffix then selects the matching item, and the drop-down opens.
    ''' </summary>
    Private Function EditCellBoolean(ByVal sE As DataGridViewCellEventArgs) As Boolean
        If sngTextBoxCell.PropData.Type = TypeCode.Boolean Then
            Dim str As String = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex), myDataGridViewTextBoxCell).Value.ToString
            myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex) = ReturnComboBoxCell(Arrs.ArrBoolean, ResourceStrings.ResourceString08, sngTextBoxCell.PropData.Identifier)
            ChangeComboBoxCellSuffix(sE, str)
            SpawnDropDown()
            Return True
        End If
    End Function
    ''' <summary>
    ''' Int64 and DateTime properties get a calendar cell that starts with the current text. No
    ''' drop-down is opened.
    ''' </summary>
    Private Function EditCellString(ByVal sE As DataGridViewCellEventArgs) As Boolean
        If Not (sngTextBoxCell.PropData.Type = TypeCode.Int64 Or sngTextBoxCell.PropData.Type = TypeCode.DateTime) Then Exit Function
        Dim str As String = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex), myDataGridViewTextBoxCell).Value.ToString
        myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex) = CalendarCell(sngTextBoxCell.PropData.Identifier, sngTextBoxCell.Value.ToString)
        Return True
    End Function
    ''' <summary>
    ''' Only for the three Exchange properties, and only when the domain has Exchange. Each list
    ''' comes from myInfo.AddDomain.
    ''' </summary>
    Private Sub EditCellExchange(ByVal sE As DataGridViewCellEventArgs)
        If sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrAdministrativeOrganization And sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrServer And sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrMailboxStore Then Exit Sub
        If Not myInfo.AddDomain.IsExchange Then Exit Sub
        If CorrectComboBoxCell(sE, LocalizedStrings.strFrAdministrativeOrganization, myInfo.AddDomain.arrAdministrativeOrganizations, ResourceStrings.ResourceString05) Then Exit Sub
        If CorrectComboBoxCell(sE, LocalizedStrings.strFrServer, myInfo.AddDomain.arrMailServers, ResourceStrings.ResourceString03) Then Exit Sub
        If CorrectComboBoxCell(sE, LocalizedStrings.strFrMailboxStore, myInfo.AddDomain.arrMailboxStores, ResourceStrings.ResourceString04) Then Exit Sub
    End Sub
    ''' <summary>
    ''' Swaps the cell for a combo bound to arrList, selects the item that matches the old text, and
    ''' opens the list. The True result stops the remaining candidates.
    ''' </summary>
    Private Function CorrectComboBoxCell(ByVal sE As DataGridViewCellEventArgs, ByVal strPropName As String, ByVal arrList As ArrayList, ByVal strDisplayMember As String) As Boolean
        If sngTextBoxCell.PropData.Identifier <> strPropName Then Exit Function
        Dim str As String = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex), myDataGridViewTextBoxCell).Value.ToString
        myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex) = ReturnComboBoxCell(arrList, strDisplayMember, strPropName)
        ChangeComboBoxCellSuffix(sE, str)
        SpawnDropDown()
        Return True
    End Function
    Private Sub EditCellArrAds(ByVal sE As DataGridViewCellEventArgs)
        If sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrmsNPAllowDialin And sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrGroupType And sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrHomeDrive And sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrHomeDirRights And sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrProfileDirRights And sngTextBoxCell.PropData.Identifier <> LocalizedStrings.strFrCountry Then Exit Sub
        If CorrectListComboBoxCell(sE, LocalizedStrings.strFrmsNPAllowDialin, Arrs.ArrDialIn, String.Empty) Then Exit Sub
        If CorrectListComboBoxCell(sE, LocalizedStrings.strFrGroupType, Arrs.ArrGroupTypes(myInfo.AddDomain), String.Empty) Then Exit Sub
        If CorrectListComboBoxCell(sE, LocalizedStrings.strFrUserLogonNameSuffix, myInfo.AddDomain.arrUPNSuffixes, String.Empty) Then Exit Sub
        If CorrectListComboBoxCell(sE, LocalizedStrings.strFrHomeDrive, Arrs.ArrHomeDrives, String.Empty) Then Exit Sub
        If CorrectListComboBoxCell(sE, LocalizedStrings.strFrHomeDirRights, Arrs.ArrHomeRights, ResourceStrings.ResourceString01) Then Exit Sub
        If CorrectListComboBoxCell(sE, LocalizedStrings.strFrProfileDirRights, Arrs.ArrHomeRights, ResourceStrings.ResourceString01) Then Exit Sub
        If CorrectListComboBoxCell(sE, LocalizedStrings.strFrCountry, Arrs.ArrCountry, ResourceStrings.ResourceString10) Then Exit Sub
    End Sub
    ''' <summary>
    ''' An empty strDisplayMember leaves DisplayMember unset, so items are shown by their own text.
    ''' </summary>
    Private Function CorrectListComboBoxCell(ByVal sE As DataGridViewCellEventArgs, ByVal strPropName As String, ByVal arrList As ArrayList, ByVal strDisplayMember As String) As Boolean
        If sngTextBoxCell.PropData.Identifier <> strPropName Then Exit Function
        Dim str As String = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex), myDataGridViewTextBoxCell).Value.ToString
        myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex) = ReturnComboBoxCell(arrList, strDisplayMember, strPropName)
        ChangeComboBoxCellSuffix(sE, str)
        SpawnDropDown()
        Return True
    End Function
    ''' <summary>
    ''' Starts editing and opens the list. The current cell must already be a combo box, or the cast
    ''' to DataGridViewComboBoxEditingControl fails.
    ''' </summary>
    Private Sub SpawnDropDown()
        myInfo.DataGridView.BeginEdit(True)
        CType(myInfo.DataGridView.EditingControl, DataGridViewComboBoxEditingControl).DroppedDown = True
    End Sub
    ''' <summary>
    ''' Builds an unattached combo cell bound to arrList. Propdata comes from the property name, so
    ''' ChangeComboBoxCellSuffix can tell which list it holds.
    ''' </summary>
    Private Function ReturnComboBoxCell(ByVal arrList As ArrayList, ByVal propName As String, ByVal strPropData As String) As myDataGridViewComboBoxCell
        Dim sngCell As New myDataGridViewComboBoxCell
        sngCell.DataSource = arrList
        If propName <> String.Empty Then sngCell.DisplayMember = propName
        sngCell.Propdata = New AddProp(strPropData)
        Return sngCell
    End Function
    Private Function CalendarCell(ByVal propName As String, ByVal strPropData As String) As myDataGridViewCalendarCell
        Dim sngCell As New myDataGridViewCalendarCell
        sngCell.Value = strPropData
        sngCell.Propdata = New AddProp(propName)
        Return sngCell
    End Function
    ''' <summary>
    ''' Points sngComboBoxCell at the new combo. Each matcher below returns at once unless the
    ''' cell's property is its own. The first one that applies selects the list item matching the
    ''' old text, or the first item when nothing matches.
    ''' </summary>
    Private Sub ChangeComboBoxCellSuffix(ByVal sE As DataGridViewCellEventArgs, ByVal str As String)
        sngComboBoxCell = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells.Item(sE.ColumnIndex), myDataGridViewComboBoxCell)
        If BooleanCell(str) Then Exit Sub
        If ChangeComboBoxCellSuffix(LocalizedStrings.strFrmsNPAllowDialin, Arrs.ArrDialIn, str) Then Exit Sub
        If ChangeComboBoxCellSuffix(LocalizedStrings.strFrGroupType, Arrs.ArrGroupTypes(myInfo.AddDomain), str) Then Exit Sub
        If ChangeComboBoxCellSuffix(LocalizedStrings.strFrUserLogonNameSuffix, myInfo.AddDomain.arrUPNSuffixes, str) Then Exit Sub
        If ChangeComboBoxCellSuffix(LocalizedStrings.strFrHomeDrive, Arrs.ArrHomeDrives, str) Then Exit Sub
        If ChangeComboBoxCellArrCountry(str) Then Exit Sub
        If ChangeComboBoxCellArrAdministrativeOrganization(str) Then Exit Sub
        If ChangeComboBoxCellArrServer(str) Then Exit Sub
        If ChangeComboBoxCellArrMailboxStore(str) Then Exit Sub
        If ChangeComboBoxCellArrRights(str) Then Exit Sub
    End Sub
    ''' <summary>
    ''' For a Boolean cell, the first ArrBoolean identifier is the default. It is replaced by an
    ''' identifier equal to the old text, ignoring case. For example, "false" selects the identifier
    ''' whose lower case is "false".
    ''' </summary>
    Private Function BooleanCell(ByVal strCopySeletedItem As String) As Boolean
        If sngComboBoxCell.Propdata.Type = TypeCode.Boolean Then
            sngComboBoxCell.Value = CType(Arrs.ArrBoolean.Item(0), AddProp).Identifier
            For Each arrItem As AddProp In Arrs.ArrBoolean
                If arrItem.Identifier.ToLower(CultureInfo.CurrentCulture) = strCopySeletedItem.ToLower(CultureInfo.CurrentCulture) Then
                    sngComboBoxCell.Value = arrItem.Identifier
                    Exit For
                End If
            Next
            Return True
        End If
    End Function
    ''' <summary>
    ''' The list must hold strings, because DirectCast of the first element fails otherwise, and it
    ''' must not be empty, because Item(0) throws on an empty list.
    ''' </summary>
    Private Function ChangeComboBoxCellSuffix(ByVal strPropName As String, ByVal arrList As ArrayList, ByVal strCopysngCellSelectedItem As String) As Boolean
        If sngComboBoxCell.Propdata.Identifier <> strPropName Then Exit Function
        sngComboBoxCell.Value = DirectCast(arrList.Item(0), String)
        For Each strColumnPropName As String In arrList
            If strColumnPropName.ToLower(CultureInfo.CurrentCulture) = strCopysngCellSelectedItem.ToLower(CultureInfo.CurrentCulture) Then
                sngComboBoxCell.Value = strColumnPropName
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Besides the displayed name, the matching AddCountry object is stored on the cell. It
    ''' defaults to the first country.
    ''' </summary>
    Private Function ChangeComboBoxCellArrCountry(ByVal strCopysngCellSelectedItem As String) As Boolean
        If sngComboBoxCell.Propdata.Identifier <> LocalizedStrings.strFrCountry Then Exit Function
        sngComboBoxCell.Value = CType(Arrs.ArrCountry.Item(0), AddCountry).CountryName
        sngComboBoxCell.AddCountry = CType(Arrs.ArrCountry.Item(0), AddCountry)
        For Each sData As AddCountry In Arrs.ArrCountry
            If sData.CountryName.ToLower(CultureInfo.CurrentCulture) = strCopysngCellSelectedItem.ToLower(CultureInfo.CurrentCulture) Then
                sngComboBoxCell.Value = sData.CountryName
                sngComboBoxCell.AddCountry = sData
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Like the country case, but the matching AddExchange object is chosen by its administrative
    ''' organization.
    ''' </summary>
    Private Function ChangeComboBoxCellArrAdministrativeOrganization(ByVal strCopysngCellSelectedItem As String) As Boolean
        If sngComboBoxCell.Propdata.Identifier <> LocalizedStrings.strFrAdministrativeOrganization Then Exit Function
        sngComboBoxCell.Value = CType(myInfo.AddDomain.arrAdministrativeOrganizations.Item(0), AddExchange).AdministrativeOrganization
        sngComboBoxCell.AddExchange = CType(myInfo.AddDomain.arrAdministrativeOrganizations.Item(0), AddExchange)
        For Each sDataexch As AddExchange In myInfo.AddDomain.arrAdministrativeOrganizations
            If sDataexch.AdministrativeOrganization.ToLower(CultureInfo.CurrentCulture) = strCopysngCellSelectedItem.ToLower(CultureInfo.CurrentCulture) Then
                sngComboBoxCell.Value = sDataexch.AdministrativeOrganization
                sngComboBoxCell.AddExchange = sDataexch
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' The matching AddExchange is chosen by mail server name and stored on the cell.
    ''' </summary>
    Private Function ChangeComboBoxCellArrServer(ByVal strCopysngCellSelectedItem As String) As Boolean
        If sngComboBoxCell.Propdata.Identifier <> LocalizedStrings.strFrServer Then Exit Function
        sngComboBoxCell.Value = CType(myInfo.AddDomain.arrMailServers.Item(0), AddExchange).MailServer
        sngComboBoxCell.AddExchange = CType(myInfo.AddDomain.arrMailServers.Item(0), AddExchange)
        For Each sDataexch As AddExchange In myInfo.AddDomain.arrMailServers
            If sDataexch.MailServer.ToLower(CultureInfo.CurrentCulture) = strCopysngCellSelectedItem.ToLower(CultureInfo.CurrentCulture) Then
                sngComboBoxCell.Value = sDataexch.MailServer
                sngComboBoxCell.AddExchange = sDataexch
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' The matching AddExchange is chosen by mailbox store name and stored on the cell.
    ''' </summary>
    Private Function ChangeComboBoxCellArrMailboxStore(ByVal strCopysngCellSelectedItem As String) As Boolean
        If sngComboBoxCell.Propdata.Identifier <> LocalizedStrings.strFrMailboxStore Then Exit Function
        sngComboBoxCell.Value = CType(myInfo.AddDomain.arrMailboxStores.Item(0), AddExchange).MailboxStore
        sngComboBoxCell.AddExchange = CType(myInfo.AddDomain.arrMailboxStores.Item(0), AddExchange)
        For Each sDataexch As AddExchange In myInfo.AddDomain.arrMailboxStores
            If sDataexch.MailboxStore.ToLower(CultureInfo.CurrentCulture) = strCopysngCellSelectedItem.ToLower(CultureInfo.CurrentCulture) Then
                sngComboBoxCell.Value = sDataexch.MailboxStore
                sngComboBoxCell.AddExchange = sDataexch
                Exit For
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Home and profile directory rights share the same ArrHomeRights list. The matching AddRight
    ''' is stored on the cell.
    ''' </summary>
    Private Function ChangeComboBoxCellArrRights(ByVal strCopysngCellSelectedItem As String) As Boolean
        If sngComboBoxCell.Propdata.Identifier <> LocalizedStrings.strFrHomeDirRights Then
            If sngComboBoxCell.Propdata.Identifier <> LocalizedStrings.strFrProfileDirRights Then Exit Function
        End If
        sngComboBoxCell.Value = CType(Arrs.ArrHomeRights.Item(0), AddRight).DisplayName
        sngComboBoxCell.AddRight = CType(Arrs.ArrHomeRights.Item(0), AddRight)
        For Each sDataRight As AddRight In Arrs.ArrHomeRights
            If sDataRight.DisplayName.ToLower(CultureInfo.CurrentCulture) = strCopysngCellSelectedItem.ToLower(CultureInfo.CurrentCulture) Then
                sngComboBoxCell.Value = sDataRight.DisplayName
                sngComboBoxCell.AddRight = sDataRight
                Exit For
            End If
        Next
        Return True
    End Function
#End Region
#Region "CellLeave"
    ''' <summary>
    ''' For RootRow, the pending choice is committed. Otherwise the edited cell is turned back into
    ''' a normalized text cell.
    ''' </summary>
    Public Sub CellMouseLeave(ByVal sE As DataGridViewCellEventArgs)
        CommitComboBox(sE)
        ClickCell(sE)
    End Sub
    ''' <summary>
    ''' Committing and ending the edit writes the chosen RootRow item into the cell value. That new
    ''' value is what ChangeColumn later compares against Propdata.
    ''' </summary>
    Private Sub CommitComboBox(ByVal sE As DataGridViewCellEventArgs)
        If sE.RowIndex <> 0 Then Exit Sub
        myInfo.DataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
        myInfo.DataGridView.EndEdit()
    End Sub
    ''' <summary>
    ''' Skipped when auto editing is disabled. Each of the three conversions returns at once unless
    ''' the cell has its type.
    ''' </summary>
    Private Sub ClickCell(ByVal sE As DataGridViewCellEventArgs)
        If sE.RowIndex = 0 Then Exit Sub
        If IsDisableAutoEditing Then Exit Sub
        ComboBoxCellToTextBoxCell(sE)
        CalendarCellToTextBoxCell(sE)
        TextBoxCellCell(sE)
    End Sub
    ''' <summary>
    ''' The edit is committed before Value is read, so the chosen item's text is what gets kept. The
    ''' combo is then replaced by a new text cell, which PrepareCell normalizes under its column's
    ''' property.
    ''' </summary>
    Private Sub ComboBoxCellToTextBoxCell(ByVal sE As DataGridViewCellEventArgs)
        Try
            If myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex).GetType IsNot GetType(myDataGridViewComboBoxCell) Then Exit Sub
            sngComboBoxCell = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex), myDataGridViewComboBoxCell)
            myInfo.DataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
            myInfo.DataGridView.EndEdit()
            If sngComboBoxCell.Value Is Nothing Then sngComboBoxCell.Value = String.Empty
            Dim strTemp As String = sngComboBoxCell.Value.ToString
            sngComboBoxCell.Dispose()
            sngComboBoxCell = Nothing
            Dim textBoxCell As New myDataGridViewTextBoxCell(strTemp)
            myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex) = textBoxCell
            PrepareCell(textBoxCell)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as for combo cells. The committed calendar value becomes the text of a fresh
    ''' text cell.
    ''' </summary>
    Private Sub CalendarCellToTextBoxCell(ByVal sE As DataGridViewCellEventArgs)
        Try
            If myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex).GetType IsNot GetType(myDataGridViewCalendarCell) Then Exit Sub
            Dim CalenderCell As myDataGridViewCalendarCell = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex), myDataGridViewCalendarCell)
            myInfo.DataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
            myInfo.DataGridView.EndEdit()
            If CalenderCell.Value Is Nothing Then CalenderCell.Value = String.Empty
            Dim strTemp As String = CalenderCell.Value.ToString
            CalenderCell.Dispose()
            CalenderCell = Nothing
            Dim textBoxCell As New myDataGridViewTextBoxCell(strTemp)
            myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex) = textBoxCell
            PrepareCell(textBoxCell)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Even a plain text cell is rebuilt and normalized, keeping its background color. This is how
    ''' typed text is corrected on leaving. For example, "yes" in a Boolean column becomes False
    ''' when auto filling is on.
    ''' </summary>
    Private Sub TextBoxCellCell(ByVal sE As DataGridViewCellEventArgs)
        Try
            If myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex).GetType IsNot GetType(myDataGridViewTextBoxCell) Then Exit Sub
            Dim myDataGridViewTextBoxCel As myDataGridViewTextBoxCell = CType(myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex), myDataGridViewTextBoxCell)
            myInfo.DataGridView.CommitEdit(DataGridViewDataErrorContexts.Commit)
            myInfo.DataGridView.EndEdit()
            If myDataGridViewTextBoxCel.Value Is Nothing Then myDataGridViewTextBoxCel.Value = String.Empty
            Dim strTemp As String = myDataGridViewTextBoxCel.Value.ToString
            Dim textBoxCell As New myDataGridViewTextBoxCell(strTemp)
            textBoxCell.Style.BackColor = myDataGridViewTextBoxCel.Style.BackColor
            myDataGridViewTextBoxCel.Dispose()
            myDataGridViewTextBoxCel = Nothing
            myInfo.DataGridView.Rows(sE.RowIndex).Cells(sE.ColumnIndex) = textBoxCell
            PrepareCell(textBoxCell)
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Sub
#End Region
#Region "Delimiters"
    ''' <summary>
    ''' Both combos must have an AddDelimiters item selected, because the casts read PropName from
    ''' the selected item.
    ''' </summary>
    Private Sub DoDelimiters()
        strDelimBetweenProp = CType(myInfo.Form.myComboBox1.SelectedItem, AddDelimiters).PropName
        strDelimInString = CType(myInfo.Form.myComboBox2.SelectedItem, AddDelimiters).PropName
    End Sub
#End Region
#Region "Load to grid"
    ''' <summary>
    ''' Removing the columns also drops every cell. Resetting the widest-record count lets the next
    ''' load start from zero.
    ''' </summary>
    Private Sub DoResetDatagrid()
        myInfo.DataGridView.Rows.Clear()
        myInfo.DataGridView.Columns.Clear()
        arrAllObjects = Nothing
        intMaxNumberOfStrings = 0
    End Sub
    ''' <summary>
    ''' The delimiters are read again so that a load uses the current combo choices. Records are
    ''' separated by StringTable.ColumnEndProp, and the fields of each record are split later by
    ''' strDelimBetweenProp.
    ''' </summary>
    Private Sub SplitStringByDelimiter(ByVal str As String)
        strDelimBetweenProp = CType(myInfo.Form.myComboBox1.SelectedItem, AddDelimiters).PropName
        strDelimInString = CType(myInfo.Form.myComboBox2.SelectedItem, AddDelimiters).PropName
        arrAllObjects = Split(str, StringTable.ColumnEndProp(), -1, CompareMethod.Binary)
    End Sub
#End Region
#Region "RootRow"
    ''' <summary>
    ''' Only used on an empty grid. It creates the first column, a new RootRow at index 0, and a
    ''' prepared combo in that row's single cell.
    ''' </summary>
    Private Sub DoAddColumn()
        If myInfo.DataGridView.Columns.Count <> 0 Then Exit Sub
        myInfo.DataGridView.Columns.Add(New myDataGridViewColumn(intMaxNumberOfColumns))
        RootRow = New myDataGridViewRow
        myInfo.DataGridView.Rows.Add(RootRow)
        myInfo.DataGridView.Rows(0).Cells(myInfo.DataGridView.Columns.Count - 1) = PrepareComboBoxCell()
    End Sub
    ''' <summary>
    ''' Returns at once on an empty grid, leaving DoAddColumn to create the first column. Otherwise
    ''' the column is inserted at intColumn, RootRow gets a fresh combo there, and the new cells of
    ''' every data row are normalized as excluded.
    ''' </summary>
    Private Sub DoAddColumnToFirstrow(ByVal intColumn As Integer)
        If myInfo.DataGridView.Columns.Count = 0 Then Exit Sub
        myInfo.DataGridView.Columns.Insert(intColumn, New myDataGridViewColumn(intMaxNumberOfColumns))
        myInfo.DataGridView.Rows(0).Cells(intColumn) = PrepareComboBoxCell()
        PrepareColumn(intColumn)
    End Sub
    ''' <summary>
    ''' The list is the bulk property set for this object category and form type. The cell starts
    ''' with the exclude-column Propdata. ComboBoxCheck then selects the exclude entry if the list
    ''' contains one.
    ''' </summary>
    Private Function PrepareComboBoxCell() As myDataGridViewComboBoxCell
        Dim strComboBoxCell As New myDataGridViewComboBoxCell
        strComboBoxCell.DataSource = Arrs.ArrAdAttsBulk(myInfo.ObjCategory, myInfo.FormType)
        strComboBoxCell.DisplayMember = ResourceStrings.ResourceString08
        strComboBoxCell.Propdata = New AddProp(LocalizedStrings.strFrExcludeColumn)
        ComboBoxCheck(strComboBoxCell, LocalizedStrings.strFrExcludeColumn)
        Return strComboBoxCell
    End Function
    ''' <summary>
    ''' Matching is exact and case-sensitive. When nothing matches, the cell keeps its previous
    ''' Value and Propdata.
    ''' </summary>
    Private Sub ComboBoxCheck(ByVal sComboBoxCell As myDataGridViewComboBoxCell, ByVal strCheck As String)
        For Each prop As AddProp In Arrs.ArrAdAttsBulk(myInfo.ObjCategory, myInfo.FormType)
            If prop.Identifier = strCheck Then
                sComboBoxCell.Value = strCheck
                sComboBoxCell.Propdata = prop
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' myLabel3 shows whenever the grid has at least one column.
    ''' </summary>
    Private Sub DoToggleLabel3visible()
        If myInfo.DataGridView.Columns.Count = 0 Then
            myInfo.Form.myLabel3.Visible = False
        Else
            myInfo.Form.myLabel3.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Returns True when any RootRow cell's Propdata carries the identifier, and the default False
    ''' otherwise. Propdata changes through ComboBoxCheck, so a choice only counts after it has been
    ''' applied.
    ''' </summary>
    Private Function CheckColumn(ByVal strColumn As String) As Boolean
        For Each sCell As myDataGridViewComboBoxCell In RootRow.Cells
            If sCell.Propdata.Identifier = strColumn Then Return True
        Next
    End Function
    ''' <summary>
    ''' Only trims FirstRow while it is detached in header mode. While it is in the grid, removing
    ''' the column has already removed its cell.
    ''' </summary>
    Private Sub DoRemoveColumnToRootRow(ByVal intColumn As Integer)
        If FirstRow Is Nothing Then Exit Sub
        If FirstRow.DataGridView IsNot Nothing Then Exit Sub
        FirstRow.Cells.RemoveAt(intColumn)
    End Sub
    ''' <summary>
    ''' Only while FirstRow is detached. It adds an empty text cell so the header cells stay aligned
    ''' with the columns.
    ''' </summary>
    Private Sub DoAddColumnToRootRow(ByVal intColumn As Integer)
        If FirstRow Is Nothing Then Exit Sub
        If FirstRow.DataGridView IsNot Nothing Then Exit Sub
        FirstRow.Cells.Insert(intColumn, New myDataGridViewTextBoxCell())
    End Sub
#End Region
#Region "Threads"
    ''' <summary>
    ''' Queues the data rows, gives each one to a BulkItem in order, and then calls NotifyUIDefault
    ''' with 100 and Nothing.
    ''' </summary>
    Public Sub RunThread(ByVal sFSAllThreads As AllThreads)
        CollectAllData()
        DoThreadAction(sFSAllThreads)
        sFSAllThreads.NotifyUIDefault(100, Nothing)
    End Sub
    ''' <summary>
    ''' Appends every row except RootRow, in grid order.
    ''' </summary>
    Private Sub CollectAllData()
        For Each myDataGridViewRow As myDataGridViewRow In CType(myInfo.DataGridView.Rows, IEnumerable)
            If Not myDataGridViewRow Is RootRow Then arrThreads.Add(myDataGridViewRow)
        Next
    End Sub
    ''' <summary>
    ''' Each BulkItem gets the row's position and the total count. For example, the third of ten
    ''' rows gets 2 and 10.
    ''' </summary>
    Private Sub DoThreadAction(ByVal sFSAllThreads As AllThreads)
        If arrThreads.Count = 0 Then Exit Sub
        For Each o As myDataGridViewRow In arrThreads
            Dim FormVar As New BulkItem(myInfo, sFSAllThreads, o)
            FormVar.Run(arrThreads.IndexOf(o), arrThreads.Count)
        Next
    End Sub
#End Region
#Region "Stops"
    ''' <summary>
    ''' Stops the run only when a copy-folder column exists, automatic copying is off, and the user
    ''' declines AskCopyData.
    ''' </summary>
    Private Function DoCopyData() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrCopyHomeFolder) Then If Not CheckColumn(LocalizedStrings.strFrCopyProfileFolder) Then Exit Function
        If RollbackFlags.IsAutoCopy Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        If Not ask.AskCopyData Then Return True
    End Function
    ''' <summary>
    ''' AdName cells get no editor, because EditNoRoot stops here without calling BeginEdit.
    ''' </summary>
    Private Function CheckOther1() As Boolean
        If Not sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrAdName Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' With auto editing disabled, every data cell is edited as plain text.
    ''' </summary>
    Private Function CheckOther2() As Boolean
        If Not IsDisableAutoEditing Then Exit Function
        myInfo.DataGridView.BeginEdit(True)
        Return True
    End Function
    ''' <summary>
    ''' Properties that have no special editor start a plain text edit here. The listed ones go on
    ''' to the combo or calendar helpers.
    ''' </summary>
    Private Function CheckOther3() As Boolean
        If sngTextBoxCell.PropData.Type = TypeCode.Boolean Or sngTextBoxCell.PropData.Type = TypeCode.Int64 Or sngTextBoxCell.PropData.Type = TypeCode.DateTime Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrAdministrativeOrganization Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrServer Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrMailboxStore Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrmsNPAllowDialin Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrGroupType Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrHomeDrive Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrHomeDirRights Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrProfileDirRights Or sngTextBoxCell.PropData.Identifier = LocalizedStrings.strFrCountry Then Exit Function
        myInfo.DataGridView.BeginEdit(True)
        Return True
    End Function
    Private Function CheckNoString(ByVal strFile As String) As Boolean
        ' VB string comparison treats Nothing and an empty string as equal, so both stop the load.
        If strFile = Nothing Then Return True
    End Function
    Private Function CheckNoPath(ByVal strFile As String) As Boolean
        ' Only the UnauthorizedAccess label, stored in place of a path, shows the message and
        ' stops the load.
        If strFile <> Labels.UnauthorizedAccess Then Exit Function
        Dim Ends As New MessageAsker(myInfo.Form)
        Ends.AskMessageBox(InterfaceStrings.strFrInterfaceNoobjectscouldbeloaded, InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' Stops the run when a SID history column exists and DoAdministrator reports that the user is
    ''' not a domain admin.
    ''' </summary>
    Private Function CheckSIDTestRun() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrSIDHistory) Then Exit Function
        If Not DoAdministrator() Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' A user principal name column cannot be combined with a user logon name column or a logon
    ''' name suffix column.
    ''' </summary>
    Private Function CheckOther5() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrUserPrincipalName) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrUserLogonName) Or CheckColumn(LocalizedStrings.strFrUserLogonNameSuffix) Then
            Dim askU As New MessageAsker(myInfo.Form)
            askU.AskMessageBox(InterfaceStrings.strFrInterfacePropertycannotbepresentincombinationwithandor(LocalizedStrings.strFrUserPrincipalName, LocalizedStrings.strFrUserLogonName, LocalizedStrings.strFrUserLogonNameSuffix), InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Every run needs an AdName column.
    ''' </summary>
    Private Function CheckOther6() As Boolean
        If CheckColumn(LocalizedStrings.strFrAdName) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceThepropertyisusedastheuniqueidentifier(LocalizedStrings.strFrAdName, LocalizedStrings.strFrAdName), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' Creating a home directory requires the home directory column. CheckOther8 makes the same
    ''' rule for the profile path.
    ''' </summary>
    Private Function CheckOther7() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrCreateHomeDir) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrHomeDirectory) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencreatingaHomeDirectorypropertymustbepresent(LocalizedStrings.strFrHomeDirectory), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther8() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrCreateProfileDir) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrProfilepath) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencreatingaProfileDirectorypropertymustbepresent(LocalizedStrings.strFrProfilepath), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' The owner, rights, inheritance, share-create and share-name columns, checked from here to
    ''' CheckOther18, each require the matching create-directory column for home or profile.
    ''' </summary>
    Private Function CheckOther9() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrHomeDirMakeOwner) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateHomeDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhensettingOwnershippropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateHomeDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther10() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrProfileDirMakeOwner) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateProfileDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhensettingOwnershippropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateProfileDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther11() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrHomeDirRights) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateHomeDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhensettingFolderRightspropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateHomeDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther12() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrProfileDirRights) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateProfileDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhensettingFolderRightspropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateProfileDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther13() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrHomeDirInheritance) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateHomeDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhensettingFolderRightsInheritancepropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateHomeDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther14() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrProfileDirInheritance) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateProfileDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhensettingFolderRightsInheritancepropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateProfileDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther15() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrHomeShareCreate) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateHomeDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencreatingaSharepropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateHomeDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther16() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrProfileShareCreate) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateProfileDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencreatingaSharepropertywithvalueTruemustbepresent(LocalizedStrings.strFrCreateProfileDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther17() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrHomeDirShareName) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateHomeDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhenapplyingaShareNamepropertywithvalueTruemustbepresentDir(LocalizedStrings.strFrCreateHomeDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther18() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrProfileDirShareName) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateProfileDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhenapplyingaShareNamepropertywithvalueTruemustbepresentDir(LocalizedStrings.strFrCreateProfileDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' CheckOther19 to CheckOther22 make share name and share creation require each other, for home
    ''' and for profile.
    ''' </summary>
    Private Function CheckOther19() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrHomeDirShareName) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrHomeShareCreate) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhenapplyingaShareNamepropertywithvalueTruemustbepresentShare(LocalizedStrings.strFrHomeShareCreate), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther20() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrProfileDirShareName) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrProfileShareCreate) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhenapplyingaShareNamepropertywithvalueTruemustbepresentShare(LocalizedStrings.strFrProfileShareCreate), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther21() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrHomeShareCreate) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrHomeDirShareName) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencreatingaSharepropertymustbepresent(LocalizedStrings.strFrHomeDirShareName), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther22() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrProfileShareCreate) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrProfileDirShareName) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencreatingaSharepropertymustbepresent(LocalizedStrings.strFrProfileDirShareName), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' Applies only when ObjCategory equals StringTableTwo.Message02 and the form is not
    ''' modify-all. In that case a password column is required.
    ''' </summary>
    Private Function CheckOther23() As Boolean
        If myInfo.ObjCategory <> StringTableTwo.Message02 Then Exit Function
        If myInfo.FormType.IsBulkModifyAll Then Exit Function
        If CheckColumn(LocalizedStrings.strFrPassword) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceThepropertyPasswordisnotpresent(LocalizedStrings.strFrPassword), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' Compares every pair of distinct RootRow cells. The first identifier that appears twice,
    ''' other than exclude-column, stops the run. For example, the same property picked in columns 2
    ''' and 5. An exception is reported, and the function then returns False.
    ''' </summary>
    Private Function CheckSID() As Boolean
        Try
            For Each sngComboBoxCell1 As myDataGridViewComboBoxCell In RootRow.Cells
                For Each sngComboBoxCell2 As myDataGridViewComboBoxCell In RootRow.Cells
                    If sngComboBoxCell1 IsNot sngComboBoxCell2 Then
                        If sngComboBoxCell1.Propdata.Identifier = sngComboBoxCell2.Propdata.Identifier Then
                            If sngComboBoxCell1.Propdata.Identifier <> LocalizedStrings.strFrExcludeColumn Then
                                Dim ask As New MessageAsker(myInfo.Form)
                                ask.AskMessageBox(InterfaceStrings.strFrInterfaceThepropertyoccursmorethanonce(sngComboBoxCell1.Propdata.Identifier), InterfaceStrings2.strFrInterfaceInformation)
                                Return True
                            End If
                        End If
                    End If
                Next
            Next
        Catch ex As Exception
            Dim Er As New ErrControl(ex)
            Er.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' For the Message02 category, a Server or MailboxStore column requires Alias, Server and
    ''' MailboxStore together. When all three are present, the run is marked as Exchange.
    ''' </summary>
    Private Function CheckOther25() As Boolean
        If myInfo.ObjCategory <> StringTableTwo.Message02 Then Exit Function
        If Not CheckColumn(LocalizedStrings.strFrServer) Then If Not CheckColumn(LocalizedStrings.strFrMailboxStore) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrAlias) AndAlso CheckColumn(LocalizedStrings.strFrServer) AndAlso CheckColumn(LocalizedStrings.strFrMailboxStore) Then
            myInfo.IsExchange = True
        Else
            Dim ask As New MessageAsker(myInfo.Form)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceYouaretryingtocreateamailbox, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    ''' <summary>
    ''' For the Message03 category, an administrative organization column requires Alias as well,
    ''' and the pair marks the run as Exchange.
    ''' </summary>
    Private Function CheckOther26() As Boolean
        If myInfo.ObjCategory <> StringTableTwo.Message03 Then Exit Function
        If Not CheckColumn(LocalizedStrings.strFrAdministrativeOrganization) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrAlias) AndAlso CheckColumn(LocalizedStrings.strFrAdministrativeOrganization) Then
            myInfo.IsExchange = True
        Else
            Dim ask As New MessageAsker(myInfo.Form)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceYouaretryingtocreateanExchangeEmailAddressOrganization, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    ''' <summary>
    ''' For the Message05 category, either an administrative organization or a target address column
    ''' requires Alias, the administrative organization and the target address together.
    ''' </summary>
    Private Function CheckOther27() As Boolean
        If myInfo.ObjCategory <> StringTableTwo.Message05 Then Exit Function
        If Not CheckColumn(LocalizedStrings.strFrAdministrativeOrganization) Then If Not CheckColumn(LocalizedStrings.strFrTargetAddress) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrAlias) AndAlso CheckColumn(LocalizedStrings.strFrAdministrativeOrganization) AndAlso CheckColumn(LocalizedStrings.strFrTargetAddress) Then
            myInfo.IsExchange = True
        Else
            Dim ask As New MessageAsker(myInfo.Form)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceYouaretryingtocreateanExchangeEmailAddressTargetAddress, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    ''' <summary>
    ''' An Exchange run must not include an email column.
    ''' </summary>
    Private Function CheckMail() As Boolean
        If Not myInfo.IsExchange Then Exit Function
        If Not CheckColumn(LocalizedStrings.strFrEmail) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceYoucannotcreateanExchangeEmailAddressorMailboxand, InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' True means the user is not in Domain Admins. The message has then been shown and the caller
    ''' stops.
    ''' </summary>
    Private Function DoAdministrator() As Boolean
        If Not Helpers.Delimiters.AppUser.IsMemberOfDomainAdmins Then
            Dim ask As New MessageAsker(myInfo.Form)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceYouarenotrunningunderDomainAdmincredentialssoSIDHistoriescannotbeadjustedRestartthistoolviaRunAswithDomainAdministratorrights, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Copying an old home folder requires a create-home-directory column. CheckOther31 makes the
    ''' same rule for the profile folder.
    ''' </summary>
    Private Function CheckOther30() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrCopyHomeFolder) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateHomeDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencopyinganoldHomeDirectorytoanewlocation(LocalizedStrings.strFrCreateHomeDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function CheckOther31() As Boolean
        If Not CheckColumn(LocalizedStrings.strFrCopyProfileFolder) Then Exit Function
        If CheckColumn(LocalizedStrings.strFrCreateProfileDir) Then Exit Function
        Dim ask As New MessageAsker(myInfo.Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceWhencopyinganoldProfileDirectorytoanewlocation(LocalizedStrings.strFrCreateProfileDir), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
#End Region
    ''' <summary>
    ''' Shared settings of one bulk form. The constructor takes the grid, form type, domain and
    ''' initial Root from sForm. GetRoot replaces Root when objects are loaded from the list, and
    ''' arrCopyColumn is created empty.
    ''' </summary>
    Public Structure Info
        Public Form As FormSecond
        Public DataGridView As myDataGridView
        Public AddDomain As AddDomain
        Public FormType As BuildType
        Public OutPutBox As myOutPutBox
        Public arrCopyColumn As ArrayList
        Public ObjCategory As String
        Public FilePath As String
        Public Root As String
        Public IsExchange As Boolean
        Public IsCopyFilled As Boolean
        Public IsTestRun As Boolean
        Public IsTestHasRun As Boolean
        Public Sub New(ByVal sForm As FormSecond, ByVal strObjCategory As String)
            Me.Form = sForm
            Me.ObjCategory = strObjCategory
            DataGridView = sForm.myDataGridView1
            FormType = sForm.FormType
            AddDomain = Form.InheritedItem.AddDomain
            Root = Form.InheritedItem.AdsPath
            arrCopyColumn = New ArrayList
        End Sub
    End Structure
End Class
End Namespace

Imports Localization

Namespace AducPlus
Public Class myDataGridView
    Inherits DataGridView

    Public ControlBuilder As BuildControl = New BuildControl(Me)
    Private myMenuHandler As AllClickItemGeneric
    Private intCellCount As Integer
    Private myForm As FormSecond
    Private bIsExchange As Boolean
    Private strAdsPath As String
    Private strObjCategory As String
    Private strCachedValue As String
    Private strOldName As String
    Private objFormType As BuildType
    Private strImageKey As String
    Private strMotherAdsPath As String
    Private strSID As String
    Private CheckCon As ConnChecker
    Public AddDomain As AddDomain
    Public PropData As AddProp
    Private cPt As Point
    Public HTestInfo As DataGridView.HitTestInfo
    Public IntColumnNumber As Integer
    Public IsDoMailExtra As Boolean = True
    Public IsDeleted As Boolean
    Public IsMoved As Boolean
    Public IsCreated As Boolean
    Public IsRenamed As Boolean
    Public IsRestored As Boolean
    Public IsEnaDis As Boolean
    Public IsLocal As Boolean
    Public PublicCell As Object
    Public IsGenerated As Boolean

    Public Sub New()
        Text = String.Empty
        DefaultLoad()
    End Sub

    ''' <summary>
    ''' The default constructor for myDataGridView
    ''' needs a BuildType to calculate the 
    ''' columns needed to be exhibitted for the given
    ''' formtype
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal sFormType As BuildType)
        Text = String.Empty
        ' CFormType must be set before DefaultLoad. DefaultLoad applies the security-grid styling
        ' only when a form type is present, and returns early when it is Nothing.
        CFormType = sFormType
        DefaultLoad()
        ' Columns are built after DefaultLoad, and before any rows are added. Rows need these
        ' columns to exist.
        Dim mydefcoll As DefaultColumns = New DefaultColumns(Me)
        mydefcoll.DoBuildGridView(sFormType)
    End Sub
    ''' <summary>
    ''' This constructor is for MyDataGridView's newly
    ''' created from the Presets, thus there is no 
    ''' IADsContainer.Path,only PreSet Names, but the
    ''' PreSet "Names" are added here as Identifiers
    ''' of MyDataGridViewRow
    ''' </summary>
    ''' <param name="strObjCategory">Only the first 
    ''' step of an aduc container's name: as in Organizational Unit, 
    ''' that is why complemented by Used array as in
    ''' Organizational Unit for example</param>
    ''' <param name="sArrProps">This a collection of AddProp objects
    ''' strongly typed set at compiletime, in
    ''' order that they shall load smooth and orderly as the
    ''' Linq Queries scroll on the file set .xml kept in the 
    ''' ../config/language/english.xml'. </param>
    ''' <param name="sFormType">Formtype is for the constructor to 
    ''' know which options are to load, and which not</param>
    ''' <remarks></remarks>
    Public Sub New(
                    ByVal strObjCategory As String,
                    ByVal sArrProps As ArrayList,
                    ByVal sFormType As BuildType)

        Try
            PropData = New AddProp(LocalizedStrings.strFrSamName)
            Text = String.Empty
            CFormType = sFormType
            ObjCategory = strObjCategory
            ImageKey = ObjCategory & SecondaryStrings.Text001
            AddDomain = Helpers.AppHelper.CurrentRoot
            DefaultLoad()
            Dim mydefcoll As DefaultColumns = New DefaultColumns(Me)
            mydefcoll.DoBuildGridView(sFormType)

            ' Rows appear in the order of sArrProps, each with an empty value and the AddProp's
            ' identifier as its key.
            For Each adProp As AddProp In sArrProps
                Me.Rows.Add(New myDataGridViewRow(Me, String.Empty, adProp.Identifier))
            Next

            ' everytime a Form is: "Loaded" one mydeg is to be 
            ' inbedded into the last GenericList 
            ListCaches.Cache7.Add(Me)

        Catch ex As Exception
            ' Errors are reported and construction carries on, so the caller receives a partly
            ' initialised grid.
            Dim sErcod As New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' For moving: A myDataGridView is built out of a List o Items with different subitems, needing
    ''' to be rendered into List of Grids, each for one item
    ''' /////
    ''' the strings are really held by the subitem
    ''' the adprops will have to be built on the spot
    ''' </summary>
    ''' <param name="slItem"></param>
    ''' <param name="sFormType"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal slItem As myListViewItem, ByVal sFormType As BuildType)
        Try
            PropData = New AddProp(LocalizedStrings.strFrSamName)
            Text = slItem.Text
            CFormType = sFormType
            ImageKey = slItem.ImageKey
            ' CachedValue starts as the item text. It does not change when the grid text changes
            ' later.
            CachedValue = slItem.Text
            AdsPath = slItem.AdsPath
            ObjCategory = slItem.ObjCategory
            SID = slItem.SID
            IsLocal = slItem.IsLocal
            AddDomain = slItem.AddDomain
            DefaultLoad()
            Dim mydefcoll As DefaultColumns = New DefaultColumns(Me)
            mydefcoll.DoBuildGridView(sFormType)
            ListCaches.Cache7.Add(Me)
        Catch ex As Exception
            Dim sErcod As New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Returns Nothing when no row is current. A current row of any other row type throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function CurRow() As MyDataGridViewRow
        Return CType(CurrentRow, myDataGridViewRow)
    End Function
    ''' <summary>
    ''' Despite the parameter name, the argument is a row index.
    ''' </summary>
    Public Function OtherRow(ByVal sIntColumn As Integer) As MyDataGridViewRow
        Return CType(Rows(sIntColumn), myDataGridViewRow)
    End Function

    ''' <summary>
    ''' Falls back to row 0 when no row is current. With no rows at all, Rows(0) throws, the error
    ''' is reported and Nothing is returned. Every row must be a myDataGridViewRow, or the loop's
    ''' cast throws.
    ''' </summary>
    Public Function myCurrentRow() As MyDataGridViewRow
        Dim myRow As myDataGridViewRow = Nothing
        Try
            For Each row As myDataGridViewRow In Rows
                If CurrentRow Is row Then
                    myRow = row
                    Exit For
                End If
            Next
            If myRow Is Nothing Then
                myRow = CType(Rows(0), myDataGridViewRow)
            End If
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
        Return myRow
    End Function
    ''' <summary>
    ''' To catch the value inbedded in the gridview
    ''' just enter here the Identifier name.
    ''' w/o mimics
    ''' ///
    ''' cache is usually ok, but do not use before load, 
    ''' because the changes made by user will not take effeect 
    ''' since cache is frozen on load
    ''' </summary>
    ''' <param name="strIdentifier"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetValue(ByVal strIdentifier As String) As String
        Dim strValue As String = String.Empty
        Try
            For Each aRow As myDataGridViewRow In Me.Rows
                If aRow.PropData.Identifier = strIdentifier Then
                    If aRow.Cells(1).Value Is Nothing Then
                        aRow.Cells(1).Value = String.Empty
                    End If
                    strValue = aRow.Cells(1).Value.ToString
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
        Return strValue
    End Function

    ''' <summary>
    ''' This returns the value frozen at load, not any edit the user made since. Returns an empty
    ''' string when no row matches.
    ''' </summary>
    Public Function GetCachedValue(ByVal strIdentifier As String) As String
        Dim strValue As String = String.Empty
        Try
            For Each aRow As myDataGridViewRow In Me.Rows
                If aRow.PropData.Identifier = strIdentifier Then
                    strValue = aRow.CachedValue
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
        Return strValue
    End Function

    Public Sub SetCachedValue(ByVal strIdentifier As String)
        Try
            For Each aRow As myDataGridViewRow In Me.Rows
                If aRow.PropData.Identifier = strIdentifier Then
                    ' A value cell holding Nothing makes ToString throw. The error is reported,
                    ' and the cache keeps its old value.
                    aRow.CachedValue = aRow.Cells(1).Value.ToString
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Sub SetCachedValue(ByVal strIdentifier As String, ByVal strValue As String)
        Try
            For Each aRow As myDataGridViewRow In Me.Rows
                If aRow.PropData.Identifier = strIdentifier Then
                    aRow.CachedValue = strValue
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The CellValueChanged handler decides what to do from the current row, not from the row whose
    ''' value changed. A value set here therefore triggers the same auto-fill as if the current row
    ''' had just been edited.
    ''' </summary>
    Public Sub SetValue(ByVal strIdentifier As String, ByVal strNewValue As String)
        Try
            For Each aRow As myDataGridViewRow In Me.Rows
                If aRow.PropData.Identifier = strIdentifier Then
                    aRow.Cells(1).Value = strNewValue
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Sub SetReadOnly(ByVal strIdentifier As String, ByVal sBoolReadOnly As Boolean)
        Try
            For Each aRow As myDataGridViewRow In Me.Rows
                If aRow.PropData.Identifier = strIdentifier Then
                    aRow.ReadOnly = sBoolReadOnly
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Sub RemoveRow(ByVal strIdentifier As String)
        Try
            For Each row As myDataGridViewRow In Me.Rows
                If row.PropData.Identifier = strIdentifier Then
                    ' The Exit For right after removal keeps the loop from continuing over the
                    ' changed collection.
                    Me.Rows.Remove(row)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Sub RowToInvisible(ByVal strIdentifier As String)
        Try
            For Each row As myDataGridViewRow In Me.Rows
                If row.PropData.Identifier = strIdentifier Then
                    row.Visible = False
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Sub RowToVisible(ByVal strIdentifier As String)
        Try
            For Each row As myDataGridViewRow In Me.Rows
                If row.PropData.Identifier = strIdentifier Then
                    row.Visible = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Sub ReplaceButtonWithTextboxCell(ByVal strIdentifier As String)
        Try
            For Each myAdRow As myDataGridViewRow In Me.Rows
                If myAdRow.PropData.Identifier = strIdentifier Then
                    myAdRow.Cells(0) = New myDataGridViewRichTextCell(myAdRow.PropData.Identifier)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Sub DisableRowCheckbox(ByVal strIdentifier As String)
        Try
            For Each row As myDataGridViewRow In Rows
                If row.PropData.Identifier = strIdentifier Then
                    ' The value cell of the matching row must be a myDataGridViewCheckBoxCell, or
                    ' the cast throws and is reported.
                    Dim myCb As myDataGridViewCheckBoxCell = CType(row.Cells(1), myDataGridViewCheckBoxCell)
                    myCb.ReadOnly = True
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Public Function CloneToLitem() As myListViewItem
        Dim saveLitem As New myListViewItem()
        Try
            ' This is the last value stored in the field. The directory is not queried again here.
            saveLitem.IsExchange = bIsExchange
            ' The field is copied directly, so the item gets Nothing when Checker was never read.
            ' A read of Checker would create a ConnChecker first.
            saveLitem.Checker = CheckCon
            saveLitem.Text = Me.Text
            saveLitem.ImageKey = Me.ImageKey
            saveLitem.CachedValue = Me.CachedValue
            saveLitem.AdsPath = Me.AdsPath
            saveLitem.CachedAdsPath = Me.AdsPath
            saveLitem.ObjCategory = Me.ObjCategory
            saveLitem.IsRenamed = Me.IsRenamed
            saveLitem.IsEnaDis = Me.IsEnaDis
            saveLitem.IsGenerated = Me.IsGenerated
            saveLitem.IsCreated = Me.IsCreated
            saveLitem.IsMoved = Me.IsMoved
            ' The item's IsDone flag receives this grid's IsDeleted.
            saveLitem.IsDone = Me.IsDeleted
            saveLitem.SID = Me.SID
            saveLitem.IsLocal = Me.IsLocal
            saveLitem.OldName = Me.OldName
            saveLitem.MotherAdsPath = Me.MotherAdsPath
            saveLitem.AddDomain = Me.AddDomain
            ' The same PropData instance is shared by the grid and the item, not copied.
            saveLitem.PropData = Me.PropData
            saveLitem.IsDoMailExtra = Me.IsDoMailExtra
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try

        Return saveLitem
    End Function

    ''' <summary>
    ''' Unlike its siblings this has no error handler, so an exception reaches the caller.
    ''' </summary>
    Public Function RowExists(ByVal strIdentifier As String) As Boolean
        For Each aRow As myDataGridViewRow In Rows
            If aRow.PropData.Identifier = strIdentifier Then Return True
        Next
        Return False
    End Function

    Public Sub SetGridColorToDefault()
        Dim myRow As myDataGridViewRow
        Dim mycell As myDataGridViewTextBoxCell
        For Each myRow In Rows
            ' The bulk root row keeps its colours. Every cell in the other rows must be a
            ' myDataGridViewTextBoxCell, or the loop's cast throws.
            If myRow IsNot Form.FormBulk.RootRow Then
                For Each mycell In myRow.Cells
                    mycell.Style.BackColor = Color.White
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' The item is built from the directory entry at AdsPath. One subitem per row is then appended
    ''' in row order, skipping the strFrAdName row. A value cell holding Nothing becomes an empty
    ''' subitem.
    ''' </summary>
    Public Function ConvertToItem() As myListViewItem
        Dim myADentry = New ADEntry(AdsPath)
        Dim mylItem As myListViewItem = myADentry.RetItem()

        For Each myRow As myDataGridViewRow In Rows
            If myRow.PropData.Identifier <> LocalizedStrings.strFrAdName Then
                Dim mycell As DataGridViewCell = myRow.Cells(1)
                If mycell.Value Is Nothing Then
                    mycell.Value = String.Empty
                End If
                Dim mysub As mySubItem = New mySubItem(myRow.Cells(1).Value.ToString, myRow.PropData)
                mylItem.SubItems.Add(mysub)
            End If
        Next
        Return mylItem
    End Function

    Public Function ConvertToItem(ByVal strAdsPath As String) As myListViewItem
        Dim myADentry = New ADEntry(strAdsPath)
        Dim mylItem As myListViewItem = myADentry.RetItem()

        For Each myRow As myDataGridViewRow In Rows
            If myRow.PropData.Identifier <> LocalizedStrings.strFrAdName Then
                Dim mycell As DataGridViewCell = myRow.Cells(1)
                If mycell.Value Is Nothing Then
                    mycell.Value = String.Empty
                End If
                Dim mysub As mySubItem = New mySubItem(myRow.Cells(1).Value.ToString, myRow.PropData)
                mylItem.SubItems.Add(mysub)
            End If
        Next
        Return mylItem
    End Function

    ''' <summary>
    ''' Unlike ConvertToItem, no grid values are added. The item carries only what the directory
    ''' entry returns.
    ''' </summary>
    Public Function AsItem() As myListViewItem
        Return New ADEntry(AdsPath).RetItem()
    End Function
    ''' <summary>
    ''' The fastest - best version 
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectAllCells()
        intCellCount = 0
        For Each myGridRow As myDataGridViewRow In Rows
            For Each mycell As DataGridViewCell In myGridRow.Cells
                If mycell.Selected Then
                    For Each rCell As DataGridViewCell In myGridRow.Cells
                        rCell.Selected = True
                    Next
                    intCellCount += 1
                    Exit For ' a row which is somewhere selected is finished, go to next row
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Second line to be put to work, before SelectAllCells, should  something
    ''' be wrong with it.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SelectAllMyCells()
        intCellCount = 0
        For Each myGridRow As myDataGridViewRow In Rows
            DoMyDataGriviewRowCells(myGridRow)
        Next
    End Sub
    ''' <summary>
    ''' To make selected cells in a row which is somehow already selected
    ''' Meaning: A row containing a cell . . . . Makes selecting the whole row
    ''' </summary>
    ''' <param name="sGridRow"></param>
    ''' <remarks></remarks>
    Public Sub DoMyDataGriviewRowCells(ByVal sGridRow As myDataGridViewRow)
        ' Row 0 is never counted or expanded. In bulk grids row 0 gets its own column menu, built
        ' by GmouseUpBulkColumn.
        If sGridRow.Index = 0 Then Exit Sub
        Dim mycell As myDataGridViewTextBoxCell
        ' Every cell of the row must be a myDataGridViewTextBoxCell. Any other cell type throws
        ' InvalidCastException.
        For Each mycell In sGridRow.Cells
            If mycell.Selected Then
                For Each rCell As myDataGridViewTextBoxCell In sGridRow.Cells
                    rCell.Selected = True
                Next
                intCellCount += 1
                Exit For ' a row which is somewhere selected is finished, go to next row
            End If
        Next
    End Sub
    Public Sub RemoveEmptyTextBoxCellRows()
        ' The loop runs backwards so that RemoveAt does not shift rows still to be visited. It
        ' stops at 1, so row 0 is never removed.
        For n As Integer = Rows.Count - 1 To 1 Step -1
            Dim myGridRow As myDataGridViewRow = CType(Rows(n), myDataGridViewRow)
            If myGridRow.IsAllEmptyTextBoxCells Then
                Rows.RemoveAt(n)
            End If
        Next
    End Sub
    ''' <summary>
    ''' This is the right-click menu for threaded and two-list forms. The wait cursor is set first
    ''' and cleared in Finally.
    ''' </summary>
    Public Sub GmouseUp()
        Try
            Form.CurSet(True)
            myMenuHandler = New AllClickItemGeneric(Form, Me, Nothing)
            ' Only to Disguise as if the right cell is selected in 
            ' order to get all items of regardless where right click is done
            SelectAllCells()
            myMenuHandler.ClearAll()
            myMenuHandler.CatchData()
            myMenuHandler.SetMenuHandler()
            ' At most one delete entry is added. The single-row entry appears when exactly one row
            ' is selected, the multi-row entry when more than one is, and none when nothing is
            ' selected.
            Me.menuHandlerBuilder_CellSelect_Event(MenuText.strFrMenuDeleteRow, Nothing)
            MenuHandlerBuilder_RowSelected_Event(MenuText.strFrMenuDeleteRows, Nothing)
            myMenuHandler.ShowConMenuStrip()
        Catch ex As Exception
            Dim sErcod As New ErrControl(ex)
            sErcod.FormErCon()
        Finally
            Form.CurSet(False)
        End Try
    End Sub
    ''' <summary>
    ''' Both handlers run, but their row-0 tests are complementary. A hit on row 0 opens the column
    ''' menu, and any other hit, including -1 outside the rows, opens the ordinary menu.
    ''' </summary>
    Public Sub GmouseUpBulk()
        Try
            ' The Finally block resets the wait cursor even when building a menu throws.
            Form.CurSet(True)
            GmouseUpBulkColumn()
            GmouseUpBulkOrdinary()
        Catch ex As Exception
            Dim sErcod As New ErrControl(ex)
            sErcod.FormErCon()
        Finally
            Form.CurSet(False)
        End Try
    End Sub
  
    ''' <summary>
    ''' The Exchange Q is of great relevance
    ''' beware that everytime the gmouseupbulkcolumn is called
    ''' the Q is renewed for always having the newest settings for exchange
    ''' This (Q) shall not be remade in myMenuHandler.LoadConMenuStrip
    ''' due to the fact of meant changes sparked by choosing differen mailboxes
    ''' to be set invisible or visible
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub GmouseUpBulkColumn()
        ' MousePosition is in screen coordinates, so it is converted to grid coordinates before
        ' the hit test. The hit test uses the pointer's current position, not the event arguments.
        cPt = PointToClient(New Point(CType(MousePosition, Size)))
        HTestInfo = HitTest(cPt.X, cPt.Y)
        If HTestInfo.RowIndex <> 0 Then Exit Sub
        IntColumnNumber = HTestInfo.ColumnIndex
        myMenuHandler = New AllClickItemGeneric(Form, Me, New myListViewItem(String.Empty, String.Empty, StringTableTwo.Message78, Nothing))
        myMenuHandler.ClearAll()
        myMenuHandler.CatchData()
        myMenuHandler.AddToFrLItems()
        myMenuHandler.SetMenuHandler()
        ' LoadConMenuStrip runs only on the column path, so each right click on row 0 rebuilds the
        ' strip.
        myMenuHandler.LoadConMenuStrip()
        myMenuHandler.ShowConMenuStrip()

    End Sub
    Public Sub GmouseUpBulkOrdinary()
        cPt = PointToClient(New Point(CType(MousePosition, Size)))
        HTestInfo = HitTest(cPt.X, cPt.Y)

        If HTestInfo.RowIndex = 0 Then Exit Sub
        IntColumnNumber = HTestInfo.ColumnIndex
        ' the multiselectability was veeery difficult to deal with. Solution in here
        myMenuHandler = New AllClickItemGeneric(Form, Me, Nothing)
        ' Only to Disguise as if the right cell is selected in 
        ' order to get all items of regardless where right click is done
        SelectAllMyCells()
        myMenuHandler.ClearAll()
        myMenuHandler.CatchData()
        myMenuHandler.SetMenuHandler()
        Me.menuHandlerBuilder_CellSelect_Event(MenuText.strFrMenuDeleteRow, Nothing)
        MenuHandlerBuilder_RowSelected_Event(MenuText.strFrMenuDeleteRows, Nothing)
        myMenuHandler.ShowConMenuStrip()
    End Sub
    Private Sub menuHandlerBuilder_CellSelect_Event(strText As String, imgImage As Image)
        If intCellCount <> 1 Then Exit Sub
        myMenuHandler.AddItem(strText, imgImage)
    End Sub
    Private Sub MenuHandlerBuilder_RowSelected_Event(strText As String, imgImage As Image)
        If intCellCount <= 1 Then Exit Sub
        myMenuHandler.AddItem(strText, imgImage)
    End Sub
    Private Sub DefaultLoad()
        Try
            Me.Font = New Font(FontNames.ListFont, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToOrderColumns = True
            BackgroundColor = SystemColors.ControlLightLight

            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            
            MultiSelect = False
            RowHeadersVisible = False
            SelectionMode = DataGridViewSelectionMode.CellSelect
            BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D

            ' Needed for the access column to work
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            ' Grids without a form type, or of any type other than the three security kinds, keep
            ' the base styling above.
            If CFormType Is Nothing Then Exit Sub
            If CFormType.IsAdSecurity = False And _
                CFormType.IsFsSecurity = False And _
                CFormType.IsSharePermissions = False Then Exit Sub
            Dim aCellStyle As New DataGridViewCellStyle(Me.DefaultCellStyle) With {.Font = Me.Font}

            ' Selection colours equal the normal colours, so security grids show no selection
            ' highlight.
            aCellStyle.SelectionBackColor = Color.White
            aCellStyle.SelectionForeColor = Color.Black
            Me.DefaultCellStyle = aCellStyle
            AllowUserToResizeRows = False
            AllowUserToResizeColumns = False
            AllowUserToOrderColumns = False
            AllowDrop = False
            GridColor = Color.White
            ScrollBars = ScrollBars.Vertical

        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Private Sub myDataGridView_CellClick(ByVal a As Object, _
                                                ByVal b As DataGridViewCellEventArgs) _
                                            Handles Me.CellClick
        ' Clicks on the column header row carry RowIndex -1 and are ignored.
        If b.RowIndex = -1 Then Exit Sub

        If Form Is Nothing Then Exit Sub
        Form.CurSet(True)

        ' Order matters. Shut-down and desktop-message forms are tested before the general
        ' threaded case, because such forms can also report IsThreaded.
        If Form.FormType.IsShut Then
            Form.FormComputerShut.GridReact(b)

        ElseIf Form.FormType.TypeIsThreadedAndSendDesktopMessage Then
            Form.FormSendDesktopMessage.GridReact(b)

        ElseIf Form.FormType.IsThreaded Or Form.FormType.IsTwoLists Then
            Helpers.GridHelpers.GridBeginEdit(Me, b)

        ElseIf Form.FormType.IsBulk Then
            Form.FormBulk.EditCell(b)

        ElseIf Form.FormType.IsAdSecurity Then
            Form.FormAdSecurity.GridReact(Form)

        ElseIf Form.FormType.IsFsSecurity Then
            Form.FormFsSecurity.GridReact(Form)

        Else
            Helpers.GridHelpers.GridReact(Me, b)

        End If

        Form.CurSet(False)

    End Sub

    Private Sub myDataGridView_CellValueChanged(
                    ByVal a As Object,
                    ByVal b As DataGridViewCellEventArgs) _
                Handles Me.CellValueChanged

        Try
            ' This could be triggered by anything
            ' if the premise is that what needs to be 
            ' caught would actually store in this value,
            ' only one at a time
            If RollbackFlags.isPreventDoubleForVMC Then Exit Sub
            If Form Is Nothing Then Exit Sub
            ' Auto-fill runs only on property-style forms. Security, share, shut-down and bulk
            ' grids manage their own cells.
            If Form.FormType.IsAdSecurity Then Exit Sub
            If Form.FormType.IsFsSecurity Then Exit Sub
            If Form.FormType.IsSharePermissions Then Exit Sub
            If Form.FormType.IsShut Then Exit Sub
            If Form.FormType.IsBulk Then Exit Sub
            If myCurrentRow() Is Nothing Then Exit Sub
            If myCurrentRow().PropData Is Nothing Then Exit Sub

            ' Column 1 holds the values. Changes in column 0 never trigger auto-fill.
            If b.ColumnIndex = 1 Then
                ' Check if the changed value is HomeDirectory
                ' - this is some violation of consistency of programmstructure
                ' In reality no identification is needed but since every property
                ' is made availible to be bulkchanged in the Rows collection,
                ' the rows collection of the concerned frmProperties 
                ' objectform is made availible to loop for the identifications needed

                If myCurrentRow.PropData.Identifier = LocalizedStrings.strFrHomeDirectory Then

                    ' When the home directory starts with StringResources2.UncPrefix, the home
                    ' drive is unlocked and set to the default letter. In every other case,
                    ' including an empty directory, the drive is cleared and locked.
                    If Me.GetValue(LocalizedStrings.strFrHomeDirectory).StartsWith(StringResources2.UncPrefix) Then
                        ' What homedir should get:
                        ' homedir = \\fsname\samaccountname$
                        Me.SetReadOnly(LocalizedStrings.strFrHomeDrive, False)
                        Me.SetValue(LocalizedStrings.strFrHomeDrive, HomeDriveLetters.strHomeDrive)

                    ElseIf Me.GetValue(LocalizedStrings.strFrHomeDirectory) = String.Empty Then
                        Me.SetValue(LocalizedStrings.strFrHomeDrive, String.Empty)
                        Me.SetReadOnly(LocalizedStrings.strFrHomeDrive, True)
                    Else

                        Me.SetValue(LocalizedStrings.strFrHomeDrive, String.Empty)
                        Me.SetReadOnly(LocalizedStrings.strFrHomeDrive, True)
                    End If

                ElseIf myCurrentRow.PropData.Identifier = LocalizedStrings.strFrHomeDrive Then
                    ' While the directory still has that prefix, the drive may be changed but not
                    ' left blank. A blank drive is refilled with the default.
                    If Me.GetValue(LocalizedStrings.strFrHomeDirectory).StartsWith(StringResources2.UncPrefix) Then
                        If Me.GetValue(LocalizedStrings.strFrHomeDrive) = String.Empty Then
                            Me.SetValue(LocalizedStrings.strFrHomeDrive, HomeDriveLetters.strHomeDrive)
                        End If
                    End If

                ElseIf myCurrentRow.PropData.Identifier = LocalizedStrings.strFrAdName Then
                    ' This was a security concern, now trying to the best
                    ' of its ability to write a code that provides the same assurance
                    ' in the codes as the regular GUI DS does

                    If Me.ObjCategory = StringTableTwo.Message02 _
                        Or Me.ObjCategory = StringTableTwo.Message03 _
                        Or Me.ObjCategory = StringTableTwo.Message04 Then

                        For Each myArow As myDataGridViewRow In Rows
                            If myArow.PropData.Identifier = LocalizedStrings.strFrSamAccountName Then
                                If Me.myCurrentRow.Cells(1).Value Is Nothing Then Me.myCurrentRow.Cells(1).Value = String.Empty
                                If myArow.Cells(1).Value Is Nothing Then myArow.Cells(1).Value = String.Empty
                                ' If name is same then no need to auto-change
                                If Me.myCurrentRow.Cells(1).Value.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) = myArow.Cells(1).Value.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                                    Exit For
                                End If
                                If Me.ObjCategory = StringTableTwo.Message04 Then
                                    ' For the Message04 category the account name is the name
                                    ' upper-cased, followed by Separators.strADDOLLARtag. For
                                    ' example, "web01" becomes "WEB01" plus the tag.
                                    myArow.Cells(1).Value = Me.myCurrentRow.Cells(1).Value.ToString.ToUpper(Globalization.CultureInfo.CurrentCulture) & Separators.strADDOLLARtag
                                Else
                                    myArow.Cells(1).Value = Me.myCurrentRow.Cells(1).Value
                                End If
                                Exit For
                            End If
                        Next
                    End If

                ElseIf myCurrentRow.PropData.Identifier = LocalizedStrings.strFrInitials Or _
                    myCurrentRow.PropData.Identifier = LocalizedStrings.strFrLastname Then
                    Dim strSurname As String = String.Empty
                    Dim strInitials As String = String.Empty

                    If Me.myCurrentRow.Cells(1).Value Is Nothing Then Me.myCurrentRow.Cells(1).Value = String.Empty
                    For Each myArow As myDataGridViewRow In Me.Rows
                        If myArow.PropData.Identifier = LocalizedStrings.strFrInitials Then
                            If myArow.Cells(1).Value Is Nothing Then myArow.Cells(1).Value = String.Empty
                            strInitials = myArow.Cells(1).Value.ToString
                        End If
                        If myArow.PropData.Identifier = LocalizedStrings.strFrLastname Then
                            If myArow.Cells(1).Value Is Nothing Then myArow.Cells(1).Value = String.Empty
                            strSurname = myArow.Cells(1).Value.ToString
                        End If
                    Next
                    For Each myArow As myDataGridViewRow In Me.Rows
                        If myArow.PropData.Identifier = LocalizedStrings.strFrDisplayName Then
                            ' The display name is rebuilt from surname, StringResources2.CommaSpace
                            ' and initials on every change to either field. Any hand edit of the
                            ' display name is overwritten. For example, surname "Smith" and
                            ' initials "J" give "Smith", then the separator, then "J".
                            myArow.Cells(1).Value = strSurname & StringResources2.CommaSpace & strInitials
                            Exit For
                        End If
                    Next
                ElseIf Me.myCurrentRow.PropData.Identifier = LocalizedStrings.strFrManagedBy Then
                    ' "Managed By" information has a bunch of different cases due
                    ' to its relationship with frmProperties box tab Managed By:
                    ' If managed by is empty then no check box then is also allowed,
                    ' this is less strict than what frmProperties workings demands
                    Dim strManagedValue As String = String.Empty
                    If Me.myCurrentRow.Cells(1).Value IsNot Nothing Then
                        strManagedValue = Me.myCurrentRow.Cells(1).Value.ToString
                    End If
                    For Each myArow As myDataGridViewRow In Me.Rows

                        If myArow.PropData.Identifier = LocalizedStrings.strFrManagerCanUpdate Then
                            ' With no manager, the manager-can-update box is cleared and locked.
                            ' Setting a manager only unlocks it and leaves its value unchanged.
                            If strManagedValue = String.Empty Then
                                myArow.Cells(1).ReadOnly = True
                                ' The cast throws if this row's value cell is not a checkbox cell.
                                ' The outer Catch reports the exception.
                                CType(myArow.Cells(1), myDataGridViewCheckBoxCell).Value = False
                                Exit For
                            Else
                                myArow.Cells(1).ReadOnly = False
                                Exit For
                            End If
                        End If
                    Next

                End If

            End If
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

    Private Sub myDataGridView_CellMouseUp(ByVal a As Object, _
                                                        ByVal b As DataGridViewCellMouseEventArgs) _
                                    Handles Me.CellMouseUp
        If Form Is Nothing Then Exit Sub
        If b.Button <> MouseButtons.Right Then Exit Sub

        If Form.FormType.IsBulk Then
            GmouseUpBulk()

        ElseIf Form.FormType.IsThreaded Or Form.FormType.IsTwoLists Then
            ' Shut-down and desktop-message forms get no context menu.
            If Form.FormType.IsShut Or Form.FormType.TypeIsThreadedAndSendDesktopMessage Then Exit Sub
            GmouseUp()
        End If

    End Sub

    Private Sub MouseUpClick(ByVal sender As Object, _
                                ByVal e As DataGridViewCellMouseEventArgs) _
                            Handles Me.CellMouseDoubleClick

        If Form Is Nothing Then Exit Sub

        If Form.FormType.IsThreaded Or Form.FormType.IsTwoLists Then
            ' On threaded and two-list forms a double click selects the whole row. Header double
            ' clicks are ignored.
            If e.RowIndex > -1 Then
                For Each myCell As DataGridViewCell In Rows(e.RowIndex).Cells
                    myCell.Selected = True
                Next
            End If

        ElseIf Form.FormType.IsAdSecurity Then
            Form.FormAdSecurity.GridReact(Form)

        ElseIf Form.FormType.IsFsSecurity Then
            Form.FormFsSecurity.GridReact(Form)

        End If

    End Sub

    Private Sub myGridMinSize_Resize(ByVal sender As Object, _
                           ByVal e As EventArgs) Handles Me.Resize
        ' Form is Nothing until the grid is parented, so resizes before then do nothing. After
        ' that, columns 0 and 1 must exist.
        If Form Is Nothing Then Exit Sub
        If Form.FormType.IsProperties Or Form.FormType.IsExchange Then
            If Me.VerticalScrollBar.Visible Then
                ' Column 1 takes the remaining width, less the scrollbar and a 5-pixel margin. For
                ' example, 400 − 150 − 17 − 5 = 228.
                Columns(1).Width = Me.Width - Columns(0).Width - VerticalScrollBar.Width - 5
            Else
                Columns(1).Width = Me.Width - Columns(0).Width - 5
            End If
        End If
    End Sub

    Private Sub myDataGridView_CellFormatting(ByVal sender As Object, ByVal e As DataGridViewCellFormattingEventArgs) Handles Me.CellFormatting
        If Form Is Nothing Then Exit Sub
        If Not Form.FormType.IsBulk Then Exit Sub
        ' Once the bulk test has run, every formatted non-header cell gets a tooltip naming its row index.
        If Form.FormBulk.myInfo.IsTestHasRun AndAlso e.RowIndex >= 0 Then
            With Rows(e.RowIndex).Cells(e.ColumnIndex)
                .ToolTipText = MenuText.strFrMenusRowToolTipText(e.RowIndex.ToString)
            End With
        End If
        ' Only row 0 is passed on to ChangeColumn.
        If e.RowIndex <> 0 Then Exit Sub
        Form.FormBulk.ChangeColumn(e)
    End Sub

    Private Sub myDataGridView_CellMouseLeave(ByVal a As Object, ByVal b As DataGridViewCellEventArgs) Handles Me.CellMouseLeave
        If Form Is Nothing Then Exit Sub
        If Not Form.FormType.IsBulk Then Exit Sub
        Form.FormBulk.CellMouseLeave(b)
    End Sub

    ''' <summary>
    ''' This sliter is so smart to make the mouse wait symbol last
    ''' even after an event or function has ended, thus needs 
    ''' to be set right sometimes: Am so used to just relying on 
    ''' Form.CurSet(able + disable) - functionality that I forget 
    ''' some views could be gridviews calling for the mouse wait symbol,
    ''' and here  is the "missed corner" for those constellations
    ''' </summary>
    ''' <param name="a"></param>
    ''' <param name="b"></param>
    ''' <remarks></remarks>
    Private Sub myDataGridView_MouseEnter(a As Object, b As EventArgs) Handles Me.MouseEnter
        Try
            If Form Is Nothing Then Exit Sub
            If Not Form.FormType.IsCursorWaitGrid Then Exit Sub
            ' The cursor is synced with the form's wait state on entry, because a wait cursor set
            ' elsewhere can outlast the operation that set it.
            If Form.IsWait Then
                Me.Cursor = Cursors.WaitCursor
            Else
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub

   
    Private Sub myDataGridView_MouseLeave(a As Object, b As EventArgs) Handles Me.MouseLeave
        Try
            If Form Is Nothing Then Exit Sub
            If Not Form.FormType.IsCursorWaitGrid Then Exit Sub
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim sErcod As ErrControl = New ErrControl(ex)
            sErcod.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The form is found lazily through FindForm and cached. Before the grid is placed on a form
    ''' this returns Nothing and is retried on the next read. The cast throws if the hosting form is
    ''' not a FormSecond.
    ''' </summary>
    Public Property Form() As FormSecond
        Get
            If myForm Is Nothing Then myForm = CType(Me.FindForm, FormSecond)
            Return myForm
        End Get
        Set(ByVal value As FormSecond)
            ' Assigning Nothing does not clear the cache. It falls back to whatever form currently
            ' hosts the grid.
            If value Is Nothing Then value = CType(Me.FindForm, FormSecond)
            myForm = value
        End Set
    End Property

    Public Property AdsPath() As String
        Get
            ' These getters turn Nothing into an empty string, so callers never receive Nothing
            ' from them.
            If strAdsPath Is Nothing Then strAdsPath = String.Empty
            Return strAdsPath
        End Get
        Set(ByVal value As String)
            strAdsPath = value
        End Set
    End Property

    Public Property CachedValue() As String
        Get
            If strCachedValue Is Nothing Then strCachedValue = String.Empty
            Return strCachedValue
        End Get
        Set(ByVal value As String)
            strCachedValue = value
        End Set
    End Property
    Public Property OldName() As String
        Get
            If strOldName Is Nothing Then strOldName = String.Empty
            Return strOldName
        End Get
        Set(ByVal value As String)
            strOldName = value
        End Set
    End Property
    Public Property ObjCategory() As String
        Get
            If strObjCategory Is Nothing Then strObjCategory = String.Empty
            Return strObjCategory
        End Get
        Set(ByVal value As String)
            strObjCategory = value
        End Set
    End Property
    Public Property CFormType() As BuildType
        Get
            Return objFormType
        End Get
        Set(ByVal value As BuildType)
            objFormType = value
        End Set
    End Property
    Public Property ImageKey() As String
        Get
            If strImageKey Is Nothing Then strImageKey = String.Empty
            Return strImageKey
        End Get
        Set(ByVal value As String)
            strImageKey = value
        End Set
    End Property
    Public Property MotherAdsPath() As String
        Get
            If strMotherAdsPath Is Nothing Then strMotherAdsPath = String.Empty
            Return strMotherAdsPath
        End Get
        Set(ByVal value As String)
            strMotherAdsPath = value
        End Set
    End Property
    Public Property SID() As String
        Get
            If strSID Is Nothing Then strSID = String.Empty
            Return strSID
        End Get
        Set(ByVal value As String)
            strSID = value
        End Set
    End Property
    ''' <summary>
    ''' Every read queries the directory at AdsPath and overwrites the field, so a value given to
    ''' the setter holds only until the next read. CloneToLitem copies the field, not this getter.
    ''' </summary>
    Public Property IsExchange() As Boolean
        Get
            Dim myADentry = New ADEntry(AdsPath)
            bIsExchange = myADentry.RetExchange()
            Return bIsExchange
        End Get
        Set(ByVal value As Boolean)
            bIsExchange = value
        End Set
    End Property
    Public Property Checker() As ConnChecker
        Get
            ' Created on first read and reused after that.
            If CheckCon Is Nothing Then
                CheckCon = New ConnChecker(Me)
            End If
            Return CheckCon
        End Get
        Set(ByVal value As ConnChecker)
            CheckCon = value
        End Set
    End Property
    Protected Overrides Function ProcessDialogKey _
        (ByVal sKeyData As Keys) As Boolean

        ' Masking with Keys.KeyCode drops the modifier bits, so Shift+Tab and Ctrl+Enter also take
        ' this branch.
        Select Case sKeyData And Keys.KeyCode
            Case Keys.Enter, Keys.Tab
                ' If enter or tab is depressed then commit current edit value 
                ' like pressing the copy button depending on the circumstances
                ' This shall catch the last  ***double entered***-field
                ' inserted data , thus only of service when entering 
                CommitEdit(DataGridViewDataErrorContexts.Commit)
                EndEdit()
                ' Validating and validated shall be called when enter is pressed
                ' But they are probably not  called due to the new modifications
                ' Thereby calling this
                If CurrentCell IsNot Nothing Then
                    OnRowValidating(New DataGridViewCellCancelEventArgs(CurrentCell.ColumnIndex, CurrentCell.RowIndex))
                    OnRowValidated(New DataGridViewCellEventArgs(CurrentCell.ColumnIndex, CurrentCell.RowIndex))
                End If
        End Select

        ' The base ProcessDialogKey is never called, so DataGridView's own handling of every
        ' dialog key is skipped. Returning False reports the key as unprocessed.
        Return False
    End Function
End Class
End Namespace

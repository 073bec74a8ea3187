' Extends the WinForms ListView so that it works with its owning FormSecond. The constructors size
' or dock the control by form type, then run gmTriggerloadDefaultColumns, which copies category
' flags from the form type, builds the columns, adjusts sorting and renaming, and registers the
' list in ListCaches.Cache5. Mouse, keyboard, label-edit and drag events pass the selected items
' through the shared list ListCaches.Cache3 to menu, rename, property and drag-drop helpers.
' Several handlers read Cache3.Item(0), so some earlier step must have filled Cache3 before they
' run. Clone, Expand and SaveToBitmap work together to save a picture of the list.
Imports System.Globalization
Imports Localization

Namespace AducPlus
''' <summary>
''' Items and column headers are cast to myListViewItem and myListViewColumnHeader throughout, so
''' only those types should be added to the Items and Columns collections.
''' </summary>
Public Class myListView : Inherits ListView
#Region " Fields "

    ''' <summary>
    ''' Created with this instance as its argument when the field initializers run, which is before
    ''' any constructor body below sets the form or the name.
    ''' </summary>
    Public ControlBuilder As New BuildControl(Me)

    ''' <summary>
    ''' A new instance is built on each right-click in LMouseUp, and the private menu helpers called
    ''' during that same call use it.
    ''' </summary>
    Private mlsThisAllClickItem As AllClickItemGeneric
    ''' <summary>
    ''' Holds the item under the mouse at the last right-click, as set by CloneToLitem. When it is
    ''' Nothing the click landed on empty space, and gmDisablePane then builds the pane menu instead
    ''' of the item menu.
    ''' </summary>
    Private mlsThisLViewItem As myListViewItem
    ''' <summary>
    ''' Holds the mouse position in client coordinates, converted from the screen position in
    ''' CloneToLitem.
    ''' </summary>
    Private mlsThisMosePoint As Point
    ''' <summary>
    ''' Backing field for the Form property. The getter fills it lazily from FindForm.
    ''' </summary>
    Private mlsThisForm As FormSecond

    ''' <summary>
    ''' Backing field for AdsPath. Each constructor sets it to String.Empty.
    ''' </summary>
    Private mlsThisAdsPath As String
    ''' <summary>
    ''' Backing fields for IsListView1 to IsListView3. Once a getter sets one of them True because
    ''' the name matched, it stays True.
    ''' </summary>
    Private mblnThisIsListview1 As Boolean
    Private mblnThisIsListview2 As Boolean
    Private mblnThisIsListview3 As Boolean

    ' default Properties columns that get loaded in the listview
    ' namely new property DefaultColumnCount
    Public ThreadNumber As Integer
    Public IsShowColumnsDefault As Boolean = True
    Public PropsRetrievalStart As Integer = 1
    ''' <summary>
    ''' ClearColumns keeps every column whose index is below this value. With the value 1, column 0
    ''' is never removed.
    ''' </summary>
    Public DefaultColumnCount As Integer = 1

    ''' <summary>
    ''' These are copied from Me.Form.FormType in gmCalledFormInitialize. They decide LabelEdit and
    ''' whether the list is registered in ListCaches.Cache5.
    ''' </summary>
    Public IsAd As Boolean
    Public IsEvent As Boolean
    Public IsWmi As Boolean
    Public IsSam As Boolean
    Public IsFolder As Boolean
    Public IsSecurity As Boolean

    ''' <summary>
    ''' When this is False, gmCalledFormCheckListviewSort turns sorting off.
    ''' </summary>
    Public IsSorting As Boolean

    ''' <summary>
    ''' Scratch value that HasTimelyProp recomputes on every read.
    ''' </summary>
    Private mblnThisHasTimelyProp As Boolean
#End Region

#Region " Constructors and Initialize "

    ''' <summary>
    ''' Parameterless constructor, also used by Clone. It assigns no form and loads no default
    ''' columns, so the Form property later resolves through FindForm.
    ''' </summary>
    Sub New()

        MyBase.New()
        mlsThisAdsPath = String.Empty
        Me.Dock = DockStyle.Fill
        gmLViewInitialize()

    End Sub

    ''' <summary>
    ''' Builds the main list of a form. The name it assigns makes IsListView1 return True, and the
    ''' form type chooses the layout.
    ''' </summary>
    Sub New(ByVal sForm As FormSecond)

        MyBase.New()

        Try
            ' Set first because every branch below reads Me.Form.FormType. The setter falls back
            ' to FindForm only when it is given Nothing.
            Me.Form = sForm
            mlsThisAdsPath = String.Empty

            ' this is critical for the identifier of the form to send messages to
            Me.Name = LabelStrings.LabelText066

            ' The Aduc tool gets a larger fixed size, placed 25 pixels down, and is anchored on
            ' all four sides so it grows with the form.
            If Me.Form.FormType.TypeIsToolAduc Then
                Me.Location = New Point(0, 25)
                Me.Size = New Size(602, 624)
                Me.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom _
                Or AnchorStyles.Left Or AnchorStyles.Right

            ElseIf Me.Form.FormType.TypeIsToolAdBulk _
            Or Me.Form.FormType.TypeIsToolCurrentUser _
            Or Me.Form.FormType.TypeIsToolScan _
            Or Me.Form.FormType.TypeIsToolHelpDesk _
            Or Me.Form.FormType.TypeIsToolPrint Then

                ' These tool forms share the smaller 395 by 345 size, with the same offset and
                ' anchoring as the branch above.
                Me.Location = New Point(0, 25)
                Me.Size = New Size(395, 345)
                Me.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom _
                Or AnchorStyles.Left Or AnchorStyles.Right

            ElseIf (Me.Form.FormType.IsAdSecurity Or Me.Form.FormType.IsFsSecurity) _
            AndAlso (Me.Form.FormType.TypeIsSecurityAndCopyObjectToObject _
                Or Me.Form.FormType.TypeIsSecurityAndCopyRuleToObject _
                Or Me.Form.FormType.TypeIsProfileAndCreateFromTreeview) Then

                ' This branch needs both an AD or file-system security form and one of the three
                ' copy or profile sub-types. Otherwise the list falls through to Fill docking.
                Me.Location = New Point(0, 25)
                Me.Size = New Size(395, 345)
                Me.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom _
                Or AnchorStyles.Left Or AnchorStyles.Right

            Else
                ' Every other form type fills its container.
                Me.Dock = DockStyle.Fill
            End If

            ' starts the listview
            gmLViewInitialize()

            ' triggers the loading of the columns defined for the listview
            gmTriggerloadDefaultColumns()

        Catch ex As Exception
            ' Errors are reported through ErrControl rather than rethrown, so a failure part way
            ' through still leaves a usable control, with only some of the setup done.
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Here the caller supplies the name, and IsListView1 to IsListView3 compare against it, so the
    ''' name decides which role the list plays.
    ''' </summary>
    Sub New(ByVal sForm As FormSecond, ByVal strName As String)

        MyBase.New()

        Try
            Me.Form = sForm
            mlsThisAdsPath = String.Empty
            Me.Name = strName
            Me.Dock = DockStyle.Fill

            ' starts the listview
            gmLViewInitialize()

            ' triggers the loading of the columns defined for the listview
            gmTriggerloadDefaultColumns()

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Shared setup for all constructors: details view, full-row select, reorderable columns, drop
    ''' and label editing on. gmCalledFormCheckCursorReadOnlyAndHasOpenManager may later turn
    ''' LabelEdit off again.
    ''' </summary>
    Private Sub gmLViewInitialize()

        Me.FullRowSelect = True
        Me.View = View.Details
        Me.AllowColumnReorder = True
        Me.AllowDrop = True
        Me.LabelEdit = True
        ' Ascending by default. gmCalledFormCheckListviewSort sets None when IsSorting is False,
        ' and gmSort_ColumnClick toggles between Ascending and Descending.
        Me.Sorting = SortOrder.Ascending
        Me.UseCompatibleStateImageBehavior = False

        ' don't remove double buff, it solves invalid procedure call or argument in systemevents (states need to run for image)
        Me.SmallImageList = Form1.ImageList1
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint, True)

        ' 8.25-point regular font, with the character set byte given as 0.
        Me.Font = New Font(FontNames.ListFont, 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Compares GetValue(strIdentifier) of the given item with the same value on every row. It
    ''' returns True on the first exact match, including the item itself when it is already in the
    ''' list. When nothing matches, the Boolean default False is returned.
    ''' </summary>
    Public Function ContainsItem(ByVal slItem As myListViewItem, ByVal strIdentifier As String) As Boolean

        Dim strItemValue As String = slItem.GetValue(strIdentifier)

        For Each itm As myListViewItem In Me.Items()
            Dim strValue As String = itm.GetValue(strIdentifier)
            If strItemValue = strValue Then
                Return True
            End If
        Next

    End Function
    ''' <summary>
    ''' Only the first column whose PropData.Identifier equals strIdentifier is changed. Both its
    ''' PropData and its header text become the replacement identifier, so later identifier lookups
    ''' find it under the new name.
    ''' </summary>
    Public Sub ChangeReplacePropData(ByVal strIdentifier As String, ByVal strReplaceIdentifier As String)
        Try
            ' changing an addprop on a column added by a removeprop's replacement identifier
            For Each ch As myListViewColumnHeader In Me.Columns()
                If ch.PropData.Identifier = strIdentifier Then
                    ch.PropData = New AddProp(strReplaceIdentifier)
                    ch.Text = strReplaceIdentifier
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Finds the first column whose identifier is strFrAdName and leaves at once if there is none.
    ''' Only the header Text is changed and PropData keeps strFrAdName, so ColumnExists and the
    ''' other identifier lookups still find this column.
    ''' </summary>
    Public Sub ChangeAdNameColumn()
        Try
            ' xp does not include display name
            ' vista and above do not use displayname as rdn

            ' have to cycle the column collection and find column ad name
            ' have to cycle the items to see if any of them are ou and then set column to 
            ' display name
            Dim chADName As myListViewColumnHeader = Nothing
            Dim fnd As Boolean = False

            For Each ch As myListViewColumnHeader In Me.Columns
                If ch.PropData.Identifier = LocalizedStrings.strFrAdName Then
                    chADName = ch
                    Exit For
                End If
            Next

            If chADName Is Nothing Then
                Exit Sub
            End If

            ' The item order decides the header. The first item whose category matches
            ' StringTableTwo.Message07 or Message22 picks the header text, and later items are not
            ' looked at.
            fnd = False
            For Each itm As myListViewItem In Me.Items
                If itm.ObjCategory = StringTableTwo.Message07 Then
                    chADName.Text = New AddProp(LocalizedStrings.strFrAdNameorReadableName).Identifier
                    fnd = True
                    Exit For
                ElseIf itm.ObjCategory = StringTableTwo.Message22 Then
                    chADName.Text = New AddProp(LocalizedStrings.strFrAdNameorDisplayName).Identifier
                    fnd = True
                    Exit For
                End If
            Next

            If Not fnd Then
                ' No item matched either category, so the header returns to strFrAdName, which
                ' undoes an earlier call that renamed it.
                chADName.Text = LocalizedStrings.strFrAdName
            End If

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Renames the header of the strFrAdName column to the identifier built from strFrSamName.
    ''' PropData is untouched, so identifier lookups still see strFrAdName.
    ''' </summary>
    Public Sub ChangeToNameColumn()

        Try
            For Each ch As myListViewColumnHeader In Me.Columns()
                If ch.PropData.Identifier = LocalizedStrings.strFrAdName Then
                    ch.Text = New AddProp(LocalizedStrings.strFrSamName).Identifier
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub
    Public Sub LoadRootForm()
        ' loads the default columns from the ad column setting
        ' this sub is specifically for the root form of aduc is loaded
        Try

            ' Clearing first means the columns come only from the setting. Calling this twice does
            ' not duplicate them.
            Me.Columns.Clear()

            ' Each piece of the setting, split by Separators.SplitDelimiter, becomes one column in
            ' order. For example, three names in the setting give columns 0, 1 and 2.
            Dim strArr As String() = Split(Helpers.AppHelper.SettingAdColumns, Separators.SplitDelimiter)
            For icol As Integer = 0 To strArr.Length - 1
                Me.Columns.Add(New myListViewColumnHeader(New AddProp(strArr(icol).ToString).FromPropName))
            Next

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the first entry of SelectedItems, or Nothing when no row is selected.
    ''' </summary>
    Public Function SelectedItem() As myListViewItem
        Dim litemRet As myListViewItem = Nothing

        Try
            For Each itm As myListViewItem In Me.SelectedItems()
                litemRet = itm
                Exit For
            Next
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

        Return litemRet
    End Function
    ''' <summary>
    ''' Same as SelectedItem, but returns a copy made by Clone, so changes to the result do not
    ''' touch the row in the list.
    ''' </summary>
    Public Function CloneSelectedItem() As myListViewItem
        Dim litemRet As myListViewItem = Nothing

        Try
            For Each itm As myListViewItem In Me.SelectedItems()
                litemRet = CType(itm.Clone(), myListViewItem)
                Exit For
            Next
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

        Return litemRet
    End Function
    ''' <summary>
    ''' When nothing is selected the Integer default 0 is returned, which is the same value the
    ''' first row gives.
    ''' </summary>
    Public Function SelectedItemIndex() As Integer
        Dim intRet As Integer

        Try
            For Each itm As myListViewItem In Me.SelectedItems()
                intRet = itm.Index
                Exit For
            Next
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

        Return intRet
    End Function
    ''' <summary>
    ''' Builds a detached copy for drawing. It uses the parameterless constructor, so it has no form
    ''' and no default columns, and only the columns and items copied below.
    ''' </summary>
    Public Function Clone() As myListView
        Dim lvRet As New myListView

        ' helpdesk does sort on columnclick event on the reused original listview 
        ' and sort the clone blank because of the listviewitemsorter active
        ' now the listview and items arrays are basically the same and expanded
        ' we do not care about the sorter
        Try
            ' set listviewsorter to nothing so listview can begin update and BeginupdateListview works on large amount of items
            lvRet.ListViewItemSorter = Nothing

            ' Paired with EndUpdate in the Finally block, so the copy is redrawn even if copying
            ' fails.
            lvRet.BeginUpdate()

            ' dont want this sorting either because it is done by default and triggers sort event too
            lvRet.Sorting = SortOrder.None

            ' need to size the clone because the sub finds the height of original and resizes it
            lvRet.Size = Me.Size

            For Each clch As myListViewColumnHeader In Me.Columns
                ' Each column gets a new header object that carries the same PropData and width.
                lvRet.Columns.Add(New myListViewColumnHeader(clch.PropData, clch.Width))
            Next

            For Each itm As myListViewItem In Me.Items
                ' A ListViewItem can belong to only one ListView at a time, so each row is copied
                ' with CloneNoStrip before it is added.
                lvRet.Items.Add(itm.CloneNoStrip)
            Next


        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            lvRet.EndUpdate()
        End Try

        Return lvRet

    End Function
    ''' <summary>
    ''' Resizes the list so that every row and column fits. Width is 3 plus the sum of the column
    ''' widths, and height is 60 plus the sum of the row heights. For example, columns of 100 and
    ''' 150 pixels and ten rows of 17 pixels give 253 by 230.
    ''' </summary>
    Public Sub Expand()

        Try
            ' would never run into this procedure running events
            Me.ListViewItemSorter = Nothing

            Me.BeginUpdate()
            Me.Width = 3
            Me.Height = 60

            For Each itm As myListViewItem In Me.Items()
                Me.Height += itm.Bounds.Height
            Next
            For Each clch As myListViewColumnHeader In Me.Columns
                Me.Width += clch.Width
            Next

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            Me.EndUpdate()
        End Try
    End Sub
    ''' <summary>
    ''' Works on a clone so the visible list keeps its size and order. With sBoolSaveAsIs False, the
    ''' clone is first expanded to show every row and column.
    ''' </summary>
    Public Sub SaveToBitmap(ByVal sAskingform As FormSecond, ByVal sBoolSaveAsIs As Boolean)

        Try
            Dim bmpRet As Bitmap = Nothing
            Dim lvAsIs As myListView = Nothing

            Try
                lvAsIs = Me.Clone

                If Not sBoolSaveAsIs Then
                    lvAsIs.Expand()
                End If

                ' The bitmap matches the clone's size, so DrawToBitmap captures the whole control
                ' from its top-left corner.
                bmpRet = New Bitmap(lvAsIs.Width, lvAsIs.Height)
                lvAsIs.DrawToBitmap(bmpRet, New Rectangle(New Point(0, 0), lvAsIs.Size))

                Using sfdmyListView As New SaveFileDialog
                With sfdmyListView
                    .Filter = ExtraStringResources.Value001
                    .FilterIndex = 1
                    .Title = FileDialogStrings.strFrInterfaceSaveFile
                    .CheckPathExists = True

                    Dim result As DialogResult = .ShowDialog()

                    ' Saves only when the dialog returns OK with a file name, then posts a message
                    ' naming the file.
                    If result = DialogResult.OK And Not .FileName = String.Empty Then
                        bmpRet.Save(.FileName)
                        Dim passmessage As New Messaging(.FileName, StringTableOne.Text18)
                        passmessage.DoAddMessage()
                    End If
                    ' The asking form is closed whether the user saved or cancelled.
                    sAskingform.Close()
                End With
                End Using

            Catch ex As Exception
                Dim passEx As New ErrControl(ex)
                passEx.FormErCon()
            Finally
                ' The bitmap and the cloned list are released even when drawing or saving fails.
                If bmpRet IsNot Nothing Then bmpRet.Dispose()
                If lvAsIs IsNot Nothing Then lvAsIs.Dispose()
            End Try

        Finally
            ' The outer Finally runs Finish after every outcome, including errors caught by the
            ' inner block.
            Dim passfinish As New Finish
            passfinish.DoFinish()
        End Try

    End Sub
    ''' <summary>
    ''' Removes columns from the last one down to index DefaultColumnCount. Going backwards keeps
    ''' the remaining indices valid. With 5 columns and DefaultColumnCount 1, indices 4, 3, 2 and 1
    ''' are removed and column 0 stays. When Count is at most DefaultColumnCount, the loop does not
    ''' run.
    ''' </summary>
    Public Sub ClearColumns()
        For i As Integer = (Me.Columns.Count - 1) To DefaultColumnCount Step -1
            Me.Columns.RemoveAt(i)
        Next
    End Sub

    ''' <summary>
    ''' Matches on AdsPath, ignoring case after lowering both paths with the current culture. It
    ''' returns False when no row matches.
    ''' </summary>
    Public Function ItemExistsOnPath(ByVal slItem As myListViewItem) As Boolean

        For Each itm As myListViewItem In Me.Items
            If itm.AdsPath.ToLower(CultureInfo.CurrentCulture) = slItem.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next

    End Function
    ''' <summary>
    ''' Same as ItemExistsOnPath, but compares the item Text.
    ''' </summary>
    Public Function ItemExistsOnAdName(ByVal slItem As myListViewItem) As Boolean
        For Each itm As myListViewItem In Me.Items
            If itm.Text.ToLower(CultureInfo.CurrentCulture) = slItem.Text.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Looks at PropData.Identifier rather than the header text, so a column renamed by
    ''' ChangeAdNameColumn or ChangeToNameColumn is still found under its identifier.
    ''' </summary>
    Public Function ColumnExists(ByVal strIdentifier As String) As Boolean
        For Each ch As myListViewColumnHeader In Me.Columns()
            If ch.PropData.Identifier = strIdentifier Then
                Return True
            End If
        Next
    End Function
    ''' <summary>
    ''' Returns the row under the current mouse position, or Nothing over empty space, and stores it
    ''' in mlsThisLViewItem for the menu helpers. GetItemAt returns the row itself, so no copy is
    ''' made.
    ''' </summary>
    Public Function CloneToLitem() As myListViewItem

        ' Control.MousePosition is in screen coordinates, and GetItemAt needs client coordinates.
        mlsThisMosePoint = Me.PointToClient(Control.MousePosition)
        mlsThisLViewItem = CType(Me.GetItemAt(mlsThisMosePoint.X, mlsThisMosePoint.Y), myListViewItem)
        CloneToLitem = mlsThisLViewItem

    End Function

    ''' <summary>
    ''' Builds the right-click menu. The steps run in order: show the wait cursor, create the menu
    ''' helper for the item under the mouse, clear, gather, add item or pane entries, then show. The
    ''' Finally block always restores the cursor.
    ''' </summary>
    Public Sub LMouseUp()

        Try
            Me.Form.CurSet(True)

            mlsThisAllClickItem = New AllClickItemGeneric(Me.Form, Me, Me.CloneToLitem)

            ' clears menu list and items
            mlsThisAllClickItem.ClearAll()

            ' gathers and instantiates menus in the contextmenustrip
            mlsThisAllClickItem.CatchData()

            ' At most one of these two calls adds entries: the first stops when no item was hit,
            ' and the second acts only in that case.
            gmDisableReadOnlyMenuStripItemsOnStartButton()
            gmDisablePane()

            ' refresh conmenustrip
            mlsThisAllClickItem.ShowConMenuStrip()

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            Me.Form.CurSet(False)
        End Try

    End Sub
    ''' <summary>
    ''' Runs only when the right-click landed on an item. It refreshes Cache3 from the selection
    ''' before the handler and menu read it.
    ''' </summary>
    Private Sub gmDisableReadOnlyMenuStripItemsOnStartButton()

        ' loads the menus for the items clicked on

        If mlsThisLViewItem Is Nothing Then Exit Sub

        gmSelectItemsFromListview()
        gmOpenRemovePrinters()

        mlsThisAllClickItem.SetMenuHandler()
        mlsThisAllClickItem.LoadConMenuStrip()

    End Sub
    Private Sub gmSelectItemsFromListview()

        ' Cache3 is emptied and refilled with every selected row, so later readers of Item(0) see
        ' the first selected item.
        ListCaches.Cache3.Clear()
        Dim litemSelection As myListViewItem
        For Each litemSelection In Me.SelectedItems
            ListCaches.Cache3.Add(litemSelection)
        Next

    End Sub
    ''' <summary>
    ''' Acts only for the first list of a printers form that has a FormUsersAndPrinters. It shows
    ''' the printers for the first cached item, which gmSelectItemsFromListview has just filled.
    ''' </summary>
    Private Sub gmOpenRemovePrinters()
        If Not Me.Form.FormType.IsPrinters Then Exit Sub
        If Not Me.IsListView1 Then Exit Sub
        If Me.Form.FormUsersAndPrinters Is Nothing Then Exit Sub

        Me.Form.FormUsersAndPrinters.ShowPrinters(CType(ListCaches.Cache3.Item(0), myListViewItem))
    End Sub
    ''' <summary>
    ''' This is the pane branch, used when the right-click hit no item.
    ''' </summary>
    Private Sub gmDisablePane()

        ' when there is nothing selected on the listview
        ' create the options for the pane itself

        If mlsThisLViewItem Is Nothing Then
            gmChangeObject()
            gmAddItem()
        End If

    End Sub
    ''' <summary>
    ''' Used only for remote forms. It puts the form's InheritedItem into Cache3 so the menu acts on
    ''' the object the form shows, then adds a new user or group entry and the column entry.
    ''' </summary>
    Private Sub gmChangeObject()


        If Not Me.Form.FormType.IsRemote Then Exit Sub

        ListCaches.Cache3.Add(Me.Form.InheritedItem)

        mlsThisAllClickItem.SetMenuHandler()

        ' The text comes from gmstrUserorGroup and is empty when the list is neither list 1 nor
        ' list 2.
        mlsThisAllClickItem.AddItem(gmstrUserorGroup(), Nothing)
        mlsThisAllClickItem.AddItem(MenuText.strFrMenuAddRemoveColumns, My.Resources.Resource1.view)

    End Sub
    ''' <summary>
    ''' IsListView2 is tested last, so when both flags are True the new-group text is returned.
    ''' </summary>
    Private Function gmstrUserorGroup() As String

        gmstrUserorGroup = String.Empty

        If IsListView1 Then
            gmstrUserorGroup = MenuText.strFrMenuNewUser
        End If

        If IsListView2 Then
            gmstrUserorGroup = MenuText.strFrMenuNewGroup
        End If

    End Function
    ''' <summary>
    ''' Used only for the Aduc tool. Cache3 gets the tree's current node, so the menu is built for
    ''' the container shown. After that every entry except New is hidden, and the column entry is
    ''' added.
    ''' </summary>
    Private Sub gmAddItem()

        If Not Me.Form.FormType.TypeIsToolAduc Then Exit Sub

        ListCaches.Cache3.Add(Me.Form.PublicNode.CloneToLitem)

        mlsThisAllClickItem.SetMenuHandler()

        mlsThisAllClickItem.LoadConMenuStrip()

        gmHideMenuForListView1()

        mlsThisAllClickItem.AddItem(MenuText.strFrMenuAddRemoveColumns, My.Resources.Resource1.view)

    End Sub
    ''' <summary>
    ''' Hides every context-menu entry except the one whose text equals MenuText.strFrMenuNew. Any
    ''' entry whose type is not exactly ToolStripMenuItem is cast to ToolStripSeparator and hidden.
    ''' </summary>
    Private Sub gmHideMenuForListView1()

        ' hides all menu items except for the New menu

        Dim obj As Object                           ' menuitems seem to be of two types, a toolstripmenuitem and a toolstripseparator
        Dim itm As ToolStripMenuItem
        Dim sep As ToolStripSeparator

        For Each obj In Form.myConMenuStrip.Items
            If obj.GetType Is GetType(ToolStripMenuItem) Then
                itm = CType(obj, ToolStripMenuItem)
                If Not itm.Text = MenuText.strFrMenuNew Then itm.Visible = False
            Else
                sep = CType(obj, ToolStripSeparator)
                sep.Visible = False
            End If
        Next

    End Sub
    ''' <summary>
    ''' Order matters. The flags are set first because later steps read IsSam, IsSorting and the
    ''' others. The columns must exist before the SAM rename can find the AdName column. Without a
    ''' form, nothing here runs.
    ''' </summary>
    Private Sub gmTriggerloadDefaultColumns()

        If Me.Form Is Nothing Then Exit Sub

        gmCalledFormInitialize()
        gmLoadDefaultColumnsForTool()
        gmCalledFormDrawDefaultColumns()
        gmCalledFormCheckSam()
        gmCalledFormCheckListviewSort()
        gmCalledFormCheckCursorReadOnlyAndHasOpenManager()
        gmCalledFormMakeUsable()

    End Sub
    ''' <summary>
    ''' Copies the category flags from the form type. MultiSelect is the ListView property itself,
    ''' so it takes effect at once.
    ''' </summary>
    Private Sub gmCalledFormInitialize()

        ' initialize specific variables of properties called lview
        IsAd = Me.Form.FormType.IsListviewIsAd
        IsWmi = Me.Form.FormType.IsListviewIsWmi
        IsSam = Me.Form.FormType.IsListviewIsSam
        IsEvent = Me.Form.FormType.IsListviewIsEvent
        IsFolder = Me.Form.FormType.IsListviewIsFolder
        IsSecurity = Me.Form.FormType.IsListviewIsSecurity
        MultiSelect = Me.Form.FormType.IsListviewIsMultiSelect
        IsSorting = Me.Form.FormType.IsListviewIsSorting

    End Sub
    ''' <summary>
    ''' Tool forms take their columns from the saved AD column setting through LoadRootForm.
    ''' </summary>
    Private Sub gmLoadDefaultColumnsForTool()

        If Not Me.Form.FormType.IsTool Then Exit Sub

        Me.LoadRootForm()
    End Sub
    ''' <summary>
    ''' This is the non-tool branch, so exactly one of this method and gmLoadDefaultColumnsForTool
    ''' builds the columns.
    ''' </summary>
    Private Sub gmCalledFormDrawDefaultColumns()

        ' in regular large properties called listview, from remote computer manager, etc.
        ' default columns, namely adname, samaccountname, or replaced propdata,

        If Me.Form.FormType.IsTool Then Exit Sub

        ' load listview with default columns, namely, from client, adname, remote sam
        Dim DefaultObject As New DefaultColumns(Me)
        ' DefaultColumns decides the columns from the form type and adds them to this list.
        DefaultObject.DoBuildListView(Me.Form.FormType)

    End Sub
    ''' <summary>
    ''' Relies on gmCalledFormDrawDefaultColumns having already created the strFrAdName column,
    ''' because ChangeToNameColumn renames it only if it is present.
    ''' </summary>
    Private Sub gmCalledFormCheckSam()

        ' sam properties listview overrides the adname column with 
        ' samaccountname column

        If Not IsSam Then Exit Sub

        Me.ChangeToNameColumn()

    End Sub
    Private Sub gmCalledFormCheckListviewSort()

        ' Boolean.Equals(IsSorting, True) is the same test as IsSorting. A sorting list keeps the
        ' Ascending order set in gmLViewInitialize.
        If Boolean.Equals(IsSorting, True) Then Exit Sub

        Me.Sorting = SortOrder.None
    End Sub
    Private Sub gmCalledFormCheckCursorReadOnlyAndHasOpenManager()

        ' wmi, folder and event listviews cannot be renamed

        If Not (IsWmi Or IsFolder Or IsEvent) Then Exit Sub

        ' Turns off in-place editing, so BeforeLabelEdit and AfterLabelEdit never fire for these
        ' lists.
        Me.LabelEdit = False

    End Sub

    Private Sub gmCalledFormMakeUsable()

        ' A list with none of the six category flags set is not added to ListCaches.Cache5.
        If Not (IsAd Or IsWmi Or IsSam Or IsSecurity Or IsEvent Or IsFolder) Then Exit Sub

        ListCaches.Cache5.Add(Me)

    End Sub
    ''' <summary>
    ''' Called from MouseClick for two-list printer forms, and acts only on list 1. It refreshes
    ''' Cache3 from the selection, then shows the printers of the first cached item, so a row must
    ''' be selected.
    ''' </summary>
    Private Sub gmOpenPrinters()

        Try
            If Boolean.Equals(Me.Form.FormType.IsTwoLists, False) OrElse Not Me.IsListView1 Then Exit Sub

            Me.Form.CurSet(True)
            gmSelectItemsFromListview()
            Me.Form.FormUsersAndPrinters.ShowPrinters(CType(ListCaches.Cache3.Item(0), myListViewItem))

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            Me.Form.CurSet(False)
        End Try

    End Sub
    ''' <summary>
    ''' Called from MouseClick for properties-and-line forms. It passes the first selected row,
    ''' through Cache3, to FormPropertiesLine.
    ''' </summary>
    Private Sub gmPropertiesAndLine()
        Try
            If Boolean.Equals(Me.Form.FormType.TypeIsPropertiesAndLine, False) Then Exit Sub

            Me.Form.CurSet(True)
            gmSelectItemsFromListview()
            Me.Form.FormPropertiesLine.OnItemClick(CType(ListCaches.Cache3.Item(0), myListViewItem))

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            Me.Form.CurSet(False)
        End Try

    End Sub

    ''' <summary>
    ''' Opens a new form for the first selected item. The first matching branch wins, so an item
    ''' that passes several checks gets the earliest one. An Exit Sub inside the Try still runs the
    ''' Finally block, so the cursor is always reset.
    ''' </summary>
    Private Sub gmOpenProperty()

        Try
            Me.Form.CurSet(True)

            gmSelectItemsFromListview()

            ' With no selection nothing opens.
            If ListCaches.Cache3.Count = 0 Then Exit Sub

            Dim litem1 As myListViewItem = CType(ListCaches.Cache3.Item(0), myListViewItem)

            ' A group whose text equals AltStringResources.Value001, ignoring case, gets no
            ' properties form.
            If litem1.Text.ToLower(CultureInfo.CurrentCulture) = AltStringResources.Value001.ToLower(CultureInfo.CurrentCulture) _
            AndAlso litem1.IsGroup Then
                Exit Sub

            ElseIf litem1.IsLocalUser Or litem1.IsLocalGroup Then

                ' Each branch opens a new FormSecond owned by this form. The string given to
                ' BuildForm chooses what that form shows.
                Dim ProNewform As New FormSecond(Me.Form)
                ProNewform.BuildForm(PrimaryStrings.Text074)

            ElseIf litem1.IsWin32_Service Then

                Dim ProNewform As New FormSecond(Me.Form)
                ProNewform.BuildForm(PrimaryStrings.Text269)

            ElseIf litem1.IsWin32_BaseService Then

                Dim ProNewform As New FormSecond(Me.Form)
                ' Base services use the same form string as system drivers below.
                ProNewform.BuildForm(PrimaryStrings.Text270)

            ElseIf litem1.IsWin32_SystemDriver Then

                Dim ProNewform As New FormSecond(Me.Form)
                ProNewform.BuildForm(PrimaryStrings.Text270)

            ElseIf litem1.IsEvent Then

                ' The event row is shaded before its form opens, so events already opened stay
                ' marked in the list.
                litem1.BackColor = Color.LightGray

                Dim ProNewform As New FormSecond(Me.Form)
                ProNewform.BuildForm(PrimaryStrings.Text181)

            ElseIf litem1.IsEmail Then

                ' Opens only while myButton11 is enabled. For exchange forms, the
                ' selection-changed handler sets that button from the address type.
                If Me.Form.myButton11.Enabled Then
                    Dim ProNewform As New FormSecond(Me.Form)
                    ProNewform.BuildForm(PrimaryStrings.Text101)
                End If

            ElseIf litem1.IsRight Then

                ' if it comes from the ad security form then open ad security
                ' otherwise open FS security

                If Me.Form.FormAdSecurity IsNot Nothing Then
                    ' A FormAdSecurity on this form selects the AD rights form. Otherwise the
                    ' file-system rights form opens.
                    Dim ProNewform As New FormSecond(Me.Form)
                    ProNewform.BuildForm(PrimaryStrings.Text262)
                Else
                    Dim ProNewform As New FormSecond(Me.Form)
                    ProNewform.BuildForm(PrimaryStrings.Text263)
                End If

            ElseIf litem1.IsProfile Then
                Dim ProNewform As New FormSecond(Me.Form)
                ProNewform.BuildForm(PrimaryStrings.Text036)

            Else
                ' Any item that none of the checks above matches gets the general properties form.
                Dim ProNewform As New FormSecond(Me.Form)
                ProNewform.BuildForm(PrimaryStrings.Text082)

            End If
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            Me.Form.CurSet(False)
        End Try

    End Sub
    ''' <summary>
    ''' Renames the first item in Cache3 to the name that AfterLabelEdit stored in
    ''' ObjectStateFlags.gstrfrnwnm2. The Finally block runs Finish and restores the cursor after
    ''' every outcome.
    ''' </summary>
    Private Sub gmRename()
        ' renames the selected object
        Try
            Me.Form.CurSet(True)
            ' Assumes Cache3 has been filled by an earlier click or right-click on the edited row.
            Dim litem1 As myListViewItem = CType(ListCaches.Cache3.Item(0), myListViewItem)

            If litem1.Text.ToLower(CultureInfo.CurrentCulture) = AltStringResources.Value001.ToLower(CultureInfo.CurrentCulture) _
            AndAlso litem1.IsGroup Then
                Exit Sub

            ElseIf litem1.IsDoNotOpen Then
                Exit Sub

            ElseIf litem1.IsUser _
            Or litem1.IsGroup _
            Or litem1.IsComputer _
            Or litem1.IsContact Then

                ' AD users, groups, computers and contacts are renamed through a separate form.
                Dim ProNewform As New FormSecond(Me.Form)
                ProNewform.BuildForm(PrimaryStrings.Text083)

            ElseIf litem1.IsLocalUser Or litem1.IsLocalGroup Then

                ' Local accounts are renamed through the remote SAM form.
                If Not Me.Form.FormRemoteSam.ChangeRename(litem1, ObjectStateFlags.gstrfrnwnm2) Then
                    Exit Sub
                End If

            Else

                ' Every other object is renamed by changing its strFrAdName property directly.
                Dim change As New ADChange(litem1, True)

                If Not change.Change(New AddProp(LocalizedStrings.strFrAdName), ObjectStateFlags.gstrfrnwnm2) Then
                    Exit Sub
                End If

            End If
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            Dim passfinish As New Finish
            passfinish.DoFinish()

            Me.Form.CurSet(False)
        End Try

    End Sub

#End Region

#Region " Private Sub routines "


    ''' <summary>
    ''' Flips the sort order and sorts on the clicked column. If Sorting is None, which happens when
    ''' IsSorting was False, neither branch runs and the comparer gets None.
    ''' </summary>
    Private Sub gmSort_ColumnClick(ByVal e As ColumnClickEventArgs)

        ' toggles the sort order and sorts on the clicked column

        Try
            Me.Form.CurSet(True)

            ' resetting the sorter is vital
            Me.ListViewItemSorter = Nothing
            Me.BeginUpdate()

            If Me.Sorting = SortOrder.Descending Then
                Me.Sorting = SortOrder.Ascending
            ElseIf Me.Sorting = SortOrder.Ascending Then
                Me.Sorting = SortOrder.Descending
            End If

            Me.ListViewItemSorter = New ListViewColumnComparer(e.Column, Me.Sorting)

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            ' EndUpdate and the cursor reset run even when setting the comparer fails.
            Me.EndUpdate()
            Me.Form.CurSet(False)
        End Try

    End Sub

#End Region

#Region " event subs "

    ''' <summary>
    ''' Cancels editing for items marked IsDoNotOpen, and for items whose category is not in
    ''' Arrs.ArrShowProps. The item is read from Cache3.Item(0), which an earlier click must have
    ''' filled.
    ''' </summary>
    Private Sub gmLViewBeforeLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles Me.BeforeLabelEdit
        Try
            Dim litem1 As myListViewItem = CType(ListCaches.Cache3.Item(0), myListViewItem)
            If litem1.IsDoNotOpen Then
                e.CancelEdit = True
            ElseIf Not Arrs.ArrShowProps().Contains(litem1.ObjCategory) Then
                e.CancelEdit = True
            End If
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' A non-empty label that differs from the current text is passed to gmRename through
    ''' ObjectStateFlags: the old name in gstrfrnwnm1 and the new one in gstrfrnwnm2. When the user
    ''' cancels the edit, e.Label is Nothing, which compares equal to String.Empty here, so no
    ''' rename runs.
    ''' </summary>
    Private Sub gmLViewAfterLabelEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.LabelEditEventArgs) Handles Me.AfterLabelEdit

        Try
            Dim litemSelection As myListViewItem = CType(ListCaches.Cache3.Item(0), myListViewItem)
            If Not e.Label = String.Empty Then
                If Not e.Label = litemSelection.Text Then
                    ObjectStateFlags.gstrfrnwnm1 = litemSelection.Text
                    ObjectStateFlags.gstrfrnwnm2 = e.Label
                    gmRename()
                End If
            End If

            ' Cancel the label edit action, so we do not modify the label.
            e.CancelEdit = True

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Sorting is skipped when the list has no owning form.
    ''' </summary>
    Private Sub gmLViewColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles Me.ColumnClick

        Try
            If Me.Form Is Nothing Then Exit Sub
            gmSort_ColumnClick(e)
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Resetting IsClickedTwice makes the next MouseClick count as a first click after a selection
    ''' change. The rest of the handler updates the form's buttons or notifies the form, depending
    ''' on the form type.
    ''' </summary>
    Private Sub gmLViewItemSelectionChanged(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles Me.ItemSelectionChanged

        Try
            If Me.Form Is Nothing Then Exit Sub

            Me.Form.IsClickedTwice = False

            If Me.Form.FormType.TypeIsAskAndMultipleFound _
            Or Me.Form.FormType.TypeIsNoShowAndDelFound Then
                ' For ask and delete-found forms, myButton1 is enabled exactly when at least one
                ' row is selected.
                If Me.SelectedItems.Count = 0 Then
                    Me.Form.myButton1.Enabled = False
                Else
                    Me.Form.myButton1.Enabled = True
                End If

            ElseIf Me.Form.FormType.IsAdSecurity Then

                If Me.Form.FormType.TypeIsSecurityAndChange _
                Or Me.Form.FormType.TypeIsSecurityAndChangeFromMenu Then

                    ' The form is notified only while it is visible, so selection changes during
                    ' loading do not reach the security forms.
                    If Me.Form.Visible Then
                        If Me.IsListView1 Then
                            Me.Form.FormAdSecurity.List1ItemClicked()
                        Else
                            Me.Form.FormAdSecurity.List2ItemClicked()
                        End If
                    End If
                End If

            ElseIf Me.Form.FormType.IsFsSecurity Then

                If Me.Form.FormType.TypeIsFsSecAndChange _
                Or Me.Form.FormType.TypeIsFsSecAndChangeFromMenu Then

                    If Me.Form.Visible Then
                        If Me.IsListView1 Then
                            Me.Form.FormFsSecurity.List1ItemClicked()
                        Else
                            Me.Form.FormFsSecurity.List2ItemClicked()
                        End If
                    End If
                End If

            ElseIf Me.Form.FormType.IsExchange _
            AndAlso (Me.Form.FormType.TypeIsExchangeAndOpenExchange _
            Or Me.Form.FormType.TypeIsExchangeAndOpenFromMenu) Then

                ' All three buttons start disabled. Then the first selected row whose address, in
                ' sub-item 1, starts with a known type prefix decides which buttons to enable.
                ' Rows that match no prefix let the loop move on to the next selected row.
                Me.Form.myButton11.Enabled = False
                Me.Form.myButton12.Enabled = False
                Me.Form.myButton13.Enabled = False

                For Each itm As myListViewItem In Me.SelectedItems()
                    ' 0 sharename, 1 smtpaddress, and 2 is homemdb
                    If itm.SubItems(1).Text.StartsWith(StringResources2.SmtpTypeLower) Then
                        Me.Form.myButton11.Enabled = True
                        ' The second button is enabled only when myTextbox1 differs from address,
                        ' delimiter and home database joined and compared case-insensitively.
                        If Not Me.Form.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture) _
                        = (itm.SubItems(1).Text + Separators.SplitDelim + itm.SubItems(2).Text).ToLower(CultureInfo.CurrentCulture) Then
                            Me.Form.myButton12.Enabled = True
                        End If
                        Me.Form.myButton13.Enabled = True
                        Exit For
                    ElseIf itm.SubItems(1).Text.StartsWith(StringResources2.SmtpType) Then
                        Me.Form.myButton11.Enabled = True
                        Exit For
                    ElseIf itm.SubItems(1).Text.StartsWith(StringResources2.X400Type) _
                    Or itm.SubItems(1).Text.StartsWith(StringResources2.X400TypeLower) Then
                        Me.Form.myButton12.Enabled = True
                        Me.Form.myButton13.Enabled = True
                        Exit For
                    ElseIf itm.SubItems(1).Text.StartsWith(StringResources2.X500Type) _
                    Or itm.SubItems(1).Text.StartsWith(StringResources2.X500TypeLower) Then
                        Me.Form.myButton12.Enabled = True
                        Exit For
                    ElseIf itm.SubItems(1).Text.StartsWith(StringResources2.SipType) Then
                        Me.Form.myButton12.Enabled = True
                        Me.Form.myButton13.Enabled = True
                        Exit For
                    ElseIf itm.SubItems(1).Text.StartsWith(StringResources2.EumType) Then
                        Exit For
                    End If
                Next itm
                ' Leaves here so that no code later in the handler touches these buttons.
                Exit Sub

            ElseIf Me.Form.FormType.IsMembership Then
                Dim litemAdentry As ADEntry
                Dim litemselected As myListViewItem = Me.Form.InheritedItem
                ' typeismembershipadandlocalgroup and add to group has to be here
                ' cannot stick in typeismembershipallowedtype because 
                ' during initialization, action is disabled because listview has no items
                If Not Me.Form.FormType.TypeIsMembershipADAndMemberOf Then
                    ' Unless the form is the AD member-of type, an inherited user or computer
                    ' stops here.
                    If litemselected.IsUser Or litemselected.IsComputer Then Exit Sub
                End If
                Dim sinIsRestricted As New AppIsRestricted(litemselected.AdsPath)
                ' Nothing changes when AppIsRestricted reports the inherited object's path as
                ' restricted.
                If sinIsRestricted.GetIsRestricted Then Exit Sub

                ' A selection of more than one row disables myButton6.
                If Me.SelectedItems.Count > 1 Then
                    Me.Form.myButton6.Enabled = False
                Else
                    For Each litem1 As myListViewItem In Me.SelectedItems
                        ' Local rows are skipped, which leaves myButton6 as it was.
                        If Not litem1.IsLocal Then
                            litemAdentry = New ADEntry(litem1.AdsPath)
                            Dim stradEntryGroupType As String = litemAdentry.RetAttrToString(LocalizedStrings.strFrGroupType)

                            Dim straddoamin As String = litem1.AddDomain.DomainName.ToLower(CultureInfo.CurrentCulture)
                            Dim stradtext As String = litem1.Text

                            ' The button is enabled when all of these hold: the row is in the same
                            ' domain as the inherited item (ignoring case), its group type is
                            ' neither domain-local type, and its text differs from myLabel2
                            ' (ignoring case). IsEnableApp must also be True.
                            If litemselected.AddDomain.DomainName.ToLower(CultureInfo.CurrentCulture) = straddoamin.ToLower(CultureInfo.CurrentCulture) _
                            AndAlso Not (stradEntryGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal _
                            Or stradEntryGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal) _
                            AndAlso Not Me.Form.myLabel2.Text.ToLower(CultureInfo.CurrentCulture) = stradtext.ToLower(CultureInfo.CurrentCulture) Then

                                ' enable only if the application has enough rights
                                If Helpers.AppHelper.IsEnableApp Then Me.Form.myButton6.Enabled = True
                            Else
                                Me.Form.myButton6.Enabled = False
                            End If
                        End If
                    Next litem1
                End If


            End If
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Ctrl+A selects every row, and F5 clears and reloads by form type. The first matching form
    ''' type wins, so the list-all-new-window type is handled before the general IsListAll branch.
    ''' The wait cursor is always reset in the Finally block.
    ''' </summary>
    Private Sub gmLViewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        Try
            If Me.Form Is Nothing Then Exit Sub

            Me.Cursor = Cursors.WaitCursor

            ' The inherited item supplies the AD path that the directory reloads below start from.
            Dim litem As myListViewItem = Me.Form.InheritedItem

            ' ModifierKeys must equal Control exactly, so Ctrl+Shift+A does not select all.
            If e.KeyCode = Keys.A And Control.ModifierKeys = Keys.Control Then
                For Each itm As myListViewItem In Me.Items()
                    itm.Selected = True
                Next
            ElseIf e.KeyCode = Keys.F5 Then
                If Me.Form.FormType.TypeIsListAllAndNewWindow Then
                    Me.Items.Clear()
                    Me.Refresh()
                    Dim objaction As New ADChildren(litem.AdsPath)
                    ' The reload targets the form's myListView1, which is not necessarily this
                    ' list.
                    objaction.LviewChildren(Me.Form.myListView1, Me.Form.myToolStripStatusLabel1)
                ElseIf Me.Form.FormType.IsService Then
                    Me.Items.Clear()
                    Me.Refresh()
                    Me.Form.FormService.Refresh()
                ElseIf Me.Form.FormType.IsScan Then
                    Me.Items.Clear()
                    Me.Refresh()
                    Me.Form.FormScanRemote.DoRun()
                ElseIf Me.Form.FormType.TypeIsEventviewerAndAll Then
                    Me.Items.Clear()
                    Me.Refresh()
                    Dim evntAdd As New EventViewer(Me.Form)
                    evntAdd.AddItems(Helpers.AppHelper.SettingEventComputer)
                ElseIf Me.Form.FormType.IsRemoteUsersAndGroups Then
                    Me.Items.Clear()
                    Me.Refresh()
                    Me.Form.FormRemoteSam.LoadListviewsDirect()
                ElseIf Me.Form.FormType.TypeIsToolAduc Then
                    Me.Items.Clear()
                    Me.Refresh()
                    Me.Form.myTreeView1.AdTnodeClick(Me.Form.PublicNode, False)
                ElseIf Me.Form.FormType.IsSearchAd Then
                    Me.Items.Clear()
                    Me.Refresh()
                    Me.Form.FormAdSearch.DoSearchAd()
                ElseIf Me.Form.FormType.IsListAll Then
                    Me.Items.Clear()
                    Me.Refresh()
                    If Me.Form.FormType.TypeIsListAllAndPrinters Then
                        ' The ADFind reloads differ only in the category and filter arguments
                        ' passed.
                        Dim objFind As New ADFind(litem.AdsPath, StringTableTwo.Message11, String.Empty, String.Empty, False, True)
                        objFind.FindAllAddItems(Me.Form.myListView1, True)
                    ElseIf Me.Form.FormType.TypeIsListAllAndPolicies Then
                        Dim objFind As New ADFind(litem.AdsPath, StringTableTwo.Message22, String.Empty, String.Empty, False, True)
                        objFind.FindAllAddItems(Me.Form.myListView1, True)
                    ElseIf Me.Form.FormType.TypeIsListAllAndList Then
                        Dim objFind As New ADFind(litem.AdsPath, StringTableTwo.Message04, LocalizedStrings.strFrOperatingSystem, LocalizedStrings.strFrServer, False, True)
                        objFind.FindAllAddItems(Me.Form.myListView1, True)
                    Else
                        Dim AddObjects As New ADChildren(litem.AdsPath)
                        AddObjects.LviewChildren(Me.Form.myListView1, Me.Form.myToolStripStatusLabel1)
                    End If
                End If
            End If
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Left clicks only: right clicks are handled in MouseUp, and event viewer forms are ignored.
    ''' In the default branch, a second click with no selection change in between fills Cache3,
    ''' which BeforeLabelEdit then reads.
    ''' </summary>
    Private Sub gmLViewMouseCLick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub
            If Me.Form Is Nothing Then Exit Sub
            If Me.Form.FormType.TypeIsEventviewerAndAll Then Exit Sub

            If Me.Form.FormType.IsSecurity _
            AndAlso Me.Form.FormType.IsCopyRules Then

                ' SelectedItem returns Nothing when no row is selected, and then nothing changes.
                If Me.SelectedItem Is Nothing Then Exit Sub
                ' The label is built from the first selected row's text, and both action buttons
                ' are enabled.
                CType(Me.Form.myLabel1, Label).Text = InterfaceStrings2.strFrInterfaceCopytoDP(Me.SelectedItem.Text)
                Me.Form.myButton1.Enabled = True
                Me.Form.myButton3.Enabled = True

            ElseIf Me.Form.FormType.IsTwoLists _
            AndAlso Me.Form.FormType.IsPrinters Then

                gmOpenPrinters()

            ElseIf Me.Form.FormType.TypeIsPropertiesAndLine Then

                gmPropertiesAndLine()

            Else

                If Me.Form.IsClickedTwice Then
                    gmSelectItemsFromListview()
                End If

                ' Set on every click here and cleared by ItemSelectionChanged.
                Me.Form.IsClickedTwice = True

            End If

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds Cache3 from the clicked list's selection. If any selected row has the category
    ''' StringTableTwo.Message60, the handler stops, leaving only the rows before it in Cache3.
    ''' </summary>
    Private Sub gmLViewDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

        Try
            If Me.Form Is Nothing Then Exit Sub

            ' Reading Me.Form on the line above fills mlsThisForm, so the field passed to
            ' ExportOnDoubleClick below is set.
            ListCaches.Cache3.Clear()

            Dim litem As myListViewItem
            For Each litem In DirectCast(sender, myListView).SelectedItems()
                If litem.ObjCategory = StringTableTwo.Message60 Then Exit Sub
                ListCaches.Cache3.Add(litem)

            Next

            If Me.Form.FormType.IsSearchAd Then

                ' Re-enables the form that asked for the search before anything is opened or
                ' exported.
                Me.Form.AskingForm.Enabled = True

                If Me.Form.FormType.TypeIsSearchAdAndMenu _
                Or Me.Form.FormType.TypeIsSearchAdAndToolstrip Then

                    ' Menu and toolstrip searches open properties. Other searches hand the
                    ' double-click to ExportOnDoubleClick.
                    gmOpenProperty()

                Else

                    Dim export As New ExportOnDoubleClick(mlsThisForm)

                    export.HandleDoubleClick(e)


                End If
            Else
                gmOpenProperty()
            End If

        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Releasing the right button over the list builds and shows the context menu.
    ''' </summary>
    Private Sub gmLViewMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp

        Try
            If Me.Form Is Nothing Then Exit Sub
            If Not e.Button = Windows.Forms.MouseButtons.Right Then Exit Sub

            Me.LMouseUp()
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Only form types that opt in with IsCursorWaitListView show the wait cursor, and only while
    ''' Form.IsWait is True. After an error the cursor falls back to the default.
    ''' </summary>
    Private Sub gmListViewMouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter

        Try
            If Me.Form Is Nothing Then Exit Sub
            If Not Me.Form.FormType.IsCursorWaitListView Then Exit Sub
            If Me.Form.IsWait Then
                Me.Cursor = Cursors.WaitCursor
            Else
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Checking again on every move lets the cursor change while the pointer stays over the list.
    ''' </summary>
    Private Sub gmListViewMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        Try
            If Me.Form Is Nothing Then Exit Sub
            If Not Me.Form.FormType.IsCursorWaitListView Then Exit Sub

            If Me.Form.IsWait Then
                Me.Cursor = Cursors.WaitCursor
            Else
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Leaving the list restores the default cursor for opted-in form types.
    ''' </summary>
    Private Sub gmListViewMouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave

        Try
            If Me.Form Is Nothing Then Exit Sub
            If Not Me.Form.FormType.IsCursorWaitListView Then Exit Sub

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Membership payloads of type DrawAddMembership are ignored here, and only dragged
    ''' myListViewItem rows are handled. The row under the drop point, or Nothing over empty space,
    ''' becomes the only entry in Cache3 before DragDropObjects runs.
    ''' </summary>
    Private Sub gmLViewDragDrop(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop

        ' object to object or rule to object dragdrop
        If e.Data.GetDataPresent(GetType(DrawAddMembership)) Then Exit Sub

        If Not e.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub

        ' finds the item under the drop point
        Dim dropPoint As Point = Me.PointToClient(New Point(e.X, e.Y))
        Dim litem As myListViewItem = CType(Me.GetItemAt(dropPoint.X, dropPoint.Y), myListViewItem)

        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(litem)

        Dim dragdoplview As New DragDropObjects(e)
        dragdoplview.LviewDragDrop(DirectCast(sender, myListView))

    End Sub
    Private Sub gmLViewDragEnter(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter

        ' object to object or rule to object dragdrop
        If e.Data.GetDataPresent(GetType(DrawAddMembership)) Then Exit Sub

        If Not e.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub

        ' Enter and Over both call LviewToLview, so whether a drop is allowed is checked again as
        ' the cursor moves.
        Dim dragdoplview As New DragDropObjects(e)
        dragdoplview.LviewToLview(DirectCast(sender, myListView))

    End Sub
    Private Sub gmLViewDragOver(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragOver

        ' object to object or rule to object dragdrop
        If e.Data.GetDataPresent(GetType(DrawAddMembership)) Then Exit Sub

        ' this needs to be executed when cursor MOVES over the dragtarget must see if the dragitem
        ' is allowed
        ' if not then the drag icon shows the usable item cant be dropped on the unusable item
        If Not e.Data.GetDataPresent(GetType(myListViewItem)) Then Exit Sub

        Dim dragdoplview As New DragDropObjects(e)
        dragdoplview.LviewToLview(DirectCast(sender, myListView))

    End Sub
    ''' <summary>
    ''' Each selected row that is not a deleted object and is draggable starts its own DoDragDrop
    ''' with the Move effect. DoDragDrop returns only when that drag ends, so several selected rows
    ''' are dragged one after another.
    ''' </summary>
    Private Sub gmLViewItemDrag(ByVal sender As Object, _
    ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles Me.ItemDrag

        Dim selItem As myListViewItem

        For Each selItem In Me.SelectedItems()
            ' deleted objects are not dragged
            If Not selItem.IsDelobject Then
                If selItem.IsDraggable Then

                    Me.DoDragDrop(selItem, DragDropEffects.Move)

                End If
            End If
        Next


    End Sub

#End Region

#Region " public props "

    ''' <summary>
    ''' Case-insensitive match on the item text using the current culture. It returns the Boolean
    ''' default False when nothing matches or an error is reported.
    ''' </summary>
    Public Function Contains(ByVal strText As String) As Boolean
        Try
            For Each itm As myListViewItem In Me.Items()
                If itm.Text.ToLower(CultureInfo.CurrentCulture) = strText.ToLower(CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Dim passEx As New ErrControl(ex)
            passEx.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' True when any column's identifier is one of the six listed in gmblnIsTimelyProp. It is
    ''' recomputed on every read, so adding or removing columns is reflected at once.
    ''' </summary>
    Public ReadOnly Property HasTimelyProp() As Boolean
        Get
            mblnThisHasTimelyProp = False
            For Each ch As myListViewColumnHeader In Me.Columns
                If gmblnIsTimelyProp(ch.PropData.Identifier) Then
                    mblnThisHasTimelyProp = True
                    Exit For
                End If
            Next
            Return mblnThisHasTimelyProp
        End Get
    End Property
    ''' <summary>
    ''' Exact match against six localized identifiers. For anything else the Boolean default False
    ''' is returned.
    ''' </summary>
    Private Function gmblnIsTimelyProp(ByVal strIdentifier As String) As Boolean
        If strIdentifier = LocalizedStrings.strFrIPAddress _
        OrElse strIdentifier = LocalizedStrings.strFrMailboxSize _
        OrElse strIdentifier = LocalizedStrings.strFrHomeDriveSize _
        OrElse strIdentifier = LocalizedStrings.strFrHomeDriveShareRights _
        OrElse strIdentifier = LocalizedStrings.strFrProfileSize _
        OrElse strIdentifier = LocalizedStrings.strFrProfileShareRights Then
            Return True
        End If
    End Function
    ''' <summary>
    ''' The getter resolves the owning form lazily through FindForm, which needs the control to be
    ''' on a form that is a FormSecond. The setter treats Nothing the same way, and the result is
    ''' cached in mlsThisForm.
    ''' </summary>
    Public Property Form() As FormSecond
        Get
            If mlsThisForm Is Nothing Then
                mlsThisForm = CType(Me.FindForm(), FormSecond)
            End If
            Return mlsThisForm
        End Get
        Set(ByVal value As FormSecond)
            If value Is Nothing Then
                value = CType(Me.FindForm, FormSecond)
            End If
            mlsThisForm = value
        End Set
    End Property
    ''' <summary>
    ''' Never returns Nothing. A stored Nothing is replaced by String.Empty on read.
    ''' </summary>
    Public Property AdsPath() As String
        Get
            If mlsThisAdsPath Is Nothing Then
                mlsThisAdsPath = String.Empty
            End If
            Return mlsThisAdsPath
        End Get

        Set(ByVal value As String)
            mlsThisAdsPath = value
        End Set
    End Property
    ''' <summary>
    ''' Returns True whenever Name equals LabelStrings.LabelText066, even after the setter stored
    ''' False, because the getter sets the flag again on each read. The constructor that takes only
    ''' a form assigns this name.
    ''' </summary>
    Public Property IsListView1() As Boolean
        Get
            If Me.Name = LabelStrings.LabelText066 Then
                mblnThisIsListview1 = True
            End If
            Return mblnThisIsListview1
        End Get
        Set(ByVal value As Boolean)
            mblnThisIsListview1 = value
        End Set
    End Property
    ''' <summary>
    ''' Works like IsListView1, but matches the name LabelText067.
    ''' </summary>
    Public Property IsListView2() As Boolean
        Get
            If Me.Name = LabelStrings.LabelText067 Then
                mblnThisIsListview2 = True
            End If
            Return mblnThisIsListview2
        End Get
        Set(ByVal value As Boolean)
            mblnThisIsListview2 = value
        End Set
    End Property
    ''' <summary>
    ''' Works like IsListView1, but matches the name LabelText068.
    ''' </summary>
    Public Property IsListView3() As Boolean
        Get
            If Me.Name = LabelStrings.LabelText068 Then
                mblnThisIsListview3 = True
            End If
            Return mblnThisIsListview3
        End Get
        Set(ByVal value As Boolean)
            mblnThisIsListview3 = value
        End Set
    End Property

#End Region

End Class
End Namespace

' Drives the share-properties dialog of a FormSecond for creating shares, changing shares, sharing
' or deleting subfolder shares, and bulk-changing users' home or profile shares. FormShareProps
' wires the controls, picks a loader from the form type, and exposes the current control values as
' properties. On Ok it validates those values and hands off to one LoadShareOk* class per form
' type, each reading back through FormShareProps. The multi-user change runs on a background
' thread that a second click on the same button can pause. Every LoadShareOk* entry point ends by
' calling Finish.DoFinish or Finish.DoImmediateAdjust.
Imports System.IO
Imports System.Globalization
Imports System.Threading
Imports Localization

Namespace AducPlus
''' <summary>
''' Controller shared by all share-property modes; the LoadShareOk* classes receive it and read the
''' dialog state only through its properties and its Form field.
''' </summary>
Public Class FormShareProps
    Public Form As FormSecond
    Private mShareGridCellClick As ShareGridCellClick
    Public PreCursor As Cursor
    Public IsClosed As Boolean
    Private mComputerItem As myListViewItem
    Private mFolderItem As myListViewItem
    Private mExistingShare As AddShareProps
    Private mFolderData As AddFolder
    Private mLoadReact As LoadShareReact
    Private mSharePermissions As List(Of SharePermissionEntry)
    Private mSharePermissionsString As String
    Private mMaximumAllowed As Int32
    ''' <summary>
    ''' Kept between clicks so that the Stop click reaches the same instance whose worker thread and
    ''' pause flag are running.
    ''' </summary>
    Private mOkMultiple As LoadShareOkShareChangeMultiple
    Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub
    ''' <summary>
    ''' The order matters: handlers are attached first, then the grid click helper is created, and
    ''' only then the mode loader fills the controls. Any exception is routed to ErrControl instead
    ''' of escaping to the caller.
    ''' </summary>
    Sub LoadToForm()
        Try
            DoControls()
            DoGridClickClass()
            DoFormType()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        End Try
    End Sub
    Private Sub DoControls()
        AddHandler Form.myDataGridView1.CellClick, AddressOf GridSharePermissions_CellClick
        AddHandler Form.myListView1.ItemSelectionChanged, AddressOf ListviewShares_ItemSelectionChanged
        AddHandler Form.myTreeView1.NodeMouseClick, AddressOf Treeview_NodeMouseClick
        AddHandler Form.myCheckBox1.CheckedChanged, AddressOf Checkbox_CheckedChanged
    End Sub
    Private Sub DoGridClickClass()
        mShareGridCellClick = New ShareGridCellClick(Form.myDataGridView1)
    End Sub
    ''' <summary>
    ''' Exactly one loader runs per form type; home-share and profile-share bulk changes share one
    ''' loader class. An unmatched type leaves the dialog without loaded data.
    ''' </summary>
    Private Sub DoFormType()
        If Form.FormType.TypeIsFileSystemAndSharingSharePermissions Then
            Dim objLoad As New LoadSharePropsShareNew(Me)
            objLoad.LoadToForm()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeSharePermissions Then
            Dim objLoad As New LoadSharePropsShareChange(Me)
            objLoad.LoadToForm()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingShareSubs Then
            Dim objLoad As New LoadSharePropsShareSubs(Me)
            objLoad.LoadToForm()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingDelSubs Then
            Dim objLoad As New LoadSharePropsDelSubShares(Me)
            objLoad.LoadToForm()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeMultipleHomeShare Then
            Dim objLoad As New LoadSharePropsShareChangeMultiple(Me)
            objLoad.LoadToForm()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeMultipleProfileShare Then
            Dim objLoad As New LoadSharePropsShareChangeMultiple(Me)
            objLoad.LoadToForm()
        End If
    End Sub
    Private Sub GridSharePermissions_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        mShareGridCellClick.CellClick(sender, e)
    End Sub
    ''' <summary>
    ''' ItemSelectionChanged fires on both selecting and deselecting. Each time, the item's own
    ''' ShareData fills the permission grid and the group box caption gets the item text appended.
    ''' </summary>
    Private Sub ListviewShares_ItemSelectionChanged(ByVal sender As Object, ByVal e As ListViewItemSelectionChangedEventArgs)
        CType(e.Item, myListViewItem).ShareData.AddRows(Form.myDataGridView1)
        Form.myGroupBox9.Text = InterfaceStrings2.strFrInterfaceSharePermissions & e.Item.Text
    End Sub
    Private Sub Treeview_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs)
        LoadReact.NodeReact(CType(e.Node, myTreeNode))
    End Sub
    ''' <summary>
    ''' Both branches clear the limit box. A checked box means no limit: the text stays empty, so
    ''' MaximumAllowed reads -1 and the numeric checks are skipped.
    ''' </summary>
    Private Sub Checkbox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
        If CType(sender, myCheckBox).Checked Then
            Form.myTextbox3.Enabled = False
            Form.myTextbox3.Text = String.Empty
        Else
            Form.myTextbox3.Enabled = True
            Form.myTextbox3.Text = String.Empty
        End If
    End Sub
    Public Sub AddToListview1(ByVal sLitem As myListViewItem)
        LoadReact.AddToListview1(sLitem)
    End Sub
    Private Sub RemoveItem()
        LoadReact.RemoveItem()
    End Sub
    Private Sub RemoveFolder()
        LoadReact.RemoveFolder()
    End Sub
    ''' <summary>
    ''' Dispatches on the button's Name, not its caption, by matching it against the label
    ''' constants. A name with no match does nothing.
    ''' </summary>
    Public Sub DoButtons(ByVal sButton As myButton)
        Dim strName As String = sButton.Name
        Select Case strName
            Case LabelStrings.LabelText035
                Me.Ok()
            Case LabelStrings.LabelText038
                Me.RemoveItem()
            Case LabelStrings.LabelText039
                Me.AddFolderAsUser()
            Case LabelStrings.LabelText001
                Me.RemoveFolder()
            Case LabelStrings.LabelText037
                ' Opens a child FormSecond with this form as its parent.
                Dim objLoad As New FormSecond(Me.Form)
                objLoad.BuildForm(PrimaryStrings.Text336)
        End Select
    End Sub
    ''' <summary>
    ''' Every mode except DelSubs must pass IsMissingPermissions first. On failure that check has
    ''' already shown its message, and the dialog stays open.
    ''' </summary>
    Sub Ok()
        If Form.FormType.TypeIsFileSystemAndSharingSharePermissions Then
            If Me.IsMissingPermissions Then
                Exit Sub
            End If
            Dim objOk As New LoadShareOkShareNew(Me)
            objOk.Ok()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeSharePermissions Then
            If Me.IsMissingPermissions Then
                Exit Sub
            End If
            Dim objOk As New LoadShareOkShareChange(Me)
            objOk.Ok()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingShareSubs Then
            If Me.IsMissingPermissions Then
                Exit Sub
            End If
            Dim objOk As New LoadShareOkShareSubs(Me)
            objOk.Ok()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeMultipleHomeShare Then
            If Me.IsMissingPermissions Then
                Exit Sub
            End If
            ' A new bulk-change object is built only when the button reads Ok, which is the start
            ' of a run, so it captures the current field values. While the button reads Stop, the
            ' running instance is reused so that its Ok call pauses the run.
            If mOkMultiple Is Nothing OrElse Form.myButton1.Text = InterfaceStrings2.strFrInterfaceOk Then mOkMultiple = New LoadShareOkShareChangeMultiple(Me)
            mOkMultiple.Ok()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeMultipleProfileShare Then
            If Me.IsMissingPermissions Then
                Exit Sub
            End If
            If mOkMultiple Is Nothing OrElse Form.myButton1.Text = InterfaceStrings2.strFrInterfaceOk Then mOkMultiple = New LoadShareOkShareChangeMultiple(Me)
            mOkMultiple.Ok()
        ElseIf Form.FormType.TypeIsFileSystemAndSharingDelSubs Then
            Dim objOk As New LoadShareOkDelSubShares(Me)
            objOk.Ok()
        End If
    End Sub
    Private Sub AddFolderAsUser()
        LoadReact.AddFolderAsUser()
    End Sub
    Public ReadOnly Property Shares As List(Of AddShareProps)
        Get
            Return Form.FormShareFolder.Shares
        End Get
    End Property
    ''' <summary>
    ''' Resolved lazily and cached once found. The source depends on the asking form: a share form
    ''' supplies its own computer item, a share-permissions form supplies its FormShareProps value
    ''' (so the lookup can walk up a chain of such forms), and any other form supplies its
    ''' InheritedItem. A Nothing result is looked up again on the next read.
    ''' </summary>
    Public ReadOnly Property ComputerItem As myListViewItem
        Get
            If mComputerItem IsNot Nothing Then
            ElseIf Form.AskingForm.FormType.IsShare Then
                mComputerItem = Form.FormShareFolder.ComputerItem
            ElseIf Form.AskingForm.FormType.IsSharePermissions Then
                mComputerItem = Form.AskingForm.FormShareProps.ComputerItem
            Else
                mComputerItem = Form.AskingForm.InheritedItem
            End If
            Return mComputerItem
        End Get
    End Property
    ''' <summary>
    ''' Unlike ComputerItem, the fallback here is this form's own InheritedItem, not the asking
    ''' form's.
    ''' </summary>
    Public ReadOnly Property FolderItem As myListViewItem
        Get
            If mFolderItem IsNot Nothing Then
            ElseIf Form.AskingForm.FormType.IsShare Then
                mFolderItem = Form.FormShareFolder.FolderItem
            Else
                mFolderItem = Form.InheritedItem
            End If
            Return mFolderItem
        End Get
    End Property
    ''' <summary>
    ''' Takes the item selected in the asking form's first combo box. It stays Nothing when there is
    ''' no asking form or no combo box, and it is cached once set.
    ''' </summary>
    Public ReadOnly Property ExistingShare As AddShareProps
        Get
            If mExistingShare IsNot Nothing Then
            ElseIf Form.AskingForm Is Nothing Then
            ElseIf Form.AskingForm.myComboBox1 Is Nothing Then
            Else
                mExistingShare = Form.AskingForm.myComboBox1.SelectedItem
            End If
            Return mExistingShare
        End Get
    End Property
    Public ReadOnly Property FolderData As AddFolder
        Get
            If mFolderData IsNot Nothing Then
            Else
                mFolderData = FolderItem.FolderData
            End If
            Return mFolderData
        End Get
    End Property
    ''' <summary>
    ''' Created on first use and then reused, so every call that goes through LoadReact hits the
    ''' same instance.
    ''' </summary>
    Public ReadOnly Property LoadReact As LoadShareReact
        Get
            If mLoadReact IsNot Nothing Then
            Else
                mLoadReact = New LoadShareReact(Form)
            End If
            Return mLoadReact
        End Get
    End Property
    ''' <summary>
    ''' Rebuilt from the first list view on every read, so each caller gets a fresh snapshot. Items
    ''' whose ShareData has no Permission are skipped; with no items, the list is empty.
    ''' </summary>
    Public ReadOnly Property SharePermissions As List(Of SharePermissionEntry)
        Get
            mSharePermissions = New List(Of SharePermissionEntry)
            For Each objListViewitem As myListViewItem In Form.myListView1.Items
                If objListViewitem.ShareData.Permission Is Nothing Then
                Else
                    mSharePermissions.Add(objListViewitem.ShareData.Permission)
                End If
            Next
            Return mSharePermissions
        End Get
    End Property
    ''' <summary>
    ''' Joins the entries' AsString values with the settings delimiter. Every entry gets the
    ''' delimiter in front, and then the single leading one is removed: entries A and B build
    ''' D+A+D+B and end as A+D+B, where D is the delimiter. No entries give an empty string.
    ''' </summary>
    Public ReadOnly Property SharePermissionsString As String
        Get
            mSharePermissionsString = String.Empty
            For Each objPermission As SharePermissionEntry In SharePermissions
                mSharePermissionsString += Helpers.Delimiters.SettingSaveDelimiter & objPermission.AsString
            Next
            ' Start 1 and count 1 remove only the first delimiter occurrence, which is always the
            ' leading one added in the loop.
            mSharePermissionsString = Replace(mSharePermissionsString, Helpers.Delimiters.SettingSaveDelimiter, String.Empty, 1, 1)
            Return mSharePermissionsString
        End Get
    End Property
    Public ReadOnly Property ShareName As String
        Get
            Return Form.myTextbox1.Text
        End Get
    End Property
    Public ReadOnly Property Comment As String
        Get
            Return Form.myTextbox2.Text
        End Get
    End Property
    Public ReadOnly Property AllowMaximum As Boolean
        Get
            Return Form.myCheckBox1.Checked
        End Get
    End Property
    ''' <summary>
    ''' An empty limit box maps to -1, which is also the value used when AllowMaximum is checked,
    ''' because the checkbox handler empties the box.
    ''' </summary>
    Public ReadOnly Property MaximumAllowed As Int32
        Get
            If Form.myTextbox3.Text = String.Empty Then
                mMaximumAllowed = -1
            Else
                ' Relies on Visual Basic's implicit string-to-Int32 conversion. The Ok path runs
                ' IsMaximumeNotNumeric before any LoadShareOk class reads this property.
                mMaximumAllowed = Form.myTextbox3.Text
            End If
            Return mMaximumAllowed
        End Get
    End Property
    ''' <summary>
    ''' The checks run in order and stop at the first failure, so the user sees at most one message
    ''' per click.
    ''' </summary>
    Private Function IsMissingPermissions() As Boolean
        If IsSharePermissionsNotEmpty Then Return True
        If IsMaximumeEmpty Then Return True
        If IsMaximumeNotNumeric Then Return True
        Return False
    End Function
    ''' <summary>
    ''' Returns True, after telling the user, when no list item carries a permission. Otherwise it
    ''' falls off the end and returns the default False.
    ''' </summary>
    Private Function IsSharePermissionsNotEmpty() As Boolean
        If SharePermissions.Count = 0 Then
            Dim objAsk As New MessageAsker(Nothing)
            objAsk.AskMessageBox(InterfaceStrings.strFrInterfacesNoPermissionsSet, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    ''' <summary>
    ''' Fails only when no limit is allowed and the limit box is empty. Exit Function returns the
    ''' default False.
    ''' </summary>
    Private Function IsMaximumeEmpty() As Boolean
        If AllowMaximum Then Exit Function
        If Form.myTextbox3.Text <> String.Empty Then Exit Function
        Dim objAsk As New MessageAsker(Nothing)
        objAsk.AskMessageBox(InterfaceStrings.strFrInterfaceYoumustenteravalueforMaximumAllowed, InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' With no limit allowed, the text must parse as an Int32 in the current culture, with
    ''' thousands separators permitted, and must be zero or more. For example, "1,000" under an
    ''' en-US culture passes as 1000, while "-5" or "abc" shows a message and returns True.
    ''' </summary>
    Private Function IsMaximumeNotNumeric() As Boolean
        If AllowMaximum Then Exit Function
        Dim intValue As Int32
        If Int32.TryParse(Form.myTextbox3.Text, NumberStyles.Integer Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, intValue) AndAlso intValue >= 0 Then Exit Function
        Dim objAsk As New MessageAsker(Nothing)
        objAsk.AskMessageBox(InterfaceStrings.strFrInterfacestrValuestrText1(Form.myTextbox3.Text), InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
End Class

''' <summary>
''' Deletes every listed subfolder share on the computer and then closes the dialog.
''' </summary>
Public Class LoadShareOkDelSubShares
    Private Form As FormSecond
    Private FormClass As FormShareProps
    Sub New(ByVal sFormClass As FormShareProps)
        Form = sFormClass.Form
        FormClass = sFormClass
    End Sub
    ''' <summary>
    ''' The dialog closes only if every deletion completes. Finish.DoFinish runs in both cases.
    ''' </summary>
    Sub Ok()
        Try
            DeleteShares()
            CloseForm()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        Finally
            Dim objFinish As New Finish
            objFinish.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' Walks each item in the second list view and each share attached to it. Only shares flagged
    ''' IsNormalShare are deleted; all go through ApiShare with the dialog's ComputerItem.
    ''' </summary>
    Private Sub DeleteShares()
        For Each objItem As myListViewItem In Form.myListView2.Items
            For Each objShare As AddShareProps In objItem.Shares
                If objShare.IsNormalShare Then
                    Dim objApiShare As New ApiShare(FormClass.ComputerItem, objShare, False)
                    objApiShare.DeleteShare()
                End If
            Next
        Next
    End Sub
    Private Sub CloseForm()
        Form.Close()
    End Sub
End Class

''' <summary>
''' Creates a single new share from the dialog values.
''' </summary>
Public Class LoadShareOkShareNew
    Private Form As FormSecond
    Private FormClass As FormShareProps
    Sub New(ByVal sFormClass As FormShareProps)
        Form = sFormClass.Form
        FormClass = sFormClass
    End Sub
    ''' <summary>
    ''' An empty share name returns without a message, and the dialog stays open. The Finally block
    ''' still calls DoFinish.
    ''' </summary>
    Sub Ok()
        Try
            If ExistingShareIsMissing() Then
                Exit Sub
            End If
            CreateShare()
            CloseForm()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        Finally
            Dim objFinish As New Finish
            objFinish.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' When the inherited item is a user, its AdsPath goes to DoShare.Create; for any other item,
    ''' Create receives Nothing.
    ''' </summary>
    Private Sub CreateShare()
        If FormClass.Form.InheritedItem.IsUser Then
            Dim objClass As New DoShare(FormClass)
            objClass.Create(FormClass.Form.InheritedItem.AdsPath)
        Else
            Dim objNew As New DoShare(FormClass)
            objNew.Create(Nothing)
        End If
    End Sub
    Private Sub CloseForm()
        Form.Close()
    End Sub
    ''' <summary>
    ''' True when the share-name box is empty.
    ''' </summary>
    Private Function ExistingShareIsMissing() As Boolean
        If Form.myTextbox1.Text = String.Empty Then
        Else
            Exit Function
        End If
        Return True
    End Function
End Class

''' <summary>
''' Applies edits to an existing share, but only if a compared value differs from the share as
''' loaded.
''' </summary>
Public Class LoadShareOkShareChange
    Private Form As FormSecond
    Private FormClass As FormShareProps
    Private mIsChanged As Boolean
    Sub New(ByVal sFormClass As FormShareProps)
        Form = sFormClass.Form
        FormClass = sFormClass
    End Sub
    ''' <summary>
    ''' The dialog closes whether or not anything changed.
    ''' </summary>
    Sub Ok()
        Try
            Me.Change()
            CloseForm()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        Finally
            Dim objFinish As New Finish
            objFinish.DoFinish()
        End Try
    End Sub
    Private Sub Change()
        If IsNotChanged() Then
            Exit Sub
        End If
        Dim objChangeShare As New DoShare(FormClass)
        objChangeShare.Change()
    End Sub
    Private Sub CloseForm()
        Form.Close()
    End Sub
    ''' <summary>
    ''' Compares comment, limit, the allow-maximum flag and the serialized permission string against
    ''' ExistingShare. If none differs, the getter returns the default False.
    ''' </summary>
    Private ReadOnly Property IsChanged As Boolean
        Get
            mIsChanged = False
            If FormClass.Comment <> ExistingShare.Comment Then mIsChanged = True
            If FormClass.MaximumAllowed <> ExistingShare.MaximumAllowed Then mIsChanged = True
            If FormClass.AllowMaximum <> ExistingShare.AllowMaximum Then mIsChanged = True
            If FormClass.SharePermissionsString <> ExistingShare.PermissionsString Then mIsChanged = True
            If mIsChanged Then
                Return True
            End If
        End Get
    End Property
    Private ReadOnly Property ExistingShare As AddShareProps
        Get
            Return FormClass.ExistingShare
        End Get
    End Property
    Private Function IsNotChanged() As Boolean
        If IsChanged Then Exit Function
        Return True
    End Function
End Class

''' <summary>
''' Applies one set of share settings to the home or profile share of every user item inherited by
''' the form. The work runs on a background thread, one user at a time, and updates the progress
''' bar.
''' </summary>
Public Class LoadShareOkShareChangeMultiple
    Private Form As FormSecond
    Private mComment As String
    Private mAllowMaximum As Boolean
    Private mMaximumAllowed As Int32
    Private mImportedSharePermissions As List(Of SharePermissionEntry)
    Private thrChangeShare As Thread
    Private mInt32count As Int32
    Private mBolIsPaused As Boolean
    Private mArrItems As ArrayList
    Private Delegate Sub UiAction()
    ''' <summary>
    ''' Copies the dialog values once, so the worker thread reads these fields and never reads the
    ''' controls.
    ''' </summary>
    Sub New(ByVal sFormClass As FormShareProps)
        Form = sFormClass.Form
        mComment = sFormClass.Comment
        mAllowMaximum = sFormClass.AllowMaximum
        mMaximumAllowed = sFormClass.MaximumAllowed
        mImportedSharePermissions = sFormClass.SharePermissions
    End Sub
    ''' <summary>
    ''' The button caption acts as the state: Ok starts a run, and Stop pauses it.
    ''' </summary>
    Sub Ok()
        Select Case Form.myButton1.Text
            Case InterfaceStrings2.strFrInterfaceOk
                StartClick()
            Case InterfaceStrings2.strFrInterfaceStop
                PauseClick()
        End Select
    End Sub
    Private Sub StartClick()
        DoStopButton()
        SetIsPaused(False)
        DoProgressBarVisible(True)
        DoThreadChangeShare()
    End Sub
    ''' <summary>
    ''' Disables the button until the worker winds down. The paused flag makes the remaining items
    ''' skip, and FinishShare then re-enables the button, restores Ok and clears the wait cursor.
    ''' The user being processed at that moment still finishes.
    ''' </summary>
    Private Sub PauseClick()
        DoButtonEnabled(False)
        SetIsPaused(True)
        DoProgressBarVisible(False)
        DoWait(True)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. FinishShare sits in Finally so the UI is restored even after a
    ''' loop error or a pause.
    ''' </summary>
    Private Sub ChangeShare()
        Try
            DoLoop()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        Finally
            FinishShare()
        End Try
    End Sub
    Private Sub DoLoop()
        For Each objLitem As myListViewItem In ArrItems
            ChangeOneShare(objLitem)
        Next
    End Sub
    ''' <summary>
    ''' Errors are caught per user, so one failing account is reported and the loop goes on to the
    ''' next one.
    ''' </summary>
    Private Sub ChangeOneShare(ByVal sLitem As myListViewItem)
        Try
            If mBolIsPaused Then Exit Sub
            ProgressBarValue(sLitem)
            SetListView(sLitem)
            MakeInvokeProgressbar()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Form.Invoke marshals the progress and output update onto the UI thread and blocks the worker
    ''' until it is done.
    ''' </summary>
    Private Sub MakeInvokeProgressbar()
        Form.Invoke(New UiAction(AddressOf DoInvoke))
    End Sub
    Private Sub DoInvoke()
        WriteTextBox()
        FinishAdjust()
    End Sub
    ''' <summary>
    ''' Also runs through Invoke, because the button and progress bar belong to the UI thread.
    ''' </summary>
    Private Sub FinishShare()
        Form.Invoke(New UiAction(AddressOf DoInvoke2))
    End Sub
    Private Sub DoInvoke2()
        Try
            DoProgressBarVisible(False)
            DoButtonEnabled(True)
            DoOkButton()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        Finally
            Dim misc As New Finish
            misc.DoFinish()
            DoWait(False)
        End Try
    End Sub
    Private Sub DoButtonEnabled(ByVal sBol As Boolean)
        Form.myButton1.Enabled = sBol
    End Sub
    Private Sub FinishAdjust()
        Dim write As New WriteOutput
        write.WriteArrayToBox()
        Dim objFinish As New Finish
        objFinish.DoImmediateAdjust()
    End Sub
    Private Sub WriteTextBox()
        ' The division is floating-point, and the assignment rounds to an integer. For example,
        ' with 4 users, the third item gives 3/4*100 = 75; with 3 users, the first gives 33.33,
        ' which becomes 33.
        Form.myProgressBar1.Value = mInt32count / ArrItems.Count * 100
    End Sub
    Private Sub ProgressBarValue(ByVal sLitem As myListViewItem)
        ' The position is one-based, so the last item yields 100 percent.
        mInt32count = ArrItems.IndexOf(sLitem) + 1
    End Sub
    Private Sub SetListView(ByVal sLitem As myListViewItem)
        ' Messages are disabled (False) so that a bulk run is not interrupted by per-user message
        ' boxes.
        Dim objChangeOne As New LoadShareOkShareChangeOne(Form, mComment, mAllowMaximum, mMaximumAllowed, mImportedSharePermissions, sLitem, False)
        objChangeOne.Ok()
    End Sub
    ''' <summary>
    ''' Application.UseWaitCursor often takes effect only after the mouse moves, so the pointer is
    ''' nudged one pixel to refresh the cursor.
    ''' </summary>
    Private Sub DoWait(ByVal sBol As Boolean)
        Application.UseWaitCursor = sBol
        Cursor.Position = New Point(Cursor.Position.X + 1, Cursor.Position.Y + 1)
    End Sub
    ''' <summary>
    ''' Hiding or showing the bar also resets it to 0, so each run starts from empty.
    ''' </summary>
    Private Sub DoProgressBarVisible(ByVal sBol As Boolean)
        Form.myProgressBar1.Visible = sBol
        Form.myProgressBar1.Value = 0
    End Sub
    Private Sub DoStopButton()
        Form.myButton1.Text = InterfaceStrings2.strFrInterfaceStop
    End Sub
    Private Sub DoOkButton()
        Form.myButton1.Text = InterfaceStrings2.strFrInterfaceOk
    End Sub
    Private Sub SetIsPaused(ByVal sBol As Boolean)
        mBolIsPaused = sBol
    End Sub
    ''' <summary>
    ''' A background thread does not keep the process alive if the application exits mid-run.
    ''' </summary>
    Private Sub DoThreadChangeShare()
        thrChangeShare = New Thread(AddressOf ChangeShare)
        thrChangeShare.IsBackground = True
        thrChangeShare.Priority = ThreadPriority.Normal
        thrChangeShare.Start()
    End Sub
    ''' <summary>
    ''' Built once per instance from the inherited items, keeping only user items. Because Ok
    ''' creates a new instance for each start, every run gets a fresh list; if there are no users,
    ''' the loop does nothing.
    ''' </summary>
    Private ReadOnly Property ArrItems As ArrayList
        Get
            If mArrItems IsNot Nothing Then
            Else
                mArrItems = New ArrayList
                For Each objItem As myListViewItem In Form.InheritedarrLitems
                    If objItem.IsUser Then mArrItems.Add(objItem)
                Next
            End If
            Return mArrItems
        End Get
    End Property
End Class


''' <summary>
''' Changes the home or profile share behind one list item, after confirming that the path, server,
''' WMI connection, folder and share all exist.
''' </summary>
Public Class LoadShareOkShareChangeOne
    Private Form As FormSecond
    Private mComment As String
    Private mAllowMaximum As Boolean
    Private mMaximumAllowed As Int32
    Private mImportedSharePermissions As List(Of SharePermissionEntry)
    Private mComputerItem As myListViewItem
    Private mBolIsMessagebox As Boolean
    Private mUncProps As GetUNCprops
    Private mSharePermissions As List(Of SharePermissionEntry)
    Sub New(ByVal sForm As FormSecond, ByVal sComment As String, ByVal sAllowMaximum As Boolean, ByVal sMaximumAllowed As Int32, ByVal sImportedSharePermissions As List(Of SharePermissionEntry), ByVal sLitem As myListViewItem, ByVal sIsMessagebox As Boolean)
        Form = sForm
        mComment = sComment
        mAllowMaximum = sAllowMaximum
        mMaximumAllowed = sMaximumAllowed
        mImportedSharePermissions = sImportedSharePermissions
        ' The multi-change path passes a user item here; ADEntry reads that item's home or profile
        ' properties from it.
        mComputerItem = sLitem
        mBolIsMessagebox = sIsMessagebox
    End Sub
    Sub Ok()
        Try
            Me.Change()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The UNC path must be non-empty before the local-path checks run, because those checks call
    ''' StartsWith on it.
    ''' </summary>
    Private Sub Change()
        If IsUncPathEmpty() Then Exit Sub
        If Not IsLocalPathOk() Then Exit Sub
        Me.ChangeShare()
    End Sub
    Private Sub ChangeShare()
        ' DoPermissions may return no entries, and in that case the share is left untouched.
        If SharePermissions.Count = 0 Then Exit Sub
        Dim objChangeShare As New DoShare(UNCProps, mComment, mAllowMaximum, mMaximumAllowed, SharePermissions)
        objChangeShare.Change()
    End Sub
    ''' <summary>
    ''' Chooses home or profile properties from the form type and caches them. For any other form
    ''' type it stays Nothing.
    ''' </summary>
    Private ReadOnly Property UNCProps As GetUNCprops
        Get
            If mUncProps IsNot Nothing Then
            ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeMultipleHomeShare Then
                mUncProps = New ADEntry(mComputerItem).HomeProps
            ElseIf Form.FormType.TypeIsFileSystemAndSharingChangeMultipleProfileShare Then
                mUncProps = New ADEntry(mComputerItem).ProfileProps
            End If
            Return mUncProps
        End Get
    End Property
    Private ReadOnly Property SharePermissions As List(Of SharePermissionEntry)
        Get
            If mSharePermissions IsNot Nothing Then
            Else
                mSharePermissions = New DoPermissions(mImportedSharePermissions, UNCProps, mBolIsMessagebox).SharePermissions
            End If
            Return mSharePermissions
        End Get
    End Property
    ''' <summary>
    ''' True for both a Nothing path and an empty path.
    ''' </summary>
    Private Function IsUncPathEmpty() As Boolean
        If UNCProps.UNCpath Is Nothing Then
        ElseIf UNCProps.UNCpath = String.Empty Then
        Else
            Exit Function
        End If
        Return True
    End Function
    ''' <summary>
    ''' Each check shows its own message through AducPlus.Message and stops the chain. Only a path
    ''' that passes all five is changed.
    ''' </summary>
    Private Function IsLocalPathOk() As Boolean
        If IsPathMissing() Then Exit Function
        If IsComputerObjNotEmpty() Then Exit Function
        If IsWmiNotConnected() Then Exit Function
        If IsDirNotExisting() Then Exit Function
        If IsShareNotExisting() Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Only a path that starts with the UNC prefix continues. Any other path is reported as a local
    ''' share path.
    ''' </summary>
    Private Function IsPathMissing() As Boolean
        If UNCProps.UNCpath.StartsWith(StringResources2.UncPrefix) Then Exit Function
        Dim objAsk As New AducPlus.Message(Form, mBolIsMessagebox)
        objAsk.Show(InterfaceStrings.strFrInterfaceLocalSharePath(UNCProps.UNCpath))
        Return True
    End Function
    Private Function IsComputerObjNotEmpty() As Boolean
        If UNCProps.RetComputerItem IsNot Nothing Then Exit Function
        Dim objAsk As New AducPlus.Message(Form, mBolIsMessagebox)
        objAsk.Show(InterfaceStrings.strFrInterfacedoesnotexist(UNCProps.RetServer))
        Return True
    End Function

    Private Function IsWmiNotConnected() As Boolean
        If UNCProps.RetComputerItem().Checker.IsWmiConnected Then Exit Function
        Dim objAsk As New AducPlus.Message(Form, mBolIsMessagebox)
        objAsk.Show(UNCProps.RetComputerItem.Checker.Message)
        Return True
    End Function
    Private Function IsDirNotExisting() As Boolean
        If UNCProps.RetDirInfo.Exists Then Exit Function
        Dim objAsk As New AducPlus.Message(Form, mBolIsMessagebox)
        objAsk.Show(InterfaceStrings.strFrInterfacefolderdoesnotexist(UNCProps.RetLocalPath))
        Return True
    End Function
    Private Function IsShareNotExisting() As Boolean
        If UNCProps.RetShareName IsNot Nothing Then Exit Function
        Dim objAsk As New AducPlus.Message(Form, mBolIsMessagebox)
        objAsk.Show(InterfaceStrings.strFrInterfacesharedoesnotexist(UNCProps.RetLocalPath))
        Return True
    End Function
End Class

''' <summary>
''' Creates one share per folder in the second list view, naming each from a template that contains
''' a placeholder.
''' </summary>
Public Class LoadShareOkShareSubs
    Private Form As FormSecond
    Private FormClass As FormShareProps
    Sub New(ByVal sFormClass As FormShareProps)
        Form = sFormClass.Form
        FormClass = sFormClass
    End Sub
    ''' <summary>
    ''' Both guards return without a message and leave the dialog open; DoFinish still runs.
    ''' </summary>
    Sub Ok()
        Try
            If PrefixIsMissing() Then Exit Sub
            If CarretNotReplaced() Then Exit Sub
            ShareSubs()
            CloseForm()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        Finally
            Dim objFinish As New Finish
            objFinish.DoFinish()
        End Try
    End Sub
    ''' <summary>
    ''' A new LoadShareOkShareSub is used for each folder, so its cached share name and permissions
    ''' never carry over between folders. Each one traps its own errors, so a single bad folder does
    ''' not stop the rest.
    ''' </summary>
    Private Sub ShareSubs()
        For Each objListitem As myListViewItem In Form.myListView2.Items
            Dim objCreate As New LoadShareOkShareSub(FormClass)
            objCreate.Share(objListitem.DirInfo)
        Next
    End Sub
    Private Sub CloseForm()
        Form.Close()
    End Sub
    Private Function PrefixIsMissing() As Boolean
        If Form.myTextbox1.Text = String.Empty Then
        Else
            Exit Function
        End If
        Return True
    End Function
    ''' <summary>
    ''' Returns True when the template lacks the placeholder, which blocks sharing because every
    ''' folder would otherwise get the same name. When the placeholder is present, it returns the
    ''' default False.
    ''' </summary>
    Private Function CarretNotReplaced() As Boolean
        If Form.myTextbox1.Text.Contains(PrimaryStrings2.ShareCreatedPlaceholder) Then
        Else
            Return True
        End If
    End Function
End Class

''' <summary>
''' Creates the share for a single subfolder using the dialog's comment, limit and permissions.
''' </summary>
Public Class LoadShareOkShareSub
    Private Form As FormSecond
    Private FormClass As FormShareProps
    Private mDirInfo As DirectoryInfo
    Private BoolOwners As Boolean
    Private mSharePermissions As List(Of SharePermissionEntry)
    Private mShareName As String
    Sub New(ByVal sFormClass As FormShareProps)
        Form = sFormClass.Form
        FormClass = sFormClass
    End Sub
    Sub Share(ByVal sDirInfo As DirectoryInfo)
        Try
            ImportDirInfo(sDirInfo)
            CreateShare()
        Catch ex As Exception
            Dim objErr As New ErrControl(ex)
            objErr.FormErCon()
        End Try
    End Sub
    Private Sub ImportDirInfo(ByVal sDirInfo As DirectoryInfo)
        mDirInfo = sDirInfo
    End Sub
    ''' <summary>
    ''' The folder's local path comes from DirInfo.GetLocalPath. An empty permission result from
    ''' DoPermissions skips the folder.
    ''' </summary>
    Private Sub CreateShare()
        If SharePermissions.Count = 0 Then Exit Sub
        Dim objCreate As New DoShare(FormClass.ComputerItem, mDirInfo.Name, ShareName, FormClass.Comment, DirInfo.GetLocalPath(mDirInfo), FormClass.AllowMaximum, FormClass.MaximumAllowed, SharePermissions)
        objCreate.Create(Nothing)
    End Sub
    Private ReadOnly Property SharePermissions As List(Of SharePermissionEntry)
        Get
            If mSharePermissions IsNot Nothing Then
            Else
                mSharePermissions = New DoPermissions(FormClass.SharePermissions, ShareName, mDirInfo.Name, DirInfo.GetLocalPath(mDirInfo), FormClass.ComputerItem, False).SharePermissions
            End If
            Return mSharePermissions
        End Get
    End Property
    ''' <summary>
    ''' Replaces every placeholder in the template with the folder name. For example, with the text
    ''' "data_" followed by the placeholder and a folder named Sales, the result is "data_Sales".
    ''' </summary>
    Private ReadOnly Property ShareName As String
        Get
            If mShareName IsNot Nothing Then
            Else
                mShareName = Form.myTextbox1.Text.Replace(PrimaryStrings2.ShareCreatedPlaceholder, mDirInfo.Name)
            End If
            Return mShareName
        End Get
    End Property
End Class
End Namespace

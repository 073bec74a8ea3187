' Fills a form's list view from the directory on background threads and lets one button both start
' and stop the work. For container form types, FormListAdFolderProps starts a PropsFromThread that
' walks the inherited item's directory children. For menu form types it starts a PropsFromMenu
' that rebuilds the user items the list was seeded with. Each worker stamps a random ThreadNumber
' on the list view and keeps going only while the list view still carries that number and has not
' been disposed, so a new run or a Stop retires the old worker. All changes to the list view go
' through Invoke on the UI thread.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Public Class FormListAdFolderProps
    Private FormS As FormSecond
    Private myListView As myListView
    Private Task As Threading.Thread
    Private WorkThreadActive As Boolean
    Private PropsFromThread As PropsFromThread
    Private PropsFromMenu As PropsFromMenu

    Public Sub New(ByVal sForm As FormSecond)
        FormS = sForm
        myListView = sForm.myListView1
    End Sub

    Public Sub LoadToForm()
        Load()
        LoadMenu()
    End Sub

    Private Sub Load()
        AddHandler FormS.myButton1.Click, AddressOf ClickEventButton
    End Sub

    ''' <summary>
    ''' Only menu form types are seeded. Each inherited item that IsUser is added as a stripped
    ''' clone with an empty entry, ready for PropsFromMenu to rebuild on Run.
    ''' </summary>
    Private Sub LoadMenu()
        If Not IsMenu Then
            Exit Sub
        End If

        Menu()
    End Sub

    Private Sub Menu()
        For Each ItemHome As myListViewItem In FormS.InheritedarrLitems
            If ItemHome.IsUser Then
                Dim NewListViewItem As New ADListView(ItemHome.CloneAndStrip, myListView)
                NewListViewItem.AddEmptyItem()
            End If
        Next
    End Sub


    Private Delegate Sub ListAction()
    ''' <summary>
    ''' The button caption doubles as its state: the Run caption starts a run, the Stop caption
    ''' stops it, and any other caption does nothing.
    ''' </summary>
    Private Sub ClickEventButton()
        Select Case FormS.myButton1.Text
            Case InterfaceStrings2.strFrInterfaceRun
                ClickEventRunButton()
            Case InterfaceStrings2.strFrInterfaceStop
                ClickEventStopButton()
        End Select

    End Sub

    ''' <summary>
    ''' The caption is switched to Stop and the menu strip is disabled before a worker starts. A
    ''' worker that finishes while still current restores both itself.
    ''' </summary>
    Private Sub ClickEventRunButton()
        ChangeControlsProperties1()
        FormListview()
        ChangeControlsProperties2()
    End Sub

    Private Sub ChangeControlsProperties1()
        TextFormS(InterfaceStrings2.strFrInterfaceStop)
        EnableFormS(False)
    End Sub

    ''' <summary>
    ''' A new PropsFromThread for each run leaves an earlier worker holding its old ThreadNumber.
    ''' That number stops matching the list view once DoAll stamps a new one.
    ''' </summary>
    Private Sub FormListview()
        If Not IsContainer Then
            Exit Sub
        End If

        FromThreadListview()
        PropsFromThread = New PropsFromThread(FormS)
        FromThread.DoAll()
    End Sub

    Private Sub ChangeControlsProperties2()
        If Not IsMenu Then
            Exit Sub
        End If

        PropsFromMenu = New PropsFromMenu(FormS)
        FromMenu.DoAll()
    End Sub

    ''' <summary>
    ''' Stop does not abort the thread. Setting ThreadNumber to Nothing stores 0, which differs from
    ''' any number the getter draws (those are at least 1). The worker's next WorkThreadAktiv check
    ''' therefore fails and it winds down: a run stamped 4711 compares 4711 with 0 and leaves its
    ''' loop.
    ''' </summary>
    Private Sub ClickEventStopButton()
        ChangeControlsProperties3()
        FormVariable()
        ChangeControlsProperties4()
    End Sub

    ''' <summary>
    ''' Stop restores the caption, menu strip and cursor here because a worker that is no longer
    ''' current skips its own UI cleanup.
    ''' </summary>
    Private Sub ChangeControlsProperties3()
        TextFormS(InterfaceStrings2.strFrInterfaceRun)
        EnableFormS(True)
        CursorW(False)
    End Sub

    Private Sub FormVariable()
        If Not IsContainer Then
            Exit Sub
        End If

        FromThread.ThreadNumber = Nothing
    End Sub

    Private Sub ChangeControlsProperties4()
        If Not IsMenu Then
            Exit Sub
        End If

        FromMenu.ThreadNumber = Nothing
    End Sub

    ''' <summary>
    ''' EndUpdate in Finally keeps the list view from staying frozen if Clear throws.
    ''' </summary>
    Private Sub FromThreadListview()
        Try
            myListView.BeginUpdate()
            myListView.Items.Clear()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            myListView.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' The one-pixel pointer move makes the cursor shape refresh after UseWaitCursor changes.
    ''' </summary>
    Private Sub CursorW(ByVal a As Boolean)
        myListView.UseWaitCursor = a
        Windows.Forms.Cursor.Position = New Point(Windows.Forms.Cursor.Position.X + 1, Windows.Forms.Cursor.Position.Y + 1)
    End Sub

    Private Sub EnableFormS(ByVal b As Boolean)
        FormS.myMenStrip.Enabled = b
    End Sub

    Private Sub TextFormS(ByVal a As String)
        FormS.myButton1.Text = a
    End Sub

    ''' <summary>
    ''' Each run creates a fresh instance, so a worker from an earlier run keeps its own state. The
    ''' property returns the current one.
    ''' </summary>
    Private ReadOnly Property FromThread As PropsFromThread
        Get
            If PropsFromThread Is Nothing Then
                PropsFromThread = New PropsFromThread(FormS)
            End If
            Return PropsFromThread
        End Get
    End Property


    Private ReadOnly Property FromMenu As PropsFromMenu
        Get
            If PropsFromMenu Is Nothing Then
                PropsFromMenu = New PropsFromMenu(FormS)
            End If
            Return PropsFromMenu
        End Get
    End Property

    Private ReadOnly Property IsMenu() As Boolean
        Get
            If Not (FormS.FormType.TypeIsFileSystemAndSharingListHomePropsMenu OrElse _
                    FormS.FormType.TypeIsFileSystemAndSharingListProfilePropsMenu) Then
                Return False
            End If
            Return True
        End Get
    End Property

    Private ReadOnly Property IsContainer() As Boolean
        Get
            If Not (FormS.FormType.TypeIsFileSystemAndSharingListHomeProps OrElse _
                    FormS.FormType.TypeIsFileSystemAndSharingListProfileProps) Then
                Return False
            End If
            Return True
        End Get
    End Property

End Class

''' <summary>
''' Handles one run of the recursive directory walk. DoAll resets the run, hooks the list view's
''' Disposed event, stamps ThreadNumber on the list view and starts the thread. The thread adds each
''' matching child through Invoke and ends in CursorWUI.
''' </summary>
Public Class PropsFromThread
    Private FormS As FormSecond
    Private myListView As myListView
    Private myLitem As myListViewItem
    Private Task As Threading.Thread
    Private NewMylistViewItem As myListViewItem
    ''' <summary>
    ''' Only the Disposed handler sets this, and WorkThreadAktiv treats True as stopped.
    ''' </summary>
    Private WorkThreadActive As Boolean
    Private _conn As DirectoryEntry
    ''' <summary>
    ''' -100 is the unset sentinel that makes the ThreadNumber getter draw a new random number.
    ''' </summary>
    Private _ThreadNumber As Integer = -100

    Public Sub New(ByVal sForm As FormSecond)
        FormS = sForm
        myListView = sForm.myListView1
        myLitem = sForm.InheritedItem
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. The worker's closing CursorWUISub reaches the UI thread through
    ''' Invoke, so it cannot run until DoAll returns and the wait cursor set in Finally is in place.
    ''' </summary>
    Public Sub DoAll()
        Try

            ResetRunState()
            Load()
            Listview()
            FormListView()

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            CursorW(True)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing both makes the next reads create a new DirectoryEntry and draw a new random
    ''' ThreadNumber.
    ''' </summary>
    Private Sub ResetRunState()
        Conn = Nothing
        ThreadNumber = -100
    End Sub

    Private Sub Load()
        AddHandler myListView.Disposed, AddressOf CursorWUIDisposedEventHandler
    End Sub

    Private Sub Listview()
        myListView.ThreadNumber = ThreadNumber
    End Sub

    Private Sub FormListView()
        Task = New Threading.Thread(AddressOf BackgroundWork)
        Task.IsBackground = True
        Task.Priority = Threading.ThreadPriority.Normal
        Task.Start()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread. CursorWUI in Finally runs whether the walk finished, was stopped
    ''' or threw.
    ''' </summary>
    Private Sub BackgroundWork()
        Try
            GetChildren(Conn)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            CursorWUI()
        End Try
    End Sub


    ''' <summary>
    ''' Every child is checked against WorkThreadAktiv before use, so a Stop or disposal ends the
    ''' walk at the next child, including inside nested containers.
    ''' </summary>
    Private Sub GetChildren(ByVal TopContainer As DirectoryEntry)
        For Each sub1 As DirectoryEntry In TopContainer.Children
            If Not WorkThreadAktiv() Then
                Exit Sub
            End If

            GetItem(sub1)
        Next

    End Sub


    ''' <summary>
    ''' An error from one child is reported and the walk moves on to its siblings. The schema class
    ''' is lowercased with the current culture before the comparisons below.
    ''' </summary>
    Private Sub GetItem(ByVal sub1 As DirectoryEntry)
        Try
            Dim Objectclass As String = sub1.SchemaClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            AdUserOrGroup(sub1, Objectclass)
            Container(sub1, Objectclass)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Only children whose lowercased class equals Message02 become list items.
    ''' </summary>
    Private Sub AdUserOrGroup(ByVal sub1 As DirectoryEntry, ByVal Objectclass As String)
        If Objectclass <> StringTableTwo.Message02 Then
            Exit Sub
        End If

        FormListviewItem(New myListViewItem(sub1, Objectclass))
    End Sub

    ''' <summary>
    ''' A child is walked into only when myCheckBox1 is checked and its class is Message06,
    ''' Message10 or Message09.
    ''' </summary>
    Private Sub Container(ByVal sub1 As DirectoryEntry, ByVal Objectclass As String)
        If IsNotChecked() Then
            Exit Sub
        End If

        If Objectclass <> StringTableTwo.Message06 AndAlso Objectclass <> StringTableTwo.Message10 AndAlso Objectclass <> StringTableTwo.Message09 Then
            Exit Sub
        End If

        GetChildren(sub1)
    End Sub

    ''' <summary>
    ''' NewMylistViewItem is one shared field. Invoke blocks the worker until FromThreadSub has
    ''' added the item, so the field is not overwritten before the UI thread reads it.
    ''' </summary>
    Private Sub FormListviewItem(ByVal sItem As myListViewItem)
        Try
            If Not WorkThreadAktiv() Then
                Exit Sub
            End If
            SetNewMylistViewItem(sItem)
            InvokeFromThread()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Sub SetNewMylistViewItem(ByVal sItem As myListViewItem)
        NewMylistViewItem = New ADListView(sItem, myListView).RetItem
    End Sub

    Private Sub InvokeFromThread()
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        myListView.Invoke(New ThreadUiCallback(AddressOf FromThreadSub))
    End Sub

    Private Delegate Sub ThreadUiCallback()
    ''' <summary>
    ''' Checks again on the UI thread because a Stop can happen between the worker's check and this
    ''' callback. After the add, the status label is updated from the list view.
    ''' </summary>
    Private Sub FromThreadSub()
        Try
            If Not WorkThreadAktiv() Then
                Exit Sub
            End If

            BeginUpdate()
            ListviewAddItem()
            FinishF()

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndUpdate()
        End Try

    End Sub

    Private Sub ListviewAddItem()
        myListView.Items.Add(NewMylistViewItem)
    End Sub

    Private Sub FinishF()
        Helpers.GridHelpers.ToolStrip(myListView, FormS.myToolStripStatusLabel1)
    End Sub

    ''' <summary>
    ''' When this worker is stopped, superseded or disposed, the UI is left alone and only the
    ''' connection is closed, on the worker thread. Otherwise cleanup runs on the UI thread.
    ''' </summary>
    Private Sub CursorWUI()
        If Not WorkThreadAktiv() Then
            FinishDirectoryEntry()
            Exit Sub
        End If

        myListView.Invoke(New ThreadUiCallback(AddressOf CursorWUISub))
    End Sub

    ''' <summary>
    ''' The connection is closed and the Disposed handler is removed in every case. The caption,
    ''' menu strip and cursor are restored only if this run is still current.
    ''' </summary>
    Private Sub CursorWUISub()
        Try
            Finish()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            FinishDirectoryEntry()
            RemoveHandler myListView.Disposed, AddressOf CursorWUIDisposedEventHandler
            FinishThreadFS()
            EnableFormS()
            CursorW(False)
        End Try
    End Sub



    Private Sub BeginUpdate()
        myListView.BeginUpdate()
    End Sub

    Private Sub EndUpdate()
        myListView.EndUpdate()
    End Sub

    Private Sub CursorW(ByVal a As Boolean)
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        myListView.UseWaitCursor = a
        Windows.Forms.Cursor.Position = New Point(Windows.Forms.Cursor.Position.X + 1, Windows.Forms.Cursor.Position.Y + 1)
    End Sub

    Private Sub FinishThreadFS()
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        FormS.myButton1.Text = InterfaceStrings2.strFrInterfaceRun

    End Sub

    Private Sub EnableFormS()
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        FormS.myMenStrip.Enabled = True
    End Sub

    Private Sub Finish()
        Dim FinishF As New Finish
        FinishF.DoFinish()
    End Sub


    ''' <summary>
    ''' Errors while closing are reported rather than thrown, so the cleanup steps after this call
    ''' still run.
    ''' </summary>
    Private Sub FinishDirectoryEntry()
        Try
            If Not Conn Is Nothing Then Conn.Close()
            If Not Conn Is Nothing Then Conn.Dispose()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Disposing the list view marks this worker stopped, clears the wait cursor and moves the
    ''' pointer back by one pixel.
    ''' </summary>
    Private Sub CursorWUIDisposedEventHandler()
        WorkThreadActive = True
        myListView.UseWaitCursor = False
        Windows.Forms.Cursor.Position = New Point(Windows.Forms.Cursor.Position.X - 1, Windows.Forms.Cursor.Position.Y - 1)
    End Sub

    ''' <summary>
    ''' Created on first read from the inherited item's AdsPath with the lowercase LDAP prefix
    ''' replaced, using no explicit credentials and UiControls.AuthType.
    ''' </summary>
    Private Property Conn() As DirectoryEntry
        Get
            If _conn Is Nothing Then
                _conn = New DirectoryEntry(myLitem.AdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
            End If
            Return _conn
        End Get
        Set(ByVal Value As DirectoryEntry)
            _conn = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter draws Random.Next(1, NumericLimits.ValueUpperD), so a drawn number is at least 1
    ''' and below that limit, and keeps it until it is reset to -100. Setting 0, as Stop does
    ''' through Nothing, also unhooks the Disposed handler.
    ''' </summary>
    Public Property ThreadNumber() As Integer
        Get
            If _ThreadNumber = -100 Then
                Dim r As New Random()
                _ThreadNumber = r.Next(1, NumericLimits.ValueUpperD)
            End If
            Return _ThreadNumber
        End Get
        Set(ByVal Value As Integer)
            _ThreadNumber = Value
            If Value = 0 Then RemoveHandler myListView.Disposed, AddressOf CursorWUIDisposedEventHandler
        End Set
    End Property

    Private ReadOnly Property IsSameThreadNumber As Boolean
        Get
            Return myListView.ThreadNumber = ThreadNumber
        End Get
    End Property

    ''' <summary>
    ''' Returns True only while the list view is not disposed and still holds this instance's
    ''' number. Every other path falls through to the default of False. For example, run A stamps 42
    ''' and a later run B stamps 917; A's next check compares 917 with 42 and stops A.
    ''' </summary>
    Private Function WorkThreadAktiv() As Boolean
        If WorkThreadActive Then Return False

        If IsSameThreadNumber Then
            Return True
        End If

    End Function

    ''' <summary>
    ''' True when the box is unchecked. When it is checked, the empty branch falls through to False.
    ''' </summary>
    Private Function IsNotChecked() As Boolean
        If FormS.myCheckBox1.Checked Then

        Else
            Return True
        End If

    End Function


End Class
''' <summary>
''' Rebuilds the items already in the list view. Each one is stripped, rebuilt through ADListView on
''' the worker thread and swapped back in at the same position. It stops under the same ThreadNumber
''' and Disposed rules as PropsFromThread.
''' </summary>
Public Class PropsFromMenu
    Private FormS As FormSecond
    Private myListView As myListView
    Private Task As Threading.Thread
    Private NewMylistViewItem As myListViewItem
    Private WorkThreadActive As Boolean
    Private arrMyListViewItem As ArrayList
    Private _ThreadNumber As Integer = -100

    Public Sub New(ByVal sForm As FormSecond)
        FormS = sForm
        myListView = sForm.myListView1
    End Sub

    Public Sub DoAll()
        Try
            ResetRunState()
            Load()
            Listview()
            ListTolv()
            FormListView()

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            CursorW(True)
        End Try
    End Sub

    ''' <summary>
    ''' Each run gets a new snapshot list, and -100 forces a new random ThreadNumber.
    ''' </summary>
    Private Sub ResetRunState()
        ThreadNumber = -100
        arrMyListViewItem = New ArrayList
    End Sub

    Private Sub Load()
        AddHandler myListView.Disposed, AddressOf CursorWUIDisposedEventHandler
    End Sub

    Private Sub Listview()
        myListView.ThreadNumber = ThreadNumber
    End Sub

    ''' <summary>
    ''' Taking a snapshot lets the worker iterate a list that the replacements AddNewMlvi makes in
    ''' myListView.Items do not change. Sub-items are cleared first, on the UI thread.
    ''' </summary>
    Private Sub ListTolv()
        For Each myLitem As myListViewItem In myListView.Items
            myLitem.ClearSubItems()
            arrMyListViewItem.Add(myLitem)
        Next

    End Sub

    Private Sub FormListView()
        Task = New Threading.Thread(AddressOf BackgroundWork)
        Task.IsBackground = True
        Task.Priority = Threading.ThreadPriority.Normal
        Task.Start()
    End Sub

    ''' <summary>
    ''' InvokeFromThread in Finally runs the closing UI cleanup once the loop ends. After a Stop,
    ''' each remaining item returns at once.
    ''' </summary>
    Private Sub BackgroundWork()
        Try
            For Each myLitem As myListViewItem In arrMyListViewItem
                FormListviewItem(myLitem)
            Next

        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            InvokeFromThread()
        End Try
    End Sub


    Private Sub FormListviewItem(ByVal myLitem As myListViewItem)
        Try
            If Not WorkThreadAktiv() Then
                Exit Sub
            End If
            SetNewMylistViewItem(myLitem)
            InvokeNewMlvi()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub

    Private Sub SetNewMylistViewItem(ByVal myLitem As myListViewItem)
        NewMylistViewItem = New ADListView(myLitem.CloneAndStrip, myListView).RetItem
    End Sub

    ''' <summary>
    ''' Invoke blocks the worker until PropsFromMLVI has used NewMylistViewItem, so the shared field
    ''' is not overwritten in the middle of that use.
    ''' </summary>
    Private Sub InvokeNewMlvi()
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        myListView.Invoke(New MenuUiCallback(AddressOf PropsFromMLVI))
    End Sub

    Private Delegate Sub MenuUiCallback()
    Private Sub PropsFromMLVI()
        Try
            If Not WorkThreadAktiv() Then
                Exit Sub
            End If
            BeginUpdate()
            myLitemChangeProps()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' The first item with the same AdsPath is replaced. If none matches, for example because that
    ''' item was removed, the rebuilt item is dropped.
    ''' </summary>
    Private Sub myLitemChangeProps()
        Dim FoundItem As myListViewItem
        For Each MyListViewItem As myListViewItem In myListView.Items
            FoundItem = If(MyListViewItem.AdsPath = NewMylistViewItem.AdsPath, NewMylistViewItem, Nothing)
            If Not FoundItem Is Nothing Then
                AddNewMlvi(MyListViewItem)
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserting at the old index and then removing the old item keeps the position. For example,
    ''' the new item inserted at index 3 pushes the old one to 4, and removing the old one leaves
    ''' the new item at 3.
    ''' </summary>
    Private Sub AddNewMlvi(ByVal myLitem As myListViewItem)
        myListView.Items.Insert(myListView.Items.IndexOf(myLitem), NewMylistViewItem)
        myListView.Items.Remove(myLitem)
    End Sub

    ''' <summary>
    ''' A stopped or superseded worker skips all UI cleanup, because the Stop handler has already
    ''' restored the controls.
    ''' </summary>
    Private Sub InvokeFromThread()
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        myListView.Invoke(New MenuUiCallback(AddressOf CursorWUISub))
    End Sub

    ''' <summary>
    ''' EnableFormS resets the caption to Run and DisableFormS re-enables the menu strip. Both
    ''' steps, and the cursor reset, happen only if this run is still current.
    ''' </summary>
    Private Sub CursorWUISub()
        Try
            Finish()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            RemoveHandler myListView.Disposed, AddressOf CursorWUIDisposedEventHandler
            EnableFormS()
            DisableFormS()
            CursorW(False)
        End Try
    End Sub

    Private Sub BeginUpdate()
        myListView.BeginUpdate()
    End Sub

    Private Sub EndUpdate()
        myListView.EndUpdate()
    End Sub

    Private Sub CursorW(ByVal a As Boolean)
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        myListView.UseWaitCursor = a
        Windows.Forms.Cursor.Position = New Point(Windows.Forms.Cursor.Position.X + 1, Windows.Forms.Cursor.Position.Y + 1)
    End Sub

    Private Sub EnableFormS()
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        FormS.myButton1.Text = InterfaceStrings2.strFrInterfaceRun
    End Sub

    Private Sub DisableFormS()
        If Not WorkThreadAktiv() Then
            Exit Sub
        End If

        FormS.myMenStrip.Enabled = True
    End Sub

    Private Sub Finish()
        Dim FinishF As New Finish
        FinishF.DoFinish()
    End Sub

    Private Sub CursorWUIDisposedEventHandler()
        WorkThreadActive = True
        myListView.UseWaitCursor = False
        Windows.Forms.Cursor.Position = New Point(Windows.Forms.Cursor.Position.X - 1, Windows.Forms.Cursor.Position.Y - 1)
    End Sub

    Public Property ThreadNumber() As Integer
        Get
            If _ThreadNumber = -100 Then
                Dim r As New Random()
                _ThreadNumber = r.Next(1, NumericLimits.ValueUpperD)
            End If
            Return _ThreadNumber
        End Get
        Set(ByVal Value As Integer)
            _ThreadNumber = Value
            If Value = 0 Then RemoveHandler myListView.Disposed, AddressOf CursorWUIDisposedEventHandler
        End Set
    End Property

    Private ReadOnly Property IsSameThreadNumber As Boolean
        Get
            Return myListView.ThreadNumber = ThreadNumber
        End Get
    End Property

    ''' <summary>
    ''' Same rule as PropsFromThread: the worker is stopped after disposal and otherwise current
    ''' only while the list view holds this number. A mismatch falls through to False.
    ''' </summary>
    Private Function WorkThreadAktiv() As Boolean
        If WorkThreadActive Then Return False

        If IsSameThreadNumber Then
            Return True
        End If
    End Function

End Class
End Namespace

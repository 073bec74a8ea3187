' Runs a filter window's scan: a worker thread walks the FilterAdProps item list and calls
' FilterAdCreateSubItemsOther.Create for each item of the matching category. It hands every item
' to the UI thread through Form.Invoke, where the item is added to the list view if it passes the
' filters. After the loop a Nothing end marker goes through the same path, so FilterAdProps
' restores the idle form. Stop sets the abort flag before any thread abort, so the worker's
' Finally blocks skip Invoke, and then restores the form itself.
Imports System.Threading
Imports System.DirectoryServices
Namespace AducPlus
Public Class FormFilterAdAll
    Private Thread As Thread
    Private FillCallback As New ItemCallback(AddressOf FillAllObjects)
    Public Form As FormSecond
    Private sFilterAdProps As FilterAdProps
    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub
    Public Sub LoadForm()
        If Form.FormType.IsScanAll = False Then Exit Sub
        FilterAdProps.LoadInheritedItems()
    End Sub
    Public Sub Abort()
        AbortInternal()
        AbortDevelop()
    End Sub
    Private Sub AbortInternal()
        FilterAdProps.IsAborted = True
    End Sub
    Private Sub AbortDevelop()
        ' A thread abort is used only while Form.IsWait is True, during the directory search
        ' inside ArrThreadItems; otherwise the loop stops at its next abort check between items.
        If Form.IsWait = False Then Exit Sub
        If Thread Is Nothing Then Exit Sub
        If Thread.IsAlive = False Then Exit Sub
        FilterAdSurround.AbortWorker(Thread)
    End Sub
    Public Sub Buttons(ByVal sButton As myButton)
        ' Dispatches on the button's current text, which FilterAdSurround sets; any other text
        ' does nothing.
        Dim strText As String = sButton.Text
        If strText = Localization.InterfaceStrings2.strFrInterfaceRun Then
            DoButtonRun()
        ElseIf strText = Localization.InterfaceStrings2.strFrInterfaceStop Then
            DoButtonStop()
        End If
    End Sub
    Public Sub DoCheckboxes(ByVal sCheckBox As myCheckBox)
        Try
            ' A checkbox change refills the list on the UI thread from the cached items without
            ' searching again.
            ReFillAllObjects()
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        End Try
    End Sub
    Private Sub ReFillAllObjects()
        ' Without gathered items there is nothing cached to refill, and reading ArrThreadItems
        ' would start a search.
        If FilterAdProps.ArrIsGathered = False Then Exit Sub
        FilterAdProps.PreRun()
        GetThread()
    End Sub
    Private Sub GetThread()
        For Each Item As FilterAdData In FilterAdProps.ArrThreadItems
            FillAllObjects(Item)
        Next
    End Sub
    Private Sub DoButtonRun()
        ' The counter is cleared here and not in PreRun, so checkbox refills keep the count of the
        ' last run.
        FilterAdProps.intProcessedThreadItems = 0
        FilterAdProps.PreRun()
        Dim FormclassES As New FilterAdSurround(Form)
        FormclassES.SetForm(False)
        Thread = New System.Threading.Thread(AddressOf RunThread) 'Instantiates the thread
        Thread.Start() 'Starts the thread
    End Sub
    Private Sub DoButtonStop()
        Abort()
        FilterAdProps.DoEnd()
    End Sub
    Public Sub RunThread()
        Try
            ' The first read of ArrThreadItems may run the directory search on this thread.
            For Each ThreadData As FilterAdData In FilterAdProps.ArrThreadItems
                If IsAbortedInternal() = True Then Exit Sub
                RunItem(ThreadData)
            Next
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        Finally
            ' Sends the end marker whether the loop finishes, stops on the abort flag or fails;
            ' WriteItem drops it once aborted.
            WriteItem(Nothing)
        End Try
    End Sub
    Private Sub RunItem(ByVal a As FilterAdData)
        Try
            ' Items of another category get no sub-items and are not counted, but the Finally
            ' below still sends them to the UI thread, where they are dropped while progress still
            ' advances.
            If CheckProps(a.lItem) = True Then Exit Sub
            GetThreadItem(a)
            SetCounter()
        Catch ex As System.Threading.ThreadAbortException
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        Finally
            WriteItem(a)
        End Try
    End Sub
    Private Sub GetThreadItem(ByVal a As FilterAdData)
        Dim CreateClass As New FilterAdCreateSubItemsOther(a)
        CreateClass.Create(Form.myListView1)
    End Sub
    Private Sub SetCounter()
        FilterAdProps.SetProcessedCounter()
    End Sub
    Private Sub WriteItem(ByVal a As FilterAdData)
        Try
            ' Once aborted, nothing more is marshalled; a missing or disposed form is also
            ' skipped, since Invoke needs a live window.
            If IsAbortedInternal() = True Then Exit Sub
            If Form Is Nothing = True Then Exit Sub
            If Form.IsDisposed = True Then Exit Sub
            Form.Invoke(FillCallback, a)
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        End Try
    End Sub
    Private Sub FillAllObjects(ByVal a As FilterAdData)
        Try
            ' The end marker leaves the Try at once, but the Finally still passes it to DoOther,
            ' which restores the form.
            If Continue1(a) = True Then Exit Sub
            If CheckProps(a.lItem) = True Then Exit Sub
            If CheckDisabled(a.lItem) = True Then Exit Sub
            FilterAdProps.DoAddItem(a.lItem)
        Catch ex As Exception
            Dim ErrorControl As New ErrControl(ex)
            ErrorControl.FormErCon()
        Finally
            FilterAdProps.DoOther(a)
        End Try
    End Sub
    Public ReadOnly Property FilterAdProps As FilterAdProps
        Get
            If sFilterAdProps Is Nothing Then sFilterAdProps = New FilterAdProps(Form)
            Return sFilterAdProps
        End Get
    End Property
    Private Function Continue1(ByVal a As FilterAdData) As Boolean
        If a Is Nothing = False Then Exit Function
        Return True
    End Function
    Private Function IsAbortedInternal() As Boolean
        If FilterAdProps.IsAborted = True Then Return True
    End Function
    Private Function CheckProps(ByVal a As myListViewItem) As Boolean
        If a.ObjCategory <> FilterAdProps.ObjCategory Then Return True
    End Function
    Private Function CheckDisabled(ByVal a As myListViewItem) As Boolean
        ' Disabled objects are dropped only when checkbox1 is both visible and checked.
        If Form.myCheckBox1.Visible = False Then Exit Function
        If Form.myCheckBox1.Checked = False Then Exit Function
        If a.IsDisabled = False Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' Matches FillAllObjects, so Form.Invoke can run it on the UI thread with one FilterAdData
    ''' argument.
    ''' </summary>
    Private Delegate Sub ItemCallback(sThreadData As FilterAdData)
End Class
End Namespace

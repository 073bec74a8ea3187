' Shows the Win32 services of one remote computer in the list view, gathered on a background job.
' The constructor wraps the form's inherited item in a single AddRemoteThreadItem that every later
' call reuses. StartThread hands that item and ProcessDelegate to AllThreads; RunThread checks the
' host and WMI and fills the item's scan list, and ProcessDelegate renders it and ends the wait.
' currentform.IsWait chooses the rendering: while it is True the scanned services are added,
' afterwards existing entries are updated.
Namespace AducPlus
Public Class FormService

#Region "Declarations"
    Private currentform As FormSecond
    Private ItemObj As AddRemoteThreadItem
#End Region

#Region "Contructor/destructor"
    Public Sub New(ByVal sForm As FormSecond)
        currentform = sForm
        ItemObj = New AddRemoteThreadItem(currentform.InheritedItem)
    End Sub
#End Region

#Region "LoadToForm"

    Public Sub LoadToForm()
        currentform.Show()
        currentform.Refresh()
        currentform.Cursor = Cursors.Default
        currentform.AskingForm.Cursor = Cursors.Default
        currentform.IsWait = True
    End Sub

    Public Sub StartThread()
        Try

            Dim FSAllThreads As New AllThreads(currentform, AddressOf ProcessDelegate, ItemObj)
            FSAllThreads.Start()

        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        End Try
    End Sub

    Private Sub CounterShow()
        Localization.Helpers.GridHelpers.ToolStrip(currentform.myListView1, currentform.myToolStripStatusLabel1)
    End Sub

#End Region

    ''' <summary>
    ''' Renders ItemObj again without a new scan; once IsWait is False this updates entries already
    ''' in the list.
    ''' </summary>
    Public Sub DoView()
        Viewing(ItemObj)
    End Sub

    ''' <summary>
    ''' Clears the list and sets IsWait again, so the next rendering adds every service afresh
    ''' instead of updating.
    ''' </summary>
    Public Sub Refresh()
        currentform.myListView1.Items.Clear()
        LoadToForm()
        StartThread()
    End Sub

    ''' <summary>
    ''' Leaves a scan that is already running alone, without a notify: that scan's own notify ends
    ''' the wait and fills the list. Skips when the host is down or WMI is unreachable; the Finally
    ''' block still notifies, so the wait state ends.
    ''' </summary>
    Public Sub RunThread(ByVal FSAllThreads As AllThreads)
        If SkipThread() Then Exit Sub
        Try
            If SkipThreadIfRemoteComputerIsTurnedOff() Then Exit Sub
            If SkipThreadIfHasNoWmiConnect() Then Exit Sub
            SetItemRunState()
            ' Each scan runs only when the form type carries its own flag; with neither flag the
            ' scan list is left as it was.
            AddServicesToList()
            AddBaseServicesToList()
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            FSAllThreads.NotifyUIRemoteThreadItem(ItemObj)
        End Try
    End Sub

    Private Sub SetItemRunState()
        ' Marks the item busy so that a RunThread started before ProcessDelegate clears the flag
        ' returns through SkipThread.
        ItemObj.IsInThread = True
    End Sub

    Private Sub AddServicesToList()
        If currentform.FormType.TypeIsRemoteAndWin32_Service = False Then Exit Sub
        ItemObj.AddServices()
    End Sub

    Private Sub AddBaseServicesToList()
        If currentform.FormType.TypeIsRemoteAndWin32_BaseService = False Then Exit Sub
        ItemObj.AddBaseServices()
    End Sub

    Public Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            Viewing(sThreadItem)
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            Dim wo As New WriteOutput
            wo.WriteArrayToBox()
            ' Ending the wait after the first rendering is what switches later calls of Viewing
            ' from adding entries to updating them.
            DeactivateWait()
            ' Cleared on every path so that a later Refresh can scan again.
            SetItemNotInThread(sThreadItem)
        End Try
    End Sub

    Private Sub DeactivateWait()
        currentform.IsWait = False
        currentform.StopWait()
    End Sub

    Private Sub SetItemNotInThread(ByVal Item As AddRemoteThreadItem)
        Item.IsInThread = False
    End Sub

    Private Sub Viewing(ByVal sThreadItem As AddRemoteThreadItem)
        Try
            ' Nothing is drawn for a closed or interrupted form, yet the Finally still closes the
            ' list update.
            If ItemDisposedOrTerminated() = False Then Exit Sub
            ListviewBeginUpdate()
            ' ShowFullList and UpdateIfListContainsIt test IsWait in opposite ways, so a call of
            ' Viewing either adds or updates, never both.
            ShowFullList()
            UpdateIfListContainsIt()
            CounterShow()
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
        Finally
            ListviewEndUpdate()
        End Try
    End Sub

    Private Sub ListviewBeginUpdate()
        currentform.myListView1.BeginUpdate()
    End Sub

    Private Sub ListviewEndUpdate()
        currentform.myListView1.EndUpdate()
    End Sub

    Private Sub ShowFullList()
        If currentform.IsWait = False Then Exit Sub
        If ItemObj.arrScanItems Is Nothing Then Exit Sub
        ' Renders the services held in ItemObj, not those of the sThreadItem passed to Viewing.
        For Each Service As AddWmiService In ItemObj.arrScanItems
            Dim wonClass As New WMIshow(Service.WmiItem)
            wonClass.AddItem(currentform.myListView1)
        Next
    End Sub

    Private Sub UpdateIfListContainsIt()
        If currentform.IsWait = True Then Exit Sub
        If ItemObj.arrScanItems Is Nothing Then Exit Sub
        For Each Service As AddWmiService In ItemObj.arrScanItems
            Dim wonClass As New WMIshow(Service.WmiItem)
            wonClass.UpdateItem(currentform.myListView1)
        Next
    End Sub

#Region "Public Functions"

    Private Function SkipThread() As Boolean
        If ItemObj.IsInThread = True Then Return True
    End Function

    Private Function SkipThreadIfRemoteComputerIsTurnedOff() As Boolean
        ' A host that Checker reports as down is not scanned.
        If ItemObj.Checker.IsUp = False Then Return True
    End Function

    Private Function SkipThreadIfHasNoWmiConnect() As Boolean
        If ItemObj.Checker.IsWmiConnected = False Then Return True
    End Function

#End Region

#Region "Private Function"

    Private Function ItemDisposedOrTerminated() As Boolean
        If currentform Is Nothing Then Exit Function
        If currentform.IsDisposed = True Then Exit Function
        If currentform.IsInterrupted = True Then Exit Function
        Return True
    End Function

#End Region

End Class
End Namespace

' Carries out a process action chosen from a menu (priority change, debugger attach, end process
' or end process tree) through WMI methods on the process object matching a list item. WmiMultiple
' pauses the form timer and runs one fresh instance per selected item. After a finishing step it
' restarts the timer. WmiHandleProcess builds a query from the item's process ID and dispatches on
' the menu text. It disposes the searcher and the cached object at the end. Successful actions
' update the item, its list view and a shared cache, then add a message.
Imports System.Globalization
Imports System.Management
Imports Localization

Namespace AducPlus
Public Class WMIprocess
    Private sMenuOption As String
    Private sWmiItem As myListViewItem
    Private sManObjOutParam As ManagementBaseObject
    Private sManObjInParam As ManagementBaseObject
    Private sPriority As Integer
    Private sForm As FormSecond
    Private sListView As myListView
    Private sChecker As ConnChecker
    Private sAddDomain As AddDomain
    Private sObjQuery As ObjectQuery
    Private sManSearcher As ManagementObjectSearcher
    Private sManObj As ManagementObject
    Private sIsRCPclient As Boolean
    Private sIsRcpChecked As Boolean
    Private sCommandline As String

    Sub New(ByVal sWmiItem As myListViewItem)
        Me.sWmiItem = sWmiItem
    End Sub

    ''' <summary>
    ''' A new instance per item keeps the lazily cached query object, checker and method parameters
    ''' from leaking between processes. An exception ends the loop and skips the later items, but
    ''' Finally still runs the finish step and restarts the timer.
    ''' </summary>
    Public Shared Sub WmiMultiple(ByVal sForm As FormSecond, ByVal arrlItems As ArrayList, ByVal strMenuOption As String)
        Try
            DoTimer(sForm, True)

            For Each item As myListViewItem In arrlItems
                Dim newWmiProcess As New WMIprocess(item)
                newWmiProcess.WmiHandleProcess(strMenuOption)
            Next
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            Dim DoF As New Finish
            DoF.DoFinish()
            DoTimer(sForm, False)
        End Try
    End Sub

    ''' <summary>
    ''' blnStop True stops myTimer1 and False starts it. A form without a timer is left alone.
    ''' </summary>
    Private Shared Sub DoTimer(ByVal frm As FormSecond, ByVal blnStop As Boolean)
        Try
            If (frm.myTimer1 Is Nothing) Then Exit Sub
            If (blnStop = True) Then
                frm.myTimer1.Stop()
            Else
                frm.myTimer1.Start()
            End If
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        End Try
    End Sub

    Public Sub WmiHandleProcess(ByVal strMenuOption As String)
        Try
            If sWmiItem Is Nothing Then Exit Sub

            sMenuOption = strMenuOption
            ' The query must be set before any ManObj access, because ManObj reads Query, which
            ' reads ObjQuery.
            ObjQuery = New ObjectQuery(WmiQueries.strFrSELECTFROMwhereProcessID(sWmiItem.ObjCategory, sWmiItem.Data.ProcessID))

            ' Menu text that matches no case does nothing apart from the disposal in Finally. The
            ' generic base-priority entry also reaches DoPriority. Its DoType value is then
            ' whatever sPriority already holds, which is 0 on a new instance.
            Select Case sMenuOption
                Case MenuStrings.strFrMenuProcessbasePriorityRealTime, MenuStrings.strFrMenuProcessbasePriorityHigh,
                 MenuStrings.strFrMenuProcessbasePriorityAboveNormal, MenuStrings.strFrMenuProcessbasePriorityNormal,
                 MenuStrings.strFrMenuProcessbasePriorityBelowNormal, MenuStrings.strFrMenuProcessbasePriorityLow,
                 MenuStrings.strFrMenuProcessbasePriority
                    DoPriority()
                Case MenuStrings.strFrMenuProcessDebug
                    DoDebug()
                Case MenuStrings.strFrMenuProcessEndProcess
                    DoTerminate()
                Case MenuStrings.strFrMenuprocessEndProcessTree
                    DoTerminateTree()
            End Select
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            ' Releases the searcher and the cached object so the next call on the same instance
            ' queries again.
            DoDispose()
        End Try
    End Sub

    Private Sub DoTerminateTree()
        Try
            ' Only direct children are selected, by parent ID. Each child is ended with the plain
            ' end-process option, so grandchildren are not walked.
            Dim arrlProcesses As ArrayList = New WMIget(Checker).ReturnProcesses(WmiQueries.strFrSELECTFROMwhereParentProcessID(sWmiItem.ObjCategory, sWmiItem.Data.ProcessID))

            For Each newWmiProcess As AddWmiProcess In arrlProcesses
                Dim newWmiPro As New WMIprocess(newWmiProcess.WmiItem)
                newWmiPro.WmiHandleProcess(MenuStrings.strFrMenuProcessEndProcess)
            Next

            ' Children are ended before the parent itself.
            DoTerminate()
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        End Try
    End Sub

    Private Sub DoTerminate()
        Try
            sManObjInParam = ManObj.GetMethodParameters(WmiAdsiNames.TerminateMethod)
            sManObjInParam(New AddProp(LocalizedStrings.strFrReason).PropName) = 0
            sManObjOutParam = ManObj.InvokeMethod(WmiAdsiNames.TerminateMethod, sManObjInParam, Nothing)

            ' CheckValues returns True for every nonzero return value, so any failure code stops
            ' here. Only 0 goes on to update the view.
            If CheckValues(CInt(sManObjOutParam.Properties(New AddProp(LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiProcessErrCodes()) Then Exit Sub

            DoRemoveProcess()
            DoProcessInView()
            DoDoneAll()

            ' Commandline and ProcessID come from the cached item data rather than from WMI, so
            ' they can still be read after the process has ended.
            Dim DoM As New Messaging(Commandline, Checker.Computer, sWmiItem.Data.ProcessID.ToLower(System.Globalization.CultureInfo.CurrentCulture), sMenuOption, String.Empty, StringTableOne.Text38, AddDomain.DnsDomain)
            DoM.DoAddMessage()
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            DoDispose(sManObjOutParam)
            DoDispose(sManObjInParam)
        End Try
    End Sub

    Private Sub DoPriority()
        Try
            ' Captured before DoProcessLoad replaces Data, so it holds the priority from before
            ' the change, and the message records that value.
            Dim sNewPriority As String = sWmiItem.Data.BasePriority
            sManObjInParam = ManObj.GetMethodParameters(WmiAdsiNames.SetPriorityMethod)
            ' DoType turns the selected menu text into the number passed as the priority
            ' parameter.
            sManObjInParam(New AddProp(WmiLabels.strFrPriority).PropName) = DoType
            sManObjOutParam = ManObj.InvokeMethod(WmiAdsiNames.SetPriorityMethod, sManObjInParam, Nothing)

            If CheckValues(CInt(sManObjOutParam.Properties(New AddProp(LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiProcessErrCodes()) Then Exit Sub

            ' Re-reads the process by ID so the list view shows the values after the change.
            DoProcessLoad()
            DoListViewUpdate()
            DoProcessDone()
            DoDoneAll()

            Dim DoM As New Messaging(sWmiItem.Data.GetPropValue(WmiLabels.strFrCommandLine).ToLower(System.Globalization.CultureInfo.CurrentCulture),
                                         Checker.Computer,
                                         sNewPriority,
                                     sMenuOption,
                                     sWmiItem.Data.ProcessID.ToLower(System.Globalization.CultureInfo.CurrentCulture),
                                     StringTableOne.Text15,
                                     AddDomain.DnsDomain)
            DoM.DoAddMessage()
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            DoDispose(sManObjOutParam)
            DoDispose(sManObjInParam)
        End Try
    End Sub

    Private Sub DoDebug()
        Try
            ' Called with no input parameters. Only the return code is checked, and nothing in the
            ' view changes.
            sManObjOutParam = ManObj.InvokeMethod(WmiAdsiNames.AttachDebuggerMethod, Nothing, Nothing)
            If CheckValues(CInt(sManObjOutParam.Properties(New AddProp(LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiProcessErrCodes()) Then Exit Sub
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            DoDispose(sManObjOutParam)
        End Try
    End Sub

    Private Sub DoRemoveProcess()
        If Form Is Nothing Then Exit Sub
        If ListView Is Nothing Then Exit Sub
        ' In a process-type form the row is kept and only marked through IsDone.
        If Form.FormType.IsProcess Then Exit Sub

        sWmiItem.ListView.Items.Remove(CType(sWmiItem, ListViewItem))
    End Sub

    Private Sub DoProcessLoad()
        sWmiItem.Data = New WMIget(Checker).GetProcess(sWmiItem.Data.ProcessID).WmiItem.Data
    End Sub

    Private Sub DoListViewUpdate()
        If ListView Is Nothing Then Exit Sub
        Dim DoS As New WMIshow(sWmiItem)
        DoS.UpdateItem(ListView)
    End Sub

    Private Sub DoProcessDone()
        sWmiItem.IsAlreadyUpdated = True
    End Sub

    Private Sub DoProcessInView()
        sWmiItem.IsDone = True
    End Sub

    Private Sub DoDoneAll()
        ListCaches.Cache2.Add(New AddAdjust(sWmiItem, MiscTexts.MiscTextTwo))
    End Sub

    Private Sub DoDispose()
        DisposeQuery()
        DisposeObj()
    End Sub

    Private Sub DisposeQuery()
        If sManSearcher Is Nothing Then Exit Sub
        sManSearcher.Dispose()
        sManSearcher = Nothing
    End Sub

    Private Sub DisposeObj()
        If sManObj Is Nothing Then Exit Sub
        sManObj.Dispose()
        sManObj = Nothing
    End Sub

    Private Sub DoDispose(ByVal sManObj As ManagementBaseObject)
        If sManObj Is Nothing Then Exit Sub
        sManObj.Dispose()
        sManObj = Nothing
    End Sub

    Private ReadOnly Property IsRCPclient() As Boolean
        Get
            ' Computed once per instance. sIsRcpChecked tells a cached False apart from a value
            ' not yet checked.
            If sIsRcpChecked Then Return sIsRCPclient

            sIsRcpChecked = True
            sIsRCPclient = (sWmiItem.Data.GetPropValue(WmiLabels.strFrProcessName).ToLower(System.Globalization.CultureInfo.CurrentCulture) = ProcessNames.RemoteClientAgent.ToLower(System.Globalization.CultureInfo.CurrentCulture))
            Return sIsRCPclient
        End Get
    End Property

    Private ReadOnly Property Commandline() As String
        Get
            If sCommandline IsNot Nothing Then Return sCommandline
            If IsRCPclient Then
                ' Wraps the first token in StringTable.Quote, then adds the separator and the
                ' second token. For a command line a b c this gives quoted a, the separator, then
                ' b, and c is dropped. A command line without the separator makes index 1 throw,
                ' and the calling action's Catch handles it.
                sCommandline = StringTable.Quote() + Split(sWmiItem.Data.CommandLine, Separators.Space)(0) + StringTable.Quote() + Separators.Space + Split(sWmiItem.Data.CommandLine, Separators.Space)(1)
            Else
                sCommandline = sWmiItem.Data.CommandLine
            End If
            Return sCommandline
        End Get
    End Property

    Public Property DoType() As Integer
        Get
            ' Each known option sets a fixed number. An option matching none returns sPriority
            ' unchanged, so a value stored through Set survives only in that case.
            If (sMenuOption = MenuStrings.strFrMenuProcessbasePriorityRealTime) Then sPriority = 256
            If (sMenuOption = MenuStrings.strFrMenuProcessbasePriorityHigh) Then sPriority = 128
            If (sMenuOption = MenuStrings.strFrMenuProcessbasePriorityAboveNormal) Then sPriority = 32768
            If (sMenuOption = MenuStrings.strFrMenuProcessbasePriorityNormal) Then sPriority = 32
            If (sMenuOption = MenuStrings.strFrMenuProcessbasePriorityBelowNormal) Then sPriority = 16384
            If (sMenuOption = MenuStrings.strFrMenuProcessbasePriorityLow) Then sPriority = 64

            Return sPriority
        End Get
        Set(ByVal value As Integer)
            sPriority = value
        End Set
    End Property

    Public Property ObjQuery() As ObjectQuery
        Get
            Return sObjQuery
        End Get
        Set(ByVal value As ObjectQuery)
            sObjQuery = value
        End Set
    End Property

    Public ReadOnly Property Checker() As ConnChecker
        Get
            If sChecker Is Nothing Then sChecker = sWmiItem.Checker
            Return sChecker
        End Get
    End Property

    Public ReadOnly Property AddDomain() As AddDomain
        Get
            If sAddDomain Is Nothing Then sAddDomain = Checker.AddDomain
            Return sAddDomain
        End Get
    End Property

    Public ReadOnly Property Query() As ManagementObjectSearcher
        Get
            ' Without a WMI connection this returns Nothing. ManObj's Query.Get then throws, and
            ' the action's Catch handles it.
            If (sManSearcher Is Nothing AndAlso Checker.IsWmiConnected) Then
                sManSearcher = New ManagementObjectSearcher(Checker.Scope, ObjQuery)
            End If
            Return sManSearcher
        End Get
    End Property

    Public ReadOnly Property ManObj() As ManagementObject
        Get
            If (sManObj Is Nothing) Then
                ' Every returned object overwrites sManObj, so the last one is kept and cached
                ' until DisposeObj.
                Using mManColl As ManagementObjectCollection = Query.Get
                    For Each mManObj As ManagementObject In mManColl
                        sManObj = mManObj
                    Next
                End Using
            End If
            Return sManObj
        End Get
    End Property

    Public ReadOnly Property Form() As FormSecond
        Get
            If sForm Is Nothing Then
                ' Exit Property returns Nothing without caching, so a later read tries again once
                ' the item has a list view.
                If sWmiItem.lView Is Nothing Then Exit Property
                sForm = sWmiItem.lView.Form
            End If
            Return sForm
        End Get
    End Property

    Public ReadOnly Property ListView() As myListView
        Get
            If (sListView Is Nothing) Then
                If sWmiItem.lView Is Nothing Then Exit Property
                sListView = sWmiItem.lView
            End If
            Return sListView
        End Get
    End Property

    ''' <summary>
    ''' Returns False for 0 and True for any other code. For a code found in arrlErrCodes it first
    ''' shows that entry's description; a code not in the list returns True without a message. For
    ''' example, 0 leaves the Try and the function ends with the default False. An exception inside
    ''' also yields False, so the caller goes on as if the action succeeded.
    ''' </summary>
    Private Function CheckValues(ByVal intErrIdentifier As Integer, ByVal arrlErrCodes As ArrayList) As Boolean
        Try
            If intErrIdentifier = 0 Then Exit Try

            For Each WmiErrData As AddWmiErrCodes In arrlErrCodes
                If intErrIdentifier = WmiErrData.ErrNumber Then
                    Dim DoA As New MessageAsker(Form)
                    DoA.AskMessageBox(WmiErrData.ErrDescription, InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
                    Exit For
                End If
            Next

            Return True
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        End Try
    End Function

End Class
End Namespace

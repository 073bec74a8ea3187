' Runs service operations over WMI for one list view item that stands for a service: start, stop,
' restart, pause, resume, start-mode change, executable-path change and deletion. WmiHandleService
' picks the operation from the localized menu text. Each operation finds the service's
' ManagementObject through a lazily built searcher, invokes a WMI method, and checks its
' ReturnValue with WmiError. On success it reloads the item's data from WMI, updates the list view
' row, queues an AddAdjust entry and logs a Messaging entry. State changes poll until the target
' state or a pass limit is reached, and the cached WMI objects are released in Finally blocks.
#Region " Imports "

Imports System.Management

#End Region

Namespace AducPlus
    ''' <summary>
    ''' Each instance serves one list view item, and every WMI, UI and connection object it uses is
    ''' derived lazily from that item. One instance runs one operation at a time, because the menu
    ''' option, the method parameter objects and the progress counter are kept in fields that the
    ''' operation's methods read from each other.
    ''' </summary>
    Public Class WMIservice

#Region " Attributes "

        ''' <summary>
        ''' Menu text of the operation in progress. ChangeServiceState, WmiShowChanges, DoType and
        ''' WmiHitMaxLoops all read it, so it must be set before they run.
        ''' </summary>
        Private _StrMenuOption As String

        ''' <summary>
        ''' The service row this instance acts on. Its Data is replaced with fresh WMI data after
        ''' each successful change.
        ''' </summary>
        Private _WmiService As myListViewItem

        ''' <summary>
        ''' In and out parameter objects of the last WMI method call. They are fields so the Finally
        ''' blocks of the calling method can dispose them.
        ''' </summary>
        Private _MethodInParameters As ManagementBaseObject
        Private _MethodOutParameters As ManagementBaseObject

        ''' <summary>
        ''' Marker stored with this service in ArrChangeStates when dependencies are handed to
        ''' FormSecond: QuaternarySlot04 for start, QuaternarySlot05 for stop.
        ''' </summary>
        Private _StrDepChangeMenuOption As String

        ''' <summary>
        ''' Poll counter for WmiWhile. It doubles as the progress bar value, and it ends the wait
        ''' once it reaches 100.
        ''' </summary>
        Private _DepPercent As Integer
        ''' <summary>
        ''' Backing value for DoType. The getter overwrites it on every read.
        ''' </summary>
        Private _DoTypeOutput As String

#End Region

#Region " Constructor "

        ''' <summary>
        ''' Only stores the item. Checker, Form, ListView and the WMI objects are looked up later,
        ''' on first use.
        ''' </summary>
        Public Sub New(ByVal sWmiItem As myListViewItem)
            _WmiService = sWmiItem
        End Sub

#End Region

#Region " Custom "

        ''' <summary>
        ''' Prepares the UI for a state change. It resets the poll counter to 1 only when a form
        ''' exists; without a form the counter keeps its earlier value. The label stays hidden in
        ''' WMI scan mode.
        ''' </summary>
        Private Sub WmiProgressBarFirstValue()
            If Form Is Nothing Then
                Exit Sub
            End If

            _DepPercent = 1
            Form.myProgressBar1.Visible = True

            Form.myProgressBar1.Value = 5

            If Form.FormType.IsScanWmi Then
                Exit Sub
            End If

            Form.myLabel1.Visible = True
        End Sub

        ''' <summary>
        ''' Refresh repaints the label at once, so the text shows while the calling thread goes on
        ''' with the WMI call or the polling sleeps.
        ''' </summary>
        Private Sub WmiLabelShowChange(ByVal sText As String)
            If Form Is Nothing Then
                Exit Sub
            End If

            If Form.FormType.IsScanWmi Then
                Exit Sub
            End If

            Form.myLabel1.Text = sText
            Form.myLabel1.Refresh()
        End Sub

        ''' <summary>
        ''' Hides the bar and sets it back to 0 for the next operation. In scan mode the label was
        ''' never shown, so it is left as it is.
        ''' </summary>
        Private Sub WmiFinishProgressBarAndLabel()
            If Form Is Nothing Then
                Exit Sub
            End If

            Form.myProgressBar1.Visible = False

            Form.myProgressBar1.Value = 0

            If Form.FormType.IsScanWmi Then
                Exit Sub
            End If

            Form.myLabel1.Text = String.Empty
            Form.Refresh()
            Form.myLabel1.Visible = False
        End Sub

#End Region

#Region " Shared "

        ''' <summary>
        ''' Creates a separate WMIservice for each item, so cached WMI objects are never shared
        ''' between items. WmiHandleService catches its own exceptions, so this Catch sees only
        ''' failures of the loop itself, such as an element that is not a myListViewItem; the
        ''' remaining items are then skipped. Finish.DoFinish runs once, after all items.
        ''' </summary>
        Public Shared Sub WmiMultiple(ByVal arrlItems As ArrayList, ByVal strMenuOption As String)
            Try
                Dim sWmiItem As myListViewItem
                For Each sWmiItem In arrlItems
                    Dim aWmiService As New WMIservice(sWmiItem)
                    aWmiService.WmiHandleService(strMenuOption)
                Next
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Dim fini As New Finish
                fini.DoFinish()
            End Try
        End Sub

#End Region

#Region " Public Interface "

        ''' <summary>
        ''' Menu text that matches no Case does nothing. Either way the Finally releases the cached
        ''' searcher and ManagementObject, so the next call on this instance queries WMI again.
        ''' </summary>
        Public Sub WmiHandleService(ByVal strMenuOption As String)
            Try
                'Changing State does not require restoring previous state
                Me._WmiService.ArrChangeStates.Clear()

                Me._StrMenuOption = strMenuOption

                ' Restart goes through StopService, not ChangeServiceState. That lets services
                ' that depend on this one be stopped first, the same as for a plain stop.
                Select Case Me._StrMenuOption
                    Case Localization.MenuStrings.strFrMenuServiceStartModeAutomatic, _
                    Localization.MenuStrings.strFrMenuServiceStartModeManual, _
                    Localization.MenuStrings.strFrMenuServiceStartModeDisabled
                        Me.WmiChangeServiceStartMode()
                        Exit Sub
                    Case Localization.MenuStrings.strFrMenuServiceStatePause, _
                    Localization.MenuStrings.strFrMenuServiceStateResume
                        Me.ChangeServiceState(Me._StrMenuOption)
                        Exit Sub
                    Case Localization.MenuStrings.strFrMenuServiceStateStart
                        Me.StartService()
                        Exit Sub
                    Case Localization.MenuStrings.strFrMenuServiceStateStop, _
                    Localization.MenuStrings.strFrMenuServiceStateRestart
                        Me.StopService()
                        Exit Sub
                    Case Localization.MenuStrings.strFrMenuDeleteService
                        Me.WmiDeleteService()
                        Exit Sub
                    Case Localization.MenuStrings.strFrMenuChangePathToExe
                        Me.ChangeServicePathToExe()
                        Exit Sub
                End Select
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.CleanWmiQ()
            End Try

        End Sub

        ''' <summary>
        ''' Reloads the item from WMI and redraws its row without marking it updated or queueing an
        ''' AddAdjust entry.
        ''' </summary>
        Public Sub UpdateService()
            Me.WmiServiceSetData()
            Me.WmiSetData()
        End Sub

        ''' <summary>
        ''' The old path is read from the item's current properties and the new one from the user's
        ''' input. Both go into the log message after a successful Change call. The cached WMI
        ''' objects are released only by WmiHandleService's Finally, so a direct call leaves them
        ''' cached on this instance.
        ''' </summary>
        Public Sub ChangeServicePathToExe()
            Try
                Dim strOldExe As String
                Dim strNewExe As String

                strOldExe = Me._WmiService.Data.GetPropValue(Localization.WmiLabels.strFrServicePathtoexecutable)
                strNewExe = Me._WmiService.Data.GetInputValue(Localization.WmiLabels.strFrServicePathtoexecutable)

                'Change Path to executable
                Me._MethodInParameters = Me.ManObj.GetMethodParameters(Localization.WmiAdsiNames.ChangeMethod)
                ' AddProp turns the localized label into the WMI parameter name, so the new path
                ' is passed in the Change method's matching input parameter.
                Me._MethodInParameters(New AddProp(Localization.WmiLabels.strFrServicePathtoexecutable).PropName) = strNewExe
                Me._MethodOutParameters = Me.ManObj.InvokeMethod(Localization.WmiAdsiNames.ChangeMethod, Me._MethodInParameters, Nothing)

                ' A nonzero ReturnValue ends here, and WmiError has already shown any known error
                ' text. The item then keeps its old data and nothing is logged.
                If Me.WmiError(CInt(Me._MethodOutParameters.Properties(New AddProp(Localization.LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) Then
                    Exit Sub
                End If

                ' The order matters: the data is reloaded first, the row is drawn from it, then
                ' the item is flagged and queued, and only then is the change logged.
                Me.WmiServiceSetData()

                Me.WmiSetData()

                Me.WmiFinishAdjustItem()

                Me.WmiAddAdjust()

                Dim add As New Messaging(Me._WmiService.Text, Me.Checker.Computer, strOldExe, strNewExe, String.Empty, Localization.StringTableOne.Text11, Me.AddDomain.DnsDomain)
                add.DoAddMessage()
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.WmiDispose(Me._MethodOutParameters)
                Me.WmiDispose(Me._MethodInParameters)
            End Try
        End Sub

#End Region

#Region " Service Change State "

        ''' <summary>
        ''' A service whose start needs other services first is not started here. Instead the
        ''' stopped dependencies and the service itself are passed to a second form, which is built
        ''' with Text235.
        ''' </summary>
        Private Sub StartService()
            Try
                'Start By the dependency
                Me._StrDepChangeMenuOption = Localization.QuaternaryStrings.QuaternarySlot04

                'Start the dependancies that are not running
                Me.WmiStartServiceDependencies()

                ' Changes the state directly only when WmiStartServiceDependencies recorded no
                ' dependency to change.
                Me.WmiStartServiceSetBack()

                'Start this service
                Me.WmiStartOrStopService()

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' Records every entry in ArrIDependOn that is not started. Each one first gets its WmiItem
        ''' swapped for the current list view row. A Nothing list records nothing.
        ''' </summary>
        Private Sub WmiStartServiceDependencies()
            If Not Me._WmiService.ArrIDependOn Is Nothing Then

                For Each sAdepend As AddDependency In Me._WmiService.ArrIDependOn
                    If Not sAdepend.WmiItem.Data.IsStarted Then
                        Me.WmiDependencyGeLastChangeLv(sAdepend)

                        'Add the state we changed
                        Me._WmiService.ArrChangeStates.Add(sAdepend)
                    End If
                Next

            End If
        End Sub

        ''' <summary>
        ''' Mirrors StartService. It looks at services that depend on this one (ArrDependOnMe) and
        ''' records those that are running, because they must stop before this service can.
        ''' </summary>
        Private Sub StopService()
            Try
                'Get StopType by the dependencies
                Me._StrDepChangeMenuOption = Localization.QuaternaryStrings.QuaternarySlot05

                'Stop the Dependensies that are running
                Me.WmiStopServiceDependencies()

                Me.WmiStartServiceSetBack()

                'Stop this service
                Me.WmiStartOrStopService()

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' Collects the dependent services that are running. Restart also arrives here, so a
        ''' restart with running dependents is handed to the second form, not done directly.
        ''' </summary>
        Private Sub WmiStopServiceDependencies()
            If Not Me._WmiService.ArrDependOnMe Is Nothing Then

                For Each sAdepend As AddDependency In Me._WmiService.ArrDependOnMe
                    If sAdepend.WmiItem.Data.IsStarted Then
                        Me.WmiDependencyGeLastChangeLv(sAdepend)

                        'Add the state we changed
                        Me._WmiService.ArrChangeStates.Add(sAdepend)
                    End If
                Next

            End If
        End Sub

        ''' <summary>
        ''' Runs the direct state change only when no dependency was recorded. For example, a start
        ''' with zero stopped dependencies calls ChangeServiceState(Start), while one stopped
        ''' dependency skips this and leaves the work to WmiStartOrStopService.
        ''' </summary>
        Private Sub WmiStartServiceSetBack()
            If Me._WmiService.ArrChangeStates.Count <> 0 Then
                Exit Sub
            End If

            Me.ChangeServiceState(Me._StrMenuOption)
        End Sub

        ''' <summary>
        ''' Replaces the dependency's item with the row in the list view whose Text matches, so
        ''' later steps see that row's current data. The first match wins; with no match, or without
        ''' a form or list view, the original item stays.
        ''' </summary>
        Private Sub WmiDependencyGeLastChangeLv(ByVal AdependTo As AddDependency)
            If Form Is Nothing Then
                Exit Sub
            End If

            If ListView Is Nothing Then
                Exit Sub
            End If

            Dim sItem As myListViewItem
            For Each sItem In ListView.Items
                If sItem.Text = AdependTo.WmiItem.Text Then
                    AdependTo.WmiItem = sItem
                    Exit Sub
                End If
            Next
        End Sub

        ''' <summary>
        ''' Does the reverse of WmiStartServiceSetBack and acts only when dependencies were
        ''' recorded. It appends this service with the start or stop marker, so it comes last in
        ''' ArrChangeStates, after its dependencies.
        ''' </summary>
        Private Sub WmiStartOrStopService()
            If Me._WmiService.ArrChangeStates.Count = 0 Then
                Exit Sub
            End If

            Me._WmiService.ArrChangeStates.Add(New AddDependency(Me._WmiService, Me._StrDepChangeMenuOption))

            If Form Is Nothing Then
                Exit Sub
            End If

            ' The second form reads DoType. Here DoType returns the menu option unchanged, because
            ' start and stop options are not mapped by the DoType getter.
            Form.DoType = Me.DoType

            Dim oToForm As New FormSecond(Form)
            oToForm.BuildForm(Localization.PrimaryStrings.Text235)

        End Sub

#End Region

#Region " Change Service Startmode "

        ''' <summary>
        ''' DoType maps the chosen menu text to the StartMode value sent to ChangeStartMode. The log
        ''' message records the previous StartMode value and the menu text.
        ''' </summary>
        Private Sub WmiChangeServiceStartMode()
            Try
                'Changing StartMode
                Dim strBeforeState As String = Me._WmiService.Data.GetPropValue(Localization.WmiLabels.strFrStartMode)

                Me._MethodInParameters = Me.ManObj.GetMethodParameters(Localization.WmiAdsiNames.ChangeStartModeMethod)

                Me._MethodInParameters(New AddProp(Localization.WmiLabels.strFrStartMode).PropName) = Me.DoType

                Me._MethodOutParameters = Me.ManObj.InvokeMethod(Localization.WmiAdsiNames.ChangeStartModeMethod, Me._MethodInParameters, Nothing)

                ' On a nonzero ReturnValue the method exits before anything is refreshed or
                ' logged. The Finally still disposes both parameter objects.
                If Me.WmiError(CInt(Me._MethodOutParameters.Properties(New AddProp(Localization.LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) Then
                    Exit Sub
                End If

                Me.WmiServiceSetData()

                Me.WmiSetData()

                Me.WmiFinishAdjustItem()

                Me.WmiAddAdjust()

                Dim add As New Messaging(Me._WmiService.Text, Me.Checker.Computer, strBeforeState, Me._StrMenuOption, String.Empty, Localization.StringTableOne.Text10, Me.AddDomain.DnsDomain)
                add.DoAddMessage()

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.WmiDispose(Me._MethodOutParameters)
                Me.WmiDispose(Me._MethodInParameters)
            End Try

        End Sub

#End Region

#Region " Service Delete "

        ''' <summary>
        ''' The clone is taken before deletion. That keeps the Text and PopularType the log message
        ''' needs after the row has been removed and flagged done.
        ''' </summary>
        Private Sub WmiDeleteService()
            Dim serviceCopy As myListViewItem = DirectCast(Me._WmiService.Clone, myListViewItem)

            Try
                ' The Delete method takes no input parameters, so Nothing is passed and there is
                ' no in-parameter object to dispose.
                Me._MethodOutParameters = Me.ManObj.InvokeMethod(Localization.WmiAdsiNames.DeleteMethod, Nothing, Nothing)
                If Me.WmiError(CInt(Me._MethodOutParameters.Properties(New AddProp(Localization.LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) Then
                    Exit Sub
                End If

                Me.WmiDeleteFromListView()

                Me.WmiFinishDeleteItem()

                Me.WmiAddAdjust()

                Dim sMessHeader As New Messaging(serviceCopy.PopularType, serviceCopy.Text, Me.Checker.Computer, String.Empty, String.Empty, Localization.StringTableOne.Text35, Me.AddDomain.DnsDomain)
                sMessHeader.DoAddMessage()

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.WmiDispose(Me._MethodOutParameters)
            End Try
        End Sub

#End Region

#Region " SubRoutines "

        ''' <summary>
        ''' Calls all five handlers in a row. Each one exits at once unless the option is its own,
        ''' so at most one acts, and Restart acts as a stop followed by a start. The Finally
        ''' disposes only the out parameters; the state methods pass no in parameters.
        ''' </summary>
        Public Sub ChangeServiceState(ByVal strMenuOption As String)
            Try
                Me._StrMenuOption = strMenuOption

                Me.WmiProgressBarFirstValue()

                Me.WmiStartPause(Me._StrMenuOption)

                Me.WmiStoppable(Me._StrMenuOption)

                Me.WmiPauseable(Me._StrMenuOption)

                Me.WmiResumePause(Me._StrMenuOption)

                Me.WmiRestart(Me._StrMenuOption)

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.WmiDispose(Me._MethodOutParameters)
            End Try
        End Sub

#Region " Start & Stop "

        ''' <summary>
        ''' A service that is not startable only triggers the "cannot be" output line, and that line
        ''' is skipped when its state already reads Started.
        ''' </summary>
        Private Sub WmiStartPause(ByVal strMenuOption As String)
            If strMenuOption <> Localization.MenuStrings.strFrMenuServiceStateStart Then
                Exit Sub
            End If

            If Not Me._WmiService.Data.IsStartableOn Then
                Me.WmiInfo(Localization.WmiMessages.strFrWmiServiceStateStarted)
                Exit Sub
            End If

            Me.WmiLabelShowChange(Localization.WmiMessages.strFrWmiStarting(Me._WmiService.Text))

            Me.WmiChangeState(strMenuOption, Localization.WmiAdsiNames.StartServiceMethod)
        End Sub

        ''' <summary>
        ''' The method skips when either flag is false. The output line is written only for a
        ''' service whose state is not Stopped; WmiInfo then also compares the state with the
        ''' event-viewer stopped text.
        ''' </summary>
        Private Sub WmiStoppable(ByVal strMenuOption As String)
            If strMenuOption <> Localization.MenuStrings.strFrMenuServiceStateStop Then
                Exit Sub
            End If

            If Not Me._WmiService.Data.IsStoppableOn OrElse Not Me._WmiService.Data.IsStoppable Then
                If Me._WmiService.Data.State <> Localization.WmiMessages.strFrWmiServiceStateStopped Then Me.WmiInfo(Localization.WmiMessages.strFrWmiServiceEventViewerStateStopped)
                Exit Sub
            End If

            Me.WmiLabelShowChange(Localization.WmiMessages.strFrWmiStopping(Me._WmiService.Text))

            Me.WmiChangeState(strMenuOption, Localization.WmiAdsiNames.StopServiceMethod)
        End Sub

        ''' <summary>
        ''' Both the "On" flag and the pausable flag must be true. Otherwise only the output line
        ''' about Paused is written, when applicable.
        ''' </summary>
        Private Sub WmiPauseable(ByVal strMenuOption As String)
            If strMenuOption <> Localization.MenuStrings.strFrMenuServiceStatePause Then
                Exit Sub
            End If

            If Not Me._WmiService.Data.IsPausableOn OrElse Not Me._WmiService.Data.IsPausable Then
                Me.WmiInfo(Localization.WmiMessages.strFrWmiServiceStatePaused)
                Exit Sub
            End If

            Me.WmiLabelShowChange(Localization.WmiMessages.strFrWmiPausing(Me._WmiService.Text))

            Me.WmiChangeState(strMenuOption, Localization.WmiAdsiNames.PauseServiceMethod)
        End Sub

        ''' <summary>
        ''' Resume is judged only by IsResumableOn. When the call succeeds, the wait in WmiWhile
        ''' ends once the service reports IsStarted.
        ''' </summary>
        Private Sub WmiResumePause(ByVal strMenuOption As String)
            If strMenuOption <> Localization.MenuStrings.strFrMenuServiceStateResume Then
                Exit Sub
            End If

            If Not Me._WmiService.Data.IsResumableOn Then
                Me.WmiInfo(Localization.WmiMessages.strFrWmiServiceStateResumed)
                Exit Sub
            End If

            Me.WmiLabelShowChange(Localization.WmiMessages.strFrWmiResuming(Me._WmiService.Text))

            Me.WmiChangeState(strMenuOption, Localization.WmiAdsiNames.ResumeServiceMethod)
        End Sub

        ''' <summary>
        ''' Stop and start each run only if their own checks pass. If the stop is refused, the start
        ''' is still tried. _StrMenuOption stays Restart, which WmiShowChanges uses to stay silent
        ''' on the stopped phase and report Restarted after the start.
        ''' </summary>
        Private Sub WmiRestart(ByVal strMenuOption As String)
            If strMenuOption <> Localization.MenuStrings.strFrMenuServiceStateRestart Then
                Exit Sub
            End If

            Me.WmiStoppable(Localization.MenuStrings.strFrMenuServiceStateStop)

            Me.WmiStartPause(Localization.MenuStrings.strFrMenuServiceStateStart)
        End Sub

#End Region

        ''' <summary>
        ''' The WMI call only requests the change. The method then waits for the service to reach
        ''' the target state and reports the state it ends in. A nonzero ReturnValue skips both
        ''' steps.
        ''' </summary>
        Private Sub WmiChangeState(ByVal strMenuOption As String, ByVal strMethod As String)
            Me._MethodOutParameters = Me.ManObj.InvokeMethod(strMethod, Nothing, Nothing)

            If Me.WmiError(CInt(Me._MethodOutParameters.Properties(New AddProp(Localization.LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) Then
                Exit Sub
            End If

            Me.WmiWhile(strMenuOption)

            Me.WmiShowChanges()
        End Sub

        ''' <summary>
        ''' VB's Or evaluates both sides, so WmiHitMaxLoops is checked even on the pass where the
        ''' target state is reached. The counter starts at 1 and each pass adds 1, so the loop ends
        ''' after at most 99 sleeps of NumericLimits.ValueLowerB milliseconds each.
        ''' </summary>
        Private Sub WmiWhile(ByVal strMenuOption As String)

            Do Until (Me.WmiIfMenuOptionEqual(strMenuOption) Or Me.WmiHitMaxLoops)
                Me.WmiFirstLoopForEnds()
                System.Threading.Thread.Sleep(Localization.NumericLimits.ValueLowerB)
            Loop

        End Sub

        ''' <summary>
        ''' One poll pass. It shows the pending text, reloads the data that WmiIfMenuOptionEqual
        ''' tests next, updates the row and moves the bar. The counter goes up even when a step
        ''' throws, so a failing refresh still reaches the pass limit.
        ''' </summary>
        Private Sub WmiFirstLoopForEnds()
            Try
                Me.WmiLabelShowChange(Localization.WmiMessages.strFrWmiPending(Me._WmiService.Text))

                Me.WmiServiceSetData()

                Me.WmiSetData()

                Me.WmiProgressBarSetValue()

                Me.WmiProgressBarFirstValueAddOne()
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
                Me.WmiProgressBarFirstValueAddOne()
                Exit Sub
            End Try
        End Sub

        ''' <summary>
        ''' Needs both a form and a list view. Without them the counter still advances, but the bar
        ''' is not touched.
        ''' </summary>
        Private Sub WmiProgressBarSetValue()
            If Form Is Nothing Then
                Exit Sub
            End If

            If ListView Is Nothing Then
                Exit Sub
            End If

            Form.myProgressBar1.Value = Me._DepPercent
        End Sub

        Private Sub WmiProgressBarFirstValueAddOne()
            Me._DepPercent += 1
        End Sub

        ''' <summary>
        ''' Writes one line to the output box saying the service cannot reach strState. It writes
        ''' nothing when the current state already equals strState; for example, starting a service
        ''' that is already Started is silent.
        ''' </summary>
        Private Sub WmiInfo(ByVal strState As String)
            If Me._WmiService.Data.State = strState Then
                Exit Sub
            End If

            Dim myWriteOutput As New WriteOutput
            myWriteOutput.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceServiceoncannotbe(Me._WmiService.Text, Me.Checker.Computer, strState))
        End Sub

        ''' <summary>
        ''' Runs when the target state is reached. It flags the item as updated and hides the
        ''' progress UI.
        ''' </summary>
        Private Sub WmiDispose()
            Me.WmiFinishAdjustItem()

            Me.WmiFinishProgressBarAndLabel()
        End Sub

        ''' <summary>
        ''' Logs one message chosen by the final state and the menu option. For example, Started
        ''' after Restart logs the Restarted text, and Stopped after Restart exits without a message
        ''' or an AddAdjust entry, because the start phase reports next. A state matching no branch
        ''' is logged as read, with Text37. Started after Stop or Pause logs nothing, but still
        ''' queues the adjust entry.
        ''' </summary>
        Private Sub WmiShowChanges()
            Try
                Dim ServiceState As String = Me._WmiService.Data.State

                If ServiceState = Localization.WmiMessages.strFrWmiServiceStateStarted Then

                    If Me._StrMenuOption = Localization.MenuStrings.strFrMenuServiceStateStart Then
                        Dim add As New Messaging(Me._WmiService.Text, Localization.WmiMessages.strFrWmiServiceStateStarted, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text09, Me.AddDomain.DnsDomain, False)
                        add.DoAddMessage()
                    ElseIf Me._StrMenuOption = Localization.MenuStrings.strFrMenuServiceStateRestart Then
                        Dim add As New Messaging(Me._WmiService.Text, Localization.WmiMessages.strFrWmiServiceStateRestarted, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text09, Me.AddDomain.DnsDomain, False)
                        add.DoAddMessage()
                    ElseIf Me._StrMenuOption = Localization.MenuStrings.strFrMenuServiceStateResume Then
                        Dim add As New Messaging(Me._WmiService.Text, Localization.WmiMessages.strFrWmiServiceStateResumed, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text09, Me.AddDomain.DnsDomain, False)
                        add.DoAddMessage()
                    End If

                ElseIf ServiceState = Localization.WmiMessages.strFrWmiServiceStateStopped Then
                    If Me._StrMenuOption = Localization.MenuStrings.strFrMenuServiceStateRestart Then
                        Exit Sub
                    End If

                    Dim add As New Messaging(Me._WmiService.Text, Localization.WmiMessages.strFrWmiServiceEventViewerStateStopped, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text09, Me.AddDomain.DnsDomain, False)
                    add.DoAddMessage()

                ElseIf ServiceState = Localization.WmiMessages.strFrWmiServiceStatePaused Then
                    Dim add As New Messaging(Me._WmiService.Text, Localization.WmiMessages.strFrWmiServiceStatePaused, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text09, Me.AddDomain.DnsDomain, False)
                    add.DoAddMessage()

                ElseIf ServiceState = Localization.WmiMessages.strFrWmiServiceStateStopPending Then
                    Dim add As New Messaging(Me._WmiService.Text, Localization.WmiMessages.strFrWmiServiceStateStopPending, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text12, Me.AddDomain.DnsDomain, False)
                    add.DoAddMessage()

                ElseIf ServiceState = Localization.WmiMessages.strFrWmiServiceStateStartPending Then
                    Dim add As New Messaging(Me._WmiService.Text, Localization.WmiMessages.strFrWmiServiceStateStartPending, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text12, Me.AddDomain.DnsDomain, False)
                    add.DoAddMessage()
                Else
                    Dim add As New Messaging(Me._WmiService.Text, Me._WmiService.Data.State, Me.Checker.Computer, Me._WmiService.PopularType, String.Empty, Localization.StringTableOne.Text37, Me.AddDomain.DnsDomain, False)
                    add.DoAddMessage()

                End If

                Me.WmiAddAdjust()
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try
        End Sub

        ''' <summary>
        ''' Queries WMI again through WMIget and takes only the Data of the returned item. The row
        ''' object stays the same, so list view references keep working.
        ''' </summary>
        Private Sub WmiServiceSetData()
            Me._WmiService.Data = New WMIget(Me.Checker).GetService(Me._WmiService).WmiItem.Data
        End Sub

        ''' <summary>
        ''' Rewrites the existing row from the refreshed data. With no list view only the data
        ''' changes.
        ''' </summary>
        Private Sub WmiSetData()
            If Me.ListView Is Nothing Then Exit Sub
            Dim PushList As New WMIshow(Me._WmiService)
            PushList.UpdateItem(Me.ListView)
        End Sub

        Private Sub WmiDeleteFromListView()
            If Me.ListView Is Nothing Then Exit Sub

            Me.ListView.Items.Remove(Me._WmiService)
        End Sub

        Private Sub WmiFinishAdjustItem()
            Me._WmiService.IsAlreadyUpdated = True
        End Sub

        Private Sub WmiFinishDeleteItem()
            Me._WmiService.IsDone = True
        End Sub

        ''' <summary>
        ''' Queues the changed item, tagged with MiscTextTwo, in the shared Cache2 list.
        ''' </summary>
        Private Sub WmiAddAdjust()
            Localization.ListCaches.Cache2.Add(New AddAdjust(Me._WmiService, Localization.MiscTexts.MiscTextTwo))
        End Sub

        ''' <summary>
        ''' Releases the searcher and the cached ManagementObject. The next use of ManObj queries
        ''' WMI again.
        ''' </summary>
        Private Sub CleanWmiQ()
            Me.WmiQuery_Dispose()
            Me.WmiManObj_Dispose()
        End Sub

        Private Sub WmiQuery_Dispose()
            If Me._WmiQuery Is Nothing Then Exit Sub
            Me._WmiQuery.Dispose()
            Me._WmiQuery = Nothing
        End Sub

        Private Sub WmiManObj_Dispose()
            If Me._WmiManObj Is Nothing Then Exit Sub
            Me._WmiManObj.Dispose()
            Me._WmiManObj = Nothing
        End Sub

        ''' <summary>
        ''' Disposes the given parameter object. The fields keep their references, so a second
        ''' dispose call on the same object can follow, as when ChangeServiceState runs inside a
        ''' path that also disposes them.
        ''' </summary>
        Private Sub WmiDispose(ByVal wmiMethod As ManagementBaseObject)
            If wmiMethod Is Nothing Then Exit Sub
            wmiMethod.Dispose()
            wmiMethod = Nothing
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Maps start-mode menu texts to the letter codes passed to ChangeStartMode and the second
        ''' form. Any other option, such as Start or Stop, is returned unchanged. Get recomputes
        ''' from _StrMenuOption each time, so a value assigned through Set is not what the next Get
        ''' returns.
        ''' </summary>
        Public Property DoType() As String
            Get
                Me._DoTypeOutput = Me._StrMenuOption

                Select Case Me._StrMenuOption
                    Case Localization.MenuStrings.strFrMenuServiceStartModeAutomatic
                        Me._DoTypeOutput = Localization.QuaternaryStrings.QuaternaryUpperA
                    Case Localization.MenuStrings.strFrMenuServiceStartModeDisabled
                        Me._DoTypeOutput = Localization.QuaternaryStrings.QuaternaryUpperB
                    Case Localization.MenuStrings.strFrMenuServiceStartModeManual
                        Me._DoTypeOutput = Localization.QuaternaryStrings.QuaternaryLowerC
                    Case Localization.MenuStrings.strFrMenuServiceStartModeSystem
                        Me._DoTypeOutput = Localization.QuaternaryStrings.QuaternaryUpperC
                    Case Localization.MenuStrings.strFrMenuServiceStartModeBoot
                        Me._DoTypeOutput = Localization.QuaternaryStrings.QuaternaryLowerD
                End Select

                Return Me._DoTypeOutput
            End Get
            Set(ByVal value As String)
                Me._DoTypeOutput = value
            End Set
        End Property

        Private _ObjQuery As ObjectQuery
        Public Property ObjQuery() As ObjectQuery
            Get
                ' Builds a new query on every Get from the item's category and display text. A
                ' value stored through Set is therefore replaced on the next read.
                Me._ObjQuery = New ObjectQuery(Localization.WmiQueries.strFrSELECTFROMwhereDisplayName(Me._WmiService.ObjCategory, Me._WmiService.Text))
                Return Me._ObjQuery
            End Get
            Set(ByVal value As ObjectQuery)
                Me._ObjQuery = value
            End Set
        End Property

        Private _Checker As ConnChecker
        Public ReadOnly Property Checker() As ConnChecker
            Get
                If Me._Checker Is Nothing Then
                    Me._Checker = Me._WmiService.Checker
                End If
                Return Me._Checker
            End Get
        End Property

        Private _AddDomain As AddDomain
        Public ReadOnly Property AddDomain() As AddDomain
            Get
                If Me._AddDomain Is Nothing Then
                    Me._AddDomain = Me.Checker.AddDomain
                End If
                Return Me._AddDomain
            End Get
        End Property

        Private _WmiQuery As ManagementObjectSearcher
        Public ReadOnly Property Query() As ManagementObjectSearcher
            Get
                ' The searcher is created only while the connection checker reports WMI connected.
                ' Otherwise Query returns Nothing, ManObj's Get call throws, and the calling
                ' operation's Catch reports it through ErrControl.
                If Me._WmiQuery Is Nothing AndAlso Me.Checker.IsWmiConnected Then
                    Me._WmiQuery = New ManagementObjectSearcher(Me.Checker.Scope, Me.ObjQuery)
                End If
                Return Me._WmiQuery
            End Get
        End Property

        Private _WmiManObj As ManagementObject
        Public ReadOnly Property ManObj() As ManagementObject
            Get
                If Me._WmiManObj Is Nothing Then
                    ' Keeps the last object the query returns and disposes each one it replaces.
                    ' With no match ManObj stays Nothing, and the next read queries again. When
                    ' several services share the display text, the last one returned is used.
                    Using objCollection As ManagementObjectCollection = Me.Query.Get
                        For Each objManagement As ManagementObject In objCollection
                            If Me._WmiManObj IsNot Nothing Then Me._WmiManObj.Dispose()
                            Me._WmiManObj = objManagement
                        Next
                    End Using
                End If
                Return Me._WmiManObj
            End Get
        End Property

        Private _Form As FormSecond
        Public ReadOnly Property Form() As FormSecond
            Get
                ' Cached only once the item has a list view. Until then Form returns Nothing and
                ' every UI step is skipped.
                If Me._Form Is Nothing AndAlso Me._WmiService.lView IsNot Nothing Then
                    Me._Form = Me._WmiService.lView.Form
                End If

                Return Me._Form
            End Get
        End Property

        Private _ListView As myListView
        Public ReadOnly Property ListView() As myListView
            Get
                If Me._ListView Is Nothing AndAlso Me._WmiService.lView IsNot Nothing Then
                    Me._ListView = Me._WmiService.lView
                End If

                Return Me._ListView
            End Get
        End Property

#End Region

#Region " Functions "

        ''' <summary>
        ''' Returns False only for ReturnValue 0. Any other value returns True and closes the
        ''' progress UI, and only the first matching entry in arrErrCodes shows a message box. For
        ''' example, a code listed there shows its description, while a code not listed still
        ''' returns True with no message. If an exception is raised before blnError is set, the
        ''' result is False.
        ''' </summary>
        Private Function WmiError(ByVal intReturnValue As Integer, ByVal arrErrCodes As ArrayList) As Boolean
            Dim blnError As Boolean

            Try
                If intReturnValue = 0 Then
                    Return blnError
                End If

                For Each errCode As AddWmiErrCodes In arrErrCodes
                    If intReturnValue = errCode.ErrNumber Then
                        Dim ask As New MessageAsker(Form)
                        ask.AskMessageBox(errCode.ErrDescription, Localization.InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
                        Exit For
                    End If
                Next

                Me.WmiFinishProgressBarAndLabel()

                blnError = True
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try

            Return blnError
        End Function

        ''' <summary>
        ''' Defines when the wait ends: Start and Resume need IsStarted, Stop needs IsStopped, and
        ''' Pause needs IsPaused. Restart never appears here, because WmiRestart passes the Stop and
        ''' Start options on to WmiChangeState.
        ''' </summary>
        Private Function WmiIfMenuOptionEqual(ByVal strMenuOption As String) As Boolean
            If strMenuOption = Localization.MenuStrings.strFrMenuServiceStateStart AndAlso Me._WmiService.Data.IsStarted Then
                Me.WmiDispose()
                Return True
            End If

            If strMenuOption = Localization.MenuStrings.strFrMenuServiceStateStop AndAlso Me._WmiService.Data.IsStopped Then
                Me.WmiDispose()
                Return True
            End If

            If strMenuOption = Localization.MenuStrings.strFrMenuServiceStatePause AndAlso Me._WmiService.Data.IsPaused Then
                Me.WmiDispose()
                Return True
            End If

            If strMenuOption = Localization.MenuStrings.strFrMenuServiceStateResume AndAlso Me._WmiService.Data.IsStarted Then
                Me.WmiDispose()
                Return True
            End If

            Return False
        End Function

        ''' <summary>
        ''' Reached once 99 poll passes have brought the counter from 1 to 100. It shows a message
        ''' naming the option and closes the progress UI, and the item is not flagged as updated.
        ''' </summary>
        Private Function WmiHitMaxLoops() As Boolean
            If Me._DepPercent >= 100 Then
                Dim ask As New MessageAsker(Form)
                ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceTheServicedidnotinanordelyfashion(Me._StrMenuOption), Localization.InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
                Me.WmiFinishProgressBarAndLabel()
                Return True
            End If

            Return False
        End Function

#End Region

    End Class
End Namespace

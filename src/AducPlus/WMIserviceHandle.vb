' Carries out a menu action on the Windows service behind a list view item through WMI methods:
' change the start mode, start, stop, pause, resume, restart, delete, or change the executable
' path. WmiHandleService dispatches on the menu text. Start and stop first collect the related
' services whose state must change and run each through a fresh handler instance, with the item
' itself last. A state change invokes the WMI method, polls by refreshing the item's Data until
' the target state is reached or 100 polls pass, and then reports the result. The service object
' and searcher are looked up lazily from the item's display name, and DisposeME releases them
' after each action.
Option Explicit On
Option Strict On

Imports System.Management
Imports Localization

Namespace AducPlus
Public Class WMIserviceHandle

    Private strMenuOption As String
    Private itemServ As myListViewItem     'Schreibt seine Daten in myListViewItem.Data zurück
    ''' <summary>
    ''' ObjPar_In and ObjPar_Out are shared by all action methods. Each method disposes them in its
    ''' Finally, and ServiceStartPauseResume also disposes the previous ObjPar_Out before reusing
    ''' the field.
    ''' </summary>
    Private ObjPar_Out As ManagementBaseObject     'diese Objekte müssen wieder richtig disposed werden
    Private ObjPar_In As ManagementBaseObject
    ''' <summary>
    ''' Set by HandleStartService or HandleStopService and stored in the item's own AddDependency
    ''' entry.
    ''' </summary>
    Private ChangeState As String
    ''' <summary>
    ''' Counts status polls in WaitForServiceChange and is never reset, so the stop half and the
    ''' start half of a restart share the limit checked in DoTimeOut.
    ''' </summary>
    Private timecount As Int32
    ''' <summary>
    ''' Backing field for DoType; its getter overwrites it from strMenuOption on every read.
    ''' </summary>
    Private DoTypeString As String

    '=================================================
    Private _Checker As ConnChecker
    Private _AddDomain As AddDomain
    Private _ObjQuery As ObjectQuery
    ''' <summary>
    ''' Lazily filled; _ManSearch and _ManObj are released and cleared by DisposeME.
    ''' </summary>
    Private _ManSearch As ManagementObjectSearcher
    Private _ManObj As ManagementObject

    Public Sub New(ByVal sWmiItem As myListViewItem)
        Me.itemServ = sWmiItem
    End Sub

    ''' <summary>
    ''' Es werden alle Items eine an andere durch WmiHandleService abgearbeitet. 
    ''' </summary>
    ''' <param name="arrlItems"></param>
    ''' <param name="strMenuOption"></param>
    ''' <remarks></remarks>
    Public Shared Sub WmiMultiple(ByVal arrlItems As ArrayList, ByVal strMenuOption As String)
        ' Items run one after another, each with its own handler instance. WmiHandleService
        ' catches its own errors, so this Catch sees mainly failures of the loop itself, such as
        ' an element that is not a myListViewItem.
        Try
            For Each Wmi As myListViewItem In arrlItems
                Dim mpcWmi As New WMIserviceHandle(Wmi)
                mpcWmi.WmiHandleService(strMenuOption)
            Next
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            ' Finish runs once after the whole batch, even when the loop failed.
            Dim NF As New Finish
            NF.DoFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Nimmt die MenuOption entgegen und arbeitet sie ab.
    ''' </summary>
    ''' <param name="strMenuOption"></param>
    ''' <remarks></remarks>
    Public Sub WmiHandleService(ByVal strMenuOption As String)
        Try
            ' Clears dependency entries left over from an earlier action on this item, so
            ' PrepareStartService and PrepareStopService start from an empty list.
            itemServ.ArrChangeStates.Clear()
            Me.strMenuOption = strMenuOption

            '== Den Servicestartmode ändern. =================================================
            Select Case Me.strMenuOption
                ' Start-mode options are checked first. An option that matches none of the
                ' branches does nothing beyond the cleanup in Finally.
                Case MenuStrings.strFrMenuServiceStartModeAutomatic, MenuStrings.strFrMenuServiceStartModeManual, MenuStrings.strFrMenuServiceStartModeDisabled
                    ServiceStartmode()
                    Exit Sub
            End Select


            '== Den Servicestate ändern. =================================================
            Select Case Me.strMenuOption
                Case MenuStrings.strFrMenuServiceStatePause, MenuStrings.strFrMenuServiceStateResume
                    ChangeServiceState(Me.strMenuOption)
                    Exit Sub
                Case MenuStrings.strFrMenuServiceStateStart
                    HandleStartService()
                    Exit Sub
                ' Restart takes the stop path, so running dependents are also handled with the
                ' Restart option.
                Case MenuStrings.strFrMenuServiceStateStop, MenuStrings.strFrMenuServiceStateRestart
                    HandleStopService()
                    Exit Sub
            End Select


            '== Den Service entfernen. =================================================
            If Me.strMenuOption = MenuStrings.strFrMenuDeleteService Then
                DeleteService()
                Exit Sub
            End If


            '== Den Servicepfad auf eine ausführbare Datei ändern. =================================================
            If Me.strMenuOption = MenuStrings.strFrMenuChangePathToExe Then
                ChangeServicePathToExe()
                Exit Sub
            End If

        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            ' Releases the searcher and service object after every action, so a later call on the
            ' same instance queries them again.
            DisposeME()
        End Try
    End Sub

    Public Sub UpdateService()
        ' Refreshes itemServ.Data from WMI without invoking any service method.
        ServiceUpdate()
    End Sub

    Public Sub ChangeServicePathToExe()
        Dim OriginalPath As String
        Dim NewPath As String

        Try

            ' The old path is kept only for the message; the new path is the value entered in the
            ' item's input.
            OriginalPath = itemServ.Data.GetPropValue(WmiLabels.strFrServicePathtoexecutable)
            NewPath = itemServ.Data.GetInputValue(WmiLabels.strFrServicePathtoexecutable)

            '==Methoden Parameter ermitteln.=================================================
            ObjPar_In = ManObj.GetMethodParameters(WmiAdsiNames.ChangeMethod)
            ' Only this parameter of the Change method, named after the path label, is set here.
            ObjPar_In.Item(New AddProp(WmiLabels.strFrServicePathtoexecutable).PropName) = NewPath

            '==Methoden Parameter ändern.=================================================
            ObjPar_Out = ManObj.InvokeMethod(WmiAdsiNames.ChangeMethod, ObjPar_In, Nothing)
            ' A nonzero return value is reported by CheckWmiReturnValue and ends the method before
            ' the refresh and the message; Finally still disposes both parameter objects.
            If CheckWmiReturnValue(CInt(ObjPar_Out.Properties.Item(New AddProp(LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) = True Then Exit Sub


            '==Service nocheinmal updaten.=================================================
            ServiceUpdate()
            FlagItemAlreadyUpdated()
            AddneedreloadServices()


            '==Meldung ausgeben.=================================================
            Dim NMe As New Messaging(itemServ.Text, Checker.Computer, OriginalPath, NewPath, String.Empty, StringTableOne.Text11, AddDomain.DnsDomain)
            NMe.DoAddMessage()

        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            '==Objekte ordentlich disposen.=================================================
            DisposeObj(ObjPar_Out)
            DisposeObj(ObjPar_In)
        End Try

    End Sub


    ''' <summary>
    ''' Wenn ein Dienst gestartet werden soll, werden erst alle anderen Dienste gestartet, die zum starten benötigt werden. Außerdem wird der zu startende Dienst aufgezeichnet und später nochmals als letztes gestartet.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HandleStartService()
        Try
            ' This state tag goes into the item's own AddDependency entry in
            ' DependentChangeStartOrStop.
            Me.ChangeState = QuaternaryStrings.QuaternarySlot04 'Start
            ' Example: service A depends on B (stopped) and C (running). Prepare records B, so
            ' ChangeStartService does nothing, and DependentChangeStartOrStop starts B and then A.
            PrepareStartService()
            ChangeStartService()
            DependentChangeStartOrStop()
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Bereitet den zu startenden Dienst vor. Alle Dienste, die zum starten benötigt werden und aktuell gestoppt sind werden aufgezeichnet.
    '''  Sie müssen später als erstes gestartet werden. 
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareStartService()
        ' Nothing when no dependencies are known; the item is then started directly.
        If Me.itemServ.ArrIDependOn Is Nothing Then Exit Sub
        For Each ADep As AddDependency In Me.itemServ.ArrIDependOn
            ' Only stopped prerequisites are recorded; running ones need no action.
            If ADep.WmiItem.Data.IsStarted = False Then
                Me.itemServ.ArrChangeStates.Add(ADep)
            End If
        Next
    End Sub

    Private Sub ChangeStartService()
        'Es werden alle Dienste geändert die sich in der Hand des jetzigen wmiItems befinden.
        If Me.itemServ.ArrChangeStates.Count <> 0 Then Exit Sub 'Nur wenn keine Items vorhanden sind.
        ChangeServiceState(Me.strMenuOption)
    End Sub

    Private Sub DependentChangeStartOrStop()
        If Me.itemServ.ArrChangeStates.Count = 0 Then Exit Sub
        Me.itemServ.ArrChangeStates.Add(New AddDependency(itemServ, ChangeState)) 'Das ItemServ selbst aufzeichnen - muss als Letztes gestartet werden
        Dim NS As WMIserviceHandle
        ' Each entry, including the item itself, gets a new handler that applies the same menu
        ' option and is disposed right afterwards, so each service's searcher and object are
        ' released in turn.
        For Each ADep As AddDependency In Me.itemServ.ArrChangeStates
            NS = New WMIserviceHandle(ADep.WmiItem)
            NS.ChangeServiceState(Me.strMenuOption)
            NS.DisposeME()
        Next
    End Sub

    ''' <summary>
    ''' Wenn ein Dienst gestoppt werden soll, werden erst alle anderen Dienste gestoppt, die ebenfalls gestoppt werden müssen. Außerdem wird der zu stoppende Dienst aufgezeichnet und später nochmals als letztes gestoppt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub HandleStopService()
        Try
            ' Example for stop: X and Y depend on this service and only X is running. X is stopped
            ' first, then this service.
            Me.ChangeState = QuaternaryStrings.QuaternarySlot05 'Stop
            PrepareStopService()
            ChangeStartService()
            DependentChangeStartOrStop()
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        End Try
    End Sub

    Private Sub PrepareStopService()
        If Me.itemServ.ArrDependOnMe Is Nothing Then Exit Sub
        For Each ADep As AddDependency In Me.itemServ.ArrDependOnMe
            ' Only running dependents must be stopped first; stopped ones are left alone.
            If ADep.WmiItem.Data.IsStarted = True Then
                Me.itemServ.ArrChangeStates.Add(ADep)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Ändert den StartMode des Dienstes entsprechend der MenuOption.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ServiceStartmode()
        'MSDN: For a list of valid startup types, see the StartMode properties of the Win32_Service WML class.
        'SERVICE_AUTO_START
        'SERVICE_BOOT_START
        'SERVICE_DEMAND_START
        'SERVICE_DISABLED
        'SERVICE_SYSTEM_START
        Dim OriginalValue As String

        Try
            '==Wert des vorherigen Status speichern.=================================================
            OriginalValue = itemServ.Data.GetPropValue(WmiLabels.strFrStartMode)

            '==Methoden Parameter ermitteln.=================================================
            ObjPar_In = ManObj.GetMethodParameters(WmiAdsiNames.ChangeStartModeMethod) 'STARTMODE
            ' DoType turns the menu text into the start-mode code passed to the ChangeStartMode
            ' method.
            ObjPar_In.Item(New AddProp(WmiLabels.strFrStartMode).PropName) = DoType 'STARTMODE 

            '==Methode anwenden==================================================================
            ObjPar_Out = ManObj.InvokeMethod(WmiAdsiNames.ChangeStartModeMethod, ObjPar_In, Nothing)


            '====ErrCodes check==================================================================
            If CheckWmiReturnValue(CInt(ObjPar_Out.Properties.Item(New AddProp(LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) = True Then Exit Sub

            '==Service nochmals updaten.=================================================
            ServiceUpdate()
            FlagItemAlreadyUpdated()
            AddneedreloadServices()

            ' The message pairs the start mode read before the change with the chosen menu text.
            Dim NMe As New Messaging(itemServ.Text, Checker.Computer, OriginalValue, strMenuOption, String.Empty, StringTableOne.Text10, AddDomain.DnsDomain)
            NMe.DoAddMessage()
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            '==Objekte ordentlich disposen.=================================================
            DisposeObj(ObjPar_Out)
            DisposeObj(ObjPar_In)
        End Try
    End Sub

    ''' <summary>
    ''' Der Windowsdienst wird entfernt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteService()
        ' The clone is taken before deletion, so the message can still use the name and type after
        ' the service is gone.
        Dim itemHelp As myListViewItem = CType(Me.itemServ.Clone(), myListViewItem)
        ' Delete is invoked without input parameters, so only ObjPar_Out is disposed in Finally.
        Try
            '==Methode anwenden==================================================================
            ObjPar_Out = ManObj.InvokeMethod(WmiAdsiNames.DeleteMethod, Nothing, Nothing)

            '====ErrCodes check==================================================================
            If CheckWmiReturnValue(CInt(ObjPar_Out.Properties.Item(New AddProp(LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) = True Then Exit Sub

            '==Flag setzen==================================================================
            FlagItemAlreadyDeleted()
            AddneedreloadServices()

            Dim NMe As New Messaging(itemHelp.PopularType, itemHelp.Text, Checker.Computer, String.Empty, String.Empty, StringTableOne.Text35, AddDomain.DnsDomain)
            NMe.DoAddMessage()
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            '==Objekte ordentlich disposen.=================================================
            DisposeObj(ObjPar_Out)
        End Try
    End Sub

    ''' <summary>
    ''' Überprüft die MenuOption und ändert den Servicestatus entsprechend. 
    ''' </summary>
    ''' <param name="strMenuOption"></param>
    ''' <remarks></remarks>
    Public Sub ChangeServiceState(ByVal strMenuOption As String)
        Try
            Me.strMenuOption = strMenuOption
            ' All five are called, but each returns at once unless the option is its own, so only
            ' the matching one acts.
            Start(Me.strMenuOption)
            [Stop](Me.strMenuOption)
            Pause(Me.strMenuOption)
            [Resume](Me.strMenuOption)
            ReStart(Me.strMenuOption)
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            '==Objekte ordentlich disposen.=================================================
            DisposeObj(ObjPar_Out)
        End Try
    End Sub

    Private Sub Start(ByVal strMenuOption As String)
        If strMenuOption <> MenuStrings.strFrMenuServiceStateStart Then Exit Sub
        ' When the service is not startable, a cannot-be note is written, unless the service
        ' already reports the Started state.
        If itemServ.Data.IsStartableOn = True Then
            ServiceStartPauseResume(strMenuOption, WmiAdsiNames.StartServiceMethod)
        Else
            FlagItemAlreadyServiceStatus(WmiMessages.strFrWmiServiceStateStarted)
        End If
    End Sub

    Private Sub [Stop](ByVal strMenuOption As String)
        If strMenuOption <> MenuStrings.strFrMenuServiceStateStop Then Exit Sub
        ' Stopping needs both flags. Otherwise a note is written, but only when the service is not
        ' already Stopped.
        If itemServ.Data.IsStoppableOn = True AndAlso itemServ.Data.IsStoppable = True Then
            ServiceStartPauseResume(strMenuOption, WmiAdsiNames.StopServiceMethod)
        ElseIf itemServ.Data.State <> WmiMessages.strFrWmiServiceStateStopped Then
            FlagItemAlreadyServiceStatus(WmiMessages.strFrWmiServiceEventViewerStateStopped)
        End If
    End Sub

    Private Sub Pause(ByVal strMenuOption As String)
        If strMenuOption <> MenuStrings.strFrMenuServiceStatePause Then Exit Sub
        ' Pausing needs both flags. Otherwise FlagItemAlreadyServiceStatus writes a note unless
        ' the service is already Paused.
        If itemServ.Data.IsPausableOn = True AndAlso itemServ.Data.IsPausable = True Then
            ServiceStartPauseResume(strMenuOption, WmiAdsiNames.PauseServiceMethod)
        Else
            FlagItemAlreadyServiceStatus(WmiMessages.strFrWmiServiceStatePaused)
        End If
    End Sub

    Private Sub [Resume](ByVal strMenuOption As String)
        If strMenuOption <> MenuStrings.strFrMenuServiceStateResume Then Exit Sub
        If itemServ.Data.IsResumableOn = True Then
            ServiceStartPauseResume(strMenuOption, WmiAdsiNames.ResumeServiceMethod)
        Else
            FlagItemAlreadyServiceStatus(WmiMessages.strFrWmiServiceStateResumed)
        End If
    End Sub

    Private Sub ReStart(ByVal strMenuOption As String)
        If strMenuOption <> MenuStrings.strFrMenuServiceStateRestart Then Exit Sub
        ' Stop and Start get their own options, so each waits for its own target state while
        ' Me.strMenuOption stays Restart. Status therefore skips the Stopped message and reports
        ' the final Started state as a restart. Start sees the Data refreshed during the stop
        ' wait.
        [Stop](MenuStrings.strFrMenuServiceStateStop)
        Start(MenuStrings.strFrMenuServiceStateStart)

    End Sub

    ''' <summary>
    ''' Startet eine Serviceänderung (Neustarten, anhalten, starten, fortsetzen, pausieren, starten)
    ''' </summary>
    ''' <param name="strMenuOption"></param>
    ''' <param name="StrStartPauseResume"></param>
    ''' <remarks></remarks>
    Private Sub ServiceStartPauseResume(ByVal strMenuOption As String, ByVal StrStartPauseResume As String)
        '==Methode anwenden==================================================================
        DisposeObj(ObjPar_Out)
        ' The previous result is disposed first (the stop half of a restart leaves one), then the
        ' state method is invoked without input parameters.
        ObjPar_Out = ManObj.InvokeMethod(StrStartPauseResume, Nothing, Nothing)

        '====ErrCodes check==================================================================
        If CheckWmiReturnValue(CInt(ObjPar_Out.Properties.Item(New AddProp(LocalizedStrings.strFrReturnValue).PropName).Value), Arrs.ArrWmiServiceErrCodes()) = True Then Exit Sub

        ' Blocks the calling thread until the target state is reached or the poll limit passes.
        WaitForServiceChange(strMenuOption)

        Status()
    End Sub

    Private Sub WaitForServiceChange(ByVal strtMenuOption As String)
        ' Or evaluates both checks on every pass. The first check still sees Data read before the
        ' method call; after that, each pass refreshes Data and sleeps before checking again.
        Do While Not (DoServiceState(strtMenuOption) Or DoTimeOut())
            DoWaitWNewSleep()
            System.Threading.Thread.Sleep(NumericLimits.ValueLowerB)
        Loop

    End Sub

    Private Sub DoWaitWNewSleep()
        Try
            ' A failed refresh is reported but still counts as a poll, so the loop ends at the
            ' latest when the limit is reached.
            DoAddTimeCount()
            ServiceUpdate()
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Führt den Zeitzähler.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DoAddTimeCount()
        timecount = timecount + 1
    End Sub

    Private Sub FlagItemAlreadyServiceStatus(ByVal strState As String)
        ' No note when the service already shows the state the action would reach, for example a
        ' start on a service already shown as Started.
        If itemServ.Data.State = strState Then Exit Sub
        Dim myWriteOutput As New WriteOutput
        myWriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceServiceoncannotbe(itemServ.Text, Checker.Computer, strState))
    End Sub

    Private Sub FlagItemAlreadyServiceState()
        FlagItemAlreadyUpdated()

    End Sub

    Private Sub Status()
        Try
            ' Reads the state refreshed during the wait. Which message is written depends on this
            ' state together with the original menu option.
            Dim strState As String = itemServ.Data.State

            '== Der Dienst ist erfolgreich gestartet, gestoppt, pausiert oder ausgesetzt worden ====================================================
            If strState = WmiMessages.strFrWmiServiceStateStarted Then
                ' A Started state reached under another option, such as Pause, produces no message
                ' here.
                If Me.strMenuOption = MenuStrings.strFrMenuServiceStateStart Then
                    Dim NMe As New Messaging(itemServ.Text, WmiMessages.strFrWmiServiceStateStarted, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text09, AddDomain.DnsDomain, False)
                    NMe.DoAddMessage()

                ElseIf Me.strMenuOption = MenuStrings.strFrMenuServiceStateRestart Then
                    Dim NMe As New Messaging(itemServ.Text, WmiMessages.strFrWmiServiceStateRestarted, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text09, AddDomain.DnsDomain, False)
                    NMe.DoAddMessage()

                ElseIf Me.strMenuOption = MenuStrings.strFrMenuServiceStateResume Then
                    Dim NMe As New Messaging(itemServ.Text, WmiMessages.strFrWmiServiceStateResumed, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text09, AddDomain.DnsDomain, False)
                    NMe.DoAddMessage()

                End If
            ElseIf strState = WmiMessages.strFrWmiServiceStateStopped Then
                ' The intermediate Stopped state of a restart is not reported; the later start
                ' reports the restart.
                If Me.strMenuOption = MenuStrings.strFrMenuServiceStateRestart Then Exit Sub
                Dim NMe As New Messaging(itemServ.Text, WmiMessages.strFrWmiServiceEventViewerStateStopped, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text09, AddDomain.DnsDomain, False)
                NMe.DoAddMessage()

            ElseIf strState = WmiMessages.strFrWmiServiceStatePaused Then
                Dim NMe As New Messaging(itemServ.Text, WmiMessages.strFrWmiServiceStatePaused, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text09, AddDomain.DnsDomain, False)
                NMe.DoAddMessage()

            ElseIf strState = WmiMessages.strFrWmiServiceStateStopPending Then
                ' The wait only ends early on a final state, so reaching Status with a pending
                ' state means the poll limit was hit. Pending states use a different text entry.
                Dim NMe As New Messaging(itemServ.Text, WmiMessages.strFrWmiServiceStateStopPending, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text12, AddDomain.DnsDomain, False)
                NMe.DoAddMessage()

            ElseIf strState = WmiMessages.strFrWmiServiceStateStartPending Then
                Dim NMe As New Messaging(itemServ.Text, WmiMessages.strFrWmiServiceStateStartPending, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text12, AddDomain.DnsDomain, False)
                NMe.DoAddMessage()

            Else
                ' Any other state is reported as its raw text.
                Dim NMe As New Messaging(itemServ.Text, itemServ.Data.State, Checker.Computer, itemServ.PopularType, String.Empty, StringTableOne.Text37, AddDomain.DnsDomain, False)
                NMe.DoAddMessage()

            End If

            ' The item is queued for reload after every reported state.
            AddneedreloadServices()

        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        End Try
    End Sub

    Private Sub ServiceUpdate()
        ' Re-reads the service through WMIget and replaces only Data, keeping the list item
        ' itself, so everything holding itemServ sees the new state.
        itemServ.Data = New WMIget(Checker).GetService(itemServ).WmiItem.Data
    End Sub

    Private Sub FlagItemAlreadyUpdated()
        Me.itemServ.IsAlreadyUpdated = True
    End Sub

    Private Sub FlagItemAlreadyDeleted()
        ' IsDone marks the list item as deleted, as opposed to IsAlreadyUpdated for changes.
        Me.itemServ.IsDone = True
    End Sub

    Private Sub AddneedreloadServices()
        ' Adds an entry tagged with MiscTexts.MiscTextTwo to the shared ListCaches.Cache2; nothing
        ' here checks for an existing entry.
        ListCaches.Cache2.Add(New AddAdjust(itemServ, MiscTexts.MiscTextTwo)) 'Angabe des Typs
    End Sub


    Private Sub DisposeME()
        ' Clears both cached objects, so ManObj and Query look the service up again if they are
        ' used later.
        DisposeQuery()
        DisposeManObj()
    End Sub

    Private Sub DisposeQuery()
        If Me._ManSearch Is Nothing Then Exit Sub
        _ManSearch.Dispose()
        _ManSearch = Nothing
    End Sub

    Private Sub DisposeManObj()
        If Me._ManObj Is Nothing Then Exit Sub
        _ManObj.Dispose()
        _ManObj = Nothing
    End Sub

    Private Sub DisposeObj(ByVal Man As ManagementBaseObject)
        ' Accepts Nothing, as when an action failed before its WMI call.
        If Man Is Nothing Then Exit Sub
        Man.Dispose()
        Man = Nothing
    End Sub

    Public Property DoType() As String
        Get
            ' Starts from the menu text and replaces it with a start-mode code when it matches;
            ' other text is returned unchanged. A value assigned through Set is replaced on the
            ' next read.
            DoTypeString = strMenuOption
            If strMenuOption = MenuStrings.strFrMenuServiceStartModeAutomatic Then
                DoTypeString = QuaternaryStrings.QuaternaryUpperA
            ElseIf strMenuOption = MenuStrings.strFrMenuServiceStartModeDisabled Then
                DoTypeString = QuaternaryStrings.QuaternaryUpperB
            ElseIf strMenuOption = MenuStrings.strFrMenuServiceStartModeManual Then
                DoTypeString = QuaternaryStrings.QuaternaryLowerC
            ElseIf strMenuOption = MenuStrings.strFrMenuServiceStartModeSystem Then
                DoTypeString = QuaternaryStrings.QuaternaryUpperC
            ElseIf strMenuOption = MenuStrings.strFrMenuServiceStartModeBoot Then
                DoTypeString = QuaternaryStrings.QuaternaryLowerD
            End If
            Return DoTypeString
        End Get
        Set(ByVal value As String)
            DoTypeString = value
        End Set
    End Property

    '####################################################
    '== Query
    '====================================================
    Public Property ObjQuery() As ObjectQuery
        Get
            ' Built anew on every read from the item's category and display text, so a query
            ' assigned through Set is not what Query uses.
            Me._ObjQuery = New ObjectQuery(WmiQueries.strFrSELECTFROMwhereDisplayName(Me.itemServ.ObjCategory, Me.itemServ.Text))
            Return Me._ObjQuery
        End Get
        Set(ByVal value As ObjectQuery)
            Me._ObjQuery = value
        End Set
    End Property

    Public ReadOnly Property Checker() As ConnChecker
        Get
            ' Taken from the item on first use and kept for the lifetime of this instance.
            If Me._Checker Is Nothing Then Me._Checker = Me.itemServ.Checker
            Return Me._Checker
        End Get
    End Property

    Public ReadOnly Property AddDomain() As AddDomain
        Get
            If Me._AddDomain Is Nothing Then Me._AddDomain = Me.Checker.AddDomain
            Return Me._AddDomain
        End Get
    End Property

    Public ReadOnly Property Query() As ManagementObjectSearcher
        Get
            ' The searcher is created only while Checker reports a WMI connection. Otherwise
            ' Nothing is returned, ManObj's Query.Get() call fails, and the calling action's Catch
            ' reports the error.
            If Me._ManSearch Is Nothing AndAlso Checker.IsWmiConnected = True Then Me._ManSearch = New ManagementObjectSearcher(Checker.Scope, Me.ObjQuery)
            Return Me._ManSearch
        End Get
    End Property

    Public ReadOnly Property ManObj() As ManagementObject
        Get
            If Me._ManObj Is Nothing Then
                ' When several services match the display name, the last one returned is kept.
                ' With no match, ManObj stays Nothing and the next read queries again.
                For Each ManObjItem As ManagementObject In Query.Get()
                    Me._ManObj = ManObjItem
                Next
            End If
            Return Me._ManObj
        End Get
    End Property

    ''' <summary>
    ''' Holt die ReturnCode und überprüft ob es einen Fehler enthält.  Wenn ja, wie ist die Behandlung? Speichern? Geeignete Infos ausgeben?
    ''' </summary>
    ''' <param name="intRetVal">ReturnValue</param>
    ''' <param name="ArrWmiErrValue">Enthält eine Arrayliste mit allen elementaren Dingen</param>
    ''' <returns>Wenn ein Fehler im ReturnValue gibt, dann wird ein True zurückgegeben. Sonst False.</returns>
    ''' <remarks></remarks>
    Private Function CheckWmiReturnValue(ByVal intRetVal As Integer, ByVal ArrWmiErrValue As ArrayList) As Boolean
        Try
            ' Zero means success and leaves the function with its default of False.
            If intRetVal = 0 Then Exit Function
            '==ErrorCodeList durchgehen.=================================================
            For Each Err As AddWmiErrCodes In ArrWmiErrValue
                If intRetVal = Err.ErrNumber Then
                    If System.Threading.Thread.CurrentThread.Name <> Labels.MainThreadName Then
                        '==Dieser Code wird im Output ausgegeben.=================================================
                        Dim NOut As New WriteOutput
                        NOut.WriteToOutputBox(Err.ErrDescription)
                        Exit For
                    Else
                        Dim NMbox As New MessageAsker(Nothing)
                        NMbox.AskMessageBox(Err.ErrDescription, InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
                        Exit For
                    End If
                End If
            Next
            ' Any nonzero value returns True, even when the code is not in the list and no text
            ' was shown. An exception during the check yields False.
            Return True
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        End Try
    End Function

    Private Function DoServiceState(ByVal strMenuOption As String) As Boolean
        ' Restart never matches here, because ReStart passes Stop and Start instead. Resume counts
        ' as done once the service is Started again.
        If strMenuOption = MenuStrings.strFrMenuServiceStateStart AndAlso itemServ.Data.IsStarted Then
            FlagItemAlreadyServiceState()
            Return True
        ElseIf strMenuOption = MenuStrings.strFrMenuServiceStateStop AndAlso itemServ.Data.IsStopped Then
            FlagItemAlreadyServiceState()
            Return True
        ElseIf strMenuOption = MenuStrings.strFrMenuServiceStatePause AndAlso itemServ.Data.IsPaused Then
            FlagItemAlreadyServiceState()
            Return True
        ElseIf strMenuOption = MenuStrings.strFrMenuServiceStateResume AndAlso itemServ.Data.IsStarted Then
            FlagItemAlreadyServiceState()
            Return True
        End If
    End Function

    ''' <summary>
    ''' Es wird getestet ob ein bestimmtes Timeout-Limit erreicht, d.h. überschritten wird. 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DoTimeOut() As Boolean
        ' Example: after 100 refreshes without reaching the target state, the timeout text is
        ' shown and the wait ends. Below 100, the function returns its default of False.
        If timecount >= 100 Then
            If System.Threading.Thread.CurrentThread.Name <> Labels.MainThreadName Then
                Dim NOut As New WriteOutput
                NOut.WriteToOutputBox(InterfaceStrings.strFrInterfaceTheServicedidnotinanordelyfashion(Me.strMenuOption))
            Else
                Dim NMbox As New MessageAsker(Nothing)
                NMbox.AskMessageBox(InterfaceStrings.strFrInterfaceTheServicedidnotinanordelyfashion(Me.strMenuOption), InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
            End If
            Return True
        End If

    End Function

End Class
End Namespace

' Replays one recorded change to a Windows service on a remote computer, taking one
' AddRollBackData record per RunItem call. RunItem claims the record through SetData and then runs
' a chain of guard functions; each guard writes a message to the output box and returns True to
' stop the run. CheckComputer looks up the computer's directory item and keeps it while the
' computer name matches PreviousName, so records for the same computer skip the lookup.
' GetWmiGetInstance and GetServiceLitem then build the WMI reader and the service item, and
' ChangeService picks the WMIservice calls from the event id.
Namespace AducPlus


    Public Class RollBackService
        Private formS As FormSecond
        Private roll As AddRollBackData
        ''' <summary>
        ''' Directory item for the current record's computer. It is cleared when the computer
        ''' changes and stays Nothing if the domain can't be reached or the search finds nothing,
        ''' and every later step then skips its work.
        ''' </summary>
        Private strInitialLitem As myListViewItem
        ''' <summary>
        ''' Service item read over WMI for the record's service name. ExitOnNoLitem stops the run
        ''' when it is Nothing, so the handlers can assume it is set.
        ''' </summary>
        Private litem As myListViewItem
        Private serviceGetter As WMIget
        Private mPreviousName As String

        Public Sub New(ByVal sForm As FormSecond)
            formS = sForm
        End Sub

        ''' <summary>
        ''' Order matters here: SetData must set roll before any guard reads it, and serviceGetter
        ''' must be built before GetServiceLitem uses it. Any exception is shown through ErrControl
        ''' rather than passed to the caller.
        ''' </summary>
        Public Sub RunItem(ByVal sData As AddRollBackData)
            Try

                If Not SetData(sData) Then
                    Exit Sub
                End If

                ' Event 2003 is refused here, before any directory or WMI work is done.
                If ExitOnServiceDelete() Then
                    Exit Sub
                End If
                CheckComputer()
                GetWmiGetInstance()
                GetServiceLitem()
                If ExitOnNoLitem() Then
                    Exit Sub
                End If
                ChangeService()
            Catch ex As Exception
                Dim errCtl As New ErrControl(ex)
                errCtl.FormErCon()
            End Try


        End Sub

        Private Sub CheckComputer()
            ' The comparison ignores case, so a record for "SRV1" after one for "srv1" reuses the
            ' cached item. On the first call PreviousName is empty, so the lookup always runs.
            If roll.Computer.ToLower(Globalization.CultureInfo.CurrentCulture) = PreviousName.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Exit Sub
            End If
            PreviousName = roll.Computer
            ' Cleared before the domain check so that a failed lookup can't leave the previous
            ' computer's item in place.
            strInitialLitem = Nothing

            If ExitOnDomainConnection() Then
                Exit Sub
            End If

            ' Searches the LDAP domain derived from the record's DNS domain for the computer by
            ' name, and keeps the item that comes back.
            Dim adF As New ADFind(New ADDomain().GetLdapDomFromDnsDomain(roll.DnsDomain), Localization.StringTableTwo.Message04, Localization.LocalizedStrings.strFrAdName, roll.Computer)
            strInitialLitem = adF.FindOneRetItem()


        End Sub

        Private Sub GetWmiGetInstance()
            serviceGetter = Nothing
            If strInitialLitem Is Nothing Then
                Exit Sub
            End If
            ' The WMI reader reuses the connection checker of the computer item found in the
            ' directory.
            serviceGetter = New WMIget(strInitialLitem.Checker)
        End Sub

        Private Sub GetServiceLitem()

            litem = Nothing
            If strInitialLitem Is Nothing Then
                Exit Sub
            End If

            ' When the connection check fails, litem stays Nothing, and ExitOnNoLitem then reports
            ' that the service does not exist on the computer.
            If Not strInitialLitem.Checker.IsConnectedOk(False, True) Then
                Exit Sub
            End If

            litem = serviceGetter.GetServiceAsLitem(roll.ServiceName)


        End Sub


        Private Sub ChangeService()
            If serviceGetter Is Nothing Then
                Exit Sub
            End If
            If ExitOnState() Then
                Exit Sub
            End If
            If ExitOnStartMode() Then
                Exit Sub
            End If
            CallHandler()
        End Sub

        Private Sub CallHandler()
            ' The cases are: 2001 sets the run state to NewValue; 2002 passes NewValue to
            ' WmiHandleService; 2005 stops a running service and then runs the delete-service
            ' action; 2006 writes the new executable path, applies it and restarts the service if
            ' it was started. Any other id from 2001 to 2999 does nothing here.
            Select Case roll.EventId
                Case 2001
                    Dim wmiSer As New WMIservice(litem)
                    wmiSer.ChangeServiceState(roll.NewValue)
                Case 2002
                    Dim wmiSer As New WMIservice(litem)
                    wmiSer.WmiHandleService(roll.NewValue)
                Case 2005
                    StopService()
                    Dim wmiSer As New WMIservice(litem)
                    wmiSer.WmiHandleService(Localization.MenuStrings.strFrMenuDeleteService)
                Case 2006
                    ' The path has to be written into litem.Data before WmiHandleService is
                    ' called, because the change is taken from that item.
                    ChangePathToExe()
                    Dim wmiSer As New WMIservice(litem)
                    wmiSer.WmiHandleService(Localization.MenuStrings.strFrMenuChangePathToExe)
                    ' Whether to restart is decided from the Started value held in litem.Data, not
                    ' from a fresh query.
                    RestartService()
            End Select
        End Sub

        Private Sub ChangePathToExe()
            litem.Data.SetInputValue(Localization.WmiLabels.strFrServicePathtoexecutable, roll.NewValue)
        End Sub

        Private Sub StopService()
            ' A service whose Started property converts to False is left as it is, so there is
            ' nothing to stop.
            If Not CBool(litem.Data.GetPropValue(Localization.WmiLabels.strFrStarted)) Then
                Exit Sub
            End If
            Dim wmiSer As New WMIservice(litem)
            wmiSer.ChangeServiceState(Localization.MenuStrings.strFrMenuServiceStateStop)
        End Sub

        Private Sub RestartService()
            If Not CBool(litem.Data.GetPropValue(Localization.WmiLabels.strFrStarted)) Then
                Exit Sub
            End If
            Dim wmiSer As New WMIservice(litem)
            wmiSer.ChangeServiceState(Localization.MenuStrings.strFrMenuServiceStateRestart)
        End Sub

        ''' <summary>
        ''' The getter never returns Nothing; an unset name reads as an empty string.
        ''' </summary>
        Public Property PreviousName() As String
            Get
                If mPreviousName Is Nothing Then
                    mPreviousName = String.Empty
                End If
                Return mPreviousName
            End Get
            Set(ByVal value As String)
                mPreviousName = value
            End Set
        End Property


        ''' <summary>
        ''' Returns False by default when the record was already handled or its id is outside 2001
        ''' to 2999; for example, both 2000 and 3000 are rejected. Setting IsHandled here keeps the
        ''' same record from being replayed a second time.
        ''' </summary>
        Private Function SetData(ByVal a As AddRollBackData) As Boolean
            If a.IsHandled Then
                Exit Function
            End If
            If a.EventId > 2000 AndAlso a.EventId < 3000 Then
                a.IsHandled = True
                roll = a
                Return True
            End If
        End Function

        Public Function ExitOnServiceDelete() As Boolean
            If roll.EventId = 2003 Then
                Dim wOut As New WriteOutput()
                wOut.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceServicecannotberestoredatthispoint(roll.ServiceName))
                Return True
            End If
        End Function

        Private Function ExitOnNoLitem() As Boolean
            If litem Is Nothing Then
                Dim wOut As New WriteOutput()
                wOut.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceServiceNamedoesnotexistonComputer(roll.ServiceName, roll.Computer))
                Return True
            End If
        End Function

        Public Function ExitOnState() As Boolean

            ' Applies only to event 2001: the service's current state must match StateMustBe,
            ' ignoring case, or the state change is skipped.
            If roll.EventId = 2001 AndAlso litem.Data.State.ToLower(Globalization.CultureInfo.CurrentCulture) <> roll.StateMustBe.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Dim wOut As New WriteOutput()
                wOut.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceServicewrongstate(roll.ServiceName, roll.Computer))
                Return True
            End If
        End Function

        Public Function ExitOnStartMode() As Boolean
            If roll.EventId <> 2002 Then
                Exit Function
            End If

            ' Each flag becomes 1 only when NewValue names a start mode that the service already
            ' has.
            Dim autoCh As Integer = 0
            Dim disAbled As Integer = 0
            Dim manu As Integer = 0
            Dim sysMode As Integer = 0
            Dim boOt As Integer = 0

            If roll.NewValue = Localization.MenuStrings.strFrMenuServiceStartModeAutomatic AndAlso litem.Data.IsAutomaticOn Then
                autoCh = 1
            End If
            If roll.NewValue = Localization.MenuStrings.strFrMenuServiceStartModeDisabled AndAlso litem.Data.IsDisabledOn Then
                disAbled = 1
            End If
            If roll.NewValue = Localization.MenuStrings.strFrMenuServiceStartModeManual AndAlso litem.Data.IsManualOn Then
                manu = 1
            End If
            If roll.NewValue = Localization.MenuStrings.strFrMenuServiceStartModeSystem AndAlso litem.Data.IsSystemOn Then
                sysMode = 1
            End If
            If roll.NewValue = Localization.MenuStrings.strFrMenuServiceStartModeBoot AndAlso litem.Data.IsBootOn Then
                boOt = 1
            End If

            ' Because each flag is 0 or 1, the OR equals 1 when any flag is set. For example,
            ' NewValue set to Manual on a service whose IsManualOn is True gives manu = 1, and the
            ' run stops as already done.
            If (autoCh Or disAbled Or manu Or sysMode Or boOt) = 1 Then
                Dim wOut As New WriteOutput()
                wOut.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceServicehasalreadybeensettoNewValue(roll.ServiceName, roll.Computer, roll.NewValue))
                Return True
            End If

        End Function


        Private Function ExitOnDomainConnection() As Boolean
            ' A domain that can't be resolved from its DNS name stops the run before the directory
            ' search.
            If New ADDomain().GetDomainFromDnsName(roll.DnsDomain) Is Nothing Then
                Dim wOut As New WriteOutput()
                wOut.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomaincouldnotbecontacted(roll.DnsDomain))
                Return True
            End If
        End Function

    End Class
End Namespace

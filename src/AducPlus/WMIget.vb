' Runs WMI queries over the connection held by a ConnChecker and turns the returned management
' objects into strings, integers, scan items, process and service wrappers, or a shutdown result.
' Each public method sets ObjQuery, reads Query to get a searcher built from that query and the
' connection scope, and loops over the results with a per-object helper. It then disposes each
' object and, at the end, the searcher. Results pass through instance fields such as
' _strIdentifier, _intIdentifier, _addWmiProcess and _aService, so one instance can carry a value
' from one call into the next. CompareProcesses keeps timer state between calls so it can derive
' CPU percentages from successive process snapshots.
Imports System.ComponentModel
Imports System.Management
Imports System.ServiceProcess

Namespace AducPlus
	Public Class WMIget

#Region "Fields"

		''' <summary>
		''' Shared result slot for WMIgeneric, WmiShut and WmiGetAdminName. Only WMIgeneric and
		''' WmiShut reset it at the start, so WmiGetAdminName returns whatever the slot held before
		''' when no account matches.
		''' </summary>
		Private _strIdentifier As String
		''' <summary>
		''' Result slot for GenericPropToInt. It is never reset, so with no matching object the call
		''' returns the last value kept by this instance, or 0 on a fresh one.
		''' </summary>
		Private _intIdentifier As Integer

        ''' <summary>
        ''' Each Return* method assigns a new list here before filling it, so a list returned
        ''' earlier is not changed by a later call.
        ''' </summary>
        Private _arrWmiProcesses As ArrayList
        ''' <summary>
        ''' Holds the last process loaded by GetProcess or GetProcessAsLitem. A fresh instance
        ''' starts with Nothing, which CompareProcesses relies on to detect a process that has
        ''' already gone.
        ''' </summary>
        Private _addWmiProcess As AddWmiProcess

        Private _aService As AddWmiService
		Private _connChecker As ConnChecker

        ''' <summary>
        ''' Target whose arrScanItems list receives results. WMIgenericToArray fills it with AddProp
        ''' entries, while CompareProcesses expects it to hold only AddWmiProcess entries.
        ''' </summary>
        Private _addRemoteThreadItem As AddRemoteThreadItem
		''' <summary>
		''' TimerCount as it stood when the previous CompareProcesses pass ended. It is 0 before the
		''' first pass, so the first CPU interval spans the whole TimerCount.
		''' </summary>
		Private _intCpu As Integer

        ''' <summary>
        ''' Fresh process snapshot taken at the start of each CompareProcesses pass.
        ''' </summary>
        Private _arrWmiProcessNew As New ArrayList
        ''' <summary>
        ''' Running total of the CPU percentages given to non-idle processes in the current pass,
        ''' later used to derive the idle figure.
        ''' </summary>
        Private _isChecking As Integer
        Private _addDomain As AddDomain

#Region "ManagementObjectSearcher"
        Private mobjObjQuery As ObjectQuery
        Private mobjQueryCollection As ManagementObjectSearcher
#End Region

#End Region

#Region "Generic String"
        ''' <summary>
        ''' The checker supplies the OS text, computer name, scope, connection state and domain data
        ''' that every query here depends on.
        ''' </summary>
        Public Sub New(ByVal sChecker As ConnChecker)
            MyBase.New()
            _connChecker = sChecker
        End Sub

		Public Function WMIgeneric(ByVal strWin32 As String, ByVal strIdentifier As String, ByVal strDefaultValue As String) As String
			Try
                ' The default is stored first so it is returned unchanged when no object matches
                ' or when the property is null.
                _strIdentifier = strDefaultValue
                ' The property name is taken from AddProp rather than from strIdentifier directly,
                ' and the same mapping is used again when reading each object.
                ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTVarFROM(New AddProp(strIdentifier).PropName, strWin32))
                ' When several objects match, each one overwrites _strIdentifier, so the value
                ' from the last object wins.
                For Each oManagementObject As ManagementObject In Query.Get
                    Me.WMIgenericShort(oManagementObject, strIdentifier)
                Next

            Catch ex As Exception
				Dim er As New ErrControl(ex)
				er.FormErCon()
			Finally
				' Runs even after an error, so the searcher is always released before the result
				' is returned.
				Me.Dispose()
			End Try

			Return _strIdentifier
		End Function

        Private Sub WMIgenericShort(ByVal a_oManagementObject As ManagementObject, ByVal a_Category As String)
            Try
                Dim objValue As Object = Nothing
                objValue = a_oManagementObject.GetPropertyValue(New AddProp(a_Category).PropName)
                ' Leaves the earlier value, either the default or a previous object's value, in
                ' place when this object has no value.
                If objValue Is Nothing Then Exit Sub
                _strIdentifier = objValue.ToString
            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.Dispose(a_oManagementObject)

            End Try
        End Sub
#End Region

#Region "Generic Int"
#Region "GenericPropInt"
		Public Function GenericPropToInt(ByVal strWin32 As String, ByVal strPropName As String) As Integer

			Try
                ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTVarFROM(strPropName, strWin32))
                For Each oManagementObject As ManagementObject In Query.Get
                    WMIgenericPropIntShort(oManagementObject, strPropName)
                Next

            Catch ex As Exception
				Dim er As New ErrControl(ex)
				er.FormErCon()
			Finally
                Me.Dispose()
            End Try

			Return _intIdentifier
		End Function

        Private Sub WMIgenericPropIntShort(ByVal a_oManagementObject As ManagementObject, ByVal a_PropName As String)
            Try
                ' CInt turns a null property value into 0, so an object with an empty property
                ' overwrites the result with 0.
                _intIdentifier = CInt(a_oManagementObject.GetPropertyValue(a_PropName))

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.Dispose(a_oManagementObject)

            End Try
        End Sub
#End Region
#End Region

#Region "GenericToArray"
        ''' <summary>
        ''' Fills sThreadItem.arrScanItems with one AddProp for each property named in the node's
        ''' WmiString, for every instance of the node's WIN32 class. Errors are swallowed without a
        ''' report.
        ''' </summary>
        Public Sub WMIgenericToArray(ByVal tNode As myTreeNode, ByVal sThreadItem As AddRemoteThreadItem)

            Try
                _addRemoteThreadItem = sThreadItem
                ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTAllFROM(tNode.PropData.WIN32Name))
                For Each oManagementObject As ManagementObject In Query.Get
                    WMIgenericToArrayShort(oManagementObject, tNode)
                Next

            Catch ex As Exception
            Finally
                Me.Dispose()

            End Try
        End Sub

        Private Sub WMIgenericToArrayShort(ByVal a_oManagementObject As ManagementObject, ByVal a_aThreadNode As myTreeNode)
            Try
                ' WmiString holds property names joined by Localization.Separators.iyv. Each name
                ' becomes one entry, and the names keep their order.
                Dim arrWmiStrings() As String = Split(a_aThreadNode.PropData.WmiString, Localization.Separators.iyv)
                For Each str As String In arrWmiStrings
                    WMIgenericToArrayShort(a_oManagementObject, str)
                Next

            Catch ex As Exception
            Finally
                Me.Dispose(a_oManagementObject)

            End Try
        End Sub

        ''' <summary>
        ''' Tries the formats in a fixed order: array, then DateTime, then UInt64, and finally plain
        ''' text. Each Add* function returns False only when its type does not apply, which leaves
        ''' the property to the next one. It also returns True on an error, so a property that fails
        ''' to read is skipped rather than retried as text.
        ''' </summary>
        Private Sub WMIgenericToArrayShort(ByVal a_oManagementObject As ManagementObject, ByVal a_str As String)
            If Me.AddArrayProp(a_oManagementObject, a_str) Then Exit Sub
            If Me.AddDateProp(a_oManagementObject, a_str) Then Exit Sub
            If Me.AddToMb(a_oManagementObject, a_str) Then Exit Sub
            If Me.AddToString(a_oManagementObject, a_str) Then Exit Sub
        End Sub

		Private Function AddArrayProp(ByVal a_oManagementObject As ManagementObject, ByVal a_str As String) As Boolean

			Try
				' A property that is not an array falls out of the If, and the function returns
				' its default of False.
				If a_oManagementObject.Properties(a_str).IsArray Then
					_addRemoteThreadItem.arrScanItems.Add(New AddProp(a_str, Conversions.SystemArrayToSpaceDelimitedString(a_oManagementObject.GetPropertyValue(a_str), a_str)))
					Return True
				End If
			Catch ex As Exception
				Return True
			End Try
		End Function

		Private Function AddDateProp(ByVal a_oManagementObject As ManagementObject, ByVal a_str As String) As Boolean
			Try
				If a_oManagementObject.Properties(a_str).Type = CimType.DateTime Then
					' The value is read as a WMI date string, or as a Windows file time when it is not
					' text, and shown in local time; results containing StrConst.DateInvalidA or
					' DateInvalidB are shown as StrText.DateUnknown.
					Dim objDate As Object = a_oManagementObject.GetPropertyValue(a_str)
					Dim strPropValue As String
					If TypeOf objDate Is String Then
						strPropValue = ManagementDateTimeConverter.ToDateTime(CStr(objDate)).ToString
					Else
						strPropValue = System.DateTime.FromFileTime(CType(objDate, Long)).ToString
					End If
					If strPropValue.ToString.Contains(StrConst.DateInvalidA) Or strPropValue.ToString.Contains(StrConst.DateInvalidB) Then strPropValue = StrText.DateUnknown
					_addRemoteThreadItem.arrScanItems.Add(New AddProp(a_str, strPropValue))
					Return True
				End If
			Catch ex As Exception
				Return True
			End Try
		End Function

        Private Function AddToMb(ByVal a_oManagementObject As ManagementObject, ByVal a_str As String) As Boolean
            Try
                If a_oManagementObject.Properties(a_str).Type = CimType.UInt64 Then
                    ' The UInt64 value is divided by 1024 and StrConst.SizeSuffix is appended. For
                    ' example, 2097152 becomes 2048 followed by the suffix.
                    _addRemoteThreadItem.arrScanItems.Add(New AddProp(a_str, CType(a_oManagementObject.GetPropertyValue(a_str), ULong) / 1024R & StrConst.SizeSuffix))
                    Return True
                End If
            Catch ex As Exception
                Return True
            End Try
        End Function

		Private Function AddToString(ByVal a_oManagementObject As ManagementObject, ByVal a_str As String) As Boolean
			Try
				' The catch-all last step: any remaining type is converted with
				' Conversions.ObjToString and trimmed.
				_addRemoteThreadItem.arrScanItems.Add(New AddProp(a_str, Trim(Conversions.ObjToString(a_oManagementObject.GetPropertyValue(a_str)))))
				Return True
			Catch ex As Exception
				Return True
			End Try
		End Function
#End Region

#Region "WMIshut"
#Region "Function"
		Public Function WmiShut(ByVal strDoType As String) As String
			Try
				' Cleared first so that an empty string is returned when no operating system
				' object is found.
				_strIdentifier = String.Empty
                ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTFROMWin32_OperatingSystem)

				For Each oManagementObject As ManagementObject In Query.Get
					' The argument array is built once for each object from strDoType and passed
					' on unchanged to the WMI method call.
					WmiShutFunc(strDoType, oManagementObject, ReturnShutDownCall(strDoType))
				Next

			Catch ex As Exception
				Dim er As New ErrControl(ex)
				er.FormErCon()
			Finally
                Me.Dispose()

			End Try

			Return _strIdentifier
		End Function

		''' <summary>
		''' Maps the action text to a flag/reserved pair for the call. Any other text matches no
		''' branch, and Nothing is returned.
		''' </summary>
		Private Function ReturnShutDownCall(ByVal a_strDoThis As String) As String()
			Dim strExitType() As String = Nothing
			If a_strDoThis = StrConst.ShutDown Then strExitType = New String() {StrNum.FlagShutDown, StrNum.Zero}
			If a_strDoThis = StrConst.Restart Then strExitType = New String() {StrNum.FlagRestart, StrNum.Zero}
			If a_strDoThis = StrConst.Logoff Then strExitType = New String() {StrNum.FlagLogoff, StrNum.Zero}
			Return strExitType
		End Function

		Private Sub WmiShutFunc(ByVal a_strDoText As String, ByVal a_oMngtObj As ManagementObject, ByVal a_arr As String())
			Try
				Dim intFlag As Object = Nothing
				intFlag = a_oMngtObj.InvokeMethod(WmiMethods.ShutDown, a_arr)
				' A null return leaves _strIdentifier empty. Otherwise the method's return value
				' is kept as text.
				If intFlag Is Nothing Then Exit Sub
                _strIdentifier = intFlag.ToString

            Catch ex As Exception
                ' On failure the caller gets a localized message built from the action name and
                ' the exception text, instead of a return code.
                _strIdentifier = Localization.InterfaceStrings.strFrInterfaceCouldnotforcemessage(a_strDoText, ex.Message)
            Finally
                Me.Dispose(a_oMngtObj)

            End Try
        End Sub
#End Region
#End Region

#Region "WMIget Admin Name"
        ''' <summary>
        ''' Picks the query from the OS text first, then scans the accounts. The SAM name of the
        ''' last account that passes the filters is returned.
        ''' </summary>
        Public Function WmiGetAdminName() As String

            Try
                GetObjQueryFromConn()
                LoopAdminName()

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.Dispose()
            End Try

            Return _strIdentifier
        End Function

        Private Sub GetObjQueryFromConn()
            ' The OS text is lower-cased before the test, so StrNum.OsDomainMarker must be lower
            ' case to match. On a match, accounts are queried by the checker's computer name;
            ' otherwise only local accounts are queried.
            If _connChecker.OS.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(StrNum.OsDomainMarker) Then
                ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTfromWin32_AccountwhereDomain(_connChecker.Computer))
            Else
                ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTfromWin32_AccountwhereLocalAccountisTRUE)
            End If
        End Sub

        ''' <summary>
        ''' Public, but it depends on ObjQuery already being set, as GetObjQueryFromConn does. It
        ''' does not dispose the searcher itself.
        ''' </summary>
        Public Sub LoopAdminName()
            Try
                For Each oManagementObject As ManagementObject In Query.Get
                    WmiGetAdminNameShort(oManagementObject)
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try
        End Sub

        Private Sub WmiGetAdminNameShort(ByVal a_oManagementObject As ManagementObject)
            Try
                ' Only accounts whose SID type is 1 go on to the SID test.
                If CInt(a_oManagementObject.GetPropertyValue(New AddProp(Localization.LocalizedStrings.strFrSIDType).PropName)) <> 1 Then Exit Sub
                Dim strSid As String = Conversions.ObjToString(a_oManagementObject.GetPropertyValue(New AddProp(Localization.LocalizedStrings.strFrSid).PropName))
                ' The account is kept only when its SID both starts with SidParts.Prefix and ends
                ' with SidParts.AdminSuffix.
                If Not strSid.StartsWith(SidParts.Prefix) OrElse Not strSid.EndsWith(SidParts.AdminSuffix) Then Exit Sub
                _strIdentifier = a_oManagementObject.GetPropertyValue(New AddProp(Localization.LocalizedStrings.strFrSamName).PropName).ToString

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.Dispose(a_oManagementObject)
            End Try
        End Sub
#End Region

#Region "Load Process"
#Region "GetProcess"
        ''' <summary>
        ''' The process ID is matched by the query, so normally at most one object comes back. If
        ''' none does, the value left in _addWmiProcess by an earlier call on this instance is
        ''' returned.
        ''' </summary>
        Public Function GetProcess(ByVal strProcessID As String) As AddWmiProcess
			Try
                GetProcessObjQuery(strProcessID)
                For Each oManagementObject As ManagementObject In Query.Get
                    GetProcess(oManagementObject)
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            Finally
                Me.Dispose()

            End Try

            Return _addWmiProcess
        End Function

        ''' <summary>
        ''' Same lookup as GetProcess, but it returns only the list item and leaves the searcher in
        ''' place.
        ''' </summary>
        Public Function GetProcessAsLitem(ByVal strProcessID As String) As myListViewItem
            Try
                GetProcessObjQuery(strProcessID)
                For Each oManagementObject As ManagementObject In Query.Get
                    GetProcess(oManagementObject)
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            End Try

            If _addWmiProcess IsNot Nothing Then Return _addWmiProcess.WmiItem
            Return Nothing

        End Function

        Private Sub GetProcessObjQuery(ByVal a_strProcessID As String)
            ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTFROMWIN32_PROCESSwhere(New AddProp(Localization.WmiLabels.strFrProcessId).PropName, a_strProcessID))
        End Sub

        Private Sub GetProcess(ByVal a_oManagementObject As ManagementObject)
            Try
                ' LoadAll loads the complete wrapper, whereas ReturnUpdatedProcesses uses
                ' LoadUpdate.
                _addWmiProcess = (New AddWmiProcess(_connChecker, a_oManagementObject)).LoadAll

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.Dispose(a_oManagementObject)
            End Try
        End Sub
#End Region
#End Region

#Region "Load Service"
        Public Function GetService(ByVal sLitem As myListViewItem) As AddWmiService
            Try
                ' The list item's text is used as the service name and its ObjCategory as the WMI
                ' class to search.
                GetService(sLitem.Text, sLitem.ObjCategory)

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.Dispose()

            End Try

            Return _aService
        End Function

        Public Function GetServiceAsLitem(ByVal strServiceName As String) As myListViewItem
            Try
                ' First searches the service class. The driver class is searched only if no
                ' service has been loaded on this instance yet.
                GetService(strServiceName, WmiCategories.Win32Service)
                If _aService Is Nothing Then
                    GetService(strServiceName, WmiCategories.Win32SystemDriver)
                End If

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try

            If _aService IsNot Nothing Then Return _aService.WmiItem
            Return Nothing
        End Function

        Private Sub GetService(ByVal ServiceName As String, ByVal Category As String)
            ' Reading Query builds a searcher from the current ObjQuery whenever the connection is
            ' up. This exit is therefore taken only when the connection is down and no earlier
            ' searcher is left.
            If Query Is Nothing Then Exit Sub

            ' The query must be replaced before the next read of Query, because that read builds
            ' the searcher from ObjQuery.
            GetServiceObjQuery(ServiceName, Category)
            For Each oManagementObject As ManagementObject In Query.Get()
                GetServiceShort(oManagementObject)
            Next
        End Sub

        Private Sub GetServiceObjQuery(ByVal ServiceName As String, ByVal Category As String)
            ObjQuery = New ObjectQuery(WmiQuery.strFrSELECTallFROMwhereIs(Category, New AddProp(Localization.WmiLabels.strFrServiceName).PropName, ServiceName))
        End Sub

        Private Sub GetServiceShort(ByVal a_oManagementObject As ManagementObject)
            Try
                _aService = (New AddWmiService(_connChecker, a_oManagementObject)).LoadAll

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.Dispose(a_oManagementObject)

            End Try
        End Sub
#End Region

#Region "View Services"
        ''' <summary>
        ''' Runs the caller's query text as given and wraps every result in a fully loaded
        ''' AddWmiProcess.
        ''' </summary>
        Public Function ReturnProcesses(ByVal strObjQuery As String) As ArrayList

            Try
                _arrWmiProcesses = New ArrayList
                ObjQuery = New ObjectQuery(strObjQuery)
                For Each oManagementObject As ManagementObject In Query.Get()
                    _arrWmiProcesses.Add((New AddWmiProcess(_connChecker, oManagementObject)).LoadAll)
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            Finally
                Me.Dispose()

            End Try

            Return _arrWmiProcesses
        End Function

        ''' <summary>
        ''' Keeps only services, kernel drivers and file system drivers. Each result is wrapped as
        ''' an AddDependency that carries the given dependency type.
        ''' </summary>
        Public Function ReturnDependencies(ByVal strObjQuery As String, ByVal strDependencyType As String) As ArrayList

            Try
                _arrWmiProcesses = New ArrayList
                ObjQuery = New ObjectQuery(strObjQuery)
                For Each oManagementObject As ManagementObject In Query.Get()
                    If IsSystemDependendService(oManagementObject) Then Continue For
                    _arrWmiProcesses.Add((New AddDependency((New AddWmiService(_connChecker, oManagementObject)).LoadAll.WmiItem, strDependencyType)))
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            Finally
                Me.Dispose()

            End Try

            Return _arrWmiProcesses
        End Function

        ''' <summary>
        ''' Same pattern as ReturnBaseServices, but it keeps only objects of the service class.
        ''' </summary>
        Public Function ReturnServices(ByVal strObjQuery As String) As ArrayList
            Try
                _arrWmiProcesses = New ArrayList
                ObjQuery = New ObjectQuery(strObjQuery)
                For Each oManagementObject As ManagementObject In Query.Get()
                    If IsNotWin32Service(oManagementObject) Then Continue For
                    _arrWmiProcesses.Add((New AddWmiService(_connChecker, oManagementObject)).LoadAll)
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            Finally
                Me.Dispose()

            End Try

            Return _arrWmiProcesses
        End Function

        Public Function ReturnBaseServices(ByVal strObjQuery As String) As ArrayList
            Try
                _arrWmiProcesses = New ArrayList
                ObjQuery = New ObjectQuery(strObjQuery)
                For Each oManagementObject As ManagementObject In Query.Get()
                    If IsBaseKernelOrFileSystemDriver(oManagementObject) Then Continue For
                    _arrWmiProcesses.Add((New AddWmiService(_connChecker, oManagementObject)).LoadAll)
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            Finally
                Me.Dispose()

            End Try

            Return _arrWmiProcesses
        End Function

        ''' <summary>
        ''' LoadUpdate is used here instead of LoadAll. CompareProcesses only needs the values it
        ''' refreshes: ID, CPU, memory and threads.
        ''' </summary>
        Public Function ReturnUpdatedProcesses(ByVal strObjQuery As String) As ArrayList
            Try
                _arrWmiProcesses = New ArrayList
                ObjQuery = New ObjectQuery(strObjQuery)
                For Each oManagementObject As ManagementObject In Query.Get()
                    _arrWmiProcesses.Add((New AddWmiProcess(_connChecker, oManagementObject)).LoadUpdate)
                Next

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            Finally
                Me.Dispose()

            End Try

            Return _arrWmiProcesses
        End Function
#End Region

#Region "Threads"
        ''' <summary>
        ''' Order matters. The fresh snapshot must exist before flags are reset and matched; removed
        ''' items are marked before added ones are searched; and the idle figure comes last because
        ''' it uses the total built while matching. _intCpu is updated only in Finally, so every CPU
        ''' figure in this pass measures from the end of the previous pass.
        ''' </summary>
        Public Sub CompareProcesses(ByVal sThreadItem As AddRemoteThreadItem)
            Try
                _addRemoteThreadItem = sThreadItem
                CompareProcesses_CreateMultipleNewObjectQueries()
                CompareProcesses_ResetNewMatchBooleans()
                CompareProcesses_MarkUpdatedObjectsThatHaveBeenRemoved()
                CompareProcesses_MarkUpdatedObjectsThatHaveBeenAdded()
                CompareProcesses_MarkAddedToObjectsThatHaveBeenRemoved()
                CompareProcesses_UpdateCPU()

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            Finally
                Me.CompareProcesses_Dispose()
                Me.Dispose()
            End Try
        End Sub

        Private Sub CompareProcesses_CreateMultipleNewObjectQueries()
            _isChecking = 0
            _arrWmiProcessNew.Clear()
            _arrWmiProcessNew = ReturnUpdatedProcesses(WmiQuery.strFrSELECTFROMWIN32_PROCESS)
        End Sub

        Private Sub CompareProcesses_ResetNewMatchBooleans()
            ' Every element is cast to AddWmiProcess, so arrScanItems must contain only process
            ' wrappers when CompareProcesses runs.
            For Each Awp As AddWmiProcess In _addRemoteThreadItem.arrScanItems
                Awp.ResetBooleans()
            Next
        End Sub

        Private Sub CompareProcesses_MarkUpdatedObjectsThatHaveBeenRemoved()
            For Each objOld As AddWmiProcess In _addRemoteThreadItem.arrScanItems
                CompareProcesses_SearchUpdatedObject(objOld)
            Next
        End Sub

        ''' <summary>
        ''' Processes are matched by ProcessID. An old item that has no match in the fresh snapshot
        ''' is flagged IsRemoved and kept in the list.
        ''' </summary>
        Private Sub CompareProcesses_SearchUpdatedObject(ByVal a_old As AddWmiProcess)
            For Each objNew As AddWmiProcess In _arrWmiProcessNew
                If Me.CompareProcesses_SearchSingleUpdatedObject(a_old, objNew) Then Exit Sub
            Next
            a_old.IsRemoved = True
        End Sub

        Private Function CompareProcesses_SearchSingleUpdatedObject(ByVal a_old As AddWmiProcess, ByVal a_new As AddWmiProcess) As Boolean
            If Not a_new.WmiItem.Data.ProcessID = a_old.WmiItem.Data.ProcessID Then Exit Function
            CompareProcesses_MarkFoundProcessAndUpdate(a_old, a_new)
            ' Memory and thread counts are copied after the CPU step, so the old wrapper shows the
            ' latest values.
            a_old.WmiItem.Data.SetPropValue(Localization.WmiLabels.strFrMemoryUsage, a_new.WmiItem.Data.GetPropValue(Localization.WmiLabels.strFrMemoryUsage))
            a_old.WmiItem.Data.SetPropValue(Localization.WmiLabels.strFrThreads, a_new.WmiItem.Data.GetPropValue(Localization.WmiLabels.strFrThreads))
            Return True
        End Function

        Private Sub CompareProcesses_MarkUpdatedObjectsThatHaveBeenAdded()
            For Each objNew As AddWmiProcess In _arrWmiProcessNew
                CompareProcesses_MarkUpdatedObjectsThatHaveBeenAddedSearch(objNew)
            Next
        End Sub

        ''' <summary>
        ''' A fresh process whose ID is not among the old items is flagged IsAdded. Only these are
        ''' followed up in the next step.
        ''' </summary>
        Private Sub CompareProcesses_MarkUpdatedObjectsThatHaveBeenAddedSearch(ByVal a_new As AddWmiProcess)
            For Each objOld As AddWmiProcess In _addRemoteThreadItem.arrScanItems
                If CompareProcesses_MarkUpdatedObjectsThatHaveBeenAddedSingle(objOld, a_new) Then Exit Sub
            Next
            a_new.IsAdded = True
        End Sub

        Private Function CompareProcesses_MarkUpdatedObjectsThatHaveBeenAddedSingle(ByVal a_Old As AddWmiProcess, ByVal a_New As AddWmiProcess) As Boolean
            If Not a_New.WmiItem.Data.ProcessID = a_Old.WmiItem.Data.ProcessID Then Exit Function
            Return True
        End Function

		Private Sub CompareProcesses_MarkAddedToObjectsThatHaveBeenRemoved()
			For Each objWrapNew As AddWmiProcess In _arrWmiProcessNew
				If objWrapNew.IsAdded = False Then Continue For
				CompareProcesses_MarkAddedToObjectsThatHaveBeenRemovedSearch(objWrapNew)
			Next
		End Sub

		Private Sub CompareProcesses_MarkAddedToObjectsThatHaveBeenRemovedSearch(ByVal a_wmiProcessNewAddedObject As AddWmiProcess)
			' A separate instance is used so that _addWmiProcess starts as Nothing. A Nothing
			' result then means the process no longer exists, not a value left over from an
			' earlier lookup.
			Dim objWmiProcessReturned As WMIget = New WMIget(_connChecker)
			Dim objExtraWrap As AddWmiProcess = objWmiProcessReturned.GetProcess(a_wmiProcessNewAddedObject.WmiItem.Data.ProcessID)
			CompareProcesses_AddExtraObject(a_wmiProcessNewAddedObject, objExtraWrap)
			CompareProcesses_AddObjectToOriginalArray(objExtraWrap)
		End Sub

		Private Sub CompareProcesses_AddExtraObject(ByVal a_wmiProcessNewAddedObject As AddWmiProcess, ByVal a_extraWrap As AddWmiProcess)
			' A process that is gone by the time it is looked up again is added in its snapshot
			' form. It is flagged IsAddedAndRemoved instead of IsAdded.
			If a_extraWrap IsNot Nothing Then Exit Sub
			a_wmiProcessNewAddedObject.IsAdded = False
			a_wmiProcessNewAddedObject.IsAddedAndRemoved = True
			_addRemoteThreadItem.arrScanItems.Add(a_wmiProcessNewAddedObject)
		End Sub

        Private Sub CompareProcesses_AddObjectToOriginalArray(ByVal a_extraWrap As AddWmiProcess)
            ' A process that still exists is added as the fully loaded wrapper, flagged IsAdded.
            If a_extraWrap Is Nothing Then Exit Sub
            a_extraWrap.IsAdded = True
            _addRemoteThreadItem.arrScanItems.Add(a_extraWrap)
        End Sub

        Private Sub CompareProcesses_MarkFoundProcessAndUpdate(ByVal awmiObjectOld As AddWmiProcess, ByVal awmiObjectNew As AddWmiProcess)
            ' The idle process gets no figure here; CompareProcesses_UpdateCPU sets it from the
            ' total of the others.
            If awmiObjectOld.WmiItem.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture) = StrConst.IdleProcess Then Exit Sub
            Dim intPcInt As String = CompareProcesses_CalculateCpu(awmiObjectNew.WmiItem.Data.CPU, awmiObjectOld.WmiItem.Data.CPU)
            awmiObjectOld.WmiItem.Data.SetPropValue(Localization.WmiLabels.strFrCPU, intPcInt)
            awmiObjectOld.WmiItem.Data.CPU = awmiObjectNew.WmiItem.Data.CPU
            ' The formatted percentage is parsed back to an integer and added to the running total
            ' used for the idle figure.
            _isChecking += CInt(intPcInt)
        End Sub

        Private Function CompareProcesses_CalculateCpu(ByVal a_new As Decimal, ByVal a_old As Decimal) As String
            Dim strCPU As String = StrConst.CpuEmpty
            Try
                Dim intCalculate As Double
                ' The elapsed seconds since the last pass. For example, a TimerCount of 12, an
                ' _intCpu of 10 and a refresh setting of 1000 give (2 × 1000) / 1000 = 2.
                Dim intInterval As Double = ((_addRemoteThreadItem.TimerCount - _intCpu) * My.Settings.SettingProcessesRefresh) / 1000
                ' The CPU delta per processor, scaled to a percentage of the interval and rounded
                ' to a whole number. For example, a delta of 0.1 with one processor over 2 seconds
                ' gives 0.1 × 50 = 5, shown as StrNum.Zero followed by 5.
                intCalculate = Math.Round(Convert.ToDouble((a_new - a_old) / _addRemoteThreadItem.IntNrOfPcs) * (100 / intInterval), 0, MidpointRounding.AwayFromZero)
                ' The value is already rounded to a whole number, so this branch takes 0 and
                ' below, and the next branch takes exactly 1.
                If intCalculate <= 0.5 Then
                    strCPU = StrConst.CpuEmpty
                    Exit Try
                End If

                If intCalculate <= 1 Then
                    strCPU = StrNum.PercentLow
                    Exit Try
                End If

                If intCalculate < 10 Then
                    strCPU = StrNum.Zero + intCalculate.ToString
                    Exit Try
                End If

                If intCalculate <= 100 Then
                    strCPU = intCalculate.ToString
                    Exit Try
                End If

                ' For example, a delta of 6 across 2 processors over 2 seconds gives 3 × 50 = 150,
                ' which is shown as StrNum.PercentMax.
                If intCalculate > 100 Then
                    strCPU = StrNum.PercentMax
                End If

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()
            End Try

            Return strCPU
        End Function

        Private Sub CompareProcesses_UpdateCPU()
            For Each objWmi As AddWmiProcess In _addRemoteThreadItem.arrScanItems
                ' Only the first process whose lower-cased text equals StrConst.IdleProcess
                ' receives the figure.
                If objWmi.WmiItem.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture) = StrConst.IdleProcess Then
                    objWmi.WmiItem.Data.SetPropValue(Localization.WmiLabels.strFrCPU, CompareProcesses_CalculateCpu(_isChecking))
                    Exit For
                End If
            Next
        End Sub

        Private Shared Function CompareProcesses_CalculateCpu(ByVal a_int As Int32) As String
            Dim strCPU As String = StrConst.CpuEmpty
            Try
                ' The idle share is 100 minus the total of the other processes. A total of 37
                ' gives 63, a total of 95 gives 5 (shown with StrNum.Zero in front), and a total
                ' of 120 gives -20, which is shown as StrConst.CpuEmpty.
                a_int = 100 - a_int
                If a_int < 0 Then
                    strCPU = StrConst.CpuEmpty

                ElseIf a_int < 10 Then
                    strCPU = StrNum.Zero + a_int.ToString

                ElseIf a_int <= 100 Then
                    strCPU = a_int.ToString

                ElseIf a_int > 100 Then
                    strCPU = StrNum.PercentMax

                End If

            Catch ex As Exception
                Dim er As New ErrControl(ex)
                er.FormErCon()

            End Try

            Return strCPU
        End Function

        Private Sub CompareProcesses_Dispose()
            ' Records when this pass ended, so the next pass can measure its interval from here.
            _intCpu = _addRemoteThreadItem.TimerCount
        End Sub
#End Region

        ''' <summary>
        ''' Disposes the searcher and clears the field. A repeated call, such as
        ''' ReturnUpdatedProcesses followed by CompareProcesses, then does nothing.
        ''' </summary>
        Private Sub Dispose()
            If mobjQueryCollection Is Nothing Then Exit Sub
            mobjQueryCollection.Dispose()
            mobjQueryCollection = Nothing
        End Sub

        Private Sub Dispose(ByVal a_manObj As ManagementObject)
            If a_manObj Is Nothing Then Exit Sub
            a_manObj.Dispose()
            a_manObj = Nothing
        End Sub

#Region "Properties"
        Public Property ObjQuery() As ObjectQuery
            Get
                Return mobjObjQuery
            End Get
            Set(ByVal value As ObjectQuery)
                mobjObjQuery = value
            End Set
        End Property

        Public ReadOnly Property AddDomain() As AddDomain
            Get
                ' Read from the checker on first access and cached for later reads.
                If _addDomain Is Nothing Then
                    _addDomain = _connChecker.AddDomain
                End If
                Return _addDomain
            End Get
        End Property

        Public ReadOnly Property Query() As ManagementObjectSearcher
            Get
                ' Each read while connected builds a new searcher from the current ObjQuery and
                ' connection scope. When not connected, the last searcher or Nothing is returned,
                ' and a For Each over Nothing throws into the caller's Catch.
                If (_connChecker.IsWmiConnected) Then
                    mobjQueryCollection = New ManagementObjectSearcher(_connChecker.Scope, ObjQuery)
                End If
                Return mobjQueryCollection
            End Get
        End Property

        Private Function IsSystemDependendService(ByVal a_moj As ManagementObject) As Boolean
            ' Returns False for the three accepted classes, so the caller skips every other class.
            ' Class names are lower-cased with the current culture, so the WmiClassNames constants
            ' must be lower case to match.
            If a_moj.ClassPath.ClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = WmiClassNames.ServiceClass Then Return False
            If a_moj.ClassPath.ClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = WmiClassNames.KernelDriverClass Then Return False
            If a_moj.ClassPath.ClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = WmiClassNames.FileSystemDriverClass Then Return False
            Return True
        End Function

        Private Function IsNotWin32Service(ByVal a_moj As ManagementObject) As Boolean
            If a_moj.ClassPath.ClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = WmiClassNames.ServiceClass Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Returns True for anything other than kernel or file system drivers, so
        ''' ReturnBaseServices keeps only those two driver classes.
        ''' </summary>
        Private Function IsBaseKernelOrFileSystemDriver(ByVal a_moj As ManagementObject) As Boolean
            If a_moj.ClassPath.ClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = WmiClassNames.KernelDriverClass Then Return False
            If a_moj.ClassPath.ClassName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = WmiClassNames.FileSystemDriverClass Then Return False
            Return True
        End Function
#End Region

	End Class
End Namespace

Imports System.Globalization
Imports Localization

Namespace AducPlus
''' <summary>
''' Holds one service or process row as a list of AddProp entries keyed by Identifier. Most
''' properties read their value from that list on first use and keep it.
''' </summary>
Public Class AddData
	Dim myArrAttrs As ArrayList
	Dim myReserved As String
	Dim myBasePriority As String
	Dim myCommandLine As String
	Dim myProcessID As String
	Dim myComputer As String
	Dim myState As String
	Dim myCPU As Decimal
	Dim myServiceShortName As String
	Dim myPathToExe As String
	Dim myStartMode As String
	Dim myProcessName As String
	Dim myIsStoppable As Boolean
	Dim myIsPausable As Boolean
	Dim myIsStarted As Boolean
	Dim myIsAutomaticOn As Boolean
	Dim myIsDisabledOn As Boolean
	Dim myIsManualOn As Boolean
	Dim myIsSystemOn As Boolean
	Dim myIsBootOn As Boolean
	Dim myIsResumableOn As Boolean
	Dim myIsStoppableOn As Boolean
	Dim myIsPausableOn As Boolean
	Dim myIsReStartableOn As Boolean
	Dim myIsStartableOn As Boolean
	Dim myPriority As String
	Dim myIsService As Boolean
	Dim myIsNA As Boolean
	Dim myIsLow As Boolean
	Dim myIsBelowNormal As Boolean
	Dim myIsNormal As Boolean
	Dim myIsAboveNormal As Boolean
	Dim myIsHigh As Boolean
	Dim myIsRealTime As Boolean
	Dim myIsPaused As Boolean
	Dim myIsStopped As Boolean
	''' <summary>
	''' The list is stored by reference, so this object and the caller share one ArrayList. A null
	''' list makes every Get return String.Empty and every Set do nothing.
	''' </summary>
	Public Sub New(ByVal sArrAttrs As ArrayList, ByVal strComputer As String)
		myArrAttrs = sArrAttrs
		myComputer = strComputer
	End Sub
	Public Sub New(ByVal sArrAttrs As ArrayList, ByVal strComputer As String, ByVal strPathToExe As String)
		myArrAttrs = sArrAttrs
		myComputer = strComputer
		myPathToExe = strPathToExe
	End Sub
	''' <summary>
	''' Use this overload for services. PathToExe then reads the service path label instead of the
	''' process path label.
	''' </summary>
	Public Sub New(ByVal sArrAttrs As ArrayList, ByVal strComputer As String, ByVal sIsService As Boolean)
		myArrAttrs = sArrAttrs
		myComputer = strComputer
		myIsService = sIsService
	End Sub
	''' <summary>
	''' Only the first AddProp with a matching Identifier is updated. With no match, nothing changes
	''' and nothing is reported. Errors go to ErrControl and are not passed to the caller.
	''' </summary>
	Public Sub SetPropValue(ByVal strIdentifier As String, ByVal strValue As String)
		Try
			If myArrAttrs Is Nothing Then
				Return
			End If
			For Each sAddProp As AddProp In myArrAttrs
				If sAddProp.Identifier = strIdentifier Then
					sAddProp.NewValue = strValue
					Return
				End If
			Next
		Catch ex As Exception
			Dim ec As New ErrControl(ex)
			ec.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' Writes InputValue, not NewValue, so the two values for one identifier are kept apart and
	''' read back by different getters.
	''' </summary>
	Public Sub SetInputValue(ByVal strIdentifier As String, ByVal strValue As String)
		Try
			If myArrAttrs Is Nothing Then
				Return
			End If
			For Each sAddProp As AddProp In myArrAttrs
				If sAddProp.Identifier = strIdentifier Then
					sAddProp.InputValue = strValue
					Return
				End If
			Next
		Catch ex As Exception
			Dim ec As New ErrControl(ex)
			ec.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' Returns String.Empty for a null list, an unknown identifier or a caught error, so callers
	''' cannot tell these apart from a stored empty value.
	''' </summary>
	Public Function GetPropValue(ByVal strIdentifier As String) As String
		Dim strValue As String = String.Empty
		Try
			If myArrAttrs Is Nothing Then
				Return strValue
			End If
			For Each sAddProp As AddProp In myArrAttrs
				If sAddProp.Identifier = strIdentifier Then
					strValue = sAddProp.NewValue
					Return strValue
				End If
			Next
		Catch ex As Exception
			Dim ec As New ErrControl(ex)
			ec.FormErCon()
		End Try
		Return strValue
	End Function
	Public Function GetInputValue(ByVal strIdentifier As String) As String
		Dim strValue As String = String.Empty
		Try
			If myArrAttrs Is Nothing Then
				Return strValue
			End If
			For Each sAddProp As AddProp In myArrAttrs
				If sAddProp.Identifier = strIdentifier Then
					strValue = sAddProp.InputValue
					Return strValue
				End If
			Next
		Catch ex As Exception
			Dim ec As New ErrControl(ex)
			ec.FormErCon()
		End Try
		Return strValue
	End Function
#Region "Service Properties"
#Region "Priority"
	''' <summary> 
	''' True if "Priority" = 0
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsNA() As Boolean
		Get
			' Every read rebuilds all seven priority flags, so a value given to any of these
			' setters lasts only until the next read.
			NormaliseBrOn()
			Return myIsNA
		End Get
		Set(ByVal value As Boolean)
			myIsNA = value
		End Set
	End Property
	''' <summary> 
	''' True if "Priority" > 0 and < 5
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsLow() As Boolean
		Get
			NormaliseBrOn()
			Return myIsLow
		End Get
		Set(ByVal value As Boolean)
			myIsLow = value
		End Set
	End Property
	''' <summary> 
	''' True if "Priority" > 4 and < 7
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsBelowNormal() As Boolean
		Get
			NormaliseBrOn()
			Return myIsBelowNormal
		End Get
		Set(ByVal value As Boolean)
			myIsBelowNormal = value
		End Set
	End Property
	''' <summary> 
	''' True if "Priority" > 6 and < 10
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsNormal() As Boolean
		Get
			NormaliseBrOn()
			Return myIsNormal
		End Get
		Set(ByVal value As Boolean)
			myIsNormal = value
		End Set
	End Property
	''' <summary> 
	''' True if "Priority" > 9 and < 12
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsAboveNormal() As Boolean
		Get
			NormaliseBrOn()
			Return myIsAboveNormal
		End Get
		Set(ByVal value As Boolean)
			myIsAboveNormal = value
		End Set
	End Property
	''' <summary> 
	''' True if "Priority" > 11 and < 15
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsHigh() As Boolean
		Get
			NormaliseBrOn()
			Return myIsHigh
		End Get
		Set(ByVal value As Boolean)
			myIsHigh = value
		End Set
	End Property
	''' <summary> 
	''' True if "Priority" > 14 and < 25
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsRealTime() As Boolean
		Get
			NormaliseBrOn()
			Return myIsRealTime
		End Get
		Set(ByVal value As Boolean)
			myIsRealTime = value
		End Set
	End Property
	''' <summary>
	''' Sets Priority True for the appropriate option 
	''' and sets others True or False depending on number.
	''' </summary>
	''' <remarks></remarks>
	Private Sub NormaliseBrOn()
		' The order is needed. Clearing first leaves at most one flag true. The two reserved
		' process names get only IsNormal, because SetLowBrOnValue returns early for them.
		SetBrOnToFalse()
		SetTrueBrOnValue()
		SetLowBrOnValue()
	End Sub
	''' <summary>
	''' Initializes the Priorities to False
	''' </summary>
	''' <remarks></remarks>
	Private Sub SetBrOnToFalse()
		myIsNA = False
		myIsLow = False
		myIsBelowNormal = False
		myIsNormal = False
		myIsAboveNormal = False
		myIsHigh = False
		myIsRealTime = False
	End Sub
	''' <summary>
	''' Sets Normal for the reserved processes and fills their properties.
	''' </summary>
	''' <remarks></remarks>
	Private Sub SetTrueBrOnValue()
		Try
			' Only ProcessName is lowercased, so a match needs each constant to be lowercase
			' itself.
			If Not (ProcessName.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryUpperE _
			Or ProcessName.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryLowerF) Then
				Return
			End If
			myIsNormal = True
			' Overwrites these entries in the shared property list. Later GetPropValue calls, and
			' ToHistory, return the fixed texts instead of the WMI values.
			SetPropValue(WmiLabels.strFrUserName, QuaternaryStrings.QuaternaryUpperF)
			SetPropValue(LocalizedStrings.strFrSIDUserName, QuaternaryStrings.QuaternaryUpperF)
			SetPropValue(WmiLabels.strFrCommandLine, ConfigTexts.ConfigTextTwelve)
			SetPropValue(WmiLabels.strFrProcessPathtoexecutable, ConfigTexts.ConfigTextTwelve)
		Catch ex As Exception
			Dim ec As New ErrControl(ex)
			ec.FormErCon()
		End Try
	End Sub
	''' <summary>
	''' Sets the correct Priority value to True.
	''' </summary>
	''' <remarks></remarks>
	Private Sub SetLowBrOnValue()
		Try
			If ProcessName.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryUpperE _
			Or ProcessName.ToLower(CultureInfo.CurrentCulture) = QuaternaryStrings.QuaternaryLowerF Then
				Return
			End If
			' Bands: 0 is NA, 1-4 Low, 5-6 BelowNormal, 7-9 Normal, 10-11 AboveNormal, 12-14 High
			' and 15-24 RealTime. For example, 8 sets only IsNormal. A negative number falls in
			' Low. A value of 25 or more sets no flag. An empty or non-numeric Priority makes CInt
			' throw, which is reported through ErrControl, and all flags stay False.
			If CInt(Priority) = 0 Then
				myIsNA = True
			ElseIf CInt(Priority) < 5 Then
				myIsLow = True
			ElseIf CInt(Priority) < 7 Then
				myIsBelowNormal = True
			ElseIf CInt(Priority) < 10 Then
				myIsNormal = True
			ElseIf CInt(Priority) < 12 Then
				myIsAboveNormal = True
			ElseIf CInt(Priority) < 15 Then
				myIsHigh = True
			ElseIf CInt(Priority) < 25 Then
				myIsRealTime = True
			End If
		Catch ex As Exception
			Dim ec As New ErrControl(ex)
			ec.FormErCon()
		End Try
	End Sub

#End Region
#Region "Serice State"
	''' <summary> 
	''' True if "Service State" is Started
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsStarted() As Boolean
		Get
			' Every state and start-mode getter recomputes its field from State or StartMode, so
			' values given to their setters are overwritten on the next read. The comparison is an
			' exact, case-sensitive string match.
			myIsStarted = False
			If State = WmiMessages.strFrWmiServiceStateStarted Then
				myIsStarted = True
			End If
			Return myIsStarted
		End Get
		Set(ByVal value As Boolean)
			myIsStarted = value
		End Set
	End Property
	''' <summary> 
	''' True if "Service State" is Paused
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsPaused() As Boolean
		Get
			myIsPaused = False
			If State = WmiMessages.strFrWmiServiceStatePaused Then
				myIsPaused = True
			End If
			Return myIsPaused
		End Get
		Set(ByVal value As Boolean)
			myIsPaused = value
		End Set
	End Property
	''' <summary> 
	''' True if "Service State" is Stopped   
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsStopped() As Boolean
		Get
			myIsStopped = False
			If State = WmiMessages.strFrWmiServiceStateStopped Then
				myIsStopped = True
			End If
			Return myIsStopped
		End Get
		Set(ByVal value As Boolean)
			myIsStopped = value
		End Set
	End Property
#End Region
#End Region
#Region "Create services and processes"
	''' <summary> 
	''' True if the service can stop, is not disabled and is started or paused
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsReStartableOn() As Boolean
		Get
			' This is the same test as IsStoppableOn. It needs the stop flag read by IsStoppable,
			' a start mode other than Disabled, and a state of Paused or Started.
			myIsReStartableOn = False
			If Not IsStoppable Then
				myIsReStartableOn = False
			ElseIf StartMode <> MenuStrings.strFrMenuServiceStartModeDisabled Then
				If State = WmiMessages.strFrWmiServiceStatePaused Then
					myIsReStartableOn = True
				ElseIf IsStarted Then
					myIsReStartableOn = True
				End If
			End If
			Return myIsReStartableOn
		End Get
		Set(ByVal value As Boolean)
			myIsReStartableOn = value
		End Set
	End Property
	''' <summary> 
	''' True if the service is not disabled and neither started nor paused
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsStartableOn() As Boolean
		Get
			myIsStartableOn = False
			' True for any state other than Started or Paused, not only Stopped.
			If StartMode <> MenuStrings.strFrMenuServiceStartModeDisabled AndAlso Not (IsStarted Or IsPaused) Then
				myIsStartableOn = True
			End If
			Return myIsStartableOn
		End Get
		Set(ByVal value As Boolean)
			myIsStartableOn = value
		End Set
	End Property
	''' <summary> 
	''' True if the service can stop, is not disabled and is started or paused
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsStoppableOn() As Boolean
		Get
			myIsStoppableOn = False
			If Not IsStoppable Then
				myIsStoppableOn = False
			ElseIf StartMode <> MenuStrings.strFrMenuServiceStartModeDisabled Then
				If State = WmiMessages.strFrWmiServiceStatePaused Then
					myIsStoppableOn = True
				ElseIf IsStarted Then
					myIsStoppableOn = True
				End If
			End If
			Return myIsStoppableOn
		End Get
		Set(ByVal value As Boolean)
			myIsStoppableOn = value
		End Set
	End Property
	''' <summary> 
	''' True if the service can pause, is not disabled and is started
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsPausableOn() As Boolean
		Get
			myIsPausableOn = False
			If Not IsPausable Then
				myIsPausableOn = False
			ElseIf StartMode <> MenuStrings.strFrMenuServiceStartModeDisabled AndAlso IsStarted Then
				myIsPausableOn = True
			End If
			Return myIsPausableOn
		End Get
		Set(ByVal value As Boolean)
			myIsPausableOn = value
		End Set
	End Property
	''' <summary> 
	''' True if the service is not disabled and is paused
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsResumableOn() As Boolean
		Get
			myIsResumableOn = False
			' IsPausable is not checked here. Only the start mode and the Paused state decide.
			If StartMode <> MenuStrings.strFrMenuServiceStartModeDisabled AndAlso State = WmiMessages.strFrWmiServiceStatePaused Then
				myIsResumableOn = True
			End If
			Return myIsResumableOn
		End Get
		Set(ByVal value As Boolean)
			myIsResumableOn = value
		End Set
	End Property
	''' <summary> 
	''' True if "Start Mode" is Disabled   
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsDisabledOn() As Boolean
		Get
			myIsDisabledOn = False
			If StartMode = MenuStrings.strFrMenuServiceStartModeDisabled Then
				myIsDisabledOn = True
			End If
			Return myIsDisabledOn
		End Get
		Set(ByVal value As Boolean)
			myIsDisabledOn = value
		End Set
	End Property
	''' <summary> 
	''' True if "Start Mode" is Manual    
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsManualOn() As Boolean
		Get
			myIsManualOn = False
			If StartMode = MenuStrings.strFrMenuServiceStartModeManual Then
				myIsManualOn = True
			End If
			Return myIsManualOn
		End Get
		Set(ByVal value As Boolean)
			myIsManualOn = value
		End Set
	End Property
	''' <summary> 
	''' True if "Start Mode" is System    
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsSystemOn() As Boolean
		Get
			myIsSystemOn = False
			If StartMode = MenuStrings.strFrMenuServiceStartModeSystem Then
				myIsSystemOn = True
			End If
			Return myIsSystemOn
		End Get
		Set(ByVal value As Boolean)
			myIsSystemOn = value
		End Set
	End Property
	''' <summary> 
	''' True if "Start Mode" is Boot    
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsBootOn() As Boolean
		Get
			myIsBootOn = False
			If StartMode = MenuStrings.strFrMenuServiceStartModeBoot Then
				myIsBootOn = True
			End If
			Return myIsBootOn
		End Get
		Set(ByVal value As Boolean)
			myIsBootOn = value
		End Set
	End Property
	''' <summary> 
	''' True if "Start Mode" is Automatic    
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsAutomaticOn() As Boolean
		Get
			myIsAutomaticOn = False
			If StartMode = MenuStrings.strFrMenuServiceStartModeAutomatic Then
				myIsAutomaticOn = True
			End If
			Return myIsAutomaticOn
		End Get
		Set(ByVal value As Boolean)
			myIsAutomaticOn = value
		End Set
	End Property
	''' <summary> 
	''' True if "Can Stop" is True    
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsStoppable() As Boolean
		Get
			' Read from the list on every call, so the setter's value is not kept.
			myIsStoppable = Conversions.ObjToBoolean(GetPropValue(WmiLabels.strFrAcceptStop))
			Return myIsStoppable
		End Get
		Set(ByVal value As Boolean)
			myIsStoppable = value
		End Set
	End Property
	''' <summary> 
	''' True if "Can Pause and Continue" is True    
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property IsPausable() As Boolean
		Get
			myIsPausable = Conversions.ObjToBoolean(GetPropValue(WmiLabels.strFrAcceptPause))
			Return myIsPausable
		End Get
		Set(ByVal value As Boolean)
			myIsPausable = value
		End Set
	End Property
	''' <summary> 
	''' If set, we must use this value and not look into the property list.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property PathToExe() As String
		Get
			' Cached on first read. A path passed to the constructor or the setter is never
			' replaced from the list, and an empty string is cached as well.
			If myPathToExe Is Nothing Then
				If myIsService Then
					myPathToExe = GetPropValue(WmiLabels.strFrServicePathtoexecutable)
				Else
					myPathToExe = GetPropValue(WmiLabels.strFrProcessPathtoexecutable)
				End If
			End If
			Return myPathToExe
		End Get
		Set(ByVal value As String)
			myPathToExe = value
		End Set
	End Property
#End Region
#Region "Process wmi"
	''' <summary> 
	''' Process Name
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ProcessName() As String
		Get
			' Like the other lazy getters, this keeps its first result. Later SetPropValue calls
			' for the same identifier are not seen unless the property is set again.
			If myProcessName Is Nothing Then
				myProcessName = GetPropValue(WmiLabels.strFrProcessName)
			End If
			Return myProcessName
		End Get
		Set(ByVal value As String)
			myProcessName = value
		End Set
	End Property
	''' <summary> 
	''' Priority
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Priority() As String
		Get
			If myPriority Is Nothing Then
				myPriority = GetPropValue(WmiLabels.strFrPriority)
			End If
			Return myPriority
		End Get
		Set(ByVal value As String)
			myPriority = value
		End Set
	End Property
	''' <summary> 
	''' Base Priority
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property BasePriority() As String
		Get
			' Uses the same bands as SetLowBrOnValue. There is no Try here, so a non-numeric,
			' non-empty Priority throws to the caller. An empty Priority or a value of 25 or more
			' returns the text from the previous read, or Nothing.
			If String.IsNullOrEmpty(Priority) Then
				Return myBasePriority
			End If
			If CInt(Priority) = 0 Then
				myBasePriority = MenuStrings.strFrMenuProcessbasePriorityNA
			ElseIf CInt(Priority) < 5 Then
				myBasePriority = MenuStrings.strFrMenuProcessbasePriorityLow
			ElseIf CInt(Priority) < 7 Then
				myBasePriority = MenuStrings.strFrMenuProcessbasePriorityBelowNormal
			ElseIf CInt(Priority) < 10 Then
				myBasePriority = MenuStrings.strFrMenuProcessbasePriorityNormal
			ElseIf CInt(Priority) < 12 Then
				myBasePriority = MenuStrings.strFrMenuProcessbasePriorityAboveNormal
			ElseIf CInt(Priority) < 15 Then
				myBasePriority = MenuStrings.strFrMenuProcessbasePriorityHigh

			ElseIf CInt(Priority) < 25 Then
				myBasePriority = MenuStrings.strFrMenuProcessbasePriorityRealTime
			End If
			Return myBasePriority
		End Get
		Set(ByVal value As String)
			myBasePriority = value
		End Set
	End Property
	''' <summary> 
	''' Command Line
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property CommandLine() As String
		Get
			If myCommandLine Is Nothing Then
				myCommandLine = GetPropValue(WmiLabels.strFrCommandLine)
			End If
			Return myCommandLine
		End Get
		Set(ByVal value As String)
			myCommandLine = value
		End Set
	End Property
#End Region
#Region "Show type options"
	Public Property StartMode() As String
		Get
			If myStartMode Is Nothing Then
				myStartMode = GetPropValue(WmiLabels.strFrStartMode)
			End If
			Return myStartMode
		End Get
		Set(ByVal value As String)
			myStartMode = value
		End Set
	End Property
#End Region
	''' <summary> 
	''' Service State
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property State() As String
		Get
			If myState Is Nothing Then
				myState = GetPropValue(WmiLabels.strFrServiceState)
			End If
			Return myState
		End Get
		Set(ByVal value As String)
			myState = value
		End Set
	End Property
	''' <summary> 
	''' Service Short Name
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ServiceShortName() As String
		Get
			If myServiceShortName Is Nothing Then
				myServiceShortName = GetPropValue(LocalizedStrings.strFrShortName)
			End If
			Return myServiceShortName
		End Get
		Set(ByVal value As String)
			myServiceShortName = value
		End Set
	End Property
	''' <summary> 
	''' Process ID
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property ProcessID() As String
		Get
			If myProcessID Is Nothing Then
				myProcessID = GetPropValue(WmiLabels.strFrProcessId)
			End If
			Return myProcessID
		End Get
		Set(ByVal value As String)
			myProcessID = value
		End Set
	End Property
	''' <summary> 
	''' CPU factor
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property CPU() As Decimal
		Get
			' Never filled from the property list. Only callers set it.
			Return myCPU
		End Get
		Set(ByVal value As Decimal)
			myCPU = value
		End Set
	End Property
	''' <summary> 
	''' Computer name
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property Computer() As String
		Get
			' A missing computer name reads as String.Empty and is kept.
			If myComputer Is Nothing Then
				myComputer = String.Empty
			End If
			Return myComputer
		End Get
		Set(ByVal value As String)
			myComputer = value
		End Set
	End Property
	''' <summary> 
	''' All our properties are here in a List.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Public Property arrAddPropAttrs() As ArrayList
		Get
			Return myArrAttrs
		End Get
		Set(ByVal value As ArrayList)
			myArrAttrs = value
		End Set
	End Property
	Public ReadOnly Property ToHistory() As String
		Get
			' The output is the user name, then the raw base-priority entry (not the banded
			' BasePriority text), then the process path, joined by resource separators and ending
			' with Separators.B.
			Dim sbAdd As New System.Text.StringBuilder
			sbAdd.Append(GetPropValue(WmiLabels.strFrUserName))
			sbAdd.Append(StringResources2.SingleSpace)
			sbAdd.Append(GetPropValue(WmiLabels.strFrBasePriority))
			sbAdd.Append(StringResources2.OlderThanMarker)
			sbAdd.Append(GetPropValue(WmiLabels.strFrProcessPathtoexecutable))
			sbAdd.Append(Separators.B)
			Return sbAdd.ToString()
		End Get
	End Property
End Class
End Namespace

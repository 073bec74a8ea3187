' Supplies the program's shared text, layout, numeric, UI and helper state as standard-module
' members, so any code in the assembly can read them without a qualifier. The WMI read-only
' properties choose one of two StringTable entries on each call by testing
' Helpers.AppHelper.IsDutchWMI. The other modules copy StringTable entries, environment-based
' paths and anchor combinations into fields once, when each module is first touched. Reading
' Helpers.AppHelper runs the Helpers initializer, so that module is fully built before any
' flag-based property can return. Every field here is a writable Friend field, so an assignment
' anywhere changes what every later reader sees.
Option Strict Off
Option Explicit On

Namespace Localization

''' <summary>
''' Nothing here is cached: each getter re-reads the flag on every call, so changing
''' Helpers.AppHelper.IsDutchWMI at run time changes the next value returned.
''' </summary>
Module WmiClassNames

''' <summary>
''' The getter shape used here repeats in every property of the three WMI modules except
''' strFrWmiServiceStateStopped. Each getter assigns a StringTable entry to the property's own name,
''' which VB returns as the result.
''' </summary>
Public ReadOnly Property strFrPopularClassNameComputerProduct() As String
Get
    ' Select Case True runs the first Case whose expression equals True. When IsDutchWMI is False,
    ' control falls to Case Else, so exactly one of the two assignments runs per call.
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameComputerProduct = StringTable.nep
        Case Else
            strFrPopularClassNameComputerProduct = StringTable.nep
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameComputerSystem() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameComputerSystem = StringTable.nen
        Case Else
            strFrPopularClassNameComputerSystem = StringTable.neo
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameOperatingSystem() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameOperatingSystem = StringTable.nel
        Case Else
            strFrPopularClassNameOperatingSystem = StringTable.nem
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameNetworkConfiguration() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameNetworkConfiguration = StringTable.nej
        Case Else
            strFrPopularClassNameNetworkConfiguration = StringTable.nek
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameDisk() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameDisk = StringTable.neh
        Case Else
            strFrPopularClassNameDisk = StringTable.nei
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameNetworkAdapter() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameNetworkAdapter = StringTable.nef
        Case Else
            strFrPopularClassNameNetworkAdapter = StringTable.neg
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameProcessor() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameProcessor = StringTable.nee
        Case Else
            strFrPopularClassNameProcessor = StringTable.nee
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameMotherboard() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameMotherboard = StringTable.nec
        Case Else
            strFrPopularClassNameMotherboard = StringTable.ned
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameLogicalMemoryConfiguration() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameLogicalMemoryConfiguration = StringTable.nea
        Case Else
            strFrPopularClassNameLogicalMemoryConfiguration = StringTable.neb
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameBios() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameBios = StringTable.ndz
        Case Else
            strFrPopularClassNameBios = StringTable.ndz
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularClassNameBootConfiguration() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularClassNameBootConfiguration = StringTable.ndx
        Case Else
            strFrPopularClassNameBootConfiguration = StringTable.ndy
    End Select
End Get
End Property

End Module

''' <summary>
''' Follows the same per-call flag test as WmiClassNames, returning one of two StringTable entries
''' for each object-type label.
''' </summary>
Module WmiObjectTypes
Public ReadOnly Property strFrPopularObjTypeBaseServices() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularObjTypeBaseServices = StringTable.ndv
        Case Else
            strFrPopularObjTypeBaseServices = StringTable.ndw
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularObjTypeServices() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularObjTypeServices = StringTable.ndu
        Case Else
            strFrPopularObjTypeServices = StringTable.ndu
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularObjTypeProcesses() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularObjTypeProcesses = StringTable.nds
        Case Else
            strFrPopularObjTypeProcesses = StringTable.ndt
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularObjTypeService() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularObjTypeService = StringTable.ReadTextSlice325204Len20
        Case Else
            strFrPopularObjTypeService = StringTable.ReadTextSlice325204Len20
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularObjTypeBaseService() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularObjTypeBaseService = StringTable.ndq
        Case Else
            strFrPopularObjTypeBaseService = StringTable.ndr
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularObjTypeSystemDriver() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularObjTypeSystemDriver = StringTable.ndq
        Case Else
            strFrPopularObjTypeSystemDriver = StringTable.ndr
    End Select
End Get
End Property

Public ReadOnly Property strFrPopularObjTypeProcess() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrPopularObjTypeProcess = StringTable.ndo
        Case Else
            strFrPopularObjTypeProcess = StringTable.ndp
    End Select
End Get
End Property
End Module

''' <summary>
''' Mixes fixed messages with parameterized properties that splice caller text between StringTable
''' pieces, and the flag is still tested on every call.
''' </summary>
Module WmiMessages
Public ReadOnly Property strFrWmiservices() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiservices = StringTable.ndn
        Case Else
            strFrWmiservices = StringTable.ndn
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiprocesses() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiprocesses = StringTable.ndl
        Case Else
            strFrWmiprocesses = StringTable.ndm
    End Select
End Get
End Property

Public ReadOnly Property strFrWmilocalusers() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmilocalusers = StringTable.ndj
        Case Else
            strFrWmilocalusers = StringTable.ndk
    End Select
End Get
End Property

Public ReadOnly Property strFrWmilocalgroups() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmilocalgroups = StringTable.ndh
        Case Else
            strFrWmilocalgroups = StringTable.ndi
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceEventViewerStateStopped() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceEventViewerStateStopped = StringTable.ndf
        Case Else
            strFrWmiServiceEventViewerStateStopped = StringTable.ndg
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceStateRestarted() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceStateRestarted = StringTable.ndd
        Case Else
            strFrWmiServiceStateRestarted = StringTable.nde
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceStateResumed() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceStateResumed = StringTable.ndb
        Case Else
            strFrWmiServiceStateResumed = StringTable.ndc
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceStateStarted() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceStateStarted = StringTable.ncz
        Case Else
            strFrWmiServiceStateStarted = StringTable.nda
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceStateStopped() As String
Get
    ' Unlike its neighbours, this getter does not consult the flag.
    Return String.Empty
End Get
End Property

Public ReadOnly Property strFrWmiServiceStatePaused() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceStatePaused = StringTable.ncx
        Case Else
            strFrWmiServiceStatePaused = StringTable.ncy
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceStatePending() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceStatePending = StringTable.ncv
        Case Else
            strFrWmiServiceStatePending = StringTable.ncw
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceStateStopPending() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceStateStopPending = StringTable.nct
        Case Else
            strFrWmiServiceStateStopPending = StringTable.ncu
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiServiceStateStartPending() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiServiceStateStartPending = StringTable.ncr
        Case Else
            strFrWmiServiceStateStartPending = StringTable.ncs
    End Select
End Get
End Property

''' <summary>
''' Joins the three caller texts with two StringTable separators. Worked example: with strText1 "A",
''' strText2 "B" and strText3 "C", and the flag False, the result is "A" &amp; ncq &amp; "B" &amp;
''' ncn &amp; "C". A Nothing argument is treated by &amp; as empty, so the separators still appear.
''' </summary>
Public ReadOnly Property strFrWmiProcessdataStartedOn(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            ' ncn is used by both branches, so only the first separator depends on the flag.
            strFrWmiProcessdataStartedOn = strText1 & StringTable.ncp & strText2 & StringTable.ncn & strText3
        Case Else
            strFrWmiProcessdataStartedOn = strText1 & StringTable.ncq & strText2 & StringTable.ncn & strText3
    End Select
End Get
End Property

''' <summary>
''' Same three-part shape as strFrWmiProcessdataStartedOn. ncm or nco is the first separator, and
''' the shared ncn sits before strText3.
''' </summary>
Public ReadOnly Property strFrWmiProcessDataStoppedOn(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiProcessDataStoppedOn = strText1 & StringTable.ncm & strText2 & StringTable.ncn & strText3
        Case Else
            strFrWmiProcessDataStoppedOn = strText1 & StringTable.nco & strText2 & StringTable.ncn & strText3
    End Select
End Get
End Property

''' <summary>
''' Overloaded with the parameterless strFrWmiStarting further down, and VB picks between them by
''' argument count. strFrWmiStarting(x) lands here and builds a prefix, then x, then
''' StringTable.kin.
''' </summary>
Public ReadOnly Property strFrWmiStarting(ByVal strText1 As String) As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiStarting = StringTable.nck & strText1 & StringTable.kin
        Case Else
            strFrWmiStarting = StringTable.ncl & strText1 & StringTable.kin
    End Select
End Get
End Property

''' <summary>
''' Stopping, Pausing, Resuming and Pending use the same prefix, text, kin layout as the
''' one-argument Starting. Only the prefix varies with the flag, and kin ends all five messages.
''' </summary>
Public ReadOnly Property strFrWmiStopping(ByVal strText1 As String) As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiStopping = StringTable.nci & strText1 & StringTable.kin
        Case Else
            strFrWmiStopping = StringTable.ncj & strText1 & StringTable.kin
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiPausing(ByVal strText1 As String) As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiPausing = StringTable.ncg & strText1 & StringTable.kin
        Case Else
            strFrWmiPausing = StringTable.nch & strText1 & StringTable.kin
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiResuming(ByVal strText1 As String) As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiResuming = StringTable.nce & strText1 & StringTable.kin
        Case Else
            strFrWmiResuming = StringTable.ncf & strText1 & StringTable.kin
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiPending(ByVal strText1 As String) As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiPending = StringTable.ncc & strText1 & StringTable.kin
        Case Else
            strFrWmiPending = StringTable.ncd & strText1 & StringTable.kin
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiGoneDown() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiGoneDown = StringTable.nca
        Case Else
            strFrWmiGoneDown = StringTable.ncb
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiGoneUp() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiGoneUp = StringTable.nby
        Case Else
            strFrWmiGoneUp = StringTable.nbz
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiBeenDown() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiBeenDown = StringTable.nbw
        Case Else
            strFrWmiBeenDown = StringTable.nbx
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiBeenUp() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiBeenUp = StringTable.nbu
        Case Else
            strFrWmiBeenUp = StringTable.nbv
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiShuttingDown() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiShuttingDown = StringTable.nbs
        Case Else
            strFrWmiShuttingDown = StringTable.nbt
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiSuccessfullyShutdown() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiSuccessfullyShutdown = StringTable.nbq
        Case Else
            strFrWmiSuccessfullyShutdown = StringTable.nbr
    End Select
End Get
End Property

''' <summary>
''' Parameterless overload of strFrWmiStarting that reads nbo or nbp. Dropping the argument at a
''' call site therefore switches silently from the prefix-and-kin message above to this fixed text.
''' </summary>
Public ReadOnly Property strFrWmiStarting() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiStarting = StringTable.nbo
        Case Else
            strFrWmiStarting = StringTable.nbp
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiReStarting() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiReStarting = StringTable.nbm
        Case Else
            strFrWmiReStarting = StringTable.nbn
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiForcingLogoff() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiForcingLogoff = StringTable.nbk
        Case Else
            strFrWmiForcingLogoff = StringTable.nbl
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiSuccessfullyRestarted() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiSuccessfullyRestarted = StringTable.nbi
        Case Else
            strFrWmiSuccessfullyRestarted = StringTable.nbj
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiSuccessfullyForcedLogoff() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiSuccessfullyForcedLogoff = StringTable.nbg
        Case Else
            strFrWmiSuccessfullyForcedLogoff = StringTable.nbh
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiReloggedOn() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiReloggedOn = StringTable.nbe
        Case Else
            strFrWmiReloggedOn = StringTable.nbf
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiDone() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiDone = StringTable.nbc
        Case Else
            strFrWmiDone = StringTable.nbd
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiNochange() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiNochange = StringTable.nba
        Case Else
            strFrWmiNochange = StringTable.nbb
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiNomessagesent() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiNomessagesent = StringTable.nay
        Case Else
            strFrWmiNomessagesent = StringTable.naz
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiMessagehasbeensent() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiMessagehasbeensent = StringTable.naw
        Case Else
            strFrWmiMessagehasbeensent = StringTable.nax
    End Select
End Get
End Property

Public ReadOnly Property strFrWmiValueSpaceAND() As String
Get
    Select Case True
        Case Helpers.AppHelper.IsDutchWMI
            strFrWmiValueSpaceAND = StringTable.nau
        Case Else
            strFrWmiValueSpaceAND = StringTable.nav
    End Select
End Get
End Property

End Module

''' <summary>
''' Each field takes one fixed StringTable entry with no IsDutchWMI choice. The entries are read
''' once, when MiscTexts is first accessed, and later flag changes don't affect them.
''' </summary>
Module MiscTexts

Friend MiscTextOne As String = StringTable.nap
Friend MiscTextTwo As String = StringTable.naq
Friend MiscTextThree As String = StringTable.nar
Friend MiscTextFour As String = StringTable.nas
Friend MiscTextFive As String = StringTable.nat
End Module

''' <summary>
''' Copied once at first access like MiscTexts. ConfigTextTen draws on StringTable.lnk rather than
''' the na* run its neighbours use.
''' </summary>
Module ConfigTexts

Friend ConfigTextSix As String = StringTable.nah
Friend ConfigTextSeven As String = StringTable.nai
Friend ConfigTextEight As String = StringTable.naj
Friend ConfigTextNine As String = StringTable.nak
Friend ConfigTextTen As String = StringTable.lnk
Friend ConfigTextEleven As String = StringTable.nal
Friend ConfigTextTwelve As String = StringTable.nam
Friend ConfigTextThirteen As String = StringTable.nan
Friend ConfigTextFourteen As String = StringTable.nao
End Module

''' <summary>
''' Each field combines AnchorStyles flags with a bitwise Or. A control anchored to two opposite
''' edges, as with AnchorLeftRight, keeps its distance to both and so stretches when its container
''' resizes. With a single edge, as in AnchorRightOnly, it moves with that edge instead.
''' AnchorAllSides stretches in both directions.
''' </summary>
Module AnchorLayouts
    Friend AnchorAllSides As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
    Friend AnchorTopLeftRight As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
    Friend AnchorTopLeft As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left
    Friend AnchorTopRight As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
    Friend AnchorBottomLeftRight As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
    Friend AnchorBottomRight As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
    Friend AnchorBottomLeft As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
    Friend AnchorTopBottomLeft As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
    Friend AnchorTopBottomRight As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
    Friend AnchorTopBottom As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom

    Friend AnchorLeftRight As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
    Friend AnchorRightOnly As System.Windows.Forms.AnchorStyles = System.Windows.Forms.AnchorStyles.Right

End Module

Module NumericLimits

    ''' <summary>
    ''' These have no initializer, so both start at 0 until some code assigns them. The other
    ''' Lower/Upper pairs below start with the values shown.
    ''' </summary>
    Friend ValueLowerA As Integer
    Friend ValueUpperA As Integer

    ''' <summary>
    ''' These are plain writable fields, not constants, so any code reading them gets whatever value
    ''' was last stored.
    ''' </summary>
    Friend RetryCount As Integer = 3
    Friend MaxRetries As Integer = 4
    Friend ProgressMax As Integer = 99

    Friend DelayShort As Integer = 1250
    Friend DelayMedium As Integer = 1300

    Friend TimeoutShort As Integer = 5950
    Friend TimeoutMedium As Integer = 6000
    Friend BatchSmall As Integer = 25
    Friend BatchMedium As Integer = 100
    Friend TimeoutLong As Integer = 31000

    Friend ValueLowerB As Integer = 300
    Friend ValueUpperB As Integer = 3000
    Friend ValueLowerC As Integer = 20
    Friend ValueUpperC As Integer = 900
    Friend ValueLowerD As Integer = 100
    Friend ValueUpperD As Integer = 1000000
    Friend ValueLowerE As Integer = 600000
    Friend ValueUpperE As Integer = 601000
    Friend ValueLowerF As Integer = 100
    Friend ValueUpperF As Integer = 50

End Module

Module UiControls
    ''' <summary>
    ''' Both are set at module initialization. RegistryHive.CurrentUser directs registry access to
    ''' the running user's hive. AuthenticationTypes.Secure makes directory binds that pass this
    ''' value request Windows secure authentication.
    ''' </summary>
    Friend RegistryRoot As Microsoft.Win32.RegistryHive = Microsoft.Win32.RegistryHive.CurrentUser
    Friend AuthType As System.DirectoryServices.AuthenticationTypes = System.DirectoryServices.AuthenticationTypes.Secure
    ''' <summary>
    ''' These are declared without New, so each stays Nothing until other code assigns an instance.
    ''' Using a member before that raises a NullReferenceException.
    ''' </summary>
    Friend SecondForm As AducPlus.FormSecond
    Friend OutputBox As AducPlus.myOutPutBox
    Friend RollBackForm As AducPlus.AddRollBack

    ''' <summary>
    ''' Each button is a single instance created at module initialization and shared by all callers.
    ''' A ToolStripItem has one owner at a time, so adding it to a second ToolStrip moves it off the
    ''' first.
    ''' </summary>
    Friend ToolButton1 As New ToolStripButton
    Friend ToolButton2 As New ToolStripButton
    Friend ToolButton3 As New ToolStripButton
    Friend ToolButton4 As New ToolStripButton
    Friend ToolButton5 As New ToolStripButton
    Friend ToolButton6 As New ToolStripButton
    Friend ToolButton7 As New ToolStripButton
    Friend ToolButton8 As New ToolStripButton
    Friend ToolButton9 As New ToolStripButton
End Module

Module ListCaches
''' <summary>
''' All eleven ArrayLists are created empty when ListCaches is first touched and last for the rest
''' of the run. Being non-generic, they hold Object, so readers cast what they take out.
''' </summary>
Friend Cache1 As New ArrayList
Friend Cache2 As New ArrayList
Friend Cache3 As New ArrayList
Friend Cache4 As New ArrayList
Friend Cache5 As New ArrayList
Friend Cache6 As New ArrayList
Friend Cache7 As New ArrayList
Friend Cache8 As New ArrayList
Friend Cache9 As New ArrayList
Friend Cache10 As New ArrayList
Friend DefaultCache As New ArrayList
''' <summary>
''' The LabelStrings values are read when this module initializes, so LabelStrings is initialized
''' first as a side effect.
''' </summary>
Friend IwzList As New AducPlus.myArraylist(LabelStrings.LabelText078)
Friend IxaList As New AducPlus.myArraylist(LabelStrings.LabelText079)
''' <summary>
''' These store the references that Arrs.ArrGet and Arrs.ArrSymbols return at initialization.
''' Reassigning those members later is not seen here, but changes made to the same list object are.
''' </summary>
Friend ArrGetList As ArrayList = AducPlus.Arrs.ArrGet
Friend SymbolsList As ArrayList = AducPlus.Arrs.ArrSymbols

End Module

''' <summary>
''' Touching any field here runs the whole module initializer. Reading Helpers.AppHelper, as every
''' flag-based property does, therefore also constructs ToolsGeneral, Misc, Conversions and the
''' other helpers, in the order listed.
''' </summary>
Module Helpers
Friend MustHaveHelper As New AducPlus.MustHave    'MustHave should be loaded very first
''' <summary>
''' This is the instance whose IsDutchWMI every WMI property in this file reads.
''' </summary>
Friend AppHelper As New AducPlus.App

Friend ToolsGeneralHelper As New AducPlus.ToolsGeneral
Friend MiscHelper As New AducPlus.Misc
Friend ConversionsHelper As New AducPlus.Conversions
Friend FilesHelper As New AducPlus.Files
Friend ToPageHelper As New AducPlus.ToPage
Friend TViewDataProcessingHelper As New AducPlus.TViewDataProcessing
Friend BuildRefreshHelper As New AducPlus.BuildRefresh
Friend CloseRdpHelper As New AducPlus.CloseRDP

''' <summary>
''' Two distinct XML helper instances, constructed from qt.ich and qt.ici respectively.
''' </summary>
Friend XmlHelperIch As New AducPlus.XML(qt.ich)
Friend XmlHelperIci As New AducPlus.XML(qt.ici)

' Other names the callers use for the helpers above: the same instances.
Friend Delimiters As AducPlus.App = AppHelper
''' <summary>
''' The aliases must stay below the fields they copy. Module fields initialize in declaration order,
''' so an alias placed above its source would capture Nothing.
''' </summary>
Friend GridHelpers As AducPlus.ToPage = ToPageHelper
Friend GuidFormatter As AducPlus.Conversions = ConversionsHelper
End Module

Module ResourceStrings
Friend ResourceString01 As String = StringTable.mzr
Friend ResourceString02 As String = StringTable.mzs
Friend ResourceString03 As String = StringTable.mcp
Friend ResourceString04 As String = StringTable.mzt
Friend ResourceString05 As String = StringTable.mzu
Friend ResourceString06 As String = StringTable.mzv
Friend ResourceString07 As String = StringTable.mzw
Friend ResourceString08 As String = StringTable.lst
Friend ResourceString09 As String = StringTable.mzx
Friend ResourceString10 As String = StringTable.mzy
Friend ResourceStringLowerA As String = StringTable.mzz
Friend ResourceStringUpperA As String = StringTable.naa
Friend ResourceStringLowerB As String = StringTable.nab
Friend ResourceStringUpperB As String = StringTable.nac
Friend ResourceStringLowerC As String = StringTable.nad
Friend ResourceStringUpperC As String = StringTable.nae
Friend ResourceStringLowerD As String = StringTable.naf
Friend ResourceStringUpperD As String = StringTable.nag
End Module

''' <summary>
''' Lower/Upper pairs run from A to Z, each copied once at first access. TextLowerC comes from mgk
''' rather than the mx*–mz* sequence around it.
''' </summary>
Module TextResources
Friend TextSlot01 As String = StringTable.mxh
Friend TextSlot02 As String = StringTable.mxi
Friend TextSlot03 As String = StringTable.mxj
Friend TextSlot04 As String = StringTable.mxk
Friend TextSlot05 As String = StringTable.mxl
Friend TextSlot06 As String = StringTable.mxm
Friend TextSlot07 As String = StringTable.mxn
Friend TextSlot08 As String = StringTable.mxo
Friend TextSlot09 As String = StringTable.mxp
Friend TextSlot10 As String = StringTable.mxq
Friend TextLowerA As String = StringTable.mxr
Friend TextUpperA As String = StringTable.mxs
Friend TextLowerB As String = StringTable.mxt
Friend TextUpperB As String = StringTable.mxu
Friend TextLowerC As String = StringTable.mgk
Friend TextUpperC As String = StringTable.mxv
Friend TextLowerD As String = StringTable.mxw
Friend TextUpperD As String = StringTable.mxx
Friend TextLowerE As String = StringTable.mxy
Friend TextUpperE As String = StringTable.mxz
Friend TextLowerF As String = StringTable.mya
Friend TextUpperF As String = StringTable.myb
Friend TextLowerG As String = StringTable.myc
Friend TextUpperG As String = StringTable.myd
Friend TextLowerH As String = StringTable.mye
Friend TextUpperH As String = StringTable.myf
Friend TextLowerI As String = StringTable.myg
Friend TextUpperI As String = StringTable.myh
Friend TextLowerJ As String = StringTable.myi
Friend TextUpperJ As String = StringTable.myj
Friend TextLowerK As String = StringTable.myk
Friend TextUpperK As String = StringTable.myl
Friend TextLowerL As String = StringTable.mym
Friend TextUpperL As String = StringTable.myn
Friend TextLowerM As String = StringTable.myo
Friend TextUpperM As String = StringTable.myp
Friend TextLowerN As String = StringTable.myq
Friend TextUpperN As String = StringTable.myr
Friend TextLowerO As String = StringTable.mys
Friend TextUpperO As String = StringTable.myt
Friend TextLowerP As String = StringTable.myu
Friend TextUpperP As String = StringTable.myv
Friend TextLowerQ As String = StringTable.myw
Friend TextUpperQ As String = StringTable.myx
Friend TextLowerR As String = StringTable.myy
Friend TextUpperR As String = StringTable.myz
Friend TextLowerS As String = StringTable.mza
Friend TextUpperS As String = StringTable.mzb
Friend TextLowerT As String = StringTable.mzc
Friend TextUpperT As String = StringTable.mzd
Friend TextLowerU As String = StringTable.mze
Friend TextUpperU As String = StringTable.mzf
Friend TextLowerV As String = StringTable.mzg
Friend TextUpperV As String = StringTable.mzh
Friend TextLowerW As String = StringTable.mzi
Friend TextUpperW As String = StringTable.mzj
Friend TextLowerX As String = StringTable.mzk
Friend TextUpperX As String = StringTable.mzl
Friend TextLowerY As String = StringTable.mzm
Friend TextUpperY As String = StringTable.mzn
Friend TextLowerZ As String = StringTable.mzo
Friend TextUpperZ As String = StringTable.mzp
Friend TextSlotExtra As String = StringTable.mzq
End Module

Module ExtraPathStrings
''' <summary>
''' Both values are read from StringTable once, when ExtraPathStrings is first accessed.
''' </summary>
Friend ExtraPathPrefix As String = StringTable.mxf
Friend ExtraPathSuffix As String = StringTable.mxg
End Module

Module EnvironmentPaths
''' <summary>
''' GetEnvironmentVariable returns Nothing when the variable named by
''' PrimaryStrings2.SystemRootVariable is unset. Because &amp; treats Nothing as empty, the path
''' then reduces to the StringTable suffix alone. The lookup runs once, at module initialization, so
''' later environment changes don't reach these three fields.
''' </summary>
Friend EnvironmentPathA As String = Environment.GetEnvironmentVariable(PrimaryStrings2.SystemRootVariable) & StringTable.mxa
Friend EnvironmentPathB As String = Environment.GetEnvironmentVariable(PrimaryStrings2.SystemRootVariable) & StringTable.mxb
Friend EnvironmentPathC As String = Environment.GetEnvironmentVariable(PrimaryStrings2.SystemRootVariable) & StringTable.mxc
''' <summary>
''' Unlike the three fields above, these take their StringTable value directly, with no environment
''' prefix.
''' </summary>
Friend StaticPathD As String = StringTable.mxd
Friend NamingCryptic As String = StringTable.mxe

End Module

End Namespace

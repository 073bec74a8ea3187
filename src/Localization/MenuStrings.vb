' Supplies the caption text for process and service context-menu items, one read-only property per
' caption. Every getter reads Helpers.AppHelper.IsDutchMenus at the moment it is called. It
' returns the alternate-language text when that flag is True and the English text otherwise.
' Nothing is cached, so a change to the flag shows up on the next read of any caption without
' reinitialising anything. No call order is required, and one caption builds its text from a
' property in another module, which is also read fresh each time.
Namespace Localization
''' <summary>
''' As a Module, every property here is implicitly shared, so callers read the captions directly
''' without creating an instance, and there is no per-object state to keep in sync.
''' </summary>
Module MenuStrings

#Region "Properties"


    ''' <summary>
    ''' This caption is built by concatenation rather than held as a literal, so its wording follows
    ''' whatever PopularObjectTypes.strFrPopularObjTypeComputer returns at the time of the read.
    ''' </summary>
    Public ReadOnly Property strFrMenuPushthisProcesstoanotherComputer() As String
        Get
            ' Select Case on a Boolean behaves as an If: Case True matches only True, and Case
            ' Else catches False; every getter in the module uses this same two-way shape.
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    ' Both branches build the identical string, so if strFrPopularObjTypeComputer
                    ' yields "Computer" the result is "Send to Computer" whatever the flag; only
                    ' the referenced property can make this caption vary.
                    Return "Send to " & PopularObjectTypes.strFrPopularObjTypeComputer
                Case Else
                    Return "Send to " & PopularObjectTypes.strFrPopularObjTypeComputer
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuStartupType() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Changer type de demarage"
                Case Else
                    Return "Change startup type"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeleteService() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Détruire"
                Case Else
                    Return "Delete Service"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuChangePathToExe() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Changer chemin d'accès exe"
                Case Else
                    Return "Change path to exe"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Both branches return "Debug", so this caption reads the same whichever way the flag is set.
    ''' </summary>
    Public ReadOnly Property strFrMenuProcessDebug() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Debug"
                Case Else
                    Return "Debug"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuProcessEndProcess() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Process beenden"
                Case Else
                    Return "End process"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each property carries its own literals, so editing the end-process caption above leaves this
    ''' tree variant unchanged and the two must be kept consistent by hand.
    ''' </summary>
    Public ReadOnly Property strFrMenuprocessEndProcessTree() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Beenden bomen"
                Case Else
                    Return "End process tree"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuSetPriority() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Prioriteit instellen"
                Case Else
                    Return "Set base priority"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The priority captions from here through strFrMenuProcessbasePriorityLow form one group; N/A
    ''' and Realtime return identical text in both branches, while High, Above normal, Normal, Below
    ''' normal and Low differ by flag.
    ''' </summary>
    Public ReadOnly Property strFrMenuProcessbasePriorityNA() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "N/A"
                Case Else
                    Return "N/A"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuProcessbasePriorityRealTime() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Realtime"
                Case Else
                    Return "Realtime"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuProcessbasePriorityHigh() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Hoog"
                Case Else
                    Return "High"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuProcessbasePriorityAboveNormal() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Boven normaal"
                Case Else
                    Return "Above normal"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuProcessbasePriorityNormal() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Normaal"
                Case Else
                    Return "Normal"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuProcessbasePriorityBelowNormal() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Onder normaal"
                Case Else
                    Return "Below normal"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuProcessbasePriorityLow() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Laag"
                Case Else
                    Return "Low"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This group has five start-mode captions; Boot returns the same text for both flag values,
    ''' and the other four switch with the flag, for example Automatic versus "Automatisch".
    ''' </summary>
    Public ReadOnly Property strFrMenuServiceStartModeAutomatic() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Automatisch"
                Case Else
                    Return "Automatic"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuServiceStartModeDisabled() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Uitgeschakeld"
                Case Else
                    Return "Disabled"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuServiceStartModeManual() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Handmatig"
                Case Else
                    Return "Manual"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuServiceStartModeSystem() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Systeem"
                Case Else
                    Return "System"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuServiceStartModeBoot() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Boot"
                Case Else
                    Return "Boot"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Start, Stop and Pause return identical text in both branches; only Resume and Restart below
    ''' vary with the flag.
    ''' </summary>
    Public ReadOnly Property strFrMenuServiceStateStart() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Start"
                Case Else
                    Return "Start"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuServiceStateStop() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Stop"
                Case Else
                    Return "Stop"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuServiceStatePause() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Pause"
                Case Else
                    Return "Pause"
            End Select
        End Get
    End Property
    Public ReadOnly Property strFrMenuServiceStateResume() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Hervat"
                Case Else
                    Return "Resume"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' There is no lookup table behind these captions, so adding a new one means adding another
    ''' property with this same Select Case shape and both literals.
    ''' </summary>
    Public ReadOnly Property strFrMenuServiceStateRestart() As String
        Get
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Herstarten"
                Case Else
                    Return "Restart"
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Caption of the menu that holds the base priority levels above.
    ''' </summary>
    Public ReadOnly Property strFrMenuProcessbasePriority() As String
        Get
            ' Reads the same flag as the item captions, so the heading and its items follow one
            ' setting; for example, True gives "Basisprioriteit" above "Hoog" and "Laag", and
            ' False gives "Base priority" above "High" and "Low".
            Select Case Helpers.AppHelper.IsDutchMenus
                Case True
                    Return "Basisprioriteit"
                Case Else
                    Return "Base priority"
            End Select
        End Get
    End Property
End Module
End Namespace

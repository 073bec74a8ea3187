Namespace AducPlus
''' <summary>
''' Features that follow the application state: enabled only while the application is enabled,
''' that is licensed or in trial, and not blocked by a root disabled after a connection error.
''' </summary>
Module AppStatus
    Public ReadOnly Property IsFeatureEnabled As Boolean
        Get
            Return Localization.Helpers.AppHelper.IsEnableApp
        End Get
    End Property
End Module

''' <summary>
''' The version history link follows the same state as the history menu entry.
''' </summary>
Module FeatureFlags
    Public ReadOnly Property HistoryEnabled As Boolean
        Get
            Return AppStatus.IsFeatureEnabled
        End Get
    End Property
End Module

''' <summary>
''' This build is a full release, not a demo.
''' </summary>
Module ReleaseFlags
    Public Const blnIsDemoRelease As Boolean = False
End Module

''' <summary>
''' The program modes of this build: the directory tool (edition 1) and the administrator's set of
''' all tools.
''' </summary>
Module ProgramModes
    Public ReadOnly Property blnGlAduc As Boolean
        Get
            Return ToolsStartInfo.IsTool1
        End Get
    End Property
    Public ReadOnly Property blnGlAdmin As Boolean
        Get
            Return ToolsStartInfo.IsAllTools
        End Get
    End Property
End Module

''' <summary>
''' The expanded tools menu belongs to the GetAcls edition.
''' </summary>
Module AdminMode
    Public ReadOnly Property IsExpandedMenu As Boolean
        Get
            Return Localization.AppState.IsGetAclsEdition
        End Get
    End Property
End Module

''' <summary>
''' Start parameters of the help: FlagSource edits the help tree itself and saves it back to its
''' XML file, FlagKeepHelpStart keeps the root text of the help tree.
''' </summary>
Module ADParam
    Public FlagSource As Boolean
    Public FlagKeepHelpStart As Boolean
End Module

''' <summary>
''' LocalHelp opens help links as local files rather than on the web.
''' </summary>
Module HelpOptions
    Public LocalHelp As Boolean
End Module

''' <summary>
''' Extra attributes offered in the search lists.
''' </summary>
Module SearchOptions
    Public ShowDeletedObjects As Boolean
    Public ShowSavedUsers As Boolean
End Module

''' <summary>
''' Settings of the addresses the registration posts go to. SHonlyOneShare drops StringResources2.Value075
''' from each address; glString ends each post address.
''' </summary>
Module ShareSettings
    Public SHonlyOneShare As Boolean
    Public glString As String = String.Empty
End Module

''' <summary>
''' Counter shared by the remote desktop upload and download dialogs, so each gets its own queue
''' number.
''' </summary>
Module myAppGlobalVariables
    Public intFileQueueNumber As Integer
End Module

Module myMessageTitles
    Public ReadOnly Property strAttention As String
        Get
            If Localization.Helpers.AppHelper.IsDutchInterface Then Return "Let op"
            Return "Attention"
        End Get
    End Property
End Module

''' <summary>
''' Member of AddShareProps that a share list shows.
''' </summary>
Module myVariablesGlobalVarNames
    Public Const strDisplayShareName As String = "ShareName"
End Module

''' <summary>
''' Object categories as ADEntry.RetObjCategory returns them: the schema class name in lower case.
''' </summary>
Module ADObjCategory
    Public Const strAdGroup As String = "group"
    Public Const strAdFsp As String = "foreignsecurityprincipal"
End Module

Module WmiCategories
    Public Const Win32Service As String = "Win32_Service"
    Public Const Win32SystemDriver As String = "Win32_SystemDriver"
End Module

Module WmiMethods
    Public Const ShutDown As String = "Win32Shutdown"
End Module

''' <summary>
''' A local account SID is S-1-5-21-... and the built-in administrator's ends in -500.
''' </summary>
Module SidParts
    Public Const Prefix As String = "S-1-5-21-"
    Public Const AdminSuffix As String = "-500"
End Module

Module StrText
    Public Const DateUnknown As String = "Unknown"
End Module

Module FileType
    Public Const APPLICATION_OCTEC As String = "application/octet-stream"
End Module

''' <summary>
''' Printer names that are not tried when printing.
''' </summary>
Module DefaultPrinterNames
    Public ReadOnly Property strDefaultPrinterfalse As String = "DefaultPrinterNames.strDefaultPrinterfalse"
    Public ReadOnly Property strDefaultPrintertrue As String = "DefaultPrinterNames.strDefaultPrintertrue"
End Module

Module RType
    Public Enum True_False
        SRVFalse = 0
        SRVTrue = 1
    End Enum
End Module

''' <summary>
''' userAccountControl flags (ADS_USER_FLAG_ENUM) used by the program.
''' </summary>
Public Enum ADS_USER_FLAG_ENUM
    ADS_UF_ACCOUNTDISABLE = 2
End Enum
End Namespace

Namespace AducPlus.Software
''' <summary>
''' The first window. This version opens the tool window of its edition (ToolsGeneral.AdToolKey);
''' the other start views have no route here.
''' </summary>
Module Startup
    Public ReadOnly IsAD As Boolean = True
    Public ReadOnly IsADComputers As Boolean
    Public ReadOnly IsADUsers As Boolean
    Public ReadOnly IsADUsersResetPassword As Boolean
    Public ReadOnly IsADUsersResetPIN As Boolean
    Public ReadOnly IsADUsersUsers As Boolean
    Public ReadOnly IsADUsersChangeAvailability As Boolean
    Public ReadOnly Property strProgramVersion As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AppVersion
        End Get
    End Property
    Public ReadOnly Property strComputerProgramVersion As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AppVersion
        End Get
    End Property
    Public ReadOnly Property strInitializationBar As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.Title
        End Get
    End Property
End Module

''' <summary>
''' The window keys of the start: the tool window of the edition.
''' </summary>
Module FormCodes
    Public ReadOnly Property nCODE_ADSI_FORM As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AdToolKey
        End Get
    End Property
    Public ReadOnly Property nCODE_ADSI_COMPUTERS_FORM As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AdToolKey
        End Get
    End Property
    Public ReadOnly Property nCODE_ADSI_USERS_FORM As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AdToolKey
        End Get
    End Property
    Public ReadOnly Property nCODE_ADSI_USERS_RESET_PASSWORD_FORM As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AdToolKey
        End Get
    End Property
    Public ReadOnly Property nCODE_ADSI_USERS_RESET_PIN_FORM As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AdToolKey
        End Get
    End Property
    Public ReadOnly Property nCODE_ADSI_USERS_USERS_FORM As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AdToolKey
        End Get
    End Property
    Public ReadOnly Property nCODE_ADSI_USERS_ENABLE_FORM As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.AdToolKey
        End Get
    End Property
End Module

''' <summary>
''' Window titles of the start.
''' </summary>
Module Titles
    Public Const strActiveDirectoryConsoleIsOpening As String = " - Active Directory console is opening"
    Public Const strActiveDirectoryComputerListIsBeingLoaded As String = " - Active Directory computer list is being loaded"
    Public Const strActiveDirectoryUserListIsBeingLoaded As String = " - Active Directory user list is being loaded"
    Public Const strActiveDirectoryUserResetPasswordIsBeingLoaded As String = " - Active Directory user password reset is being loaded"
    Public Const strActiveDirectoryUserResetPINIsBeingLoaded As String = " - Active Directory user PIN reset is being loaded"
    Public Const strActiveDirectoryUserUserListIsBeingLoaded As String = " - Active Directory user list of users is being loaded"
    Public Const strActiveDirectoryUserChangeEnableIsBeingLoaded As String = " - Active Directory user availability is being loaded"
End Module

''' <summary>
''' Messages of the start checks.
''' </summary>
Module Messages
    Public ReadOnly Property strCompanyName As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.ProductName
        End Get
    End Property
    Public Const strUnauthorizedLocation As String = "The program cannot run from the temporary folder."
    Public Const strUserAccountIsNull As String = "The user account could not be read."
    Public Const strComputerAccountIsNull As String = "The computer account could not be read."
    Public Const strComputerDomainNameNotFound As String = "The domain of this computer was not found."
    Public Const strDomainTrustToCurrentComputerVerified As String = "This computer is not a member of a domain."
    Public Const strUserIsCurrentlyLocal As String = "The user is logged on locally, not to a domain."
    Public Const strDomainTrustOnADSIVerified As String = "The user is not logged on to a domain that this computer trusts."
    Public Const strDomainNameNotFound As String = "The domain name was not found."
    Public Const strExecutionOfNTDSUTILTimeOver As String = "The directory did not answer in time."
    Public Const strVersionOf As String = "Version of the system: "
    Public Const strMissingOrNotSupportedByAdvancedComputer As String = " is missing a part or does not support it: "
    Public Const strLocationURL As String = "https://learn.microsoft.com/windows-server/identity/ad-ds/"
    Public Const strComputerLocationURL As String = "https://learn.microsoft.com/windows-server/identity/ad-ds/deploy/join-a-computer-to-a-domain"
    Public Const strInternetLocationURL As String = "https://learn.microsoft.com/windows-server/networking/dns/"
    Public Const strLdapLocationURL As String = "https://learn.microsoft.com/windows/win32/adsi/"
    Public Function strFrRemoteControlSessionStarting(ByVal strServer As String) As String
        Return String.Format("Remote control session with {0} is starting.", strServer)
    End Function
End Module

''' <summary>
''' Names of the agent's files and service.
''' </summary>
Module Settings
    Public ReadOnly Property strTempFolder As String
        Get
            Return IO.Path.GetTempPath
        End Get
    End Property
    Public ReadOnly Property strServiceName As String
        Get
            Return Localization.ProcessNames.izp
        End Get
    End Property
    Public ReadOnly Property strServiceDescription As String
        Get
            Return Localization.Helpers.ToolsGeneralHelper.ProductName
        End Get
    End Property
    Public ReadOnly Property strCurrentTempFolder As String
        Get
            Return String.Empty
        End Get
    End Property
    Public ReadOnly Property strTsadminExe As String
        Get
            Return IO.Path.GetFileName(Localization.Helpers.MustHaveHelper.ExecutablePath)
        End Get
    End Property
End Module

Module Threads
    Public ReadOnly Property strMainThreadName As String = Localization.Labels.StrBackgroundThread
End Module

Module Language
    Public ReadOnly Property strFrInterfaceApplicationinitializedsuccessfully As String
        Get
            Return Localization.InterfaceStrings.strFrInterfaceApplicationinitializedsuccessfully
        End Get
    End Property
End Module

Module Fonts
    Public ReadOnly Property strFontMain As String
        Get
            Return Localization.FontNames.ListFont
        End Get
    End Property
End Module

Module Layout
    Public ReadOnly Property nSplitListview As String
        Get
            Return Localization.LabelStrings.LabelText067
        End Get
    End Property
End Module

Module Logs
    Public Const strNtLog As String = "ntdsutil"
End Module

Module Chars
    Public ReadOnly strBackSlash As String = IO.Path.DirectorySeparatorChar
End Module
End Namespace

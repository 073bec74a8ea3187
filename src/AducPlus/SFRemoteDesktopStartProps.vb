Imports Localization
Namespace AducPlus
''' <summary>
''' Values for one target computer: the resolved computer, user and helper service, and the local
''' and remote paths used to push and clean up the shortcut. Each is worked out on first read and
''' cached, so later changes to its source items do not update it.
''' </summary>
Public Class SFRemoteDesktopStartProps
    Private m_strPathOrName As String
    Public IsConnected As Boolean
    Public IsStartedService As Boolean
    Public IsEnabledService As Boolean
    Private m_ServiceItem As myListViewItem
    Private m_ComputerItem As myListViewItem
    Private m_UserItem As myListViewItem
    Private m_Checker As ConnChecker
    Private m_DesktopLocation As SFGetUserDesktopLocation
    Private m_AppStartupPath As String
    Private m_ShortCutPathForEmail As String
    Private m_ZipPath As String
    Private m_SourceLocation As String
    Private m_LinkNameWithComputer As String
    Private m_SystemLinkName As String
    Private m_ZipName As String
    Private m_SystemShortCutStartDirLocation As String
    Private m_SystemShortCutPath As String
    Private msgMessageToSend As String
    Private m_SystemWorkingDirectory As String
    Private m_ProfileWorkingDirectory As String
    Private m_SystemTargetPath As String
    Private m_ProfileTargetPath As String
    Private m_SystemPushLocation As String
    Private m_ProfilePushLocation As String
#Region " New "
    ''' <summary>
    ''' The computer is resolved from this path or name only when ComputerItem is first read.
    ''' </summary>
    Public Sub New(ByVal strPathOrName As String)
        Me.m_strPathOrName = strPathOrName
    End Sub
    Public Sub New(ByVal sLitem As myListViewItem)
        ' The given item is used as is, with no directory lookup.
        Me.ComputerItem = sLitem
        Me.m_strPathOrName = sLitem.AdsPath
    End Sub
#End Region
#Region " Computer Props "
    ''' <summary>
    ''' Queried once through WMI on the target. OldStartMode, OldState and the other service reads
    ''' all use this first result.
    ''' </summary>
    Public Property ServiceItem() As myListViewItem
        Get
            '==================================================================
            If Me.m_ServiceItem Is Nothing Then Me.m_ServiceItem = New WMIget(Me.Checker).GetServiceAsLitem(ProcessNames.ProcessName01)
            Return Me.m_ServiceItem
            '==================================================================
        End Get
        Set(ByVal value As myListViewItem)
            Me.m_ServiceItem = value
        End Set
    End Property
    ''' <summary>
    ''' A Nothing result is not cached, so the lookup runs again on the next read. CheckInput's
    ''' existence test relies on that Nothing.
    ''' </summary>
    Public Property ComputerItem() As myListViewItem
        Get
            '==================================================================
            If Me.m_ComputerItem Is Nothing Then Me.m_ComputerItem = New Naming(Me.m_strPathOrName, False, False, StringTableTwo.Message04).ReturnItem
            Return Me.m_ComputerItem
            '==================================================================
        End Get
        Set(ByVal value As myListViewItem)
            Me.m_ComputerItem = value
        End Set
    End Property
    ''' <summary>
    ''' When unset or set to Nothing, the user comes from the current user that WMI reports on the
    ''' target, looked up in the directory.
    ''' </summary>
    Public Property UserItem() As myListViewItem
        Get
            '==================================================================
            If Me.m_UserItem Is Nothing Then _
            Me.m_UserItem = New Naming(New WMIget(Me.Checker).WMIgeneric(StringTableThree.Text01, _
                                                                         LocalizedStrings.strFrCurrentUser, _
                                                                         ConfigTexts.ConfigTextTwelve), _
                                                                         False, False, StringTableTwo.Message02 _
                                                                         ).ReturnItem
            Return Me.m_UserItem
            '==================================================================
        End Get
        Set(ByVal value As myListViewItem)
            Me.m_UserItem = value
        End Set
    End Property
    ''' <summary>
    ''' Follows the computer item, so reading it may trigger the computer lookup.
    ''' </summary>
    Public Property Checker() As ConnChecker
        Get
            '==================================================================
            If Me.m_Checker Is Nothing Then Me.m_Checker = Me.ComputerItem.Checker
            Return Me.m_Checker
            '==================================================================
        End Get
        Set(ByVal value As ConnChecker)
            Me.m_Checker = value
        End Set
    End Property
    ''' <summary>
    ''' Built from the user and computer as they are at first read.
    ''' </summary>
    Public ReadOnly Property DesktopLocation() As SFGetUserDesktopLocation
        Get
            '==================================================================
            If Me.m_DesktopLocation Is Nothing Then Me.m_DesktopLocation = New SFGetUserDesktopLocation(Me.UserItem, Me.ComputerItem)
            Return Me.m_DesktopLocation
            '==================================================================
        End Get
    End Property
#End Region

    Public ReadOnly Property AppStartupPath() As String
        Get
            '==================================================================
            If Me.m_AppStartupPath Is Nothing Then Me.m_AppStartupPath = Application.StartupPath
            Return Me.m_AppStartupPath
            '==================================================================
        End Get
    End Property
    ''' <summary>
    ''' A local path in the application's folder, used for the shortcut that is mailed or copied.
    ''' </summary>
    Public ReadOnly Property ShortCutPathForEmail() As String
        Get
            '==================================================================
            If Me.m_ShortCutPathForEmail Is Nothing Then _
            Me.m_ShortCutPathForEmail = Me.AppStartupPath & Separators.Separator01 & Me.LinkNameWithComputer
            Return Me.m_ShortCutPathForEmail
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property ZipPath() As String
        Get
            '==================================================================
            If Me.m_ZipPath Is Nothing Then Me.m_ZipPath = Me.AppStartupPath & Separators.Separator01 & Me.ZipName
            Return Me.m_ZipPath
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property SourceLocation() As String
        Get
            '==================================================================
            If Me.m_SourceLocation Is Nothing Then Me.m_SourceLocation = Application.ExecutablePath
            Return Me.m_SourceLocation
            '==================================================================
        End Get
    End Property
    ''' <summary>
    ''' Includes the local computer name from AppComputer, so each admin computer gets its own link
    ''' and zip name; SystemLinkName does not.
    ''' </summary>
    Public ReadOnly Property LinkNameWithComputer() As String
        Get
            '==================================================================
            If Me.m_LinkNameWithComputer Is Nothing Then _
            Me.m_LinkNameWithComputer = ProcessNames.ProcessName04 & ProcessNames.ProcessName024 & Helpers.AppHelper.AppComputer.Computer & ProcessNames.ProcessName022
            Return Me.m_LinkNameWithComputer
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property SystemLinkName() As String
        Get
            '==================================================================
            If Me.m_SystemLinkName Is Nothing Then Me.m_SystemLinkName = ProcessNames.ProcessName04 & ProcessNames.ProcessName022
            Return Me.m_SystemLinkName
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property ZipName() As String
        Get
            '==================================================================
            If Me.m_ZipName Is Nothing Then Me.m_ZipName = ProcessNames.ProcessName04 & ProcessNames.ProcessName024 & Helpers.AppHelper.AppComputer.Computer & ProcessNames.ProcessName023
            Return Me.m_ZipName
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property SystemShortCutStartDirLocation() As String
        Get
            '==================================================================
            If Me.m_SystemShortCutStartDirLocation Is Nothing Then Me.m_SystemShortCutStartDirLocation = Me.DesktopLocation.DesktopLocation
            Return Me.m_SystemShortCutStartDirLocation
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property SystemShortCutPath() As String
        Get
            '==================================================================
            If Me.m_SystemShortCutPath Is Nothing Then _
            Me.m_SystemShortCutPath = Me.SystemShortCutStartDirLocation & Separators.Separator01 & Me.SystemLinkName
            Return Me.m_SystemShortCutPath
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property MessageToSend() As String
        Get
            '==================================================================
            If Me.msgMessageToSend Is Nothing Then Me.msgMessageToSend = InterfaceStrings.strFrInterfacesDoubleClickToStartSession(Me.SystemLinkName)
            Return Me.msgMessageToSend
            '==================================================================
        End Get
    End Property
    ''' <summary>
    ''' The WMI value from the target with SingleBackslash appended, so SystemTargetPath can append
    ''' ProcessName03 directly.
    ''' </summary>
    Public ReadOnly Property SystemWorkingDirectory() As String
        Get
            '==================================================================
            If Me.m_SystemWorkingDirectory Is Nothing Then _
            Me.m_SystemWorkingDirectory = New WMIget(Me.Checker).WMIgeneric(StringTableThree.Text03, ShareTypeProperties.ShareTypeProperty01, String.Empty) & StringResources2.SingleBackslash
            Return Me.m_SystemWorkingDirectory
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property ProfileWorkingDirectory() As String
        Get
            '==================================================================
            If Me.m_ProfileWorkingDirectory Is Nothing Then _
            Me.m_ProfileWorkingDirectory = Me.DesktopLocation.RecentLocation & StringResources2.SingleBackslash
            Return Me.m_ProfileWorkingDirectory
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property SystemTargetPath() As String
        Get
            '==================================================================
            If Me.m_SystemTargetPath Is Nothing Then _
            Me.m_SystemTargetPath = Me.SystemWorkingDirectory & ProcessNames.ProcessName03
            Return Me.m_SystemTargetPath
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property ProfileTargetPath() As String
        Get
            '==================================================================
            If Me.m_ProfileTargetPath Is Nothing Then _
            Me.m_ProfileTargetPath = Me.ProfileWorkingDirectory & ProcessNames.ProcessName03
            Return Me.m_ProfileTargetPath
            '==================================================================
        End Get
    End Property
    ''' <summary>
    ''' The computer-prefixed form of SystemTargetPath, with Separator06 in the working directory
    ''' replaced by Separator012.
    ''' </summary>
    Public ReadOnly Property SystemPushLocation() As String
        Get
            '==================================================================
            If Me.m_SystemPushLocation Is Nothing Then _
            Me.m_SystemPushLocation = StringResources2.UncPrefix & Me.ComputerItem.Text & StringResources2.SingleBackslash & _
                                      Me.SystemWorkingDirectory.Replace(Separators.Separator06, Separators.Separator012) & _
                                      ProcessNames.ProcessName03
            Return Me.m_SystemPushLocation
            '==================================================================
        End Get
    End Property
    ''' <summary>
    ''' Uses the same expression as ProfileTargetPath, so the two are always equal.
    ''' </summary>
    Public ReadOnly Property ProfilePushLocation() As String
        Get
            '==================================================================
            If Me.m_ProfilePushLocation Is Nothing Then _
            Me.m_ProfilePushLocation = Me.ProfileWorkingDirectory & ProcessNames.ProcessName03
            Return Me.m_ProfilePushLocation
            '==================================================================
        End Get
    End Property
    ''' <summary>
    ''' Not cached; every read goes through ServiceItem, whose first read runs the WMI query.
    ''' </summary>
    Public ReadOnly Property ServiceProps() As AddData
        Get
            Return Me.ServiceItem.Data
        End Get
    End Property
    Public ReadOnly Property OldStartMode() As String
        Get
            Return Me.ServiceProps.GetPropValue(WmiLabels.strFrStartMode)
        End Get
    End Property
    Public ReadOnly Property OldState() As String
        Get
            Return Me.ServiceProps.GetPropValue(WmiLabels.strFrServiceState)
        End Get
    End Property
    Public ReadOnly Property OldServiceCommandLine() As String
        Get
            ' Takes the text after the first Separator028 in the executable path. If the path has
            ' none, index 1 does not exist and this throws.
            Return Split(Me.ServiceProps.GetPropValue(WmiLabels.strFrServicePathtoexecutable), Separators.Separator028)(1)
        End Get
    End Property
    Public ReadOnly Property IsStarted() As Boolean
        Get
            ' CBool throws InvalidCastException when the stored value is neither Boolean text nor
            ' a number.
            Return CBool(Me.ServiceProps.GetPropValue(WmiLabels.strFrStarted))
        End Get
    End Property
    Public ReadOnly Property CommandItems() As CommandLineItems
        Get
            ' The command line is parsed again on every read.
            Return New CommandLineItems(Me.OldServiceCommandLine)
        End Get
    End Property
End Class
End Namespace

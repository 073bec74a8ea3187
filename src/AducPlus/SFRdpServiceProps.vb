Imports Localization
Namespace AducPlus
''' <summary>
''' Holds the options chosen for the remote helper: user, computer and subnet lists, ports, start
''' mode and the service or shortcut flags. It builds the encrypted command lines from them.
''' </summary>
Public Class SFRdpServiceProps
#Region " RDPwithService "
    Public ArrLview1Items As ArrayList
    Public ArrLview2Items As ArrayList
    Public ArrLBoxItems As ArrayList
    Public HasChanged As Boolean
#End Region
#Region " RDPstayInIcon "
    Private m_InputUser As myListViewItem
    Private m_IsIconToSystem As Boolean
    Private m_IsIconToProfile As Boolean
    Private m_IsIconToFolder As Boolean
    Private m_Email As String
    Private m_SmtpHost As String
    Private m_UNCfolder As String
#End Region
#Region " RDPstayInService "
    Private m_IsService As Boolean
    Private m_IsInstall As Boolean
    Private m_IsIcon As Boolean
#End Region
#Region " Start Desktop "
    Private m_Port1 As AddPort
    Private m_Port2 As AddPort
    Private m_Port3 As AddPort
    Private m_StartMode As AddFilterSet
#End Region
#Region " Strings "
    Private m_UsersList As String
    Private m_ComputerList As String
    Private m_Subnetlist As String
    Private m_IsNotify As Boolean
    Private m_IsStop As Boolean
    Private m_IsDisable As Boolean
    Private m_IsRemove As Boolean
#End Region
#Region " RDPwithService "
#Region " CommandLine "
    Public ReadOnly Property ServiceCommandLine() As String
        Get
            ' The segments are joined in a fixed order: ports, users, computers, subnets, notify.
            ' Each starts with its own prefix, and the whole string is encrypted. Every read
            ' rebuilds it from the current lists and ports.
            Return Helpers.MustHaveHelper.RCPenc.Encrypt( _
                                       Me.PortString & _
                                       Me.UserString & _
                                       Me.ComputerString & _
                                       Me.SubnetString & _
                                       Me.NotifyString _
                                       )
        End Get
    End Property
    Public ReadOnly Property IconCommandLine() As String
        Get
            ' This line carries the Computer value of MustHaveHelper and the ports, but none of
            ' the user, computer or subnet lists.
            Return Helpers.MustHaveHelper.RCPenc.Encrypt( _
                                        ProcessNames.ProcessName016 & _
                                        Helpers.MustHaveHelper.Computer & _
                                        Me.PortString _
                                        )
        End Get
    End Property
#End Region
#Region " RDPstayInIcon "
    Public Property InputUser() As myListViewItem
        Get
            Return Me.m_InputUser
        End Get
        Set(ByVal Value As myListViewItem)
            Me.m_InputUser = Value
        End Set
    End Property
    Public Property IsIconToSystem() As Boolean
        Get
            Return Me.m_IsIconToSystem
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsIconToSystem = Value
        End Set
    End Property
    Public Property IsIconToProfile() As Boolean
        Get
            Return Me.m_IsIconToProfile
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsIconToProfile = Value
        End Set
    End Property
    Public Property IsIconToFolder() As Boolean
        Get
            Return Me.m_IsIconToFolder
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsIconToFolder = Value
        End Set
    End Property
    ''' <summary>
    ''' Never returns Nothing; an unset value reads as an empty string.
    ''' </summary>
    Public Property Email() As String
        Get
            '==================================================================
            If Me.m_Email Is Nothing Then Me.m_Email = String.Empty
            '==================================================================
            Return Me.m_Email
            '==================================================================
        End Get
        Set(ByVal Value As String)
            Me.m_Email = Value
        End Set
    End Property
    ''' <summary>
    ''' Falls back to the mail server setting until a value is set. Assigning Nothing makes the next
    ''' read load the setting again.
    ''' </summary>
    Public Property SmtpHost() As String
        Get
            '==================================================================
            If Me.m_SmtpHost Is Nothing Then Me.m_SmtpHost = Helpers.AppHelper.SettingMailServer
            '==================================================================
            Return Me.m_SmtpHost
            '==================================================================
        End Get
        Set(ByVal Value As String)
            Me.m_SmtpHost = Value
        End Set
    End Property
    ''' <summary>
    ''' Uses the same fallback as SmtpHost, with the UNC folder setting.
    ''' </summary>
    Public Property UNCfolder() As String
        Get
            '==================================================================
            If Me.m_UNCfolder Is Nothing Then Me.m_UNCfolder = Helpers.AppHelper.SettingUNCfolder
            '==================================================================
            Return Me.m_UNCfolder
            '==================================================================
        End Get
        Set(ByVal Value As String)
            Me.m_UNCfolder = Value
        End Set
    End Property
#End Region
#End Region
#Region " Start or push "
    Public Property IsService() As Boolean
        Get
            Return Me.m_IsService
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsService = Value
        End Set
    End Property
    Public Property IsInstall() As Boolean
        Get
            Return Me.m_IsInstall
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsInstall = Value
        End Set
    End Property
    Public Property IsIcon() As Boolean
        Get
            Return Me.m_IsIcon
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsIcon = Value
        End Set
    End Property
#End Region
#Region " Ports "
    ''' <summary>
    ''' Each port is created from its setting on first read, so reading PortString or PortArray
    ''' creates all three.
    ''' </summary>
    Public Property Port1() As AddPort
        Get
            '==================================================================
            If Me.m_Port1 Is Nothing Then Me.m_Port1 = New AddPort(Helpers.AppHelper.SettingPortOne)
            '==================================================================
            Return Me.m_Port1
            '==================================================================
        End Get
        Set(ByVal Value As AddPort)
            Me.m_Port1 = Value
        End Set
    End Property
    Public Property Port2() As AddPort
        Get
            '==================================================================
            If Me.m_Port2 Is Nothing Then Me.m_Port2 = New AddPort(Helpers.AppHelper.SettingPortTwo)
            '==================================================================
            Return Me.m_Port2
            '==================================================================
        End Get
        Set(ByVal Value As AddPort)
            Me.m_Port2 = Value
        End Set
    End Property
    Public Property Port3() As AddPort
        Get
            '==================================================================
            If Me.m_Port3 Is Nothing Then Me.m_Port3 = New AddPort(Helpers.AppHelper.SettingPortThree)
            '==================================================================
            Return Me.m_Port3
            '==================================================================
        End Get
        Set(ByVal Value As AddPort)
            Me.m_Port3 = Value
        End Set
    End Property
    Public ReadOnly Property PortString() As String
        Get
            ' With ports 1000, 1001 and 1002 this gives ProcessName017 & "1000" & Separator05 &
            ' "1001" & Separator05 & "1002".
            Return ProcessNames.ProcessName017 & Me.Port1.PortNumber & Separators.Separator05 & Me.Port2.PortNumber & Separators.Separator05 & Me.Port3.PortNumber
        End Get
    End Property
    Public ReadOnly Property PortArray() As ArrayList
        Get
            ' Each read returns a new list holding the same AddPort objects. Adding to or removing
            ' from the list leaves the ports as they are, but changing an item changes the port.
            Dim x As New ArrayList
            x.Add(Me.Port1)
            x.Add(Me.Port2)
            x.Add(Me.Port3)
            Return x
        End Get
    End Property
#End Region
#Region " StartMode "
    ''' <summary>
    ''' Has no default and reads Nothing until assigned.
    ''' </summary>
    Public Property StartMode() As AddFilterSet
        Get
            Return Me.m_StartMode
        End Get
        Set(ByVal Value As AddFilterSet)
            Me.m_StartMode = Value
        End Set
    End Property
#End Region
#Region " UserString "
    Public ReadOnly Property UserString() As String
        Get
            Return ProcessNames.ProcessName018 & Me.Users
        End Get
    End Property
    ''' <summary>
    ''' Rebuilt on every read. A Nothing list or an empty list gives an empty string.
    ''' </summary>
    Public ReadOnly Property Users() As String
        Get
            '==================================================================
            Me.m_UsersList = String.Empty
            '==================================================================
            If Me.ArrLview1Items Is Nothing Then Return Me.m_UsersList
            Dim item As myListViewItem
            '==================================================================
            For Each item In Me.ArrLview1Items
                ' Every item is prefixed with Separator05, so its first occurrence is always the
                ' leading one, and the Replace below removes only that. Items A and B give
                ' Separator05 & A & Separator05 & B, then A & Separator05 & B.
                Me.m_UsersList = Me.m_UsersList & Separators.Separator05 & item.AddDomain.DomainName & Separators.Separator01 & item.SamAccountName
            Next
            '==================================================================
            Me.m_UsersList = Replace(Me.m_UsersList, Separators.Separator05, String.Empty, , 1)
            '==================================================================
            Return Me.m_UsersList
            '==================================================================
        End Get
    End Property
#End Region
#Region " ComputerList "
    Public ReadOnly Property ComputerString() As String
        Get
            Return ProcessNames.ProcessName019 & Me.Computers
        End Get
    End Property
    ''' <summary>
    ''' Built the same way as Users, from ArrLview2Items.
    ''' </summary>
    Public ReadOnly Property Computers() As String
        Get
            '==================================================================
            Me.m_ComputerList = String.Empty
            '==================================================================
            If Me.ArrLview2Items Is Nothing Then Return Me.m_ComputerList
            Dim item As myListViewItem
            '==================================================================
            For Each item In Me.ArrLview2Items
                Me.m_ComputerList = Me.m_ComputerList & Separators.Separator05 & item.AddDomain.DomainName & Separators.Separator01 & item.SamAccountName
            Next
            '==================================================================
            Me.m_ComputerList = Replace(Me.m_ComputerList, Separators.Separator05, String.Empty, , 1)
            '==================================================================
            Return Me.m_ComputerList
            '==================================================================
        End Get
    End Property
#End Region
#Region " SubNetList "
    Public ReadOnly Property SubnetString() As String
        Get
            Return ProcessNames.ProcessName020 & Me.Subnets
        End Get
    End Property
    ''' <summary>
    ''' Uses the same join as Users, with each output box item's ToString.
    ''' </summary>
    Public ReadOnly Property Subnets() As String
        Get
            '==================================================================
            Me.m_Subnetlist = String.Empty
            '==================================================================
            If Me.ArrLBoxItems Is Nothing Then Return Me.m_Subnetlist
            Dim SubNet As myOutputBoxItem
            '==================================================================
            For Each SubNet In Me.ArrLBoxItems
                Me.m_Subnetlist = Me.m_Subnetlist & Separators.Separator05 & SubNet.ToString
            Next
            '==================================================================
            Me.m_Subnetlist = Replace(Me.m_Subnetlist, Separators.Separator05, String.Empty, , 1)
            '==================================================================
            Return Me.m_Subnetlist
            '==================================================================
        End Get
    End Property
#End Region
#Region " Notify "
    Public ReadOnly Property NotifyString() As String
        Get
            ' Boolean.ToString writes "True" or "False".
            Return ProcessNames.ProcessName021 & Me.IsNotify.ToString
        End Get
    End Property
    Public Property IsNotify() As Boolean
        Get
            Return Me.m_IsNotify
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsNotify = Value
        End Set
    End Property
    Public Property IsStop() As Boolean
        Get
            Return Me.m_IsStop
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsStop = Value
        End Set
    End Property
    Public Property IsDisable() As Boolean
        Get
            Return Me.m_IsDisable
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsDisable = Value
        End Set
    End Property
    Public Property IsRemove() As Boolean
        Get
            Return Me.m_IsRemove
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsRemove = Value
        End Set
    End Property
#End Region
End Class
End Namespace

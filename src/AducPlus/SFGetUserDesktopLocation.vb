Imports Localization
Namespace AducPlus
''' <summary>
''' Builds the path to a user's folders on a remote computer. It uses the target's system drive, the
''' profile folder for its OS and the account name.
''' </summary>
Public Class SFGetUserDesktopLocation
    Private m_User As myListViewItem
    Private m_Computer As myListViewItem
    Private m_Location As String
    Private m_ProfilePath As String
    Private m_SystemDrive As String
    Private m_ProfileDir As String
#Region " New "
    Public Sub New(ByVal sUserItem As myListViewItem, ByVal sComputerItem As myListViewItem)
        Me.m_User = sUserItem
        Me.m_Computer = sComputerItem
    End Sub
#End Region
#Region " Location "
    Private Sub LoadLocation()
        ' The path is built only when the user has no profile path in the directory. Otherwise
        ' m_Location stays Nothing and is set to empty afterwards.
        If Me.ProfilePath <> String.Empty Then Exit Sub
        ' For computer PC1 and user user1 this is UncPrefix & "PC1" & Separator01 & drive &
        ' Separator01 & profile dir & Separator01 & "user1".
        Me.m_Location = StringResources2.UncPrefix & Me.m_Computer.Text & Separators.Separator01 & Me.SystemDrive & Separators.Separator01 & Me.ProfileDir & Separators.Separator01 & Me.m_User.SamAccountName
    End Sub
    Private Sub LoadLocationIfEmpty()
        '==================================================================
        If Not (Me.m_Location Is Nothing) Then Exit Sub
        '==================================================================
        Me.m_Location = String.Empty
        '==================================================================
    End Sub
    ''' <summary>
    ''' This is computed once. After the first read m_Location is never Nothing, so it is not
    ''' rebuilt.
    ''' </summary>
    Private ReadOnly Property Location() As String
        Get
            '==================================================================
            If Me.m_Location Is Nothing Then
                Call Me.LoadLocation()
                Call LoadLocationIfEmpty()
            End If
            '==================================================================
            Return Me.m_Location
            '==================================================================
        End Get
    End Property
    Public ReadOnly Property DesktopLocation() As String
        Get
            ' With an empty Location, the result still starts with Separator01 followed by the
            ' slot name.
            Return Me.Location & Separators.Separator01 & PrimaryStrings2.DesktopFolder
        End Get
    End Property
    Public ReadOnly Property RecentLocation() As String
        Get
            Return Me.Location & Separators.Separator01 & PrimaryStrings2.RecentFolder
        End Get
    End Property
#End Region
#Region " ProfilePath "
    Public ReadOnly Property ProfilePath() As String
        Get
            ' The directory attribute is read on first access and then cached.
            If Me.m_ProfilePath Is Nothing Then Me.m_ProfilePath = New ADEntry(Me.m_User).RetAttrToString(MessageStrings.MessageText046)
            Return Me.m_ProfilePath
        End Get
    End Property
#End Region
#Region " SystemDrive "
    Private ReadOnly Property SystemDrive() As String
        Get
            '==================================================================
            If Me.m_SystemDrive Is Nothing Then
                ' The value is read through WMI on the target computer. Separator06 is replaced by
                ' Separator012, the same change SystemPushLocation makes.
                Me.m_SystemDrive = New WMIget(Me.m_Computer.Checker).WMIgeneric( _
                                                                         StringTableThree.Text03, _
                                                                         ShareTypeProperties.ShareTypeProperty023, _
                                                                         String.Empty _
                                                                         ).Replace(Separators.Separator06, Separators.Separator012)
                '==================================================================
            End If
            Return Me.m_SystemDrive
            '==================================================================
        End Get
    End Property
#End Region
#Region " ProfileDir "
    Private ReadOnly Property ProfileDir() As String
        Get
            '==================================================================
            If Me.m_ProfileDir Is Nothing Then
                ' The checks run in this order. If no OS flag matches, m_ProfileDir stays Nothing,
                ' is checked again on each read, and concatenates as an empty string.
                If Me.m_Computer.IsWinXp Then
                    Me.m_ProfileDir = PrimaryStrings2.DocumentsAndSettingsFolder
                ElseIf Me.m_Computer.IsWinVista Then
                    Me.m_ProfileDir = PrimaryStrings2.UsersFolder
                ElseIf Me.m_Computer.IsWin7 Then
                    Me.m_ProfileDir = PrimaryStrings2.UsersFolder
                ElseIf Me.m_Computer.IsWin2k Then
                    Me.m_ProfileDir = PrimaryStrings2.DocumentsAndSettingsFolder
                ElseIf Me.m_Computer.IsWin2k3 Then
                    Me.m_ProfileDir = PrimaryStrings2.DocumentsAndSettingsFolder
                ElseIf Me.m_Computer.IsWin2k8 Then
                    Me.m_ProfileDir = PrimaryStrings2.UsersFolder
                End If
            End If
            Return Me.m_ProfileDir
            '==================================================================
        End Get
    End Property
#End Region
End Class
End Namespace

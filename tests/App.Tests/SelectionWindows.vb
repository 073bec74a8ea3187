Imports AducPlus
Imports Localization

''' <summary>
''' Windows that work on the selected object: the selection is put in ListCaches.Cache3 as the list
''' view does, then the window is opened from the tool window as MenuRedirect does. Each test checks
''' the kind and the controller the handler creates for that object.
''' </summary>
Public Class SelectionWindowTests
    Inherits ProgramTest

    Private Const UserRdns As String = "CN=John Doe,OU=Staff,OU=Company"
    Private Const GroupRdns As String = "CN=Sales,OU=Groups,OU=Company"

    Friend Shared Function OpenOn(ByVal sKey As String, ByVal sRdns As String) As FormSecond
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New ADEntry(DirectoryTests.PathOf(sRdns)).RetItem())
        Try
            Dim f As New FormSecond(WindowTests.Tool)
            f.BuildForm(sKey)
            Assert.NotNull(f.InheritedItem)
            Assert.Contains(sRdns.ToUpperInvariant(), f.InheritedItem.AdsPath.ToUpperInvariant())
            Return f
        Finally
            ListCaches.Cache3.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Opens sKey from the properties window of sRdns, as its grid buttons and Functions menu do;
    ''' DoneWithProperties closes both.
    ''' </summary>
    Private Shared Function OpenFromProperties(ByVal sKey As String, ByVal sRdns As String) As FormSecond
        Dim props = OpenOn(PrimaryStrings.Text082, sRdns)
        Dim f As New FormSecond(props)
        f.BuildForm(sKey)
        Assert.Same(props, f.AskingForm)
        Return f
    End Function

    Private Shared Sub DoneWithProperties(ByVal f As FormSecond)
        Dim props = f.AskingForm
        Done(f)
        Done(props)
    End Sub

    <Fact>
    Public Sub J03_OpenSelectionInNewWindow()
        Dim f = OpenOn(PrimaryStrings.Text196, "OU=Staff,OU=Company")
        Assert.True(f.FormType.TypeIsNewWindowAndFromItems)
        Assert.NotNull(f.FormNewWindow)
        Done(f)
    End Sub

    <Fact>
    Public Sub J17_SchemaAttributesWindow()
        Dim f = OpenOn(PrimaryStrings.Text115, "OU=Company")
        Assert.True(f.FormType.TypeIsSchemaAndAllAttributes)
        Assert.NotNull(f.FormSchema)
        Done(f)
    End Sub

    <Fact>
    Public Sub J19_MakeMemberOfWindow()
        Dim f = OpenOn(PrimaryStrings.Text092, UserRdns)
        Assert.True(f.FormType.TypeIsEnterAndMakeMem)
        Assert.NotNull(f.FormMembershipCopy)
        Done(f)
    End Sub

    <Fact>
    Public Sub J20_SameMembershipsWindow()
        Dim f = OpenOn(PrimaryStrings.Text088, UserRdns)
        Assert.True(f.FormType.TypeIsEnterAndSameMemOf)
        Assert.NotNull(f.FormMembershipCopy)
        Done(f)
    End Sub

    <Fact>
    Public Sub J25_AccessTokenWindow()
        Dim f = OpenOn(PrimaryStrings.Text127, UserRdns)
        Assert.True(f.FormType.TypeIsAccessTokenAndAccessTokenRoot)
        Assert.NotNull(f.FormAccessToken)
        Done(f)
    End Sub

    <Fact>
    Public Sub J31_HomeDirectoryWindow()
        Dim f = OpenFromProperties(PrimaryStrings.Text231, UserRdns)
        Assert.True(f.FormType.TypeIsFolderAndHomeDirectory)
        Assert.NotNull(f.FormHomeDirectory)
        DoneWithProperties(f)
    End Sub

    <Fact>
    Public Sub J65_FindLoggedChangesWindow()
        Dim f = OpenFromProperties(PrimaryStrings.Text109, UserRdns)
        Assert.True(f.FormType.TypeIsEventViewerAndFind)
        Assert.NotNull(f.FormEventEnter)
        DoneWithProperties(f)
    End Sub

    <Fact>
    Public Sub J68_ExchangeWindow()
        Dim f = OpenOn(PrimaryStrings.Text098, UserRdns)
        Assert.True(f.FormType.TypeIsExchangeAndOpenFromMenu)
        Assert.NotNull(f.FormExchange)
        Done(f)
    End Sub

    ''' <summary>Opens sKey on sRdns and checks the kind and the controller its handler creates.</summary>
    Private Shared Sub Check(ByVal sKey As String, ByVal sRdns As String, ByVal sKind As Func(Of BuildType, Boolean), ByVal sController As Func(Of FormSecond, Object))
        Dim f = OpenOn(sKey, sRdns)
        Assert.True(sKind(f.FormType))
        Assert.NotNull(sController(f))
        Done(f)
    End Sub

    <Fact> Public Sub J16_DeletedObjectsList()
        Check(PrimaryStrings.Text085, "OU=Company", Function(t) t.TypeIsListAllAndDelObject, Function(f) f.FormListAll)
    End Sub
    <Fact> Public Sub J21_EffectiveMembershipsList()
        Check(PrimaryStrings.Text118, UserRdns, Function(t) t.IsEffectiveMemOf, Function(f) f.FormListAll)
    End Sub
    <Fact> Public Sub J22_EffectiveMembersList()
        Check(PrimaryStrings.Text124, GroupRdns, Function(t) t.IsEffectiveMem, Function(f) f.FormListAll)
    End Sub
    <Fact> Public Sub J26_SidHistoryWindow()
        Dim f = OpenFromProperties(PrimaryStrings.Text230, UserRdns)
        Assert.True(f.FormType.TypeIsSidHistoryAndSidHistory)
        Assert.NotNull(f.FormSidHistory)
        DoneWithProperties(f)
    End Sub
    <Fact> Public Sub J29_LoadUserToBulk()
        Check(PrimaryStrings.Text024, UserRdns, Function(t) t.TypeIsBulkModifyAndUserObject, Function(f) f.FormBulk)
    End Sub
    <Fact> Public Sub J30_FindAndReplaceWindow()
        Check(PrimaryStrings.Text156, "OU=Company", Function(t) t.IsFindAndReplace, Function(f) f.FormFindAndReplace)
    End Sub
    <Fact> Public Sub J32_ListAllUsers()
        Check(PrimaryStrings.Text049, "OU=Company", Function(t) t.IsAll, Function(f) f.FormFilterAdAll)
    End Sub
    <Fact> Public Sub J33_ListOnAttribute()
        Check(PrimaryStrings.Text155, "OU=Company", Function(t) t.IsCrissCross, Function(f) f.FormFilterAdCrissCross)
    End Sub
    <Fact> Public Sub J34_LastLogons()
        Check(PrimaryStrings.Text045, "OU=Company", Function(t) t.IsLastLogon, Function(f) f.FormFilterAdLastLogons)
    End Sub
    <Fact> Public Sub J35_ObsoleteUsers()
        Check(PrimaryStrings.Text061, "OU=Company", Function(t) t.IsFilterOnObsolete, Function(f) f.FormFilterOnObsolete)
    End Sub
    <Fact> Public Sub J36_DisabledUsers()
        Check(PrimaryStrings.Text065, "OU=Company", Function(t) t.IsDisabled, Function(f) f.FormFilterDisabled)
    End Sub
    <Fact> Public Sub J37_EmptyGroups()
        Check(PrimaryStrings.Text150, "OU=Company", Function(t) t.IsEmpty, Function(f) f.FormFilterAdEmptyGroups)
    End Sub
    <Fact> Public Sub J38_ListServers()
        Check(PrimaryStrings.Text140, "OU=Company", Function(t) t.TypeIsListAllAndList, Function(f) f.FormListAll)
    End Sub
    <Fact> Public Sub J44_ShareFolderWindow()
        Check(PrimaryStrings.Text343, UserRdns, Function(t) t.IsShare, Function(f) f.FormShareFolder)
    End Sub
    <Fact> Public Sub J54_ComputerInformationScan()
        Check(PrimaryStrings.Text031, "OU=Workstations,OU=Company", Function(t) t.IsComputerInfo, Function(f) f.FormComputerInfo)
    End Sub
    <Fact> Public Sub J55_PingComputers()
        Check(PrimaryStrings.Text032, "OU=Workstations,OU=Company", Function(t) t.IsShut, Function(f) f.FormComputerShut)
    End Sub
    <Fact> Public Sub J56_SendDesktopMessage()
        Check(PrimaryStrings.Text071, "OU=Workstations,OU=Company", Function(t) t.TypeIsThreadedAndSendDesktopMessage, Function(f) f.FormSendDesktopMessage)
    End Sub
    <Fact> Public Sub J57_FindWhereUserIsLoggedOn()
        Check(PrimaryStrings.Text029, "OU=Workstations,OU=Company", Function(t) t.TypeIsThreadedAndCurrentUser, Function(f) f.FormFindCurrentUser)
    End Sub
    <Fact> Public Sub J58_CurrentUsersOfComputers()
        Check(PrimaryStrings.Text030, "OU=Workstations,OU=Company", Function(t) t.TypeIsThreadedAndCurUsers, Function(f) f.FormCurrentUsers)
    End Sub
    <Fact> Public Sub J59_ScanForLocalGroup()
        Check(PrimaryStrings.Text037, "OU=Workstations,OU=Company", Function(t) t.IsScanLocal, Function(f) f.FormFilterRemote)
    End Sub
    <Fact> Public Sub J60_ScanForService()
        Check(PrimaryStrings.Text151, "OU=Workstations,OU=Company", Function(t) t.IsScanWmi, Function(f) f.FormScanRemote)
    End Sub
    <Fact> Public Sub J61_SetLocalAdministratorPassword()
        Check(PrimaryStrings.Text153, "OU=Workstations,OU=Company", Function(t) t.IsRemoteCreds, Function(f) f.FormRemoteCreds)
    End Sub
    ''' <summary>A profile is created in the selected container.</summary>
    <Fact> Public Sub J77_CreateProfileWindow()
        Check(PrimaryStrings.Text130, "OU=Groups,OU=Company", Function(t) t.TypeIsProfileAndCreate, Function(f) f.FormProfile)
    End Sub

    <Fact> Public Sub J69_CreateMailboxWindow()
        Check(PrimaryStrings.Text099, UserRdns, Function(t) t.TypeIsExchangeAndCreateFromMenu, Function(f) f.FormExchange)
    End Sub

    <Fact> Public Sub J45_ShareSubfoldersWindow()
        Check(PrimaryStrings.Text348, "CN=WS001,OU=Workstations,OU=Company", Function(t) t.TypeIsFileSystemAndSharingShareSubs, Function(f) f.FormShareProps)
    End Sub
    <Fact> Public Sub J46_ChangeHomeShareOfManyUsers()
        Check(PrimaryStrings.Text346, "OU=Staff,OU=Company", Function(t) t.TypeIsFileSystemAndSharingChangeMultipleHomeShare, Function(f) f.FormShareProps)
    End Sub
    <Fact> Public Sub J70_DeleteMailboxAsksFirst()
        Check(PrimaryStrings.Text100, UserRdns, Function(t) t.TypeIsExchangeAndDeleteFromMenu AndAlso Not t.IsAdCreate, Function(f) f.InheritedItem)
    End Sub
    <Fact> Public Sub J71_CreateDynamicDistributionList()
        Check(PrimaryStrings.Text081, "OU=Company", Function(t) t.TypeIsPropertiesAdAndCreateDynamicDisList AndAlso t.IsAdCreate, Function(f) f.FormPropertiesAD)
    End Sub

    <Fact> Public Sub J41_FolderPermissionsWindow()
        Dim dir As IO.DirectoryInfo = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "apptests-acl"))
        ListCaches.Cache3.Clear()
        ListCaches.Cache3.Add(New myListViewItem(dir))
        Try
            Dim f As New FormSecond(WindowTests.Tool)
            f.BuildForm(PrimaryStrings.Text164)
            Assert.True(f.FormType.TypeIsFsSecAndChange)
            Assert.NotNull(f.FormFsSecurity)
            Done(f)
        Finally
            ListCaches.Cache3.Clear()
            dir.Delete()
        End Try
    End Sub

    ''' <summary>A new local user is asked for on the computer of the window it is opened from.</summary>
    <Fact> Public Sub J49_CreateLocalUserWindow()
        Dim f = OpenFromProperties(PrimaryStrings.Text072, "CN=WS001,OU=Workstations,OU=Company")
        Assert.True(f.FormType.TypeIsPropertiesSamAndCreateLocalUser AndAlso f.FormType.IsSamCreate)
        Assert.NotNull(f.FormPropertiesSAM)
        Assert.Contains("WS001", f.Text, StringComparison.OrdinalIgnoreCase)
        DoneWithProperties(f)
    End Sub

    ''' <summary>The service of a computer that does not answer is not opened: the window closes.</summary>
    <Fact> Public Sub J74_ChangeServiceOfUnreachableComputerCloses()
        Dim f = OpenOn(PrimaryStrings.Text321, "CN=WS001,OU=Workstations,OU=Company")
        Assert.True(f.FormType.TypeIsStartAndChangeRCPService)
        Assert.Null(f.FormRemoteDesktopProps)
        Assert.True(f.IsDisposed OrElse Not f.Visible)
        Done(f)
    End Sub

End Class

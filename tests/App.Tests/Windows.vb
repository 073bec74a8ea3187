Imports System.Windows.Forms
Imports AducPlus
Imports Localization

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Window dispatch as the program joins it: the tool window is built from its key, and every other
''' window is opened from it the way MenuRedirect.LoadTheForm does, New FormSecond(asking).BuildForm(key).
''' Each test checks the kind the key gives and the controller its BuildForm handler creates.
''' </summary>
Public Class WindowTests
    Inherits ProgramTest

    Private Shared mTool As FormSecond

    ''' <summary>The Aduc tool window, built once as the start of the program builds it (J01).</summary>
    Friend Shared ReadOnly Property Tool As FormSecond
        Get
            If mTool Is Nothing Then
                CacheOwnObjects()
                mTool = New FormSecond()
                ' On the first start the terms of use come up: the user ticks the box and agrees.
                Dialogs.Answering(AddressOf AgreeToTerms, Sub() mTool.BuildForm(Software.FormCodes.nCODE_ADSI_FORM))
            End If
            Return mTool
        End Get
    End Property

    ''' <summary>
    ''' Leaves the logged-on user's and this computer's paths in MustHave as its own lookup would:
    ''' that lookup's filters are hidden texts, so the seeded objects are found by account name.
    ''' </summary>
    Private Shared Sub CacheOwnObjects()
        Dim m As MustHave = Helpers.MustHaveHelper
        Dim root As New DirectoryServices.DirectoryEntry(m.UserRootLdapDom)
        For Each p As String() In {New String() {"strUserAdsPath", m.User}, New String() {"strComputerAdsPath", m.Computer & "$"}}
            Dim found = New DirectoryServices.DirectorySearcher(root, "(sAMAccountName=" & p(1) & ")").FindOne()
            GetType(MustHave).GetField(p(0), Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(m, found.Path)
        Next
    End Sub

    ''' <summary>Agrees to the terms of use; any other window at start is closed as its close box does.</summary>
    Private Shared Sub AgreeToTerms(ByVal f As Form)
        Dim terms As FormSecond = TryCast(f, FormSecond)
        If terms Is Nothing OrElse Not terms.FormType.TypeIsNoShowAndTerms Then Dialogs.Dismiss(f) : Exit Sub
        terms.myCheckBox1.Checked = True
        terms.myButton1.PerformClick()
    End Sub

    Private Shared Function Open(ByVal sKey As String) As FormSecond
        Dim f As New FormSecond(Tool)
        f.BuildForm(sKey)
        Return f
    End Function

    ''' <summary>
    ''' The tool window is built as the start builds it: its root is the domain, and its tree and
    ''' list hold the domain's containers.
    ''' </summary>
    <Fact>
    Public Sub J01_ToolWindowIsBuiltAsTheTool()
        Assert.True(Tool.FormType.TypeIsToolAduc)
        Dim root As myTreeNode = Tool.myTreeView1.RootNode
        Assert.Equal(Environment.GetEnvironmentVariable("ADSTUB_DOMAIN"), root.Text, ignoreCase:=True)
        Assert.Contains(root.Nodes.Cast(Of TreeNode)(), Function(n) n.Text = "Company")
        Assert.Contains(Tool.myListView1.Items.Cast(Of myListViewItem)(), Function(i) i.AdsPath.Contains("OU=Company," & DirectoryTests.Base))
    End Sub

    <Fact>
    Public Sub J02_ConnectToDomainOpensConnectDialog()
        Dim f = Open(PrimaryStrings.Text091)
        Assert.True(f.FormType.TypeIsEnterAndConToDomain)
        Assert.NotNull(f.FormConnect)
        Done(f)
    End Sub

    ''' <summary>A column checked in the column window is saved to this computer's registry (Save > Selection to registry).</summary>
    <Fact>
    Public Sub J04_SelectionIsSavedToTheRegistry()
        Dim f = Open(PrimaryStrings.Text195)
        Dim col As myTreeNode = f.myTreeView1.RootNode.Nodes.Cast(Of myTreeNode)().First(Function(n) n.PropData.IsRootNode).Nodes.Cast(Of myTreeNode)().First(Function(n) Not n.Checked)
        col.Checked = True
        Call New MenuRedirect(f).TextFunctions(MenuText.strFrMenuSelectionToRegistryforApplicationStartup)
        Done(f)
        Dim saved As String = Reg.GetSubkeyValue(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, ControlNames.RegistryKeyPath, ControlNames.ColumnsValueName, False)
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ControlNames.RegistryKeyPath, True)?.DeleteValue(ControlNames.ColumnsValueName, False)
        Assert.Contains(col.PropData.PropName, saved)
    End Sub

    ''' <summary>A checked column whose name is part of an earlier checked column's name is saved as well.</summary>
    <Fact>
    Public Sub J04_ColumnNamedInsideAnEarlierColumnIsSaved()
        Dim f = Open(PrimaryStrings.Text195)
        Dim cols As List(Of myTreeNode) = f.myTreeView1.RootNode.Nodes.Cast(Of myTreeNode)().Where(Function(n) n.PropData.IsRootNode).SelectMany(Function(n) n.Nodes.Cast(Of myTreeNode)()).ToList()
        Dim pair = (From o In cols, c In cols Where cols.IndexOf(o) < cols.IndexOf(c) AndAlso o.PropData.PropName <> c.PropData.PropName AndAlso o.PropData.PropName.Contains(c.PropData.PropName)).First()
        Dim outer As myTreeNode = pair.o
        Dim inner As myTreeNode = pair.c
        outer.Checked = True
        inner.Checked = True
        Call New MenuRedirect(f).TextFunctions(MenuText.strFrMenuSelectionToRegistryforApplicationStartup)
        Done(f)
        Dim saved As String = Reg.GetSubkeyValue(Helpers.MustHaveHelper.Computer, UiControls.RegistryRoot, ControlNames.RegistryKeyPath, ControlNames.ColumnsValueName, False)
        Microsoft.Win32.Registry.CurrentUser.OpenSubKey(ControlNames.RegistryKeyPath, True)?.DeleteValue(ControlNames.ColumnsValueName, False)
        Assert.Contains(outer.PropData.PropName, saved.Split(Separators.ColumnSeparator(0)))
        Assert.Contains(inner.PropData.PropName, saved.Split(Separators.ColumnSeparator(0)))
    End Sub

    <Fact>
    Public Sub J05_FindButtonOpensSearch()
        Dim f = Open(PrimaryStrings.Text296)
        Assert.True(f.FormType.TypeIsSearchAdAndToolstrip)
        Assert.True(f.FormType.IsSearchAd)
        Assert.NotNull(f.FormAdSearch)
        Done(f)
    End Sub

    <Fact>
    Public Sub J23_CompareEffectiveMembersOpensCompare()
        Dim f = Open(PrimaryStrings.Text320)
        Assert.True(f.FormType.TypeIsCompareAndEffMembers)
        Assert.NotNull(f.FormCompare)
        Done(f)
    End Sub

    <Fact>
    Public Sub J24_DrawMembershipsAsksTheObject()
        Dim f = Open(PrimaryStrings.Text310)
        Assert.True(f.FormType.IsEnterAndDraw)
        Assert.NotNull(f.FormEnterDraw)
        Done(f)
    End Sub

    <Fact>
    Public Sub J43_RemoteFileSystemAsksTheComputer()
        Dim f = Open(PrimaryStrings.Text086)
        Assert.True(f.FormType.TypeIsEnterAndConnectToRemoteFileSystem)
        Assert.NotNull(f.FormConnect)
        Done(f)
    End Sub

    <Fact>
    Public Sub J48_RemoteUsersAndGroupsAsksTheComputer()
        Dim f = Open(PrimaryStrings.Text187)
        Assert.True(f.FormType.TypeIsEnterAndusersandgroups)
        Assert.NotNull(f.FormConnect)
        Done(f)
    End Sub

    ''' <summary>
    ''' This machine's computer, entered by name for its services: it passes the computer checks
    ''' (a computer, enabled, with an operating system, answering a ping) and the job stops only
    ''' where it connects to the computer's WMI, which Mono does not provide.
    ''' </summary>
    <Fact>
    Public Sub J50_ServicesOfThisComputerReachItsWmi()
        Dim f = Open(PrimaryStrings.Text184)
        f.myTextbox1.Text = Helpers.MustHaveHelper.Computer
        ListCaches.Cache9.Clear()
        f.myButton1.PerformClick()
        Done(f)
        Assert.Equal({InterfaceStrings.strFrInterfaceUnabletoconnecttoWMI}, ListCaches.Cache9.Cast(Of Object)().Select(Function(m) m.ToString()))
    End Sub

    <Fact>
    Public Sub J51_ProcessesAsksTheComputer()
        Dim f = Open(PrimaryStrings.Text185)
        Assert.True(f.FormType.TypeIsEnterAndWin32_Process)
        Assert.NotNull(f.FormConnect)
        Done(f)
    End Sub

    <Fact>
    Public Sub J52_UsersAndPrintersAsksTheComputer()
        Dim f = Open(PrimaryStrings.Text143)
        Assert.True(f.FormType.TypeIsEnterAndPrinters)
        Assert.NotNull(f.FormConnect)
        Done(f)
    End Sub

    <Fact>
    Public Sub J53_AddPrinterToUserAsksTheComputer()
        Dim f = Open(PrimaryStrings.Text139)
        Assert.True(f.FormType.TypeIsEnterAndPrintersAddOnly)
        Assert.NotNull(f.FormConnect)
        Done(f)
    End Sub

    <Fact>
    Public Sub J62_WmiCredentialsWindow()
        Dim f = Open(PrimaryStrings.Text094)
        Assert.True(f.FormType.TypeIsEnterAndWmiCreds)
        Assert.NotNull(f.FormWmiCreds)
        Done(f)
    End Sub

    <Fact>
    Public Sub J64_EventViewerWindow()
        Dim f = Open(PrimaryStrings.Text167)
        Assert.True(f.FormType.TypeIsEventviewerAndAll)
        Assert.NotNull(f.FormEventViewer)
        Done(f)
    End Sub

    <Fact>
    Public Sub J66_MergeOfThisComputerReachesItsWmi()
        ' Merging this machine's log into WS001's: both computers pass the checks, and the merge
        ' stops where it connects to the source computer's WMI.
        Dim m = Open(PrimaryStrings.Text170)
        m.myTextbox1.Text = Helpers.MustHaveHelper.Computer
        m.myTextbox2.Text = "WS001"
        ListCaches.Cache9.Clear()
        m.myButton3.PerformClick()
        Done(m)
        Assert.Equal({InterfaceStrings.strFrInterfaceUnabletoconnecttoWMI}, ListCaches.Cache9.Cast(Of Object)().Select(Function(x) x.ToString()))
    End Sub

    <Fact>
    Public Sub J72_RemoteDesktopStartWindow()
        Dim f = Open(PrimaryStrings.Text317)
        Assert.True(f.FormType.TypeIsStartAndRemoteDesktop)
        Assert.NotNull(f.FormRemoteDesktopStart)
        Done(f)
    End Sub

    <Fact>
    Public Sub J73_DistributeServicesWindow()
        Dim f = Open(PrimaryStrings.Text328)
        Assert.True(f.FormType.TypeIsRemoteDesktopAndDistributeServices)
        Assert.NotNull(f.FormRemoteDesktopDistribute)
        Done(f)
    End Sub

    <Fact>
    Public Sub J76_SettingsWindow()
        Dim f = Open(PrimaryStrings.Text166)
        Assert.True(f.FormType.TypeIsSettingsAndSettings)
        Assert.NotNull(f.FormSettings)
        Done(f)
    End Sub

    <Fact>
    Public Sub J78_LicenceWindow()
        Dim f = Open(PrimaryStrings.Text133)
        Assert.True(f.FormType.TypeIsLicenseAndEnter)
        Assert.NotNull(f.FormLicense)
        Done(f)
    End Sub

    ''' <summary>Without the online tutorial file the offline notice is given and no tutorial tree is shown.</summary>
    <Fact>
    Public Sub J80_TutorialsWithoutTheOnlineFileGiveTheNotice()
        ListCaches.Cache9.Clear()
        Dim f = Open(PrimaryStrings.Text107)
        Assert.True(f.FormType.TypeIsTutorialAndOpenTutorial)
        Assert.NotNull(f.FormTutorial)
        Assert.Contains(InterfaceStrings.strFrInterfaceOurwebsiteiscurrentlyofflineSorryfortheinconvenience, ListCaches.Cache9.Cast(Of Object)().Select(Function(m) m.ToString()))
        Assert.Equal(0, f.myTreeView1.Nodes.Count)
        Done(f)
    End Sub

    <Fact>
    Public Sub J82_CheckForUpdateWindow()
        Dim f = Open(PrimaryStrings.Text200)
        Assert.True(f.FormType.TypeIsCheckForUpdateAndCheck)
        Assert.NotNull(f.FormCheckforUpdate)
        Assert.True(f.Visible)
        Done(f)
    End Sub

    ''' <summary>A key that names no window gives a window of no kind: no handler runs.</summary>
    <Fact>
    Public Sub UnknownKeyBuildsNoController()
        Dim t As New BuildType("no such window")
        Assert.False(t.IsTool)
        Assert.False(t.IsSearchAd)
        Assert.False(t.TypeIsSettingsAndSettings)
        Dim e As New BuildType(Nothing)
        Assert.False(e.IsTool)
    End Sub

End Class

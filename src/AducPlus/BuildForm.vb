' Builds a secondary window for one requested dialog kind by turning the window's kind flags into
' a layout fill, a screen object and display steps. The constructor caches the window's FormType,
' and Load dispatches on it: tool kinds run the tool handlers and stop, while every other kind
' walks two long handler lists. In those lists each handler checks its own flag and returns at
' once on a mismatch. A matching handler usually calls a Fill method on the window, stores a new
' screen object on it, loads that object, and then shows or closes the window. Many handlers rely
' on state already on the window, such as AskingForm, InheritedItem or a screen object left by an
' earlier load, and a shared helper disables and greys the asking form for modal-style kinds.
Namespace AducPlus
''' <summary>
''' Fills a FormSecond for one requested dialog kind. It creates the matching screen object on that
''' window and, in most cases, shows it. The class keeps only the window and the kind it was asked
''' for; everything else lives on the window.
''' </summary>
Public Class BuildForm
#Region "    Construct and var     "
    ''' <summary>
    ''' Handlers reach the asking form, the inherited item and any screen objects from earlier loads
    ''' through this window. What is already set on it before Load runs therefore decides whether
    ''' handlers that reuse those objects can succeed.
    ''' </summary>
    Public Form As FormSecond
    ''' <summary>
    ''' Dispatch flags for the whole build. Every handler tests this cached copy except
    ''' EnterAndDrawBoxMember, which reads Form.FormType directly. The same value is also handed to
    ''' the data grids that the exchange handlers create.
    ''' </summary>
    Public FormType As BuildType

    ''' <summary>
    ''' FormType is read once here. Later changes to sForm.FormType are not seen by the handlers
    ''' that use this cached copy.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond)
        ' The window is held by reference, so everything the handlers assign to Form lands on the
        ' same window object that the caller passed in and still holds.
        Form = sForm
        FormType = sForm.FormType
    End Sub

#End Region
#Region "    Build form     "
    ''' <summary>
    ''' Builds the window for whichever kind FormType names. Tool kinds stop after the tool
    ''' handlers; all others run through both handler lists. Every handler tests its own flag and
    ''' exits at once when it does not match. List order only matters if one FormType sets more than
    ''' one of these flags.
    ''' </summary>
    Public Sub Load()
        ' A tool kind never reaches LoadAd or LoadForRunFromGroup, because IsHasEndedQuickFix
        ' returns True for it. For example, a window whose kind is a tool with TypeIsToolAduc set
        ' is filled by ToolAduc, and Load returns straight after.
        If IsHasEndedQuickFix() Then Exit Sub
        ' Non-tool kinds run the LoadAd list first and LoadForRunFromGroup second. A kind whose
        ' flags match a handler in each list is built by both, in that order, on the same window.
        LoadAd()
        LoadForRunFromGroup()
    End Sub
    ''' <summary>
    ''' Returns True only for tool kinds, after every tool handler has had its chance to run. Exit
    ''' Function in a Boolean function returns the default False, so non-tool kinds fall through to
    ''' the other handlers in Load.
    ''' </summary>
    Private Function IsHasEndedQuickFix() As Boolean
        If Not FormType.IsTool Then Exit Function
        ' Seven tool handlers follow and each returns on its own flag, so which one builds the
        ' window depends on which tool flag is set. ToolTreeview answers to TypeIsToolAdBulk
        ' rather than to a flag named after its method.
        ToolAduc()
        ToolGetAcls()
        ToolTreeview()
        ToolCurrentUser()
        ToolScan()
        ToolHelpDesk()
        ToolPrint()
        ' This is reached even when none of the seven tool flags matched. A tool kind with no
        ' matching flag therefore still skips both other lists, and the window is left with no
        ' layout from this class.
        Return True
    End Function
    ''' <summary>
    ''' Search, list, create, shutdown, computer info, scan, credential, replace and filter windows.
    ''' Several filter handlers here accept two flags, a plain one and a scan one, and open the same
    ''' screen for either.
    ''' </summary>
    Private Sub LoadAd()
        ' SearchAd and ListAll are the only handlers in this list that do not call Show; every
        ' other handler in it shows the window once the screen object is in place.
        SearchAd()
        ListAll()
        AdCreate()
        SamCreate()
        Shut()
        ComputerInfo()
        Scan()
        RemoteCreds()
        FindAndReplace()
        EnaDisFromScan()
        FilterOnObsolete()
        Disabled()
        All()
        CrissCross()
        Empty()
        LastLogon()
        EnterAndDraw()
        DrawAndmemberships()
    End Sub
    ''' <summary>
    ''' Handlers in this list that reuse a screen object, for example EnterAndAddPrinter with
    ''' FormUsersAndPrinters or the security edit kinds with FormAdSecurity, do not create it. For
    ''' those kinds the object must already be on the window when Load runs.
    ''' </summary>
    Private Sub LoadForRunFromGroup()
        FolderAndObsoleteHomes()
        FolderAndObsoleteProfiles()
        FolderAndHomeDirectory()
        FolderAndProfilePath()
        SchemaAndAllAttributes()
        SchemaAndAllClasses()
        SchemaAndAllExtendedRights()
        CheckForUpdateAndCheck()
        FilterAndExtendfilter()
        SecurityAndChange()
        SecurityAndChangeFromMenu()
        SecurityAndEditRight()
        SecurityAndAddRight()
        SecurityAndCopyObjectToObject()
        SecurityAndCopyRuleToObject()
        FsSecAndChange()
        FsSecAndEditRight()
        FsSecAndAddRight()
        FsSecAndCopyObjectToObject()
        FsSecAndCopyRuleToObject()
        ProfileAndConvert()
        ProfileAndCreate()
        ProfileAndProps()
        HelpAndOpenHelp()
        HelpAndEdit()
        HelpAndAdd()
        ExchangeAndOpenExchange()
        ExchangeAndOpenFromMenu()
        ExchangeAndCreate()
        ExchangeAndCreateFromMenu()
        ExchangeAndLdapAndExchangeFilter()
        ExchangeAndCondition()
        ExchangeAndPreview()
        ExchangeAndDeliveryRestrictions()
        ExchangeAndDeliveryOptions()
        ExchangeAndStorageLimits()
        ExchangeAndDelete()
        ExchangeAndDeleteFromMenu()
        ExchangeAndCustomAttributes()
        ExchangeAndIlsSettings()
        ExchangeAndNew()
        ExchangeAndNewContact()
        ExchangeAndCreateNew()
        ExchangeAndCreateNewContact()
        ExchangeAndEdit()
        ExchangeAndModify()
        AboutAndMe()
        LicenseAndBuy()
        LicenseAndTerms()
        LicenseAndJoin()
        LicenseAndEnter()
        LicenseAndShowAll()
        LicenseAndReminder()
        AskAndMessagebox()
        AskAndOutputboxMessage()
        AskAndObsoleteWarning()
        AskAndClearInheritance()
        AskAndIncreaseEventLog()
        AskAndIsFilled()
        AskAndAskRules()
        AskAndCopyData()
        AskAndReg()
        AskAndProhibit()
        AskAndMessageLength()
        AskAndInstallPrinter()
        AskAndMultipleFound()
        AskAndTooManyFound()
        AskAndTutorial()
        AskAndNodeToNode()
        OutputboxAndCopy()
        OutputBoxAndTestRun()
        LoadAndListview()
        LoadAndFrLitemsToBulk()
        BulkAndFillColumn()
        BulkAndFillEmptyCells()
        BulkAndReplaceColumn()
        BulkAndPrefixColumn()
        BulkAndSuffixColumn()
        BulkImportAndUserFromFile()
        BulkModifyAndUserFromFile()
        BulkImportAndGroupFromFile()
        BulkModifyAndGroupFromFile()
        BulkModifyAndComputerFromFile()
        BulkImportAndComputerFromFile()
        BulkImportAndContactFromFile()
        BulkModifyAndContactFromFile()
        BulkImportAndOUFromFile()
        BulkModifyAndOUFromFile()
        BulkModifyAndUserObject()
        BulkModifyAndUserObjects()
        BulkModifyAndGroupObject()
        BulkModifyAndGroupObjects()
        BulkModifyAndComputerObject()
        BulkModifyAndComputerObjects()
        BulkModifyAndContactObject()
        BulkModifyAndContactObjects()
        BulkModifyAndOUObject()
        BulkModifyAndOUObjects()
        NoShowAndTerms()
        NoShowAndListRollBack()
        NoShowAndAdFound()
        NoShowAndDelFound()
        NoShowAndPickPath()
        GroupConvertAndConvert()
        EventviewerAndAll()
        EventViewerAndFindInEvent()
        EventViewerAndMerge()
        EventViewerAndClear()
        EventViewerAndDelete()
        EventViewerAndFind()
        EventViewerAndOpenEvent()
        EventViewerAndRollbackFromOutputBox()
        EventViewerAndRollbackFromButton()
        EventViewerAndUndoRollbackFromButton()
        EventViewerAndEventCopy()
        EnterAndDeleteObject()
        EnterAndDropOnNode()
        EnterAndDropOnLitem()
        EnterAndAdMove()
        EnterAndAddPrinterDirect()
        EnterAndAddPrinter()
        ProfileAndCreateFromTreeview()
        EnterAndChangeUNC()
        EnterAndFindPathToExe()
        EnterAndFindInCommandLine()
        FileSystemAndSharingShareSubs()
        AttributeAndSet()
        EnterAndPushProcess()
        EnterAndConnectToRemoteFileSystem()
        EnterAndusersandgroups()
        EnterAndPrinters()
        EnterAndPrintersAddOnly()
        EnterAndWin32_Service()
        EnterAndWin32_BaseService()
        EnterAndWin32_Process()
        EnterAndConToDomain()
        EnterAndChangeLog()
        EnterAndDeleteService()
        EnterAndAddProcess()
        EnterAndChangeCommandLine()
        EnterAndPassword()
        EnterAndWmiCreds()
        WriteProcessToReg()
        EnterAndDrawBoxMemberOf()
        EnterAndDrawBoxMember()
        EnterAndAddObjects()
        EnterAndMakeMem()
        EnterAndFindInAcls()
        EnterAndFindInDraw()
        EnterAndAddMem()
        EnterAndSameMemOf()
        EnterAndOtherMemOf()
        EnterAndGroupAddOther()
        EnterAndOtherAddGroup()
        EnterAndListviewToBitmap()
        EnterAndTreeviewToBitmap()
        EnterAndDrawboxToBitmap()
        GetFsAclsAndAclFileSystem()
        LoadGetFsAclsAndLoadAclFileSystem()
        GetAdAclsAndAclactivedirectory()
        LoadGetAdAclsAndLoadAclactivedirectory()
        RemoteAndUsersandGroups()
        RemoteAndUsersAndGroupsFromMenu()
        RemoteAndProcessHistory()
        RemoteAndWin32_Service()
        RemoteAndWin32_BaseService()
        RemoteAndWin32_Process()
        ColumnsAndAddColumns()
        ColumnsAndFindAdColumn()
        MembershipADAndMember()
        MembershipADAndMemberOf()
        MembershipSamAndMembers()
        MembershipSamAndGroups()
        PropertiesAdAndProps()
        PropertiesAdAndRename()
        PropertiesAdAndDelObject()
        SamAndProps()
        PropertiesSamAndRename()
        PropertiesWMIAndWin32_Service()
        PropertiesWMIAndWin32_BaseService()
        TwoListsAndPrintersAddOnly()
        TwoListsAndPrinters()
        CopyToAndCopyToComputer()
        SettingsAndSettings()
        SidHistoryAndSidHistory()
        AccessTokenAndAccessTokenRoot()
        PickAndEntryPoint()
        PickAndBaseDN()
        TutorialAndOpenTutorial()
        TutorialAndEdit()
        TutorialAndAdd()
        CurUserAndLog()
        NewWindowAndFromItems()
        NewWindowAndFromMenuBalk()
        DialogAndSDependencies()
        ThreadedAndCurrentUser()
        ThreadedAndCurUsers()
        ThreadedAndMakeLocalUserMember()
        ThreadedAndChangePasswordFromScan()
        ThreadedAndRemoveLocalUserFromGroup()
        ThreadedAndAddToLocalGroup()
        ThreadedAndRemoveFromLocalGroup()
        ThreadedAndDeleteFromScan()
        ThreadedAndSendDesktopMessage()
        PropertiesAndLine()
        RemoteAndRemoteDesktop()
        StartAndControlDesktop()
        CompareAndEffMembers()
        StartAndRemoteDesktop()
        ServicesAndRemoteDesktopInstall()
        ObsoleteAndSelect()
        AskAndSubnet()
        ServicesAndChangeRCPService()
        ServicesAndRemoteDesktopPorts()
        ServicesAndRemoteDesktopIcon()
        RemoteDesktopAndDistributeServices()
        RemoteDesktopAndChangeServices()
        ServicesAndRemoteDesktopDistribute()
        RemoveSericesRemoteDesktop()
        RemoteDesktopAndUploadFiles()
        RemoteDesktopConfirmUpload()
        RemoteDesktopConfirmDownload()
        RemoteDesktopAndFileWindow()
        FileSystemAndSharingSharePermissions()
        FileSystemAndSharingChangeSharePermissions()
        FileSystemAndSharingDelSubs()
        AskAndDeleteShare()
        FileSystemAndSharingChangeMultipleHomeShare()
        FileSystemAndSharingChangeMultipleProfileShare()
        FileSystemAndSharingListHomeProps()
        FileSystemAndSharingListProfileProps()
        FileSystemAndSharingListHomePropsMenu()
        FileSystemAndSharingListProfilePropsMenu()
        FileSystemAndSharingShareDir()
        FileSystemAndSharingShareDirHome()
        FileSystemAndSharingShareDirProfile()
    End Sub
#End Region
#Region "    Tool       "
    ''' <summary>
    ''' FillToolAduc is the layout used by this tool alone. The five tool handlers after ToolGetAcls
    ''' all fill with FillToolTreeview instead.
    ''' </summary>
    Private Sub ToolAduc()
        If Not FormType.TypeIsToolAduc Then Exit Sub

        Form.FillToolAduc()

        ' Each tool gets a fresh FormRoot. IsCanRun is set True and IsHasRun False after loading,
        ' so the tool starts as ready and not yet run.
        Form.FormRoot = New FormRoot(Form)
        ' FormRoot is stored on the window before its Load runs, so code reached during loading
        ' that reads Form.FormRoot finds the new object rather than a previous one.
        Form.FormRoot.Load()
        Form.IsCanRun = True
        Form.IsHasRun = False
    End Sub
    Private Sub ToolGetAcls()
        If Not FormType.TypeIsToolGetAcls Then Exit Sub

        Form.FillToolGetAcls()

        ' FormConnect is created before FormRoot, and the run flags are left untouched, unlike the
        ' other tool handlers.
        Form.FormConnect = New FormConnect(Form)
        Form.FormRoot = New FormRoot(Form)
        ' Because IsCanRun and IsHasRun are not touched here, they keep whatever values the window
        ' had before this handler ran.
        Form.FormRoot.Load()
    End Sub
    Private Sub ToolTreeview()
        ' The flag tested here is TypeIsToolAdBulk, even though the layout used is the tree view
        ' tool layout.
        If Not FormType.TypeIsToolAdBulk Then Exit Sub

        Form.FillToolTreeview()

        Form.FormRoot = New FormRoot(Form)
        Form.FormRoot.Load()
        Form.IsCanRun = True
        Form.IsHasRun = False
    End Sub
    Private Sub ToolCurrentUser()
        ' The current user, scan, help desk and print tool handlers from here on have the same
        ' body as ToolTreeview and differ only in the flag they test. A change to one of them
        ' should be checked against the others.
        If Not FormType.TypeIsToolCurrentUser Then Exit Sub

        Form.FillToolTreeview()

        Form.FormRoot = New FormRoot(Form)
        Form.FormRoot.Load()
        Form.IsCanRun = True
        Form.IsHasRun = False
    End Sub
    Private Sub ToolScan()
        If Not FormType.TypeIsToolScan Then Exit Sub

        Form.FillToolTreeview()

        Form.FormRoot = New FormRoot(Form)
        Form.FormRoot.Load()
        Form.IsCanRun = True
        Form.IsHasRun = False
    End Sub
    Private Sub ToolHelpDesk()
        If Not FormType.TypeIsToolHelpDesk Then Exit Sub

        Form.FillToolTreeview()

        Form.FormRoot = New FormRoot(Form)
        Form.FormRoot.Load()
        Form.IsCanRun = True
        Form.IsHasRun = False
    End Sub
    Private Sub ToolPrint()
        If Not FormType.TypeIsToolPrint Then Exit Sub

        Form.FillToolTreeview()

        Form.FormRoot = New FormRoot(Form)
        Form.FormRoot.Load()
        Form.IsCanRun = True
        Form.IsHasRun = False
    End Sub
#End Region
#Region "    SearchAd    "
    Private Sub SearchAd()
        If Not FormType.IsSearchAd Then Exit Sub

        ' Only the parent-disable step runs here, without the maximise, control box, border and
        ' restriction steps of DisAbleMotherGrayButVisible. Even that step does nothing unless the
        ' kind also carries IsDisAbleMother.
        DisAbleMother()
        Form.FillSearchAd()
        Form.FormAdSearch = New FormAdSearch(Form)
        ' No Show call follows, so showing the search window is left to LoadToForm or to whoever
        ' called Load.
        Form.FormAdSearch.LoadToForm()
    End Sub
    Private Sub ListAll()
        If Not FormType.IsListAll Then Exit Sub
        ' FillListAll is also used by the two NewWindow handlers, so the list layout is shared
        ' with them. Only this handler starts a worker thread on it.
        Form.FillListAll()
        Form.FormListAll = New FormListAll(Form)
        Form.FormListAll.LoadToForm()
        ' The worker thread starts only after LoadToForm has prepared the screen. The same order
        ' is kept for the service, process and event viewer handlers.
        Form.FormListAll.StartThread()
    End Sub
    Private Sub AdCreate()
        If Not FormType.IsAdCreate Then Exit Sub
        Form.FormPropertiesAD = New FormPropertiesAD(Form)
        ' The properties screen decides, before any layout is filled, whether this window stays
        ' open. On False the window closes and nothing further is built.
        If Not Form.FormPropertiesAD.StayInOnLoadCreate() Then Form.Close() : Exit Sub

        ' SamCreate builds the same create layout through FormPropertiesSAM. The two create
        ' handlers differ in which properties object runs the StayIn test.
        Form.FillCreate()
        Form.Widen()
        Form.Show()
    End Sub
    Private Sub Shut()
        If Not FormType.IsShut Then Exit Sub
        ' This is the common handler shape: fill the layout, store a new screen object on the
        ' window, load it, then show. Many handlers below follow it and differ only in which fill
        ' and which screen class they use.
        Form.FillShut()
        Form.FormComputerShut = New FormComputerShut(Form)
        Form.FormComputerShut.LoadToForm()
        Form.Show()
    End Sub
    Private Sub ComputerInfo()
        If Not FormType.IsComputerInfo Then Exit Sub
        Form.FillInfo()
        Form.FormComputerInfo = New FormComputerInfo(Form)
        Form.FormComputerInfo.LoadToForm()
        Form.Show()
    End Sub
    Private Sub Scan()
        If Not FormType.IsScan Then Exit Sub
        Form.FillScan()
        ' FormScanRemote is only constructed, with no load call, while FormFilterRemote is
        ' constructed and loaded. Both stay on the window after Load returns.
        Form.FormScanRemote = New FormScanRemote(Form)
        Form.FormFilterRemote = New FormFilterRemote(Form)
        Form.FormFilterRemote.LoadToForm()
        Form.Show()
    End Sub
    Private Sub RemoteCreds()
        If Not FormType.IsRemoteCreds Then Exit Sub
        ' The credential screen is created with no load call, so only its constructor runs before
        ' the window is shown.
        Form.FillAdmin()
        Form.FormRemoteCreds = New FormRemoteCreds(Form)
        Form.Show()
    End Sub
    Private Sub FindAndReplace()
        If Not FormType.IsFindAndReplace Then Exit Sub
        Form.FillReplace()
        Form.FormFindAndReplace = New FormFindAndReplace(Form)
        Form.Show()
    End Sub
    Private Sub EnaDisFromScan()
        If Not FormType.IsEnaDisFromScan Then Exit Sub
        ' The enable and disable kind uses FormLocalMultiple, the same screen class as the
        ' threaded local account handlers, each of which passes a different fill first.
        Form.FillEnableDisableObject()
        Form.FormLocalMultiple = New FormLocalMultiple(Form)
        Form.Show()
    End Sub
    Private Sub FilterOnObsolete()
        If Not FormType.IsFilterOnObsolete Then Exit Sub
        Form.FillObsolete()
        Form.FormFilterOnObsolete = New FormFilterOnObsolete(Form)
        ' The filter screens in this region are loaded with LoadForm rather than LoadToForm.
        Form.FormFilterOnObsolete.LoadForm()
        Form.Show()
    End Sub
    Private Sub LastLogon()
        ' Both the plain and the scan variant of this filter open the same screen. Disabled and
        ' All below accept both variants in the same way.
        If Not (FormType.IsLastLogon Or FormType.IsScanLastLogon) Then Exit Sub
        ' LastLogon sits after Disabled, All, CrissCross and Empty in LoadAd, so for a kind that
        ' matched more than one of these flags it would be the later builder.
        Form.FillLastLogon()
        Form.FormFilterAdLastLogons = New FormFilterAdLastLogons(Form)
        Form.FormFilterAdLastLogons.LoadForm()
        Form.Show()
    End Sub
    Private Sub Disabled()
        If Not (FormType.IsDisabled Or FormType.IsScanDisabled) Then Exit Sub
        ' Disabled uses FillAll, the same layout as All below. The two differ only in which filter
        ' screen class is stored and loaded.
        Form.FillAll()
        Form.FormFilterDisabled = New FormFilterDisabled(Form)
        Form.FormFilterDisabled.LoadForm()
        Form.Show()
    End Sub
    Private Sub Empty()
        ' Unlike the neighbouring filters, only the plain flag is accepted here. There is no scan
        ' variant for empty groups.
        If Not FormType.IsEmpty Then Exit Sub
        Form.FillEmptyGroups()
        Form.FormFilterAdEmptyGroups = New FormFilterAdEmptyGroups(Form)
        Form.FormFilterAdEmptyGroups.LoadForm()
        Form.Show()
    End Sub
    Private Sub All()
        If Not (FormType.IsAll Or FormType.IsScanAll) Then Exit Sub
        Form.FillAll()
        Form.FormFilterAdAll = New FormFilterAdAll(Form)
        Form.FormFilterAdAll.LoadForm()
        Form.Show()
    End Sub
    Private Sub CrissCross()
        If Not FormType.IsCrissCross Then Exit Sub
        ' The criss-cross filter accepts only its single flag and follows the fill, create,
        ' LoadForm, Show order of the other filters.
        Form.FillCrissCross()
        Form.FormFilterAdCrissCross = New FormFilterAdCrissCross(Form)
        Form.FormFilterAdCrissCross.LoadForm()
        Form.Show()
    End Sub
    Private Sub EnterAndDraw()
        If Not FormType.IsEnterAndDraw Then Exit Sub
        ' The parent is disabled before the layout is filled. SetButtonOk inside that call checks
        ' whatever InheritedItem the window already carries at this point.
        DisAbleMotherGrayButVisible()
        Form.FillDrawMemberships()
        Form.FormEnterDraw = New FormEnterDraw(Form)
        Form.Show()
        ' Refresh right after Show paints the window at once instead of on the next idle paint.
        ' The same pair ends many of the handlers below.
        Form.Refresh()
    End Sub
    Private Sub DrawAndmemberships()
        If Not FormType.IsDrawAndmemberships Then Exit Sub
        Form.FillDrawAndmemberships()
        Form.FormDrawAndMemberships = New FormDrawAndMemberships(Form)
        ' The draw screen uses LoadToForm and, unlike EnterAndDraw, does not disable the parent
        ' first.
        Form.FormDrawAndMemberships.LoadToForm()
        Form.Show()
    End Sub
#End Region
#Region "     Folder    "
    Private Sub FileSystemAndSharingListHomePropsMenu()
        If Not FormType.TypeIsFileSystemAndSharingListHomePropsMenu Then Exit Sub
        ' All four listing kinds funnel into ListFolderProps, which fills, loads and shows the
        ' same folder properties screen.
        ListFolderProps()
    End Sub
    Private Sub FileSystemAndSharingListProfilePropsMenu()
        If Not FormType.TypeIsFileSystemAndSharingListProfilePropsMenu Then Exit Sub
        ListFolderProps()
    End Sub
    Private Sub FileSystemAndSharingListHomeProps()
        If Not FormType.TypeIsFileSystemAndSharingListHomeProps Then Exit Sub
        ListFolderProps()
    End Sub
    Private Sub FileSystemAndSharingListProfileProps()
        If Not FormType.TypeIsFileSystemAndSharingListProfileProps Then Exit Sub
        ListFolderProps()
    End Sub
    Private Sub FileSystemAndSharingShareDir()
        If Not FormType.TypeIsFileSystemAndSharingShareDir Then Exit Sub
        ' The plain share kind gets FillShareDir. The home and profile variants below share
        ' FillShareDirHomeOrProf with the same FormShareFolder screen. None of the three calls
        ' Show.
        Form.FillShareDir()
        Form.FormShareFolder = New FormShareFolder(Form)
        Form.FormShareFolder.LoadToForm()
    End Sub
    Private Sub FileSystemAndSharingShareDirHome()
        If Not FormType.TypeIsFileSystemAndSharingShareDirHome Then Exit Sub
        Form.FillShareDirHomeOrProf()
        Form.FormShareFolder = New FormShareFolder(Form)
        Form.FormShareFolder.LoadToForm()
    End Sub
    Private Sub FileSystemAndSharingShareDirProfile()
        If Not FormType.TypeIsFileSystemAndSharingShareDirProfile Then Exit Sub
        Form.FillShareDirHomeOrProf()
        Form.FormShareFolder = New FormShareFolder(Form)
        Form.FormShareFolder.LoadToForm()
    End Sub
    Private Sub FileSystemAndSharingDelSubs()
        If Not FormType.TypeIsFileSystemAndSharingDelSubs Then Exit Sub
        ' Six share kinds route to DelShare regardless of their names: delete subs, change
        ' multiple home share, change multiple profile share, share subs, and the two share
        ' permission kinds.
        DelShare()
    End Sub
    Private Sub FileSystemAndSharingChangeMultipleHomeShare()
        If Not FormType.TypeIsFileSystemAndSharingChangeMultipleHomeShare Then Exit Sub
        DelShare()
    End Sub
    Private Sub FileSystemAndSharingChangeMultipleProfileShare()
        If Not FormType.TypeIsFileSystemAndSharingChangeMultipleProfileShare Then Exit Sub
        DelShare()
    End Sub
    Private Sub FileSystemAndSharingShareSubs()
        If Not FormType.TypeIsFileSystemAndSharingShareSubs Then Exit Sub
        DelShare()
    End Sub
    Private Sub FileSystemAndSharingChangeSharePermissions()
        If Not FormType.TypeIsFileSystemAndSharingChangeSharePermissions Then Exit Sub
        DelShare()
    End Sub
    Private Sub FileSystemAndSharingSharePermissions()
        If Not FormType.TypeIsFileSystemAndSharingSharePermissions Then Exit Sub
        DelShare()
    End Sub
    Private Sub AskAndDeleteShare()
        If Not FormType.TypeIsAskAndDeleteShare Then Exit Sub
        ' Only the layout is filled here. There is no screen object and no Show, as with the other
        ' ask handlers further down.
        Form.FillDeleteShare()
    End Sub

#End Region
#Region "     Remote Desktop    "

    Private Sub RemoteDesktopAndFileWindow()
        ' In this region only the upload, distribute, change and remove service handlers call
        ' Show. The rest leave showing to their screen object's load or to the caller of Load.
        If Not FormType.TypeIsRemoteDesktopAndFileWindow Then Exit Sub
        DisAbleMotherGrayButVisible()
        Form.FillRDPfileWindow()
        Form.FormRDPFileWindow = New FormRDPFileWindow(Form)
        Form.FormRDPFileWindow.LoadToForm()
    End Sub
    Private Sub RemoteDesktopConfirmUpload()
        If Not FormType.TypeIsRemoteDesktopConfirmUpload Then Exit Sub
        DisAbleMotherGrayButVisible()
        ' Upload and download confirmations share FillRDPExchangeFiles and differ only in the
        ' confirmation screen class they store and load.
        Form.FillRDPExchangeFiles()
        Form.FormRemoteDesktopConfirmUpload = New FormRemoteDesktopConfirmUpload(Form)
        Form.FormRemoteDesktopConfirmUpload.LoadForm()
    End Sub
    Private Sub RemoteDesktopConfirmDownload()
        If Not FormType.TypeIsRemoteDesktopConfirmDownload Then Exit Sub
        DisAbleMotherGrayButVisible()
        Form.FillRDPExchangeFiles()
        Form.FormRemoteDesktopConfirmDownload = New FormRemoteDesktopConfirmDownload(Form)
        Form.FormRemoteDesktopConfirmDownload.LoadForm()
    End Sub
    Private Sub RemoteDesktopAndUploadFiles()
        If Not FormType.TypeIsRemoteDesktopAndUploadFiles Then Exit Sub
        Form.FillRDPUploadFiles()
        Form.FormRemoteDesktopUploadFiles = New FormRemoteDesktopUploadFiles(Form)
        Form.FormRemoteDesktopUploadFiles.LoadToForm()
        Form.Show()
    End Sub
    Private Sub RemoteDesktopAndDistributeServices()
        If Not FormType.TypeIsRemoteDesktopAndDistributeServices Then Exit Sub
        ' The distribute, change and remove kinds all store a FormRemoteDesktopDistribute without
        ' a load call. Remove differs by filling with FillRDPRemove.
        Form.FillRDPDistribute()
        Form.FormRemoteDesktopDistribute = New FormRemoteDesktopDistribute(Form)
        Form.Show()
    End Sub
    Private Sub RemoteDesktopAndChangeServices()
        If Not FormType.TypeIsRemoteDesktopAndChangeServices Then Exit Sub
        Form.FillRDPDistribute()
        Form.FormRemoteDesktopDistribute = New FormRemoteDesktopDistribute(Form)
        Form.Show()
    End Sub
    Private Sub RemoveSericesRemoteDesktop()
        ' This handler is selected by TypeIsRemoteDesktopAndRemoveServices, although the method is
        ' named RemoveSericesRemoteDesktop.
        If Not FormType.TypeIsRemoteDesktopAndRemoveServices Then Exit Sub
        Form.FillRDPRemove()
        Form.FormRemoteDesktopDistribute = New FormRemoteDesktopDistribute(Form)
        Form.Show()
    End Sub
    Private Sub ServicesAndChangeRCPService()
        If Not FormType.TypeIsStartAndChangeRCPService Then Exit Sub
        ' This is the only RDP service variant that runs the checker. A Nothing checker leaves
        ' without closing; a False result closes the window before the parent is disabled.
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        ' In a single-line If, both Form.Close and Exit Sub belong to the Then part, so a True
        ' result runs neither and the handler carries on to disable the parent.
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        DisAbleMotherGrayButVisible()
        ' From here the body is the same as in the Distribute, Install, Icon and Ports handlers
        ' below. This handler is the one of them guarded by the checker.
        Form.FillRdpInstall()
        Form.FormRemoteDesktopProps = New FormRemoteDesktopProps(Form)
        Form.FormRemoteDesktopProps.LoadToForm()
    End Sub
    Private Sub ServicesAndRemoteDesktopDistribute()
        If Not FormType.TypeIsStartAndRemoteDesktopDistribute Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillRdpInstall()
        Form.FormRemoteDesktopProps = New FormRemoteDesktopProps(Form)
        Form.FormRemoteDesktopProps.LoadToForm()
    End Sub
    Private Sub ServicesAndRemoteDesktopInstall()
        If Not FormType.TypeIsStartAndRemoteDesktopInstall Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillRdpInstall()
        Form.FormRemoteDesktopProps = New FormRemoteDesktopProps(Form)
        Form.FormRemoteDesktopProps.LoadToForm()
    End Sub
    Private Sub ServicesAndRemoteDesktopIcon()
        If Not FormType.TypeIsStartAndRemoteDesktopIcon Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillRdpInstall()
        Form.FormRemoteDesktopProps = New FormRemoteDesktopProps(Form)
        Form.FormRemoteDesktopProps.LoadToForm()
    End Sub
    Private Sub ServicesAndRemoteDesktopPorts()
        If Not FormType.TypeIsStartAndRemoteDesktopPorts Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillRdpInstall()
        Form.FormRemoteDesktopProps = New FormRemoteDesktopProps(Form)
        Form.FormRemoteDesktopProps.LoadToForm()
    End Sub
    Private Sub StartAndRemoteDesktop()
        If Not FormType.TypeIsStartAndRemoteDesktop Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' Connect and control share FormRemoteDesktopStart and differ only in their fill,
        ' FillRdpConnect or FillRdpControl.
        Form.FillRdpConnect()
        Form.FormRemoteDesktopStart = New FormRemoteDesktopStart(Form)
        Form.FormRemoteDesktopStart.LoadToForm()
    End Sub
    Private Sub StartAndControlDesktop()
        If Not FormType.TypeIsStartAndControlDesktop Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillRdpControl()
        Form.FormRemoteDesktopStart = New FormRemoteDesktopStart(Form)
        Form.FormRemoteDesktopStart.LoadToForm()
    End Sub
    Private Sub CompareAndEffMembers()
        If Not FormType.TypeIsCompareAndEffMembers Then Exit Sub
        ' The compare screen is loaded without disabling the parent and without a Show call.
        Form.FillCompare()
        Form.FormCompare = New FormCompare(Form)
        Form.FormCompare.LoadToForm()
    End Sub
    Private Sub RemoteAndRemoteDesktop()
        If Not FormType.TypeIsRemoteAndRemoteDesktop Then Exit Sub
        Form.FillRemoteDesktop()
        Form.FormRemoteDesktop = New FormRemoteDesktop(Form)
        Form.FormRemoteDesktop.LoadToForm()
    End Sub
#End Region
#Region "     Clean    "
    Private Sub ObsoleteAndSelect()
        If Not FormType.TypeIsObsoleteAndSelect Then Exit Sub
        ' The parent is greyed before the selection layout is filled, so the restriction check
        ' inside sees the window's existing item.
        DisAbleMotherGrayButVisible()
        Form.FillObsoleteSelect()
        Form.FormFilterOnObsoleteSelect = New FormFilterOnObsoleteSelect(Form)
        Form.FormFilterOnObsoleteSelect.LoadForm()
    End Sub
#End Region
#Region "    Properties    "
    Private Sub PropertiesAndLine()
        If Not FormType.TypeIsPropertiesAndLine Then Exit Sub
        Form.FillPropertiesLine()
        Form.FormPropertiesLine = New FormPropertiesLine(Form)
        ' The properties line screen follows the common fill, create, load, show order.
        Form.FormPropertiesLine.LoadToForm()
        Form.Show()
    End Sub
#End Region
#Region "    Threaded    "
    Private Sub ThreadedAndSendDesktopMessage()
        If Not FormType.TypeIsThreadedAndSendDesktopMessage Then Exit Sub
        ' The threaded handlers build the entry window only. No thread is started here, unlike
        ' ListAll and the remote service and process handlers.
        Form.FillSendDesktopMessage()
        Form.FormSendDesktopMessage = New FormSendDesktopMessage(Form)
        Form.FormSendDesktopMessage.LoadToForm()
        Form.Show()
    End Sub
    Private Sub ThreadedAndCurrentUser()
        If Not FormType.TypeIsThreadedAndCurrentUser Then Exit Sub
        ' FormFindCurrentUser is constructed with no load call, so only its constructor runs
        ' before the window appears.
        Form.FillCurrentUser()
        Form.FormFindCurrentUser = New FormFindCurrentUser(Form)
        Form.Show()
    End Sub
    Private Sub ThreadedAndCurUsers()
        If Not FormType.TypeIsThreadedAndCurUsers Then Exit Sub
        Form.FillCurrentUsers()
        Form.FormCurrentUsers = New FormCurrentUsers(Form)
        Form.Show()
    End Sub
    Private Sub ThreadedAndMakeLocalUserMember()
        If Not FormType.TypeIsThreadedAndMakeLocalUserMember Then Exit Sub
        Form.FillMakeLocalUserMem()
        ' Six threaded handlers from here through ThreadedAndDeleteFromScan store a
        ' FormLocalMultiple without a load call, each after its own fill.
        Form.FormLocalMultiple = New FormLocalMultiple(Form)
        Form.Show()
    End Sub
    Private Sub ThreadedAndChangePasswordFromScan()
        If Not FormType.TypeIsThreadedAndChangePasswordFromScan Then Exit Sub
        Form.FillPasswordFromScan()
        Form.FormLocalMultiple = New FormLocalMultiple(Form)
        Form.Show()
    End Sub
    Private Sub ThreadedAndRemoveLocalUserFromGroup()
        If Not FormType.TypeIsThreadedAndRemoveLocalUserFromGroup Then Exit Sub
        Form.FillRemLocalUserFromGroup()
        Form.FormLocalMultiple = New FormLocalMultiple(Form)
        Form.Show()
    End Sub
    Private Sub ThreadedAndAddToLocalGroup()
        If Not FormType.TypeIsThreadedAndAddToLocalGroup Then Exit Sub
        Form.FillAddToLocalGroup()
        Form.FormLocalMultiple = New FormLocalMultiple(Form)
        Form.Show()
    End Sub
    Private Sub ThreadedAndRemoveFromLocalGroup()
        If Not FormType.TypeIsThreadedAndRemoveFromLocalGroup Then Exit Sub
        Form.FillRemoveFromLocalGroup()
        Form.FormLocalMultiple = New FormLocalMultiple(Form)
        Form.Show()
    End Sub
    Private Sub ThreadedAndDeleteFromScan()
        If Not FormType.TypeIsThreadedAndDeleteFromScan Then Exit Sub

        ' FillDeleteObject is shared with EnterAndDeleteObject, but that handler pairs it with
        ' FormDelete instead of FormLocalMultiple.
        Form.FillDeleteObject()
        Form.FormLocalMultiple = New FormLocalMultiple(Form)
        Form.Show()
    End Sub
#End Region
#Region "    Dialog    "
    Private Sub DialogAndSDependencies()
        If Not FormType.TypeIsDialogAndSDependencies Then Exit Sub
        ' The dependency layout is filled before the screen is built, and no Show follows.
        Form.FillWmiDependencies()
        ' The dependency screen gets the asking form's DoType, so AskingForm must be set for this
        ' kind.
        Form.FormDependencies = New FormDependencies(Form, Form.AskingForm.DoType)
        Form.FormDependencies.LoadToForm()
    End Sub
#End Region
#Region "    NewWindow     "
    Private Sub NewWindowAndFromItems()
        If Not FormType.TypeIsNewWindowAndFromItems Then Exit Sub
        ' Both new window kinds share FillListAll with ListAll but store a FormNewWindow and start
        ' no thread.
        Form.FillListAll()
        Form.FormNewWindow = New FormNewWindow(Form)
        Form.FormNewWindow.LoadToForm()
    End Sub
    Private Sub NewWindowAndFromMenuBalk()
        If Not FormType.TypeIsNewWindowAndFromMenuBalk Then Exit Sub
        Form.FillListAll()
        Form.FormNewWindow = New FormNewWindow(Form)
        Form.FormNewWindow.LoadToForm()
    End Sub
#End Region
#Region "    Current User    "
    Private Sub CurUserAndLog()
        If Not FormType.TypeIsCurUserAndLog Then Exit Sub
        Form.FillCurUserAndLog()
        ' FormFindCurrentUser is not created here, so it must already be set on this window before
        ' Load runs.
        Form.FormFindCurrentUser.LoadLog(Form)
    End Sub
#End Region
#Region "    Tutorial    "
    Private Sub TutorialAndOpenTutorial()
        If Not FormType.TypeIsTutorialAndOpenTutorial Then Exit Sub
        ' Opening the tutorial creates a new FormTutorial, whereas the edit kind below expects one
        ' to be on the window already.
        Form.FillTutorials()
        Form.FormTutorial = New FormTutorial(Form)
        Form.FormTutorial.LoadToForm()
    End Sub
    Private Sub TutorialAndEdit()
        If Not FormType.TypeIsTutorialAndEdit Then Exit Sub
        Form.FillTutorialNode()
        ' The checked list box is filled after the node layout, since FillCheckedListbox receives
        ' the whole window rather than a single control.
        Localization.Helpers.ToolsGeneralHelper.FillCheckedListbox(Form)
        ' FormTutorial must already be set on this window. The Add variant below fills the same
        ' node layout but loads no node.
        Form.FormTutorial.LoadNodeForm(Form)
        Form.Show()
    End Sub
    Private Sub TutorialAndAdd()
        If Not FormType.TypeIsTutorialAndAdd Then Exit Sub
        Form.FillTutorialNode()
        Localization.Helpers.ToolsGeneralHelper.FillCheckedListbox(Form)
        Form.Show()
    End Sub
#End Region
#Region "    Pick    "
    Private Sub PickAndEntryPoint()
        If Not FormType.TypeIsPickAndEntryPoint Then Exit Sub
        ' The entry point and base DN pick kinds run identical bodies; only the flag that selected
        ' them differs.
        Form.FillPickFromTreeview()
        Form.FormPickLdapPath = New FormPickLdapPath(Form)
        Form.FormPickLdapPath.LoadToForm()
    End Sub
    Private Sub PickAndBaseDN()
        If Not FormType.TypeIsPickAndBaseDN Then Exit Sub
        Form.FillPickFromTreeview()
        Form.FormPickLdapPath = New FormPickLdapPath(Form)
        Form.FormPickLdapPath.LoadToForm()
    End Sub

#End Region
#Region "AccessToken"
    Private Sub AccessTokenAndAccessTokenRoot()
        If Not FormType.TypeIsAccessTokenAndAccessTokenRoot Then Exit Sub

        ' The access token screen is filled, created and loaded without a Show call.
        Form.FillAccessToken()
        Form.FormAccessToken = New FormAccessToken(Form)
        Form.FormAccessToken.LoadToForm()
    End Sub

#End Region
#Region "Sid History"
    Private Sub SidHistoryAndSidHistory()
        If Not FormType.TypeIsSidHistoryAndSidHistory Then Exit Sub

        ' The SID history screen follows the same fill, create, load order without a Show call.
        Form.FillSidHistory()
        Form.FormSidHistory = New FormSidHistory(Form)
        Form.FormSidHistory.LoadToForm()
    End Sub

#End Region
#Region "    Settings    "
    Private Sub SettingsAndSettings()
        If Not FormType.TypeIsSettingsAndSettings Then Exit Sub
        ' The settings screen is created before FillSettings, the reverse of most handlers. It is
        ' then loaded with the application property list.
        Form.FormSettings = New FormSettings(Form)
        Form.FillSettings()
        Form.FormSettings.LoadToForm(Localization.Helpers.AppHelper.AppProps.ArrProps)
        Form.Show()
    End Sub
#End Region
#Region "    CopyTo    "
    Private Sub CopyToAndCopyToComputer()
        If Not FormType.TypeIsCopyToAndCopyToComputer Then Exit Sub
        ' Checker(True, False) is called directly here. A False result closes the window before
        ' anything is filled or created.
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillCopyTo()

        Form.FormCopyToComputer = New FormCopyToComputer(Form)
        ' LoadToForm receives True here, as FormGetFileSystemAcls does in
        ' GetFsAclsAndAclFileSystem.
        Form.FormCopyToComputer.LoadToForm(True)

        Form.Show()
    End Sub
#End Region
#Region "    TwoLists    "
    Private Sub TwoListsAndPrintersAddOnly()
        If Not FormType.TypeIsTwoListsAndPrintersAddOnly Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillPrinters()
        ' The screen receives InheritedItem as a separate argument, which is the same item whose
        ' checker approved the window just above.
        Form.FormUsersAndPrinters = New FormUsersAndPrinters(Form, Form.InheritedItem)
        Form.FormUsersAndPrinters.LoadTwoListForm()
    End Sub
    ''' <summary>
    ''' This handler has the same body as TwoListsAndPrintersAddOnly; only the flag tested differs.
    ''' </summary>
    Private Sub TwoListsAndPrinters()
        If Not FormType.TypeIsTwoListsAndPrinters Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillPrinters()
        Form.FormUsersAndPrinters = New FormUsersAndPrinters(Form, Form.InheritedItem)
        Form.FormUsersAndPrinters.LoadTwoListForm()
    End Sub

#End Region
#Region "    PropertiesWMI    "
    Private Sub PropertiesWMIAndWin32_Service()
        If Not FormType.TypeIsPropertiesWMIAndWIN32_Service Then Exit Sub
        ' The layout is filled before FillLabel writes into myLabel2, myLabel4 and the two panels.
        Form.FillWmiBothDependencies()

        ' ArrIDependOn goes to myLabel2 and myPanel1, and ArrDependOnMe goes to myLabel4 and
        ' myPanel2. An empty array greys its panel instead.
        FillLabel(Form.InheritedItem.ArrIDependOn, Form.myLabel2, Form.myPanel1)
        FillLabel(Form.InheritedItem.ArrDependOnMe, Form.myLabel4, Form.myPanel2)
        Form.Show()
    End Sub
    Private Sub PropertiesWMIAndWin32_BaseService()
        If Not FormType.TypeIsPropertiesWMIAndWIN32_BaseService Then Exit Sub

        Form.FillWmiBothDependencies()

        FillLabel(Form.InheritedItem.ArrIDependOn, Form.myLabel2, Form.myPanel1)
        FillLabel(Form.InheritedItem.ArrDependOnMe, Form.myLabel4, Form.myPanel2)
        Form.Show()
    End Sub

#End Region
#Region "    PropertiesSAM    "
    Private Sub SamAndProps()
        If Not FormType.TypeIsPropertiesSamAndProps Then Exit Sub
        ' The screen object is created before the fill because its StayIn result decides whether
        ' the window is filled at all. The create and rename handlers follow the same order.
        Form.FormPropertiesSAM = New FormPropertiesSAM(Form)
        If Not Form.FormPropertiesSAM.StayInOnLoadProps() Then Form.Close() : Exit Sub

        Form.FillProperties()
        Form.Widen()
        Form.Show()
    End Sub
    Private Sub SamCreate()
        If Not FormType.IsSamCreate Then Exit Sub
        Form.FormPropertiesSAM = New FormPropertiesSAM(Form)
        ' This has the same shape as AdCreate but uses FormPropertiesSAM, and it sits right after
        ' AdCreate in LoadAd.
        If Not Form.FormPropertiesSAM.StayInOnLoadCreate() Then Form.Close() : Exit Sub

        Form.FillCreate()
        Form.Widen()
        Form.Show()
    End Sub
    Private Sub PropertiesSamAndRename()
        If Not FormType.TypeIsPropertiesSamAndRename Then Exit Sub
        Form.FormPropertiesSAM = New FormPropertiesSAM(Form)
        ' A False rename check closes the window before FillRename, so no rename layout is built
        ' for an item that fails it.
        If Not Form.FormPropertiesSAM.StayInOnLoadRename() Then Form.Close() : Exit Sub

        Form.FillRename()
        Form.Widen()
        Form.Show()
    End Sub
#End Region
#Region "    PropertiesAD    "
    Private Sub PropertiesAdAndProps()
        If Not FormType.TypeIsPropertiesAdAndProps Then Exit Sub

        Form.FormPropertiesAD = New FormPropertiesAD(Form)
        ' A False StayIn result closes the window before any setup below, so none of the draw,
        ' control, security or exchange setters run.
        If Not Form.FormPropertiesAD.StayInOnLoadProps() Then Form.Close() : Exit Sub

        Form.FillProperties()
        ' These four setters run after FillProperties and before Widen and Show. This handler is
        ' the only one in the class that calls them.
        Form.SetButtonDraw()
        Form.SetButtonControl()
        Form.SetSecurity()
        Form.SetExchange()
        Form.Widen()
        ' Shown before the current user data is loaded and refreshed, so that load runs against a
        ' visible window.
        Form.Show()
        Form.FormPropertiesAD.LoadCurUser()
        Form.Refresh()
    End Sub
    Private Sub PropertiesAdAndRename()
        If Not FormType.TypeIsPropertiesAdAndRename Then Exit Sub

        Form.FormPropertiesAD = New FormPropertiesAD(Form)
        If Not Form.FormPropertiesAD.StayInOnLoadRename() Then Form.Close() : Exit Sub

        Form.FillRename()
        Form.Widen()
        Form.Show()
    End Sub
    Private Sub PropertiesAdAndDelObject()
        If Not FormType.TypeIsPropertiesAdAndDelObject Then Exit Sub

        Form.FormPropertiesAD = New FormPropertiesAD(Form)
        ' StayInOnLoadDelObject gates the delete layout in the same way as the props and rename
        ' checks above.
        If Not Form.FormPropertiesAD.StayInOnLoadDelObject() Then Form.Close() : Exit Sub

        Form.FillDelObject()
        Form.Widen()
        Form.Show()
    End Sub
#End Region
#Region "    Membership    "
    Private Sub MembershipADAndMember()
        If Not FormType.TypeIsMembershipADAndMember Then Exit Sub
        ' The member and member-of kinds share this body. FormMembershipAD is loaded with
        ' LoadProps before the window is shown.
        Form.FillMembership()
        Form.FormMembershipAD = New FormMembershipAD(Form)
        Form.FormMembershipAD.LoadProps()
        Form.Show()
    End Sub
    Private Sub MembershipADAndMemberOf()
        If Not FormType.TypeIsMembershipADAndMemberOf Then Exit Sub
        Form.FillMembership()
        Form.FormMembershipAD = New FormMembershipAD(Form)
        Form.FormMembershipAD.LoadProps()
        Form.Show()
    End Sub
    Private Sub MembershipSamAndMembers()
        If Not FormType.TypeIsMembershipSamAndMembers Then Exit Sub

        ' The two SAM membership kinds mirror the directory ones, with FormMembershipSAM in place
        ' of FormMembershipAD.
        Form.FillMembership()
        Form.FormMembershipSAM = New FormMembershipSAM(Form)
        Form.FormMembershipSAM.LoadProps()
        Form.Show()
    End Sub
    Private Sub MembershipSamAndGroups()
        If Not FormType.TypeIsMembershipSamAndGroups Then Exit Sub

        Form.FillMembership()
        Form.FormMembershipSAM = New FormMembershipSAM(Form)
        Form.FormMembershipSAM.LoadProps()
        Form.Show()
    End Sub

#End Region
#Region "    Columns    "
    Private Sub ColumnsAndFindAdColumn()
        If Not FormType.TypeIsColumnsAndFindAdColumn Then Exit Sub

        ' The find column screen is loaded with LoadForm and no Show call.
        Form.FillFindColumnAd()
        Form.FormFindAdColumn = New FormFindAdColumn(Form)
        Form.FormFindAdColumn.LoadForm()
    End Sub
    Private Sub ColumnsAndAddColumns()
        If Not FormType.TypeIsColumnsAndAddColumns Then Exit Sub

        ' When the asking form is itself a new window, the list type is taken from the form that
        ' opened it. In that case AskingForm.AskingForm must not be Nothing.
        If Form.AskingForm.FormType.IsNewWindow Then
            ' Event, WMI, folder and SAM lists use the generic column fill. Every other list type
            ' gets the directory column fill.
            If Form.AskingForm.AskingForm.FormType.IsListviewIsEvent Or
            Form.AskingForm.AskingForm.FormType.IsListviewIsWmi Or
            Form.AskingForm.AskingForm.FormType.IsListviewIsFolder Or
            Form.AskingForm.AskingForm.FormType.IsListviewIsSam Then
                ' For example, a new window opened from an event list has IsListviewIsEvent on
                ' AskingForm.AskingForm and gets FillColumns, while one opened from a directory
                ' list matches none of the four flags and gets FillColumnsAd.
                Form.FillColumns()
            Else
                Form.FillColumnsAd()
            End If
        Else
            ' In the direct case the list type is read from the asking form itself, with the same
            ' four-flag split.
            If Form.AskingForm.FormType.IsListviewIsEvent Or
               Form.AskingForm.FormType.IsListviewIsWmi Or
               Form.AskingForm.FormType.IsListviewIsFolder Or
               Form.AskingForm.FormType.IsListviewIsSam Then
                Form.FillColumns()
            Else
                Form.FillColumnsAd()
            End If
        End If

        ' Both branches end here, so FormColumns is created and loaded the same way whichever fill
        ' was chosen.
        Form.FormColumns = New FormColumns(Form)
        Form.FormColumns.LoadForm()
    End Sub

#End Region
#Region "    Remote    "
    Private Sub RemoteAndUsersandGroups()
        If Not FormType.TypeIsRemoteAndUsersandGroups Then Exit Sub
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillUsersAndGroups()
        ' FormRemoteSam is loaded with LoadRemoteToForm here, whereas the ACL handlers call
        ' LoadToForm on the same class.
        Form.FormRemoteSam = New FormRemoteSam(Form)
        Form.FormRemoteSam.LoadRemoteToForm()
    End Sub
    Private Sub RemoteAndUsersAndGroupsFromMenu()
        If Not FormType.TypeIsRemoteAndUsersAndGroupsFromMenu Then Exit Sub
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillUsersAndGroups()
        Form.FormRemoteSam = New FormRemoteSam(Form)
        ' The from-menu kind repeats the users and groups body exactly, checker guard included.
        Form.FormRemoteSam.LoadRemoteToForm()
    End Sub
    Private Sub RemoteAndProcessHistory()
        If Not FormType.TypeIsRemoteAndProcessHistory Then Exit Sub
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillProcessHistory()
        ' FormProcess is reused, not created, so it must already be set on this window before Load
        ' runs.
        Form.FormProcess.LoadHistory(Form)
    End Sub
    Private Sub RemoteAndWin32_Service()
        If Not FormType.TypeIsRemoteAndWin32_Service Then Exit Sub
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        ' FillWmi is shared by the service, base service and process kinds. The service and base
        ' service kinds also share FormService.
        Form.FillWmi()
        Form.FormService = New FormService(Form)
        Form.FormService.LoadToForm()
        Form.FormService.StartThread()
    End Sub
    Private Sub RemoteAndWin32_BaseService()
        If Not FormType.TypeIsRemoteAndWin32_BaseService Then Exit Sub
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillWmi()
        Form.FormService = New FormService(Form)
        Form.FormService.LoadToForm()
        Form.FormService.StartThread()
    End Sub
    Private Sub RemoteAndWin32_Process()
        If Not FormType.TypeIsRemoteAndWin32_Process Then Exit Sub
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        Form.FillWmi()
        ' The process kind stores a new FormProcess. RemoteAndProcessHistory, by contrast, reuses
        ' a FormProcess already on its window.
        Form.FormProcess = New FormProcess(Form)
        Form.FormProcess.LoadToForm()
        Form.FormProcess.StartThread()
    End Sub

#End Region
#Region "    GetFSAcls     "
    Private Sub GetFsAclsAndAclFileSystem()
        If Not FormType.TypeIsGetFsAclsAndAclFileSystem Then Exit Sub
        ' With no checker the handler leaves without closing or showing anything. A checker that
        ' returns False closes the window. The same pattern is used by the Remote handlers below.
        If Form.InheritedItem.Checker Is Nothing Then Exit Sub
        If Not Form.InheritedItem.Checker(True, False) Then Form.Close() : Exit Sub
        ' The ACL layout is filled only after the checker has passed, so a closed window never
        ' receives it.
        Form.FillGetAcls()

        Form.FormGetFileSystemAcls = New FormGetFileSystemAcls(Form)
        Form.FormGetFileSystemAcls.LoadToForm(True)
        ' A domain controller gets no FormRemoteSam, so the window ends with only the file system
        ' ACL screen loaded.
        If Form.InheritedItem.Checker.IsDomainController Then Exit Sub

        Form.FormRemoteSam = New FormRemoteSam(Form)
        ' The remote account view is loaded onto the same window as the file system ACL screen,
        ' after it.
        Form.FormRemoteSam.LoadToForm()
    End Sub
    Private Sub LoadGetFsAclsAndLoadAclFileSystem()
        If Not FormType.TypeIsLoadGetFsAclsAndLoadAclFileSystem Then Exit Sub
        ' The ACL screen is built from a saved XML file named by AskingForm.FileName, so
        ' AskingForm must be set for this kind.
        Form.FillGetAcls()

        Form.FormGetFileSystemAcls = New FormGetFileSystemAcls(Form)
        ' A failed XML load ends the handler with the ACL screen created but no item resolved and
        ' no remote account view.
        If Not Form.FormGetFileSystemAcls.LoadFromXml(Form.AskingForm.FileName) Then Exit Sub

        ' The root node text, with the loaded-from-XML marker removed, is resolved back to a
        ' directory item. If it does not resolve, the handler stops with the XML content already
        ' loaded.
        Form.InheritedItem = New Naming(CType(Form.myTreeView1.Nodes(0), myTreeNode).Text.Replace(Localization.InterfaceStrings2.strFrInterfaceLoadedFromXMLAdd, String.Empty)).ReturnItem()
        ' A Nothing result leaves the root node without an AdsPath and skips the checker and the
        ' remote account view.
        If Form.InheritedItem Is Nothing Then Exit Sub

        ' The resolved path is copied onto the root node so the node points at the live object
        ' rather than only carrying its display text.
        CType(Form.myTreeView1.Nodes(0), myTreeNode).AdsPath = Form.InheritedItem.AdsPath
        ' Unlike the other checks in this class, a failed check here does not close the window.
        ' The handler only stops before the remote account view.
        If Not Form.InheritedItem.Checker(False, False) Then Exit Sub

        ' Domain controllers stop here, just as in GetFsAclsAndAclFileSystem.
        If Form.InheritedItem.Checker.IsDomainController Then Exit Sub
        Form.FormRemoteSam = New FormRemoteSam(Form)
        Form.FormRemoteSam.LoadToForm()
    End Sub
    Private Sub GetAdAclsAndAclactivedirectory()
        If Not FormType.TypeIsGetAdAclsAndAclactivedirectory Then Exit Sub

        ' The directory ACL kind uses the same FillGetAcls layout as the file system kinds, but
        ' runs no checker and adds no remote account view.
        Form.FillGetAcls()
        Form.FormGetActiveDirectoryAcls = New FormGetActiveDirectoryAcls(Form)
        Form.FormGetActiveDirectoryAcls.LoadToForm()
    End Sub
    Private Sub LoadGetAdAclsAndLoadAclactivedirectory()
        If Not FormType.TypeIsLoadGetAdAclsAndLoadAclactivedirectory Then Exit Sub
        Form.FillGetAcls()
        Form.FormGetActiveDirectoryAcls = New FormGetActiveDirectoryAcls(Form)
        ' This matches the XML load of the file system variant, without resolving the root node to
        ' a live item.
        If Not Form.FormGetActiveDirectoryAcls.LoadFromXml(Form.AskingForm.FileName) Then Exit Sub
    End Sub
#End Region
#Region "    Enter    "
    Private Sub EnterAndListviewToBitmap()
        If Not FormType.TypeIsEnterAndListviewToBitmap Then Exit Sub
        ' Maximising is turned off directly here. The three bitmap handlers do not go through
        ' DisAbleMotherGrayButVisible, so the parent stays enabled.
        Form.MaximizeBox = False
        Form.FillLviewToBitmap()
        Form.FormToBitmap = New FormToBitmap(Form)
        Form.FormToBitmap.LoadToForm()
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndTreeviewToBitmap()
        If Not FormType.TypeIsEnterAndTreeviewToBitmap Then Exit Sub
        Form.MaximizeBox = False
        Form.FillTviewToBitmap()
        Form.FormToBitmap = New FormToBitmap(Form)
        Form.FormToBitmap.LoadToForm()
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndDrawboxToBitmap()
        If Not FormType.TypeIsEnterAndDrawboxToBitmap Then Exit Sub
        Form.MaximizeBox = False
        Form.FillDrawboxToBitmap()
        Form.FormToBitmap = New FormToBitmap(Form)
        Form.FormToBitmap.LoadToForm()
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndDrawBoxMemberOf()
        If Not FormType.TypeIsEnterAndDrawBoxMemberOf Then Exit Sub

        ' The restriction check inside this call runs on the item the window held before the next
        ' line. The drag-drop item is assigned only afterwards, so swapping these lines changes
        ' which item decides the OK button.
        DisAbleMotherGrayButVisible()
        ' The item comes from the asking form's draw box drag-drop membership, so
        ' AskingForm.myDrawBox1 and its EventDragDrop state must be set when this kind is built.
        Form.InheritedItem = Form.AskingForm.myDrawBox1.EventDragDrop.Membership.lItem
        Form.FillAddMemberships()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndDrawBoxMember()
        ' This handler tests Form.FormType rather than the copy cached in the constructor, so it
        ' sees the window's flag as it is when Load runs.
        If Not Form.FormType.TypeIsEnterAndDrawBoxMember Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.InheritedItem = Form.AskingForm.myDrawBox1.EventDragDrop.Membership.lItem
        Form.FillAddMemberships()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndAddObjects()
        If Not FormType.TypeIsEnterAndAddObjects Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' Add objects and the membership handlers through EnterAndOtherAddGroup all store a
        ' FormMembershipCopy without a load call, each after its own fill.
        Form.FillAddObjects()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndMakeMem()
        If Not FormType.TypeIsEnterAndMakeMem Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillMakeMem()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndFindInAcls()
        If Not FormType.TypeIsEnterAndFindInAcls Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' The two find kinds store FormEnter instead of FormMembershipCopy, again without a load
        ' call.
        Form.FillEnterAndFindAcls()

        Form.FormEnter = New FormEnter(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndFindInDraw()
        If Not FormType.TypeIsEnterAndFindInDraw Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillEnterAndFindInDraw()

        Form.FormEnter = New FormEnter(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndAddMem()
        If Not FormType.TypeIsEnterAndAddMem Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillAddMem()

        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndSameMemOf()
        If Not FormType.TypeIsEnterAndSameMemOf Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillSameMemberOf()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndOtherMemOf()
        If Not FormType.TypeIsEnterAndOtherMemOf Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillOtherMemOf()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndGroupAddOther()
        If Not FormType.TypeIsEnterAndGroupAddOther Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillGroupAddOther()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndOtherAddGroup()
        If Not FormType.TypeIsEnterAndOtherAddGroup Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillOtherAddGroup()
        Form.FormMembershipCopy = New FormMembershipCopy(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndPushProcess()
        If Not FormType.TypeIsEnterAndPushProcess Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' Eight handlers from here through EnterAndWin32_Process share this body of FillConnect
        ' and FormConnect; only the flag each tests differs.
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndConnectToRemoteFileSystem()
        If Not FormType.TypeIsEnterAndConnectToRemoteFileSystem Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndusersandgroups()
        If Not FormType.TypeIsEnterAndusersandgroups Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndPrinters()
        If Not FormType.TypeIsEnterAndPrinters Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndPrintersAddOnly()
        If Not FormType.TypeIsEnterAndPrintersAddOnly Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndWin32_Service()
        If Not FormType.TypeIsEnterAndWin32_Service Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndWin32_BaseService()
        If Not FormType.TypeIsEnterAndWin32_BaseService Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndWin32_Process()
        If Not FormType.TypeIsEnterAndWin32_Process Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndConToDomain()
        If Not FormType.TypeIsEnterAndConToDomain Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' The domain connect kind has its own fill but keeps the same FormConnect screen and the
        ' same disable, show and refresh steps.
        Form.FillConToDomain()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndChangeLog()
        If Not FormType.TypeIsEnterAndChangeLog Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' The asking form's list is emptied, and its status label updated, before the connect
        ' dialog opens.
        Form.AskingForm.myListView1.Items.Clear()
        Localization.Helpers.ToPageHelper.ToolStrip(Form.AskingForm.myListView1, Form.AskingForm.myToolStripStatusLabel1)

        ' The connect layout is filled only after the asking form's list is cleared, so the status
        ' label was updated for an empty list.
        Form.FillConnect()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndDeleteService()
        If Not FormType.TypeIsEnterAndDeleteService Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' Delete service, add process, change command line, password and the registry write below
        ' all keep FormConnect but each bring their own fill.
        Form.FillDeleteService()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndAddProcess()
        If Not FormType.TypeIsEnterAndAddProcess Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillAddProcess()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndChangeCommandLine()
        If Not FormType.TypeIsEnterAndChangeCommandLine Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillChangeCommandLine()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndPassword()
        If Not FormType.TypeIsEnterAndPassword Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillPassword()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndWmiCreds()
        If Not FormType.TypeIsEnterAndWmiCreds Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillWmiCreds()
        ' WMI credentials use FormWMIcreds with FormLoad, and this handler shows the window
        ' without the Refresh that the connect handlers add.
        Form.FormWmiCreds = New FormWMIcreds(Form)
        Form.FormWmiCreds.FormLoad()
        Form.Show()
    End Sub
    Private Sub WriteProcessToReg()
        If Not FormType.TypeIsWriteProcessToReg Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillWriteProcessToReg()
        Form.FormConnect = New FormConnect(Form)
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndFindPathToExe()
        If Not FormType.TypeIsEnterAndFindPathToExe Then Exit Sub
        ' Find path and find in command line share FillFindInPath and do not disable the parent.
        Form.FillFindInPath()
        Form.FormEnter = New FormEnter(Form)
        Form.Show()
    End Sub
    Private Sub EnterAndFindInCommandLine()
        If Not FormType.TypeIsEnterAndFindInCommandLine Then Exit Sub
        Form.FillFindInPath()
        Form.FormEnter = New FormEnter(Form)
        Form.Show()
    End Sub
#End Region
#Region "    Attribute and Set     "
    Private Sub AttributeAndSet()
        If Not FormType.TypeIsAttributeAndSet Then Exit Sub
        ' Setting an attribute uses FormEnter with its own layout and, like the find kinds, no
        ' parent disable.
        Form.FillSetAttribute()
        Form.FormEnter = New FormEnter(Form)
        Form.Show()
    End Sub
#End Region
#Region "    Delete    "
    Private Sub EnterAndDeleteObject()
        If Not FormType.TypeIsEnterAndDeleteObject Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' FormDelete is loaded after the shared FillDeleteObject layout and before the window is
        ' shown.
        Form.FillDeleteObject()
        Form.FormDelete = New FormDelete(Form)
        Form.FormDelete.LoadToForm()

        Form.Show()
        Form.Refresh()
    End Sub
#End Region
#Region "    Enter And Dup    "
    Private Sub EnterAndDropOnNode()
        If Not FormType.TypeIsEnterAndDropOnNode Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' Both drop kinds fill with FillMoveObject. EnterAndAdMove instead uses the tree pick
        ' layout FillPickFromTreeview.
        Form.FillMoveObject()
        Form.FormAdMoveTo = New FormAdMoveTo(Form)
        Form.FormAdMoveTo.LoadToForm()

        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndDropOnLitem()
        If Not FormType.TypeIsEnterAndDropOnLitem Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillMoveObject()
        Form.FormAdMoveTo = New FormAdMoveTo(Form)
        Form.FormAdMoveTo.LoadToForm()

        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndAdMove()
        If Not FormType.TypeIsEnterAndAdMove Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillPickFromTreeview()
        Form.FormAdMoveTo = New FormAdMoveTo(Form)
        Form.FormAdMoveTo.LoadToForm()
        ' The tree is loaded only after LoadToForm, as a separate step that the two drop handlers
        ' above do not take.
        Form.FormAdMoveTo.LoadTreeview()

        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub EnterAndAddPrinterDirect()
        If Not FormType.TypeIsEnterAndAddPrinterDirect Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' No Show or Refresh call follows here, unlike EnterAndAddPrinter below.
        Form.FillAddPrinter()
        ' The screen is tied to the application's computer item rather than to the window's
        ' inherited item.
        Form.FormUsersAndPrinters = New FormUsersAndPrinters(Form, Localization.Helpers.AppHelper.AppComputer.Litem)
        Form.FormUsersAndPrinters.LoadEnterForm()
    End Sub
    Private Sub EnterAndAddPrinter()
        If Not FormType.TypeIsEnterAndAddPrinter Then Exit Sub

        DisAbleMotherGrayButVisible()
        Form.FillAddPrinter()
        ' FormUsersAndPrinters is not created here. It must already be set on this window, for
        ' example by EnterAndAddPrinterDirect or one of the TwoLists handlers.
        Form.FormUsersAndPrinters.LoadToCombo(Form)

        Form.Show()
        Form.Refresh()
    End Sub
#End Region
#Region "    Profile     "
    Private Sub ProfileAndCreateFromTreeview()
        If Not FormType.TypeIsProfileAndCreateFromTreeview Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' LoadTreeAndList receives the window as an argument besides the constructor, the same
        ' pattern as the loaders on reused screen objects.
        Form.FillCreateGetAclProfile()
        Form.FormPickLdapPath = New FormPickLdapPath(Form)
        Form.FormPickLdapPath.LoadTreeAndList(Form)

        Form.Show()
        Form.Refresh()
    End Sub
#End Region

    Private Sub EnterAndChangeUNC()
        If Not FormType.TypeIsEnterAndChangeUNC Then Exit Sub

        DisAbleMotherGrayButVisible()
        ' No screen object is created. After the parent is disabled, the window holds only the
        ' filled layout.
        Form.FillChangeUnc()
        Form.Show()
        Form.Refresh()
    End Sub
#Region "    Event    "
    Private Sub EventViewerAndOpenEvent()
        If Not FormType.TypeIsEventViewerAndOpenEvent Then Exit Sub

        ' The open-event screen is created new and loaded; the rollback kinds below build the same
        ' screen but call a rollback instead of LoadToForm.
        Form.FillOpenEvent()
        Form.FormEventOpen = New FormEventOpen(Form)
        Form.FormEventOpen.LoadToForm()
        Form.Show()
    End Sub
    Private Sub EventViewerAndRollbackFromOutputBox()
        If Not FormType.TypeIsEventViewerAndRollbackFromOutputBox Then Exit Sub

        ' The rollback runs while this handler builds the window. The window is then closed
        ' without ever being shown. The same holds for the two button rollback handlers below.
        Form.FillOpenEvent()
        Form.FormEventOpen = New FormEventOpen(Form)
        Form.FormEventOpen.RollbackFromOutputBox()
        Form.Close()
    End Sub
    Private Sub EventViewerAndRollbackFromButton()
        If Not FormType.TypeIsEventViewerAndRollbackFromButton Then Exit Sub
        Form.FillOpenEvent()
        Form.FormEventOpen = New FormEventOpen(Form)
        Form.FormEventOpen.RollbackFromButton()
        Form.Close()
    End Sub
    Private Sub EventViewerAndUndoRollbackFromButton()
        If Not FormType.TypeIsEventViewerAndUndoRollbackFromButton Then Exit Sub
        Form.FillOpenEvent()
        Form.FormEventOpen = New FormEventOpen(Form)
        Form.FormEventOpen.UndoRollbackFromButton()
        Form.Close()
    End Sub
    Private Sub EventViewerAndEventCopy()
        If Not FormType.TypeIsEventViewerAndEventCopy Then Exit Sub
        Form.FillEventCopy()
        ' FormEventOpen is reused, not created, so it must already be set on this window before
        ' Load runs.
        Form.FormEventOpen.LoadEventCopy(Form)
        Form.Show()
    End Sub
    Private Sub EventviewerAndAll()
        If Not FormType.TypeIsEventviewerAndAll Then Exit Sub
        ' The event viewer follows ListAll's order: the screen is loaded first, then its worker
        ' thread starts.
        Form.FillEventViewer()
        Form.FormEventViewer = New FormEventViewer(Form)
        Form.FormEventViewer.LoadToForm()
        Form.FormEventViewer.StartThread()
    End Sub
    Private Sub EventViewerAndFindInEvent()
        If Not FormType.TypeIsEventViewerAndFindInEvent Then Exit Sub
        Form.FillFindEntry()
        ' Find, merge, clear and delete store a FormEventEnter without a load call. Clear and
        ' delete share FillClearDeleteEventViewer, and only the find kind below calls
        ' LoadSearchEventAndFind.
        Form.FormEventEnter = New FormEventEnter(Form)
        Form.Show()
    End Sub
    Private Sub EventViewerAndMerge()
        If Not FormType.TypeIsEventViewerAndMerge Then Exit Sub
        Form.FillMergeViewers()
        Form.FormEventEnter = New FormEventEnter(Form)
        Form.Show()
    End Sub
    Private Sub EventViewerAndClear()
        If Not FormType.TypeIsEventViewerAndClear Then Exit Sub
        Form.FillClearDeleteEventViewer()
        Form.FormEventEnter = New FormEventEnter(Form)
        Form.Show()
    End Sub
    Private Sub EventViewerAndDelete()
        If Not FormType.TypeIsEventViewerAndDelete Then Exit Sub
        Form.FillClearDeleteEventViewer()
        Form.FormEventEnter = New FormEventEnter(Form)
        Form.Show()
    End Sub
    Private Sub EventViewerAndFind()
        If Not FormType.TypeIsEventViewerAndFind Then Exit Sub
        Form.FillSearchEvent()
        Form.FormEventEnter = New FormEventEnter(Form)
        Form.FormEventEnter.LoadSearchEventAndFind()
        Form.Show()
    End Sub

#End Region
#Region "    Converto     "
    Private Sub GroupConvertAndConvert()
        If Not FormType.TypeIsGroupConvertAndConvert Then Exit Sub
        ' The group convert screen is loaded with LoadForm and not shown here.
        Form.FillGroupConvert()
        Form.FormGroupConvert = New FormGroupConvert(Form)
        Form.FormGroupConvert.LoadForm()
    End Sub
#End Region
#Region "    NoShow     "
    ''' <summary>
    ''' NoShow kinds fill the window but never call Show in this class.
    ''' </summary>
    Private Sub NoShowAndTerms()
        If Not FormType.TypeIsNoShowAndTerms Then Exit Sub
        Form.FillAskTerms()
    End Sub
    Private Sub NoShowAndListRollBack()
        If Not FormType.TypeIsNoShowAndListRollBack Then Exit Sub
        Form.FillListRollBack()
    End Sub

    Private Sub NoShowAndAdFound()
        If Not FormType.TypeIsNoShowAndAdFound Then Exit Sub

        Form.FillAdFound()
    End Sub
    Private Sub NoShowAndDelFound()
        If Not FormType.TypeIsNoShowAndDelFound Then Exit Sub
        Form.FillDelFound()
    End Sub
    Private Sub NoShowAndPickPath()
        If Not FormType.TypeIsNoShowAndPickPath Then Exit Sub
        Form.FillPickPath()
    End Sub
#End Region
#Region "    Load     "
    Private Sub LoadAndListview()
        If Not FormType.TypeIsLoadAndListview Then Exit Sub
        ' Both load kinds share FillBulkLoadListView. Neither calls Show.
        Form.FillBulkLoadListView()
        ' This variant hands over the asking form's list view. The variant below builds the bulk
        ' screen without one.
        Form.FormListViewToBulk = New FormListViewToBulk(Form, Form.AskingForm.myListView1)
        Form.FormListViewToBulk.LoadForm()
    End Sub
    Private Sub LoadAndFrLitemsToBulk()
        If Not FormType.TypeIsLoadAndFrLitemsToBulk Then Exit Sub
        Form.FillBulkLoadListView()
        Form.FormListViewToBulk = New FormListViewToBulk(Form)
        Form.FormListViewToBulk.LoadForm()
    End Sub
#End Region
#Region "    Bulk     "
    Private Sub BulkAndFillColumn()
        If Not FormType.TypeIsBulkAndFillColumn Then Exit Sub
        ' Fill column and fill empty cells share both the layout and FormBulkFillColumn. Replace,
        ' prefix and suffix only fill a layout and show it.
        Form.FillBulkColumn()
        Form.FormBulkFillColumn = New FormBulkFillColumn(Form)
        Form.FormBulkFillColumn.LoadToForm()
        Form.Show()
    End Sub
    Private Sub BulkAndFillEmptyCells()
        If Not FormType.TypeIsBulkAndFillEmptyCells Then Exit Sub

        Form.FillBulkColumn()
        Form.FormBulkFillColumn = New FormBulkFillColumn(Form)
        Form.FormBulkFillColumn.LoadToForm()
        Form.Show()
    End Sub
    Private Sub BulkAndReplaceColumn()
        If Not FormType.TypeIsBulkAndReplaceColumn Then Exit Sub

        Form.FillBulkReplaceInColumn()
        Form.Show()
    End Sub
    Private Sub BulkAndPrefixColumn()
        If Not FormType.TypeIsBulkAndPrefixColumn Then Exit Sub

        Form.FillBulkPrefix()
        Form.Show()
    End Sub
    Private Sub BulkAndSuffixColumn()
        If Not FormType.TypeIsBulkAndSuffixColumn Then Exit Sub

        Form.FillBulkSuffix()
        Form.Show()
    End Sub
#End Region
#Region "    Bulk Import modify     "
    Private Sub BulkModifyAndUserFromFile()
        If Not FormType.TypeIsBulkModifyAndUserFromFile Then Exit Sub
        ' FillBulk runs first in every file and object bulk handler. FormBulk is then created with
        ' the object kind's message and loaded.
        Form.FillBulk()

        ' Each object kind passes its own message to FormBulk: users 02, groups 03, computers 04,
        ' contacts 05, OUs 06. Import and modify for one kind share the same message.
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message02)
        ' LoadFileToBulk here versus LoadObjectsToBulk in the object handlers is what separates
        ' the two bulk regions.
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkImportAndUserFromFile()
        If Not FormType.TypeIsBulkImportAndUserFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message02)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkImportAndGroupFromFile()
        If Not FormType.TypeIsBulkImportAndGroupFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message03)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkModifyAndGroupFromFile()
        If Not FormType.TypeIsBulkModifyAndGroupFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message03)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkModifyAndComputerFromFile()
        If Not FormType.TypeIsBulkModifyAndComputerFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message04)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkImportAndComputerFromFile()
        If Not FormType.TypeIsBulkImportAndComputerFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message04)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkImportAndContactFromFile()
        If Not FormType.TypeIsBulkImportAndContactFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message05)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkModifyAndContactFromFile()
        If Not FormType.TypeIsBulkModifyAndContactFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message05)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkImportAndOUFromFile()
        If Not FormType.TypeIsBulkImportAndOUFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message06)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
    Private Sub BulkModifyAndOUFromFile()
        If Not FormType.TypeIsBulkModifyAndOUFromFile Then Exit Sub
        Form.FillBulk()

        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message06)
        Form.FormBulk.LoadFileToBulk()

        Form.Show()
    End Sub
#End Region
#Region "    Bulk modify     "
    Private Sub BulkModifyAndUserObject()
        If Not FormType.TypeIsBulkModifyAndUserObject Then Exit Sub
        Form.FillBulk()
        ' The asking form's item replaces this window's item only when it has one. Otherwise the
        ' window keeps its own. Every bulk object handler below does the same.
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem

        ' The message argument follows the object kind here too, so the single and multiple object
        ' variants of one kind pass the same message.
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message02)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndUserObjects()
        If Not FormType.TypeIsBulkModifyAndUserObjects Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message02)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndGroupObject()
        If Not FormType.TypeIsBulkModifyAndGroupObject Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message03)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndGroupObjects()
        If Not FormType.TypeIsBulkModifyAndGroupObjects Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message03)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndComputerObject()
        If Not FormType.TypeIsBulkModifyAndComputerObject Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message04)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndComputerObjects()
        If Not FormType.TypeIsBulkModifyAndComputerObjects Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message04)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndContactObject()
        If Not FormType.TypeIsBulkModifyAndContactObject Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message05)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndContactObjects()
        If Not FormType.TypeIsBulkModifyAndContactObjects Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message05)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndOUObject()
        If Not FormType.TypeIsBulkModifyAndOUObject Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message06)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
    Private Sub BulkModifyAndOUObjects()
        If Not FormType.TypeIsBulkModifyAndOUObjects Then Exit Sub
        Form.FillBulk()
        If Form.AskingForm.InheritedItem IsNot Nothing Then Form.InheritedItem = Form.AskingForm.InheritedItem
        Form.FormBulk = New FormBulk(Form, Localization.StringTableTwo.Message06)
        Form.FormBulk.LoadObjectsToBulk()
        Form.Show()
    End Sub
#End Region
#Region "    Output     "
    Private Sub OutputboxAndCopy()
        If Not FormType.TypeIsOutputboxAndCopy Then Exit Sub

        ' The output box screen follows the common fill, create, load, show order.
        Form.FillOutputbox()
        Form.FormOutputBox = New FormOutputBox(Form)
        Form.FormOutputBox.LoadToForm()
        Form.Show()
    End Sub
    Private Sub OutputBoxAndTestRun()
        If Not FormType.TypeIsOutputBoxAndTestRun Then Exit Sub

        ' Test run fills a layout and shows it without creating any screen object.
        Form.FillTestRun()
        Form.Show()
    End Sub
#End Region
#Region "    MsgBox    "

    Private Sub AskAndMessagebox()
        If Not FormType.TypeIsAskAndMessagebox Then Exit Sub

        ' The ask kinds in this region only fill a layout. None of them creates a screen object or
        ' calls Show.
        Form.FillMessageBox()
    End Sub
    Private Sub AskAndOutputboxMessage()
        If Not FormType.TypeIsAskAndOutputboxMessage Then Exit Sub
        Form.FillOutputboxMessage()
    End Sub
    Private Sub AskAndObsoleteWarning()
        If Not FormType.TypeIsAskAndObsoleteWarning Then Exit Sub

        ' Obsolete warning and subnet are the two ask kinds that disable and grey the parent
        ' first.
        DisAbleMotherGrayButVisible()

        Form.FillAskObsoleteWarning()
    End Sub
    Private Sub AskAndSubnet()
        If Not FormType.TypeIsAskAndSubnet Then Exit Sub

        DisAbleMotherGrayButVisible()

        Form.FillAskSubnet()
    End Sub
    Private Sub AskAndClearInheritance()
        If Not FormType.TypeIsAskAndClearInheritance Then Exit Sub

        Form.FillClearInheritance()
    End Sub

    Private Sub AskAndIncreaseEventLog()
        If Not FormType.TypeIsAskAndIncreaseEventLog Then Exit Sub

        Form.FillIncreaseSize()
    End Sub
    Private Sub AskAndIsFilled()
        If Not FormType.TypeIsAskAndIsFilled Then Exit Sub
        Form.FillIsFilled()
    End Sub
    Private Sub AskAndAskRules()
        If Not FormType.TypeIsAskAndAskRules Then Exit Sub
        Form.FillAskRules()
    End Sub
    Private Sub AskAndCopyData()
        If Not FormType.TypeIsAskAndCopyData Then Exit Sub
        ' The copy data and registry asks share FillAsk and differ only in the flag that selects
        ' them.
        Form.FillAsk()
    End Sub

    Private Sub AskAndReg()
        If Not FormType.TypeIsAskAndReg Then Exit Sub
        Form.FillAsk()
    End Sub
    Private Sub AskAndProhibit()
        If Not FormType.TypeIsAskAndProhibit Then Exit Sub
        Form.FillAskProhibit()
    End Sub
    Private Sub AskAndMessageLength()
        If Not FormType.TypeIsAskAndMessageLength Then Exit Sub
        Form.FillAskSendMessage()
    End Sub
    Private Sub AskAndInstallPrinter()
        If Not FormType.TypeIsAskAndInstallPrinter Then Exit Sub
        Form.FillAskInstallPrinter()
    End Sub
    Private Sub AskAndMultipleFound()
        If Not FormType.TypeIsAskAndMultipleFound Then Exit Sub
        Form.FillMultipleFound()
    End Sub
    Private Sub AskAndTooManyFound()
        If Not FormType.TypeIsAskAndTooManyFound Then Exit Sub
        Form.FillTooManyFound()
    End Sub
    Private Sub AskAndTutorial()
        If Not FormType.TypeIsAskAndTutorial Then Exit Sub
        Form.FillAskTextTutorial()
    End Sub
    Private Sub AskAndNodeToNode()
        If Not FormType.TypeIsAskAndNodeToNode Then Exit Sub
        Form.FillAskNodeToNode()
    End Sub

#End Region
#Region "    About     "
    Private Sub LicenseAndBuy()
        If Not FormType.TypeIsLicenseAndBuy Then Exit Sub

        ' The buy, terms and join kinds only fill and show; terms also refreshes right after
        ' showing.
        Form.FillLicBuy()
        Form.Show()
    End Sub
    Private Sub LicenseAndTerms()
        If Not FormType.TypeIsLicenseAndTerms Then Exit Sub
        Form.FillLicTerms()
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub LicenseAndJoin()
        If Not FormType.TypeIsLicenseAndJoin Then Exit Sub

        Form.FillLicJoin()
        Form.Show()
    End Sub
    Private Sub LicenseAndEnter()
        If Not FormType.TypeIsLicenseAndEnter Then Exit Sub
        Form.FillLicAllow()
        ' Enter, show all and reminder each create a new FormLicense and call a different loader
        ' on it.
        Form.FormLicense = New FormLicense(Form)
        Form.FormLicense.LoadProfiles()
        Form.Show()
    End Sub


    Private Sub LicenseAndShowAll()
        If Not FormType.TypeIsLicenseAndShowAll Then Exit Sub
        Form.FillLicShowAll()
        Form.FormLicense = New FormLicense(Form)
        Form.FormLicense.LoadUsers()
        Form.Show()
    End Sub
    Private Sub LicenseAndReminder()
        If Not FormType.TypeIsLicenseAndReminder Then Exit Sub
        Form.FillAskReminder()
        Form.FormLicense = New FormLicense(Form)
        Form.FormLicense.LoadReminder()
        Form.Show()
        Form.Refresh()
    End Sub
    Private Sub AboutAndMe()
        If Not FormType.TypeIsAboutAndMe Then Exit Sub
        Form.FillLicAboutMe()
        ' A licensed copy gets the extra-licence button text. The edition alone picks the product
        ' label.
        If Localization.Helpers.AppHelper.IsLicensed Then Form.myButton1.Text = Localization.InterfaceStrings2.strFrInterfaceBuyExtraLicenses
        If Localization.ObjectStateFlags.ProductEdition = Localization.ProductEditions.Standard Then
            Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceisaproductofMitaBex
        Else
            Form.myLabel1.Text = Localization.InterfaceStrings2.strFrInterfaceisaproductofMitaBexTool
        End If

        ' The licence or trial state is written into myLabel3 after the product label is set.
        DaysLeft(Form.myLabel3)

        Form.Show()
    End Sub

#End Region
#Region "    exchange     "
    Private Sub ExchangeAndOpenExchange()
        If Not FormType.TypeIsExchangeAndOpenExchange Then Exit Sub
        ' Both grids are created before the fill step and before FormExchange is built, so they
        ' already exist when those run.
        Form.myDataGridView1 = New myDataGridView(Form.InheritedItem, FormType)
        Form.myDataGridView2 = New myDataGridView(Form.InheritedItem, FormType)
        ' ExchangeAndOpen picks the fill by item kind. If it raises an error, that error is
        ' reported and FormExchange is still created below.
        ExchangeAndOpen()

        Form.FormExchange = New FormExchange(Form)
        Form.FormExchange.LoadToForm()
    End Sub
    Private Sub ExchangeAndOpenFromMenu()
        If Not FormType.TypeIsExchangeAndOpenFromMenu Then Exit Sub
        Form.myDataGridView1 = New myDataGridView(Form.InheritedItem, FormType)
        Form.myDataGridView2 = New myDataGridView(Form.InheritedItem, FormType)
        ExchangeAndOpen()
        Form.FormExchange = New FormExchange(Form)
        Form.FormExchange.LoadToForm()
    End Sub

    Private Sub ExchangeAndCreate()
        If Not FormType.TypeIsExchangeAndCreate Then Exit Sub

        ExchangeAndOpenCreate()
        ' The create kinds use the three-argument FormExchange constructor with True, True and
        ' call LoadCreateForm instead of LoadToForm.
        Form.FormExchange = New FormExchange(Form, True, True)

        Form.FormExchange.LoadCreateForm()
    End Sub
    Private Sub ExchangeAndCreateFromMenu()
        If Not FormType.TypeIsExchangeAndCreateFromMenu Then Exit Sub
        ExchangeAndOpenCreate()
        Form.FormExchange = New FormExchange(Form, True, True)
        Form.FormExchange.LoadCreateForm()
    End Sub
    Private Sub ExchangeAndLdapAndExchangeFilter()
        If Not FormType.TypeIsExchangeAndLdapAndExchangeFilter Then Exit Sub
        Form.FillExchangeLdapAndExchangeFilter()
        ' Needs FormExchange already set on this window and an AddExchange selected in the asking
        ' form's first combo box. CType fails for any other item type.
        Form.FormExchange.ADDynamicDisList = New FormDynamicDisList(Form, CType(Form.AskingForm.myComboBox1.SelectedItem, AddExchange), True)
        ' The dynamic list screen is loaded with the base DN, LDAP filter, exchange filter and
        ' query metadata held on FormExchange.myInfo.
        Form.FormExchange.ADDynamicDisList.LoadToForm(Form.FormExchange.myInfo.BaseDN,
                                                      Form.FormExchange.myInfo.LDAPFilter,
                                                      Form.FormExchange.myInfo.ExchangeFilter,
                                                      Form.FormExchange.myInfo.ExchQueryFilterMetadata)
        Form.Show()
    End Sub
    Private Sub ExchangeAndCondition()
        If Not FormType.TypeIsExchangeAndCondition Then Exit Sub
        Form.FillExchangeCondition()
        ' This condition screen is built on the asking form. The new window is only passed in when
        ' the condition is loaded.
        Form.FormExchangeCondition = New FormExchangeCondition(Form.AskingForm)
        Form.FormExchangeCondition.LoadCondition(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndPreview()
        If Not FormType.TypeIsExchangeAndPreview Then Exit Sub
        Form.FillExchangeDisListPreview()
        ' Preview reuses FormExchange.ADDynamicDisList, which ExchangeAndLdapAndExchangeFilter
        ' creates, so it must already be set on this window.
        Form.FormExchange.ADDynamicDisList.LoadPreview(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndDeliveryRestrictions()
        If Not FormType.TypeIsExchangeAndDeliveryRestrictions Then Exit Sub
        ' Users get their own delivery restriction layout. Groups, contacts and other kinds share
        ' the other layout.
        If Form.InheritedItem.IsUser Then Form.FillExchangeDelRestUser() Else Form.FillExchangeDelRestOther()
        Form.FormExchange.LoadToDelRest(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndDeliveryOptions()
        If Not FormType.TypeIsExchangeAndDeliveryOptions Then Exit Sub
        Form.FillExchangeDelOpt()
        ' FormExchange must already be set on this window. This handler, like the storage, ILS,
        ' new, edit and modify ones, only loads a view into it.
        Form.FormExchange.LoadToDelOpt(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndStorageLimits()
        If Not FormType.TypeIsExchangeAndStorageLimits Then Exit Sub
        Form.FillExchangeStoLim()
        Form.FormExchange.LoadToStoLim(Form)

        Form.Show()
    End Sub
    ''' <summary>
    ''' Unlike most handlers, this one disables the parent through DisAbleMother alone, without the
    ''' control box and border changes.
    ''' </summary>
    Private Sub ExchangeAndDelete()
        If Not FormType.TypeIsExchangeAndDelete Then Exit Sub
        DisAbleMother()

        Form.FillExchangeDelete()
        Form.Show()
    End Sub
    Private Sub ExchangeAndDeleteFromMenu()
        If Not FormType.TypeIsExchangeAndDeleteFromMenu Then Exit Sub
        DisAbleMother()
        Form.FillExchangeDelete()
        Form.Show()
    End Sub
    Private Sub ExchangeAndCustomAttributes()
        If Not FormType.TypeIsExchangeAndCustomAttributes Then Exit Sub
        ' The grid must exist before ADDataGrid is given it. The list of custom attributes depends
        ' on the item's object category.
        Form.myDataGridView1 = New myDataGridView(Form.InheritedItem, FormType)
        Form.FillExchangeCusAttr()

        ' FillGridView receives the list Arrs holds for this ObjCategory. The grid is the object
        ' that stays on the window; the ADDataGrid lives only in this local.
        Dim lADDataGrid = New ADDataGrid(Form.InheritedItem.AdsPath, Form.myDataGridView1)
        lADDataGrid.FillGridView(Arrs.ArrExchangeCustomAttributes(Form.InheritedItem.ObjCategory))

        Form.FormExchange.LoadToCusAttr(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndIlsSettings()
        If Not FormType.TypeIsExchangeAndIlsSettings Then Exit Sub
        Form.FillExchangeIlsSet()
        Form.FormExchange.LoadToIlsSet(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndNew()
        If Not FormType.TypeIsExchangeAndNew Then Exit Sub
        ' The new and new contact kinds disable the parent with DisAbleMother alone, like the
        ' delete kinds.
        DisAbleMother()
        Form.FillExchangeNew()
        Form.FormExchange.LoadToNew(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndNewContact()
        If Not FormType.TypeIsExchangeAndNewContact Then Exit Sub
        DisAbleMother()
        Form.FillExchangeNew()
        Form.FormExchange.LoadToNew(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndCreateNew()
        If Not FormType.TypeIsExchangeAndCreateNew Then Exit Sub
        ' The current asking form is kept in a local before AskingForm is repointed. Afterwards it
        ' can only be reached through lForm.
        Dim lForm = Form.AskingForm
        ' Needs a selected item in the asking form's output box. ToString on no selection throws.
        ' The text must be read now, before that form is closed two lines below.
        Form.OutPutText = Form.AskingForm.myOutputBox1.SelectedItem.ToString

        ' From here on AskingForm is the form held by FormExchange.myInfo. Any parent disable or
        ' enable that happens later applies to that form.
        Form.AskingForm = Form.FormExchange.myInfo.Form
        ' Set before Close so the closing form already sees the flag while it shuts.
        lForm.IsKeepDisabled = True
        lForm.Close()
        ' The fill runs after the old asking form is closed and AskingForm is repointed, so any
        ' read of AskingForm during the fill gets the form from myInfo.
        Form.FillExchangeCreateNew()

        Form.Show()
    End Sub
    Private Sub ExchangeAndCreateNewContact()
        If Not FormType.TypeIsExchangeAndCreateNewContact Then Exit Sub

        Dim lForm = Form.AskingForm
        ' This is the same sequence as ExchangeAndCreateNew: the selected text is read, AskingForm
        ' is repointed, and the old form is closed with IsKeepDisabled set.
        Form.OutPutText = Form.AskingForm.myOutputBox1.SelectedItem.ToString

        Form.AskingForm = Form.FormExchange.myInfo.Form
        lForm.IsKeepDisabled = True
        lForm.Close()
        Form.FillExchangeCreateNew()
        Form.Show()
    End Sub
    Private Sub ExchangeAndEdit()
        If Not FormType.TypeIsExchangeAndEdit Then Exit Sub
        Form.FillExchangeEdit()
        ' Edit and modify share FillExchangeEdit and differ in whether LoadToEdit or LoadToModify
        ' fills it.
        Form.FormExchange.LoadToEdit(Form)

        Form.Show()
    End Sub
    Private Sub ExchangeAndModify()
        If Not FormType.TypeIsExchangeAndModify Then Exit Sub
        Form.FillExchangeEdit()
        Form.FormExchange.LoadToModify(Form)
        Form.Show()
    End Sub
#End Region
#Region "    Help     "
    Private Sub HelpAndOpenHelp()
        If Not FormType.TypeIsHelpAndOpenHelp Then Exit Sub
        ' The help screen is created new here, while the edit kind below expects it to be on the
        ' window already.
        Form.FillHelp()
        Form.FormHelp = New FormHelp(Form)
        Form.FormHelp.LoadToForm()
        Form.Show()
    End Sub
    Private Sub HelpAndEdit()
        If Not FormType.TypeIsHelpAndEdit Then Exit Sub

        Form.FillHelpNode()
        Localization.Helpers.ToolsGeneralHelper.FillCheckedListbox(Form)
        ' FormHelp must already be set on this window. The Add variant fills the same layout
        ' without loading a node.
        Form.FormHelp.LoadNodeForm(Form)

        Form.Show()
    End Sub
    Private Sub HelpAndAdd()
        If Not FormType.TypeIsHelpAndAdd Then Exit Sub
        Form.FillHelpNode()
        Localization.Helpers.ToolsGeneralHelper.FillCheckedListbox(Form)
        Form.Show()
    End Sub
#End Region
#Region "    Profile     "
    Private Sub ProfileAndConvert()
        If Not FormType.TypeIsProfileAndConvert Then Exit Sub
        ' The three profile kinds have identical bodies and are told apart only by their flags.
        Form.FillProfile()
        Form.FormProfile = New FormProfile(Form)
        Form.FormProfile.LoadToForm()

        ' Widen runs after Show here, the reverse of the order in the properties handlers.
        Form.Show()
        Form.Widen()
    End Sub
    Private Sub ProfileAndCreate()
        If Not FormType.TypeIsProfileAndCreate Then Exit Sub
        Form.FillProfile()
        Form.FormProfile = New FormProfile(Form)
        Form.FormProfile.LoadToForm()

        Form.Show()
        Form.Widen()
    End Sub
    Private Sub ProfileAndProps()
        If Not FormType.TypeIsProfileAndProps Then Exit Sub

        Form.FillProfile()
        Form.FormProfile = New FormProfile(Form)
        Form.FormProfile.LoadToForm()

        Form.Show()
        Form.Widen()
    End Sub

#End Region
#Region "    Security FileSystem    "
    Private Sub FsSecAndChange()
        If Not FormType.TypeIsFsSecAndChange Then Exit Sub

        Form.FillSecurity()
        ' The file system Change kind creates FormFsSecurity. The edit, add and copy kinds after
        ' it load views into that object without creating it.
        Form.FormFsSecurity = New FormFsSecurity(Form)
        Form.FormFsSecurity.LoadToForm()
        ' The run flag is cleared after loading so the new security window starts as not yet run.
        Form.IsHasRun = False
    End Sub

    Private Sub FsSecAndEditRight()
        If Not FormType.TypeIsFsSecAndEditRight Then Exit Sub

        Form.FillEditRight()
        ' FormFsSecurity is reused from an earlier Change load. The run flag is cleared after
        ' loading for every security variant.
        Form.FormFsSecurity.LoadToEditRight(Form)

        Form.IsHasRun = False
    End Sub
    Private Sub FsSecAndAddRight()
        If Not FormType.TypeIsFsSecAndAddRight Then Exit Sub

        Form.FillEditRight()
        Form.FormFsSecurity.LoadAddRight(Form)
        Form.IsHasRun = False
    End Sub

    Private Sub FsSecAndCopyObjectToObject()
        If Not FormType.TypeIsFsSecAndCopyObjectToObject Then Exit Sub

        Form.FillCopySecurity()
        ' Copy object and copy rule both call LoadCopy after FillCopySecurity, so the flag alone
        ' separates them.
        Form.FormFsSecurity.LoadCopy(Form)
        Form.IsHasRun = False
    End Sub

    Private Sub FsSecAndCopyRuleToObject()
        If Not FormType.TypeIsFsSecAndCopyRuleToObject Then Exit Sub

        Form.FillCopySecurity()
        Form.FormFsSecurity.LoadCopy(Form)
        Form.IsHasRun = False
    End Sub

#End Region
#Region "    Security    "


    Private Sub SecurityAndChange()
        If Not FormType.TypeIsSecurityAndChange Then Exit Sub

        Form.FillSecurity()
        ' Both directory Change kinds create a new FormAdSecurity. The edit, add and copy kinds
        ' below reuse it.
        Form.FormAdSecurity = New FormAdSecurity(Form)
        Form.FormAdSecurity.LoadToForm()

        Form.IsHasRun = False
    End Sub
    Private Sub SecurityAndChangeFromMenu()
        If Not FormType.TypeIsSecurityAndChangeFromMenu Then Exit Sub
        Form.FillSecurity()
        Form.FormAdSecurity = New FormAdSecurity(Form)
        Form.FormAdSecurity.LoadToForm()

        Form.IsHasRun = False
    End Sub
    Private Sub SecurityAndEditRight()
        If Not FormType.TypeIsSecurityAndEditRight Then Exit Sub

        Form.FillEditRight()
        ' FormAdSecurity must already be set on this window. This handler only loads the edit view
        ' into it.
        Form.FormAdSecurity.LoadToEditRight(Form)

        Form.IsHasRun = False
    End Sub
    Private Sub SecurityAndAddRight()
        If Not FormType.TypeIsSecurityAndAddRight Then Exit Sub

        Form.FillEditRight()
        Form.FormAdSecurity.LoadAddRight(Form)
        Form.IsHasRun = False
    End Sub
    Private Sub SecurityAndCopyObjectToObject()
        If Not FormType.TypeIsSecurityAndCopyObjectToObject Then Exit Sub

        Form.FillCopySecurity()
        Form.FormAdSecurity.LoadCopy(Form)
        Form.IsHasRun = False
    End Sub
    Private Sub SecurityAndCopyRuleToObject()
        If Not FormType.TypeIsSecurityAndCopyRuleToObject Then Exit Sub

        Form.FillCopySecurity()
        Form.FormAdSecurity.LoadCopy(Form)
        Form.IsHasRun = False
    End Sub

#End Region
#Region "folder"
    Private Sub FolderAndObsoleteHomes()
        If Not FormType.TypeIsFolderAndObsoleteHomes Then Exit Sub
        ' Obsolete homes and obsolete profiles share this body of FillObsoleteDirectories and
        ' FormObsoleteDirectories.
        Form.FillObsoleteDirectories()

        Form.FormObsoleteDirectories = New FormObsoleteDirectories(Form)
        Form.FormObsoleteDirectories.LoadToForm()

        Form.Show()
    End Sub
    Private Sub FolderAndObsoleteProfiles()
        If Not FormType.TypeIsFolderAndObsoleteProfiles Then Exit Sub
        Form.FillObsoleteDirectories()

        Form.FormObsoleteDirectories = New FormObsoleteDirectories(Form)
        Form.FormObsoleteDirectories.LoadToForm()

        Form.Show()
    End Sub
    Private Sub FolderAndHomeDirectory()
        If Not FormType.TypeIsFolderAndHomeDirectory Then Exit Sub
        ' Home directory and profile path share FillUserDir and FormHomeDirectory.
        Form.FillUserDir()

        Form.FormHomeDirectory = New FormHomeDirectory(Form)
        Form.FormHomeDirectory.LoadToForm()

        Form.Show()
    End Sub
    Private Sub FolderAndProfilePath()
        If Not FormType.TypeIsFolderAndProfilePath Then Exit Sub
        Form.FillUserDir()

        Form.FormHomeDirectory = New FormHomeDirectory(Form)
        Form.FormHomeDirectory.LoadToForm()

        Form.Show()
    End Sub
#End Region
#Region "    Schema    "
    Private Sub SchemaAndAllAttributes()
        If Not FormType.TypeIsSchemaAndAllAttributes Then Exit Sub

        ' The three schema kinds share this body and differ only in the flag tested.
        Form.FillSchema()
        Form.FormSchema = New FormSchema(Form)
        Form.FormSchema.LoadToForm()
        Form.Show()
    End Sub
    Private Sub SchemaAndAllClasses()
        If Not FormType.TypeIsSchemaAndAllClasses Then Exit Sub
        Form.FillSchema()

        Form.FormSchema = New FormSchema(Form)
        Form.FormSchema.LoadToForm()
        Form.Show()
    End Sub
    Private Sub SchemaAndAllExtendedRights()
        If Not FormType.TypeIsSchemaAndAllExtendedRights Then Exit Sub

        Form.FillSchema()
        Form.FormSchema = New FormSchema(Form)
        Form.FormSchema.LoadToForm()
        Form.Show()
    End Sub
#End Region
#Region "check for update    "
    Private Sub CheckForUpdateAndCheck()
        If Not FormType.TypeIsCheckForUpdateAndCheck Then Exit Sub

        ' The update check screen is loaded without a Show call.
        Form.FillCheckforUpdate()
        Form.FormCheckforUpdate = New FormCheckForUpdate(Form)
        Form.FormCheckforUpdate.LoadToForm()
    End Sub
#End Region
#Region "Filter       "
    Private Sub FilterAndExtendfilter()
        If Not FormType.TypeIsFilterAndExtendfilter Then Exit Sub
        Form.FillExtendFilter()
        ' FormFilterRemote must already be set on this window. Scan creates one, but this handler
        ' does not.
        Form.FormFilterRemote.LoadControls(Form)
        Form.Show()
    End Sub
#End Region
#Region "    Exchange    "
    Private Sub ExchangeAndOpen()
        ' Any exception raised while filling is passed to ErrControl and building continues. An item that is
        ' none of the four kinds gets no fill at all.
        Try
            ' IsUser is tested first, so an item that reports both user and contact gets the user
            ' layout.
            If Form.InheritedItem.IsUser Then
                Form.FillExchangeOpenUser()
            ElseIf Form.InheritedItem.IsGroup Then
                Form.FillExchangeOpenGroup()
            ElseIf Form.InheritedItem.IsContact Then
                Form.FillExchangeOpenContact()
            ElseIf Form.InheritedItem.IsDynamicDistributionList Then
                Form.FillExchangeOpenDynamicList()
            End If
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
    End Sub
    Private Sub ExchangeAndOpenCreate()
        Try

            ' The order here differs from ExchangeAndOpen. If an item reports more than one kind,
            ' the first matching test here wins.
            If Form.InheritedItem.IsUser Then
                Form.FillExchangeCreateUser()
            ElseIf Form.InheritedItem.IsGroup Then
                Form.FillExchangeCreateGroup()
            ElseIf Form.InheritedItem.IsDynamicDistributionList Then
                Form.FillExchangeCreateDynamicList()
            ElseIf Form.InheritedItem.IsContact Then
                Form.FillExchangeCreateContact()
            End If
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
    End Sub
#End Region
#Region "    ShareProps     "
    ''' <summary>
    ''' Shared by several share handlers. If the share screen reports itself closed after loading,
    ''' the window closes and the parent is never disabled. Only a screen that stays open disables
    ''' and greys the parent.
    ''' </summary>
    Private Sub DelShare()
        Form.FillShareProps()
        Form.FormShareProps = New FormShareProps(Form)
        Form.FormShareProps.LoadToForm()

        ' IsClosed is read after LoadToForm, so the screen can settle during loading that the
        ' window should not stay.
        If Form.FormShareProps.IsClosed Then Form.Close() : Exit Sub


        ' This runs last, after the share screen is loaded, so SetButtonOk inside it checks the
        ' item as it stands after loading.
        DisAbleMotherGrayButVisible()
    End Sub
    ''' <summary>
    ''' Shared by the four home and profile folder listing kinds, which differ only in the flag that
    ''' selects them.
    ''' </summary>
    Private Sub ListFolderProps()
        Form.FillAdFolderProps()
        Form.FormListAdFolderProps = New FormListAdFolderProps(Form)
        Form.FormListAdFolderProps.LoadToForm()
        ' Unlike DelShare, this path always shows the window and never disables the parent.
        Form.Show()
    End Sub
#End Region

#Region "    Underlying     "
    ''' <summary>
    ''' Turns off maximising on every call. The other steps each depend on their own condition: the
    ''' flag tests in DisAbleMother, NoControlBox and FormFixedSingle, and a non-Nothing
    ''' InheritedItem in SetButtonOk. SetButtonOk reads Form.InheritedItem at this moment, so
    ''' whatever item is set after this call is not the one it checks.
    ''' </summary>
    Private Sub DisAbleMotherGrayButVisible()
        Form.MaximizeBox = False
        DisAbleMother()
        NoControlBox()
        FormFixedSingle()
        SetButtonOk()
    End Sub
#End Region
#Region "     used      "
    Private Sub NoControlBox()
        If Not FormType.IsNoControlBox Then Exit Sub
        ' Removing the control box also removes the title bar close button, so the window can only
        ' be closed through its own controls or code.
        Form.ControlBox = False
    End Sub
    Private Sub FormFixedSingle()
        If Not FormType.IsFixedSingle Then Exit Sub
        ' FixedSingle stops the user from resizing the window by dragging its border.
        Form.FormBorderStyle = FormBorderStyle.FixedSingle
    End Sub

    ''' <summary>
    ''' Needs a non-Nothing AskingForm whenever IsDisAbleMother is set. The parent is disabled and
    ''' both its list views are greyed. The refresh makes the grey show at once rather than on the
    ''' next paint.
    ''' </summary>
    Private Sub DisAbleMother()
        If Not FormType.IsDisAbleMother Then Exit Sub
        ' Disabling the asking form blocks input to it while this window is up. Nothing in this
        ' class enables it again.
        Form.AskingForm.Enabled = False
        ' Both list views are passed to grayItems, so the asking form must have myListView1 and
        ' myListView2.
        Localization.Helpers.ToPageHelper.grayItems(Form.AskingForm.myListView1)
        Localization.Helpers.ToPageHelper.grayItems(Form.AskingForm.myListView2)
        Form.AskingForm.Refresh()
    End Sub
    ''' <summary>
    ''' For a restricted path it writes the profile restriction message to the output box and
    ''' disables myButton1. With no inherited item there is no path to test, so the button is left
    ''' alone.
    ''' </summary>
    Private Sub SetButtonOk()
        If Form.InheritedItem Is Nothing Then Exit Sub
        ' AppIsRestricted is built from the item's AdsPath, and GetIsRestricted gives the answer
        ' used below.
        Dim lRestricted = New AppIsRestricted(Form.InheritedItem.AdsPath).GetIsRestricted()
        If lRestricted Then
            ' A new WriteOutput carries the message, which names the item's text and the current
            ' user's profile group name.
            Dim lDoubleOptionForm = New WriteOutput()
            lDoubleOptionForm.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceThepropertiesofcannotbeadjustedorretrievedduetoaccessrestrictionswhichhavebeensetbyprofile(Form.InheritedItem.Text, Localization.Helpers.AppHelper.AppUser.ProfileGroup.ProfileName))
            Form.myButton1.Enabled = False
        End If
    End Sub
#End Region
#Region "    Lic     "
    ''' <summary>
    ''' Joins the WMI texts of the dependencies into one label. An empty list only greys the panel
    ''' and leaves the label text as it was. Any exception is passed to ErrControl rather than
    ''' thrown to the caller.
    ''' </summary>
    Private Sub FillLabel(ByVal ArrDependency As ArrayList, ByVal lLabel As myLabel, ByVal lPanel As myPanel)
        Try
            ' The Exit Sub follows the colon on the same line, so it runs only when the count is 0
            ' and leaves the label text untouched.
            If ArrDependency.Count = 0 Then lPanel.BackColor = Color.Gray : Exit Sub
            ' lDependency is typed AddDependency, so each ArrayList element is converted on the
            ' way out. An element of another type throws, and the catch below reports it.
            Dim lDependenciesText As String = String.Empty, lDependency As AddDependency
            ' Each item is prefixed with the separator, so for items A and B (separator written as
            ' S) the text becomes "SASB".
            For Each lDependency In ArrDependency
                lDependenciesText &= Localization.StringTable.Separator() & lDependency.WmiItem.Text
            Next
            ' Start 1 with count 1 strips only the first separator, turning "SASB" into "ASB".
            ' Separators between items stay.
            lLabel.Text = Replace(lDependenciesText, Localization.StringTable.Separator(), String.Empty, 1, 1)
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The tests run in order and the first match sets the text: licensed, then zero days, then
    ''' exactly one day, then the day-count message, else the short evaluation text.
    ''' </summary>
    Private Sub DaysLeft(ByVal lLabel As myLabel)
        Try
            ' A licensed copy ends here, so the trial counters are never read for it.
            If Localization.Helpers.AppHelper.IsLicensed Then lLabel.Text = Localization.InterfaceStrings2.strFrInterfaceThisisalicensedversion : Exit Sub

            ' Only exactly 0 is treated as expired. Any value below 0 is not caught here and goes
            ' on to the day-count test.
            If Localization.Helpers.AppHelper.DaysLeft = 0 Then lLabel.Text = Localization.InterfaceStrings2.strFrInterfaceThetrialdatehasexpiredTP : Exit Sub
            ' A count of exactly 1 is tested before the range test, so it gets the singular
            ' message rather than the numbered one.
            If Localization.Helpers.AppHelper.DaysLeft = 1 Then lLabel.Text = Localization.InterfaceStrings2.strFrInterfaceYouhave1trialdayleftTP : Exit Sub
            ' Counts at or below the trial period minus the reminder period show the number of
            ' days. For example, with a period of 30 and a reminder of 7, counts 2 to 23 show the
            ' number and 24 and above get the text on the next line.
            If Localization.Helpers.AppHelper.DaysLeft <= CInt(Localization.TrialSettings.TrialPeriod) - Localization.TrialSettings.ReminderPeriod Then lLabel.Text = Localization.InterfaceStrings2.strFrInterfaceThisisatrialversionmeantforevaluationpurposesonlyYouhavetrialdaysleft(Localization.Helpers.AppHelper.DaysLeft.ToString) : Exit Sub
            lLabel.Text = Localization.InterfaceStrings2.strFrInterfacemeantforevaluationpurposesonly
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
    End Sub
#End Region
End Class
End Namespace

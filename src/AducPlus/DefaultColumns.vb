' Builds the default column layout of one list view or one data grid from a BuildType value. Each
' instance wraps a single control, chosen by the constructor used. The matching build method
' stores the type in a shared field and clears the control. It then calls group helpers in a fixed
' order. Each group helper tests a broad flag, calls narrower sub-helpers that test their own
' flags and append headers, and marks a shared flag that stops the final fallback from adding its
' default pair. Some list helpers also write DefaultColumnCount, PropsRetrievalStart and
' IsShowColumnsDefault on the list view, and any exception is handed to ErrControl.
Namespace AducPlus
''' <summary>
''' Chooses the default column headers and widths for one list view or one data grid, based on a
''' BuildType. The constructor used decides which control an instance serves.
''' </summary>
Public Class DefaultColumns
    ''' <summary>
    ''' Target of every list-view helper, set only by the list-view constructor. Several helpers
    ''' read IsListView1, IsListView2 and IsListView3 from it to choose between layouts for the same
    ''' BuildType. Some also write DefaultColumnCount, PropsRetrievalStart and IsShowColumnsDefault
    ''' on it.
    ''' </summary>
    Private _DefaultListView As myListView
    ''' <summary>
    ''' Target of every grid helper, set only by the grid constructor. It is read only by
    ''' DoBuildGridView and the helpers it calls.
    ''' </summary>
    Private _DefaultDataGrid As myDataGridView
    ''' <summary>
    ''' Assigned at the start of each build call and read by every Add* helper. The helpers take no
    ''' parameters, so it must be set before any of them runs.
    ''' </summary>
    Private _SFormType As BuildType

    ''' <summary>
    ''' Set by any group helper whose type test passes, even when none of its sub-helpers adds a
    ''' column. The fallbacks AddNewWindow and AddBulkViewer add columns only while this is False.
    ''' </summary>
    Private _DefaultColumnsAdded As Boolean
    ''' <summary>
    ''' Leaves _DefaultDataGrid as Nothing. Calling DoBuildGridView on this instance raises a
    ''' NullReferenceException, which its Try block passes to ErrControl.
    ''' </summary>
    Sub New(ByVal sListView As myListView)
        ' Only the reference is stored. No column exists until DoBuildListView runs with a
        ' BuildType.
        _DefaultListView = sListView
    End Sub
    ''' <summary>
    ''' Leaves _DefaultListView as Nothing, so call only DoBuildGridView on an instance made here.
    ''' </summary>
    Sub New(ByVal sDataGrid As myDataGridView)
        ' Only the reference is stored. The grid's columns change only when DoBuildGridView runs
        ' with a non-bulk type.
        _DefaultDataGrid = sDataGrid
    End Sub

    ''' <summary>
    ''' Runs every Add* helper in a fixed order. Each helper tests its own BuildType flag and
    ''' returns early if it does not match. More than one helper can match, and their columns are
    ''' appended in call order.
    ''' </summary>
    Sub DoBuildListView(ByVal sFormType As BuildType)
        ' An exception in any helper stops the build at that point. Columns already appended stay
        ' in the control, because neither Clear nor the earlier Add calls are undone.
        Try
            ' Kept in a field because the helpers take no parameters. The value stays in place
            ' after this call returns, and DoBuildGridView can read it later if its bulk check
            ' exits early.
            _SFormType = sFormType
            ' Reset on each call, so a group matched during an earlier build cannot keep the
            ' fallback from running now.
            _DefaultColumnsAdded = False
            ' Clearing first stops a second call from piling new headers on top of the old ones.
            _DefaultListView.Columns.Clear()
            ' Trace for a type where only IsSearchAd holds among the flags tested below:
            ' AddSearchAd appends name, type and AD location and sets the flag. Every other helper
            ' exits at its first test, and AddNewWindow skips, so the view ends with exactly three
            ' columns.
            AddDelegatedAdministration()
            AddPropertiesStandard()
            AddFilterStandard()
            AddSearchAd()
            ' AddGroupMembership is gated by TypeIsEventViewerAndFind and adds seven event headers
            ' at default width. AddEventViewerEverything, called later, adds the same seven
            ' headers at width 100 under a different flag.
            AddGroupMembership()
            AddFolderPropertiesStandard()
            AddInMembershipColumns()
            AddFolderPropertiesObsolete()
            AddExchangeMailBoxStandard()
            AddSecurityStandard()
            AddNoShowStandard()
            AddRemoteUsersAndGroups()
            ' Headers are never deduplicated. A type that passes the tests of several helpers gets
            ' each helper's columns in call order, so a name column can appear more than once.
            AddListAllStandard()
            AddEventViewerEverything()
            AddThreadedStandard()
            AddTwoListsStandard()
            ' AddMultifoundStandard and AddAskToomanyFoundStandard are called directly rather than
            ' through a group helper, and each sets _DefaultColumnsAdded itself.
            AddMultifoundStandard()
            AddAskToomanyFoundStandard()
            AddLicensingStandard()
            AddAccessTokenStandard()
            ' Runs after every threaded helper. Its writes to DefaultColumnCount and
            ' PropsRetrievalStart replace any values an earlier matching helper set during the
            ' same call.
            AddEventViewerProperties()
            AddSharePermissions()
            AddFolderPropertiesInDialog()
            ' Must stay last. It decides whether to add the fallback name and type columns by
            ' reading _DefaultColumnsAdded, which only the helpers above can set.
            AddNewWindow()
        Catch ex As Exception
            ' ErrControl receives the exception and the method then returns normally. The caller
            ' gets no signal that the build stopped partway.
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Adds five fixed headers at the control's default width. There is no list-view index test, so
    ''' every list view gets the same layout for this type.
    ''' </summary>
    Private Sub AddDelegatedAdministration()
        If Not _SFormType.TypeIsObsoleteAndSelect Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrDomainDNSName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPDCRoleOwner))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrRIDRoleOwner))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrInfrastructureRoleOwner))
        ' Marks the build as handled, so AddNewWindow will not append its name and type pair after
        ' these five columns.
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Adds name, type and canonical name. AddInMembershipColumns, AddMultifoundStandard and
    ''' AddAskToomanyFoundStandard add the same three headers under their own flags.
    ''' </summary>
    Private Sub AddPropertiesStandard()
        If Not _SFormType.TypeIsPropertiesAndLine Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Adds the same three headers and the same 3, 3 and False settings as
    ''' AddThreadedBaseExpandClick. Here they are selected by TypeIsCurUserAndLog and reached
    ''' directly from DoBuildListView rather than through AddThreadedStandard.
    ''' </summary>
    Private Sub AddEventViewerProperties()
        If Not _SFormType.TypeIsCurUserAndLog Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrConnection))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrUserName))

        ' The count and the start value both equal the three headers added above.
        _DefaultListView.DefaultColumnCount = 3
        _DefaultListView.PropsRetrievalStart = 3
        ' DoBuildListView never resets these three properties. When a later build matches a helper
        ' that does not assign them, the control keeps the values written here.
        _DefaultListView.IsShowColumnsDefault = False
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Adds two columns only. Their fixed widths add up to 600, and no list-view index test is
    ''' made.
    ''' </summary>
    Private Sub AddFilterStandard()
        If Not _SFormType.TypeIsFilterAndExtendfilter Then Exit Sub
        ' The filter property column is 200 wide and the value column 400 wide.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFilteronProperty, 200))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrContaining, 400))
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Adds name, type and AD location. AddExchangeSearchGal, AddNoShowAdFoundColumns and
    ''' AddListAllStandardProfiles add the same three headers under their own flags.
    ''' </summary>
    Private Sub AddSearchAd()
        If Not _SFormType.IsSearchAd Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Gated by TypeIsEventViewerAndFind. It adds five WmiLabels headers followed by two
    ''' LocalizedStrings headers, all at the control's default width.
    ''' </summary>
    Private Sub AddGroupMembership()
        If Not _SFormType.TypeIsEventViewerAndFind Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrEventType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrDate))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrTime))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrSource))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrCategory))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEvent))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrComputer))
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Gated by TypeIsEventViewerAndOpenEvent and adds a single description column. Because the
    ''' flag is set, the fallback pair is not added, so the view has one column unless another
    ''' helper also matched.
    ''' </summary>
    Private Sub AddFolderPropertiesStandard()
        If Not _SFormType.TypeIsEventViewerAndOpenEvent Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEventDescription))
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Gated by IsMembership. It adds the same name, type and canonical name trio as
    ''' AddPropertiesStandard.
    ''' </summary>
    Private Sub AddInMembershipColumns()
        If Not _SFormType.IsMembership Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Sets _DefaultColumnsAdded whenever IsFolder holds. If none of the three sub-types matches,
    ''' the view stays empty and does not get the fallback columns.
    ''' </summary>
    Private Sub AddFolderPropertiesObsolete()
        ' The three sub-helpers each test their own folder sub-type. If more than one holds, their
        ' six, seven and three columns are appended one after another.
        If Not _SFormType.IsFolder Then Exit Sub
        AddFolderPropertiesObsoleteHomes()
        AddFolderPropertiesObsoleteProfiles()
        AddRemoteDesktopAndFileWindow()
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' The three sub-helpers test the open, delivery and preview sub-types. The flag is set for any
    ''' IsExchange type, so an Exchange type that none of them matches leaves the list view empty.
    ''' </summary>
    Private Sub AddExchangeMailBoxStandard()
        If Not _SFormType.IsExchange Then Exit Sub
        AddExchangePropertiesExchange()
        AddExchangeSearchGal()
        AddExchangePreview()
        _DefaultColumnsAdded = True
    End Sub

    Private Sub AddSecurityStandard()
        ' Or evaluates both flags. All four AD and file-system sub-helpers are called, and each
        ' one checks its own sub-type.
        If Not (_SFormType.IsAdSecurity Or _SFormType.IsFsSecurity) Then Exit Sub
        AddSecurityChangeStandard()
        AddFsSecurityChangeStandard()
        AddSecurityCopyStandard()
        AddFsSecurityCopyStandard()
        ' Set even when none of the four sub-helpers matched. A security type that satisfies none
        ' of their tests therefore leaves the list view empty instead of getting the fallback.
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Exactly one of the two sub-helpers adds columns. The second one runs for every IsNoShow type
    ''' that is not AdFound.
    ''' </summary>
    Private Sub AddNoShowStandard()
        If Not _SFormType.IsNoShow Then Exit Sub
        AddNoShowAdFoundColumns()
        AddNoShowDeletedGroupColumns()
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Called last among the helpers, just before the fallback. The home sub-helper adds 14 columns
    ''' and the profile sub-helper 13, so a type satisfying both pairs of flags ends with 27.
    ''' </summary>
    Private Sub AddFolderPropertiesInDialog()
        If Not _SFormType.IsAdFolderProps Then Exit Sub
        AddFolderPropsAdHomeObsolete()
        AddFolderPropsAdProfileObsolete()

        ' Set for any IsAdFolderProps type, even when neither the home pair nor the profile pair
        ' of flags holds.
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Each of the five sub-helpers tests its own remote sub-type. Users and groups gets four
    ''' columns, the service and dependencies variants six, base service five, and process five.
    ''' </summary>
    Private Sub AddRemoteUsersAndGroups()
        If Not _SFormType.IsRemote Then Exit Sub
        AddRemoteUsersAndGroupsStandard()
        AddRemoteServicePropertiesColumns()
        AddRemoteServicePropertiesWin32_BaseService()
        AddRemoteServicePropertiesWin32_Process()
        AddBaseServiceDependenciesDialog()
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Among the six sub-helpers, only AddListAllEffectiveMemOf changes DefaultColumnCount,
    ''' PropsRetrievalStart or IsShowColumnsDefault. The other five only append headers.
    ''' </summary>
    Private Sub AddListAllStandard()
        If Not _SFormType.IsListAll Then Exit Sub
        AddListAllBaseList()
        AddListAllBasePrinters()
        AddListAllEffectiveMemOf()
        AddListAllBaseDelObject()
        AddListAllStandardProfiles()
        AddListAllBasePolicies()
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Tests the same flag as its only sub-helper, AddEventViewerEverything2. The seven width-100
    ''' columns, 700 in total, are therefore added exactly when this flag holds.
    ''' </summary>
    Private Sub AddEventViewerEverything()
        If Not _SFormType.TypeIsEventviewerAndAll Then Exit Sub
        AddEventViewerEverything2()
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Each of the fourteen sub-helpers makes its own test. Several branch on IsListView1 versus
    ''' IsListView2, so one BuildType can give different layouts to different list views.
    ''' </summary>
    Private Sub AddThreadedStandard()
        If Not _SFormType.IsThreaded Then Exit Sub
        AddThreadedBaseScanCurrentUserWithPing()
        AddThreadedBaseMultipleServices()
        AddThreadedBaseScanService()
        AddThreadedBaseScanProcess()
        AddThreadedBaseOpenEventUserList()
        AddThreadedBaseOpenEventComputerList()
        AddThreadedBaseScanRegisteryString()
        AddThreadedBaseDisconnect()
        AddThreadedBaseScanRegisteryNotSet()
        AddThreadedBaseExpandClick()
        AddThreadedBaseExpandDblClick()
        AddThreadedBaseScanSchedule()
        AddThreadedBaseScanEvent()
        AddThreadedBaseScanRegistery()
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' The only sub-helper, AddMultifoundStandard2, requires IsPrinters. An IsTwoLists type without
    ''' IsPrinters still sets the flag and so ends with no columns and no fallback.
    ''' </summary>
    Private Sub AddTwoListsStandard()
        If Not _SFormType.IsTwoLists Then Exit Sub
        AddMultifoundStandard2()
        _DefaultColumnsAdded = True
    End Sub
    Private Sub AddMultifoundStandard()
        ' Same three columns as AddAskToomanyFoundStandard. It is called directly from
        ' DoBuildListView rather than through a group helper.
        If Not _SFormType.TypeIsAskAndMultipleFound Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Adds the same headers as AddMultifoundStandard. The two are told apart only by their ask
    ''' flags.
    ''' </summary>
    Private Sub AddAskToomanyFoundStandard()
        If Not _SFormType.TypeIsAskAndTooManyFound Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Both licensing layouts use fixed widths. The enter layout totals 550 (140 + 130 + 160 +
    ''' 120). The show-all layout fixes 410 across its first three columns and leaves the location
    ''' column at the default width.
    ''' </summary>
    Private Sub AddLicensingStandard()
        If Not _SFormType.IsLicense Then Exit Sub
        AddLicensingEnter()
        AddLicensingShowAll()
        _DefaultColumnsAdded = True
    End Sub

    ''' <summary>
    ''' Sets the flag for any view that passes the test. A list view that is none of ListView1,
    ''' ListView2 or ListView3 gets no columns from AddAccessTokenAllProps, so it stays empty.
    ''' </summary>
    Private Sub AddAccessTokenStandard()
        If Not _SFormType.TypeIsAccessTokenAndAccessTokenRoot Then Exit Sub
        AddAccessTokenAllProps()
        _DefaultColumnsAdded = True
    End Sub
    Private Sub AddSharePermissions()
        If Not _SFormType.IsSharePermissions Then Exit Sub
        ' A list view that is neither ListView1 nor ListView2 gets no columns here. The flag below
        ' is still set, so the fallback does not run for it either.
        If _DefaultListView.IsListView1 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        ElseIf _DefaultListView.IsListView2 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderName))
        End If
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Fallback for types that no helper claimed: a name column and a type column. It is also
    ''' skipped when IsNewWindow holds, which leaves the view with no columns.
    ''' </summary>
    Private Sub AddNewWindow()
        ' Example: a type that no helper claimed and that is not IsNewWindow ends with exactly two
        ' columns, name at index 0 and type at index 1.
        If _DefaultColumnsAdded Then Exit Sub
        ' Tested after the flag, so IsNewWindow matters only when no helper has matched.
        If _SFormType.IsNewWindow Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
    End Sub
    ''' <summary>
    ''' Repeats the flag test of its caller, AddAccessTokenStandard, so it adds nothing if called
    ''' with any other type.
    ''' </summary>
    Private Sub AddAccessTokenAllProps()
        If Not _SFormType.TypeIsAccessTokenAndAccessTokenRoot Then Exit Sub
        ' ListView1 puts SamName first. ListView2 and ListView3 put AdName first and share the
        ' other four columns. Only those two set DefaultColumnCount and PropsRetrievalStart;
        ' ListView1 keeps whatever values the control already had.
        If _DefaultListView.IsListView1 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrObjectSID))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrTokenParent))
        ElseIf _DefaultListView.IsListView2 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrObjectSID))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrTokenParent))
            ' 5 equals the five headers added just above.
            _DefaultListView.DefaultColumnCount = 5
            ' The count is 5 while the start is 1, so these two values differ here.
            ' AddThreadedBaseDisconnect and the ListView1 branch of AddMultifoundStandard2 follow
            ' the same pattern.
            _DefaultListView.PropsRetrievalStart = 1
        ElseIf _DefaultListView.IsListView3 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrObjectSID))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrTokenParent))
            _DefaultListView.DefaultColumnCount = 5
            _DefaultListView.PropsRetrievalStart = 1
        End If
    End Sub
    ''' <summary>
    ''' Adds six headers. The profiles variant below inserts an owner column before explicit rights,
    ''' making seven, so the explicit-rights column sits at index 5 here and at index 6 there.
    ''' </summary>
    Private Sub AddFolderPropertiesObsoleteHomes()
        If Not _SFormType.TypeIsFolderAndObsoleteHomes Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanbedeleted))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderSize))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderNameexistsinDomain))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderNameexistsinACL))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrExplicitRights))
    End Sub
    Private Sub AddFolderPropertiesObsoleteProfiles()
        If Not _SFormType.TypeIsFolderAndObsoleteProfiles Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanbedeleted))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderSize))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderNameexistsinDomain))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderNameexistsinACL))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderNameisOwner))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrExplicitRights))
    End Sub
    ''' <summary>
    ''' Adds folder name, file size and last write time at default width. It is reached only through
    ''' AddFolderPropertiesObsolete, so IsFolder must also hold.
    ''' </summary>
    Private Sub AddRemoteDesktopAndFileWindow()
        If Not _SFormType.TypeIsRemoteDesktopAndFileWindow Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFolderName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFileSize))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLastWriteTime))
    End Sub
    Private Sub AddExchangePropertiesExchange()
        If Not (_SFormType.TypeIsExchangeAndOpenExchange Or _SFormType.TypeIsExchangeAndOpenFromMenu) Then Exit Sub
        ' The first header has no text and a width of 0, so Type and Address sit at indices 1 and
        ' 2.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(String.Empty, 0))
        ' The widths 0, 100 and 350 add up to 450 for the three columns.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType, 100))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAddress, 350))
    End Sub
    Private Sub AddExchangeSearchGal()
        ' Either delivery flag selects the same name, type and AD location trio at default width.
        If Not (_SFormType.TypeIsExchangeAndDeliveryRestrictions Or _SFormType.TypeIsExchangeAndDeliveryOptions) Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub
    Private Sub AddExchangePreview()
        If Not _SFormType.TypeIsExchangeAndPreview Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        ' Only type and alias get a fixed width of 70. Name, version and location use the
        ' control's default.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType, 70))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAlias, 70))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrmsexchVersion))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub

    ''' <summary>
    ''' The direct variant and the from-menu variant share this code. Whether seven or three columns
    ''' are added depends only on whether the view is ListView2.
    ''' </summary>
    Private Sub AddSecurityChangeStandard()
        If Not (_SFormType.TypeIsSecurityAndChange Or _SFormType.TypeIsSecurityAndChangeFromMenu) Then Exit Sub
        If _DefaultListView.IsListView2 Then
            ' The name column is added with width 0 and stays at index 0. Type is the first column
            ' with a width.
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName, 0))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType, 40))
            ' The six columns after the zero-width name take 40 + 150 + 100 + 150 + 100 + 100 =
            ' 640.
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPermission, 150))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrRightType, 100))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrInheritedFrom, 150))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrApplyTo, 100))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLimitToContainer, 100))
        Else
            ' Any view other than ListView2 gets name, type and a canonical name 280 wide.
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName, 280))
        End If
    End Sub


    ''' <summary>
    ''' File-system counterpart of AddSecurityChangeStandard, with the same widths and the same
    ''' ListView2 split. AddSecurityStandard calls both on every IsAdSecurity or IsFsSecurity type,
    ''' and each checks its own change flags.
    ''' </summary>
    Private Sub AddFsSecurityChangeStandard()
        If Not (_SFormType.TypeIsFsSecAndChange Or _SFormType.TypeIsFsSecAndChangeFromMenu) Then Exit Sub
        If _DefaultListView.IsListView2 Then
            ' Same layout as AddSecurityChangeStandard, but the first column is SamName instead of
            ' AdName.
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamName, 0))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType, 40))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPermission, 150))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrRightType, 100))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrInheritedFrom, 150))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrApplyTo, 100))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLimitToContainer, 100))
        Else
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName, 280))
        End If
    End Sub

    ''' <summary>
    ''' Either AD copy flag adds two headers. No list-view index test is made and no control
    ''' settings are changed.
    ''' </summary>
    Private Sub AddSecurityCopyStandard()
        If Not (_SFormType.TypeIsSecurityAndCopyObjectToObject Or _SFormType.TypeIsSecurityAndCopyRuleToObject) Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
    End Sub

    ''' <summary>
    ''' File-system copy counterpart of AddSecurityCopyStandard, with SamName in place of AdName.
    ''' </summary>
    Private Sub AddFsSecurityCopyStandard()
        If Not (_SFormType.TypeIsFsSecAndCopyObjectToObject Or _SFormType.TypeIsFsSecAndCopyRuleToObject) Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
    End Sub

    ''' <summary>
    ''' Reached only through AddNoShowStandard. It adds the same name, type and AD location trio as
    ''' AddSearchAd.
    ''' </summary>
    Private Sub AddNoShowAdFoundColumns()
        If Not _SFormType.TypeIsNoShowAndAdFound Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub

    Private Sub AddNoShowDeletedGroupColumns()
        ' Negated test: this runs for any type that is not AdFound. It relies on being called only
        ' from AddNoShowStandard, which has already checked IsNoShow.
        If _SFormType.TypeIsNoShowAndAdFound Then Exit Sub
        ' Adds four columns at default width: name, when changed, object SID and last known
        ' parent.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrWhenChanged))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrObjectSID))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLastKnownParent))
    End Sub
    Private Sub AddFolderPropsAdHomeObsolete()
        ' Exits only when both flags are False. Either the direct variant or the menu variant adds
        ' the fourteen home-folder columns.
        If Not _SFormType.TypeIsFileSystemAndSharingListHomeProps AndAlso Not _SFormType.TypeIsFileSystemAndSharingListHomePropsMenu Then Exit Sub
        ' The first header is the only one this layout shares with the profile layout. The other
        ' thirteen headers are all home-specific.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDirectory))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDrive))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveServer))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveLocalPath))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveShareName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveIsSharedasUsername))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveIsSharedasDirectoryName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDirectoryNameexistsasShare))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDirectoryOtherShares))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDirectoryAllShares))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveShareComment))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveShareAllowMaximum))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrHomeDriveShareMaximumAllowed))
    End Sub
    Private Sub AddFolderPropsAdProfileObsolete()
        ' Same rule using the profile flags; adds thirteen columns.
        If Not _SFormType.TypeIsFileSystemAndSharingListProfileProps AndAlso Not _SFormType.TypeIsFileSystemAndSharingListProfilePropsMenu Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfilepath))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileServer))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileLocalPath))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileShareName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileIsSharedasUsername))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileIsSharedasDirectoryName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileNameexistsasShare))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileOtherShares))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileAllShares))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileShareComment))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileShareAllowMaximum))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrProfileShareMaximumAllowed))
    End Sub
    ''' <summary>
    ''' Adds four columns led by SamName rather than AdName, with description last.
    ''' </summary>
    Private Sub AddRemoteUsersAndGroupsStandard()
        If Not _SFormType.IsRemoteUsersAndGroups Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCanonicalName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrDescription))
    End Sub
    Private Sub AddRemoteServicePropertiesColumns()
        ' Adds six WmiLabels headers. AddBaseServiceDependenciesDialog adds the identical six
        ' under its own flag.
        If Not _SFormType.TypeIsRemoteAndWin32_Service Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrWmiDescription))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceState))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStartMode))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStatus))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrLogOnAs))
    End Sub

    ''' <summary>
    ''' Called only from AddRemoteUsersAndGroups, so it adds columns only when IsRemote also holds.
    ''' </summary>
    Private Sub AddBaseServiceDependenciesDialog()
        If Not _SFormType.TypeIsDialogAndSDependencies Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrWmiDescription))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceState))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStartMode))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStatus))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrLogOnAs))
    End Sub
    ''' <summary>
    ''' Same columns as AddRemoteServicePropertiesColumns, without LogOnAs.
    ''' </summary>
    Private Sub AddRemoteServicePropertiesWin32_BaseService()
        If Not _SFormType.TypeIsRemoteAndWin32_BaseService Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrWmiDescription))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceState))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStartMode))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStatus))
    End Sub

    ''' <summary>
    ''' Adds five default-width WmiLabels columns: process name, user name, CPU, memory usage and
    ''' threads. No list-view index test is made.
    ''' </summary>
    Private Sub AddRemoteServicePropertiesWin32_Process()
        If Not _SFormType.TypeIsRemoteAndWin32_Process Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrProcessName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrUserName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrCPU))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrMemoryUsage))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrThreads))
    End Sub
    ''' <summary>
    ''' Adds name and type, with operating system as the third column.
    ''' </summary>
    Private Sub AddListAllBaseList()
        If Not _SFormType.TypeIsListAllAndList Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrOperatingSystem))
    End Sub

    ''' <summary>
    ''' Adds the same four printer-related headers as the ListView2 branch of
    ''' AddMultifoundStandard2. Here the printer name comes before the print server and no widths
    ''' are fixed.
    ''' </summary>
    Private Sub AddListAllBasePrinters()
        If Not _SFormType.TypeIsListAllAndPrinters Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPrinterName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPrintServer))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPrinterUNCpad))
    End Sub
    ''' <summary>
    ''' Adds the same two columns as the AddNewWindow fallback. Because AddListAllStandard sets the
    ''' flag, the fallback does not add a second pair.
    ''' </summary>
    Private Sub AddListAllBasePolicies()
        If Not _SFormType.TypeIsListAllAndPolicies Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
    End Sub

    Private Sub AddListAllEffectiveMemOf()
        If Not _SFormType.IsEffectiveMemOfWithOrigin Then Exit Sub
        ' Origin comes before the name here, unlike the other list-all layouts.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrMembershipOrigin))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        ' 2 matches the two headers above.
        _DefaultListView.DefaultColumnCount = 2
        ' Like the count, the start is 2, one past the origin and name columns at indices 0 and 1.
        _DefaultListView.PropsRetrievalStart = 2
        _DefaultListView.IsShowColumnsDefault = False
    End Sub
    ''' <summary>
    ''' Adds name and type with last known parent as the third column, where other list-all layouts
    ''' place AD location or operating system.
    ''' </summary>
    Private Sub AddListAllBaseDelObject()
        If Not _SFormType.TypeIsListAllAndDelObject Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLastKnownParent))
    End Sub
    ''' <summary>
    ''' Reached only through AddEventViewerEverything, which tests the same flag. It adds seven
    ''' columns of width 100 each, 700 in total.
    ''' </summary>
    Private Sub AddEventViewerEverything2()
        If Not _SFormType.TypeIsEventviewerAndAll Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrEventType, 100))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrDate, 100))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrTime, 100))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrSource, 100))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrCategory, 100))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEvent, 100))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrComputer, 100))
    End Sub

    Private Sub AddListAllStandardProfiles()
        ' Any one of four flags selects this layout. IsEffectiveMemOfWithOrigin is tested
        ' separately, in AddListAllEffectiveMemOf.
        If Not (_SFormType.TypeIsListAllAndProfiles Or _SFormType.TypeIsListAllAndNewWindow Or _SFormType.IsEffectiveMemOf Or _SFormType.IsEffectiveMem) Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub

    ''' <summary>
    ''' ListView1 gets eight service columns. ListView2 gets name, connection at 300 and description
    ''' at 500, for 800 fixed across the last two. Any other view gets nothing here, yet
    ''' AddThreadedStandard still sets the flag.
    ''' </summary>
    Private Sub AddThreadedBaseMultipleServices()
        If Not _SFormType.IsMultipleRCPServices Then Exit Sub
        If _DefaultListView.IsListView1 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrComputer))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServicePathtoexecutable))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrWmiDescription))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceState))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStartMode))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStatus))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrLogOnAs))
            ' DefaultColumnCount is 2 even though eight headers are added. It covers the service
            ' name and computer columns at the front.
            _DefaultListView.DefaultColumnCount = 2
            _DefaultListView.PropsRetrievalStart = 2
        ElseIf _DefaultListView.IsListView2 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrConnection, 300))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEventDescription, 500))
        End If
    End Sub

    ''' <summary>
    ''' Gated by IsScanLocal. The ListView2 layout is name, connection at width 600 and description
    ''' at the default width, the same as the scan-service and scan-process helpers.
    ''' </summary>
    Private Sub AddThreadedBaseScanCurrentUserWithPing()
        If Not _SFormType.IsScanLocal Then Exit Sub
        If _DefaultListView.IsListView1 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrComputer))
            ' The third column depends on whether the scan is for groups or for users. If neither
            ' flag holds, ListView1 has only two columns. DefaultColumnCount is 2 in every case.
            If _SFormType.TypeIsThreadedAndScanLocalGroup Then
                _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamMembers))
            ElseIf _SFormType.TypeIsThreadedAndScanLocalUser Then
                _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrSamMemberOf))
            End If
            _DefaultListView.DefaultColumnCount = 2
            _DefaultListView.PropsRetrievalStart = 2
        ElseIf _DefaultListView.IsListView2 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrConnection, 600))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEventDescription))
        End If
    End Sub

    ''' <summary>
    ''' Uses the same eight-column ListView1 layout and 2 and 2 settings as
    ''' AddThreadedBaseMultipleServices. In the ListView2 layout, connection is 600 wide instead of
    ''' 300 and description has no fixed width.
    ''' </summary>
    Private Sub AddThreadedBaseScanService()
        If Not _SFormType.TypeIsThreadedAndScanService Then Exit Sub
        If _DefaultListView.IsListView1 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrComputer))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServicePathtoexecutable))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrWmiDescription))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrServiceState))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStartMode))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrStatus))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrLogOnAs))

            ' As with multiple services, only the first two of the eight headers are counted.
            _DefaultListView.DefaultColumnCount = 2
            _DefaultListView.PropsRetrievalStart = 2

        ElseIf _DefaultListView.IsListView2 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrConnection, 600))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEventDescription))
        End If
    End Sub

    ''' <summary>
    ''' ListView1 gets three columns, with the executable path last. ListView2 gets the same
    ''' three-column layout used by the other scan helpers.
    ''' </summary>
    Private Sub AddThreadedBaseScanProcess()
        If Not _SFormType.TypeIsThreadedAndScanProcess Then Exit Sub
        If _DefaultListView.IsListView1 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrProcessName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrComputer))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrProcessPathtoexecutable))
            ' Counts the process name and computer columns, not the path column.
            _DefaultListView.DefaultColumnCount = 2
            _DefaultListView.PropsRetrievalStart = 2
        ElseIf _DefaultListView.IsListView2 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrConnection, 600))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEventDescription))
        End If
    End Sub
    Private Sub AddThreadedBaseOpenEventUserList()
        ' Both the direct and the scan variant of last logon use this layout. Count and start are
        ' both 4, matching the four headers.
        If Not (_SFormType.IsLastLogon Or _SFormType.IsScanLastLogon) Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLastLogon))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLoggedonlasttoServer))
        _DefaultListView.DefaultColumnCount = 4
        _DefaultListView.PropsRetrievalStart = 4
        _DefaultListView.IsShowColumnsDefault = False
    End Sub
    Private Sub AddThreadedBaseOpenEventComputerList()
        ' Same four columns and settings as AddThreadedBaseOpenEventUserList, selected by
        ' IsFilterOnObsolete.
        If Not _SFormType.IsFilterOnObsolete Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLastLogon))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLoggedonlasttoServer))
        _DefaultListView.DefaultColumnCount = 4
        _DefaultListView.PropsRetrievalStart = 4
        _DefaultListView.IsShowColumnsDefault = False
    End Sub

    ''' <summary>
    ''' Either disabled flag gives a two-column name and AD location layout. No control settings are
    ''' changed.
    ''' </summary>
    Private Sub AddThreadedBaseScanRegisteryString()

        If Not (_SFormType.IsDisabled Or _SFormType.IsScanDisabled) Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub
    Private Sub AddThreadedBaseDisconnect()

        ' Gated by IsEmpty. It adds name, members and email and sets a count of 3. It is the only
        ' helper that pairs a count of 3 with a start of 1.
        If Not _SFormType.IsEmpty Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdMembers))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrEmail))
        _DefaultListView.DefaultColumnCount = 3
        ' Three headers, but PropsRetrievalStart is 1. Here the start differs from the count,
        ' unlike the helpers where both equal the number of headers.
        _DefaultListView.PropsRetrievalStart = 1
        _DefaultListView.IsShowColumnsDefault = False
    End Sub

    ''' <summary>
    ''' Adds the same name and type pair as the fallback. Because AddThreadedStandard sets the flag,
    ''' the fallback does not add the pair again.
    ''' </summary>
    Private Sub AddThreadedBaseScanRegisteryNotSet()
        If Not _SFormType.IsCrissCross Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType))
    End Sub
    Private Sub AddThreadedBaseExpandClick()
        If Not _SFormType.TypeIsThreadedAndCurUsers Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrConnection))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.WmiLabels.strFrUserName))
        _DefaultListView.DefaultColumnCount = 3
        _DefaultListView.PropsRetrievalStart = 3
        _DefaultListView.IsShowColumnsDefault = False
    End Sub
    Private Sub AddThreadedBaseExpandDblClick()
        If Not _SFormType.IsShut Then Exit Sub
        ' Only ListView1 gets a column. Other views under IsShut get nothing, while
        ' AddThreadedStandard still sets the flag.
        If Not _DefaultListView.IsListView1 Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
    End Sub

    Private Sub AddThreadedBaseScanSchedule()
        If Not _SFormType.TypeIsThreadedAndSendDesktopMessage Then Exit Sub
        ' Same ListView1-only rule as AddThreadedBaseExpandDblClick.
        If Not _DefaultListView.IsListView1 Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
    End Sub
    Private Sub AddThreadedBaseScanEvent()
        ' Either flag gives name and AD location, the same two columns as
        ' AddThreadedBaseScanRegisteryString and AddThreadedBaseScanRegistery.
        If Not (_SFormType.IsAll Or _SFormType.IsScanAll) Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub

    Private Sub AddThreadedBaseScanRegistery()

        ' Gated by TypeIsThreadedAndCurrentUser. It adds the same name and AD location pair at
        ' default width.
        If Not _SFormType.TypeIsThreadedAndCurrentUser Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub
    Private Sub AddMultifoundStandard2()
        ' Selected by IsPrinters even though it is called from AddTwoListsStandard. ListView1 and
        ' ListView2 get different layouts, and any other view gets nothing.
        If Not _SFormType.IsPrinters Then Exit Sub
        If _DefaultListView.IsListView1 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrFromDomain, 80))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrCurrentlyLoggedon, 50))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrDataObtainedFrom, 125))
            ' DefaultColumnCount 4 equals the four headers above, while PropsRetrievalStart is 1.
            _DefaultListView.DefaultColumnCount = 4
            _DefaultListView.PropsRetrievalStart = 1
            _DefaultListView.IsShowColumnsDefault = False
        ElseIf _DefaultListView.IsListView2 Then
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName))
            ' The server, printer, UNC path and remarks columns take 140, 82, 100 and 120, 442 in
            ' total. The name column uses the default width.
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPrintServer, 140))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPrinterName, 82))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrPrinterUNCpad, 100))
            _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrRemarks, 120))
        End If
    End Sub

    Private Sub AddLicensingEnter()
        If Not _SFormType.TypeIsLicenseAndEnter Then Exit Sub
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName, 140))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType, 130))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrLicenseCode, 160))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrNumberOfAllows, 120))
    End Sub
    Private Sub AddLicensingShowAll()
        If Not _SFormType.TypeIsLicenseAndShowAll Then Exit Sub
        ' Name and display name are 140 wide and type is 130. Location has no width, so it uses
        ' the control's default.
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrAdName, 140))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrDisplayName, 140))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrType, 130))
        _DefaultListView.Columns.Add(New myListViewColumnHeader(AppGlobals.LocalizedStrings.strFrADLocation))
    End Sub

    ''' <summary>
    ''' Builds grid columns the same way DoBuildListView builds list columns: clear, run each
    ''' helper, then use AddBulkViewer as the fallback.
    ''' </summary>
    Sub DoBuildGridView(ByVal sFormType As BuildType)
        ' As in DoBuildListView, an exception stops the build partway, leaves any columns already
        ' added in place, and goes to ErrControl. The method still returns normally.
        Try
            ' This check runs before _SFormType is assigned and before Clear. For bulk types the
            ' grid therefore keeps its existing columns, and _SFormType keeps the value from the
            ' previous call.
            If Not ShowOwnerGrid(sFormType) Then Exit Sub
            _SFormType = sFormType
            _DefaultColumnsAdded = False
            _DefaultDataGrid.Columns.Clear()
            ' Trace for a type where IsSchema and TypeIsSchemaAndAllClasses hold and no other
            ' tested flag does: AddPropertiesSchema adds SamName, SchemaGUID, SubclassOf and
            ' Description and sets the flag. AddBulkViewer then exits, so the grid ends with four
            ' columns.
            AddGridViewIfExchange()
            AddPropertiesSchema()
            AddSecurityAddEdit()
            AddGridSharePermissions()
            AddGridThreadedStandard()
            AddShareHomeProfiles()
            ' Must stay last. It reads _DefaultColumnsAdded, which the helpers above set.
            AddBulkViewer()
        Catch ex As Exception
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns False for bulk types and True for every other type. The IsBulk branch has no Return
    ''' statement, so the Function yields its default value, False.
    ''' </summary>
    Private Function ShowOwnerGrid(ByVal a As BuildType) As Boolean
        If a.IsBulk Then
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Either Exchange sub-helper adds Attribute followed by Value. Attribute is 180 wide for the
    ''' open types and 150 for custom attributes, and Value has no fixed width in both.
    ''' </summary>
    Private Sub AddGridViewIfExchange()
        If Not _SFormType.IsExchange Then Exit Sub
        AddGridColumnsExchangeProps()
        AddGridColumnsExchangeCustomAtts()
        _DefaultColumnsAdded = True
    End Sub

    Private Sub AddPropertiesSchema()
        ' Each of the three schema sub-helpers tests its own flag. The attribute and class layouts
        ' pass True with no width, while the extended-rights layout uses the one-argument
        ' constructor.
        If Not _SFormType.IsSchema Then Exit Sub
        AddGridColumnsSchemaAllAttributes()
        AddGridColumnsSchemaAllClasses()
        AddGridColumnsSchemaAllExtendedRights()
        _DefaultColumnsAdded = True
    End Sub
    Private Sub AddSecurityAddEdit()
        ' Same flag test as the list-view AddSecurityStandard. Only the add and edit sub-types add
        ' grid columns.
        If Not (_SFormType.IsAdSecurity Or _SFormType.IsFsSecurity) Then Exit Sub
        AddGridColumnsSecurityAddEdit()
        _DefaultColumnsAdded = True
    End Sub
    Private Sub AddGridSharePermissions()
        If Not _SFormType.IsSharePermissions Then Exit Sub

        AddGridColumnsSharePermissions()
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Has no type test of its own; only AddGridSharePermissions calls it. Uses the same three
    ''' columns and widths as AddGridColumnsSecurityAddEdit.
    ''' </summary>
    Private Sub AddGridColumnsSharePermissions()

        ' The widths 225, 60 and 130 add up to 415. All three columns pass False as the second
        ' argument.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrPermission, False, 225))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrAllow, False, 60))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrDeny, False, 130))

    End Sub
    ''' <summary>
    ''' Has no type test; it is reached only through AddShareHomeProfiles.
    ''' </summary>
    Private Sub AddGridColumnsHomeProfiles()
        ' Widths are 220 and 200. The AddBulkViewer fallback uses the same two headers, with
        ' SamName at 190 and no fixed width for Value.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSamName, False, 220))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrValue, False, 200))
    End Sub
    ''' <summary>
    ''' Sets the flag for any threaded type, even when none of the five layouts matches. In that
    ''' case the grid stays empty instead of getting the fallback.
    ''' </summary>
    Private Sub AddGridThreadedStandard()
        If Not _SFormType.IsThreaded Then Exit Sub
        ' Each of the five sub-helpers tests its own threaded flag. Every column they add passes
        ' True as the second constructor argument.
        AddThreadedBasePingUpDown()
        AddGridColumnsLogoff()
        AddGridColumnsPasswordSet()
        AddGridColumnsComputerNameSet()
        AddGridColumnsDesktopMessage()
        _DefaultColumnsAdded = True
    End Sub

    Private Sub AddShareHomeProfiles()
        If Not _SFormType.IsShareHomeOrProf Then Exit Sub
        AddGridColumnsHomeProfiles()
        _DefaultColumnsAdded = True
    End Sub
    ''' <summary>
    ''' Despite the name, this is the general grid fallback. It adds SamName (190 wide) and Value
    ''' when no helper above matched.
    ''' </summary>
    Private Sub AddBulkViewer()
        ' Unlike AddNewWindow, there is no second exit here. Every non-bulk type that no helper
        ' claimed gets exactly these two columns.
        If _DefaultColumnsAdded Then Exit Sub
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSamName, False, 190))
        ' No width is passed, so Value uses whatever the two-argument constructor sets.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrValue, False))
    End Sub

    Private Sub AddGridColumnsExchangeProps()
        If Not (_SFormType.TypeIsExchangeAndOpenExchange Or _SFormType.TypeIsExchangeAndOpenFromMenu) Then Exit Sub
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrAttribute, False, 180))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrValue, False))
    End Sub
    Private Sub AddGridColumnsExchangeCustomAtts()
        If Not _SFormType.TypeIsExchangeAndCustomAttributes Then Exit Sub
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrAttribute, False, 150))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrValue, False))
    End Sub
    Private Sub AddGridColumnsSchemaAllAttributes()
        If Not _SFormType.TypeIsSchemaAndAllAttributes Then Exit Sub
        ' Adds six columns, all built with True and no width argument.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSamName, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSchemaGUID, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrIsSingleValued, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrIsOnTombstonedObject, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrIsInGlobalCatalog, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrDescription, True))
    End Sub
    Private Sub AddGridColumnsSchemaAllClasses()
        If Not _SFormType.TypeIsSchemaAndAllClasses Then Exit Sub
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSamName, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSchemaGUID, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSubclassOf, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrDescription, True))
    End Sub

    Private Sub AddGridColumnsSchemaAllExtendedRights()
        If Not _SFormType.TypeIsSchemaAndAllExtendedRights Then Exit Sub
        ' These three are the only grid columns built with the one-argument constructor, so both
        ' the flag and the width come from its defaults.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrSamName))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrRightsGUID))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrDisplayName))
    End Sub

    Private Sub AddGridColumnsSecurityAddEdit()
        ' Any of the four add or edit flags, AD or file system, selects the same three columns.
        If Not (_SFormType.TypeIsFsSecAndEditRight Or _SFormType.TypeIsFsSecAndAddRight Or _SFormType.TypeIsSecurityAndEditRight Or _SFormType.TypeIsSecurityAndAddRight) Then Exit Sub
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrPermission, False, 225))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrAllow, False, 60))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrDeny, False, 130))
    End Sub
    Private Sub AddThreadedBasePingUpDown()
        ' Restart, shutdown and ping share one layout.
        If Not (_SFormType.TypeIsThreadedAndRestart Or _SFormType.TypeIsThreadedAndShutdown Or _SFormType.TypeIsThreadedAndPing) Then Exit Sub
        ' Adds five columns. Status and ping take their headers from WmiLabels, and the other
        ' three from LocalizedStrings.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrComputer, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrConnection, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrRoundtripTime, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.WmiLabels.strFrStatus, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.WmiLabels.strFrPing, True))
    End Sub
    ''' <summary>
    ''' Adds four columns: computer, connection, status and user name, all with True and no width.
    ''' </summary>
    Private Sub AddGridColumnsLogoff()
        If Not _SFormType.TypeIsThreadedAndLogoff Then Exit Sub
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrComputer, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrConnection, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.WmiLabels.strFrStatus, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.WmiLabels.strFrUserName, True))
    End Sub
    Private Sub AddGridColumnsDesktopMessage()
        If Not _SFormType.TypeIsThreadedAndSendDesktopMessage Then Exit Sub
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrComputer, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrConnection, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.WmiLabels.strFrUserName, True))
        ' Same columns as AddGridColumnsLogoff, but with UserName before Status.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.WmiLabels.strFrStatus, True))
    End Sub
    Private Sub AddGridColumnsPasswordSet()
        If Not _SFormType.TypeIsThreadedAndPasswordSet Then Exit Sub
        ' Every column here has a fixed width of 150.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrComputer, True, 150))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrConnection, True, 150))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrAdminName, True, 150))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrPassword, True, 150))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrOutput, True, 150))
    End Sub
    Private Sub AddGridColumnsComputerNameSet()
        If Not _SFormType.TypeIsThreadedAndNameSet Then Exit Sub
        ' Adds computer and connection followed by the old and new name columns at default width.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrComputer, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrConnection, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrOldName, True))
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrNewName, True))
        ' Only Output has a fixed width of 150; the others use the constructor's default.
        _DefaultDataGrid.Columns.Add(New myDataGridViewColumn(AppGlobals.LocalizedStrings.strFrOutput, True, 150))
    End Sub
End Class
End Namespace

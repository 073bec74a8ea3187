' Builds the menu strip of a FormSecond window from the form's FormType flags and the
' Helpers.AppHelper settings. The constructor captures the form, the strip and the strip's click
' handler. LoadMstrip then fills the strip in a fixed order: the tool-form menus or the non-tool
' menus (only one set, chosen by FormType.IsTool), then MenuDeActivate, then NoDividers, which
' hides trailing separators. Most top-level menus are built detached by a helper that returns
' whether it added anything, and are attached only when it did. Every clickable entry is wired to
' the same handler, and the Functions menu reads CurListViewItem, which LoadMenuProperties sets
' before calling the helpers that use it.
Option Explicit On

Imports System.DirectoryServices
Imports System.Management
Imports System.ServiceProcess
Imports System.IO
Imports Microsoft.Win32
Imports System.Security.Permissions
Imports System.ComponentModel.Design
Imports System.Runtime.InteropServices
Imports Localization

Namespace AducPlus
''' <summary>
''' Keeps no menu state beyond the captured form, strip and handler. The menus it builds go into the
''' myMenuStrip passed to the constructor, and nothing clears that strip, so calling LoadMstrip
''' twice on one instance appends a second copy of every menu instead of replacing the first.
''' </summary>
Public Class MenuBalk
    ''' <summary>
    ''' Delegate bound to the strip's MenuStrip_Click. Every clickable entry created here gets this
    ''' same delegate, so a click on any entry reaches that one method, with the clicked entry as
    ''' sender.
    ''' </summary>
    Dim ClickEvtHndlr As System.EventHandler
    ''' <summary>
    ''' Form whose FormType flags choose which menus and entries are built. It also supplies
    ''' InheritedItem for the Functions menu.
    ''' </summary>
    Dim CurForm As FormSecond
    ''' <summary>
    ''' Set from CurForm.InheritedItem in LoadMenuProperties. MenuToolFunctionsSharingAdd and
    ''' MenuToolFunctionsConvertAddUserItems read its IsHomeDirectory, IsProfilePath and IsProfile,
    ''' so they are only correct when called after that assignment, as they are inside
    ''' LoadMenuProperties.
    ''' </summary>
    Dim CurListViewItem As myListViewItem
    ''' <summary>
    ''' Strip that receives every top-level menu. MenuDeActivate and NoDividers walk its Items after
    ''' loading.
    ''' </summary>
    Dim CurMenu As myMenuStrip
    ''' <summary>
    ''' Starts False. While it is False, the membership-changing entries and the Change and Convert
    ''' submenus are built. When it is True, the Functions menu leaves them out.
    ''' </summary>
    Dim NoCmpModify As Boolean
    '--------------------------------------------------------------------------------------------
    Public Sub New(ByVal sMenuStrip As myMenuStrip)
        ' The form is read from the strip before any field is stored. If the argument is Nothing,
        ' that first read throws, the Catch passes the exception to ErrControl, and all three
        ' fields stay Nothing.
        Try
            CurForm = sMenuStrip.Form
            CurMenu = sMenuStrip
            ' AddressOf binds the delegate to this particular strip instance, so clicks on the
            ' entries go back to the same strip whose Items receive them.
            ClickEvtHndlr = AddressOf sMenuStrip.MenuStrip_Click
        Catch ex As Exception
            Dim EC As New ErrControl(ex)
            EC.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Both loaders are called, but only one of them does any work: LoadSubMenuTool exits unless
    ''' FormType.IsTool is set, and LoadSubMenuNoTools exits when it is. MenuDeActivate and
    ''' NoDividers come last because they only walk items already in the strip. Run earlier, they
    ''' would miss the entries and separators added afterwards.
    ''' </summary>
    Public Sub LoadMstrip()
        LoadSubMenuTool()
        LoadSubMenuNoTools()
        MenuDeActivate()
        NoDividers()
    End Sub
    ''' <summary>
    ''' Tool forms get one of two fixed menu sets. LoadMenuToolAcls and LoadMenuToolDefault test
    ''' TypeIsToolGetAcls in opposite senses, so one of them always adds menus and the other always
    ''' exits.
    ''' </summary>
    Private Sub LoadSubMenuTool()        'Menustrip
        If Not CurForm.FormType.IsTool Then Exit Sub
        LoadMenuToolAcls()
        LoadMenuToolDefault()
    End Sub
    ''' <summary>
    ''' The ACL tool set adds Create, which the default set lacks, and leaves out Remote control,
    ''' Compare, Bulk, Scan, Draw and Security. The calls run in display order because each menu is
    ''' appended to the end of the strip.
    ''' </summary>
    Private Sub LoadMenuToolAcls()
        If Not CurForm.FormType.TypeIsToolGetAcls Then Exit Sub
        LoadMenuToolSave()      'Save
        LoadMenuCreate()        'Create
        LoadMenuTool3()         'Load
        LoadMenuOptions()       'Options
        LoadMenuAddColumns()    'View
        LoadMenuConnect()       'Connect
        LoadMenuList()          'List
        LoadMenuHelp()          'Help
    End Sub
    ''' <summary>
    ''' Default tool set. The order of the calls is the left-to-right order on the strip. A menu
    ''' whose builder adds nothing is skipped, for example Security when SettingDisableViewSecurity
    ''' is True, and the menus after it move left.
    ''' </summary>
    Private Sub LoadMenuToolDefault()
        If CurForm.FormType.TypeIsToolGetAcls Then Exit Sub
        LoadMenuToolSave()      'Save
        LoadMenuTool3()         'Load
        LoadMenuOptions()       'Options
        LoadMenuAddColumns()    'View
        LoadMenuRemoteControl() 'Remote control
        LoadMenuCompare()       'Compare
        LoadMenuConnect()       'Connect
        LoadMenuList()          'List
        LoadMenuBulk()          'Bulk
        LoadMenuScan()          'Scan
        LoadMenuDraw()          'Draw
        LoadMenuSecurity()      'Security
        LoadMenuHelp()          'Help
    End Sub
    ''' <summary>
    ''' The Save menu is built detached and attached only when MenuToolSave reports at least one
    ''' entry. A tool form with no list view, tree view or output box, or with all saving and
    ''' printing turned off, therefore shows no Save menu.
    ''' </summary>
    Private Sub LoadMenuToolSave()      'Save
        Dim SubMenu As New ToolStripMenuItem(strFrMenuSave)

        If Not MenuToolSave(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Returns False, the Boolean default, when none of the three groups adds anything. Any group
    ''' that adds entries sets the result to True.
    ''' </summary>
    Private Function MenuToolSave(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Uses Or, not OrElse, so both helpers always run. With OrElse, a True from the save
        ' helper would skip the print helper and drop the print entries. Example: list view only,
        ' both settings off gives TXT, XLS, Bitmap, Print, Print preview and a separator, and
        ' NoDividers later hides that separator because nothing follows it.
        If MenuToolSaveListView(SubMenu) Or MenuToolPrintListView(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolSave = True
        End If
        ' Same pairing for the tree view, again with a closing separator. If the list view group
        ' ended with a separator and neither this group nor the output box adds anything, that
        ' earlier separator is last and gets hidden.
        If MenuToolSaveTreeView(SubMenu) Or MenuToolPrintTreeView(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolSave = True
        End If
        ' The output box entry is the last group and has no separator after it.
        If MenuToolSaveOutputBox(SubMenu) Then
            MenuToolSave = True
        End If
    End Function
    Private Function MenuToolSaveListView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Shared by both save paths: the three list view entries appear together or not at all.
        ' AndAlso skips the form check once saving is disabled.
        If Not Helpers.AppHelper.SettingDisableSavetoFile AndAlso CurForm.FormType.IsListviewPresent Then
            AddItem2(SubMenu, strFrMenuSaveListViewtoTXT, My.Resources.Resource1.TextFile)
            AddItem2(SubMenu, strFrMenuSaveListViewtoXLS, My.Resources.Resource1.Excel)
            AddItem2(SubMenu, strFrMenuSaveListViewasBitmap, My.Resources.Resource1.Save)
            MenuToolSaveListView = True
        End If
    End Function
    Private Function MenuToolPrintListView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Print is gated by SettingDisablePrint, separately from saving. The preview entry is
        ' added without an image.
        If Not Helpers.AppHelper.SettingDisablePrint AndAlso CurForm.FormType.IsListviewPresent Then
            AddItem2(SubMenu, strFrMenuPrintListView, My.Resources.Resource1.Print)
            AddItem(SubMenu, strFrMenuPrintPreviewListView)
            MenuToolPrintListView = True
        End If
    End Function
    Private Function MenuToolSaveTreeView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Tree views offer only a bitmap save, with no text or spreadsheet export.
        If Not Helpers.AppHelper.SettingDisableSavetoFile AndAlso CurForm.FormType.IsTreeviewPresent Then
            AddItem2(SubMenu, strFrMenuSaveTreeViewasBitmap, My.Resources.Resource1.Save)
            MenuToolSaveTreeView = True
        End If
    End Function
    Private Function MenuToolPrintTreeView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Same print-and-preview pair as the list view, keyed on the tree view flag.
        If Not Helpers.AppHelper.SettingDisablePrint AndAlso CurForm.FormType.IsTreeviewPresent Then
            AddItem2(SubMenu, strFrMenuPrintTreeView, My.Resources.Resource1.Print)
            AddItem(SubMenu, strFrMenuPrintPreviewTreeView)
            MenuToolPrintTreeView = True
        End If
    End Function
    Private Function MenuToolSaveOutputBox(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' The tool path checks SettingDisableSaveOutputboxtoFile here. The non-tool path in
        ' MenuToolNoFormSaveOutputBox checks SettingDisableSavetoFile instead.
        If Not Helpers.AppHelper.SettingDisableSaveOutputboxtoFile AndAlso CurForm.FormType.IsOutputboxPresent Then
            AddItem2(SubMenu, strFrMenuSaveOutputToTXTFile, My.Resources.Resource1.TextFile)
            MenuToolSaveOutputBox = True
        End If
    End Function
    ''' <summary>
    ''' Only the ACL tool set calls this. It adds a one-entry Create menu unless profile creation is
    ''' disabled.
    ''' </summary>
    Private Sub LoadMenuCreate()      'Create
        If Helpers.AppHelper.SettingDisableProfileCreation Then Exit Sub

        Dim SubMenu As New ToolStripMenuItem(strFrMenuCreate)
        AddItem(SubMenu, strFrMenuCreateAProfile)
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Options is always attached. The WMI credentials entry is added without any condition, so
    ''' this menu is never empty.
    ''' </summary>
    Private Sub LoadMenuOptions()      'Options
        Dim SubMenu As New ToolStripMenuItem(strFrMenuOptions)
        MenuOptionsEventViewer(SubMenu)
        MenuOptionsWmiCredentials(SubMenu)
        MenuOptionsSettings(SubMenu)
        CurMenu.Items.Add(SubMenu)
    End Sub
    Private Sub MenuOptionsEventViewer(ByVal SubMenu As ToolStripMenuItem)
        AddEventViewerItems(SubMenu, My.Resources.Resource1.eventviewer)
    End Sub
    ''' <summary>
    ''' Lays the event viewer entries out as an open group followed by an action group. A separator
    ''' goes between them only when the open entry exists, and only before the first action added. A
    ''' closing separator follows when any action exists. Example: open on, clear off, delete and
    ''' merge on gives Open, separator, Delete, Merge, separator.
    ''' </summary>
    Private Sub AddEventViewerItems(ByVal SubMenu As ToolStripMenuItem, ByVal MenuItemI As System.Drawing.Image)
        Dim bOpenAdded As Boolean
        If Not Helpers.AppHelper.SettingDisableOpenEventViewer Then
            AddItem2(SubMenu, strFrMenuOpenEventViewer, MenuItemI)
            bOpenAdded = True
        End If
        Dim bActionAdded As Boolean
        ' These three action settings have no Disable in their names but are read the same way: a
        ' True value leaves the entry out. The entries are added directly with the shared handler
        ' and no image.
        If Not Helpers.AppHelper.SettingClearEventViewer Then
            If bOpenAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            SubMenu.DropDownItems.Add(strFrMenuClearEventViewer, Nothing, ClickEvtHndlr)
            bActionAdded = True
        End If
        If Not Helpers.AppHelper.SettingDeleteEventViewer Then
            ' The bActionAdded test keeps the opening separator to one, whichever action happens
            ' to come first.
            If bOpenAdded AndAlso Not bActionAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            SubMenu.DropDownItems.Add(strFrMenuDeleteEventViewer, Nothing, ClickEvtHndlr)
            bActionAdded = True
        End If
        If Not Helpers.AppHelper.SettingMergeEventViewer Then
            If bOpenAdded AndAlso Not bActionAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            SubMenu.DropDownItems.Add(strFrMenuMergeEventViewers, Nothing, ClickEvtHndlr)
            bActionAdded = True
        End If
        ' The closing separator divides the actions from the WMI credentials entry that
        ' MenuOptionsWmiCredentials appends next.
        If bActionAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
    End Sub
    ''' <summary>
    ''' Added unconditionally, which is what keeps the tool Options menu from ever being empty.
    ''' </summary>
    Private Sub MenuOptionsWmiCredentials(ByVal SubMenu As ToolStripMenuItem)
        AddItem(SubMenu, strFrMenuWmiEnterWmiCredentials)
    End Sub
    ''' <summary>
    ''' The Settings entry brings its own separator and carries the Settings image. A True
    ''' SettingChangeAppSettings leaves out both the separator and the entry.
    ''' </summary>
    Private Sub MenuOptionsSettings(ByVal SubMenu As ToolStripMenuItem)
        If Helpers.AppHelper.SettingChangeAppSettings Then Exit Sub

        AddSeparator(SubMenu, New ToolStripSeparator)
        SubMenu.DropDownItems.Add(strFrMenuSettings, My.Resources.Resource1.Settings, ClickEvtHndlr)
    End Sub
    ''' <summary>
    ''' Shares MenuToolFunctionsBulkMenu with the Bulk submenu of containers and domains, so both
    ''' show the same entries under the same settings.
    ''' </summary>
    Private Sub LoadMenuBulk()      'Bulk
        Dim SubMenu As New ToolStripMenuItem(strFrMenuBulk)

        If Not MenuToolFunctionsBulkMenu(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    Private Sub LoadMenuRemoteControl()      'Remote control
        Dim SubMenu As New ToolStripMenuItem(strFrMenuRemoteControl)

        If Not MenuToolRemoteControl(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Desktop control forms one group and the three RDP service entries form another. The
    ''' separator between them is added once, before whichever RDP entry comes first, and only when
    ''' the desktop entry exists. Example: desktop on, install off, change on, removal on gives
    ''' Desktop, separator, Change, Remove.
    ''' </summary>
    Private Function MenuToolRemoteControl(ByVal SubMenu As ToolStripMenuItem) As Boolean
        Dim bDesktopAdded As Boolean
        If Not Helpers.AppHelper.SettingDisableDesktopControl Then
            AddItem(SubMenu, strFrMenuDesktopControl)
            bDesktopAdded = True
        End If
        Dim bDistributeAdded As Boolean
        If Not Helpers.AppHelper.SettingDisableBulkInstallRDPService Then
            If bDesktopAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuDistributeControlDesktop)
            bDistributeAdded = True
        End If
        If Not Helpers.AppHelper.SettingDisableBulkChangeRDPService Then
            If bDesktopAdded AndAlso Not bDistributeAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuChangeDistributedRDPService)
            bDistributeAdded = True
        End If
        If Not Helpers.AppHelper.SettingDisableBulkRemovalRDPService Then
            If bDesktopAdded AndAlso Not bDistributeAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuRemoveDistributedRDPService)
            bDistributeAdded = True
        End If
        ' True when either group added something; the caller attaches the menu only then.
        Return bDesktopAdded Or bDistributeAdded
    End Function
    Private Sub LoadMenuSecurity()      'Security
        Dim SubMenu As New ToolStripMenuItem(strFrMenuSecurity)

        If Not MenuToolSecurity(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' The effective rights entry is nested under the view-security check. Turning off viewing
    ''' security removes both entries, even when effective rights is allowed.
    ''' </summary>
    Private Function MenuToolSecurity(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableViewSecurity Then
            AddItem2(SubMenu, strFrMenuChangeSecurity, My.Resources.Resource1.security)
            If Not Helpers.AppHelper.SettingDisableSecurityEffRights Then
                AddItem(SubMenu, strFrMenuGetEffectiveRights)
            End If
            MenuToolSecurity = True
        End If
    End Function
    Private Sub LoadMenuDraw()      'Draw
        Dim SubMenu As New ToolStripMenuItem(strFrMenuDraw)

        If Not MenuToolDraw(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Three independent entries with no separators; the Draw menu is attached if any one is
    ''' allowed.
    ''' </summary>
    Private Function MenuToolDraw(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableDrawMemberships Then
            AddItem(SubMenu, strFrMenuDrawMembershipsSpace)
            MenuToolDraw = True
        End If
        If Not Helpers.AppHelper.SettingDisableDrawMembers Then
            AddItem(SubMenu, strFrMenuDrawMembersSpace)
            MenuToolDraw = True
        End If
        If Not Helpers.AppHelper.SettingDisableDrawMembersIncFDomains Then
            AddItem(SubMenu, strFrMenuDrawMembersIncFDomainsSpace)
            MenuToolDraw = True
        End If
    End Function
    ''' <summary>
    ''' The Load menu for tool forms. Its entries are independent, and the menu appears if any of
    ''' them is allowed.
    ''' </summary>
    Private Sub LoadMenuTool3()     'Load
        Dim SubMenu As New ToolStripMenuItem(strFrMenuLoad)

        If Not MenuTool3Load(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Each of the three settings adds one entry. The bulk entry here uses the same setting as the
    ''' Bulk menu's modify group.
    ''' </summary>
    Private Function MenuTool3Load(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableLoadFileSystemRightsfromXMLfile Then
            AddItem(SubMenu, strFrMenuLoadFileSystemRightsfromXMLfile)
            MenuTool3Load = True
        End If
        If Not Helpers.AppHelper.SettingDisableLoadActiveDirectoryRightsfromXMLfile Then
            AddItem(SubMenu, strFrMenuLoadActiveDirectoryRightsfromXMLfile)
            MenuTool3Load = True
        End If
        If Not Helpers.AppHelper.SettingDisableBulkModify Then
            AddItem(SubMenu, strFrMenuLoadListviewtoBulkFunctionforModification)
            MenuTool3Load = True
        End If
    End Function
    ''' <summary>
    ''' The tool Help menu is always attached. MenuHelpItems adds its entries without checking
    ''' settings, apart from the feature check in MenuHelpHistory.
    ''' </summary>
    Private Sub LoadMenuHelp()      'Help
        Dim SubMenu As New ToolStripMenuItem(strFrMenuHelp)
        MenuHelpItems(SubMenu)
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Separators split the entries into fixed blocks, and Join brings its own closing separator.
    ''' About is always the final entry, so no separator is ever last here.
    ''' </summary>
    Private Sub MenuHelpItems(ByVal SubMenu As ToolStripMenuItem)
        AddItem2(SubMenu, strFrMenuHelpTopics, My.Resources.Resource1.Help)
        AddItem2(SubMenu, strFrMenuVideoTutorials, My.Resources.Resource1.Camera2)
        AddSeparator(SubMenu, New ToolStripSeparator)
        AddItem(SubMenu, strFrMenuFAQs)
        MenuHelpHistory(SubMenu)
        AddItem(SubMenu, strFrMenuCheckforUpdate)
        AddSeparator(SubMenu, New ToolStripSeparator)
        MenuHelpJoin(SubMenu)
        AddItem(SubMenu, strFrMenuTermsofUse)
        AddItem(SubMenu, strFrMenuLicenseInformation)
        AddItem(SubMenu, strFrMenuEnterLicense)
        AddItem(SubMenu, strFrMenuBuyLicenses)
        AddSeparator(SubMenu, New ToolStripSeparator)
        AddItem(SubMenu, strFrMenuAbout)
    End Sub
    ''' <summary>
    ''' History is offered only when AppStatus.IsFeatureEnabled is True. Otherwise Check for update
    ''' follows FAQs directly.
    ''' </summary>
    Private Sub MenuHelpHistory(ByVal SubMenu As ToolStripMenuItem)
        If Not AppStatus.IsFeatureEnabled Then Exit Sub

        AddItem(SubMenu, strFrMenuHistorySpace)
    End Sub
    ''' <summary>
    ''' The separator after Join divides it from the licensing entries that the caller adds after
    ''' this returns.
    ''' </summary>
    Private Sub MenuHelpJoin(ByVal SubMenu As ToolStripMenuItem)
        AddItem(SubMenu, strFrMenuJoin)
        AddSeparator(SubMenu, New ToolStripSeparator)
    End Sub
    ''' <summary>
    ''' MenuToolFunctionsScanMenuList always returns True, so the List menu is attached in both tool
    ''' sets.
    ''' </summary>
    Private Sub LoadMenuList()      'List
        Dim SubMenu As New ToolStripMenuItem(strFrMenuList)

        If Not MenuToolFunctionsScanMenuList(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Uses the same builder as the Scan submenu of organizational units, containers and domains,
    ''' so those entries match.
    ''' </summary>
    Private Sub LoadMenuScan()      'Scan
        Dim SubMenu As New ToolStripMenuItem(strFrMenuScan)

        If Not MenuToolFunctionsScanMenuComputer0(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Uses the same builder as the Connect submenu of organizational units, containers and
    ''' domains.
    ''' </summary>
    Private Sub LoadMenuConnect()      'Connect
        Dim SubMenu As New ToolStripMenuItem(strFrMenuConnect)

        If Not MenuToolFunctionsConnectItems(SubMenu) Then Exit Sub
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' A one-entry menu that is skipped entirely when comparing effective members is disabled.
    ''' </summary>
    Private Sub LoadMenuCompare()      'Compare
        If Helpers.AppHelper.SettingDisableCompareEffectiveMembers Then Exit Sub

        Dim SubMenu As New ToolStripMenuItem(strFrMenuCompare)
        AddItem(SubMenu, strFrMenuCompareEffectiveMembers)
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' View appears only when FormType.IsMenuAddColumns is set. Unlike the non-tool View menu, the
    ''' new-window entry here depends on that same flag, not on IsMenuNewWindow.
    ''' </summary>
    Private Sub LoadMenuAddColumns()      'View
        If Not CurForm.FormType.IsMenuAddColumns Then Exit Sub

        Dim SubMenu As New ToolStripMenuItem(strFrMenuView)
        AddItem2(SubMenu, strFrMenuAddRemoveColumns, My.Resources.Resource1.view)
        AddItem(SubMenu, strFrMenuOpeninnewWindowDoubleSpace)
        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' Non-tool forms get Save, Load, Options, Functions, View and Help in that order. Each is
    ''' attached only if it has something in it, except Functions, which LoadMenuProperties attaches
    ''' whenever the form type qualifies.
    ''' </summary>
    Private Sub LoadSubMenuNoTools()       'Menustrip
        If CurForm.FormType.IsTool Then Exit Sub

        LoadNoToolMenuSave()      'Save
        LoadNoToolMenuLoad()      'Load
        LoadNoToolMenuOptions()      'Options
        LoadMenuProperties()      'Functions
        LoadNoToolMenuView()       'View
        LoadNoToolMenuHelp()       'Help

    End Sub
    Private Sub LoadNoToolMenuSave()      'Save
        'reports are save to txt or excel

        Dim SubMenu As New ToolStripMenuItem(strFrMenuSave)

        ' Built like the tool Save menu, but driven by the controls that FormType reports present.
        If Not MenuToolNoFormSave(SubMenu) Then Exit Sub

        CurMenu.Items.Add(SubMenu)
    End Sub
    '------------------------------------------------------------------------------------------------------------------
    Private Function MenuToolNoFormSave(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Each control group that adds entries is followed by a separator. The form-type entries
        ' at the end add none. If no form-type entry follows, the last group's separator ends the
        ' menu and NoDividers hides it. Example: a form with one data grid and saving allowed
        ' gives TXT, XLS and a separator, and the separator is hidden.
        If MenuToolNoFormSaveDraw(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveListView(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveListViews(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveTreeView(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveGridView(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveDataGrids(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveTextBox(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveRichTextbox(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        If MenuToolNoFormSaveOutputBox(SubMenu) Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            MenuToolNoFormSave = True
        End If
        ' The remaining entries depend on the form type alone, not on SettingDisableSavetoFile or
        ' SettingDisablePrint. They therefore show even when saving to file is turned off.
        If CurForm.FormType.TypeIsColumnsAndAddColumns Then
            AddItem(SubMenu, strFrMenuSelectionToRegistryforApplicationStartup)
            MenuToolNoFormSave = True
        End If
        ' Or evaluates both flags, and either one brings both printer entries.
        If CurForm.FormType.TypeIsTwoListsAndPrinters Or CurForm.FormType.TypeIsTwoListsAndPrintersAddOnly Then
            AddItem(SubMenu, strFrSavePrintersToTXT)
            AddItem(SubMenu, strFrSavePrintersToXLS)
            MenuToolNoFormSave = True
        End If
        ' Either of two form types adds the entry for saving users to the selected computer
        ' objects.
        If CurForm.FormType.TypeIsThreadedAndCurUsers Or CurForm.FormType.TypeIsCurUserAndLog Then
            AddItem(SubMenu, strFrMenuSaveuserstoSelectedComputerObjects)
            MenuToolNoFormSave = True
        End If
        If CurForm.FormType.IsAcls Then
            AddItem(SubMenu, strFrMenuToXML)
            MenuToolNoFormSave = True
        End If
        If CurForm.FormType.IsComputerInfo Then
            AddItem(SubMenu, strFrMenuSelection)
            MenuToolNoFormSave = True
        End If
    End Function
    Private Function MenuToolNoFormSaveDraw(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' A form without a draw box returns the default False. Otherwise, save and print are each
        ' gated by their own setting, and either can make the group non-empty.
        If Not CurForm.FormType.IsDrawBoxPresent Then Exit Function       'The object isn't a draw box

        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveDrawBoxasBitmap, My.Resources.Resource1.Save)
            MenuToolNoFormSaveDraw = True
        End If
        If Not Helpers.AppHelper.SettingDisablePrint Then
            AddItem2(SubMenu, strFrMenuPrintDrawBox, My.Resources.Resource1.Print)
            AddItem(SubMenu, strFrMenuPrintDrawBoxView)
            MenuToolNoFormSaveDraw = True
        End If
    End Function
    ''' <summary>
    ''' Same entries as the tool list view path, but the form check comes first and save and print
    ''' sit in one function.
    ''' </summary>
    Private Function MenuToolNoFormSaveListView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not CurForm.FormType.IsListviewPresent Then Exit Function       'The object isn't a listview

        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveListViewtoTXT, My.Resources.Resource1.TextFile)
            AddItem2(SubMenu, strFrMenuSaveListViewtoXLS, My.Resources.Resource1.Excel)
            AddItem2(SubMenu, strFrMenuSaveListViewasBitmap, My.Resources.Resource1.Save)
            MenuToolNoFormSaveListView = True
        End If
        If Not Helpers.AppHelper.SettingDisablePrint Then
            AddItem2(SubMenu, strFrMenuPrintListView, My.Resources.Resource1.Print)
            AddItem(SubMenu, strFrMenuPrintPreviewListView)
            MenuToolNoFormSaveListView = True
        End If
    End Function
    ''' <summary>
    ''' The multi-list-view case offers only text and spreadsheet export, not bitmap or print.
    ''' </summary>
    Private Function MenuToolNoFormSaveListViews(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not CurForm.FormType.IsListviewsPresent Then Exit Function       'The object isn't a listview

        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveListViewstoTXT, My.Resources.Resource1.TextFile)
            AddItem2(SubMenu, strFrMenuSaveListViewstoXLS, My.Resources.Resource1.Excel)
            MenuToolNoFormSaveListViews = True
        End If
    End Function
    Private Function MenuToolNoFormSaveTreeView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Tree view: a bitmap save plus the print pair, each under its own setting.
        If Not CurForm.FormType.IsTreeviewPresent Then Exit Function       'The object isn't a treeview

        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveTreeViewasBitmap, My.Resources.Resource1.Save)
            MenuToolNoFormSaveTreeView = True
        End If
        If Not Helpers.AppHelper.SettingDisablePrint Then
            AddItem2(SubMenu, strFrMenuPrintTreeView, My.Resources.Resource1.Print)
            AddItem(SubMenu, strFrMenuPrintPreviewTreeView)
            MenuToolNoFormSaveTreeView = True
        End If
    End Function
    Private Function MenuToolNoFormSaveGridView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Keyed on IsDatagridPresent. IsDataGridsPresent, the plural flag, is handled by the next
        ' function with its own strings, so a form reporting both gets both groups.
        If Not CurForm.FormType.IsDatagridPresent Then Exit Function       'The object isn't a datagridview

        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveGridViewtoTXT, My.Resources.Resource1.TextFile)
            AddItem2(SubMenu, strFrMenuSaveGridViewtoXLS, My.Resources.Resource1.Excel)
            MenuToolNoFormSaveGridView = True
        End If
    End Function
    Private Function MenuToolNoFormSaveDataGrids(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' The plural data grid case: two export entries under the save-to-file setting.
        If Not CurForm.FormType.IsDataGridsPresent Then Exit Function       'The object isn't a datagridview

        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveDatagridsToTXT, My.Resources.Resource1.TextFile)
            AddItem2(SubMenu, strFrMenuSaveDatagridsToXLS, My.Resources.Resource1.Excel)
            MenuToolNoFormSaveDataGrids = True
        End If
    End Function
    Private Function MenuToolNoFormSaveTextBox(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' The text box, rich text box and output box functions each add one text-file entry, all
        ' under SettingDisableSavetoFile.
        If Not CurForm.FormType.IsTextboxPresent Then Exit Function       'The object isn't a textbox 
        'Output/TextBox
        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveTextBoxToTXT, My.Resources.Resource1.TextFile)
            MenuToolNoFormSaveTextBox = True
        End If
    End Function
    Private Function MenuToolNoFormSaveRichTextbox(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not CurForm.FormType.IsRichTextboxPresent Then Exit Function       'The object isn't a textbox 
        'Output/TextBox
        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveRichTextboxToTXT, My.Resources.Resource1.TextFile)
            MenuToolNoFormSaveRichTextbox = True
        End If
    End Function
    Private Function MenuToolNoFormSaveOutputBox(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' The output box here uses SettingDisableSavetoFile, so SettingDisableSaveOutputboxtoFile
        ' affects only tool forms.
        If Not CurForm.FormType.IsOutputboxPresent Then Exit Function       'The object isn't a textbox 
        'Output/TextBox
        If Not Helpers.AppHelper.SettingDisableSavetoFile Then
            AddItem2(SubMenu, strFrMenuSaveOutputToTXTFile, My.Resources.Resource1.TextFile)
            MenuToolNoFormSaveOutputBox = True
        End If
    End Function
    Private Sub LoadNoToolMenuOptions()      'Options
        Dim SubMenu As New ToolStripMenuItem(strFrMenuOptions)

        ' Options for non-tool forms can be absent, because every entry depends on the form type.
        If Not MenuToolNoFormOptions(SubMenu) Then Exit Sub

        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' The first four checks are independent and may all add entries. The final ElseIf chain adds
    ''' at most one branch, the first whose flag is True. Example: a service form gets Refresh from
    ''' the Or test and, if IsComputerInfo and IsProcess are False, Find in path to executable from
    ''' the chain.
    ''' </summary>
    Private Function MenuToolNoFormOptions(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If CurForm.FormType.IsDrawAndmemberships Then
            AddItem(SubMenu, strFrMenuFindInDrawing)
            MenuToolNoFormOptions = True
        End If
        If CurForm.FormType.IsWmiCreds Then
            AddItem(SubMenu, strFrMenuWmiEnterWmiCredentials)
            MenuToolNoFormOptions = True
        End If
        ' Or evaluates every flag, and any one True adds a single Refresh entry.
        If CurForm.FormType.IsPrinters Or
        CurForm.FormType.TypeIsListAllAndList Or
        CurForm.FormType.TypeIsListAllAndNewWindow Or
        CurForm.FormType.IsService Or
        CurForm.FormType.TypeIsRemoteAndProcessHistory Or
        CurForm.FormType.TypeIsEventviewerAndAll Then
            AddItem(SubMenu, strFrMenuRefresh)
            MenuToolNoFormOptions = True
        End If
        If CurForm.FormType.TypeIsEventViewerAndOpenEvent Or
        CurForm.FormType.TypeIsEventViewerAndEventCopy Then
            AddItem(SubMenu, strFrMenuFindEntry)
            MenuToolNoFormOptions = True
        End If

        ' From here on, order decides which single branch runs. A form matching both
        ' IsComputerInfo and IsProcess gets only the load-selection entry.
        If CurForm.FormType.IsComputerInfo Then
            AddItem(SubMenu, strFrMenuLoadselectionfromFile)
            MenuToolNoFormOptions = True
        ElseIf CurForm.FormType.IsProcess Then
            AddItem(SubMenu, strFrMenuHistory)
            AddItem(SubMenu, strFrMenuFindinCommandLine)
            MenuToolNoFormOptions = True
        ElseIf CurForm.FormType.IsService Then
            AddItem(SubMenu, strFrMenuFindinPathToExecutable)
            MenuToolNoFormOptions = True
        ElseIf CurForm.FormType.TypeIsThreadedAndCurrentUser Then
            AddItem(SubMenu, strFrMenuShowLog)
            MenuToolNoFormOptions = True
        ElseIf CurForm.FormType.TypeIsEventviewerAndAll Then
            ' The find entry also needs SettingDisableFindinEventViewer to be False. This branch
            ' can therefore add nothing while still blocking the later branches.
            If Not Helpers.AppHelper.SettingDisableFindinEventViewer Then
                AddItem(SubMenu, strFrMenuFindinEventViewer)
                MenuToolNoFormOptions = True
            End If
        ElseIf CurForm.FormType.IsGetFsAcls Then
            ' File-system ACL forms get the remote SAM entry only when connecting to remote users
            ' and groups is allowed.
            If Not Helpers.AppHelper.SettingDisableToRemoteUsersandGroups Then
                AddItem(SubMenu, strFrMenuOpenRemoteSamDatabase)
                MenuToolNoFormOptions = True
            End If

        End If
    End Function
    Private Sub LoadNoToolMenuLoad()      'Load
        Dim SubMenu As New ToolStripMenuItem(strFrMenuLoad)

        If Not MenuToolNoFormLoad(SubMenu) Then Exit Sub

        CurMenu.Items.Add(SubMenu)
    End Sub
    ''' <summary>
    ''' The ElseIf chain adds one group at most. The bulk entry below is tested separately and can
    ''' join any of them. Example: a form with both IsGetAdAcls and IsListviewIsAd set, and bulk
    ''' modify allowed, gets Load from XML file plus the bulk-load entry.
    ''' </summary>
    Private Function MenuToolNoFormLoad(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If CurForm.FormType.IsGetAdAcls Then
            AddItem(SubMenu, strFrMenuLoadfromXMLfile)
            MenuToolNoFormLoad = True
            '------------------
        ElseIf CurForm.FormType.TypeIsLoadGetFsAclsAndLoadAclFileSystem Then
            AddItem(SubMenu, strFrMenuLoadfromXMLfile)
            MenuToolNoFormLoad = True
        ElseIf CurForm.FormType.TypeIsGetFsAclsAndAclFileSystem Then
            ' Only this form type gets the drive and share entries, ahead of the XML entry.
            AddItem(SubMenu, strFrMenuLoadDrives)
            AddItem(SubMenu, strFrMenuLoadShares)
            AddItem(SubMenu, strFrMenuLoadfromXMLfile)
            MenuToolNoFormLoad = True
        ElseIf CurForm.FormType.TypeIsThreadedAndSendDesktopMessage Then
            AddItem(SubMenu, strFrMenuLoadMessageFromFile)
            MenuToolNoFormLoad = True
        End If
        ' The outer test is the form flag, and the inner test is the setting. Both must pass.
        If CurForm.FormType.IsListviewIsAd Then
            If Not Helpers.AppHelper.SettingDisableBulkModify Then
                AddItem(SubMenu, strFrMenuLoadListviewtoBulkFunctionforModification)
                MenuToolNoFormLoad = True
            End If
        End If
    End Function
    ''' <summary>
    ''' Unlike the tool version, non-tool Help can be absent. It needs IsMenuHelpTopics or
    ''' IsMenuTutorial.
    ''' </summary>
    Private Sub LoadNoToolMenuHelp()      'Help
        Dim SubMenu As New ToolStripMenuItem(strFrMenuHelp)

        If Not NoMenuToolsHelp(SubMenu) Then Exit Sub

        CurMenu.Items.Add(SubMenu)
    End Sub
    '---------------------------------------
    Private Function NoMenuToolsHelp(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Both helpers are always called, so each can add its entry. The result is True if either
        ' did.
        If NoMenuToolHelpTopics(SubMenu) Then
            NoMenuToolsHelp = True
        End If
        If NoMenuToolHelpTutorial(SubMenu) Then
            NoMenuToolsHelp = True
        End If
    End Function
    Private Function NoMenuToolHelpTopics(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' The topics entry uses the same string and image as the tool Help menu.
        If Not CurForm.FormType.IsMenuHelpTopics Then Exit Function

        AddItem2(SubMenu, strFrMenuHelpTopics, My.Resources.Resource1.Help)
        NoMenuToolHelpTopics = True
    End Function
    Private Function NoMenuToolHelpTutorial(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' The tutorial entry is keyed on a separate flag and can appear without the topics entry.
        If Not CurForm.FormType.IsMenuTutorial Then Exit Function

        AddItem2(SubMenu, strFrMenuVideoTutorials, My.Resources.Resource1.Camera2)
        NoMenuToolHelpTutorial = True
    End Function
    Private Sub LoadNoToolMenuView()      'View
        Dim SubMenu As New ToolStripMenuItem(strFrMenuView)

        If Not MenuToolNoFormView(SubMenu) Then Exit Sub

        CurMenu.Items.Add(SubMenu)
    End Sub
    Private Function MenuToolNoFormView(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Add/remove columns and open-in-new-window have separate flags here, so either can appear
        ' alone.
        If MenuToolNoFormAddColumns(SubMenu) Then
            MenuToolNoFormView = True
        End If
        If MenuToolNoFormNewWindow(SubMenu) Then
            MenuToolNoFormView = True
        End If
    End Function
    Private Function MenuToolNoFormAddColumns(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not CurForm.FormType.IsMenuAddColumns Then Exit Function
        AddItem2(SubMenu, strFrMenuAddRemoveColumns, My.Resources.Resource1.view)
        MenuToolNoFormAddColumns = True
    End Function
    Private Function MenuToolNoFormNewWindow(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not CurForm.FormType.IsMenuNewWindow Then Exit Function
        AddItem(SubMenu, strFrMenuOpeninnewWindowDoubleSpace)
        MenuToolNoFormNewWindow = True
    End Function
    ''' <summary>
    ''' Listview item is selected. Load the current properties into the menu.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadMenuProperties()
        ' The Try wraps the whole build so that a failure at any step goes to ErrControl instead
        ' of escaping LoadMstrip.
        Try
            ' Runs only for the two property form types. And evaluates both flags, and the method
            ' exits when neither is set.
            If Not CurForm.FormType.TypeIsProfileAndProps _
            And Not CurForm.FormType.TypeIsPropertiesAdAndProps Then
                Exit Sub
            End If
            ' The item is stored in the field so the sharing and convert builders called later in
            ' this method can read it.
            CurListViewItem = CurForm.InheritedItem     'Retrieve the listviewitem 
            ' The Functions menu is attached unconditionally at the end of the Try. A branch whose
            ' helpers all add nothing still leaves an empty Functions menu, and so does an item
            ' that matches no test.
            Dim curSubMenu As New ToolStripMenuItem(strFrMenuFunctions)
            ' The tests run in order and the first True one wins. An item for which several Is
            ' properties are True gets only the earliest branch's submenus.
            If CurListViewItem.IsComputer Then
                MenuToolFunctionsComputer(curSubMenu)
                MenuToolFunctionsScanMenu(curSubMenu)
                MenuToolFunctionsChangeComputerMenu(curSubMenu)
                MenuToolFunctionsSomeDevicesSubMenu(curSubMenu)
                MenuToolFunctionsScanMenuComputer(curSubMenu)
                MenuToolFunctionsComputerbulk(curSubMenu)
                MenuToolFunctionsChangeComputerItems(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                MenuToolSearchAccessToken(curSubMenu)
                ' Remote desktop is offered for computers only, and as a direct entry, not a
                ' submenu.
                MenuToolOpenRemoteDesktop(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsContact Then
                MenuToolFunctionsContact(curSubMenu)
                MenuToolFunctionsScanMenu(curSubMenu)
                MenuToolFunctionsContactbulk(curSubMenu)
                MenuToolFunctionsChangeUser(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsUser Then
                MenuToolFunctionsUser(curSubMenu)
                MenuToolFunctionsScanMenu(curSubMenu)
                MenuToolFunctionsUserbulk(curSubMenu)
                MenuToolFunctionsChangeUser(curSubMenu)
                MenuToolFunctionsSharing(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                MenuToolSearchAccessToken(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsGroup Then
                ' Groups get two bulk-named builders: MenuToolFunctionsGroupsbulk builds the
                ' three-entry Draw submenu, and MenuToolFunctionsGroupbulk builds the one-entry
                ' Bulk submenu.
                MenuToolFunctionsGroups(curSubMenu)
                MenuToolFunctionsGroupsbulk(curSubMenu)
                MenuToolFunctionsGroupbulk(curSubMenu)
                MenuToolFunctionsChangeUser(curSubMenu)
                MenuToolFunctionsConvert(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsDynamicDistributionList Then
                MenuToolFunctionsDynamicDistributionList(curSubMenu)
                MenuToolFunctionsScanMenu(curSubMenu)
                MenuToolFunctionsChangeUser(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsForeignSecurityPrincipal Then
                MenuToolFunctionsForeignSecurityPrincipal(curSubMenu)
                MenuToolFunctionsScanMenu(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsPrintQueue Then
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsGroupPolicyContainer Then
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsOrganizationalUnit Then
                MenuToolFunctionsOrganizationalUnit(curSubMenu)
                MenuToolFunctionsOrganizationalUnitList(curSubMenu)
                MenuToolFunctionsOrganizationalUnitScanMenu(curSubMenu)
                ' Organizational units use the container bulk builder, which adds the load-OU
                ' entry. Containers and domains below use the plain bulk builder.
                MenuToolFunctionsContainerBulk(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsContainer Then
                MenuToolFunctionsOrganizationalUnit(curSubMenu)
                MenuToolFunctionsOrganizationalUnitList(curSubMenu)
                MenuToolFunctionsOrganizationalUnitScanMenu(curSubMenu)
                MenuToolFunctionsBulk(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsDomainDns Then
                MenuToolFunctionsOrganizationalUnit(curSubMenu)
                MenuToolFunctionsOrganizationalUnitList(curSubMenu)
                MenuToolFunctionsOrganizationalUnitScanMenu(curSubMenu)
                MenuToolFunctionsBulk(curSubMenu)
                MenuToolSearchEventViewer(curSubMenu)
                ' Only domain objects get the Schema submenu, added last.
                MenuToolFunctionsSchemaMenu(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsDelobject Then
                MenuToolSearchEventViewer(curSubMenu)
                '~~~-------------------------------------
            ElseIf CurListViewItem.IsShadow Then
                MenuToolSearchEventViewer(curSubMenu)
            End If
            ' Reached only if nothing above threw. An exception from any helper skips the attach,
            ' so the strip gets no Functions menu.
            CurMenu.Items.Add(curSubMenu)
        Catch ex As Exception
            Dim EC As New ErrControl(ex)
            EC.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Builds the Membership submenu in two groups: six read-only effective-membership entries,
    ''' then the entries that change membership. The separator between the groups appears only when
    ''' the first group exists. The inner separator always splits Make member of from the two
    ''' same-groups entries. The submenu is attached only if either group was added.
    ''' </summary>
    Private Sub MenuToolFunctionsComputer(ByVal SubMenu As ToolStripMenuItem)
        Dim SearchMem As Boolean
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuMembership)

        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin)

            SearchMem = True
        End If
        If Not NoCmpModify Then
            If SearchMem Then AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakeMemberOf)
            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakethiscomputerMemberOfthesamegroupsas)
            AddItem(curSubMenu1, strFrMenuMakeanotherobjectMemberOfthesamegroupsasthiscomputer)
            SearchMem = True
        End If
        ' With effective membership disabled and NoCmpModify True, nothing is added and the
        ' submenu is dropped.
        If SearchMem = False Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Same layout as the computer version; only the two same-groups strings differ.
    ''' </summary>
    Private Sub MenuToolFunctionsUser(ByVal SubMenu As ToolStripMenuItem)
        Dim SearchMem As Boolean
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuMembership) 'Function Submenu

        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin)
            SearchMem = True
        End If
        If Not NoCmpModify Then
            If SearchMem Then AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakeMemberOf)
            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakethisuserMemberOfthesamegroupsas)
            AddItem(curSubMenu1, strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisuser)
            SearchMem = True
        End If
        If SearchMem = False Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Contact version of the same layout, with contact-specific same-groups strings.
    ''' </summary>
    Private Sub MenuToolFunctionsContact(ByVal SubMenu As ToolStripMenuItem)
        Dim SearchMem As Boolean
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuMembership)

        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin)
            SearchMem = True
        End If

        If Not NoCmpModify Then
            If SearchMem Then AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakeMemberOf)
            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakethiscontactMemberOfthesamegroupsas)
            AddItem(curSubMenu1, strFrMenuMakeanotherobjectMemberOfthesamegroupsasthiscontact)
            SearchMem = True
        End If
        If SearchMem = False Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Foreign security principal version of the same layout.
    ''' </summary>
    Private Sub MenuToolFunctionsForeignSecurityPrincipal(ByVal SubMenu As ToolStripMenuItem)
        Dim SearchMem As Boolean
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuMembership)

        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin)
            SearchMem = True
        End If
        If Not NoCmpModify Then
            If SearchMem Then AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakeMemberOf)
            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakethisforeignsecurityprincipalMemberOfthesamegroupsas)
            AddItem(curSubMenu1, strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisforeignsecurityprincipal)
            SearchMem = True
        End If
        If SearchMem = False Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' The group version extends the read-only group with effective members, after their own
    ''' separator, and the modify group with member-adding and member-copying entries.
    ''' </summary>
    Private Sub MenuToolFunctionsGroups(ByVal SubMenu As ToolStripMenuItem)
        Dim SearchMem As Boolean
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuMembership)

        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin)

            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuGetEffectiveMembers)
            ' Added directly so the new item's Enabled can be set from IsMultiDomain in the same
            ' statement. When IsMultiDomain is False, the entry is shown greyed out, not hidden.
            curSubMenu1.DropDownItems.Add(strFrMenuGetEffectiveMembersincludingForeignDomainMembers, Nothing, ClickEvtHndlr).Enabled = Helpers.AppHelper.IsMultiDomain
            SearchMem = True
        End If
        ' Besides Make member of, groups get Add a member and two member-copying entries, and a
        ' separator splits each pair.
        If Not NoCmpModify Then
            If SearchMem Then AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuAddaMember)
            AddItem(curSubMenu1, strFrMenuMakeMemberOf)
            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakethisgroupMemberOfthesamegroupsas)
            AddItem(curSubMenu1, strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisgroup)
            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuAddtothisgrouptheMembersof)
            AddItem(curSubMenu1, strFrMenuAddtheMembersofthisgroupto)
            SearchMem = True
        End If
        If SearchMem = False Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Reuses the group strings for the same-groups entries, but has no effective-members or
    ''' member-copying entries.
    ''' </summary>
    Private Sub MenuToolFunctionsDynamicDistributionList(ByVal SubMenu As ToolStripMenuItem)
        Dim SearchMem As Boolean
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuMembership)

        If Not Helpers.AppHelper.SettingDisableEffectiveMembership Then
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin)

            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMemberships)
            AddItem(curSubMenu1, strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin)
            SearchMem = True
        End If
        If Not NoCmpModify Then
            If SearchMem Then AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakeMemberOf)
            AddSeparator(curSubMenu1, New ToolStripSeparator)
            AddItem(curSubMenu1, strFrMenuMakethisgroupMemberOfthesamegroupsas)
            AddItem(curSubMenu1, strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisgroup)
            SearchMem = True
        End If
        If SearchMem = False Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Builds a submenu titled strFrMenuDraw with the Draw image, holding only the draw-memberships
    ''' entry. It is skipped when that entry is disabled. Groups use MenuToolFunctionsGroupsbulk
    ''' instead.
    ''' </summary>
    Private Sub MenuToolFunctionsScanMenu(ByVal SubMenu As ToolStripMenuItem)
        If Helpers.AppHelper.SettingDisableDrawMemberships Then Exit Sub
        '~~~------------------------------------------------------------------------
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuDraw, My.Resources.Resource1.Draw)
        AddItem(curSubMenu1, strFrMenuDrawMemberships)
        AddItem(SubMenu, curSubMenu1)
    End Sub
    Private Sub MenuToolFunctionsGroupsbulk(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuDraw)
        ' The image is set only after the builder reports entries. An empty submenu is simply
        ' discarded without being attached.
        If Not MenuToolAttFunctionsDrawingItem(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.Draw
        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Three independent draw entries. The result is True if any of them is allowed.
    ''' </summary>
    Private Function MenuToolAttFunctionsDrawingItem(ByVal SubMenu As ToolStripMenuItem) As Boolean

        If Not Helpers.AppHelper.SettingDisableDrawMemberships Then
            AddItem(SubMenu, strFrMenuDrawMemberships)
            MenuToolAttFunctionsDrawingItem = True
        End If
        If Not Helpers.AppHelper.SettingDisableDrawMembers Then
            AddItem(SubMenu, strFrMenuDrawMembers)
            MenuToolAttFunctionsDrawingItem = True
        End If
        If Not Helpers.AppHelper.SettingDisableDrawMembersIncFDomains Then
            AddItem(SubMenu, strFrMenuDrawMembersIncFDomains)
            MenuToolAttFunctionsDrawingItem = True
        End If
    End Function
    ''' <summary>
    ''' Remote control submenu for a single computer, attached with its image only when
    ''' MenuToolFunctionsChangeComputer adds something.
    ''' </summary>
    Private Sub MenuToolFunctionsChangeComputerMenu(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuRemoteControl)
        '~~~------------------------------------------------------------------------
        If Not MenuToolFunctionsChangeComputer(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.RemoteControl
        AddItem(SubMenu, curSubMenu1) 'selected item has children
    End Sub
    ''' <summary>
    ''' Connect submenu for a single computer. Its entries use the singular strings from
    ''' MenuToolFunctionsChangeComputer0.
    ''' </summary>
    Private Sub MenuToolFunctionsSomeDevicesSubMenu(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuConnect)
        '~~~----------------------------------------------------------------------------
        If Not MenuToolFunctionsChangeComputer0(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.network
        AddItem(SubMenu, curSubMenu1) 'selected item has children
    End Sub
    ''' <summary>
    ''' Four groups in order: the printer entry, the connect-to entries, the commands (ping,
    ''' shutdown, restart, logoff), and send message. Each group's first added entry gets a
    ''' separator if anything is above it. Example: printer off, file system and users-groups on,
    ''' ping off, shutdown and message on gives FileSystem, UsersandGroups, separator,
    ''' ForceShutdown, separator, SendMessage.
    ''' </summary>
    Private Function MenuToolFunctionsChangeComputer0(ByVal SubMenu As ToolStripMenuItem) As Boolean
        Dim ConnectAdded As Boolean
        Dim bNeedsSepara As Boolean  '     NeedsSeparator
        Dim bNeedsSeparaBottom As Boolean
        Dim bSomethingCommandsAdded As Boolean

        If Not Helpers.AppHelper.SettingDisableAddaPrintertoaUserofaComputer Then
            AddItem(SubMenu, strFrMenuAddaPrintertoaUserofthisComputer)
            ConnectAdded = True
        End If
        '~~~------------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisableToRemoteFileSystem Then
            ' Only the first connect-to entry checks ConnectAdded alone. The later ones also check
            ' bNeedsSepara, so the group gets one separator.
            If ConnectAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToFileSystem)
            bNeedsSepara = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteUsersandGroups Then
            If ConnectAdded AndAlso Not bNeedsSepara Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToUsersandGroups)
            bNeedsSepara = True
        End If
        '~~~-------------------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisableToRemoteUsersandPrinters Then
            If ConnectAdded AndAlso Not bNeedsSepara Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToUsersandPrinters)
            bNeedsSepara = True
        End If
        If Not Helpers.AppHelper.SettingDisableToRemoteServices Then
            If ConnectAdded AndAlso Not bNeedsSepara Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToServices)
            bNeedsSepara = True
        End If
        '~~~------------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisableToRemoteBaseServices Then
            If ConnectAdded AndAlso Not bNeedsSepara Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToBaseServices)
            bNeedsSepara = True
        End If
        If Not Helpers.AppHelper.SettingDisableToRemoteProcesses Then
            If ConnectAdded AndAlso Not bNeedsSepara Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToProcesses)
            bNeedsSepara = True
        End If
        If Not Helpers.AppHelper.SettingDisablePingComputers Then
            ' Ping opens the command group, so it takes a separator whenever anything is above it.
            ' The next three take one only if ping was skipped.
            If ConnectAdded Or bNeedsSepara Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuPingComputer)
            bSomethingCommandsAdded = True
        End If
        If Not Helpers.AppHelper.SettingDisableRemoteShutdown Then
            If (ConnectAdded Or bNeedsSepara) AndAlso Not bSomethingCommandsAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuForceShutdown)
            bSomethingCommandsAdded = True
        End If
        If Not Helpers.AppHelper.SettingDisableRemoteRestart Then
            If (ConnectAdded Or bNeedsSepara) AndAlso Not bSomethingCommandsAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuForceRestart)
            bSomethingCommandsAdded = True
        End If
        If Not Helpers.AppHelper.SettingDisableRemoteLogoff Then
            If (ConnectAdded Or bNeedsSepara) AndAlso Not bSomethingCommandsAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuForceLogoff)
            bSomethingCommandsAdded = True
        End If
        '~~~--------------------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisableSendMessage Then
            ' Send message is a group of its own and takes a separator when any earlier entry
            ' exists.
            If ConnectAdded Or bNeedsSepara Or bSomethingCommandsAdded Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuSendMessage)
            bNeedsSeparaBottom = True
        End If

        '~~~--------------------------------------------------------------------------------
        Return ConnectAdded Or bNeedsSepara Or bSomethingCommandsAdded Or bNeedsSeparaBottom
    End Function
    ''' <summary>
    ''' Scan submenu for a single computer, using the For strings rather than the Scan-prefixed ones
    ''' of the container builder.
    ''' </summary>
    Private Sub MenuToolFunctionsScanMenuComputer(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuScan)
        '~~~----------------------------------------------------------------------------
        If Not MenuToolFunctionsScanMenuItemComputer(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.Scan
        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Seven independent entries with no separators. Unlike MenuToolFunctionsScanMenuComputer0,
    ''' there are no current-user entries.
    ''' </summary>
    Private Function MenuToolFunctionsScanMenuItemComputer(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableScanInformation Then
            AddItem(SubMenu, strFrMenuForInformation)
            MenuToolFunctionsScanMenuItemComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforLocalGroup Then
            AddItem(SubMenu, strFrMenuForLocalGroup)
            MenuToolFunctionsScanMenuItemComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforLocalUser Then
            AddItem(SubMenu, strFrMenuForLocalUser)
            MenuToolFunctionsScanMenuItemComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforService Then
            AddItem(SubMenu, strFrMenuForService)
            MenuToolFunctionsScanMenuItemComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforProcess Then
            AddItem(SubMenu, strFrMenuForProcess)
            MenuToolFunctionsScanMenuItemComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforObsoleteHomeDirectories Then
            AddItem(SubMenu, strFrMenuForObsoleteHomeDirectoriesDoubleSpace)
            MenuToolFunctionsScanMenuItemComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforObsoleteProfileDirectories Then
            AddItem(SubMenu, strFrMenuForObsoleteProfileDirectoriesDoubleSpace)
            MenuToolFunctionsScanMenuItemComputer = True
        End If
    End Function
    ''' <summary>
    ''' The per-computer remote control entries, with no separators. The removal entry shares its
    ''' string with the tool Remote control menu.
    ''' </summary>
    Private Function MenuToolFunctionsChangeComputer(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableDesktopControl Then
            AddItem(SubMenu, strFrMenuControlDesktop)
            MenuToolFunctionsChangeComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableChangeRDPservice Then
            AddItem(SubMenu, strFrMenuChangeRDPService)
            MenuToolFunctionsChangeComputer = True
        End If
        If Not Helpers.AppHelper.SettingDisableRemoveRDPService Then
            AddItem(SubMenu, strFrMenuRemoveDistributedRDPService)
            MenuToolFunctionsChangeComputer = True
        End If
    End Function
    ''' <summary>
    ''' Plain bulk submenu for containers and domains, reusing the tool Bulk builder.
    ''' </summary>
    Private Sub MenuToolFunctionsBulk(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuBulk)
        '~~~----------------------------------------------------------------------------
        If Not MenuToolFunctionsBulkMenu(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.bulk
        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Bulk submenu for organizational units, which adds the load-OU entry at the top.
    ''' </summary>
    Private Sub MenuToolFunctionsContainerBulk(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuBulk)
        '~~~----------------------------------------------------------------------------
        If Not MenuToolFunctionsBulkContainer(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.bulk
        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Same two groups as MenuToolFunctionsBulkMenu, with the load-OU entry and its separator
    ''' heading the modify group. The function's own return value doubles as the flag that tells the
    ''' import group whether it needs a separator.
    ''' </summary>
    Private Function MenuToolFunctionsBulkContainer(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableBulkModify Then
            AddItem(SubMenu, strFrMenuLoadOrganizationalUnittoBulkFunctionforModification)
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuBulkModifyUsers)
            AddItem(SubMenu, strFrMenuBulkModifyComputers)
            AddItem(SubMenu, strFrMenuBulkModifyGroups)
            AddItem(SubMenu, strFrMenuBulkModifyContacts)
            AddItem(SubMenu, strFrMenuBulkModifyOrganizationalUnits)
            MenuToolFunctionsBulkContainer = True
        End If
        If Not Helpers.AppHelper.SettingDisableBulkImport Then
            ' Inside the body, the function name reads the value assigned so far, which is True
            ' only if the modify group was added.
            If MenuToolFunctionsBulkContainer Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuBulkImportUsers)
            AddItem(SubMenu, strFrMenuBulkImportComputers)
            AddItem(SubMenu, strFrMenuBulkImportGroups)
            AddItem(SubMenu, strFrMenuBulkImportContacts)
            AddItem(SubMenu, strFrMenuBulkImportOrganizationalUnits)
            MenuToolFunctionsBulkContainer = True
        End If
    End Function
    Private Sub MenuToolFunctionsSchemaMenu(ByVal SubMenu As ToolStripMenuItem)       'Show schema information
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuSchema)

        ' The Schema submenu is dropped when all three schema settings are disabled.
        If Not MenuToolFunctionsSchemaMenuItem(curSubMenu1) Then Exit Sub
        AddItem(SubMenu, curSubMenu1)
    End Sub
    '~~~--------------------------------------------------------
    Private Sub MenuToolFunctionsComputerbulk(ByVal SubMenu As ToolStripMenuItem)  'No Images needed for submenu items
        ' Each object kind's Bulk submenu holds one load entry. It is skipped entirely, not left
        ' empty, when bulk modify is disabled.
        If Helpers.AppHelper.SettingDisableBulkModify Then Exit Sub
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuBulk)
        AddItem(curSubMenu1, strFrMenuLoadComputertoBulkFunctionforModification)

        curSubMenu1.Image = My.Resources.Resource1.bulk
        AddItem(SubMenu, curSubMenu1)
    End Sub
    Private Sub MenuToolFunctionsContactbulk(ByVal SubMenu As ToolStripMenuItem)  'No Images needed for submenu items
        ' Contact variant; only the load string differs.
        If Helpers.AppHelper.SettingDisableBulkModify Then Exit Sub
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuBulk)
        AddItem(curSubMenu1, strFrMenuLoadContacttoBulkFunctionforModification)

        curSubMenu1.Image = My.Resources.Resource1.bulk
        AddItem(SubMenu, curSubMenu1)
    End Sub
    Private Sub MenuToolFunctionsUserbulk(ByVal SubMenu As ToolStripMenuItem)  'No Images needed for submenu items
        ' User variant; only the load string differs.
        If Helpers.AppHelper.SettingDisableBulkModify Then Exit Sub
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuBulk)
        AddItem(curSubMenu1, strFrMenuLoadUsertoBulkFunctionforModification)

        curSubMenu1.Image = My.Resources.Resource1.bulk
        AddItem(SubMenu, curSubMenu1)
    End Sub
    Private Sub MenuToolFunctionsGroupbulk(ByVal SubMenu As ToolStripMenuItem)  'No Images needed for submenu items
        ' Group variant; only the load string differs.
        If Helpers.AppHelper.SettingDisableBulkModify Then Exit Sub
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuBulk)
        AddItem(curSubMenu1, strFrMenuLoadGrouptoBulkFunctionforModification)

        curSubMenu1.Image = My.Resources.Resource1.bulk
        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Connect submenu for container-like objects, using the plural strings from
    ''' MenuToolFunctionsConnectItems and the network image.
    ''' </summary>
    Private Sub MenuToolFunctionsOrganizationalUnit(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuConnect)
        '~~~------------------------------------------------------------------------
        If Not MenuToolFunctionsConnectItems(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.network
        AddItem(SubMenu, curSubMenu1) 'selected item has children
    End Sub
    ''' <summary>
    ''' Always attached, because MenuToolFunctionsScanMenuList returns True.
    ''' </summary>
    Private Sub MenuToolFunctionsOrganizationalUnitList(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuList)
        '~~~---------------------------------------------------------------------------
        If Not MenuToolFunctionsScanMenuList(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.list
        AddItem(SubMenu, curSubMenu1)
    End Sub
    Private Sub MenuToolFunctionsOrganizationalUnitScanMenu(ByVal SubMenu As ToolStripMenuItem)
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuScan)
        ' Uses the same nine-entry builder as the tool Scan menu.
        If Not MenuToolFunctionsScanMenuComputer0(curSubMenu1) Then Exit Sub

        curSubMenu1.Image = My.Resources.Resource1.Scan
        AddItem(SubMenu, curSubMenu1)
    End Sub
    Private Sub MenuToolFunctionsChangeUser(ByVal SubMenu As ToolStripMenuItem)
        ' Both the setting and NoCmpModify must allow changes. Otherwise no Change submenu is
        ' built at all.
        If Helpers.AppHelper.SettingDisableSetAttribute Then Exit Sub

        If NoCmpModify Then Exit Sub
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuChange)
        AddItem(curSubMenu1, strFrMenuSetAttribute)
        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Used for computers only. It adds set-attribute and the two local administrator entries, each
    ''' under its own setting.
    ''' </summary>
    Private Function MenuToolFunctionsChangeAddUserItems(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableSetAttribute Then
            AddItem(SubMenu, strFrMenuSetAttribute)
            MenuToolFunctionsChangeAddUserItems = True
        End If
        If Not Helpers.AppHelper.SettingDisableSetLocalAdministratorPassword Then
            AddItem(SubMenu, strFrMenuSetLocalAdministratorPassword)
            MenuToolFunctionsChangeAddUserItems = True
        End If
        If Not Helpers.AppHelper.SettingDisableSetLocalAdministratorName Then
            AddItem(SubMenu, strFrMenuSetLocalAdministratorName)
            MenuToolFunctionsChangeAddUserItems = True
        End If
    End Function
    Private Sub MenuToolFunctionsChangeComputerItems(ByVal SubMenu As ToolStripMenuItem)
        ' NoCmpModify is checked before the submenu is built. The settings are checked inside the
        ' builder.
        If NoCmpModify Then Exit Sub

        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuChange)
        If Not MenuToolFunctionsChangeAddUserItems(curSubMenu1) Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    Private Sub MenuToolFunctionsSharing(ByVal SubMenu As ToolStripMenuItem)
        ' Sharing is offered only for users, and only when at least one share entry applies to
        ' this item.
        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuSharing) 'Shared Profile/ Home Directory
        '~~~----------------------------------------------------------------------------------------
        If Not MenuToolFunctionsSharingAdd(curSubMenu1) Then Exit Sub

        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Each entry needs its setting allowed and the matching property on CurListViewItem. A user
    ''' with both IsHomeDirectory and IsProfilePath False gets no Sharing submenu.
    ''' </summary>
    Private Function MenuToolFunctionsSharingAdd(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableHomeShareProps Then
            If CurListViewItem.IsHomeDirectory Then
                AddItem(SubMenu, strFrMenuHomeShareProps)
                MenuToolFunctionsSharingAdd = True
            End If
        End If
        If Not Helpers.AppHelper.SettingDisableProfileShareProps Then
            If CurListViewItem.IsProfilePath Then
                AddItem(SubMenu, strFrMenuProfileShareProps)
                MenuToolFunctionsSharingAdd = True
            End If
        End If
    End Function
    Private Sub MenuToolFunctionsConvert(ByVal SubMenu As ToolStripMenuItem)
        ' Only groups reach this, and only while NoCmpModify is False.
        If Not NoCmpModify Then
            Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuConvert)
            If Not MenuToolFunctionsConvertAddUserItems(curSubMenu1) Then Exit Sub

            AddItem(SubMenu, curSubMenu1)
        End If
    End Sub
    Private Function MenuToolFunctionsConvertAddUserItems(ByVal SubMenu As ToolStripMenuItem) As Boolean
        If Not Helpers.AppHelper.SettingDisableConvertGroupType Then
            AddItem(SubMenu, strFrMenuGroupType)
            MenuToolFunctionsConvertAddUserItems = True
        End If
        ' Not (A Or B): the entry needs both profile creation and conversion allowed. It goes
        ' through the Boolean overload, so when CurListViewItem.IsProfile is True the entry shows
        ' but is disabled.
        If Not (Helpers.AppHelper.SettingDisableProfileCreation Or Helpers.AppHelper.SettingDisableConvertToProfile) Then
            AddItem(SubMenu, strFrMenuToProfile, Not CurListViewItem.IsProfile)
            MenuToolFunctionsConvertAddUserItems = True
        End If
    End Function
    Private Function MenuToolFunctionsSchemaMenuItem(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Three independent schema entries, each under its own setting.
        If Not Helpers.AppHelper.SettingDisableSchemaAllClasses Then
            AddItem(SubMenu, strFrMenuAllClasses)
            MenuToolFunctionsSchemaMenuItem = True
        End If
        If Not Helpers.AppHelper.SettingDisableSchemaAllExtendedRights Then
            AddItem(SubMenu, strFrMenuAllExtendedRights)
            MenuToolFunctionsSchemaMenuItem = True
        End If
        If Not Helpers.AppHelper.SettingDisableSchemaAllAttributes Then
            AddItem(SubMenu, strFrMenuAllAttributes)
            MenuToolFunctionsSchemaMenuItem = True
        End If
    End Function
    ''' <summary>
    ''' Every branch of LoadMenuProperties calls this, so the event viewer submenu is the one entry
    ''' all object kinds can share.
    ''' </summary>
    Private Sub MenuToolSearchEventViewer(ByVal SubMenu As ToolStripMenuItem)
        If Helpers.AppHelper.SettingDisableFindinEventViewer Then Exit Sub

        Dim curSubMenu1 As New ToolStripMenuItem(strFrMenuEventViewer, My.Resources.Resource1.eventviewer)
        '~~~---------------------------------------------------------------------------------------------------
        AddItem(curSubMenu1, strFrMenuFindinEventViewer)
        AddItem(SubMenu, curSubMenu1)
    End Sub
    ''' <summary>
    ''' Add Access Token menu item
    ''' </summary>
    ''' <param name="SubMenu"></param>
    ''' <remarks></remarks>
    Private Sub MenuToolSearchAccessToken(ByVal SubMenu As ToolStripMenuItem)
        ' Added as a direct Functions entry, not a submenu. Only computers and users call it.
        If Helpers.AppHelper.SettingDisableAccessToken Then Exit Sub

        AddItem(SubMenu, strFrMenuAccessToken)
    End Sub
    Private Sub MenuToolOpenRemoteDesktop(ByVal SubMenu As ToolStripMenuItem)
        ' Needs both AppStatus.IsFeatureEnabled and Helpers.AppHelper.RemoteDesktop.Exists to be
        ' True. Either one False leaves the entry out.
        If Not AppStatus.IsFeatureEnabled Then Exit Sub

        If Not Helpers.AppHelper.RemoteDesktop.Exists Then Exit Sub
        AddItem2(SubMenu, strFrMenuOpenRemoteDesktopSpace, My.Resources.Resource1.RemoteDesktop)
    End Sub
    '------------------------------------------------------------------------------------------------
    Private Function MenuToolFunctionsBulkMenu(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Five modify entries, then five import entries. There is a separator between the groups
        ' only when both are present.
        If Not Helpers.AppHelper.SettingDisableBulkModify Then
            AddItem(SubMenu, strFrMenuBulkModifyUsers)
            AddItem(SubMenu, strFrMenuBulkModifyComputers)
            AddItem(SubMenu, strFrMenuBulkModifyGroups)
            AddItem(SubMenu, strFrMenuBulkModifyContacts)
            AddItem(SubMenu, strFrMenuBulkModifyOrganizationalUnits)
            MenuToolFunctionsBulkMenu = True
        End If
        If Not Helpers.AppHelper.SettingDisableBulkImport Then
            ' Inside the body, the function name reads True only if the modify group was already
            ' added, which is why the separator depends on it.
            If MenuToolFunctionsBulkMenu Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuBulkImportUsers)
            AddItem(SubMenu, strFrMenuBulkImportComputers)
            AddItem(SubMenu, strFrMenuBulkImportGroups)
            AddItem(SubMenu, strFrMenuBulkImportContacts)
            AddItem(SubMenu, strFrMenuBulkImportOrganizationalUnits)
            MenuToolFunctionsBulkMenu = True
        End If
    End Function
    'Menuitem Functions----------------------------------------------------------
    Private Function MenuToolFunctionsScanMenuComputer0(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' Nine independent entries with no separators. The result is True if any of them is
        ' allowed. Feeds both the tool Scan menu and the container Scan submenus.
        If Not Helpers.AppHelper.SettingDisableScanCurrentUser Then
            AddItem(SubMenu, strFrMenuScanCurrentUser)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanCurrentUsers Then
            AddItem(SubMenu, strFrMenuScanCurrentUsers)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanInformation Then
            AddItem(SubMenu, strFrMenuScanInformation)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforLocalGroup Then
            AddItem(SubMenu, strFrMenuScanforLocalGroup)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforLocalUser Then
            AddItem(SubMenu, strFrMenuScanforLocalUser)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforService Then
            AddItem(SubMenu, strFrMenuScanforService)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforProcess Then
            AddItem(SubMenu, strFrMenuScanforProcess)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforObsoleteHomeDirectories Then
            AddItem(SubMenu, strFrMenuScanforObsoleteHomeDirectoriesSpace)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
        If Not Helpers.AppHelper.SettingDisableScanforObsoleteProfileDirectories Then
            AddItem(SubMenu, strFrMenuScanforObsoleteProfileDirectoriesSpace)
            MenuToolFunctionsScanMenuComputer0 = True
        End If
    End Function
    ''' <summary>
    ''' Same grouping and separator rules as MenuToolFunctionsChangeComputer0, but with the plural
    ''' strings used for tool forms and containers.
    ''' </summary>
    Private Function MenuToolFunctionsConnectItems(ByVal SubMenu As ToolStripMenuItem) As Boolean
        Dim bConnectActive As Boolean
        Dim bCommandActive As Boolean
        Dim NeedsSeparator As Boolean
        Dim NeedsSeparatorBottom As Boolean

        If Not Helpers.AppHelper.SettingDisableAddaPrintertoaUserofaComputer Then
            AddItem(SubMenu, strFrMenuAddaPrintertoaUserofaComputer)
            bConnectActive = True
        End If
        '~~~-----------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisableToRemoteFileSystem Then
            If bConnectActive Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToRemoteFileSystem)
            NeedsSeparator = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteUsersandGroups Then
            If bConnectActive AndAlso Not NeedsSeparator Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToRemoteUsersandGroups)
            NeedsSeparator = True
        End If
        '~~~------------------------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisableToRemoteUsersandPrinters Then
            If bConnectActive AndAlso Not NeedsSeparator Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToRemoteUsersandPrinters)
            NeedsSeparator = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteServices Then
            If bConnectActive AndAlso Not NeedsSeparator Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToRemoteServices)
            NeedsSeparator = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteBaseServices Then
            If bConnectActive AndAlso Not NeedsSeparator Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToRemoteBaseServices)
            NeedsSeparator = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteProcesses Then
            If bConnectActive AndAlso Not NeedsSeparator Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuToRemoteProcesses)
            NeedsSeparator = True
        End If
        '~~~--------------------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisablePingComputers Then
            ' Ping opens the command group and takes a separator whenever any connect entry is
            ' above it.
            If bConnectActive Or NeedsSeparator Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuPingComputers)
            bCommandActive = True
        End If
        If Not Helpers.AppHelper.SettingDisableRemoteShutdown Then
            If (bConnectActive Or NeedsSeparator) AndAlso Not bCommandActive Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuForceShutdowns)
            bCommandActive = True
        End If
        If Not Helpers.AppHelper.SettingDisableRemoteRestart Then
            If (bConnectActive Or NeedsSeparator) AndAlso Not bCommandActive Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuForceRestarts)
            bCommandActive = True
        End If
        If Not Helpers.AppHelper.SettingDisableRemoteLogoff Then
            If (bConnectActive Or NeedsSeparator) AndAlso Not bCommandActive Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuForceLogoffs)
            bCommandActive = True
        End If
        '~~~-----------------------------------------------------------------------------------------
        If Not Helpers.AppHelper.SettingDisableSendMessage Then
            ' Send message takes a separator when any earlier group added an entry.
            If bConnectActive Or NeedsSeparator Or bCommandActive Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuSendMessage)
            NeedsSeparatorBottom = True
        End If
        Return bConnectActive Or NeedsSeparator Or bCommandActive Or NeedsSeparatorBottom
    End Function
    Private Function MenuToolFunctionsScanMenuList(ByVal SubMenu As ToolStripMenuItem) As Boolean
        ' The all-profiles entry is added without a condition. That is why this function can
        ' return True without checks, and why every separator below has an entry above it.
        AddItem(SubMenu, strFrMenuListAllProfiles)
        '~~~-------------------------------------------------------------------------------
        Dim bSepGroups As Boolean
        Dim bSepPresence As Boolean
        Dim bSepStale As Boolean
        Dim bSepActions As Boolean
        If Not Helpers.AppHelper.SettingDisableListonAttribute Then
            ' List on attribute stands alone, so it always brings its own separator.
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListonAttribute)
            bSepActions = True
        End If

        Dim bSepObsolete As Boolean
        Dim bSepAction As Boolean
        Dim bSepHome As Boolean
        Dim bSepBottom As Boolean
        If Not Helpers.AppHelper.SettingDisableListAllServers Then
            ' The all-objects run: servers always opens with a separator. Each later entry adds
            ' one only while bSepBottom is still False, that is, while nothing in the run has been
            ' added. Example: servers off, printers and users on gives separator, printers, users.
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllServers)
            bSepBottom = True
        End If
        If Not Helpers.AppHelper.SettingDisableListAllPrinters Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllPrinters)
            bSepBottom = True
        End If
        If Not Helpers.AppHelper.SettingDisableListAllUsers Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllUsers)
            bSepBottom = True
        End If
        If Not Helpers.AppHelper.SettingDisableListAllComputers Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllComputers)
            bSepBottom = True
        End If
        If Not Helpers.AppHelper.SettingDisableListAllGroups Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllGroups)
            bSepBottom = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllDynamicDistributionLists Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllDynamicDistributionLists)
            bSepBottom = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllContacts Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllContacts)
            bSepBottom = True
        End If
        If Not Helpers.AppHelper.SettingDisableListAllOrganizationalUnits Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllOrganizationalUnits)
            bSepBottom = True
        End If
        If Not Helpers.AppHelper.SettingDisableListAllPolicies Then
            If bSepBottom = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListAllPolicies)
            bSepBottom = True
        End If

        If Not Helpers.AppHelper.SettingDisableListHomeDirectoryProps Then
            ' Each two-entry group follows the same rule: the first entry always adds a separator,
            ' and the second adds one only if the first was skipped.
            AddSeparator(SubMenu, New ToolStripSeparator())
            AddItem(SubMenu, strFrMenuListHomeDirectoryProps)
            bSepHome = True
        End If
        If Not Helpers.AppHelper.SettingDisableListProfileProps Then
            If bSepHome = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListProfileProps)
            bSepHome = True
        End If

        If Not Helpers.AppHelper.SettingDisableListLastUserLogons Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListLastUserLogons)
            bSepStale = True
        End If
        If Not Helpers.AppHelper.SettingDisableListLastComputerLogons Then
            If bSepStale = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListLastComputerLogons)
            bSepStale = True
        End If
        If Not Helpers.AppHelper.SettingDisableListActiveUsers Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListActiveUsers)
            bSepPresence = True
        End If
        If Not Helpers.AppHelper.SettingDisableListActiveComputers Then
            If bSepPresence = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListActiveComputers)
            bSepPresence = True
        End If
        If Not Helpers.AppHelper.SettingDisableListDisabledUsers Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListDisabledUsers)
            bSepAction = True
        End If
        If Not Helpers.AppHelper.SettingDisableListDisabledComputers Then
            If bSepAction = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListDisabledComputers)
            bSepAction = True
        End If
        If Not Helpers.AppHelper.SettingDisableListObsoleteUsers Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListObsoleteUsers)
            bSepObsolete = True
        End If
        If Not Helpers.AppHelper.SettingDisableListObsoleteComputers Then
            If bSepObsolete = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListObsoleteComputers)
            bSepObsolete = True
        End If

        If Not Helpers.AppHelper.SettingDisableListEmptyGroups Then
            AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListEmptyGroups)
            bSepGroups = True
        End If
        If Not Helpers.AppHelper.SettingDisableListGroupsonMemberCount Then
            If bSepGroups = False Then AddSeparator(SubMenu, New ToolStripSeparator)
            AddItem(SubMenu, strFrMenuListGroupsonMemberCount)
            bSepGroups = True
        End If
        ' Every separator here is followed by the entry added in the same block, so no separator
        ' ends this menu.
        Return True
    End Function
    '-----------------------------------------------------
    Public Sub MenuDeActivate()
        ' Does nothing when Helpers.AppHelper.IsEnableApp is True. Otherwise every item on the
        ' strip, with all its nested entries, goes to MenuDeCreate.
        If Helpers.AppHelper.IsEnableApp Then Exit Sub

        Dim item As Object
        ' Items are typed Object, and MenuDeCreate filters them by type.
        For Each item In CurMenu.Items
            MenuDeCreate(item)
        Next
    End Sub
    Private Sub MenuDeCreate(ByVal item As Object)
        Try
            ' The exact type test means only plain ToolStripMenuItem instances are processed.
            ' Separators and any subclass are skipped, together with their children.
            If Not (item.GetType Is GetType(ToolStripMenuItem)) Then Exit Sub
            '~~~----------------------------------------------------------------
            Dim curDeMenu As New MenuDeactivate(DirectCast(item, ToolStripMenuItem))
            ' Each entry gets its own MenuDeactivate wrapper, called with the entry's text. The
            ' loop below then recurses into its dropdown, so the whole tree is visited depth
            ' first.
            curDeMenu.Deactivate(DirectCast(item, ToolStripMenuItem).Text)
            Dim WillItDrop As Object
            For Each WillItDrop In DirectCast(item, ToolStripMenuItem).DropDownItems
                MenuDeCreate(WillItDrop)
            Next
        Catch ex As Exception
            ' The Try is per call. An exception at one entry stops only that entry's subtree, and
            ' the caller's loop continues with the next sibling.
            Dim EC As New ErrControl(ex)
            EC.FormErCon()
        End Try
    End Sub

    ' Arrange the dividers well
    Private Sub NoDividers()
        ' Runs after all menus are built, so the last position in each dropdown is already final.
        Dim item As Object
        For Each item In CurMenu.Items
            CCeckDropdownItems(item)
        Next
    End Sub
    Private Sub CCeckDropdownItems(ByVal item As Object)
        ' Separators have no dropdown to walk. Any other item is cast to ToolStripMenuItem, which
        ' every non-separator item this class adds is.
        If item.GetType Is GetType(ToolStripSeparator) Then Exit Sub
        '~~~----------------------------------------------------------------------------
        Dim WillItDrop As Object
        For Each WillItDrop In DirectCast(item, ToolStripMenuItem).DropDownItems
            ' The child is checked against its parent before recursing into it, so the trailing
            ' separator of every dropdown, at every depth, is handled.
            NoDivider(WillItDrop, item)
            CCeckDropdownItems(WillItDrop)
        Next
    End Sub
    Private Sub NoDivider(ByVal itemRemove As Object, ByVal itemControl As Object) 'Search for last divider
        ' Only the last position of the parent's DropDownItems is tested; a separator anywhere
        ' else stays visible. The separator is hidden, not removed, which leaves the collection
        ' that CCeckDropdownItems is enumerating unchanged.
        If itemRemove.GetType IsNot GetType(ToolStripSeparator) Then Exit Sub

        If DirectCast(itemControl, ToolStripMenuItem).DropDownItems.IndexOf(DirectCast(itemRemove, ToolStripSeparator)) =
        DirectCast(itemControl, ToolStripMenuItem).DropDownItems.Count - 1 Then
            DirectCast(itemRemove, ToolStripSeparator).Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Appends straight to the strip instead of to a submenu.
    ''' </summary>
    Private Sub AddItem(ByVal Menu3 As ToolStripMenuItem)             'MenuStrip add
        CurMenu.Items.Add(Menu3)
    End Sub
    ''' <summary>
    ''' Every caller passes a new ToolStripSeparator. A ToolStripItem belongs to one collection at a
    ''' time, so adding a shared instance again would move it instead of copying it.
    ''' </summary>
    Private Sub AddSeparator(ByVal MenuText As ToolStripMenuItem, ByVal menuitem3 As ToolStripSeparator)  'Submenu add
        MenuText.DropDownItems.Add(menuitem3)
    End Sub
    ''' <summary>
    ''' Nests a prebuilt submenu. It carries no click handler of its own; only its entries are
    ''' wired.
    ''' </summary>
    Private Sub AddItem(ByVal SubMenu As ToolStripMenuItem, ByVal MenuItemT As ToolStripMenuItem)  'Submenu add
        SubMenu.DropDownItems.Add(MenuItemT)
    End Sub
    ''' <summary>
    ''' Text-only entry wired to the shared click handler.
    ''' </summary>
    Private Sub AddItem(ByVal SubMenu As ToolStripMenuItem, ByVal MenuItemT As String)
        SubMenu.DropDownItems.Add(MenuItemT, Nothing, ClickEvtHndlr)
    End Sub
    ''' <summary>
    ''' Same as the text-only entry, but with an image.
    ''' </summary>
    Private Sub AddItem2(ByVal SubMenu As ToolStripMenuItem, ByVal MenuItemT As String, ByVal MenuItemI As System.Drawing.Image)
        SubMenu.DropDownItems.Add(MenuItemT, MenuItemI, ClickEvtHndlr)
    End Sub
    Private Sub AddItem(ByVal SubMenu As ToolStripMenuItem, ByVal MenuItemT As String, ByVal MenuItemD As Boolean)  'Submenu add
        ' Builds the entry itself so that Enabled can be set before it is added. The
        ' convert-to-profile entry uses this to show but stay greyed out.
        Dim MySubitem1 As New ToolStripMenuItem(MenuItemT, Nothing, ClickEvtHndlr)
        MySubitem1.Enabled = MenuItemD
        SubMenu.DropDownItems.Add(MySubitem1)
    End Sub

End Class
End Namespace

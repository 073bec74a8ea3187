' Builds the buttons and drop-down menus of a form's toolbar, choosing each entry from application
' settings, the form's kind and the menu mode. LoadToolsTstrip is the main entry: it fills the
' strip through either the expanded or the simplified builder, hides doubled separators, and then
' passes every drop-down menu item to a per-item deactivation step unless the application is
' enabled. Each drop-down is filled by a Create... function that reports whether it added
' anything, and the owning button goes onto the strip only when that result is True. Every
' drop-down entry shares the one click handler taken from the strip in the constructor. Several
' top-level buttons are shared instances from UiControls that are set up again on each load.
' LoadRDPTstrip is a separate, shorter layout for the same strip.
Imports Localization

Namespace AducPlus
''' <summary>
''' One instance works on one strip: every item goes into myOldToolStrip, and the form and handler
''' captured at construction are reused by all the builders below.
''' </summary>
Public Class MenuToolstrip

    ''' <summary>
    ''' The strip that receives every item. It also supplies the form, the click handler and, for
    ''' the RDP label, the width.
    ''' </summary>
    Private myOldToolStrip As myToolStrip
    ''' <summary>
    ''' Bound to the strip's ToolStrip_Click and attached to every drop-down entry created from a
    ''' string, so all such entries raise the same handler.
    ''' </summary>
    Private FHandler As EventHandler
    ''' <summary>
    ''' The form whose FormType decides whether the save, print and tool-specific list entries
    ''' apply. It is read only while the menus are built.
    ''' </summary>
    Private FForm As FormSecond

#Region "New "
    ''' <summary>
    ''' sToolStrip must not be Nothing, because its Form is read at once. The delegate is bound to
    ''' this particular strip instance, so entries built here report their clicks to that strip.
    ''' </summary>
    Public Sub New(ByVal sToolStrip As myToolStrip)
        FForm = sToolStrip.Form
        FHandler = AddressOf sToolStrip.ToolStrip_Click

        'located in ToolStrip_Click

        myOldToolStrip = sToolStrip
    End Sub
#End Region

#Region "Load ToolStrip "
    ''' <summary>
    ''' Order matters. Both builders are called, but each exits at once unless the menu mode
    ''' matches, so only one adds items. RemoveSeparators then works on the finished item list.
    ''' ToolStripDeActivate runs last so that it also reaches the entries under every drop-down.
    ''' </summary>
    Public Sub LoadToolsTstrip()
        'load Tools Menu
        'expanded Tools menu
        LoadToolsTstripGetAcls()

        'simplified  Tools menu
        LoadToolsTstripOther()

        RemoveSeparators()

        ToolStripDeActivate()
    End Sub


    ''' <summary>
    ''' Runs only in expanded menu mode. It lays out help, tutorials and options; then rollback and
    ''' undo; then the tool drop-downs, with a separator between each group. It has none of the
    ''' navigation, save, print, column, domain or creation buttons of the simplified builder. A
    ''' group can come out empty when settings remove all its entries, leaving adjacent separators
    ''' for RemoveSeparators to hide.
    ''' </summary>
    Public Sub LoadToolsTstripGetAcls()
        'load Tools Menu
        'expanded Tools menu
        If Not AdminMode.IsExpandedMenu Then Exit Sub

        LoadToolsTstripHelp()
        LoadToolsTstripVideos()
        LoadToolsTstripOptions()

        LoadToolsTstripSep()

        LoadToolsTstripReset()
        LoadToolsTstripUndo()

        LoadToolsTstripSep()

        LoadToolsTstripRemoteControl()
        LoadToolsTstripCompare()
        LoadToolsTstripNetwork()
        LoadToolsTstripList()
        LoadToolsTstripBulk()
        LoadToolsTstripScan()
        LoadToolsTstripDraw()
        LoadToolsTstripEventViewer()
        LoadToolsTstripSecurity()
    End Sub

    ''' <summary>
    ''' Runs only when the menu is not in expanded mode, so it and LoadToolsTstripGetAcls never both
    ''' add items. From Help onward it repeats the expanded layout call for call, so changing that
    ''' shared tail means editing both lists.
    ''' </summary>
    Public Sub LoadToolsTstripOther()
        'load Tools Menu
        'simplified  Tools menu
        If AdminMode.IsExpandedMenu Then Exit Sub


        LoadToolsTstripBack()
        LoadToolsTstripFwd()

        LoadToolsTstripSep()

        LoadToolsTstripSave()
        LoadToolsTstripPrint()
        LoadToolsTstripFindSpace()
        LoadToolsTstripAddRemoveColumns()
        LoadToolsTstripChDomains()

        LoadToolsTstripSep()

        ' One setting removes the whole creation group. Each creation method then applies its own
        ' finer setting, so the group can still end up empty even when this check passes.
        If Not Helpers.AppHelper.SettingDisableChangeAD Then
            LoadToolsTstripNUser()
            LoadToolsTstripNComputer()
            LoadToolsTstripNGroup()
            LoadToolsTstripNContact()
            LoadToolsTstripNDyn()
            LoadToolsTstripNOu()
            LoadToolsTstripProfile()
        End If
        ' This separator is added even when the creation group above was skipped. The two
        ' separators then sit side by side, and RemoveSeparators later hides the first one.
        LoadToolsTstripSep()

        LoadToolsTstripHelp()
        LoadToolsTstripVideos()
        LoadToolsTstripOptions()

        LoadToolsTstripSep()

        LoadToolsTstripReset()
        LoadToolsTstripUndo()

        LoadToolsTstripSep()

        LoadToolsTstripRemoteControl()
        LoadToolsTstripCompare()
        LoadToolsTstripNetwork()
        LoadToolsTstripList()
        LoadToolsTstripBulk()
        LoadToolsTstripScan()
        LoadToolsTstripDraw()
        LoadToolsTstripEventViewer()
        LoadToolsTstripSecurity()
    End Sub

    ''' <summary>
    ''' A separate layout: label, upload, separator, full screen and crop, separator, help. It does
    ''' not call RemoveSeparators or ToolStripDeActivate, so this class neither hides nor
    ''' deactivates anything added here.
    ''' </summary>
    Public Sub LoadRDPTstrip()
        MeRDPLabel()
        MeRDPUpload()
        LoadToolsTstripSep()
        MeRDPFullScreen()
        MeRDPCropToSize()
        LoadToolsTstripSep()
        MeRDPHelp()
    End Sub

    ''' <summary>
    ''' Each call creates a new label, stores it in myOldToolStrip.Label and adds it to the strip.
    ''' Calling it twice therefore leaves the earlier label on the strip as well.
    ''' </summary>
    Public Sub MeRDPLabel()
        myOldToolStrip.Label = New ToolStripLabel
        myOldToolStrip.Label.Anchor = AnchorStyles.Right
        myOldToolStrip.Label.AutoSize = False
        ' AutoSize is off, so this fixed width holds. VB's / gives a Double that is converted back
        ' to Integer with banker's rounding: a 600-pixel strip gives 300 - 51 = 249, and a
        ' 601-pixel strip gives 249.5, which rounds to 250.
        myOldToolStrip.Label.Width = myOldToolStrip.Width / 2 - 51
        myOldToolStrip.Items.Add(myOldToolStrip.Label)
    End Sub

    ''' <summary>
    ''' ToolButton9 is a shared instance. A ToolStripItem has one owner at a time, so adding it here
    ''' takes it off any strip that held it before. Its image, tooltip and anchor are set again on
    ''' each call.
    ''' </summary>
    Public Sub MeRDPUpload()
        UiControls.ToolButton9.Anchor = AnchorStyles.Right
        UiControls.ToolButton9.Image = My.Resources.Resource1.Upload
        UiControls.ToolButton9.ToolTipText = MenuText.strFrMenuUploadFiles
        myOldToolStrip.Items.Add(UiControls.ToolButton9)
    End Sub

    Public Sub MeRDPFullScreen()
        UiControls.ToolButton7.Anchor = AnchorStyles.Right
        UiControls.ToolButton7.Image = My.Resources.Resource1.Fullscreen
        UiControls.ToolButton7.ToolTipText = MenuText.strFrMenuFullScreen
        ' Full screen and crop are added disabled; this class never enables them.
        UiControls.ToolButton7.Enabled = False
        myOldToolStrip.Items.Add(UiControls.ToolButton7)
    End Sub

    Public Sub MeRDPCropToSize()
        UiControls.ToolButton8.Anchor = AnchorStyles.Right
        UiControls.ToolButton8.Image = My.Resources.Resource1.Resize
        UiControls.ToolButton8.ToolTipText = MenuText.strFrMenuCropToSize
        UiControls.ToolButton8.Enabled = False
        myOldToolStrip.Items.Add(UiControls.ToolButton8)
    End Sub

    ''' <summary>
    ''' Unlike the shared RDP buttons, this one is created new on every call and gets no handler in
    ''' this class.
    ''' </summary>
    Public Sub MeRDPHelp()
        Dim Btn As New ToolStripButton
        Btn.Anchor = AnchorStyles.Right
        Btn.Image = My.Resources.Resource1.Help
        Btn.ToolTipText = MenuText.strFrMenuHelpTopics
        myOldToolStrip.Items.Add(Btn)
    End Sub

    ''' <summary>
    ''' Back and forward are shared buttons that are disabled again on every load, which drops any
    ''' enabled state they had before.
    ''' </summary>
    Private Sub LoadToolsTstripBack()
        UiControls.ToolButton2.Image = My.Resources.Resource1.back
        UiControls.ToolButton2.ToolTipText = MenuText.strFrMenuBack
        UiControls.ToolButton2.Enabled = False

        myOldToolStrip.Items.Add(UiControls.ToolButton2)
    End Sub

    Private Sub LoadToolsTstripFwd()
        UiControls.ToolButton3.Image = My.Resources.Resource1.forward
        UiControls.ToolButton3.ToolTipText = MenuText.strFrMenuForward
        UiControls.ToolButton3.Enabled = False
        myOldToolStrip.Items.Add(UiControls.ToolButton3)
    End Sub

    ''' <summary>
    ''' A restriction to either a domain or an LDAP path hides the change-domain button. The
    ''' non-short-circuit Or reads both settings.
    ''' </summary>
    Private Sub LoadToolsTstripChDomains()
        If Helpers.AppHelper.SettingRestrictToDomain Or
           Helpers.AppHelper.SettingRestrictToLdapPath Then Exit Sub
        UiControls.ToolButton1.Image = My.Resources.Resource1.Domains
        UiControls.ToolButton1.ToolTipText = MenuText.strFrMenuChangeDomain
        myOldToolStrip.Items.Add(UiControls.ToolButton1)
    End Sub

    ''' <summary>
    ''' Created new on each call with no handler from this class, like the other plain buttons
    ''' below.
    ''' </summary>
    Private Sub LoadToolsTstripAddRemoveColumns()
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.view
        Btn.ToolTipText = MenuText.strFrMenuAddRemoveColumns
        myOldToolStrip.Items.Add(Btn)
    End Sub

    Private Sub LoadToolsTstripFindSpace()
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.find
        Btn.ToolTipText = MenuText.strFrMenuFindSpace
        myOldToolStrip.Items.Add(Btn)
    End Sub

    ''' <summary>
    ''' The condition reads SettingChangeAppSettings, which has no Disable prefix: the options
    ''' button is left out when that setting is True.
    ''' </summary>
    Private Sub LoadToolsTstripOptions()
        If Helpers.AppHelper.SettingChangeAppSettings Then Exit Sub
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.Settings
        Btn.ToolTipText = MenuText.strFrMenuApplicationSettings
        myOldToolStrip.Items.Add(Btn)

    End Sub

    Private Sub LoadToolsTstripHelp()
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.Help
        Btn.ToolTipText = MenuText.strFrMenuHelpTopics
        myOldToolStrip.Items.Add(Btn)

    End Sub

    Private Sub LoadToolsTstripVideos()
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.Camera2
        Btn.ToolTipText = MenuText.strFrMenuVideoTutorials
        myOldToolStrip.Items.Add(Btn)

    End Sub

    ''' <summary>
    ''' Each creation button checks only its own disable setting. The group-wide
    ''' SettingDisableChangeAD check sits in LoadToolsTstripOther.
    ''' </summary>
    Private Sub LoadToolsTstripNUser()
        If Helpers.AppHelper.SettingDisableCreateUser Then Exit Sub
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.user
        Btn.ToolTipText = MenuText.strFrMenuCreateUser
        myOldToolStrip.Items.Add(Btn)

    End Sub

    Private Sub LoadToolsTstripNComputer()
        If Helpers.AppHelper.SettingDisableCreateComputer Then Exit Sub
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.computer
        Btn.ToolTipText = MenuText.strFrMenuCreateComputer
        myOldToolStrip.Items.Add(Btn)
    End Sub

    Private Sub LoadToolsTstripNGroup()
        If Helpers.AppHelper.SettingDisableCreateGroup Then Exit Sub
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.group
        Btn.ToolTipText = MenuText.strFrMenuCreateGroup
        myOldToolStrip.Items.Add(Btn)
    End Sub

    Private Sub LoadToolsTstripNContact()
        If Helpers.AppHelper.SettingDisableCreateContact Then Exit Sub

        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.Contact
        Btn.ToolTipText = MenuText.strFrMenuCreateContact
        myOldToolStrip.Items.Add(Btn)
    End Sub

    ''' <summary>
    ''' ToolButton6 is the one shared creation button, and it may be shown disabled. It appears
    ''' whenever its setting allows, and Enabled follows IsExchange of the current domain entry.
    ''' When the setting removes it, its previous Enabled state is left as it was.
    ''' </summary>
    Private Sub LoadToolsTstripNDyn()
        If Helpers.AppHelper.SettingDisableCreateDynDisList Then Exit Sub
        UiControls.ToolButton6.Image = My.Resources.Resource1.dynlist
        UiControls.ToolButton6.ToolTipText = MenuText.strFrMenuCreateDynamicDistributionList
        If Helpers.AppHelper.AppComputer.Litem.AddDomain.IsExchange Then
            UiControls.ToolButton6.Enabled = True
        Else
            UiControls.ToolButton6.Enabled = False
        End If

        myOldToolStrip.Items.Add(UiControls.ToolButton6)
    End Sub

    Private Sub LoadToolsTstripNOu()
        If Helpers.AppHelper.SettingDisableCreateOU Then Exit Sub
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.OrganizationalUnit
        Btn.ToolTipText = MenuText.strFrMenuCreateOrganizationalUnit
        myOldToolStrip.Items.Add(Btn)
    End Sub

    Private Sub LoadToolsTstripProfile()
        If Helpers.AppHelper.SettingDisableProfileCreation Then Exit Sub
        Dim Btn As New ToolStripButton
        Btn.Image = My.Resources.Resource1.Profile
        Btn.ToolTipText = MenuText.strFrMenuCreateProfile
        myOldToolStrip.Items.Add(Btn)
    End Sub

    ''' <summary>
    ''' The drop-down is filled first, and the button is added only if at least one entry went in. A
    ''' form with no list view and no output box, or with both save settings disabled, gets no Save
    ''' button.
    ''' </summary>
    Private Sub LoadToolsTstripSave()
        Dim mySave As New ToolStripDropDownButton
        If CreateSaveDropDown(mySave) Then
            mySave.Image = My.Resources.Resource1.Save
            mySave.ToolTipText = MenuText.strFrMenuSave
            myOldToolStrip.Items.Add(mySave)
        End If
    End Sub


    ''' <summary>
    ''' Returns True when either part added entries. The separator after the list-view part goes in
    ''' whether or not the output-box part follows. For example, a list view present and an output
    ''' box absent gives TXT, XLS, separator, two bitmap entries, separator.
    ''' </summary>
    Private Function CreateSaveDropDown(ByVal MySave As ToolStripDropDownButton) As Boolean
        Dim v As Boolean
        If CollectionItemsDropDownSave(MySave) Then
            CollectionItemsDropDown(MySave, New ToolStripSeparator)
            v = True
        End If
        If CollectionItemsDropDownOutputboxSave(MySave) Then
            v = True
        End If
        Return v

    End Function


    ''' <summary>
    ''' Both a setting and the form kind must allow this part. The two bitmap entries, including the
    ''' tree-view one, depend only on the list-view condition and carry no image.
    ''' </summary>
    Private Function CollectionItemsDropDownSave(ByVal MySave As ToolStripDropDownButton) As Boolean
        If Helpers.AppHelper.SettingDisableSavetoFile Then Return False
        If Not FForm.FormType.IsListviewPresent Then Return False

        CollectionItemsDropDown _
            (MySave, MenuText.strFrMenuSaveListViewtoTXT, My.Resources.Resource1.TextFile)

        CollectionItemsDropDown _
            (MySave, MenuText.strFrMenuSaveListViewtoXLS, My.Resources.Resource1.Excel)

        CollectionItemsDropDown(MySave, New ToolStripSeparator)

        CollectionItemsDropDown(MySave, MenuText.strFrMenuSaveListViewasBitmap)
        CollectionItemsDropDown(MySave, MenuText.strFrMenuSaveTreeViewasBitmap)

        Return True
    End Function

    ''' <summary>
    ''' Adds a single entry, gated by its own setting and by the form having an output box.
    ''' </summary>
    Private Function CollectionItemsDropDownOutputboxSave(ByVal MySave As ToolStripDropDownButton) As Boolean
        If Helpers.AppHelper.SettingDisableSaveOutputboxtoFile Then Return False
        If Not FForm.FormType.IsOutputboxPresent Then Return False
        CollectionItemsDropDown _
            (MySave, MenuText.strFrMenuSaveOutputToTXTFile, My.Resources.Resource1.TextFile)

        Return True
    End Function

    ''' <summary>
    ''' Same pattern as Save: the Print button is added only when CreatePrintDropDown reports at
    ''' least one entry.
    ''' </summary>
    Private Sub LoadToolsTstripPrint()
        Dim myPrint As New ToolStripDropDownButton

        If CreatePrintDropDown(myPrint) Then
            myPrint.Image = My.Resources.Resource1.Print
            myPrint.ToolTipText = MenuText.strFrMenuPrint
            myOldToolStrip.Items.Add(myPrint)
        End If

    End Sub

    ''' <summary>
    ''' A separator follows the list-view entries even when the tree-view part adds nothing. Both
    ''' parts read SettingDisablePrint, so that one setting removes the whole Print button.
    ''' </summary>
    Private Function CreatePrintDropDown(ByVal MySave As ToolStripDropDownButton) As Boolean
        Dim v As Boolean
        If CollectionItemsListViewPrint(MySave) Then
            CollectionItemsDropDown(MySave, New ToolStripSeparator)
            v = True
        End If

        If CollectionItemsTreeViewPrint(MySave) Then
            v = True
        End If
        Return v
    End Function

    Private Function CollectionItemsListViewPrint(ByVal MySave As ToolStripDropDownButton) As Boolean
        If Helpers.AppHelper.SettingDisablePrint Then Return False
        If Not FForm.FormType.IsListviewPresent Then Return False
        CollectionItemsDropDown _
            (MySave, MenuText.strFrMenuPrintListView)

        CollectionItemsDropDown _
            (MySave, MenuText.strFrMenuPrintPreviewListView)

        Return True
    End Function

    Private Function CollectionItemsTreeViewPrint(ByVal MySave As ToolStripDropDownButton) As Boolean
        If Helpers.AppHelper.SettingDisablePrint Then Return False
        If Not FForm.FormType.IsTreeviewPresent Then Return False
        CollectionItemsDropDown _
            (MySave, MenuText.strFrMenuPrintTreeView)

        CollectionItemsDropDown _
            (MySave, MenuText.strFrMenuPrintPreviewTreeView)

        Return True
    End Function

    Private Sub LoadToolsTstripBulk()
        Dim myBulks As New ToolStripDropDownButton

        If CreateBulkDropDown(myBulks) Then
            myBulks.Image = My.Resources.Resource1.bulk
            myBulks.ToolTipText = MenuText.strFrMenuBulk
            myOldToolStrip.Items.Add(myBulks)
        End If

    End Sub

    ''' <summary>
    ''' Two groups: five modify entries, then five import entries. The separator goes in only when
    ''' both groups are present, so with modify disabled the list starts directly with the import
    ''' entries. Returns True if either group was added.
    ''' </summary>
    Private Function CreateBulkDropDown(ByVal MyBulkItem As ToolStripDropDownButton) As Boolean
        Dim v As Boolean
        Dim v1 As Boolean
        If Not Helpers.AppHelper.SettingDisableBulkModify Then
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkModifyUsers)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkModifyComputers)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkModifyGroups)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkModifyContacts)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkModifyOrganizationalUnits)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableBulkImport Then
            If v Then
                CollectionItemsDropDown(MyBulkItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkImportUsers)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkImportComputers)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkImportGroups)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkImportContacts)
            CollectionItemsDropDown(MyBulkItem, MenuText.strFrMenuBulkImportOrganizationalUnits)
            v1 = True
        End If

        Return v Or v1
    End Function

    Private Sub LoadToolsTstripRemoteControl()
        Dim myRemotecontrol As New ToolStripDropDownButton
        If CreateRemoteControlDropDown(myRemotecontrol) Then
            myRemotecontrol.Image = My.Resources.Resource1.RemoteControl
            myRemotecontrol.ToolTipText = MenuText.strFrMenuRemoteControl
            myOldToolStrip.Items.Add(myRemotecontrol)
        End If

    End Sub

    ''' <summary>
    ''' Exactly one separator sits between the desktop-control entry and the first RDP-service entry
    ''' that is present. v records the desktop entry, and v1 turns True after the first service
    ''' entry, so later entries see v And Not v1 as False. Example: desktop on, install off, change
    ''' on, removal on gives desktop, separator, change, removal.
    ''' </summary>
    Private Function CreateRemoteControlDropDown(ByVal MyRemoteControlItem As ToolStripDropDownButton) As Boolean
        Dim v As Boolean
        If Not Helpers.AppHelper.SettingDisableDesktopControl Then
            CollectionItemsDropDown(MyRemoteControlItem, _
                                    MenuText.strFrMenuDesktopControl)
            v = True
        End If

        Dim v1 As Boolean
        If Not Helpers.AppHelper.SettingDisableBulkInstallRDPService Then
            If v Then
                CollectionItemsDropDown(MyRemoteControlItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyRemoteControlItem, _
                                    MenuText.strFrMenuDistributeControlDesktop)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableBulkChangeRDPService Then
            If v And Not v1 Then
                CollectionItemsDropDown(MyRemoteControlItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyRemoteControlItem, _
                                    MenuText.strFrMenuChangeDistributedRDPService)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableBulkRemovalRDPService Then
            If v And Not v1 Then
                CollectionItemsDropDown(MyRemoteControlItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyRemoteControlItem, _
                                    MenuText.strFrMenuRemoveDistributedRDPService)
            v1 = True
        End If

        Return v Or v1
    End Function

    Private Sub LoadToolsTstripNetwork()
        Dim myNetwork As New ToolStripDropDownButton

        If CreateNetworkDropDown(myNetwork) Then
            myNetwork.Image = My.Resources.Resource1.network
            myNetwork.ToolTipText = MenuText.strFrMenuConnect
            myOldToolStrip.Items.Add(myNetwork)
        End If

    End Sub

    ''' <summary>
    ''' Four groups, in this order: add printer (v); six remote-management entries (v1); ping,
    ''' shutdown, restart and logoff (v2); send message (v3). The first entry present in each group
    ''' gets a separator when any earlier group has entries. Example: printer off, file system on,
    ''' ping off, shutdown on gives file system, separator, shutdown. The file-system entry checks
    ''' only v because it is first in its group.
    ''' </summary>
    Private Function CreateNetworkDropDown(ByVal MyNetwork As ToolStripDropDownButton) As Boolean
        Dim v2 = False
        Dim v3 = False
        Dim v As Boolean
        Dim v1 = False
        If Not Helpers.AppHelper.SettingDisableAddaPrintertoaUserofaComputer Then
            CollectionItemsDropDown(MyNetwork, _
                                    MenuText.strFrMenuAddaPrintertoaUserofaComputer)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteFileSystem Then

            If v Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuToRemoteFileSystem)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteUsersandGroups Then
            If v And Not v1 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuToRemoteUsersandGroups)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteUsersandPrinters Then
            If v And Not v1 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuToRemoteUsersandPrinters)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteServices Then
            If v And Not v1 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuToRemoteServices)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteBaseServices Then
            If v And Not v1 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuToRemoteBaseServices)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableToRemoteProcesses Then
            If v And Not v1 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuToRemoteProcesses)
            v1 = True
        End If

        ' The test widens here to v Or v1, so the ping group is set apart from whichever earlier
        ' group exists.
        If Not Helpers.AppHelper.SettingDisablePingComputers Then
            If v Or v1 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuPingComputers)
            v2 = True
        End If

        If Not Helpers.AppHelper.SettingDisableRemoteShutdown Then
            If (v Or v1) And Not v2 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuForceShutdowns)
            v2 = True
        End If

        If Not Helpers.AppHelper.SettingDisableRemoteRestart Then
            If (v Or v1) And Not v2 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuForceRestarts)
            v2 = True
        End If

        If Not Helpers.AppHelper.SettingDisableRemoteLogoff Then

            If (v Or v1) And Not v2 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuForceLogoffs)
            v2 = True
        End If

        ' Send message stands alone, so it only checks whether any entry comes before it.
        If Not Helpers.AppHelper.SettingDisableSendMessage Then
            If v Or v1 Or v2 Then
                CollectionItemsDropDown(MyNetwork, _
                                        New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyNetwork, MenuText.strFrMenuSendMessage)
            v3 = True
        End If
        Return v Or v1 Or v2 Or v3
    End Function

    Private Sub LoadToolsTstripScan()
        Dim myScan As New ToolStripDropDownButton
        If CreateScanDropDown(myScan) Then
            myScan.Image = My.Resources.Resource1.Scan
            myScan.ToolTipText = MenuText.strFrMenuScan
            myOldToolStrip.Items.Add(myScan)
        End If
    End Sub

    ''' <summary>
    ''' No separators. Entries follow in a fixed order, and v turns True with the first one, so the
    ''' Scan button appears when any scan setting allows it.
    ''' </summary>
    Private Function CreateScanDropDown(ByVal MyScanItem As ToolStripDropDownButton) As Boolean
        Dim v As Boolean

        If Not Helpers.AppHelper.SettingDisableScanCurrentUser Then
            CollectionItemsDropDown(MyScanItem, MenuText.strFrMenuScanCurrentUser)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanCurrentUsers Then
            CollectionItemsDropDown(MyScanItem, MenuText.strFrMenuScanCurrentUsers)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanInformation Then
            CollectionItemsDropDown(MyScanItem, MenuText.strFrMenuScanInformation)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanforLocalGroup Then
            CollectionItemsDropDown(MyScanItem, MenuText.strFrMenuScanforLocalGroup)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanforLocalUser Then
            CollectionItemsDropDown(MyScanItem, MenuText.strFrMenuScanforLocalUser)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanforService Then
            CollectionItemsDropDown(MyScanItem, MenuText.strFrMenuScanforService)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanforProcess Then
            CollectionItemsDropDown(MyScanItem, MenuText.strFrMenuScanforProcess)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanforObsoleteHomeDirectories Then
            CollectionItemsDropDown(MyScanItem, _
                                    MenuText.strFrMenuScanforObsoleteHomeDirectoriesSpace)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableScanforObsoleteProfileDirectories Then
            CollectionItemsDropDown(MyScanItem, _
                                    MenuText.strFrMenuScanforObsoleteProfileDirectoriesSpace)
            v = True
        End If

        Return v

    End Function

    Private Sub LoadToolsTstripSecurity()
        Dim mySecurity As New ToolStripDropDownButton
        If CreateSecurityDropDown(mySecurity) Then
            mySecurity.Image = My.Resources.Resource1.security
            mySecurity.ToolTipText = MenuText.strFrMenuSecurity
            myOldToolStrip.Items.Add(mySecurity)
        End If
    End Sub

    ''' <summary>
    ''' The effective-rights entry also depends on the view-security setting. With viewing disabled,
    ''' the function returns False at once and the effective-rights setting is never read.
    ''' </summary>
    Private Function CreateSecurityDropDown(ByVal MySecurityItem As ToolStripDropDownButton) As Boolean
        If Not Helpers.AppHelper.SettingDisableViewSecurity Then
            CollectionItemsDropDown(MySecurityItem, MenuText.strFrMenuChangeSecurity)
            If Not Helpers.AppHelper.SettingDisableSecurityEffRights Then
                CollectionItemsDropDown(MySecurityItem, MenuText.strFrMenuGetEffectiveRights)
            End If
            Return True
        End If
        Return False
    End Function

    Private Sub LoadToolsTstripEventViewer()
        Dim myEventViewer As New ToolStripDropDownButton
        If CreateEventViewerDropDown(myEventViewer) Then
            myEventViewer.Image = My.Resources.Resource1.eventviewer
            myEventViewer.ToolTipText = MenuText.strFrMenuEventViewer
            myOldToolStrip.Items.Add(myEventViewer)
        End If
    End Sub

    ''' <summary>
    ''' Clear, delete and merge are added with DropDownItems.Add directly, which gives the same
    ''' text-plus-shared-handler entry as the string overload of CollectionItemsDropDown. Their
    ''' settings have no Disable prefix, and a True value leaves the entry out. One separator
    ''' follows the open entry, placed before the first of the other three that is present.
    ''' </summary>
    Private Function CreateEventViewerDropDown(ByVal MyEventViewerItem As ToolStripDropDownButton) As Boolean
        Dim v1 = False
        If Not Helpers.AppHelper.SettingDisableOpenEventViewer Then
            CollectionItemsDropDown(MyEventViewerItem, MenuText.strFrMenuOpenEventViewer)
            v1 = True
        End If

        Dim v = False
        If Not Helpers.AppHelper.SettingClearEventViewer Then
            If v1 Then
                CollectionItemsDropDown(MyEventViewerItem, New ToolStripSeparator)
            End If
            MyEventViewerItem.DropDownItems.Add(MenuText.strFrMenuClearEventViewer, Nothing, Me.FHandler)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDeleteEventViewer Then
            If v1 And Not v Then
                CollectionItemsDropDown(MyEventViewerItem, New ToolStripSeparator)
            End If

            MyEventViewerItem.DropDownItems.Add(MenuText.strFrMenuDeleteEventViewer, Nothing, Me.FHandler)
            v = True
        End If

        If Not Helpers.AppHelper.SettingMergeEventViewer Then

            If v1 And Not v Then
                CollectionItemsDropDown(MyEventViewerItem, New ToolStripSeparator)
            End If

            MyEventViewerItem.DropDownItems.Add(MenuText.strFrMenuMergeEventViewers, Nothing, Me.FHandler)
            v = True
        End If

        Return v1 Or v
    End Function

    ''' <summary>
    ''' Both rollback buttons share SettingDisableRollBack. When NumericLimits.ValueUpperA is 0,
    ''' this button is added disabled. Enabled is only cleared here and never set back to True.
    ''' </summary>
    Private Sub LoadToolsTstripReset()
        If Helpers.AppHelper.SettingDisableRollBack Then Exit Sub

        UiControls.ToolButton4.Image = My.Resources.Resource1.Undo
        UiControls.ToolButton4.ToolTipText = MenuText.strFrMenuRollBack
        If NumericLimits.ValueUpperA = 0 Then
            UiControls.ToolButton4.Enabled = False
        End If
        myOldToolStrip.Items.Add(UiControls.ToolButton4)
    End Sub

    ''' <summary>
    ''' Disabled when ListCaches.IxaList.Count equals NumericLimits.ValueUpperA, for example a count
    ''' of 3 with a value of 3. Any other pair, larger or smaller, leaves the button's current
    ''' Enabled state unchanged.
    ''' </summary>
    Private Sub LoadToolsTstripUndo()
        If Helpers.AppHelper.SettingDisableRollBack Then Exit Sub
        UiControls.ToolButton5.Image = My.Resources.Resource1.Redo
        UiControls.ToolButton5.ToolTipText = MenuText.strFrMenuUndoRollBack
        If ListCaches.IxaList.Count = NumericLimits.ValueUpperA Then
            UiControls.ToolButton5.Enabled = False
        End If
        myOldToolStrip.Items.Add(UiControls.ToolButton5)
    End Sub

    ''' <summary>
    ''' A single-entry drop-down built inline. Once the setting passes, the entry is always added,
    ''' so no success check is needed.
    ''' </summary>
    Private Sub LoadToolsTstripCompare()
        If Helpers.AppHelper.SettingDisableCompareEffectiveMembers Then Exit Sub

        Dim myCompare As New ToolStripDropDownButton
        myCompare.ToolTipText = MenuText.strFrMenuCompare
        CollectionItemsDropDown(myCompare, MenuText.strFrMenuCompareEffectiveMembers)

        myCompare.Image = My.Resources.Resource1.compare

        myOldToolStrip.Items.Add(myCompare)
    End Sub

    Private Sub LoadToolsTstripDraw()
        Dim myDraw As New ToolStripDropDownButton
        If CreateDrawDropDown(myDraw) Then
            myDraw.Image = My.Resources.Resource1.Draw
            myDraw.ToolTipText = MenuText.strFrMenuDraw
            myOldToolStrip.Items.Add(myDraw)
        End If
    End Sub

    ''' <summary>
    ''' v and v1 only feed the result. No separators are added, so the three entries run together in
    ''' order.
    ''' </summary>
    Private Function CreateDrawDropDown(ByVal MyDrawItem As ToolStripDropDownButton) As Boolean
        Dim v As Boolean
        Dim v1 As Boolean

        If Not Helpers.AppHelper.SettingDisableDrawMemberships Then
            CollectionItemsDropDown(MyDrawItem, MenuText.strFrMenuDrawMembershipsSpace)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableDrawMembers Then
            CollectionItemsDropDown(MyDrawItem, MenuText.strFrMenuDrawMembersSpace)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableDrawMembersIncFDomains Then
            CollectionItemsDropDown(MyDrawItem, MenuText.strFrMenuDrawMembersIncFDomainsSpace)
            v1 = True
        End If

        Return v Or v1

    End Function

    ''' <summary>
    ''' Forms of the get-ACLs tool type get a list drop-down with only the all-profiles entry,
    ''' whatever the list settings say. Other forms go through CreateListDropDown, which returns
    ''' True on every path, so the List button is always added for them.
    ''' </summary>
    Private Sub LoadToolsTstripList()

        If FForm.FormType.TypeIsToolGetAcls Then
            Dim myToolsList As New ToolStripDropDownButton
            myToolsList.Image = My.Resources.Resource1.list
            myToolsList.ToolTipText = MenuText.strFrMenuList
            CollectionItemsDropDown(myToolsList, MenuText.strFrMenuListAllProfiles)
            myOldToolStrip.Items.Add(myToolsList)
            Exit Sub
        End If

        Dim myList As New ToolStripDropDownButton
        If Not CreateListDropDown(myList) Then Exit Sub

        myList.Image = My.Resources.Resource1.list
        myList.ToolTipText = MenuText.strFrMenuList
        myOldToolStrip.Items.Add(myList)

    End Sub

    ''' <summary>
    ''' The all-profiles entry is unconditional. Up to eight groups follow, each opened by a
    ''' separator: attribute; servers through policies (v5); home and profile properties (v4); last
    ''' logons (v3); active (v2); disabled (v1); obsolete (v); empty and member-count groups (v7). A
    ''' group's first entry always adds its separator. Later entries add one only if their flag is
    ''' still False. Example: servers off, printers on: printers adds the separator and sets v5, and
    ''' users then follows with none.
    ''' </summary>
    Private Function CreateListDropDown(ByVal MyListItem As ToolStripDropDownButton) As Boolean
        Dim v As Boolean
        Dim v1 As Boolean
        Dim v2 As Boolean
        Dim v3 As Boolean
        Dim v4 As Boolean
        Dim v6 As Boolean
        Dim v7 As Boolean

        CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllProfiles)

        If Not Helpers.AppHelper.SettingDisableListonAttribute Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListonAttribute)
            v6 = True
        End If

        Dim v5 As Boolean
        If Not Helpers.AppHelper.SettingDisableListAllServers Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllServers)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllPrinters Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllPrinters)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllUsers Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllUsers)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllComputers Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllComputers)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllGroups Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllGroups)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllDynamicDistributionLists Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllDynamicDistributionLists)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllContacts Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllContacts)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllOrganizationalUnits Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If

            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllOrganizationalUnits)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListAllPolicies Then
            If Not v5 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListAllPolicies)
            v5 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListHomeDirectoryProps Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListHomeDirectoryProps)
            v4 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListProfileProps Then
            If Not v4 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListProfileProps)
            v4 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListLastUserLogons Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListLastUserLogons)
            v3 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListLastComputerLogons Then
            If Not v3 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListLastComputerLogons)
            v3 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListActiveUsers Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListActiveUsers)
            v2 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListActiveComputers Then
            If Not v2 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListActiveComputers)
            v2 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListDisabledUsers Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListDisabledUsers)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListDisabledComputers Then
            If Not v1 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListDisabledComputers)
            v1 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListObsoleteUsers Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListObsoleteUsers)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableListObsoleteComputers Then
            If Not v Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListObsoleteComputers)
            v = True
        End If

        If Not Helpers.AppHelper.SettingDisableListEmptyGroups Then
            CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            CollectionItemsDropDown(MyListItem, MenuText.strFrMenuListEmptyGroups)
            v7 = True
        End If

        If Not Helpers.AppHelper.SettingDisableListGroupsonMemberCount Then
            If Not v7 Then
                CollectionItemsDropDown(MyListItem, New ToolStripSeparator)
            End If
            CollectionItemsDropDown(MyListItem, _
                                    MenuText.strFrMenuListGroupsonMemberCount)
            v7 = True
        End If

        Return True
    End Function

#End Region

#Region "ToolStrip Deactivate "
    ''' <summary>
    ''' Skipped entirely when the application is enabled. Only top-level items are walked here.
    ''' Plain buttons and labels are passed over, and each drop-down button hands its menu entries
    ''' to ToolStripDeActSubItem2.
    ''' </summary>
    Public Sub ToolStripDeActivate()
        If Helpers.AppHelper.IsEnableApp Then Exit Sub

        For Each item In myOldToolStrip.Items
            ToolStripDeActSubItem(item)
        Next
    End Sub

    ''' <summary>
    ''' The exact type comparison with Is means that subclasses of ToolStripDropDownButton are not
    ''' matched and their entries are not visited.
    ''' </summary>
    Private Sub ToolStripDeActSubItem(ByVal item As Object)

        If Not (item.GetType() Is GetType(ToolStripSeparator)) Then

            If (item.GetType() Is GetType(ToolStripDropDownButton)) Then
                For Each a As Object In (CType(item, ToolStripDropDownButton)).DropDownItems
                    ToolStripDeActSubItem2(a)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recursive. Each ToolStripMenuItem gets its own MenuDeactivate, which is given the item's
    ''' text, and then its sub-items are visited the same way, so nested menus at any depth are
    ''' reached. Separators and other item types end the descent.
    ''' </summary>
    Private Sub ToolStripDeActSubItem2(ByVal item As Object)

        If Not (item.GetType() Is GetType(ToolStripSeparator)) Then

            If (item.GetType() Is GetType(ToolStripMenuItem)) Then

                Dim myChoice = New MenuDeactivate(CType(item, ToolStripMenuItem))

                myChoice.Deactivate(CType(item, ToolStripMenuItem).Text)

                For Each a As Object In (CType(item, ToolStripMenuItem)).DropDownItems
                    ToolStripDeActSubItem2(a)
                Next
            End If
        End If

    End Sub

    ''' <summary>
    ''' Hides, rather than removes, any separator whose next item is also a separator, so Count and
    ''' the indexes stay fixed while looping. In a run of three separators, the first two are hidden
    ''' and the last stays visible. A separator at either end of the strip is left alone, and the
    ''' inner loop acts only at i = j + 1.
    ''' </summary>
    Private Sub RemoveSeparators()
        'Remove duplicate separators
        Try
            For j As Integer = 0 To myOldToolStrip.Items.Count() - 1

                If myOldToolStrip.Items(j).GetType Is GetType(ToolStripSeparator) Then

                    For i As Integer = j + 1 To myOldToolStrip.Items.Count() - 1

                        If i = (j + 1) Then
                            If myOldToolStrip.Items(i).GetType Is GetType(ToolStripSeparator) Then
                                CType(myOldToolStrip.Items(j), ToolStripSeparator).Visible = False
                                Exit For
                            End If
                        End If

                    Next

                End If

            Next

        Catch ex As Exception
            ' Any exception raised during the scan is handed to ErrControl and its FormErCon, so
            ' it does not reach the caller.
            Dim myex = New ErrControl(ex)
            myex.FormErCon()
        End Try

    End Sub
#End Region

#Region "Create Separator "
    ''' <summary>
    ''' Adds a top-level separator unconditionally. Doubled separators are left for RemoveSeparators
    ''' to hide.
    ''' </summary>
    Private Sub LoadToolsTstripSep()
        myOldToolStrip.Items.Add(New ToolStripSeparator)
    End Sub
#End Region

#Region "Collection Items "
    ''' <summary>
    ''' The overloads share one name. A separator is added as is, while a string becomes a menu
    ''' entry wired to FHandler, with an optional image. Entries built this way carry only text and
    ''' image.
    ''' </summary>
    Private Sub CollectionItemsDropDown _
        (ByVal MyDir As ToolStripDropDownButton, ByVal MyItem As ToolStripSeparator)

        MyDir.DropDownItems.Add(MyItem)
    End Sub

    Private Sub CollectionItemsDropDown _
        (ByVal MyDir As ToolStripDropDownButton, ByVal MyItem As String)
        ' DropDownItems.Add with text, image and handler creates a ToolStripMenuItem, which is the
        ' type ToolStripDeActSubItem2 looks for.
        MyDir.DropDownItems.Add(MyItem, Nothing, Me.FHandler)
    End Sub

    Private Sub CollectionItemsDropDown _
        (ByVal MyDir As ToolStripDropDownButton, ByVal MyItem As String, ByVal img As Image)
        MyDir.DropDownItems.Add(MyItem, img, Me.FHandler)
    End Sub
#End Region

End Class
End Namespace

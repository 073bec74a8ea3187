Imports Localization

Namespace AducPlus
''' <summary>
''' Builds the right-click menu of a list item or tree node. The entries are the menu texts that
''' MenuRedirect handles, chosen by the kind of the first item in Cache3, by the window it sits in
''' and by the settings. Every entry shares the click handler of the context menu strip.
''' </summary>
Public Class MenuDropItem

    Private ParentForm As FormSecond
    Private ConMenuStrip As myContextMenuStrip
    Private lItem As myListViewItem
    Private bSepPending As Boolean
    Public Ehandler As EventHandler

    Public Sub New(ByVal sConMenuStrip As myContextMenuStrip)
        Try
            ConMenuStrip = sConMenuStrip
            ParentForm = sConMenuStrip.Form
            Ehandler = New EventHandler(AddressOf sConMenuStrip.ContextMenuStrip_Click)

            ' With nothing cached, lItem stays Nothing and LoadConMstrip adds no items.
            If ListCaches.Cache3.Count <= 0 Then Exit Sub
            lItem = CType(ListCaches.Cache3(0), myListViewItem)

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Public Sub LoadConMstrip()
        Try
            ParentForm.CurSet(True)

            If lItem IsNot Nothing Then AddMenuClick()
            ' Runs after the items are added so that it sees the finished list.
            MenuDeActivate()

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        Finally
            ' Resets the cursor even when building the menu throws.
            ParentForm.CurSet(False)
        End Try
    End Sub

#Region " Methods for Generic "

    ''' <summary>
    ''' Without a licence the restricted entries are disabled, as on the main menu.
    ''' </summary>
    Private Sub MenuDeActivate()
        If Helpers.AppHelper.IsEnableApp Then Exit Sub

        Dim item As Object
        For Each item In ConMenuStrip.Items
            MenuDeCreate(item)
        Next
    End Sub

    Private Sub MenuDeCreate(ByVal item As Object)
        If Not (item.GetType Is GetType(ToolStripMenuItem)) Then Exit Sub

        Dim curDeMenu As New MenuDeactivate(DirectCast(item, ToolStripMenuItem))
        curDeMenu.Deactivate(DirectCast(item, ToolStripMenuItem).Text)
        Dim WillItDrop As Object
        For Each WillItDrop In DirectCast(item, ToolStripMenuItem).DropDownItems
            MenuDeCreate(WillItDrop)
        Next
    End Sub

    ''' <summary>
    ''' More than one item chosen: the entries that act on the whole selection are offered.
    ''' </summary>
    Private ReadOnly Property IsMultiple() As Boolean
        Get
            Return ListCaches.Cache3.Count > 1
        End Get
    End Property

    ''' <summary>
    ''' A search window opened to pick objects for another window; the plain find windows are not.
    ''' </summary>
    Private ReadOnly Property IsSelectionList() As Boolean
        Get
            Return ParentForm.FormType.IsSearchAd AndAlso Not (ParentForm.FormType.TypeIsSearchAdAndMenu Or ParentForm.FormType.TypeIsSearchAdAndToolstrip)
        End Get
    End Property

#End Region

#Region " Methods to Click Menu "

    ''' <summary>
    ''' Only the first matching branch runs; the window kinds come before the item kinds.
    ''' </summary>
    Private Sub AddMenuClick()
        If lItem.IsOutPutBox Or lItem.IsTestrunentry Then
            CMOutputBox()
        ElseIf lItem.IsBulkitem Then
            CMBulkColumn()
        ElseIf ParentForm.FormType.IsHelp Then
            CMHelpNode()
        ElseIf ParentForm.FormType.IsTutorial Then
            CMTutorialNode()
        ElseIf ParentForm.FormType.IsGetFsAcls Then
            CMAclNode(MenuText.strFrMenuResetFs, MenuText.strFrMenuExcludefromFilterFS, MenuText.strFrMenuIncludeinFilterFS)
        ElseIf ParentForm.FormType.IsGetAdAcls Then
            CMAclNode(MenuText.strFrMenuResetAD, MenuText.strFrMenuExcludefromFilterAD, MenuText.strFrMenuIncludeinFilterAD)
        ElseIf lItem.IsWin32_Service Or lItem.IsWin32_BaseService Or lItem.IsWin32_SystemDriver Then
            CMService()
        ElseIf lItem.IsWin32_Process Then
            CMProcess()
        ElseIf lItem.IsEvent Then
            AddCMStr(MenuText.strFrMenuRollSpaceBack)
        ElseIf lItem.IsFolder Or lItem.IsSharedFolder Or lItem.IsDriveLetter Then
            CMFolder()
        ElseIf ParentForm.FormType.IsPrinters Then
            CMPrinters()
        ElseIf lItem.IsLocalUser Or lItem.IsLocalGroup Then
            CMSam()
        ElseIf lItem.IsDelobject Then
            CMDeleted()
        ElseIf lItem.IsObjCatUnknown Or lItem.IsUnknown Then
            AddCMStr(MenuText.strFrMenuCheckExistence)
        ElseIf IsSelectionList Then
            AddCMStr(MenuText.strFrMenuAdd)
            CMProperties()
        ElseIf lItem.IsAd Then
            CMAdObject()
        End If
    End Sub

#End Region

#Region " Methods Show.Visible "

    Private Sub CMOutputBox()
        If lItem.IsOutPutBox AndAlso Not Helpers.AppHelper.SettingDisableRollBack Then
            AddCMStr(MenuText.strFrMenuRollBackThisEntry)
        End If
        If Not Helpers.AppHelper.SettingDisableSaveOutputboxtoFile Then
            AddCMStr(MenuText.strFrMenuSaveOutputToTXTFile)
        End If
    End Sub

    Private Sub CMBulkColumn()
        AddCMStr(MenuText.strFrMenuCopyentireColumn)
        AddCMStr(MenuText.strFrMenuPasteentireColumn)
        AddCMStr(MenuText.strFrMenuSaveentireColumnasstring)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuInsertColumntotheLeft)
        AddCMStr(MenuText.strFrMenuInsertColumntotheRight)
        AddCMStr(MenuText.strFrMenuRemoveentireColumn)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuAddvaluetoentireColumn)
        AddCMStr(MenuText.strFrMenuAddvaluetoemptyCells)
        AddCMStr(MenuText.strFrMenuPrefixtoentireColumn)
        AddCMStr(MenuText.strFrMenuSuffixtoentireColumn)
        AddCMStr(MenuText.strFrMenuReplaceinallCells)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuGotoRow)
    End Sub

    Private Sub CMHelpNode()
        AddCMStr(MenuText.strFrMenuAddHelpNode)
        AddCMStr(MenuText.strFrMenuEditHelpNode)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuCopyHelpNode)
        AddCMStr(MenuText.strFrMenuPasteHelpNode)
        AddCMStr(MenuText.strFrMenuDeleteHelpNode)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuSaveHelpSettings)
    End Sub

    Private Sub CMTutorialNode()
        AddCMStr(MenuText.strFrMenuAddTutorialNode)
        AddCMStr(MenuText.strFrMenuEditTutorialNode)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuCopyTutorialNode)
        AddCMStr(MenuText.strFrMenuPasteTutorialNode)
        AddCMStr(MenuText.strFrMenuDeleteTutorialNode)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuSaveTutorialSettings)
    End Sub

    ''' <summary>
    ''' A node of the rights tree is excluded from the filter or, once excluded, included again.
    ''' </summary>
    Private Sub CMAclNode(ByVal strReset As String, ByVal strExclude As String, ByVal strInclude As String)
        AddCMStr(strReset)
        CMSeparator()
        If lItem.IsExcluded Then
            AddCMStr(strInclude)
        Else
            AddCMStr(strExclude)
        End If
        CMScanDepths()
        CMAclFolder()
        If lItem.IsObjCatUnknown Or lItem.IsUnknown Then
            CMSeparator()
            AddCMStr(MenuText.strFrMenuCheckExistence)
        End If
    End Sub

    ''' <summary>
    ''' A container of the rights tree, or a folder of the file-system tree, is scanned from the
    ''' node down to the depth chosen; owners and rights owners are not scanned.
    ''' </summary>
    Private Sub CMScanDepths()
        If lItem.IsOwner Or lItem.IsRightsOwner Then Exit Sub
        If Not (ParentForm.FormType.TypeIsGetAdAclsAndAclActiveDirectory Or IsScannedFolder) Then Exit Sub
        CMSeparator()
        AddCMStr(MenuText.strFrMenuOnlythisfolder)
        AddCMStr(MenuText.strFrMenuOneleveldeep)
        AddCMStr(MenuText.strFrMenuTwolevelsdeep)
        AddCMStr(MenuText.strFrMenuThreelevelsdeep)
        AddCMStr(MenuText.strFrMenuFourlevelsdeep)
        AddCMStr(MenuText.strFrMenuFivelevelsdeep)
    End Sub

    ''' <summary>
    ''' A folder of the file-system tree holds the scan for obsolete home and profile folders
    ''' below it and its own NTFS permissions.
    ''' </summary>
    Private Sub CMAclFolder()
        If Not IsScannedFolder Then Exit Sub
        CMSeparator()
        If Not Helpers.AppHelper.SettingDisableScanforObsoleteHomeDirectories Then AddCMStr(MenuText.strFrMenuForObsoleteHomeDirectories)
        If Not Helpers.AppHelper.SettingDisableScanforObsoleteProfileDirectories Then AddCMStr(MenuText.strFrMenuForObsoleteProfileDirectories)
        CMSeparator()
        If Not Helpers.AppHelper.SettingDisableViewSecurity Then AddCMStr(MenuText.strFrMenuDirProperties)
    End Sub

    Private ReadOnly Property IsScannedFolder() As Boolean
        Get
            Return ParentForm.FormType.TypeIsGetFsAclsAndAclFileSystem AndAlso lItem.DirInfo IsNot Nothing
        End Get
    End Property

    Private Sub CMService()
        AddCMStr(MenuStrings.strFrMenuServiceStateStart)
        AddCMStr(MenuStrings.strFrMenuServiceStateStop)
        AddCMStr(MenuStrings.strFrMenuServiceStatePause)
        AddCMStr(MenuStrings.strFrMenuServiceStateResume)
        AddCMStr(MenuStrings.strFrMenuServiceStateRestart)
        CMSeparator()
        Dim SubMenu As New ToolStripMenuItem(MenuStrings.strFrMenuStartupType)
        AddItem(SubMenu, MenuStrings.strFrMenuServiceStartModeAutomatic)
        AddItem(SubMenu, MenuStrings.strFrMenuServiceStartModeManual)
        AddItem(SubMenu, MenuStrings.strFrMenuServiceStartModeDisabled)
        AddCMSub(SubMenu)
        CMSeparator()
        AddCMStr(MenuStrings.strFrMenuDeleteService)
    End Sub

    Private Sub CMProcess()
        AddCMStr(MenuStrings.strFrMenuProcessEndProcess)
        AddCMStr(MenuStrings.strFrMenuprocessEndProcessTree)
        AddCMStr(MenuStrings.strFrMenuProcessDebug)
        CMSeparator()
        Dim SubMenu As New ToolStripMenuItem(MenuStrings.strFrMenuProcessbasePriority)
        AddItem(SubMenu, MenuStrings.strFrMenuProcessbasePriorityRealTime)
        AddItem(SubMenu, MenuStrings.strFrMenuProcessbasePriorityHigh)
        AddItem(SubMenu, MenuStrings.strFrMenuProcessbasePriorityAboveNormal)
        AddItem(SubMenu, MenuStrings.strFrMenuProcessbasePriorityNormal)
        AddItem(SubMenu, MenuStrings.strFrMenuProcessbasePriorityBelowNormal)
        AddItem(SubMenu, MenuStrings.strFrMenuProcessbasePriorityLow)
        AddCMSub(SubMenu)
        CMSeparator()
        AddCMStr(MenuStrings.strFrMenuPushthisProcesstoanotherComputer)
        AddCMStr(MenuText.strFrMenuHistory)
    End Sub

    ''' <summary>
    ''' Windows Explorer opens the item's DirInfo, so it is offered only where the item carries one.
    ''' </summary>
    Private Sub CMFolder()
        If lItem.DirInfo IsNot Nothing Then AddCMStr(MenuText.strFrMenuOpeninWindowsExplorer)
        CMSeparator()
        If Not Helpers.AppHelper.SettingDisableFolderSharing Then
            AddCMStr(MenuText.strFrMenuSharethisFolder)
            AddCMStr(MenuText.strFrMenuShareSubfolders)
            AddCMStr(MenuText.strFrMenuDeleteSharesonSubfolders)
        End If
        CMSeparator()
        If Not Helpers.AppHelper.SettingDisableViewSecurity Then AddCMStr(MenuText.strFrMenuDirProperties)
    End Sub

    Private Sub CMSam()
        If lItem.IsLocalUser Then
            AddCMStr(MenuText.strFrMenuAddtoLocalGroup)
            AddCMStr(MenuText.strFrMenuRemovefromLocalGroup)
        Else
            AddCMStr(MenuText.strFrMenuAddMember)
            AddCMStr(MenuText.strFrMenuRemoveMember)
        End If
        CMSeparator()
        AddCMStr(MenuText.strFrMenuSamProperties)
    End Sub

    ''' <summary>
    ''' The first list holds the users, which get a printer added; the second their printers.
    ''' </summary>
    Private Sub CMPrinters()
        If lItem.lView Is Nothing OrElse Not lItem.lView.IsListView2 Then
            AddCMStr(MenuText.strFrMenuAddNetworkPrinter)
        ElseIf IsMultiple Then
            AddCMStr(MenuText.strFrMenuRemoveNetworkPrinters)
        Else
            AddCMStr(MenuText.strFrMenuChangeNetworkPrinter)
            AddCMStr(MenuText.strFrMenuRemoveNetworkPrinter)
        End If
    End Sub

    Private Sub CMDeleted()
        If Not Helpers.AppHelper.SettingDisableRetrieveDeletedObject Then AddCMStr(MenuText.strFrMenuRestore)
        CMSeparator()
        AddCMStr(MenuText.strFrMenuAdProperties)
    End Sub

    ''' <summary>
    ''' Directory objects. In the scan windows delete, enable/disable and password act on the scan
    ''' result (the Space and dot texts); elsewhere on the chosen objects.
    ''' </summary>
    Private Sub CMAdObject()
        CMContainer()
        CMSeparator()
        CMExchange()
        If ParentForm.FormType.IsThreaded Then
            CMScanChange()
        Else
            CMChange()
        End If
        CMSharing()
        If lItem.IsUser Or lItem.IsGroup Then
            If Not Helpers.AppHelper.SettingDisableFindInACLsonFileServer Then AddCMStr(MenuText.strFrMenuFindInACLsonFileServer)
        End If
        If lItem.IsComputer AndAlso AppStatus.IsFeatureEnabled AndAlso Helpers.AppHelper.RemoteDesktop.Exists Then
            AddCMStr(MenuText.strFrMenuOpenRemoteDesktop, My.Resources.Resource1.RemoteDesktop)
        End If
        CMSeparator()
        If Not IsMultiple AndAlso Not Helpers.AppHelper.SettingDisableViewSecurity Then
            AddCMStr(MenuText.strFrMenuChangeSecurity, My.Resources.Resource1.security)
        End If
        CMProperties()
    End Sub

    ''' <summary>
    ''' Containers open in a window of their own, list the deleted objects below them and hold
    ''' the New menu, the one entry left visible when the menu is built for the list pane.
    ''' </summary>
    Private Sub CMContainer()
        If Not (lItem.IsContainerObject Or lItem.IsDomainDns) Then Exit Sub

        If ParentForm.FormType.IsMenuNewWindow Then
            AddCMStr(MenuText.strFrMenuOpeninnewWindowSpace)
        Else
            AddCMStr(MenuText.strFrMenuOpeninnewWindow)
        End If
        If Not Helpers.AppHelper.SettingDisableRetrieveDeletedObject Then AddCMStr(MenuText.strFrMenuDeletedObject)
        If Helpers.AppHelper.SettingDisableChangeAD Then Exit Sub

        Dim SubMenu As New ToolStripMenuItem(MenuText.strFrMenuNew)
        If Not Helpers.AppHelper.SettingDisableCreateUser Then AddItem(SubMenu, MenuText.strFrMenuUser)
        If Not Helpers.AppHelper.SettingDisableCreateComputer Then AddItem(SubMenu, MenuText.strFrMenuComputer)
        If Not Helpers.AppHelper.SettingDisableCreateGroup Then AddItem(SubMenu, MenuText.strFrMenuGroup)
        If Not Helpers.AppHelper.SettingDisableCreateContact Then AddItem(SubMenu, MenuText.strFrMenuContact)
        If Not Helpers.AppHelper.SettingDisableCreateDynDisList Then AddItem(SubMenu, MenuText.strFrMenuDynamicDistributionList)
        If Not Helpers.AppHelper.SettingDisableCreateOU Then AddItem(SubMenu, MenuText.strFrMenuOrganizationalUnit)
        If SubMenu.DropDownItems.Count > 0 Then AddCMSub(SubMenu)
        If Not Helpers.AppHelper.SettingDisableFindAndReplace Then AddCMStr(MenuText.strFrMenuFindandReplace)
    End Sub

    ''' <summary>
    ''' Only where the domain has the mail system. An object with a mailbox is opened or loses it;
    ''' one without gets it. Contacts and groups have mail addresses instead of a mailbox.
    ''' </summary>
    Private Sub CMExchange()
        If IsMultiple Or Not (lItem.IsUser Or lItem.IsContact Or lItem.IsGroup) Then Exit Sub
        If Helpers.AppHelper.SettingDisableExchange OrElse Not Helpers.AppHelper.CurrentRoot.IsExchange Then Exit Sub

        Dim SubMenu As New ToolStripMenuItem(MenuText.strFrMenuExchange)
        If lItem.IsExchange Then
            AddItem(SubMenu, MenuText.strFrMenuOpen)
            AddItem(SubMenu, If(lItem.IsUser, MenuText.strFrMenuDeleteMailbox, MenuText.strFrMenuDeleteMailAddresses))
        Else
            AddItem(SubMenu, If(lItem.IsUser, MenuText.strFrMenuCreateMailbox, MenuText.strFrMenuEstablishMail))
        End If
        AddCMSub(SubMenu)
    End Sub

    ''' <summary>
    ''' One object gets the one state change that applies to it; a selection gets all three.
    ''' </summary>
    Private Sub CMChange()
        If lItem.IsUser Or lItem.IsComputer Or lItem.IsPrintQueue Then
            If Not Helpers.AppHelper.SettingDisableADEnaDis Then
                If IsMultiple Then
                    AddCMStr(MenuText.strFrMenuEnable)
                    AddCMStr(MenuText.strFrMenuDisable)
                    AddCMStr(MenuText.strFrMenuEnableDisable)
                ElseIf lItem.IsDisabled Then
                    AddCMStr(MenuText.strFrMenuEnable)
                Else
                    AddCMStr(MenuText.strFrMenuDisable)
                End If
            End If
        End If
        If lItem.IsUser AndAlso Not Helpers.AppHelper.SettingDisableADResetPassword Then
            AddCMStr(MenuText.strFrMenuResetPassword)
        End If
        CMSeparator()
        If lItem.IsDomainDns Then Exit Sub
        If Not Helpers.AppHelper.SettingDisableADMove Then AddCMStr(MenuText.strFrMenuMove)
        If Not Helpers.AppHelper.SettingDisableADDelete Then AddCMStr(MenuText.strFrMenuDelete)
    End Sub

    Private Sub CMScanChange()
        If lItem.IsUser Or lItem.IsComputer Then
            If Not Helpers.AppHelper.SettingDisableADEnaDis Then
                AddCMStr(MenuText.strFrMenuEnableSpace)
                AddCMStr(MenuText.strFrMenuDisableSpace)
                AddCMStr(MenuText.strFrMenuEnableDisableSpace)
            End If
        End If
        If lItem.IsUser AndAlso Not Helpers.AppHelper.SettingDisableADResetPassword Then
            AddCMStr(MenuText.strFrMenuResetPassworddot)
        End If
        CMSeparator()
        If Not Helpers.AppHelper.SettingDisableADDelete Then AddCMStr(MenuText.strFrMenuDeleteSpace)
    End Sub

    ''' <summary>
    ''' Users with a home directory or profile path, as in the Functions menu, and the list of the
    ''' selected users' folders; containers list the folders of the users below them.
    ''' </summary>
    Private Sub CMSharing()
        Dim SubMenu As New ToolStripMenuItem(MenuText.strFrMenuSharing)
        If lItem.IsUser Then
            If Not Helpers.AppHelper.SettingDisableHomeShareProps AndAlso lItem.IsHomeDirectory Then
                AddItem(SubMenu, If(IsMultiple, MenuText.strFrMenuChangeHomeShare, MenuText.strFrMenuHomeShareProps))
            End If
            If Not Helpers.AppHelper.SettingDisableProfileShareProps AndAlso lItem.IsProfilePath Then
                AddItem(SubMenu, If(IsMultiple, MenuText.strFrMenuChangeProfileShare, MenuText.strFrMenuProfileShareProps))
            End If
            If Not Helpers.AppHelper.SettingDisableListHomeDirectoryProps Then AddItem(SubMenu, MenuText.strFrMenuListHomeDirectoryPropsSpace)
            If Not Helpers.AppHelper.SettingDisableListProfileProps Then AddItem(SubMenu, MenuText.strFrMenuListProfilePropsSpace)
        ElseIf lItem.IsContainerObject Then
            If Not Helpers.AppHelper.SettingDisableListHomeDirectoryProps Then AddItem(SubMenu, MenuText.strFrMenuListHomeDirectoryProps)
            If Not Helpers.AppHelper.SettingDisableListProfileProps Then AddItem(SubMenu, MenuText.strFrMenuListProfileProps)
        End If
        If SubMenu.DropDownItems.Count > 0 Then AddCMSub(SubMenu)
    End Sub

    ''' <summary>
    ''' The same window a double click opens: profiles have their own properties.
    ''' </summary>
    Private Sub CMProperties()
        If IsMultiple Then Exit Sub
        AddCMStr(If(lItem.IsProfile, MenuText.strFrMenuProfileProperties, MenuText.strFrMenuAdProperties))
    End Sub

#End Region

#Region " Methods to Add Toolstrip "

    ''' <summary>
    ''' The separator is only added in front of the next item, so the menu never starts or ends
    ''' with one and never shows two in a row.
    ''' </summary>
    Private Sub CMSeparator()
        bSepPending = ConMenuStrip.Items.Count > 0
    End Sub

    Private Sub AddPendingSeparator()
        If bSepPending Then ConMenuStrip.Items.Add(New ToolStripSeparator)
        bSepPending = False
    End Sub

    Private Sub AddCMStr(ByVal str As String)
        AddCMStr(str, Nothing)
    End Sub

    Private Sub AddCMStr(ByVal str As String, ByVal img As Image)
        ' Every item shares the one click handler.
        AddPendingSeparator()
        ConMenuStrip.Items.Add(str, img, Ehandler)
    End Sub

    Private Sub AddCMSub(ByVal SubMenu As ToolStripMenuItem)
        AddPendingSeparator()
        ConMenuStrip.Items.Add(SubMenu)
    End Sub

    Private Sub AddItem(ByVal SubMenu As ToolStripMenuItem, ByVal MenuItemT As String)
        SubMenu.DropDownItems.Add(MenuItemT, Nothing, Ehandler)
    End Sub

#End Region

End Class
End Namespace

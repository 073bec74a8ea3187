' Disables a single drop-down menu item when the application is not enabled and the item's caption
' is one of a fixed set of localized menu texts, and reopens a second form from the entry selected
' in the output box. Deactivate drives a two-step chain: SetActivateFlag matches the caption and
' sets boolAct, then DeactivateIfActivateFlagIsTrue turns that flag into Enabled = False on the
' item held since construction. Each MenuDeactivate instance is bound to one menu item, and its
' flag lives as long as that instance. MenuDropDownRollback reads the output box's current
' selection and stores an AddRollBack built from it in the shared Localization.UiControls state
' before building a new FormSecond.
Namespace AducPlus
    'class to deactivate
    'main form's drop down menu items
    'ensure licensing protection
    Public Class MenuDeactivate
        ''' <summary>
        ''' The one item this instance can disable, fixed at construction; it may be Nothing, which
        ''' the private Deactivate tolerates.
        ''' </summary>
        Private menuItem As ToolStripMenuItem
        ''' <summary>
        ''' Set to True by SetActivateFlag and never set back to False anywhere in this class, so
        ''' once any matching caption has been seen, every later Deactivate call on the same
        ''' instance disables the item while the application stays not enabled.
        ''' </summary>
        Private boolAct As Boolean
        ''' <summary>
        ''' Only stores the reference; the item's Enabled state is left unchanged until Deactivate
        ''' runs.
        ''' </summary>
        Public Sub New(ByVal sToolStripItem As ToolStripMenuItem)
            menuItem = sToolStripItem
        End Sub
        ''' <summary>
        ''' Entry point: the caller passes the caption text to test, typically the item's own text,
        ''' and the item is disabled only when the application is not enabled and that text matches
        ''' one of the listed constants.
        ''' </summary>
        Public Sub Deactivate(ByVal strText As String)
            ' When the application is enabled, the method returns before the flag is touched, so
            ' neither boolAct nor the item changes.
            If Localization.Helpers.AppHelper.IsEnableApp Then
                Return
            End If
            ' The flag must be set before the check that follows, because
            ' DeactivateIfActivateFlagIsTrue reads only boolAct and never sees strText.
            SetActivateFlag(strText)
            DeactivateIfActivateFlagIsTrue()
        End Sub
        ''' <summary>
        ''' Compares the whole caption against each constant in turn. Every branch assigns the same
        ''' True, so the order of the cases has no effect on the result, and a caption that matches
        ''' nothing leaves boolAct as it was.
        ''' </summary>
        Private Sub SetActivateFlag(ByVal strText As String)
            ' Select Case on strings uses plain string equality on the whole value, so a caption
            ' with any extra or differing characters falls through with no match. This is why the
            ' separate *Space constants are listed next to their plain counterparts.
            Select Case strText
                Case Localization.MenuText.strFrMenuListHomeDirectoryProps
                    boolAct = True
                Case Localization.MenuText.strFrMenuListProfileProps
                    boolAct = True
                Case Localization.MenuText.strFrMenuListLastUserLogons
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllPolicies
                    boolAct = True
                Case Localization.MenuText.strFrMenuListLastComputerLogons
                    boolAct = True
                Case Localization.MenuText.strFrMenuOpenRemoteSamDatabase
                    boolAct = True
                Case Localization.MenuText.strFrMenuToXML
                    boolAct = True
                Case Localization.MenuText.strFrMenuLoadFileSystemRightsfromXMLfile
                    boolAct = True
                Case Localization.MenuText.strFrMenuLoadListviewtoBulkFunctionforModification
                    boolAct = True
                Case Localization.MenuText.strFrMenuLoadfromXMLfile
                    boolAct = True
                Case Localization.MenuText.strFrMenuEnable
                    boolAct = True
                Case Localization.MenuText.strFrMenuEnableSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuDisable
                    boolAct = True
                Case Localization.MenuText.strFrMenuDisableSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuEnableDisable
                    boolAct = True
                Case Localization.MenuText.strFrMenuEnableDisableSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuCheckExistence
                    boolAct = True
                Case Localization.MenuText.strFrMenuRestore
                    boolAct = True
                Case Localization.MenuText.strFrMenuOnlythisfolder
                    boolAct = True
                Case Localization.MenuText.strFrMenuOneleveldeep
                    boolAct = True
                Case Localization.MenuText.strFrMenuTwolevelsdeep
                    boolAct = True
                Case Localization.MenuText.strFrMenuThreelevelsdeep
                    boolAct = True
                Case Localization.MenuText.strFrMenuFourlevelsdeep
                    boolAct = True
                Case Localization.MenuText.strFrMenuFivelevelsdeep
                    boolAct = True
                ' Constants from Localization.MenuStrings are mixed in with those from
                ' Localization.MenuText, so a caption added to either class needs its own Case
                ' here before it can be disabled.
                Case Localization.MenuStrings.strFrMenuServiceStateStart
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuServiceStateStop
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuServiceStatePause
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuServiceStateResume
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuServiceStateRestart
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuProcessEndProcess
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuprocessEndProcessTree
                    boolAct = True
                Case Localization.MenuText.strFrMenuSaveOutputToTXTFile
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuPushthisProcesstoanotherComputer
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuServiceStartModeAutomatic
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuServiceStartModeManual
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuServiceStartModeDisabled
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuDeleteService
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuProcessbasePriorityRealTime
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuProcessbasePriorityHigh
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuProcessbasePriorityAboveNormal
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuProcessbasePriorityNormal
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuProcessbasePriorityBelowNormal
                    boolAct = True
                Case Localization.MenuStrings.strFrMenuProcessbasePriorityLow
                    boolAct = True
                Case Localization.MenuText.strFrMenuSaveListViewtoTXT
                    boolAct = True
                Case Localization.MenuText.strFrMenuSaveListViewstoTXT
                    boolAct = True
                Case Localization.MenuText.strFrMenuSaveListViewtoXLS
                    boolAct = True
                Case Localization.MenuText.strFrMenuSaveListViewstoXLS
                    boolAct = True
                Case Localization.MenuText.strFrMenuSaveListViewasBitmap
                    boolAct = True
                Case Localization.MenuText.strFrMenuSaveTreeViewasBitmap
                    boolAct = True
                Case Localization.MenuText.strFrMenuPrintListView
                    boolAct = True
                Case Localization.MenuText.strFrMenuPrintPreviewListView
                    boolAct = True
                Case Localization.MenuText.strFrMenuPrintTreeView
                    boolAct = True
                Case Localization.MenuText.strFrMenuPrintPreviewTreeView
                    boolAct = True
                Case Localization.MenuText.strFrMenuListonAttribute
                    boolAct = True
                Case Localization.MenuText.strFrMenuAllAttributes
                    boolAct = True
                Case Localization.MenuText.strFrMenuAllClasses
                    boolAct = True
                Case Localization.MenuText.strFrMenuAllExtendedRights
                    boolAct = True
                Case Localization.MenuText.strFrMenuAllDomainAttributes
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllServers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllDynamicDistributionLists
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllPrinters
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllUsers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllComputers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllGroups
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllContacts
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllOrganizationalUnits
                    boolAct = True
                Case Localization.MenuText.strFrMenuListActiveUsers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListActiveComputers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListDisabledUsers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListDisabledComputers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListObsoleteUsers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListObsoleteComputers
                    boolAct = True
                Case Localization.MenuText.strFrMenuListEmptyGroups
                    boolAct = True
                Case Localization.MenuText.strFrMenuListGroupsonMemberCount
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllUsersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListLastUserLogonsSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListLastComputerLogonsSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllComputersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllGroupsSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllContactsSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListAllOrganizationalUnitsSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListActiveUsersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListActiveComputersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListDisabledUsersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListDisabledComputersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListObsoleteUsersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListObsoleteComputersSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListEmptyGroupsSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuListGroupsonMemberCountSpace
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveMembers
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveMembersincludingForeignDomainMembers
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveGroupMemberships
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveSecurityGroupMemberships
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveDistributionGroupMemberships
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveGroupMembershipswithOrigin
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin
                    boolAct = True
                Case Localization.MenuText.strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin
                    boolAct = True
                Case Localization.MenuText.strFrMenuSelectionToRegistryforApplicationStartup
                    boolAct = True
                ' Last listed caption; adding a new one means adding a Case with boolAct = True
                ' before End Select.
                Case Localization.MenuText.strFrMenuAccessToken
                    boolAct = True
            End Select
        End Sub
        ''' <summary>
        ''' Splitting the check from the action keeps the Nothing test on menuItem in one place.
        ''' </summary>
        Private Sub DeactivateIfActivateFlagIsTrue()
            ' A False flag means no listed caption has yet been passed to this instance, so the
            ' item keeps its current Enabled state.
            If Not boolAct Then Return
            Deactivate()
        End Sub
        Private Sub Deactivate()
            ' With no item bound, the call does nothing and raises no NullReferenceException, even
            ' when the flag is True.
            If menuItem Is Nothing Then Return
            ' Only Enabled is changed; the item stays visible, and nothing in this class ever sets
            ' it back to True.
            menuItem.Enabled = False
        End Sub
    End Class

    ''' <summary>
    ''' Opens a rollback view for the entry selected in the shared output box, using the FormSecond
    ''' passed at construction as the argument for the new form.
    ''' </summary>
    Public Class MenuDropDownRollback
        ''' <summary>
        ''' Stored once in the constructor and handed to every FormSecond this class creates.
        ''' </summary>
        Private Form2 As FormSecond

        Public Sub New(ByVal sForm As FormSecond)
            Form2 = sForm
        End Sub
        ''' <summary>
        ''' Works entirely through the shared Localization.UiControls state: it reads
        ''' OutputBox.SelectedItem and writes RollBackForm, so the result depends on whatever is
        ''' selected at the moment of the call.
        ''' </summary>
        Public Sub RollBackFromOutputBox()
            ' With nothing selected, the method returns before RollBackForm is replaced or any
            ' form is created.
            If Localization.UiControls.OutputBox.SelectedItem Is Nothing Then Return
            ' The selection is cast with CType, so an item of any type other than myOutputBoxItem
            ' raises InvalidCastException here, before RollBackForm is assigned. The assignment
            ' comes before the form is built, so anything that reads RollBackForm during the build
            ' sees the AddRollBack for this message.
            Localization.UiControls.RollBackForm = New AddRollBack(CType(Localization.UiControls.OutputBox.SelectedItem, myOutputBoxItem).Message)
            ' A new FormSecond is created on each call, with the stored Form2 passed to its
            ' constructor.
            Dim frmSecond As New FormSecond(Form2)
            ' BuildForm receives the PrimaryStrings.Text240 resource string. Calling twice with
            ' the same selection creates two forms and replaces RollBackForm each time.
            frmSecond.BuildForm(Localization.PrimaryStrings.Text240)
        End Sub
    End Class
End Namespace

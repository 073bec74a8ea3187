' Maps the text of a chosen menu item to the action it names, always on behalf of the one
' FormSecond handed to the constructor. TextFunctions is the entry point: it drops empty text,
' then PatchLoad passes the same string through four Select Case blocks in a fixed order, and each
' block runs the first Case that matches, if any. A match does one of four things: it launches an
' external tool, creates a short-lived worker class around the form, calls a method on an object
' the form exposes, or opens a new FormSecond through LoadTheForm with a form-type key. The
' selected list item and drawing line are taken lazily from entry 0 of ListCaches.Cache3 and
' Cache4 and then kept for the life of the instance. Errors in construction or anywhere in a
' dispatch are caught and shown through ErrControl.
Imports Localization

Namespace AducPlus
''' <summary>
''' Each instance is bound to one FormSecond for its lifetime. Its two cached selections, myLItem
''' and myLine, are filled at most once. After lItem or Line has returned a value, later changes to
''' ListCaches.Cache3 or Cache4 are no longer seen through that property, so an instance kept across
''' selections goes on acting on the first item it captured.
''' </summary>
Public Class MenuRedirect

#Region "Declarations"

    ''' <summary>
    ''' holds which form to work with
    ''' </summary>
    Dim sFor As FormSecond

    ''' <summary>
    ''' holds the chosen listviewitem
    ''' </summary>
    Dim myLItem As myListViewItem

    ''' <summary>
    ''' holds the chosen line
    ''' </summary>
    Dim myLine As DrawLine

#End Region

#Region "Constructors"

    ''' <summary>
    ''' give me the necessary inforamtion in the constructor
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond)

        ' The form reference is the only state set here. Everything the dispatch methods do goes
        ' through sFor, including the new FormSecond instances that LoadTheForm and the first
        ' cases of PatchLoadFour create with sFor as their constructor argument.
        Try

            'define which form to work with
            sFor = sForm

        Catch ex As Exception

            ' A failure is shown to the user through ErrControl.FormErCon and is not rethrown from
            ' this handler. TextFunctions uses the same report-and-continue pattern around the
            ' whole dispatch.
            Dim messageBox As New ErrControl(ex)
            messageBox.FormErCon()

        End Try

    End Sub

#End Region

#Region "Properties"

    ''' <summary>
    ''' chosen listviewitem, make it short here
    ''' </summary>
    Private ReadOnly Property lItem() As myListViewItem
        Get
            ' Lazy fill. On a read where the field is still Nothing and Cache3 holds at least one
            ' entry, entry 0 is taken and kept. If Cache3 is empty, the property returns Nothing
            ' and the field stays unfilled, so the next read tries again. Callers such as the
            ' Explorer and Remote Desktop cases then dereference Nothing, and that exception ends
            ' up in the Catch in TextFunctions.
            If myLItem Is Nothing AndAlso ListCaches.Cache3.Count > 0 Then
                ' DirectCast needs entry 0 to be a myListViewItem or a derived type. Any other
                ' type throws InvalidCastException here instead of yielding Nothing, which is what
                ' TryCast would do.
                myLItem = DirectCast(ListCaches.Cache3(0), myListViewItem)
            End If
            Return myLItem
        End Get
    End Property

    ''' <summary>
    ''' holds the linekeys for selected line
    ''' </summary>
    Private ReadOnly Property Line() As DrawLine
        Get
            ' Same lazy rule as lItem, applied to Cache4. Entry 0 is read only while myLine is
            ' Nothing and the cache is not empty, and the line is then reused for every later read
            ' on this instance.
            If myLine Is Nothing AndAlso ListCaches.Cache4.Count > 0 Then
                ' The entry must be a DrawLine for the cast to succeed. The result feeds
                ' RemoveMembership and LineProps in PatchLoadThree, and both receive Nothing when
                ' Cache4 was empty at the time of the read.
                myLine = DirectCast(ListCaches.Cache4(0), DrawLine)
            End If
            Return myLine
        End Get
    End Property

#End Region

#Region "Menu"

    ''' <summary>
    ''' takes what has to be done to what
    ''' </summary>
    Public Sub TextFunctions(ByVal strMenuItemText As String)

        ' One Try guards the whole dispatch. An exception from any of the four PatchLoad blocks,
        ' or from a worker they call directly, skips whatever blocks remain and is reported by
        ' ErrControl instead of reaching the menu event that called this method.
        Try

            'do not go further
            If strMenuItemText = String.Empty Then Exit Sub

            ' Reached only with non-empty text. The VB string = operator treats Nothing as equal
            ' to String.Empty, so a Nothing argument also leaves before any dispatch takes place.
            PatchLoad(strMenuItemText)

        Catch ex As Exception

            ' The message box is built from the caught exception and nothing is rethrown, so the
            ' caller returns normally whether or not the action succeeded.
            Dim messageBox As New ErrControl(ex)
            messageBox.FormErCon()

        End Try

    End Sub

    ''' <summary>
    ''' create new form to view
    ''' </summary>
    Private Sub PatchLoad(ByVal myMT As String)

        ' All four blocks run on every call, in this order, with no early return after a match.
        ' Text handled in PatchLoadTwo, the refresh entry for example, is still compared against
        ' every Case in PatchLoadThree and PatchLoadFour, which find no match and fall through.
        ' None of the blocks has a Case Else, so an unknown text does nothing and raises no error.
        PatchLoadOne(myMT)
        ' Runs even when PatchLoadOne already matched. If a text were listed in two blocks, both
        ' actions would run, one after the other, in block order.
        PatchLoadTwo(myMT)
        ' Holds the cases that act on objects the current form already exposes. It runs after any
        ' worker started by PatchLoadTwo has returned.
        PatchLoadThree(myMT)
        ' The last block opens new windows, so it runs after any in-place action from the earlier
        ' blocks has finished.
        PatchLoadFour(myMT)

    End Sub

    ''' <summary>
    ''' sub that contains lessrequired menus
    ''' </summary>
    Private Sub PatchLoadOne(ByVal myMT As String)

        ' Three external-program launches. Each builds its argument string by putting a switch
        ' from StringResources2 in front of a path or host name, taken either from the cached
        ' selection or from the form.
        Select Case myMT
            ' Needs lItem and its DirInfo to be set. The argument is the switch followed directly
            ' by the directory's FullName, with no quoting or separator added here.
            Case MenuText.strFrMenuOpeninWindowsExplorer
                'open windows file explorer
                Helpers.AppHelper.WindowsExplorer.Load(StringResources2.ExplorerOpenSwitch & lItem.DirInfo.FullName)

            ' The host comes from the selected list item's Text, read through the lazily cached
            ' lItem. With Cache3 empty on the first read, this dereferences Nothing.
            Case MenuText.strFrMenuOpenRemoteDesktop
                'open Remote desktop to ip adress
                Helpers.AppHelper.RemoteDesktop.Load(StringResources2.RemoteDesktopServerSwitch & lItem.Text)

            ' The Space variant reads the host from sFor.InheritedItem instead of the cached
            ' selection, so it never touches Cache3 or myLItem.
            Case MenuText.strFrMenuOpenRemoteDesktopSpace
                'open Remote desktop to ip adress
                Helpers.AppHelper.RemoteDesktop.Load(StringResources2.RemoteDesktopServerSwitch & Me.sFor.InheritedItem.Text)

        End Select

    End Sub

    ''' <summary>
    ''' sub that contains lessrequired menus
    ''' </summary>
    Private Sub PatchLoadTwo(ByVal myMT As String)

        ' Largest in-place block. Most cases create a one-shot worker around sFor and call a
        ' single method on it, so no worker outlives the click. Each Dim inside a Case is scoped
        ' to that Case, which is why the same names such as myR, myO and mySave can repeat without
        ' clashing.
        Select Case myMT
            ' All three enable/disable entries go through one helper. Only the Labels value
            ' differs, and it chooses toggle, enable or disable.
            Case MenuText.strFrMenuEnableDisable
                'enable/disable object
                Helpers.ToPageHelper.FEnaDis(sFor, Labels.ToggleEnableDisable)

            Case MenuText.strFrMenuEnable
                'enable object
                Helpers.ToPageHelper.FEnaDis(sFor, Labels.Enable)

            Case MenuText.strFrMenuDisable
                'disable object
                Helpers.ToPageHelper.FEnaDis(sFor, Labels.Disable)

            ' Both user-saving entries use DoDirect. SaveUser and SaveUsers are separate methods,
            ' each called on its own fresh instance.
            Case MenuText.strFrMenuSavecurrentusertoAttribute
                'save current user to attribute
                Dim myDoDir As New DoDirect(sFor)
                myDoDir.SaveUser()

            Case MenuText.strFrMenuSaveuserstoSelectedComputerObjects
                Dim myDoDir As New DoDirect(sFor)
                myDoDir.SaveUsers()

            ' Rollback from the output box uses MenuDropDownRollback, while the toolstrip entries
            ' below use MenuToolStripRollBack. The two are distinct classes that serve different
            ' menu sources.
            Case MenuText.strFrMenuRollBackThisEntry
                'this sub rolls Back that stuff from outputbox
                Dim myR As New MenuDropDownRollback(sFor)
                myR.RollBackFromOutputBox()

            ' RollBack and UndoRollBack each get a new MenuToolStripRollBack instance. Nothing
            ' held in that object therefore carries over from one click to the next.
            Case MenuText.strFrMenuRollBack
                'this sub rolls Back that stuff from toolstrippanel
                Dim myR As New MenuToolStripRollBack(sFor)
                myR.RollBack()

            Case MenuText.strFrMenuUndoRollBack
                'this sub undoes the roll back from toolstrippanel
                Dim myR As New MenuToolStripRollBack(sFor)
                myR.UndoRollBack()

            ' Refresh is handed over entirely to MenuRefreshMe, built on the same form.
            Case MenuText.strFrMenuRefresh
                'this reruns the query
                Dim myR As New MenuRefreshMe(sFor)
                myR.RefreshMe()

            ' The text-file import goes to the form's text box through OpenTXTtoTextbox. The
            ' tree-view text import further down uses a different class.
            Case MenuText.strFrMenuLoadMessageFromFile
                'Open txt file to textbox.text or .rtf
                Dim myO As New OpenTXTtoTextbox(sFor)
                myO.OpenFile()

            ' Three XML entries share OpenXMLtoTreeview and differ only in the method called:
            ' OpenFile, LoadAdFile or LoadFsFile.
            Case MenuText.strFrMenuLoadfromXMLfile
                'Open xml file to treeview
                Dim myO As New OpenXMLtoTreeview(sFor)
                myO.OpenFile()

            Case MenuText.strFrMenuLoadActiveDirectoryRightsfromXMLfile
                'Open xml file to treeview
                Dim myO As New OpenXMLtoTreeview(sFor)
                myO.LoadAdFile()

            Case MenuText.strFrMenuLoadFileSystemRightsfromXMLfile
                'Open xml file to treeview
                Dim myO As New OpenXMLtoTreeview(sFor)
                myO.LoadFsFile()

            ' Exports the tree view to XML. The matching import is the strFrMenuLoadfromXMLfile
            ' case above.
            Case MenuText.strFrMenuToXML
                Dim myS As New SaveTreeviewToXML(sFor)
                myS.ToFile()

            ' Text-file pair for the tree view: OpenTXTtoTreeview loads a selection here, and
            ' SaveTreeviewToTXT in the next case writes one.
            Case MenuText.strFrMenuLoadselectionfromFile
                'Open txt file to treeview
                Dim myO As New OpenTXTtoTreeview(sFor)
                myO.OpenFile()

            Case MenuText.strFrMenuSelection
                Dim myS As New SaveTreeviewToTXT(sFor)
                myS.ToFile()

            ' From here through the XLS cases every export has one shape: a class named for its
            ' source and format is constructed on sFor and then ToFile is called. Singular and
            ' plural names, such as ListView and ListViews or Datagrid and Datagrids, map to
            ' different classes, so each menu text reaches exactly one writer.
            Case MenuText.strFrMenuSaveDatagridsToTXT
                Dim mySave As New SaveDatagridsToTXT(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveTextBoxToTXT
                Dim mySave As New SaveTextboxToTXT(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveRichTextboxToTXT
                Dim mySave As New SaveRichTextboxToTXT(sFor)
                mySave.ToFile()

            Case MenuText.strFrSavePrintersToTXT
                'Export to txt file
                Dim mySave As New SavePrintersToTXT(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveOutputToTXTFile
                'Export to txt file
                Dim mySave As New SaveOutputboxToTXT(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveListViewtoTXT
                'Export to txt file
                Dim mySave As New SaveListviewToTXT(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveListViewstoTXT
                'Export to txt file
                Dim mySave As New SaveListviewsToTXT(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveGridViewtoTXT
                'Export to txt file
                Dim mySave As New SaveDatagridToTXT(sFor)
                mySave.ToFile()

            ' The XLS exports mirror the TXT ones above, one class per source, each constructed on
            ' sFor.
            Case MenuText.strFrMenuSaveDatagridsToXLS
                Dim mySave As New SaveDatagridsToXLS(sFor)
                mySave.ToFile()

            Case MenuText.strFrSavePrintersToXLS
                'Export to xls file
                Dim mySave As New SavePrintersToXLS(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveListViewtoXLS
                'Export to xls file
                Dim mySave As New SaveListviewToXLS(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveListViewstoXLS
                Dim mySave As New SaveListviewsToXLS(sFor)
                mySave.ToFile()

            Case MenuText.strFrMenuSaveGridViewtoXLS
                Dim mySave As New SaveDatagridToXLS(sFor)
                mySave.ToFile()

            ' Back and forward share MenuToolStripForward. Only the method called differs, GoBack
            ' or GoForward.
            Case MenuText.strFrMenuBack
                'navigate back
                Dim myN As New MenuToolStripForward(sFor)
                myN.GoBack()

            Case MenuText.strFrMenuForward
                'navigate forward
                Dim myN As New MenuToolStripForward(sFor)
                myN.GoForward()

            ' Printing is built on sFor but also receives the control to print. The form field
            ' chosen here (myDrawBox1, myListView1 or myTreeView1) decides what is printed or
            ' previewed, and Print and Preview are separate methods for each control.
            Case MenuText.strFrMenuPrintDrawBox
                Dim myP As New Printing(sFor)
                myP.PrintDrawBox(sFor.myDrawBox1)

            Case MenuText.strFrMenuPrintDrawBoxView
                Dim myP As New Printing(sFor)
                myP.PreviewDrawBox(sFor.myDrawBox1)

            Case MenuText.strFrMenuPrintListView
                Dim myP As New Printing(sFor)
                myP.PrintListView(sFor.myListView1)

            Case MenuText.strFrMenuPrintTreeView
                Dim myP As New Printing(sFor)
                myP.PrintTreeView(sFor.myTreeView1)

            Case MenuText.strFrMenuPrintPreviewListView
                Dim myP As New Printing(sFor)
                myP.PreviewListView(sFor.myListView1)

            Case MenuText.strFrMenuPrintPreviewTreeView
                Dim myP As New Printing(sFor)
                myP.PreviewTreeView(sFor.myTreeView1)

            ' The six depth entries share ThreadRun.DoThreads and differ only in the integer
            ' passed. It is 0 for the only-this-folder text, then 1 through 5 for the one- to
            ' five-levels texts, so "Two levels deep" passes 2.
            Case MenuText.strFrMenuOnlythisfolder
                Dim myT As New ThreadRun(sFor)
                myT.DoThreads(0)

            Case MenuText.strFrMenuOneleveldeep
                Dim myT As New ThreadRun(sFor)
                myT.DoThreads(1)

            Case MenuText.strFrMenuTwolevelsdeep
                Dim myT As New ThreadRun(sFor)
                myT.DoThreads(2)

            Case MenuText.strFrMenuThreelevelsdeep
                Dim myT As New ThreadRun(sFor)
                myT.DoThreads(3)

            Case MenuText.strFrMenuFourlevelsdeep
                Dim myT As New ThreadRun(sFor)
                myT.DoThreads(4)

            Case MenuText.strFrMenuFivelevelsdeep
                Dim myT As New ThreadRun(sFor)
                myT.DoThreads(5)

            ' ExportOnAdd gets myListView1 as the source of the selected items to export.
            Case MenuText.strFrMenuAdd
                'export added itmes listview to other a listview
                Dim myA As New ExportOnAdd(sFor)
                myA.ExportSelectedItems(sFor.myListView1)

            ' Reads Cache3(0) directly instead of going through lItem. It always takes the current
            ' first entry and neither uses nor fills myLItem.
            Case MenuText.strFrMenuCheckExistence
                'Check Existence of SearchItem
                Dim myC As New Existence(sFor)
                myC.CheckItem(DirectCast(ListCaches.Cache3(0), myListViewItem))

            ' Both texts go to Urls.Redirect together with the menu text itself, so the page is
            ' chosen from the text inside Redirect, not in this method.
            Case MenuText.strFrMenuFAQs, MenuText.strFrMenuHistorySpace
                'open the page for this menu
                Urls.Redirect(myMT)

            ' Passes the whole of Cache3, so every cached item is handed over for restoring, not
            ' only entry 0.
            Case MenuText.strFrMenuRestore
                'Restore object
                ADChange.ChangeRestoreMultiple(sFor, ListCaches.Cache3)

            ' The singular and plural delete entries share one helper, which works from sFor
            ' alone.
            Case MenuText.strFrMenuDeleteRow, MenuText.strFrMenuDeleteRows
                'Delete Selected Rows
                Helpers.ToPageHelper.DeleteSelectedRows(sFor)

            ' Works on myListView2, not myListView1. The singular strFrMenuRemoveNetworkPrinter
            ' case in PatchLoadThree goes through FormUsersAndPrinters instead.
            Case MenuText.strFrMenuRemoveNetworkPrinters
                'remove selected network printers
                Helpers.ToPageHelper.RemoveLitem(sFor, sFor.myListView2)


            ' These constants come from MenuStrings, not MenuText. All the service entries share
            ' one call that receives the full Cache3 plus the menu text, so WMIservice picks the
            ' start-mode or state change from the text. Unlike the process branch below, sFor is
            ' not passed.
            Case MenuStrings.strFrMenuServiceStartModeAutomatic _
            , MenuStrings.strFrMenuServiceStartModeDisabled _
            , MenuStrings.strFrMenuServiceStartModeManual _
            , MenuStrings.strFrMenuServiceStateStart _
            , MenuStrings.strFrMenuServiceStateStop _
            , MenuStrings.strFrMenuServiceStatePause _
            , MenuStrings.strFrMenuServiceStateResume _
            , MenuStrings.strFrMenuServiceStateRestart

                'WMI process/service
                WMIservice.WmiMultiple(ListCaches.Cache3, myMT)


            ' The process entries follow the same pattern through WMIprocess, which also receives
            ' sFor along with every cached item and the menu text that selects the operation.
            Case MenuStrings.strFrMenuProcessEndProcess _
            , MenuStrings.strFrMenuprocessEndProcessTree _
            , MenuStrings.strFrMenuProcessbasePriorityRealTime _
            , MenuStrings.strFrMenuProcessbasePriorityHigh _
            , MenuStrings.strFrMenuProcessbasePriorityAboveNormal _
            , MenuStrings.strFrMenuProcessbasePriorityNormal _
            , MenuStrings.strFrMenuProcessbasePriorityBelowNormal _
            , MenuStrings.strFrMenuProcessbasePriorityLow _
            , MenuStrings.strFrMenuProcessDebug


                'WMI process/service
                WMIprocess.WmiMultiple(sFor, ListCaches.Cache3, myMT)

        End Select

    End Sub

    ''' <summary>
    ''' sub that contains lessrequired menus
    ''' </summary>
    Private Sub PatchLoadThree(ByVal myMT As String)

        ' No case here constructs anything. Each one calls a method on an object sFor already
        ' exposes, such as FormRemoteDesktop, FormBulk or FormHelp, or on one of its controls.
        Select Case myMT
            ' The three Remote Desktop entries (upload, full screen, crop) all act on
            ' sFor.FormRemoteDesktop.
            Case MenuText.strFrMenuUploadFiles
                sFor.FormRemoteDesktop.ReqFileSystem()

            Case MenuText.strFrMenuFullScreen
                sFor.FormRemoteDesktop.FullScreen()

            Case MenuText.strFrMenuCropToSize
                sFor.FormRemoteDesktop.CropToSize()

            ' Single-membership delete passes the lazily cached Line from Cache4 along with True.
            ' The plural entry below takes no argument at all.
            Case MenuText.strFrMenuDeleteMembership
                'delete Membership 
                sFor.FormDrawAndMemberships.RemoveMembership(Me.Line, True)

            Case MenuText.strFrMenuDeleteMemberships
                'delete selected Memberships 
                sFor.FormDrawAndMemberships.RemoveMemberships()

            Case MenuText.strFrMenuLineProperties
                ' Uses the same cached Line as the single delete, so both act on Cache4's first
                ' entry as it was captured on the first read.
                sFor.myDrawBox1.LineProps(Line)

            Case MenuText.strFrMenuShowLog
                sFor.FormFindCurrentUser.OpenLog()

            ' Shares and drives use one method, and only the Boolean differs: False for shares,
            ' True for drives.
            Case MenuText.strFrMenuLoadShares
                sFor.FormGetFileSystemAcls.AddNodesToRoot(False)

            Case MenuText.strFrMenuLoadDrives
                sFor.FormGetFileSystemAcls.AddNodesToRoot(True)

            ' The registry save is carried out by the tree-view control itself through
            ' DoSaveColumns.
            Case MenuText.strFrMenuSelectionToRegistryforApplicationStartup
                'save to registry
                sFor.myTreeView1.DoSaveColumns()

            ' Re-run is delegated to FormObsoleteDirectories on the current form.
            Case MenuText.strFrMenuReRun
                'do re-run
                sFor.FormObsoleteDirectories.ReRun()

            ' The column operations below all run on sFor.FormBulk and take no arguments, so the
            ' column or row they affect is decided inside FormBulk.
            Case MenuText.strFrMenuCopyentireColumn
                'copy bulk column
                sFor.FormBulk.CopyEntireColumn()

            Case MenuText.strFrMenuSaveentireColumnasstring
                'copy bulk column
                sFor.FormBulk.SaveEntireColumnAsString()

            Case MenuText.strFrMenuPasteentireColumn
                'paste bulk column
                sFor.FormBulk.PasteEntireColumn()

            Case MenuText.strFrMenuInsertColumntotheRight
                'add bulk column right
                sFor.FormBulk.AddColumnToRight()

            Case MenuText.strFrMenuInsertColumntotheLeft
                'add bulk column left
                sFor.FormBulk.AddColumnToLeft()

            Case MenuText.strFrMenuRemoveentireColumn
                'remove bulk column
                sFor.FormBulk.RemoveColumn()

            ' Singular network-printer removal through FormUsersAndPrinters. The plural entry in
            ' PatchLoadTwo works on myListView2 through a helper.
            Case MenuText.strFrMenuRemoveNetworkPrinter
                'remove network printer
                sFor.FormUsersAndPrinters.RemovePrinter()

            Case MenuText.strFrMenuGotoRow
                'goto row
                sFor.FormBulk.GoToRow()

            ' Help and Tutorial node editing are parallel sets (delete, copy, paste, save to XML)
            ' on FormHelp and FormTutorial. Adding and editing nodes for both are in PatchLoadFour
            ' and open new forms.
            Case MenuText.strFrMenuDeleteHelpNode
                'delete a help relation
                sFor.FormHelp.DeleteNode()

            Case MenuText.strFrMenuCopyHelpNode
                'copy a help relation
                sFor.FormHelp.CopyNode()

            Case MenuText.strFrMenuPasteHelpNode
                'paste a help relation
                sFor.FormHelp.PasteNode()

            Case MenuText.strFrMenuSaveHelpSettings
                'save help settings
                sFor.FormHelp.SaveToXML()

            Case MenuText.strFrMenuDeleteTutorialNode
                'delete a Tutorial relation
                sFor.FormTutorial.DeleteNode()

            Case MenuText.strFrMenuCopyTutorialNode
                'copy a Tutorial relation
                sFor.FormTutorial.CopyNode()

            Case MenuText.strFrMenuPasteTutorialNode
                'paste a Tutorial relation
                sFor.FormTutorial.PasteNode()

            Case MenuText.strFrMenuSaveTutorialSettings
                'save Tutorial settings
                sFor.FormTutorial.SaveToXML()

            ' The AD and file-system ACL forms expose the same reset, exclude and include methods.
            ' Each entry picks its form by the AD or FS ending of its menu text.
            Case MenuText.strFrMenuResetAD
                sFor.FormGetActiveDirectoryAcls.NodeReset()

            Case MenuText.strFrMenuResetFs
                sFor.FormGetFileSystemAcls.NodeReset()

            Case MenuText.strFrMenuExcludefromFilterFS
                sFor.FormGetFileSystemAcls.ExcludeNode()

            Case MenuText.strFrMenuExcludefromFilterAD
                sFor.FormGetActiveDirectoryAcls.ExcludeNode()

            Case MenuText.strFrMenuIncludeinFilterFS
                sFor.FormGetFileSystemAcls.IncludeNode()

            Case MenuText.strFrMenuIncludeinFilterAD
                sFor.FormGetActiveDirectoryAcls.IncludeNode()

        End Select

    End Sub

    ''' <summary>
    ''' sub that contains lessrequired menus
    ''' </summary>
    Private Sub PatchLoadFour(ByVal myMT As String)

        ' Every case here opens a new FormSecond and calls BuildForm with a PrimaryStrings key, so
        ' the key alone decides what the new window becomes. Several menu texts share one key, and
        ' those texts open the same kind of form.
        Select Case myMT
            Case MenuText.strFrMenuListHomeDirectoryPropsSpace
                ' These six cases build the form inline. The two lines match LoadTheForm exactly,
                ' so the effect is the same as calling it.
                Dim myF As New FormSecond(Me.sFor)
                myF.BuildForm(PrimaryStrings.Text338)

            Case MenuText.strFrMenuListProfilePropsSpace
                Dim myF As New FormSecond(Me.sFor)
                myF.BuildForm(PrimaryStrings.Text339)

            Case MenuText.strFrMenuListHomeDirectoryProps
                Dim myF As New FormSecond(Me.sFor)
                myF.BuildForm(PrimaryStrings.Text340)

            Case MenuText.strFrMenuListProfileProps
                Dim myF As New FormSecond(Me.sFor)
                myF.BuildForm(PrimaryStrings.Text341)

            Case MenuText.strFrMenuChangeHomeShare
                Dim myF As New FormSecond(Me.sFor)
                myF.BuildForm(PrimaryStrings.Text346)

            Case MenuText.strFrMenuChangeProfileShare
                Dim myF As New FormSecond(Me.sFor)
                myF.BuildForm(PrimaryStrings.Text347)

            Case MenuText.strFrMenuSharethisFolder
                ' From here on the same construction goes through LoadTheForm.
                LoadTheForm(PrimaryStrings.Text342)

            Case MenuText.strFrMenuHomeShareProps
                LoadTheForm(PrimaryStrings.Text343)

            Case MenuText.strFrMenuProfileShareProps
                LoadTheForm(PrimaryStrings.Text344)

            Case MenuText.strFrMenuDeleteSharesonSubfolders
                LoadTheForm(PrimaryStrings.Text345)

            Case MenuText.strFrMenuShareSubfolders
                LoadTheForm(PrimaryStrings.Text348)

            Case MenuText.strFrMenuOpeninSeparateWindow
                'show the log in its own window
                LoadTheForm(PrimaryStrings.Text335)

            Case MenuText.strFrMenuRemoveDistributedRDPService
                'check rdp presence and if present, delete users
                LoadTheForm(PrimaryStrings.Text330)

            Case MenuText.strFrMenuDistributeControlDesktop
                LoadTheForm(PrimaryStrings.Text328)

            Case MenuText.strFrMenuChangeDistributedRDPService
                LoadTheForm(PrimaryStrings.Text329)

            Case MenuText.strFrMenuChangeRDPService
                LoadTheForm(PrimaryStrings.Text321)

            Case MenuText.strFrMenuCompareEffectiveMembers
                LoadTheForm(PrimaryStrings.Text320)

            Case MenuText.strFrMenuDesktopControl
                LoadTheForm(PrimaryStrings.Text317)

            Case MenuText.strFrMenuControlDesktop
                LoadTheForm(PrimaryStrings.Text318)

            Case MenuText.strFrMenuDrawMembershipsSpace
                'write into drawing
                LoadTheForm(PrimaryStrings.Text310)

            Case MenuText.strFrMenuDrawMembersSpace
                'write into drawing
                LoadTheForm(PrimaryStrings.Text311)

            Case MenuText.strFrMenuDrawMembersIncFDomainsSpace
                'write into drawing
                LoadTheForm(PrimaryStrings.Text312)

            Case MenuText.strFrMenuDrawMemberships
                'write into drawing
                LoadTheForm(PrimaryStrings.Text306)

            Case MenuText.strFrMenuDrawMembers
                'write into drawing
                LoadTheForm(PrimaryStrings.Text307)

            Case MenuText.strFrMenuDrawMembersIncFDomains
                'write into drawing
                LoadTheForm(PrimaryStrings.Text308)

            Case MenuText.strFrMenuFindInDrawing
                'find in drawing
                LoadTheForm(PrimaryStrings.Text313)

            Case MenuText.strFrMenuFindInACLsonFileServer
                LoadTheForm(PrimaryStrings.Text190)

            Case MenuText.strFrMenuWmiEnterWmiCredentials
                LoadTheForm(PrimaryStrings.Text094)

            Case MenuText.strFrMenuOpeninnewWindowSpace
                LoadTheForm(PrimaryStrings.Text302)

            Case MenuText.strFrMenuOpeninnewWindowDoubleSpace
                LoadTheForm(PrimaryStrings.Text303)

            Case MenuText.strFrMenuFind
                'window find
                LoadTheForm(PrimaryStrings.Text295)

            Case MenuText.strFrMenuFindSpace
                'window find space
                LoadTheForm(PrimaryStrings.Text296)

            Case MenuText.strFrMenuCreateAProfile
                'create a profile
                LoadTheForm(PrimaryStrings.Text291)

            Case MenuText.strFrMenuHistory
                'show the history
                LoadTheForm(PrimaryStrings.Text175)

            ' MenuStrings constants are mixed in here as well. The Case matches on the text value,
            ' so which class a constant comes from makes no difference to the Select.
            Case MenuStrings.strFrMenuPushthisProcesstoanotherComputer
                'push this process to another computer
                LoadTheForm(PrimaryStrings.Text182)

            Case MenuStrings.strFrMenuDeleteService
                'delete a service
                LoadTheForm(PrimaryStrings.Text183)

            Case MenuText.strFrMenuToProcesses
                LoadTheForm(PrimaryStrings.Text194)

            Case MenuText.strFrMenuToRemoteProcesses
                LoadTheForm(PrimaryStrings.Text185)

            Case MenuText.strFrMenuToServices
                LoadTheForm(PrimaryStrings.Text191)

            Case MenuText.strFrMenuToRemoteServices
                LoadTheForm(PrimaryStrings.Text184)

            Case MenuText.strFrMenuToBaseServices
                LoadTheForm(PrimaryStrings.Text192)

            Case MenuText.strFrMenuToRemoteBaseServices
                LoadTheForm(PrimaryStrings.Text186)

            Case MenuText.strFrMenuToUsersandGroups
                LoadTheForm(PrimaryStrings.Text193)

            Case MenuText.strFrMenuToRemoteUsersandGroups
                LoadTheForm(PrimaryStrings.Text187)

            Case MenuText.strFrMenuAddRemoveColumns
                LoadTheForm(PrimaryStrings.Text195)

            Case MenuText.strFrMenuAddNetworkPrinter
                LoadTheForm(PrimaryStrings.Text188)

            Case MenuText.strFrMenuChangeNetworkPrinter
                LoadTheForm(PrimaryStrings.Text189)

            Case MenuText.strFrMenuOpeninnewWindow
                LoadTheForm(PrimaryStrings.Text196)

            Case MenuText.strFrMenuOpeninWindow
                LoadTheForm(PrimaryStrings.Text197)

            ' The four Space-ending obsolete-directory texts open Text086, the same key that
            ' strFrMenuToRemoteFileSystem uses further down.
            Case MenuText.strFrMenuScanforObsoleteHomeDirectoriesSpace _
            , MenuText.strFrMenuScanforObsoleteProfileDirectoriesSpace _
            , MenuText.strFrMenuForObsoleteHomeDirectoriesSpace _
            , MenuText.strFrMenuForObsoleteProfileDirectoriesSpace

                'open obsolete directories form
                LoadTheForm(PrimaryStrings.Text086)


            ' The DoubleSpace obsolete-directory texts open Text095, the same key that
            ' strFrMenuToFileSystem uses below.
            Case MenuText.strFrMenuForObsoleteHomeDirectoriesDoubleSpace _
            , MenuText.strFrMenuForObsoleteProfileDirectoriesDoubleSpace

                'open obsolete directories form
                LoadTheForm(PrimaryStrings.Text095)

            Case MenuText.strFrMenuLoadListviewtoBulkFunctionforModification
                'drag n drop things
                LoadTheForm(PrimaryStrings.Text096)

            Case MenuText.strFrMenuLoadObjectstoBulkFunctionforModification
                'drag n drop things
                LoadTheForm(PrimaryStrings.Text097)

            ' The bulk-modification loaders each have their own key, singular and plural alike.
            ' Note that the order of keys for users, computers and groups is not the order of the
            ' cases, for example computers use Text021 and groups Text020.
            Case MenuText.strFrMenuLoadUserstoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text019)

            Case MenuText.strFrMenuLoadComputerstoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text021)

            Case MenuText.strFrMenuLoadGroupstoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text020)

            Case MenuText.strFrMenuLoadContactstoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text022)

            Case MenuText.strFrMenuLoadOrganizationalUnitstoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text023)

            Case MenuText.strFrMenuLoadUsertoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text024)

            Case MenuText.strFrMenuLoadComputertoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text026)

            Case MenuText.strFrMenuLoadGrouptoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text025)

            Case MenuText.strFrMenuLoadContacttoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text027)

            Case MenuText.strFrMenuLoadOrganizationalUnittoBulkFunctionforModification
                LoadTheForm(PrimaryStrings.Text028)

            Case MenuText.strFrMenuAccessToken
                LoadTheForm(PrimaryStrings.Text127)

            Case MenuText.strFrMenuToProfile
                LoadTheForm(PrimaryStrings.Text129)

            ' Two texts, one key: the create-profile entry and the plain profile entry open the
            ' same form.
            Case MenuText.strFrMenuCreateProfile, MenuText.strFrMenuProfile
                LoadTheForm(PrimaryStrings.Text130)

            Case MenuText.strFrMenuListAllProfiles
                LoadTheForm(PrimaryStrings.Text131)

            Case MenuText.strFrMenuListAllPolicies
                LoadTheForm(PrimaryStrings.Text126)

            Case MenuText.strFrMenuFindEntry
                LoadTheForm(PrimaryStrings.Text132)

            ' Entering a license and showing license information share one key, so both open the
            ' same form.
            Case MenuText.strFrMenuEnterLicense, MenuText.strFrMenuLicenseInformation
                LoadTheForm(PrimaryStrings.Text133)

            Case MenuText.strFrMenuTermsofUse
                LoadTheForm(PrimaryStrings.Text134)

            Case MenuText.strFrMenuBuyLicenses
                LoadTheForm(PrimaryStrings.Text135)

            Case MenuText.strFrMenuJoin
                LoadTheForm(PrimaryStrings.Text136)

            Case MenuText.strFrMenuAddaPrintertoaUserofthisComputer
                LoadTheForm(PrimaryStrings.Text138)

            Case MenuText.strFrMenuAddaPrintertoaUserofaComputer
                LoadTheForm(PrimaryStrings.Text139)

            Case MenuText.strFrMenuListAllServers
                LoadTheForm(PrimaryStrings.Text140)

            Case MenuText.strFrMenuListAllPrinters
                LoadTheForm(PrimaryStrings.Text141)

            Case MenuText.strFrMenuOpenRemoteSamDatabase
                LoadTheForm(PrimaryStrings.Text144)

            Case MenuText.strFrMenuDelete
                LoadTheForm(PrimaryStrings.Text145)

            Case MenuText.strFrMenuMove
                LoadTheForm(PrimaryStrings.Text146)

            Case MenuText.strFrMenuListonAttribute
                'list on attribute
                LoadTheForm(PrimaryStrings.Text155)

            Case MenuText.strFrMenuDeleteSpace
                LoadTheForm(PrimaryStrings.Text157)

            Case MenuText.strFrMenuEnableSpace
                LoadTheForm(PrimaryStrings.Text158)

            Case MenuText.strFrMenuDisableSpace
                LoadTheForm(PrimaryStrings.Text159)

            Case MenuText.strFrMenuEnableDisableSpace
                LoadTheForm(PrimaryStrings.Text160)

            ' Each pair here, such as Force Shutdowns and Force Shutdown, shares one key, so the
            ' plural and singular menu texts open the same form.
            Case MenuText.strFrMenuForInformation, MenuText.strFrMenuScanInformation
                'scan for information, most important
                LoadTheForm(PrimaryStrings.Text031)

            Case MenuText.strFrMenuPingComputers, MenuText.strFrMenuPingComputer
                'ping computers
                LoadTheForm(PrimaryStrings.Text032)

            Case MenuText.strFrMenuForceShutdowns, MenuText.strFrMenuForceShutdown
                'force shutdown
                LoadTheForm(PrimaryStrings.Text033)

            Case MenuText.strFrMenuForceRestarts, MenuText.strFrMenuForceRestart
                'force restart
                LoadTheForm(PrimaryStrings.Text034)

            Case MenuText.strFrMenuForceLogoffs, MenuText.strFrMenuForceLogoff
                'force logoff
                LoadTheForm(PrimaryStrings.Text035)

            Case MenuText.strFrMenuSendMessage
                'send a message
                LoadTheForm(PrimaryStrings.Text071)

            Case MenuText.strFrMenuFindinPathToExecutable
                'find process in path to executable
                LoadTheForm(PrimaryStrings.Text162)

            Case MenuText.strFrMenuFindinCommandLine
                LoadTheForm(PrimaryStrings.Text163)

            Case MenuText.strFrMenuSettings, MenuText.strFrMenuApplicationSettings
                LoadTheForm(PrimaryStrings.Text166)

            Case MenuText.strFrMenuOpenEventViewer
                'me wants to open eventviewer
                LoadTheForm(PrimaryStrings.Text167)

            Case MenuText.strFrMenuClearEventViewer
                'me wants to clear eventviewer
                LoadTheForm(PrimaryStrings.Text168)

            Case MenuText.strFrMenuDeleteEventViewer
                'me wants to delete eventviewer
                LoadTheForm(PrimaryStrings.Text169)

            Case MenuText.strFrMenuMergeEventViewers
                'me wants to merge eventviewers
                LoadTheForm(PrimaryStrings.Text170)

            Case MenuText.strFrMenuSaveListViewasBitmap
                'me wants to save the listview as bitmap
                LoadTheForm(PrimaryStrings.Text171)

            Case MenuText.strFrMenuSaveTreeViewasBitmap
                'me wants to save the treeview as bitmap
                LoadTheForm(PrimaryStrings.Text172)

            Case MenuText.strFrMenuSaveDrawBoxasBitmap
                'me wants to save the drawing as bitmap
                LoadTheForm(PrimaryStrings.Text309)

            Case MenuText.strFrMenuAbout
                'me wants information about myself
                LoadTheForm(PrimaryStrings.Text173)

            Case MenuText.strFrMenuVideoTutorials
                'me wants to get help
                LoadTheForm(PrimaryStrings.Text107)

            Case MenuText.strFrMenuHelpTopics
                'me wants to get help
                LoadTheForm(PrimaryStrings.Text106)

            Case MenuText.strFrMenuGetEffectiveRights
                'me wants effective rights
                LoadTheForm(PrimaryStrings.Text176)

            Case MenuText.strFrMenuForObsoleteHomeDirectories
                'for obsolete home directories
                LoadTheForm(PrimaryStrings.Text177)

            Case MenuText.strFrMenuForObsoleteProfileDirectories
                'for obsolete profile directories
                LoadTheForm(PrimaryStrings.Text178)

            Case MenuText.strFrMenuChangeSecurity
                'changes security of a process
                LoadTheForm(PrimaryStrings.Text179)

            Case MenuText.strFrMenuAllAttributes
                LoadTheForm(PrimaryStrings.Text115)

            Case MenuText.strFrMenuAllClasses
                LoadTheForm(PrimaryStrings.Text116)

            Case MenuText.strFrMenuAllExtendedRights
                LoadTheForm(PrimaryStrings.Text117)

            Case MenuText.strFrMenuAddvaluetoentireColumn
                LoadTheForm(PrimaryStrings.Text110)

            Case MenuText.strFrMenuPrefixtoentireColumn
                LoadTheForm(PrimaryStrings.Text111)

            Case MenuText.strFrMenuSuffixtoentireColumn
                LoadTheForm(PrimaryStrings.Text112)

            Case MenuText.strFrMenuReplaceinallCells
                LoadTheForm(PrimaryStrings.Text113)

            Case MenuText.strFrMenuAddvaluetoemptyCells
                LoadTheForm(PrimaryStrings.Text114)

            ' The bulk import and bulk modify keys, like the loaders above, do not follow case
            ' order for computers and groups, so check each mapping on its own line when adding
            ' entries.
            Case MenuText.strFrMenuBulkImportUsers
                LoadTheForm(PrimaryStrings.Text009)

            Case MenuText.strFrMenuBulkImportComputers
                LoadTheForm(PrimaryStrings.Text011)

            Case MenuText.strFrMenuBulkImportGroups
                LoadTheForm(PrimaryStrings.Text010)

            Case MenuText.strFrMenuBulkImportContacts
                LoadTheForm(PrimaryStrings.Text012)

            Case MenuText.strFrMenuBulkImportOrganizationalUnits
                LoadTheForm(PrimaryStrings.Text013)

            Case MenuText.strFrMenuBulkModifyUsers
                LoadTheForm(PrimaryStrings.Text014)

            Case MenuText.strFrMenuBulkModifyComputers
                LoadTheForm(PrimaryStrings.Text016)

            Case MenuText.strFrMenuBulkModifyGroups
                LoadTheForm(PrimaryStrings.Text015)

            Case MenuText.strFrMenuBulkModifyContacts
                LoadTheForm(PrimaryStrings.Text017)

            Case MenuText.strFrMenuBulkModifyOrganizationalUnits
                LoadTheForm(PrimaryStrings.Text018)

            Case MenuText.strFrMenuSetAttribute
                LoadTheForm(PrimaryStrings.Text180)

            Case MenuText.strFrMenuRollSpaceBack
                LoadTheForm(PrimaryStrings.Text181)

            Case MenuText.strFrMenuFindinEventViewer
                LoadTheForm(PrimaryStrings.Text109)

            Case MenuText.strFrMenuToUsersandPrinters
                LoadTheForm(PrimaryStrings.Text142)

            Case MenuText.strFrMenuToRemoteUsersandPrinters
                LoadTheForm(PrimaryStrings.Text143)

            Case MenuText.strFrMenuGroupType
                LoadTheForm(PrimaryStrings.Text128)

            Case MenuText.strFrMenuAdProperties
                LoadTheForm(PrimaryStrings.Text082)

            Case MenuText.strFrMenuProfileProperties
                LoadTheForm(PrimaryStrings.Text036)

            Case MenuText.strFrMenuSamProperties
                LoadTheForm(PrimaryStrings.Text074)

            Case MenuText.strFrMenuDirProperties
                LoadTheForm(PrimaryStrings.Text164)

            Case MenuText.strFrMenuResetPassword
                LoadTheForm(PrimaryStrings.Text161)

            ' Text095 is also the key for the DoubleSpace obsolete-directory texts above, and
            ' Text086 in the next case likewise matches the Space ones.
            Case MenuText.strFrMenuToFileSystem
                LoadTheForm(PrimaryStrings.Text095)

            Case MenuText.strFrMenuToRemoteFileSystem
                LoadTheForm(PrimaryStrings.Text086)

            Case MenuText.strFrMenuGetEffectiveGroupMemberships
                LoadTheForm(PrimaryStrings.Text118)

            Case MenuText.strFrMenuGetEffectiveSecurityGroupMemberships
                LoadTheForm(PrimaryStrings.Text119)

            Case MenuText.strFrMenuGetEffectiveDistributionGroupMemberships
                LoadTheForm(PrimaryStrings.Text120)

            Case MenuText.strFrMenuGetEffectiveGroupMembershipswithOrigin
                LoadTheForm(PrimaryStrings.Text121)

            Case MenuText.strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin
                LoadTheForm(PrimaryStrings.Text122)

            Case MenuText.strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin
                LoadTheForm(PrimaryStrings.Text123)

            Case MenuText.strFrMenuGetEffectiveMembers
                LoadTheForm(PrimaryStrings.Text124)

            Case MenuText.strFrMenuGetEffectiveMembersincludingForeignDomainMembers
                LoadTheForm(PrimaryStrings.Text125)

            Case MenuText.strFrMenuDeletedObject
                LoadTheForm(PrimaryStrings.Text085)

            ' Each create entry pairs the bare object name with its Create text, and both members
            ' of the pair open the same key.
            Case MenuText.strFrMenuUser, MenuText.strFrMenuCreateUser
                'create a user
                LoadTheForm(PrimaryStrings.Text076)

            Case MenuText.strFrMenuDynamicDistributionList, MenuText.strFrMenuCreateDynamicDistributionList
                'create a dynamicdistributionobject
                LoadTheForm(PrimaryStrings.Text081)

            Case MenuText.strFrMenuComputer, MenuText.strFrMenuCreateComputer
                'create a computer
                LoadTheForm(PrimaryStrings.Text078)

            Case MenuText.strFrMenuContact, MenuText.strFrMenuCreateContact
                'create a contact
                LoadTheForm(PrimaryStrings.Text079)

            Case MenuText.strFrMenuOrganizationalUnit, MenuText.strFrMenuCreateOrganizationalUnit
                'create a OU
                LoadTheForm(PrimaryStrings.Text080)

            Case MenuText.strFrMenuGroup, MenuText.strFrMenuCreateGroup
                'create a Group
                LoadTheForm(PrimaryStrings.Text077)

            Case MenuText.strFrMenuNewUser
                'create a user
                LoadTheForm(PrimaryStrings.Text072)

            Case MenuText.strFrMenuNewGroup
                'create Group
                LoadTheForm(PrimaryStrings.Text073)

            Case MenuText.strFrMenuConnecttoAnotherDomain, MenuText.strFrMenuChangeDomain
                'connects to alternate ldap:dc
                LoadTheForm(PrimaryStrings.Text091)

            Case MenuText.strFrMenuMakeMemberOf
                'make user a member of sg
                LoadTheForm(PrimaryStrings.Text092)

            Case MenuText.strFrMenuAddaMember
                'add a member of sg 
                LoadTheForm(PrimaryStrings.Text093)

            ' The texts for users, contacts, groups, computers, foreign security principals and
            ' generic objects all open Text088. The reverse direction, copying this object's
            ' groups to another object, is the next case and opens Text087.
            Case MenuText.strFrMenuMakethisuserMemberOfthesamegroupsas, MenuText.strFrMenuMakethiscontactMemberOfthesamegroupsas _
            , MenuText.strFrMenuMaketheseusersMemberOfthesamegroupsas, MenuText.strFrMenuMakethesecontactsMemberOfthesamegroupsas _
            , MenuText.strFrMenuMakethisgroupMemberOfthesamegroupsas, MenuText.strFrMenuMakethesegroupsMemberOfthesamegroupsas _
            , MenuText.strFrMenuMakethiscomputerMemberOfthesamegroupsas, MenuText.strFrMenuMakethisforeignsecurityprincipalMemberOfthesamegroupsas _
            , MenuText.strFrMenuMakethesecomputersMemberOfthesamegroupsas, MenuText.strFrMenuMaketheseobjectsMemberOfthesamegroupsas
                'make user a member of the same groups like other user
                LoadTheForm(PrimaryStrings.Text088)

            Case MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisuser, MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisforeignsecurityprincipal _
            , MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthiscontact, MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsastheseusers _
            , MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthesecontacts, MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthiscomputer _
            , MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthesecomputers, MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisgroup _
            , MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthesegroups _
            , MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsastheseobjects, MenuText.strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisuser

                ' Every text in the list above opens this one key, whatever object type it names.
                LoadTheForm(PrimaryStrings.Text087)

            ' Adding a group's members to another group opens Text089. The opposite, filling this
            ' group with another group's members, opens Text090 in the next case.
            Case MenuText.strFrMenuAddtheMembersofthisgroupto _
            , MenuText.strFrMenuAddtheMembersofthesegroupsto
                LoadTheForm(PrimaryStrings.Text089)

            Case MenuText.strFrMenuAddtothisgrouptheMembersof _
            , MenuText.strFrMenuAddtothesegroupstheMembersof
                LoadTheForm(PrimaryStrings.Text090)

            Case MenuText.strFrMenuOpen
                LoadTheForm(PrimaryStrings.Text098)

            ' CreateMailbox and EstablishMail, a few cases down, both open Text099.
            Case MenuText.strFrMenuCreateMailbox
                LoadTheForm(PrimaryStrings.Text099)

            ' Mailbox deletion and mail-address deletion share Text100.
            Case MenuText.strFrMenuDeleteMailbox, MenuText.strFrMenuDeleteMailAddresses
                LoadTheForm(PrimaryStrings.Text100)

            Case MenuText.strFrMenuEstablishMail
                LoadTheForm(PrimaryStrings.Text099)

            ' Add and edit for help and tutorial nodes use four separate keys. Delete, copy, paste
            ' and save stay in PatchLoadThree.
            Case MenuText.strFrMenuAddHelpNode
                LoadTheForm(PrimaryStrings.Text102)

            Case MenuText.strFrMenuEditHelpNode
                LoadTheForm(PrimaryStrings.Text104)

            Case MenuText.strFrMenuAddTutorialNode
                LoadTheForm(PrimaryStrings.Text103)

            Case MenuText.strFrMenuEditTutorialNode
                LoadTheForm(PrimaryStrings.Text105)

            Case MenuText.strFrMenuCheckforUpdate
                LoadTheForm(PrimaryStrings.Text200)

            ' From here on, For and Scan texts pair up, and each pair opens one key.
            Case MenuText.strFrMenuForLocalGroup, MenuText.strFrMenuScanforLocalGroup
                LoadTheForm(PrimaryStrings.Text037)

            Case MenuText.strFrMenuForLocalUser, MenuText.strFrMenuScanforLocalUser
                LoadTheForm(PrimaryStrings.Text038)

            Case MenuText.strFrMenuListAllUsersSpace
                LoadTheForm(PrimaryStrings.Text039)

            Case MenuText.strFrMenuListAllComputersSpace
                LoadTheForm(PrimaryStrings.Text040)

            Case MenuText.strFrMenuListAllGroupsSpace
                LoadTheForm(PrimaryStrings.Text041)

            Case MenuText.strFrMenuListAllContactsSpace
                LoadTheForm(PrimaryStrings.Text042)

            Case MenuText.strFrMenuListAllOrganizationalUnitsSpace
                LoadTheForm(PrimaryStrings.Text043)

            ' The logon lists come in four forms, user or computer, each with and without a Space
            ' variant, and every form has its own key.
            Case MenuText.strFrMenuListLastUserLogons
                LoadTheForm(PrimaryStrings.Text045)

            Case MenuText.strFrMenuListLastComputerLogons
                LoadTheForm(PrimaryStrings.Text046)

            Case MenuText.strFrMenuListLastUserLogonsSpace
                LoadTheForm(PrimaryStrings.Text047)

            Case MenuText.strFrMenuListLastComputerLogonsSpace
                LoadTheForm(PrimaryStrings.Text048)

            Case MenuText.strFrMenuListAllUsers
                LoadTheForm(PrimaryStrings.Text049)

            Case MenuText.strFrMenuListAllDynamicDistributionLists
                LoadTheForm(PrimaryStrings.Text054)

            Case MenuText.strFrMenuListAllComputers
                LoadTheForm(PrimaryStrings.Text050)

            Case MenuText.strFrMenuListAllGroups
                LoadTheForm(PrimaryStrings.Text051)

            Case MenuText.strFrMenuListAllContacts
                LoadTheForm(PrimaryStrings.Text052)

            Case MenuText.strFrMenuListAllOrganizationalUnits
                LoadTheForm(PrimaryStrings.Text053)

            Case MenuText.strFrMenuForCurrentUsers, MenuText.strFrMenuScanCurrentUsers
                LoadTheForm(PrimaryStrings.Text030)

            Case MenuText.strFrMenuForCurrentUser, MenuText.strFrMenuScanCurrentUser
                LoadTheForm(PrimaryStrings.Text029)

            Case MenuText.strFrMenuAddtoLocalGroup
                LoadTheForm(PrimaryStrings.Text067)

            Case MenuText.strFrMenuRemovefromLocalGroup
                LoadTheForm(PrimaryStrings.Text068)

            Case MenuText.strFrMenuResetPassworddot
                LoadTheForm(PrimaryStrings.Text147)

            Case MenuText.strFrMenuAddMember
                LoadTheForm(PrimaryStrings.Text069)

            Case MenuText.strFrMenuRemoveMember
                LoadTheForm(PrimaryStrings.Text070)


            Case MenuText.strFrMenuListonAttributeSpace
                LoadTheForm(PrimaryStrings.Text148)

            Case MenuText.strFrMenuListEmptyGroupsSpace, MenuText.strFrMenuListGroupsonMemberCountSpace
                LoadTheForm(PrimaryStrings.Text149)

            Case MenuText.strFrMenuListEmptyGroups, MenuText.strFrMenuListGroupsonMemberCount
                LoadTheForm(PrimaryStrings.Text150)

            Case MenuText.strFrMenuForService, MenuText.strFrMenuScanforService
                LoadTheForm(PrimaryStrings.Text151)

            Case MenuText.strFrMenuForProcess, MenuText.strFrMenuScanforProcess
                LoadTheForm(PrimaryStrings.Text152)

            Case MenuText.strFrMenuSetLocalAdministratorPassword
                LoadTheForm(PrimaryStrings.Text153)

            Case MenuText.strFrMenuSetLocalAdministratorName
                LoadTheForm(PrimaryStrings.Text154)

            Case MenuText.strFrMenuFindandReplace
                LoadTheForm(PrimaryStrings.Text156)

            ' The active, obsolete and disabled lists follow the same four-way split of user or
            ' computer and plain or Space, each with its own key, through to the end of the block.
            Case MenuText.strFrMenuListActiveUsersSpace
                LoadTheForm(PrimaryStrings.Text055)

            Case MenuText.strFrMenuListActiveComputersSpace
                LoadTheForm(PrimaryStrings.Text056)

            Case MenuText.strFrMenuListActiveUsers
                LoadTheForm(PrimaryStrings.Text057)

            Case MenuText.strFrMenuListActiveComputers
                LoadTheForm(PrimaryStrings.Text058)

            Case MenuText.strFrMenuListObsoleteUsersSpace
                LoadTheForm(PrimaryStrings.Text059)

            Case MenuText.strFrMenuListObsoleteComputersSpace
                LoadTheForm(PrimaryStrings.Text060)

            Case MenuText.strFrMenuListObsoleteUsers
                LoadTheForm(PrimaryStrings.Text061)

            Case MenuText.strFrMenuListObsoleteComputers
                LoadTheForm(PrimaryStrings.Text062)

            Case MenuText.strFrMenuListDisabledUsersSpace
                LoadTheForm(PrimaryStrings.Text063)

            Case MenuText.strFrMenuListDisabledComputersSpace
                LoadTheForm(PrimaryStrings.Text064)

            Case MenuText.strFrMenuListDisabledUsers
                LoadTheForm(PrimaryStrings.Text065)

            Case MenuText.strFrMenuListDisabledComputers
                LoadTheForm(PrimaryStrings.Text066)

        End Select

    End Sub

    ''' <summary>
    ''' load a new form
    ''' </summary>
    Private Sub LoadTheForm(ByVal FormType As String)

        ' The new window receives the current form as its constructor argument, so it starts from
        ' the caller's context. MenuRedirect keeps no reference to it afterwards, so its lifetime
        ' is up to FormSecond.
        Dim myF As New FormSecond(sFor)
        ' BuildForm takes the PrimaryStrings key chosen in PatchLoadFour. MenuRedirect passes the
        ' key through unchecked, and any failure raised here reaches the Catch in TextFunctions.
        myF.BuildForm(FormType)

    End Sub

#End Region

End Class
End Namespace

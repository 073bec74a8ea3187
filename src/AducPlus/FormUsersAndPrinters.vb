' Lists the printer connections that each user has in the HKEY_USERS registry of a remote
' computer, and writes added or removed connections back to that registry. A background run fills
' ThreadWorkingSet.ArrItems, first from the user hives already loaded on the remote machine and
' then from profile folders. For each of those folders, ntuser.dat is copied to this computer,
' loaded as a hive, read and unloaded. Edits made in the forms change a user item's printer list
' and its IsAdded and IsRemoved flags; RegPrinters later turns those flags into created or deleted
' subkeys under the user's SID and clears them. The add dialog keeps its target user and the
' printer being built in EnterFormWorkingSet, while Info holds the main form, the remote machine
' and the lazily found printer list of its domain.
Imports Microsoft.Win32
Imports System.Globalization

Namespace AducPlus
Partial Public Class FormUsersAndPrinters
    ''' <summary>
    ''' Holds the main form, the remote machine, its TempService and the user selected in ListView1.
    ''' Info is a structure, so its lazy ArrDomainPrinters cache lives in this field; reading the
    ''' property through a copy would cache into that copy only.
    ''' </summary>
    Public myInfo As Info
    ''' <summary>
    ''' State of the background run; its lists are reset at the start of each RunThread, and its
    ''' lazily fetched paths are kept in this field once found.
    ''' </summary>
    Public myThreadWorkingSet As ThreadWorkingSet
    ''' <summary>
    ''' Not set by the constructor, so it starts as an empty structure whose Form is Nothing;
    ''' AddToNetwork and InstallFromCombobox are where it gets tied to a dialog and a user.
    ''' </summary>
    Public myEnterFormWorkingSet As EnterFormWorkingSet
    Public Sub New(ByVal sForm As FormSecond, ByVal sRemoteMachine As myListViewItem)
        myInfo = New Info(sForm, sRemoteMachine)
        myThreadWorkingSet = New ThreadWorkingSet(sForm, sRemoteMachine)
    End Sub
    ''' <summary>
    ''' Shared by all instances; RegPrinters only ever sets it to True, after a printer has been
    ''' written to a user's registry.
    ''' </summary>
    Public Shared IsPrinterAdded As Boolean

#Region "Common functions to both forms"
    ''' <summary>
    ''' Loads the "User and Printers" form.
    ''' </summary>
    Public Sub LoadTwoListForm()
        ' Both checks must pass before anything is shown: the remote machine must answer and
        ' TempService must start, otherwise the user lists are never read.
        If Exits.ExitOnConnection(myInfo.RemoteMachine, False, False) Then Exit Sub
        If myInfo.TempService.ExitOnStartService(Localization.StringTableThree.TextE) Then Exit Sub
        ' Shown and refreshed before the threads start, so the form is painted while the users
        ' load.
        myInfo.Form.Show()
        myInfo.Form.Refresh()
        Dim mythreadrun = New ThreadRun(myInfo.Form)
        mythreadrun.DoThreads()
    End Sub
    ''' <summary>
    ''' Loads the "Add Printers To User" form.
    ''' </summary>
    Public Sub LoadEnterForm()
        If Exits.ExitOnConnection(myInfo.RemoteMachine, False, False) Then Exit Sub
        ' The check box is forced on and locked, so AddingCheck on this form always builds the
        ' printer and tests its connection.
        myInfo.Form.myCheckBox1.Checked = True
        myInfo.Form.myCheckBox1.Enabled = False
        LoadToCombo(myInfo.Form)
        myInfo.Form.Show()
    End Sub
    ''' <summary>
    ''' Loads the printer list to the combo box.
    ''' </summary>
    ''' <param name="sForm"></param>
    Public Sub LoadToCombo(ByVal sForm As FormSecond)
        ' A new BindingContext gives the combo box its own position in the list; controls sharing
        ' one context and one data source would otherwise move their selection together.
        sForm.myComboBox1.BindingContext = New System.Windows.Forms.BindingContext
        ' Binds to the domain's own printer list, so a path that ExportPrinter inserts into that
        ' list appears once the combo box is rebound.
        sForm.myComboBox1.DataSource = myInfo.ArrDomainPrinters
    End Sub
    ''' <summary>
    ''' Shows the printers of the selected remote user.
    ''' </summary>
    ''' <param name="slItem"></param>
    Public Sub ShowPrinters(ByVal slItem As myListViewItem)
        ' Remembers the user, so the private ShowPrinters and AddToNetwork work on the same item.
        myInfo.SelectedItem = slItem
        myInfo.Form.myListView2.Items.Clear()
        ShowPrinters()
    End Sub
    ''' <summary>
    ''' Fills ListView2 with the selected user's printers but leaves out those flagged IsRemoved,
    ''' which stay in ArrPrintersAsItems until RemovePrinters deletes their registry key.
    ''' </summary>
    Private Sub ShowPrinters()
        ' No user, no list or an empty list leaves ListView2 empty, as the public overload already
        ' cleared it.
        If myInfo.SelectedItem Is Nothing Then Exit Sub
        If myInfo.SelectedItem.ArrPrintersAsItems Is Nothing Then Exit Sub
        If myInfo.SelectedItem.ArrPrintersAsItems.Count = 0 Then Exit Sub
        For Each sItem As myListViewItem In myInfo.SelectedItem.ArrPrintersAsItems
            If Not sItem.PrinterData.IsRemoved Then myInfo.Form.myListView2.Items.Add(sItem)
        Next
    End Sub
    ''' <summary>
    ''' Runs when the OK button is pushed.
    ''' </summary>
    Public Sub ButtonOk()
        ' The connection and service checks are repeated because writing to the remote HKEY_USERS
        ' needs both; if either fails, no user is written.
        If Exits.ExitOnConnection(myInfo.RemoteMachine, False, False) Then Exit Sub
        If myInfo.TempService.ExitOnStartService(Localization.StringTableThree.TextE) Then Exit Sub
        ' Every user in ListView1 is written, not only the selected one, so edits made to several
        ' users are all applied in one pass.
        For Each sUserItem As myListViewItem In myInfo.Form.myListView1.Items
            RegPrinters(myInfo.RemoteMachine.Text, sUserItem)
        Next
        ' The service is stopped only after all users have been written.
        myInfo.TempService.StopService()
        Dim myFinish = New Finish
        myFinish.DoFinish()
    End Sub
    ''' <summary>
    ''' Removes a printer from the printer list. Note that it is a different method from the Remove method of the myListView2 object.
    ''' </summary>
    Public Sub RemovePrinter()
        ' Removes the printer selected in ListView2, then redraws ListView2 from the user's list
        ' so that dropped or flagged items disappear.
        RemovePrinter(myInfo.Form.myListView2.SelectedItem)
        ShowPrinters(myInfo.Form.myListView1.SelectedItem)
    End Sub
#End Region
#Region "Enter form methods"
    ''' <summary>
    ''' Adds a printer to the ListView2.
    ''' </summary>
    ''' <param name="sForm"></param>
    Public Sub AddPrinter(ByVal sForm As FormSecond)
        ' Enabled first, even when the checks below refuse the printer.
        myInfo.Form.myButton3.Enabled = True
        ' With the check box on, AddingCheck builds PrinterToAdd and refuses a printer that does
        ' not connect for the user.
        If Not AddingCheck(sForm, sForm.myComboBox1.Text) Then Exit Sub
        ' AddToReg only changes the user's list in memory; the registry is written later by
        ' RegPrinters, as ButtonOk does.
        If AddToNetwork(sForm, sForm.myComboBox1.Text) Then AddToReg(sForm.myComboBox1.Text, myEnterFormWorkingSet.UserItem)
        CloseFormAddPrinter()
    End Sub
    ''' <summary>
    ''' Changes a printer in the ListView2 to a newly selected one.
    ''' </summary>
    ''' <param name="sForm"></param>
    Public Sub ChangePrinter(ByVal sForm As FormSecond)
        myInfo.Form.myButton3.Enabled = True
        ' Same steps as AddPrinter, but the path comes from the text box instead of the combo box.
        If Not AddingCheck(sForm, sForm.myTextbox1.Text) Then Exit Sub
        If AddToNetwork(sForm, sForm.myTextbox1.Text) Then
            AddToReg(sForm.myTextbox1.Text, myEnterFormWorkingSet.UserItem)
            ' The old printer is removed only when the new one passed, through the parameterless
            ' RemovePrinter, which acts on ListView2's selection.
            RemovePrinter()
        End If
        ' The dialog closes whether or not the printer was accepted.
        CloseFormAddPrinter()
    End Sub
    ''' <summary>
    ''' Returns True at once when the check box is off. Otherwise it builds PrinterToAdd for
    ''' sPrinter and returns True only when Exits.ExitOnNoConnect does not stop it; a stop falls
    ''' through to the default False.
    ''' </summary>
    Private Function AddingCheck(ByVal sForm As FormSecond, ByVal sPrinter As String) As Boolean
        If Not sForm.myCheckBox1.Checked Then Return True
        CreatePrinterToAdd(sPrinter)
        If Not Exits.ExitOnNoConnect(myEnterFormWorkingSet.PrinterToAdd, myEnterFormWorkingSet.UserItem, True) Then Return True
    End Function
    ''' <summary>
    ''' Ties the working set to the add dialog sForm and the user selected in ListView1, unless it
    ''' is already tied to sForm (as InstallFromCombobox does for the application user). Returns
    ''' True when sPrinter may be added as a network printer of that user: a user is selected, the
    ''' path is not empty, has the form \\server\printer and is not already an active printer of
    ''' the user. Each refusal shows its own message.
    ''' </summary>
    Private Function AddToNetwork(ByVal sForm As FormSecond, ByVal sPrinter As String) As Boolean
        If myEnterFormWorkingSet.Form IsNot sForm Then
            ' A new set takes its user from myInfo.SelectedItem, which the public ShowPrinters
            ' sets.
            myEnterFormWorkingSet = New EnterFormWorkingSet(sForm, myInfo.RemoteMachine, myInfo.SelectedItem)
        End If
        If Exits.ExitOnNotSelected(myEnterFormWorkingSet.UserItem) Then Return False
        If Exits.ExitOnTextIsEmpty(sPrinter) Then Return False
        If Exits.ExitOnInput(sPrinter) Then Return False
        If Exits.ExitOnIsPresentAsActive(sPrinter, myEnterFormWorkingSet.UserItem, True) Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Either revives a matching printer that was flagged removed, or appends a newly built
    ''' PrinterToAdd to the user's list.
    ''' </summary>
    Private Sub AddToReg(ByVal sPrinter As String, ByVal sUserItem As myListViewItem)
        ' A revived printer keeps its existing item, so nothing new is built for it.
        If AddingCheck(sPrinter, sUserItem) Then Exit Sub
        CreatePrinterToAdd(sPrinter)
        AddToListViewItem(sPrinter)
    End Sub
    ''' <summary>
    ''' GetAddedPrinterData looks the printer up in Active Directory and fills its columns; its
    ''' PrinterData is then replaced by a fresh one marked IsAdded. IsAdded and IsFromReg must both
    ''' be True, or RegPrinters skips the item.
    ''' </summary>
    Private Sub CreatePrinterToAdd(ByVal sPrinter As String)
        myEnterFormWorkingSet.PrinterToAdd = GetAddedPrinterData(sPrinter, True)
        myEnterFormWorkingSet.PrinterToAdd.PrinterData = New AddPrinterData(sPrinter)
        myEnterFormWorkingSet.PrinterToAdd.PrinterData.IsAdded = True
        myEnterFormWorkingSet.PrinterToAdd.IsFromReg = True
    End Sub
    Private Sub AddToListViewItem(ByVal sPrinter As String)
        ' Only the in-memory list changes; the item added comes from PrinterToAdd, and sPrinter
        ' itself is not read.
        myEnterFormWorkingSet.UserItem.ArrPrintersAsItems.Add(myEnterFormWorkingSet.PrinterToAdd)
    End Sub
    ''' <summary>
    ''' Compares paths case-insensitively in the current culture. Returns True only when the match
    ''' is flagged removed, after clearing that flag; an active match or no match returns False. For
    ''' example, adding \\SRV\P1 when \\srv\p1 was removed revives the old item.
    ''' </summary>
    Private Shared Function AddingCheck(ByVal sPrinter As String, ByVal sUserItem As myListViewItem) As Boolean
        For Each sItem As myListViewItem In sUserItem.ArrPrintersAsItems
            If (sItem.PrinterData.PrinterPath.ToLower(CultureInfo.CurrentCulture) = sPrinter.ToLower(CultureInfo.CurrentCulture)) Then
                If sItem.PrinterData.IsRemoved Then
                    sItem.PrinterData.IsRemoved = False
                    Return True
                Else
                    Exit Function
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' Removes a selected item from the ListView2 by setting the flag and removing the item from the ListView2.
    ''' </summary>
    ''' <param name="slItem"></param>
    Public Sub RemovePrinter(ByVal slItem As myListViewItem)
        ' With nothing selected, nothing changes.
        If slItem Is Nothing Then Exit Sub
        slItem.PrinterData.IsRemoved = True
        ' A printer added in this session and not yet written is dropped from the user's list,
        ' since there is no registry key to delete. One read from the registry stays flagged, so
        ' RemovePrinters deletes its key later. Both need the owning user still selected in
        ' ListView1.
        If slItem.PrinterData.IsAdded Then myInfo.Form.myListView1.SelectedItem.ArrPrintersAsItems.Remove(slItem)
        slItem.Remove()
        myInfo.Form.myButton3.Enabled = True
    End Sub
    Private Sub CloseFormAddPrinter()
        ' Redraws ListView2 for the user the dialog worked on, before the dialog closes.
        ShowPrinters(myEnterFormWorkingSet.UserItem)
        myEnterFormWorkingSet.Form.Close()
    End Sub
    ''' <summary>
    ''' Adds printers to a single user item from HKEY_USERS reg key.
    ''' </summary>
    ''' <param name="sUserItem"></param>
    ''' <param name="sRemoteMachine"></param>
    Public Sub AddPrintersToUser(ByVal sUserItem As myListViewItem, ByVal sRemoteMachine As myListViewItem)
        ' RegToItem fills sUserItem's printer lists in place and returns the same object, so the
        ' caller's item is updated even though the parameter is ByVal.
        sUserItem = RegToItem(sUserItem, sRemoteMachine)
    End Sub
    ''' <summary>
    ''' Exports a Printer to the DomainPrinters array list and to the combo box.
    ''' </summary>
    ''' <param name="sForm"></param>
    Public Sub ExportPrinter(ByVal sForm As FormSecond)
        If sForm.myListView1.SelectedItem Is Nothing Then Exit Sub
        'Checks if the original printer path exists in the combo box.
        Dim current As New ADEntry(sForm.myListView1.SelectedItem.AdsPath)
        ' Reads the printer path attribute from the directory entry of the item selected in
        ' ListView1.
        Dim UserItemPrinterPathStr As String = current.RetAttrToString(Localization.LocalizedStrings.strFrPrinterUNCpad)
        ' If the path is already in the asking form's combo box, compared case-insensitively, it
        ' is only selected.
        For Each strPrinterPath As String In sForm.AskingForm.myComboBox1.Items
            If strPrinterPath.ToLower(CultureInfo.CurrentCulture) = UserItemPrinterPathStr.ToLower(CultureInfo.CurrentCulture) Then
                sForm.AskingForm.myComboBox1.SelectedItem = strPrinterPath
                Exit Sub
            End If
        Next
        'If it does not exist then it adds it to the combo box.
        myInfo.ArrDomainPrinters.Insert(1, UserItemPrinterPathStr)
        ' An ArrayList gives no change notice, so the combo box gets a new context and is rebound
        ' to see the inserted path.
        sForm.AskingForm.myComboBox1.BindingContext = New System.Windows.Forms.BindingContext
        sForm.AskingForm.myComboBox1.DataSource = myInfo.ArrDomainPrinters
        sForm.AskingForm.myComboBox1.SelectedItem = UserItemPrinterPathStr
    End Sub
#End Region
#Region "Below initiated on starting the form by user"
    ''' <summary>
    ''' Thread body of the "User and Printers" form: the users loaded in HKEY_USERS of the remote
    ''' machine first, then the users whose profile hives are read from their ntuser.dat.
    ''' </summary>
    Public Sub RunThread(ByVal sThreads As AllThreads)
        ' Any error is reported through ErrControl and ends the run; items already announced to
        ' the UI stay as they are.
        Try
            ' A new run starts from empty lists, so users and dirs of an earlier run are not
            ' listed twice.
            myThreadWorkingSet.ArrItems = Nothing
            myThreadWorkingSet.ArrDirs = Nothing
            ' The order matters: the loaded hives go into ArrItems first, because FilterUserDirs2
            ' drops profile folders whose owner is already there.
            GetUsers()
            Start(sThreads)
            DoStart(sThreads)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Sub DoStart(ByVal sThreads As AllThreads)
        ' The add-only form type stops after the loaded hives; only the other form types read
        ' profile files.
        If myInfo.Form.FormType.TypeIsTwoListsAndPrintersAddOnly Then Exit Sub
        ' Each of these getters fetches its path on first read, through WMI for the Windows dirs,
        ' so those lookups happen here; any dir that ExitOnEmptyDir rejects ends the run.
        If Exits.ExitOnEmptyDir(myThreadWorkingSet.RemoteWinDir) Then Exit Sub
        If Exits.ExitOnEmptyDir(myThreadWorkingSet.RemoteProfileDir) Then Exit Sub
        If Exits.ExitOnEmptyDir(myThreadWorkingSet.LocalWinDir) Then Exit Sub
        If Exits.ExitOnEmptyDir(myThreadWorkingSet.LocalCopyDir) Then Exit Sub
        ' The filters must run in this order: FilterUserDirs1 reads RightsOwnerItem.IsLocal
        ' without a Nothing test, so FilterUserDirs first drops folders with no owner.
        GetUserDirs()
        FilterUserDirs()
        FilterUserDirs1()
        FilterUserDirs2()
        GetUsers(sThreads)
    End Sub
    Private Sub GetUsers()
        'Gets all user string items from HKEY_USERS reg key of a remote machine as array list.
        myThreadWorkingSet.ArrItems = RegToItems(myThreadWorkingSet.RemoteUser, myThreadWorkingSet.RemoteMachine)
    End Sub
    Private Sub Start(ByVal sThreads As AllThreads)
        For Each myItem As myListViewItem In myThreadWorkingSet.ArrItems
            ' Progress for the loaded hives covers a quarter of the bar: with a Count of 3, an
            ' Index of 2 gives CInt(3 / 12 * 100) = 25.
            sThreads.NotifyUIDefault(CInt(((myItem.Index + 1) / (4 * myThreadWorkingSet.ArrItems.Count)) * 100), myItem)
        Next
    End Sub
    Private Sub GetUserDirs()
        'Makes a list of all dir files to be added to the ArrDirs array list.
        For Each myDirInfo As IO.DirectoryInfo In Localization.Helpers.FilesHelper.SubDirsToArray(myThreadWorkingSet.RemoteProfileDir)
            ' Every subfolder of the remote profile root becomes an AddDirInfo; the three filters
            ' then thin the list.
            myThreadWorkingSet.ArrDirs.Add(New AddDirInfo(myDirInfo))
        Next
    End Sub
    Private Sub FilterUserDirs()
        'Filters out dir files in ArrDirs that have no Rights Owner item.
        Try
            ' Walks from the end, so removing an entry does not shift the entries still to be
            ' visited.
            Dim I As Integer = myThreadWorkingSet.ArrDirs.Count - 1
            Dim myAddDirInfo As AddDirInfo
            While I >= 0
                myAddDirInfo = myThreadWorkingSet.ArrDirs(I)
                If myAddDirInfo.RightsOwnerItem Is Nothing Then myThreadWorkingSet.ArrDirs.Remove(myAddDirInfo)
                I = I - 1
            End While
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Sub FilterUserDirs1()
        'Removes local profile dir files from the list.
        Try
            Dim I As Integer = myThreadWorkingSet.ArrDirs.Count - 1
            Dim myAddDirInfo As AddDirInfo
            While I >= 0
                myAddDirInfo = myThreadWorkingSet.ArrDirs(I)
                ' Folders whose owner has IsLocal set are dropped.
                If myAddDirInfo.RightsOwnerItem.IsLocal Then myThreadWorkingSet.ArrDirs.Remove(myAddDirInfo)
                I = I - 1
            End While
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Sub FilterUserDirs2()
        'Removes dir files from ArrDirs whose rights owner item is already in the ArrItems array list.
        Try
            ' For each loaded user, at most one folder with the same AdsPath is removed, because
            ' Exit For leaves only the inner loop. If two folders have the same owner, one of them
            ' stays.
            For Each sUserItem As myListViewItem In myThreadWorkingSet.ArrItems
                For I As Integer = myThreadWorkingSet.ArrDirs.Count - 1 To 0 Step -1
                    Dim mydiradd As AddDirInfo = myThreadWorkingSet.ArrDirs.Item(I)
                    If mydiradd.RightsOwnerItem.AdsPath.ToLower(CultureInfo.CurrentCulture) = sUserItem.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                        myThreadWorkingSet.ArrDirs.Remove(mydiradd)
                        Exit For
                    End If
                Next
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Sub GetUsers(ByVal sThreads As AllThreads)
        ' The local Users hive opened here works only as a gate: GetUsersDirs stops when it is
        ' Nothing, and each profile opens its own handle in GetUserDir.
        LoadUserHive()
        GetUsersDirs(sThreads)
        UnloadUserHive()
    End Sub
    Private Sub LoadUserHive()
        myThreadWorkingSet.RegKey = Reg.OpenRegHive(myThreadWorkingSet.LocalMachine, RegistryHive.Users)
    End Sub
    Private Sub UnloadUserHive()
        ' Nothing means the open failed, so there is nothing to close.
        If myThreadWorkingSet.RegKey Is Nothing Then Exit Sub
        myThreadWorkingSet.RegKey.Close()
    End Sub
    Private Sub GetUsersDirs(ByVal sThreads As AllThreads)
        'Works through the ArrDirs array list.
        Try
            If myThreadWorkingSet.RegKey Is Nothing Then Exit Sub
            For Each myAddDirInfo As AddDirInfo In myThreadWorkingSet.ArrDirs
                ' SetUserDirInfo must set both paths before GetUserDir reads them.
                SetUserDirInfo(myThreadWorkingSet, myAddDirInfo)
                GetUserDir(myThreadWorkingSet, myAddDirInfo, sThreads)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Sub SetUserDirInfo(ByVal sWorkingSet As ThreadWorkingSet, ByVal sDirInfo As AddDirInfo)
        ' Builds the UNC path of the profile's ntuser.dat from the remote machine's IP address,
        ' the drive share formed from RemoteRoot and DriveShareSuffix, ProfileRoot and the folder
        ' name.
        sDirInfo.NTuserLoc = Localization.StringResources2.UncPrefix + myThreadWorkingSet.RemoteMachine.Checker.IpAddress + Localization.Separators.Backslash + myThreadWorkingSet.RemoteRoot + Localization.StringResources2.DriveShareSuffix + myThreadWorkingSet.ProfileRoot + Localization.Separators.Backslash + sDirInfo.ProfileDirName + Localization.StringResources2.NtUserDatFile
        ' The local copy is named from the profile user, a current-user label and the remote
        ' machine's text, so copies taken from different machines get different names in
        ' LocalCopyDir.
        sDirInfo.CopiedDirLoc = myThreadWorkingSet.LocalCopyDir + Localization.Separators.Backslash + sDirInfo.ProfileDirUser + Localization.Separators.Dash + Localization.Labels.CurrentUser + Localization.Separators.Dash + myThreadWorkingSet.RemoteMachine.Text + Localization.StringResources2.DatExtension
    End Sub
    ''' <summary>
    ''' sWorkingSet arrives as a copy of the structure, but its ArrItems and ArrDirs still refer to
    ''' the caller's lists, so items added here reach the caller.
    ''' </summary>
    Private Shared Sub GetUserDir(ByVal sWorkingSet As ThreadWorkingSet, ByVal sDirInfo As AddDirInfo, ByVal sThreads As AllThreads)
        Try
            ' A failed step ends only this profile; the Finally block still deletes the copy and
            ' reports progress.
            If Not Localization.Helpers.FilesHelper.FileExists(sDirInfo.NTuserLoc) Then Exit Sub
            If Not Localization.Helpers.FilesHelper.FileCopy(sDirInfo.NTuserLoc, sDirInfo.CopiedDirLoc, True, False) Then Exit Sub
            ' The local copy, not the remote file, is loaded as a hive named after the profile
            ' user; GetRegString then reads that subkey of the local Users hive.
            If Not UserDat.LoadDatFile(sDirInfo.CopiedDirLoc, sDirInfo.ProfileDirUser) Then Exit Sub
            Dim myHive As RegistryKey = Reg.OpenRegHive(sWorkingSet.LocalMachine, RegistryHive.Users)
            Try
                sWorkingSet.ArrItems.Add(GetRegString(sDirInfo.RightsOwnerItem, myHive, sDirInfo.ProfileDirUser))
            Finally
                CloseRegKey(myHive)
            End Try
            ' Reached only when reading succeeded; the hive handle has already been closed by the
            ' inner Finally.
            UserDat.UnLoadDatFile(sDirInfo.ProfileDirUser)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        Finally
            ' The copy and its log file are deleted even after a failure.
            Localization.Helpers.FilesHelper.FileDelete(sDirInfo.CopiedDirLoc, False)
            Localization.Helpers.FilesHelper.FileDelete(sDirInfo.CopiedDirLoc + Localization.StringResources2.LogExtension, False)
            ' Progress continues from the loaded users. With 2 users loaded, 2 folders and the
            ' first folder's user added, (0 + 3 + 1) / (3 + 2) * 100 gives 80.
            Dim myPercent As Integer = CInt(((sWorkingSet.ArrDirs.IndexOf(sDirInfo) + sWorkingSet.ArrItems.Count + 1) / (sWorkingSet.ArrItems.Count + sWorkingSet.ArrDirs.Count)) * 100)
            sThreads.NotifyUIDefault(myPercent, sDirInfo.RightsOwnerItem)
        End Try
    End Sub
#End Region
#Region "Enter Form"
    ''' <summary>
    ''' Adds the printer chosen in the combo box of sForm to sUserItem on sComputer and writes it
    ''' to the registry at once, as the form has no OK button.
    ''' </summary>
    Public Sub InstallFromCombobox(ByVal sForm As FormSecond, ByVal sComputer As myListViewItem, ByVal sUserItem As myListViewItem)
        Try
            ' A fresh working set ties this dialog to the given user, so AddToNetwork keeps it
            ' rather than taking myInfo.SelectedItem.
            myEnterFormWorkingSet = New EnterFormWorkingSet(sForm, sComputer, sUserItem)
            ' The user's current printers are read first, so a printer already present is not
            ' added twice.
            AddPrintersToUser(sUserItem, sComputer)
            ' Each refusal leaves the Try block and still reaches sForm.Close.
            If Not AddingCheck(sForm, sForm.myComboBox1.Text) Then Exit Try
            If Not AddToNetwork(sForm, sForm.myComboBox1.Text) Then Exit Try
            AddToReg(sForm.myComboBox1.Text, sUserItem)
            RegPrinters(sComputer.Text, sUserItem)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        sForm.Close()
    End Sub
    ''' <summary>
    ''' Gives sUserItem on sComputer the printers that other users of sComputer have and it lacks,
    ''' as far as they are found and answer. Returns False only when an error stopped the copy. When
    ''' the Users hive of sComputer cannot be reached nothing is copied and True is returned.
    ''' </summary>
    Public Function InstallMissingPrinters(ByVal sComputer As myListViewItem, ByVal sUserItem As myListViewItem) As Boolean
        Try
            If Exits.ExitOnHiveConnect(sComputer) Then Return True
            Dim myWorkingSet As New EnterFormWorkingSet(myInfo.Form, sComputer, sUserItem)
            ' The target's own printers are read first, so ExitOnIsPresentAsActive can skip
            ' printers it already has.
            AddPrintersToUser(sUserItem, sComputer)
            ' Every user hive of sComputer, with its printers, becomes a candidate source; these
            ' printer items carry IsFromReg True, which RegPrinters requires.
            myWorkingSet.arrItems = RegToItems(String.Empty, sComputer)
            DoStart(myWorkingSet)
            Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    Private Shared Sub DoStart(ByVal sWorkingSet As EnterFormWorkingSet)
        ' No users found means there is nothing to copy.
        If sWorkingSet.arrItems.Count = 0 Then Exit Sub
        DoFoundRegistrer(sWorkingSet)
    End Sub
    Private Shared Sub DoFoundRegistrer(ByVal sWorkingSet As EnterFormWorkingSet)
        For Each sUserItem As myListViewItem In sWorkingSet.arrItems
            DoFoundUser(sUserItem, sWorkingSet)
        Next
    End Sub
    Private Shared Sub DoFoundUser(ByVal sUserItem As myListViewItem, ByVal sWorkingSet As EnterFormWorkingSet)
        ' Users that Exits.ExitOnIsAppUser rejects are skipped as sources.
        If Exits.ExitOnIsAppUser(sUserItem) Then Exit Sub
        For Each sPrinterItem As myListViewItem In sUserItem.ArrPrintersAsItems
            DoFoundPrinter(sPrinterItem, sWorkingSet)
        Next
    End Sub
    Private Shared Sub DoFoundPrinter(ByVal sPrinterItem As myListViewItem, ByVal sWorkingSet As EnterFormWorkingSet)
        ' A printer is copied only when it passes all three checks, the last two made against the
        ' target user.
        If Exits.ExitOnIsNotFound(sPrinterItem) Then Exit Sub
        If Exits.ExitOnIsPresentAsActive(sPrinterItem.PrinterData.PrinterPath, sWorkingSet.UserItem, False) Then Exit Sub
        If Exits.ExitOnNoConnect(sPrinterItem, sWorkingSet.UserItem, False) Then Exit Sub
        ' Marking the source user's item IsAdded lets RegPrinters write it under the target user's
        ' SID; a successful write clears the flag again.
        sPrinterItem.PrinterData.IsAdded = True
        RegPrinters(sWorkingSet.RemoteMachine.Text, sWorkingSet.UserItem, sPrinterItem)
    End Sub
#End Region

    Public Shared Sub RegPrinters(ByVal strComputerName As String, ByVal sOwnerItem As myListViewItem)
        ' Runs backwards because RemovePrinters can remove the current item from this same list.
        If sOwnerItem.ArrPrintersAsItems Is Nothing Then Exit Sub
        For I As Integer = sOwnerItem.ArrPrintersAsItems.Count - 1 To 0 Step -1
            Dim sPrinterItem As myListViewItem = sOwnerItem.ArrPrintersAsItems.Item(I)
            ' Each item is offered to both calls; each returns at once unless its own flag is set.
            RegPrinters(strComputerName, sOwnerItem, sPrinterItem)
            RemovePrinters(strComputerName, sOwnerItem, sPrinterItem)
        Next
    End Sub
    Private Shared Sub RegPrinters(ByVal strComputerName As String, ByVal sOwnerItem As myListViewItem, ByVal sPrinterItem As myListViewItem)
        Try
            ' Items whose owner was filled by RegToItem carry IsFromReg False and are skipped
            ' here.
            If Not sPrinterItem.PrinterData.IsAdded Then Exit Sub
            If Not sPrinterItem.IsFromReg Then Exit Sub
            'Path of the printer in HKEY_USERS reg key.
            Dim mypath As String = sOwnerItem.SID + Localization.RegistryStrings.PrinterConnectionsPath + sPrinterItem.PrinterData.ToAddString
            'Creates a new subkey in the list.
            If Not Reg.WriteSubkey(strComputerName, RegistryHive.Users, mypath) Then Exit Sub
            'Adds the string values to the new subkey.
            If Not Reg.WriteSubkeyValue(strComputerName, RegistryHive.Users, mypath + Localization.Separators.Backslash, Localization.RegistryStrings.LocationName, Localization.RegistryStrings.LocationValue) Then Exit Sub
            ' The print server value gets the UNC prefix in front of the server name.
            If Not Reg.WriteSubkeyValue(strComputerName, RegistryHive.Users, mypath + Localization.Separators.Backslash, Localization.RegistryStrings.PrintServerName, Localization.StringResources2.UncPrefix + sPrinterItem.PrinterData.PrintServer) Then Exit Sub
            ' The version value is written only when the application's own computer reports
            ' IsWin7; strComputerName is not what is tested.
            If Localization.Helpers.AppHelper.AppComputer.Litem.IsWin7 Then
                If Not Reg.WriteSubkeyValue(strComputerName, RegistryHive.Users, mypath + Localization.Separators.Backslash, Localization.RegistryStrings.VersionName, Localization.Separators.OpenBrace + Guid.NewGuid.ToString.ToUpper(CultureInfo.CurrentCulture) + Localization.Separators.CloseBrace) Then Exit Sub
            End If
            ' Cleared only after every write succeeded; an earlier Exit Sub leaves IsAdded set, so
            ' the next pass tries again.
            sPrinterItem.PrinterData.IsAdded = False
            Dim myMessaging As New Messaging(strComputerName, sOwnerItem.Text, Localization.StringTableOne.Text57, sPrinterItem.PrinterData.PrinterPath, String.Empty, Localization.StringTableOne.Text47, sOwnerItem.AddDomain.DnsDomain)
            myMessaging.DoAddMessage()
            IsPrinterAdded = True

        Catch exp As Exception
            Dim myErrControl As New ErrControl(exp)
            myErrControl.FormErCon()
        End Try
    End Sub
    Private Shared Sub RemovePrinters(ByVal strComputerName As String, ByVal sOwnerItem As myListViewItem, ByVal sPrinterItem As myListViewItem)
        Try
            ' Needs both IsRemoved and IsFromReg; a printer added and removed in the same session
            ' was already dropped by RemovePrinter.
            If Not sPrinterItem.PrinterData.IsRemoved Then Exit Sub
            If Not sPrinterItem.IsFromReg Then Exit Sub
            Dim MyPath As String = sOwnerItem.SID + Localization.RegistryStrings.PrinterConnectionsPath + sPrinterItem.PrinterData.ToAddString
            ' The item leaves the user's list only after its subkey is deleted; on failure it
            ' stays flagged and hidden from ListView2.
            If Not Reg.RemoveSubkeyAction(strComputerName, RegistryHive.Users, MyPath) Then Exit Sub
            sOwnerItem.ArrPrintersAsItems.Remove(sPrinterItem)
            Dim myMessaging As New Messaging(strComputerName, sOwnerItem.Text, Localization.StringTableOne.Text34, sPrinterItem.PrinterData.PrinterPath, String.Empty, Localization.StringTableOne.Text47, sOwnerItem.AddDomain.DnsDomain)
            myMessaging.DoAddMessage()
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Sub
    'Converts reg key SIDs to listviewitem.
    ''' <summary>
    ''' Gets every user items from a remote machine in a list view.
    ''' </summary>
    ''' <param name="sRemoteMachine">
    '''The computer whose HKEY_USERS reg key is read.
    ''' </param>
    ''' <returns>
    ''' Returns String listview items.
    ''' </returns>
    Public Shared Function RegToItems(ByVal sRemoteUser As String, ByVal sRemoteMachine As myListViewItem) As ArrayList
        ' Exceptions from opening the base key are not caught here and reach the caller.
        Dim regkey As RegistryKey = Reg.OpenBaseKey(sRemoteMachine.Text, RegistryHive.Users)
        ' One user item per HKEY_USERS subkey name, each with its printers.
        RegToItems = GetRegStrings(sRemoteUser, regkey)
        CloseRegKey(regkey)
    End Function
    Public Shared Function RegToItem(ByVal sUserItem As myListViewItem, ByVal sRemoteMachine As myListViewItem) As myListViewItem
        ' The user's SID attribute from the directory names the HKEY_USERS subkey to read.
        Dim regkey As RegistryKey = Reg.OpenBaseKey(sRemoteMachine.Text, RegistryHive.Users)
        Dim myEntry As New ADEntry(sUserItem.AdsPath)
        sUserItem = GetRegString(sUserItem, regkey, myEntry.RetAttrToString(Localization.LocalizedStrings.strFrObjectSID))
        CloseRegKey(regkey)
        Return sUserItem
    End Function
    Private Shared Sub CloseRegKey(ByVal sRegKey As RegistryKey)
        If sRegKey Is Nothing Then Exit Sub
        ' Setting the parameter to Nothing affects only this local copy; callers still hold the
        ' closed key and must not use it again.
        sRegKey.Close()
        sRegKey = Nothing
    End Sub
    Private Shared Function GetRegStrings(ByVal sRemoteUser As String, ByVal sUserHive As RegistryKey) As ArrayList
        GetRegStrings = New ArrayList
        Try
            If sUserHive Is Nothing Then Exit Function
            ' Each subkey name is tried as an owner SID; one that fails is reported and skipped,
            ' and the remaining names are still read.
            For Each SubKeyName As String In sUserHive.GetSubKeyNames
                GetRegStrings(GetRegStrings, sRemoteUser, sUserHive, SubKeyName)
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    Private Shared Function GetRegStrings(ByVal sRegStrings As ArrayList, ByVal sRemoteUser As String, ByVal sUserHive As RegistryKey, ByVal sSubKeyName As String) As ArrayList
        Try
            If sUserHive Is Nothing Then Exit Try
            If Exits.ExitOnString(sSubKeyName) Then Exit Try
            Dim sUserItem As myListViewItem = GetRegString(sRemoteUser, sUserHive, sSubKeyName)
            If sUserItem Is Nothing Then Exit Try
            sRegStrings.Add(sUserItem)
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
        Return sRegStrings
    End Function
    ''' <summary>
    ''' Creates the user item from the SID through GetLitem and marks it IsFromReg. It also sets
    ''' IsCurrentUser from sRemoteUser and turns each printer key name into an item that carries
    ''' IsFromReg True.
    ''' </summary>
    Private Shared Function GetRegString(ByVal sRemoteUser As String, ByVal sUserHive As RegistryKey, ByVal strOwnerSID As String) As myListViewItem
        'Creates listview items from string values gotten from HKEY_USERS reg key printer list of a remote machine.
        GetRegString = GetLitem.DoGet(strOwnerSID)
        GetRegString.ArrPrintersAsStrings = GetRegStrings(sUserHive, strOwnerSID)
        GetRegString.IsFromReg = True
        GetRegString.IsCurrentUser = IsCurrentUser(sRemoteUser, GetRegString)
        GetRegString.ArrPrintersAsItems = GetRegStrings(GetRegString.ArrPrintersAsStrings, GetRegString.IsFromReg)
    End Function
    ''' <summary>
    ''' Fills an existing item instead of creating one; the owner and its printer items get
    ''' IsFromReg False, so RegPrinters does not rewrite printers read this way.
    ''' </summary>
    Private Shared Function GetRegString(ByVal sPrinterOwnerItem As myListViewItem, ByVal sUserHive As RegistryKey, ByVal strOwnerSID As String) As myListViewItem
        sPrinterOwnerItem.ArrPrintersAsStrings = GetRegStrings(sUserHive, strOwnerSID)
        sPrinterOwnerItem.IsFromReg = False
        sPrinterOwnerItem.IsCurrentUser = False
        sPrinterOwnerItem.ArrPrintersAsItems = GetRegStrings(sPrinterOwnerItem.ArrPrintersAsStrings, sPrinterOwnerItem.IsFromReg)
        Return sPrinterOwnerItem
    End Function
    ''' <summary>
    ''' Returns the subkey names under the SID's printer connections key; a missing key or any error
    ''' gives an empty list, since the bare Catch discards the error.
    ''' </summary>
    Private Shared Function GetRegStrings(ByVal sUserHive As RegistryKey, ByVal strOwnerSID As String) As ArrayList
        'Gets every printer items of all users into HKEY_USERS reg key of a remote machine as array list. 
        GetRegStrings = New ArrayList
        Dim regkey As RegistryKey = Nothing
        Try
            If sUserHive Is Nothing Then Exit Try
            If sUserHive.SubKeyCount = 0 Then Exit Try
            regkey = sUserHive.OpenSubKey(strOwnerSID + Localization.RegistryStrings.PrinterConnectionsKey)
            If regkey Is Nothing Then Exit Try
            If regkey.SubKeyCount = 0 Then Exit Try
            For Each Name As String In regkey.GetSubKeyNames
                GetRegStrings.Add(Name)
            Next
        Catch
        Finally
            ' Only the printer key is closed here; the hive passed in stays open for the caller.
            CloseRegKey(regkey)
        End Try
    End Function
    Private Shared Function GetRegStrings(ByVal sPrinters As ArrayList, ByVal sIsFromReg As Boolean) As ArrayList
        GetRegStrings = New ArrayList
        Try
            If sPrinters Is Nothing Then Exit Try
            If sPrinters.Count = 0 Then Exit Try
            For Each strPrinter As String In sPrinters
                ' Each Separators.Comma in a key name is replaced by Separators.Backslash before
                ' AddPrinterData parses the name.
                GetRegStrings.Add(GetAddedPrinterData(strPrinter.Replace(Localization.Separators.Comma, Localization.Separators.Backslash), sIsFromReg))
            Next
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function

#Region "Private functions"
    ''' <summary>
    ''' Returns False for items whose ObjCategory equals Message58, on any error, or when
    ''' DomainName\sAMAccountName differs from sRemoteUser; the comparison ignores case in the
    ''' current culture.
    ''' </summary>
    Private Shared Function IsCurrentUser(ByVal sRemoteUser As String, ByVal sUserItem As myListViewItem) As Boolean
        Try
            If sUserItem.ObjCategory = Localization.StringTableTwo.Message58 Then Exit Function
            Dim myUserStr As String = sUserItem.AddDomain.DomainName + Localization.Separators.Backslash + New ADEntry(sUserItem.AdsPath).RetAttrToString(Localization.LocalizedStrings.strFrSamAccountName)
            If sRemoteUser.ToLower(CultureInfo.CurrentCulture) = myUserStr.ToLower(CultureInfo.CurrentCulture) Then Return True
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Uses the printer item found in the directory, or a placeholder when none is found; either
    ''' way it gets the parsed PrinterData, the IsFromReg flag and four subitem columns.
    ''' </summary>
    Private Shared Function GetAddedPrinterData(ByVal sPrinterStr As String, ByVal sIsFromReg As Boolean) As myListViewItem
        Dim myAddPrinterData As New AddPrinterData(sPrinterStr)
        GetAddedPrinterData = GetFoundListviewItem(myAddPrinterData)
        If GetAddedPrinterData Is Nothing Then GetAddedPrinterData = GetNilListviewItem(myAddPrinterData)
        GetAddedPrinterData.PrinterData = myAddPrinterData
        GetAddedPrinterData.IsFromReg = sIsFromReg
        GetAddedPrinterData = GetSubitems(GetAddedPrinterData)
    End Function
    Private Shared Function GetFoundListviewItem(ByVal sPrinterData As AddPrinterData) As myListViewItem
        GetFoundListviewItem = Nothing
        Try
            ' The print server's DNS name picks the domain to search; an unknown domain or a
            ' search error gives Nothing, which makes the caller use GetNilListviewItem.
            Dim myPrintServerDomain As AddDomain = New ADDomain().GetDomainFromDnsName(sPrinterData.PrintServer)
            If myPrintServerDomain Is Nothing Then Exit Try
            GetFoundListviewItem = New ADFind(myPrintServerDomain.LdapDom, Localization.StringTableTwo.Message11, Localization.LocalizedStrings.strFrAdName, sPrinterData.Text, False, False).FindOneRetItem
        Catch ex As Exception
            Dim myErrControl As New ErrControl(ex)
            myErrControl.FormErCon()
        End Try
    End Function
    Private Shared Function GetNilListviewItem(ByVal sPrinterData As AddPrinterData) As myListViewItem
        GetNilListviewItem = New myListViewItem
        GetNilListviewItem = New myListViewItem
        ' The placeholder gets a fixed image key and the same ObjCategory string that
        ' GetFoundListviewItem searches with.
        GetNilListviewItem.ImageKey = Localization.SecondaryStrings.Text031
        GetNilListviewItem.ObjCategory = Localization.StringTableTwo.Message11
    End Function
    ''' <summary>
    ''' Appends columns rather than replacing them, so each item should pass through here once. The
    ''' last column reads PrinterData indexed by the item's ImageKey, so ImageKey must already be
    ''' set.
    ''' </summary>
    Private Shared Function GetSubitems(ByVal sListviewItem As myListViewItem) As myListViewItem
        sListviewItem.Text = sListviewItem.PrinterData.Text
        sListviewItem.SubItems.Add(New mySubItem(sListviewItem.PrinterData.PrintServer, New AddProp(Localization.LocalizedStrings.strFrPrintServer)))
        sListviewItem.SubItems.Add(New mySubItem(sListviewItem.PrinterData.PrinterName, New AddProp(Localization.LocalizedStrings.strFrPrinterName)))
        sListviewItem.SubItems.Add(New mySubItem(sListviewItem.PrinterData.PrinterPath, New AddProp(Localization.LocalizedStrings.strFrPrinterUNCpad)))
        sListviewItem.SubItems.Add(New mySubItem(sListviewItem.PrinterData(sListviewItem.ImageKey), New AddProp(Localization.StringResources2.DefaultProp, Localization.StringResources2.DefaultProp, TypeCode.String)))
        Return sListviewItem
    End Function
#End Region

#Region "Structs"
    ''' <summary>
    ''' Values shared by the form handlers: the form, the remote machine, its TempService, the user
    ''' selected in ListView1 and the printer list of the machine's domain.
    ''' </summary>
    Public Structure Info
        Private myArrDomainPrinters As ArrayList
        Private myLocalMachine As myListViewItem
        Public TempService As TempService
        Public Form As FormSecond
        Public RemoteMachine As myListViewItem
        Public SelectedItem As myListViewItem

        Public Sub New(ByVal sForm As FormSecond, ByVal sRemoteMachine As myListViewItem)
            Form = sForm
            RemoteMachine = sRemoteMachine
            TempService = New TempService(Form, RemoteMachine)
        End Sub
        Public Property ArrDomainPrinters() As ArrayList
            Get
                ' Looked up on first read as the printer list of the AppHelper.ArrDomains entry
                ' whose DnsDomain equals the remote machine's. With several matches the last one
                ' wins; with none the value stays Nothing and the search repeats on the next read.
                If myArrDomainPrinters Is Nothing Then
                    Form.CurSet(True)
                    For Each sObject As AddDomain In Localization.Helpers.AppHelper.ArrDomains
                        If sObject.DnsDomain = RemoteMachine.AddDomain.DnsDomain Then myArrDomainPrinters = sObject.arrPrinters
                    Next
                    Form.CurSet(False)
                End If
                ' The domain's own list is returned, so inserts made through it change that
                ' domain's list too.
                Return myArrDomainPrinters
            End Get
            Set(ByVal value As ArrayList)
                myArrDomainPrinters = value
            End Set
        End Property
        Public Property LocalMachine As myListViewItem
            Get
                ' Uses the application computer's own item, while ThreadWorkingSet keeps a
                ' CloneAndStrip copy of it.
                If myLocalMachine Is Nothing Then myLocalMachine = Localization.Helpers.AppHelper.AppComputer.Litem
                Return myLocalMachine
            End Get
            Set(ByVal value As myListViewItem)
                myLocalMachine = value
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Background-run state. Most properties fetch their value on first read and keep it; a getter
    ''' that gets Nothing back tries again on the next read.
    ''' </summary>
    Public Structure ThreadWorkingSet
        Private myArrItems As ArrayList
        Private myArrDirs As ArrayList
        Private myLocalMachine As myListViewItem
        Private myRemoteUser As String
        Private myLocalWinDir As String
        Private myLocalCopyDir As String
        Private myRemoteWinDir As String
        Private myRemoteRoot As String
        Private myRemoteProfileDir As String
        Private myProfileRoot As String
        Private myOS As String
        Private myAddDomain As AddDomain
        Public Form As FormSecond
        Public RemoteMachine As myListViewItem
        ''' <summary>
        ''' Set by LoadUserHive and closed by UnloadUserHive.
        ''' </summary>
        Public RegKey As RegistryKey

        Public Sub New(ByVal sForm As FormSecond, ByVal sRemoteMachine As myListViewItem)
            Form = sForm
            RemoteMachine = sRemoteMachine
        End Sub
        Public Property AddDomain As AddDomain
            Get
                If myAddDomain Is Nothing Then myAddDomain = RemoteMachine.AddDomain
                Return myAddDomain
            End Get
            Set(ByVal value As AddDomain)
                myAddDomain = value
            End Set
        End Property
        Public Property ArrItems As ArrayList
            Get
                ' Never Nothing when read: RunThread sets it to Nothing to start over, and the
                ' next read returns a new empty list.
                If myArrItems Is Nothing Then myArrItems = New ArrayList
                Return myArrItems
            End Get
            Set(ByVal value As ArrayList)
                myArrItems = value
            End Set
        End Property
        Public Property ArrDirs As ArrayList
            Get
                If myArrDirs Is Nothing Then myArrDirs = New ArrayList
                Return myArrDirs
            End Get
            Set(ByVal value As ArrayList)
                myArrDirs = value
            End Set
        End Property
        Public Property LocalMachine() As myListViewItem
            Get
                If myLocalMachine Is Nothing Then myLocalMachine = Localization.Helpers.AppHelper.AppComputer.Litem.CloneAndStrip
                Return myLocalMachine
            End Get
            Set(ByVal value As myListViewItem)
                myLocalMachine = value
            End Set
        End Property
        Public Property RemoteUser() As String
            Get
                ' Fetched from the remote machine through WMI; IsCurrentUser compares it with
                ' DomainName\sAMAccountName.
                If myRemoteUser Is Nothing Then myRemoteUser = New WMIget(RemoteMachine.Checker).WMIgeneric(Localization.StringTableThree.Text01, Localization.LocalizedStrings.strFrCurrentUser, String.Empty)
                Return myRemoteUser
            End Get
            Set(ByVal value As String)
                myRemoteUser = value
            End Set
        End Property
        Public Property LocalWinDir() As String
            Get
                If myLocalWinDir Is Nothing Then
                    myLocalWinDir = New WMIget(LocalMachine.Checker).WMIgeneric(Localization.StringTableThree.Text03, Localization.ShareTypeProperties.WinDirProperty, String.Empty)
                End If
                Return myLocalWinDir
            End Get
            Set(ByVal value As String)
                myLocalWinDir = value
            End Set
        End Property
        Public Property LocalCopyDir() As String
            Get
                ' Depends on LocalWinDir and LocalMachine, so reading it can trigger their lookups
                ' as well.
                If myLocalCopyDir Is Nothing Then myLocalCopyDir = Localization.Helpers.FilesHelper.GetCopyLoc(LocalWinDir, LocalMachine)
                Return myLocalCopyDir
            End Get
            Set(ByVal value As String)
                myLocalCopyDir = value
            End Set
        End Property
        Public Property RemoteWinDir() As String
            Get
                If myRemoteWinDir Is Nothing Then myRemoteWinDir = New WMIget(RemoteMachine.Checker).WMIgeneric(Localization.StringTableThree.Text03, Localization.ShareTypeProperties.WinDirProperty, String.Empty)
                Return myRemoteWinDir
            End Get
            Set(ByVal value As String)
                myRemoteWinDir = value
            End Set
        End Property
        Public Property RemoteRoot() As String
            Get
                ' The first character of the remote Windows dir: a RemoteWinDir of C:\Windows
                ' gives C, which SetUserDirInfo joins with DriveShareSuffix. An empty RemoteWinDir
                ' would make Substring throw, and DoStart tests it before this is read.
                If myRemoteRoot Is Nothing Then myRemoteRoot = RemoteWinDir.Substring(0, 1)
                Return myRemoteRoot
            End Get
            Set(ByVal value As String)
                myRemoteRoot = value
            End Set
        End Property
        Public Property RemoteProfileDir() As String
            Get
                ' Built by FilesHelper.GetDirLocs from RemoteWinDir, the remote machine and
                ' ProfileRoot, so reading it can fetch all three.
                If myRemoteProfileDir Is Nothing Then myRemoteProfileDir = Localization.Helpers.FilesHelper.GetDirLocs(RemoteWinDir, RemoteMachine, ProfileRoot)
                Return myRemoteProfileDir
            End Get
            Set(ByVal value As String)
                myRemoteProfileDir = value
            End Set
        End Property
        Public Property OS() As String
            Get
                If myOS Is Nothing Then myOS = RemoteMachine.Checker.OS
                Return myOS
            End Get
            Set(ByVal value As String)
                myOS = value
            End Set
        End Property
        Public Property ProfileRoot() As String
            Get
                If myProfileRoot Is Nothing Then
                    ' When the lower-cased OS string contains the Vista or the Windows 7 marker,
                    ' UsersProfileRoot is used; any other OS gets DocumentsAndSettingsProfileRoot.
                    If OS.ToLower(CultureInfo.CurrentCulture).Contains(Localization.StringResources2.OsVista) Or OS.ToLower(CultureInfo.CurrentCulture).Contains(Localization.StringResources2.OsWindows7) Then
                        myProfileRoot = Localization.StringResources2.UsersProfileRoot
                    Else
                        myProfileRoot = Localization.StringResources2.DocumentsAndSettingsProfileRoot
                    End If
                End If
                Return myProfileRoot
            End Get
            Set(ByVal value As String)
                myProfileRoot = value
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Plain state of one add operation: the dialog, the computer, the target user, the printer
    ''' being built and, for InstallMissingPrinters, the users found on the computer.
    ''' </summary>
    Public Structure EnterFormWorkingSet
        Public Form As FormSecond
        Public RemoteMachine As myListViewItem
        Public UserItem As myListViewItem
        Public PrinterToAdd As myListViewItem
        Public arrItems As ArrayList
        Public Sub New(ByVal sForm As FormSecond, ByVal sRemoteMachine As myListViewItem, ByVal sUserItem As myListViewItem)
            Form = sForm
            RemoteMachine = sRemoteMachine
            UserItem = sUserItem
        End Sub
    End Structure
#End Region

End Class
End Namespace

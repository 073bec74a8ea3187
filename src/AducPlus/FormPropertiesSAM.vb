' Drives the SAM properties window owned by a FormSecond: the three StayInOnLoad functions prepare
' it to show, rename or create a local user or group, and DoPropertiesOk and DoPropertiesApply
' write its grids back. Each loader runs its guard checks in order, then fills myDataGridView1 and
' myDataGridView2 through the owner's FormRemoteSam, which EnsureRemoteSam creates once and later
' calls reuse. Every public member traps exceptions and reports them through ErrControl. A loader
' therefore returns False both when a guard stops it and when something throws, and returns True
' only when the view was fully built.
Option Strict On
Option Explicit On
Option Infer Off

Namespace AducPlus
Public Class FormPropertiesSAM
    ''' <summary>
    ''' All working state lives on this owner form; every helper reads and writes the owner's grids,
    ''' buttons, FormType and InheritedItem directly.
    ''' </summary>
    Dim ownerForm As FormSecond

    Sub New(ByVal sForm As FormSecond)
        ownerForm = sForm
    End Sub

    ''' <summary>
    ''' Exit Function returns the Boolean default False, so each guard that stops the load makes the
    ''' caller see False; only reaching Return True means the window may stay open.
    ''' </summary>
    Function StayInOnLoadProps() As Boolean
        Try
            If Not CanOpen() Then
                Exit Function
            End If

            'If to close: because error occured.
            If ConnectionFailed() Then
                Exit Function
            End If

            If HostIsDown() Then
                Exit Function
            End If

            ' ObjectIsMissing and the view loaders both use FormRemoteSam, so it must exist before
            ' they run.
            EnsureRemoteSam()
            If ObjectIsMissing() Then
                Exit Function
            End If

            LoadPropertiesView()
            ' Runs after the view is built on each load path, so the remote restriction holds
            ' whichever view was loaded.
            ApplyRemoteRestriction()

            Return True

        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try

    End Function

    Private Sub LoadPropertiesView()
        ownerForm.Text = AppGlobals.InterfaceStrings2.strFrInterfacePropertiesofon(ownerForm.InheritedItem.Text, ownerForm.InheritedItem.Checker.Computer)

        ownerForm.myDataGridView1 = New myDataGridView(ownerForm.InheritedItem, ownerForm.FormType)

        ownerForm.myDataGridView2 = New myDataGridView(ownerForm.InheritedItem, ownerForm.FormType)

        ownerForm.FormRemoteSam.LoadGrids(ownerForm.myDataGridView1, ownerForm.myDataGridView2, ownerForm.InheritedItem)

        ' The password and re-enter rows are dropped from the editable grid only after LoadGrids
        ' has filled it; each is found by the Identifier that an AddProp builds from the same
        ' localized label.
        ownerForm.myDataGridView1.RemoveRow(New AddProp(AppGlobals.LocalizedStrings.strFrPassword).Identifier)
        ownerForm.myDataGridView1.RemoveRow(New AddProp(AppGlobals.LocalizedStrings.strFrReEnterPassword).Identifier)
    End Sub

    ''' <summary>
    ''' Rename skips the connection, host and existence checks that the properties load makes, and
    ''' only refuses items marked IsDoNotOpen.
    ''' </summary>
    Function StayInOnLoadRename() As Boolean
        Try
            If Not CanOpen() Then
                Exit Function
            End If

            EnsureRemoteSam()
            LoadRenameView()
            ApplyRemoteRestriction()

            Return True
        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Function

    Private Sub LoadRenameView()
        ownerForm.Text = AppGlobals.InterfaceStrings2.strFrInterfaceRenameon(ownerForm.InheritedItem.Text, ownerForm.InheritedItem.Checker.Computer)

        ownerForm.myDataGridView1 = New myDataGridView(ownerForm.InheritedItem, ownerForm.FormType)

        ownerForm.myDataGridView2 = New myDataGridView(ownerForm.InheritedItem, ownerForm.FormType)

        ownerForm.FormRemoteSam.LoadGrids(ownerForm.myDataGridView1, ownerForm.myDataGridView2, ownerForm.InheritedItem)

        ' Overwrites the second cell of the first row of the editable grid with the localized SAM
        ' name label, which needs LoadGrids to have produced at least one row with two cells.
        ownerForm.myDataGridView1.Rows(0).Cells(1).Value = Localization.LocalizedStrings.strFrSamName
    End Sub

    ''' <summary>
    ''' Create mode has no existing item to check, so it builds the grids straight away and does not
    ''' call EnsureRemoteSam.
    ''' </summary>
    Function StayInOnLoadCreate() As Boolean
        Try
            LoadCreateView()
            ApplyRemoteRestriction()
            Return True

        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Function

    Private Sub LoadCreateView()
        If ownerForm.FormType.TypeIsPropertiesSamAndCreateLocalUser Then
            ' The title uses the asking form's computer, since the object being created has no
            ' item of its own yet.
            ownerForm.Text = AppGlobals.InterfaceStrings2.strFrInterfaceCreateanewUseron(ownerForm.AskingForm.InheritedItem.Checker.Computer)

            ' Both grids are keyed by the same message value: the write attribute list feeds the
            ' editable grid and the read list feeds the second grid.
            ownerForm.myDataGridView1 = New myDataGridView(AppGlobals.StringTableTwo.Message63, Arrs.ArrSamAttsWrite(AppGlobals.StringTableTwo.Message63), ownerForm.FormType)
            ownerForm.myDataGridView2 = New myDataGridView(AppGlobals.StringTableTwo.Message63, Arrs.ArrSamAttsRead(AppGlobals.StringTableTwo.Message63), ownerForm.FormType)

            ' The member-of row stays in the grid but is hidden, so the create view never shows
            ' it; the group branch below does the same with the members row.
            ownerForm.myDataGridView1.RowToInvisible(AppGlobals.LocalizedStrings.strFrSamMemberOf)
        ElseIf ownerForm.FormType.TypeIsPropertiesSamAndCreateLocalGroup Then
            ownerForm.Text = AppGlobals.InterfaceStrings2.strFrInterfaceCreateanewGroupon(ownerForm.AskingForm.InheritedItem.Checker.Computer)

            ownerForm.myDataGridView1 = New myDataGridView(AppGlobals.StringTableTwo.Message64, Arrs.ArrSamAttsWrite(AppGlobals.StringTableTwo.Message64), ownerForm.FormType)
            ownerForm.myDataGridView2 = New myDataGridView(AppGlobals.StringTableTwo.Message64, Arrs.ArrSamAttsRead(AppGlobals.StringTableTwo.Message64), ownerForm.FormType)

            ownerForm.myDataGridView1.RowToInvisible(AppGlobals.LocalizedStrings.strFrSamMembers)
        End If
    End Sub

    ''' <summary>
    ''' When the remote setting is on, buttons 1 and 3 are disabled; CloseIfReadOnly later reads a
    ''' disabled myButton3 as the sign that OK must close without saving.
    ''' </summary>
    Private Sub ApplyRemoteRestriction()
        If AppGlobals.Helpers.AppHelper.SettingDisableToRemoteUsersandGroups = False Then
            Exit Sub
        End If

        ownerForm.myButton1.Enabled = False
        ownerForm.myButton3.Enabled = False
    End Sub

    ''' <summary>
    ''' Creates and loads the remote SAM at most once per owner form; a FormRemoteSam that is
    ''' already set is kept as it is.
    ''' </summary>
    Private Sub EnsureRemoteSam()
        If ownerForm.FormRemoteSam IsNot Nothing Then
            Exit Sub
        End If

        ownerForm.FormRemoteSam = New FormRemoteSam(ownerForm.InheritedItem.Checker)
        ownerForm.FormRemoteSam.LoadToForm()
    End Sub

    ''' <summary>
    ''' Order matters: a read-only form closes before anything is written, and in create mode the
    ''' object is created before SaveRows runs, so a failed create leaves the window open with its
    ''' edits. The Finally block calls Finish.DoFinish on every path, early exits and errors
    ''' included.
    ''' </summary>
    Sub DoPropertiesOk()
        Try
            If CloseIfReadOnly() Then
                Exit Sub
            End If

            If CreateFailed() Then
                Exit Sub
            End If

            SaveRows()
            ownerForm.Close()

        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        Finally
            Dim finisher As New Finish
            finisher.DoFinish()
        End Try
    End Sub

    ''' <summary>
    ''' Apply has no read-only check and never closes the form; after saving, RefreshAfterApply
    ''' rebinds the window to the saved object.
    ''' </summary>
    Sub DoPropertiesApply()
        Try
            If CreateFailed() Then
                Exit Sub
            End If
            SaveRows()
            RefreshAfterApply()
        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        Finally
            Dim finisher As New Finish
            finisher.DoFinish()
        End Try
    End Sub

    Private Sub SaveRows()
        ' The text of myDataGridView1 is passed as the object's name alongside both grids.
        ownerForm.FormRemoteSam.SetRows(ownerForm.myDataGridView1, ownerForm.myDataGridView2, ownerForm.myDataGridView1.Text)
    End Sub

    Private Sub RefreshAfterApply()
        ' FormType is replaced before BuildRefresh, so the rebuilt window uses the type built from
        ' Text074 instead of the one it was opened with.
        ownerForm.FormType = New BuildType(AppGlobals.PrimaryStrings.Text074)

        ownerForm.InheritedItem.Text = ownerForm.myDataGridView1.Text

        ' The path joins the computer, the path separator and the new name: computer HOST and name
        ' user1 give HOST, then the separator, then user1.
        ownerForm.InheritedItem.AdsPath = ownerForm.InheritedItem.Checker.Computer & AppGlobals.Separators.PathSeparator & ownerForm.myDataGridView1.Text

        ' Cache3 is emptied first, so it holds only this item when BuildRefresh runs.
        AppGlobals.ListCaches.Cache3.Clear()
        AppGlobals.ListCaches.Cache3.Add(ownerForm.InheritedItem)

        ownerForm.BuildRefresh()
    End Sub

    ''' <summary>
    ''' Returns False while myButton3 is enabled, so OK carries on; a disabled button closes the
    ''' window and stops the save.
    ''' </summary>
    Private Function CloseIfReadOnly() As Boolean
        If ownerForm.myButton3.Enabled = False Then
            ownerForm.Close()
            Return True
        End If
    End Function

    Private Function CanOpen() As Boolean
        If ownerForm.InheritedItem.IsDoNotOpen Then
            Exit Function
        End If

        Return True
    End Function

    ''' <summary>
    ''' Connect is attempted only when the asking form scans locally; any other scan type counts as
    ''' connected, and a failed Connect returns True to stop the load.
    ''' </summary>
    Private Function ConnectionFailed() As Boolean
        If ownerForm.AskingForm.FormType.IsScanLocal Then
            If ownerForm.InheritedItem.Checker.Connect = True Then
                Exit Function
            End If

            Return True
        End If
    End Function

    ''' <summary>
    ''' Reports a down host only for items loaded from XML under the file system ACL form type; it
    ''' then shows the checker's message and returns True so the load stops.
    ''' </summary>
    Private Function HostIsDown() As Boolean
        If ownerForm.AskingForm.FormType.TypeIsLoadGetFsAclsAndLoadAclFileSystem = False Then
            Exit Function
        End If

        If ownerForm.AskingForm.InheritedItem.IsLoadedFromXml = False Then
            Exit Function
        End If

        If ownerForm.AskingForm.InheritedItem.Checker.IsUp Then
            Exit Function
        End If

        Dim asker As New MessageAsker(ownerForm)

        asker.AskMessageBox(ownerForm.AskingForm.InheritedItem.Checker.Message, AppGlobals.InterfaceStrings2.strFrInterfaceInformation)

        Return True
    End Function

    ''' <summary>
    ''' Uses the same conditions as HostIsDown, but checks the item's SID through FormRemoteSam,
    ''' which must already exist; a missing SID shows a message naming the item, SID and computer
    ''' and stops the load.
    ''' </summary>
    Private Function ObjectIsMissing() As Boolean
        If ownerForm.AskingForm.FormType.TypeIsLoadGetFsAclsAndLoadAclFileSystem = False Then
            Exit Function
        End If

        If ownerForm.AskingForm.InheritedItem.IsLoadedFromXml = False Then
            Exit Function
        End If

        If ownerForm.FormRemoteSam.CheckExists(ownerForm.InheritedItem.SID) Then
            Exit Function
        End If

        Dim asker As New MessageAsker(ownerForm)

        asker.AskMessageBox(AppGlobals.InterfaceStrings.strFrInterfaceObjectwithnameandSIDdoesnolongerexiston(ownerForm.InheritedItem.Text, ownerForm.InheritedItem.SID, ownerForm.AskingForm.InheritedItem.Checker.Computer), AppGlobals.InterfaceStrings2.strFrInterfaceInformation)

        Return True
    End Function

    ''' <summary>
    ''' Outside create mode this returns False; in create mode it returns True only when
    ''' CreateFromGrid reports failure.
    ''' </summary>
    Private Function CreateFailed() As Boolean
        If ownerForm.FormType.IsSamCreate = False Then
            Exit Function
        End If

        If ownerForm.FormRemoteSam.CreateFromGrid(ownerForm.myDataGridView1, ownerForm.myDataGridView2) = True Then
            Exit Function
        End If

        Return True
    End Function


End Class
End Namespace

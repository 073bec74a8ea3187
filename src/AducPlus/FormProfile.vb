' Drives a FormSecond window in its profile modes: LoadToForm fills the window's grids, tree view,
' checkboxes, settings tabs and license box from a list of AddProfileProp items, and the Apply and
' OK handlers write the edited state back. Which steps run depends on the form type flags for
' create, properties and convert, and most loaders skip their work in create mode. Each
' AddProfileProp carries Value as loaded and NewValue as edited. Loading sets NewValue equal to
' Value, saving copies control states into NewValue, and the profile attribute is rebuilt from the
' NewValues. Saving runs the validation chain in CanContinueOnRoot first, then DoRoot, then
' FinishShared, which switches the form type back to plain Profile.
Namespace AducPlus
Public Class FormProfile
    ''' <summary>
    ''' Owning window; every loader and saver reads and writes its controls and its FormType flags
    ''' directly.
    ''' </summary>
    Public Form As FormSecond
    ''' <summary>
    ''' False while LoadToForm runs, so AskProhibitChange ignores checkbox changes made by the
    ''' loaders; it stays False if a loader throws, because the catch block does not set it.
    ''' </summary>
    Public IsLoaded As Boolean
    ''' <summary>
    ''' Filled by DoProfileData; the checkbox, tree view, settings and license steps match entries
    ''' by PropName, and ProfileString serialises every entry.
    ''' </summary>
    Public arrProfileData As ArrayList

    Public arrOldMembers As ArrayList
    ''' <summary>
    ''' Built by LoadCheckBoxes during LoadToForm; GetCheckBoxes, CheckAllBoxes and ClearAllBoxes
    ''' iterate it, so they rely on LoadToForm having run first.
    ''' </summary>
    Public arrCheckBoxes As ArrayList

    Public Sub New(ByVal sForm As FormSecond)
        Form = sForm
    End Sub

    Public Sub LoadToForm()
        Try
            ' Order matters: arrProfileData must exist before the tree view, settings, checkbox
            ' and license steps read it, and arrCheckBoxes is built just before its data is
            ' loaded. An exception is reported and ends loading at that step.
            SetLoadToForm(False)
            DoButtons()
            DoStandaloneTab()
            LoadManagedObjects()
            DoProfileData()
            DoListViews()
            LoadTreeViews()
            LoadExchange()
            LoadSecurity()
            LoadSettings()
            LoadCheckBoxes()
            LoadCheckBoxesData()
            LoadLicense()
            LoadManagerCanUpdate()
            SetLoadToForm(True)
            Exit Sub
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Private Sub SetLoadToForm(ByVal bBool As Boolean)
        IsLoaded = bBool
    End Sub

    Private Sub DoButtons()
        ' myCheckBox20 is disabled only in create mode, which also keeps CheckAllBoxes and
        ' ClearAllBoxes from changing it there.
        If Form.FormType.TypeIsProfileAndCreate Then
            Form.myCheckBox20.Enabled = False
        End If

        If Form.FormType.TypeIsProfileAndCreate = False Then
            Form.myCheckBox20.Enabled = True
        End If
    End Sub

    Private Sub DoStandaloneTab()
        ' DoListViews never fills the second grid in create mode, so the grid and its label are
        ' hidden in that mode.
        If Form.FormType.TypeIsProfileAndCreate = False Then
            Exit Sub
        End If

        Form.myLabel12.Visible = False
        Form.myDataGridView2.Visible = False
    End Sub

    Private Sub LoadManagedObjects()
        If Form.FormType.TypeIsProfileAndCreate Then
            Exit Sub
        End If

        ' Reads the inherited item's members attribute as a list before any edits are made.
        Dim myOldEntry As New ADEntry(Form.InheritedItem)
        Me.arrOldMembers = myOldEntry.RetAttrToArray(Localization.LocalizedStrings.strFrAdMembers, True)

    End Sub

    Private Sub DoProfileData()
        ' Each source is guarded by its own form type flag; if more than one flag is set, the
        ' later call overwrites arrProfileData. If none is set, arrProfileData stays Nothing and
        ' GetProperties throws, which LoadToForm's catch reports.
        GetProfileFromGroup()
        GetProfileFromProperty()
        GetProfileFromSettings()
        GetProperties()
    End Sub

    Private Sub GetProfileFromGroup()
        If Not Form.FormType.TypeIsProfileAndProps Then
            Exit Sub
        End If

        ' For an existing group, the profile properties come from the group object found by its
        ' distinguished name.
        Dim g As New AddGroup(Form.InheritedItem.DistinguishedName, Nothing)
        Me.arrProfileData = g.ArrProfileProps
    End Sub

    Private Sub GetProfileFromProperty()
        If Not Form.FormType.TypeIsProfileAndCreate Then
            Exit Sub
        End If

        ' Create mode, like convert mode below, starts from a fresh AddProfileProps list rather
        ' than from data stored on the object.
        Dim myProfProps As New AddProfileProps
        Me.arrProfileData = myProfProps.ArrProps
    End Sub

    Private Sub GetProfileFromSettings()
        If Not Form.FormType.TypeIsProfileAndConvert Then
            Exit Sub
        End If

        Dim myProfProps As New AddProfileProps
        Me.arrProfileData = myProfProps.ArrProps
    End Sub

    Private Sub GetProperties()
        ' Copying Value into NewValue makes every entry start unchanged, so IsChanged stays False
        ' until a control writes a different NewValue.
        For Each prop As AddProfileProp In Me.arrProfileData
            prop.NewValue = prop.Value
        Next
    End Sub

    Private Sub DoListViews()
        'Disable the checkbox of grid1's manager row
        '------------------------------------------------------------------------
        Form.myDataGridView1.DisableRowCheckbox(Localization.LocalizedStrings.strFrManagerCanUpdate)


        'Populate grid1 and grid2
        '------------------------------------------------------------------------
        If Form.FormType.TypeIsProfileAndCreate Then
            Exit Sub
        End If

        'Grid1 lists the writable attributes
        Dim oAd2 As New ADDataGrid(Form.InheritedItem, Form.myDataGridView1)
        ' Attribute lists are chosen by the inherited item's object category; grid1's rows are the
        ' ones SetMain later hands to ADChange.
        oAd2.FillGridView(Arrs.ArrAdAttsWrite(Form.InheritedItem.ObjCategory))


        'Grid2 lists the readable attributes
        Dim ad As New ADDataGrid(Form.InheritedItem, Form.myDataGridView2)
        ' SetStandalone later updates grid2's Text, CachedValue and AdsPath, but not these rows.
        ad.FillGridView(Arrs.ArrAdAttsRead(Form.InheritedItem.ObjCategory))

    End Sub

    Private Sub LoadTreeViews()
        ' Runs in every mode, so the tree view receives arrProfileData from whichever of the three
        ' sources filled it.
        Dim ltl As New LoadProfileTristateTreeview(Form.myTriStateTreeView1, arrProfileData)
        ltl.Load()
    End Sub


    Private Sub LoadExchange()
        If Form.FormType.TypeIsProfileAndCreate Then
            Exit Sub
        End If

        ' The Exchange and security tabs are filled by the window itself, and only for an existing
        ' object.
        Form.SetExchange()
    End Sub

    Private Sub LoadSecurity()
        If Form.FormType.TypeIsProfileAndCreate Then
            Exit Sub
        End If

        Form.SetSecurity()
    End Sub

    Private Sub LoadSettings()
        ' A new FormSettings is created on each load and kept on the window. The ExitOn checks,
        ' SetSettings and LoadDefaults all go through it, so they need LoadToForm to have run
        ' first.
        Form.FormSettings = New FormSettings(Form)
        Form.FormSettings.LoadToForm(arrProfileData)

    End Sub

    'The general checkboxes will be added to this array 
    Private Sub LoadCheckBoxes()
        ' Only these five checkboxes take part in matching by control Name against PropName and in
        ' the check-all and clear-all actions.
        arrCheckBoxes = New ArrayList()
        arrCheckBoxes.Add(Form.myCheckBox8)
        arrCheckBoxes.Add(Form.myCheckBox12)
        arrCheckBoxes.Add(Form.myCheckBox13)
        arrCheckBoxes.Add(Form.myCheckBox17)
        arrCheckBoxes.Add(Form.myCheckBox20)
    End Sub

    Private Sub LoadCheckBoxesData()
        Try
            ' For each checkbox, the first property whose PropName equals the control's Name sets
            ' its state, with CBool turning a stored string such as True into a Boolean. GoTo
            ' Continu leaves the inner loop after that match, and a checkbox with no match keeps
            ' its current state.
            For Each chk As myCheckBox In arrCheckBoxes
                For Each oProfileProp As AddProfileProp In arrProfileData
                    If chk.Name = oProfileProp.PropName Then
                        chk.Checked = CBool(oProfileProp.Value)
                        GoTo Continu
                    End If
                Next
Continu:
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Private Sub LoadLicense()
        LoadLicense1()
        LoadLicense2()
    End Sub

    Private Sub LoadLicense1()
        If Not (Form.FormType.TypeIsProfileAndCreate) Then
            Exit Sub
        End If

        ' In create mode the license box is prefilled from the current user's profile group
        ' setting; it is left unchanged when the user has no profile group.
        If AppGlobals.Helpers.AppHelper.AppUser.ProfileGroup Is Nothing Then
            Exit Sub
        End If

        Form.myTextbox5.Text = AppGlobals.Helpers.AppHelper.AppUser.ProfileGroup.SettingLicense
    End Sub

    Private Sub LoadLicense2()
        Try
            If Form.FormType.TypeIsProfileAndCreate Then
                Exit Sub
            End If

            ' Outside create mode, the license comes from the first property named by
            ' PropertyNames.License; if no such property exists, the box keeps its text.
            For Each oProfileProp As AddProfileProp In arrProfileData
                If oProfileProp.PropName = AppGlobals.PropertyNames.License Then
                    Form.myTextbox5.Text = oProfileProp.Value
                    GoTo Continu
                End If
            Next
Continu:

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Private Sub LoadManagerCanUpdate()
        If Form.FormType.TypeIsProfileAndCreate Then
            Exit Sub
        End If

        ' When the existing object's managed-by attribute is empty, the manager row's checkbox is
        ' disabled again, this time after DoListViews has filled the grids.
        Dim myOldEntry As New ADEntry(Form.InheritedItem.AdsPath)
        If myOldEntry.RetAttrToString(Localization.LocalizedStrings.strFrManagedBy) = String.Empty Then
            Form.myDataGridView1.DisableRowCheckbox(Localization.LocalizedStrings.strFrManagerCanUpdate)
        End If

    End Sub

    ''' <summary>
    ''' Returns True only when the user answers yes to AskProfile. The early exits and a caught
    ''' exception all leave the default result of False, so the question is asked only in convert
    ''' mode with a non-empty profile data attribute.
    ''' </summary>
    Public Function AttributeIsFilled() As Boolean
        Try
            If Not Form.FormType.TypeIsProfileAndConvert Then
                Exit Function
            End If

            Dim myOAd As New ADEntry(Form.InheritedItem.AdsPath)
            Dim strProfileData As String = myOAd.RetAttrToString(Localization.LocalizedStrings.strFrProfileData)

            If strProfileData = String.Empty Then
                Exit Function
            End If

            Dim myAsk As New MessageAsker(Form)
            Return myAsk.AskProfile(strProfileData)
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Function


    Public Sub LoadDefaults(ByVal strButtonName As String)
        ' Passes the button name through to the FormSettings instance created by LoadSettings.
        Form.FormSettings.LoadDefaults(strButtonName)
    End Sub

    Public Sub LoadAddUsers()
        ' Switches to the group properties area first, then opens a second FormSecond of AddUsers
        ' type with this window as its argument.
        ChangeVisible(Localization.InterfaceStrings2.strFrInterfaceGroupProperties)
        Dim f As New FormSecond(Form)
        f.BuildForm(AppGlobals.FormTypes.AddUsers)
    End Sub


    Public Sub CheckAllBoxes()
        For Each c As myCheckBox In arrCheckBoxes
            ' Disabled checkboxes are skipped; for example, myCheckBox20 in create mode keeps its
            ' state.
            If c.Enabled Then c.Checked = True
        Next
    End Sub

    Public Sub ClearAllBoxes()
        For Each c As myCheckBox In arrCheckBoxes
            If c.Enabled Then c.Checked = False
        Next
    End Sub

    Public Sub ChangeVisible(ByVal strButtonText As String)
        Try
            ' Each recognised button text shows one area and hides the others, and unrecognised
            ' text changes nothing. The function prohibits view is the only one that shows the
            ' labels and the tree view together, with myLabel11 shown only outside the limited
            ' edition.
            If strButtonText = Localization.InterfaceStrings2.strFrInterfaceGroupProperties Then
                Form.myPanel1.Visible = True
                Form.myGroupBox26.Visible = False
                Form.myTabControl1.Visible = False
                Form.myGroupBox20.Visible = False
                Form.myLabel10.Visible = False
                Form.myLabel11.Visible = False
                Form.myTriStateTreeView1.Visible = False
                Exit Sub
            End If

            If strButtonText = Localization.InterfaceStrings2.strFrInterfaceApplicationProperties Then
                Form.myPanel1.Visible = False
                Form.myGroupBox26.Visible = False
                Form.myTabControl1.Visible = True
                Form.myGroupBox20.Visible = False
                Form.myLabel10.Visible = False
                Form.myLabel11.Visible = False
                Form.myTriStateTreeView1.Visible = False
                Exit Sub
            End If

            If strButtonText = Localization.InterfaceStrings2.strFrInterfaceApplicationProhibits Then
                Form.myPanel1.Visible = False
                Form.myGroupBox26.Visible = False
                Form.myTabControl1.Visible = False
                Form.myGroupBox20.Visible = True
                Form.myLabel10.Visible = False
                Form.myLabel11.Visible = False
                Form.myTriStateTreeView1.Visible = False
                Exit Sub
            End If

            If strButtonText = Localization.InterfaceStrings2.strFrInterfaceFunctionProhibits Then
                Form.myPanel1.Visible = False
                Form.myGroupBox26.Visible = False
                Form.myTabControl1.Visible = False
                Form.myGroupBox20.Visible = False
                Form.myLabel10.Visible = True
                If Not AppGlobals.Edition.IsLimited Then Form.myLabel11.Visible = True
                Form.myTriStateTreeView1.Visible = True
                Exit Sub
            End If

            If strButtonText = Localization.InterfaceStrings2.strFrInterfaceEnterLicenseCodes Then
                Form.myPanel1.Visible = False
                Form.myTabControl1.Visible = False
                Form.myGroupBox20.Visible = False
                Form.myGroupBox26.Visible = True
                Form.myLabel10.Visible = False
                Form.myLabel11.Visible = False
                Form.myTriStateTreeView1.Visible = False
                Exit Sub
            End If
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

#Region "Apply/Ok Buttons"

    Public Sub ApplyRoot()
        ' Validation runs first, so a failing check stops the save before anything is written.
        ' ApplyRoot and OkRoot differ only in that OK closes the window afterwards.
        If Not CanContinueOnRoot() Then Exit Sub

        'applies to root alone. No recursion 
        DoRoot()

        ' Runs even when DoRoot reported an error, because DoRoot catches its own exceptions.
        FinishShared()
    End Sub

    Public Sub OkRoot()
        If Not CanContinueOnRoot() Then Exit Sub

        'applies to root alone. No recursion 
        DoRoot()

        FinishShared()
        'Closes this form
        Form.Close()
    End Sub

    Private Sub DoRoot()
        Try
            ' GetProfiles must come before SetProfile, because SetProfile serialises the NewValues
            ' that GetProfiles collects from the controls. An exception at any step is reported
            ' and skips the later steps.
            GetProfiles()
            SetMain()
            SetProfile()
            SetStandalone()
            Exit Sub
        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
            Exit Sub
        Finally
            ' The Finally block calls Finish.DoFinish on every path, including the Exit Sub after
            ' success and after a reported error.
            Dim f As New Finish
            f.DoFinish()
        End Try
    End Sub

    Private Sub GetProfiles()
        ' Copies the checkboxes, tree view, settings tabs and license box into the NewValue of
        ' matching properties; nothing is written to the directory at this stage.
        GetCheckBoxes()
        GetTreeView()
        SetSettings()
        SetLicense()
    End Sub

    Private Sub GetCheckBoxes()
        Try
            For Each chk As myCheckBox In arrCheckBoxes
                For Each oProfileProp As AddProfileProp In arrProfileData
                    If chk.Name = oProfileProp.PropName Then
                        ' Stored as Boolean.ToString, that is True or False, the same strings
                        ' CBool reads back in LoadCheckBoxesData.
                        oProfileProp.NewValue = chk.Checked.ToString
                        GoTo Continu
                    End If
                Next
Continu:
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try

    End Sub

    Private Sub GetTreeView()
        Try
            For Each myTopNode As myTreeNode In Form.myTriStateTreeView1.Nodes
                ' Only children of the top node whose ProhibitData name is the profile label map
                ' to profile properties; other branches are ignored.
                If myTopNode.ProhibitData.Name = AppGlobals.Labels.strADSIPropsProfile Then
                    For Each myTreeNodeChild As myTreeNode In myTopNode.Nodes
                        For Each oProfileProp As AddProfileProp In arrProfileData
                            If oProfileProp.PropName = myTreeNodeChild.ProhibitData.Name Then
                                ' A prohibited child always stores True. Otherwise only a fully
                                ' Checked node stores True, and any other state, including
                                ' indeterminate, stores False. Each GoTo Continu moves on to the
                                ' next child after the first matching property.
                                If myTreeNodeChild.ProhibitData.IsProhibited Then
                                    oProfileProp.NewValue = Boolean.TrueString
                                    GoTo Continu
                                End If
                                If Form.myTriStateTreeView1.GetNodeState(myTreeNodeChild) = myTriStateTreeView.CheckBoxState.Checked Then
                                    oProfileProp.NewValue = Boolean.TrueString
                                    GoTo Continu
                                End If
                                oProfileProp.NewValue = Boolean.FalseString
                                GoTo Continu
                            End If
                        Next
Continu:
                    Next
                End If
            Next

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Private Sub SetSettings()
        Form.FormSettings.CatchFromTabControl()
    End Sub

    Private Sub SetLicense()
        Try
            For Each oProfileProp As AddProfileProp In arrProfileData
                If oProfileProp.PropName = AppGlobals.PropertyNames.License Then
                    ' ExitOnMultipleLicenses has already deduplicated and rejoined this text
                    ' during validation, so the normalised text is what gets stored.
                    oProfileProp.NewValue = Form.myTextbox5.Text
                    GoTo Continu
                End If
            Next
Continu:

        Catch ex As Exception
            Dim er As New ErrControl(ex)
            er.FormErCon()
        End Try
    End Sub

    Private Sub SetMain()
        Dim myADChange As New ADChange(Form.myDataGridView1, True, False)
        myADChange.ChangeGrid(Form.myDataGridView1)
    End Sub

    Private Sub SetProfile()
        ' The profile attribute is rewritten when any NewValue differs from its Value, and always
        ' in create and convert mode.
        If Not (IsChanged Or Form.FormType.TypeIsProfileAndCreate Or Form.FormType.TypeIsProfileAndConvert) Then
            Exit Sub
        End If

        Dim myADChange2 As New ADChange(Form.InheritedItem, True)
        ' The whole list is written as the single string built by ProfileString.
        myADChange2.Change(New AddProp(Localization.LocalizedStrings.strFrProfileData), ProfileString)
    End Sub

    Private Sub SetStandalone()
        ' Points grid2 at the inherited item by copying the item's text and ADsPath.
        Form.myDataGridView2.Text = Form.InheritedItem.Text
        Form.myDataGridView2.CachedValue = Form.InheritedItem.Text
        Form.myDataGridView2.AdsPath = Form.InheritedItem.AdsPath

    End Sub

    Private Sub FinishShared()
        ' After the first save the form is treated as plain Profile. A later Apply in the same
        ' window therefore no longer runs ExitOnDirectoryCreate or the create and convert branch
        ' of SetProfile.
        ResetFormType()
        FinishApplicationList()
    End Sub

    Private Sub ResetFormType()
        Form.FormType = New BuildType(AppGlobals.FormTypes.Profile)
    End Sub

    Private Sub FinishApplicationList()
        AppGlobals.Helpers.AppHelper.ResetAll()
    End Sub

    Public Sub AskProhibitChange(ByVal sCheckBox As myCheckBox)
        ' The question is asked only after loading, outside create mode, when a checkbox is turned
        ' on, and when the edited item's name matches the current user's own profile group name,
        ' compared case-insensitively in the current culture.
        If Not IsLoaded Then Exit Sub
        If Form.FormType.TypeIsProfileAndCreate Then Exit Sub
        If Not sCheckBox.Checked Then Exit Sub
        If AppGlobals.Helpers.AppHelper.AppUser.ProfileGroup Is Nothing Then Exit Sub
        If Form.InheritedItem.Text.ToLower(System.Globalization.CultureInfo.CurrentCulture) <> AppGlobals.Helpers.AppHelper.AppUser.ProfileGroup.AdName.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Exit Sub

        Dim myAsk As New MessageAsker(Form)
        ' If AskProhibitChange returns False, the checkbox is turned back off.
        If myAsk.AskProhibitChange Then Exit Sub
        sCheckBox.Checked = False
    End Sub

#End Region

#Region "Properties"

    Private _IsChanged As Boolean
    ''' <summary>
    ''' The getter recomputes from arrProfileData on every read, comparing the ToString forms of
    ''' NewValue and Value and stopping at the first difference. A value stored through the setter
    ''' is overwritten on the next read.
    ''' </summary>
    Private Property IsChanged() As Boolean
        Get
            _IsChanged = False
            For Each oProfileProp As AddProfileProp In arrProfileData
                If oProfileProp.NewValue.ToString <> oProfileProp.Value.ToString Then
                    _IsChanged = True
                    Exit For
                End If
            Next
            Return _IsChanged
        End Get
        Set(ByVal Value As Boolean)
            _IsChanged = Value
        End Set
    End Property


    Private _strProfileString As String
    ''' <summary>
    ''' For each entry, concatenates the name, the key-value separator, NewValue and the property
    ''' separator, so the result ends with a separator. For example, entries A=True and B=False give
    ''' A, sep, True, sep2, B, sep, False, sep2. An empty list yields an empty string.
    ''' </summary>
    Private Property ProfileString() As String
        Get
            _strProfileString = String.Empty
            For Each oProfileProp As AddProfileProp In arrProfileData
                _strProfileString &= oProfileProp.PropName & AppGlobals.Labels.ProfileKeyValueSeparator & oProfileProp.NewValue.ToString & AppGlobals.Labels.PropertySeparator
            Next
            Return _strProfileString
        End Get
        Set(ByVal Value As String)
            _strProfileString = Value
        End Set
    End Property

#End Region

#Region "Is-Checks"


    ''' <summary>
    ''' Runs the checks in order and returns False at the first one that reports a problem,
    ''' otherwise True. ExitOnDirectoryCreate is last because in create mode it creates the
    ''' directory object, so creation happens only after every other check has passed.
    ''' </summary>
    Private Function CanContinueOnRoot() As Boolean
        If ExitOnPorts() Then
            Exit Function
        End If

        If ExitOnPortsIsNotInteger() Then
            Exit Function
        End If

        If ExitOnNoSmtpHost() Then
            Exit Function
        End If

        If ExitOnUncPath() Then
            Exit Function
        End If

        If ExitOnMultipleLicenses() Then
            Exit Function
        End If

        If ExitOnDelimiters() Then
            Exit Function
        End If

        If ExitOnEntryPointConnect() Then
            Exit Function
        End If

        If ExitOnEventComputer() Then
            Exit Function
        End If

        If ExitOnLogFileCreate() Then
            Exit Function
        End If

        If ExitOnLogFileSetSize() Then
            Exit Function
        End If

        If ExitOnDirectoryCreate() Then
            Exit Function
        End If

        Return True
    End Function


    Public Function ExitOnPorts() As Boolean
        Return Form.FormSettings.ExitOnPorts()
    End Function

    Public Function ExitOnPortsIsNotInteger() As Boolean
        Return Form.FormSettings.ExitOnPortsIsNotInteger()
    End Function

    Public Function ExitOnNoSmtpHost() As Boolean
        Return Form.FormSettings.ExitOnNoSmtpHost()
    End Function

    Public Function ExitOnUncPath() As Boolean
        Return Form.FormSettings.ExitOnUncPath()
    End Function

    Private Function ExitOnDelimiters() As Boolean
        Return Form.FormSettings.ExitOnDelimiters()
    End Function

    Private Function ExitOnEntryPointConnect() As Boolean
        Return Form.FormSettings.ExitOnEntryPointConnect()
    End Function

    Private Function ExitOnEventComputer() As Boolean
        Return Form.FormSettings.ExitOnEventComputer()
    End Function

    Private Function ExitOnLogFileCreate() As Boolean
        Return Form.FormSettings.ExitOnLogFileCreate()
    End Function

    Private Function ExitOnLogFileSetSize() As Boolean
        Return Form.FormSettings.ExitOnLogFileSetSize()
    End Function

    Private Function ExitOnMultipleLicenses() As Boolean
        ' An empty box passes. Otherwise the entries are split on the license separator,
        ' duplicates are dropped, and the box is rewritten with the deduplicated list, even if
        ' validation then fails.
        If Form.myTextbox5.Text = String.Empty Then
            Exit Function
        End If

        Dim myArray As ArrayList = arrGetLicenseArraylist(Split(Form.myTextbox5.Text, AppGlobals.Labels.LicenseSeparator))
        Form.myTextbox5.Text = strGetMultipleLicenses(myArray)

        ' Returns False when every entry is valid. If any entry is invalid, one of the two
        ' messages is shown, chosen by entry count, and True stops the save. For example, a single
        ' bad code gets the single-license message, while two codes with one bad get the other
        ' message.
        If HasNoContentWithinArrayList(myArray) Then
            Exit Function
        End If

        ExitIfLicenseIsInvalid(myArray)
        ExitIfLicenseOneOfTheLicensesIsInvalid(myArray)

        Return True
    End Function

    Private Function arrGetLicenseArraylist(ByVal a() As String) As ArrayList
        Dim e2 As New ArrayList

        For Each myString As String In a
            ' ArrayList.Contains uses string equality, so duplicates are dropped case-sensitively
            ' and each first occurrence keeps its position.
            If Not e2.Contains(myString) Then
                e2.Add(myString)
            End If
        Next

        Return e2
    End Function

    Private Function strGetMultipleLicenses(ByVal a As ArrayList) As String
        Dim str As String = String.Empty
        For Each myString As String In a
            ' Each entry is prefixed with the separator, and Replace then removes only the first
            ' occurrence, which is the leading one. For example, entries X and Y give sep X sep Y,
            ' which becomes X sep Y.
            str &= AppGlobals.Labels.LicenseSeparator & myString
        Next
        str = Replace(str, AppGlobals.Labels.LicenseSeparator, String.Empty, 1, 1)
        Return str
    End Function

    Private Function HasNoContentWithinArrayList(ByVal a As ArrayList) As Boolean
        ' Returns True only when every entry passes IsValidLicense. An empty entry, as produced by
        ' two adjacent separators, counts as invalid.
        For Each myString As String In a
            If Not IsValidLicense(myString) Then
                Exit Function
            End If
        Next
        Return True
    End Function

    Private Function IsValidLicense(ByVal a As String) As Boolean
        If a = String.Empty Then Exit Function
        ' A license counts as valid when Compare, given the code and the inherited item's domain,
        ' returns a non-Nothing result from DoAll.
        Dim myLicense As New Compare(a, Form.InheritedItem.AddDomain)
        If myLicense.DoAll() Is Nothing Then Exit Function
        Return True
    End Function

    Private Sub ExitIfLicenseIsInvalid(ByVal a As ArrayList)
        ' Split always yields at least one entry, so Count is 1 for this message and above 1 for
        ' the message in ExitIfLicenseOneOfTheLicensesIsInvalid.
        If a.Count > 1 Then Exit Sub
        Dim myAsk As New MessageAsker(Form)
        myAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceThelicenseyouenteredisnotvalid, Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    Private Sub ExitIfLicenseOneOfTheLicensesIsInvalid(ByVal a As ArrayList)
        If a.Count = 1 Then Exit Sub
        Dim myAsk As New MessageAsker(Form)
        myAsk.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceOneofthelicensesyouenteredisnotvalid, Localization.InterfaceStrings2.strFrInterfaceInformation)
    End Sub

    Private Function ExitOnDirectoryCreate() As Boolean
        ' Outside create mode this check always passes. In create mode it creates the object from
        ' grid1 and stops the save only when CreateFromGrid returns False.
        If Not Form.FormType.TypeIsProfileAndCreate Then Exit Function
        Dim myADCreate As New ADCreate(Form.myDataGridView1, Form.InheritedItem.AdsPath)
        If myADCreate.CreateFromGrid Then Exit Function
        Return True
    End Function

#End Region


End Class
End Namespace

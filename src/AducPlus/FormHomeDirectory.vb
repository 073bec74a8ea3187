' Drives a dialog that edits either a user's home directory (with its drive letter) or a profile
' path. It fills the dialog's controls from the calling form's grid and from an AddDirData record
' kept on the caller, reacts to control changes, and writes the result back. LoadToForm must run
' first, since it chooses myInfo.DirData, which every reaction and apply step reads. Apply copies
' the controls into DirData. It then either only updates the caller's grid or, in properties mode,
' creates the directory and writes the attributes to the directory entry. A background scan over
' directory objects under Root gathers their existing paths as suggestions for the first combo box
' and counts repeats.
Imports System.Globalization
Imports Localization

Namespace AducPlus
''' <summary>
''' Controller for a FormSecond dialog, with all its state in myInfo. Each public reaction handler
''' first checks the sender's Name, so one handler can be wired to several controls.
''' </summary>
Public Class FormHomeDirectory
#Region "variables"
    ''' <summary>
    ''' Replaced in the constructor; every property getter of Info reads Form, so an Info built
    ''' without a form cannot be read.
    ''' </summary>
    Public myInfo As New Info
    Public Sub New(ByVal sForm As FormSecond)
        myInfo = New Info(sForm)
    End Sub
#End Region
#Region "LoadToForm"
    ''' <summary>
    ''' Bundles the dialog, its caller's grid and the values read at load time. Being a Structure
    ''' held in a field, it is updated through Me.myInfo directly; copying it into a local variable
    ''' would change only the copy.
    ''' </summary>
    Public Structure Info
        Sub New(ByVal sForm As FormSecond)
            Form = sForm
            GridView = sForm.AskingForm.myDataGridView1
        End Sub
        Private myRoot As String
        ''' <summary>
        ''' Recomputed on every read, so a value set here is overwritten on the next Get. In
        ''' properties mode the search root is the parent container of the edited object, otherwise
        ''' the edited object's own path; Nothing becomes an empty string.
        ''' </summary>
        Property Root() As String
            Get
                If Form.AskingForm.FormType.TypeIsPropertiesAdAndProps Then
                    myRoot = New ADEntry(Form.InheritedItem.AdsPath).RetConn.Parent.Path
                Else
                    myRoot = Form.InheritedItem.AdsPath
                End If
                If myRoot Is Nothing Then myRoot = String.Empty
                Return myRoot
            End Get
            Set(ByVal value As String)
                myRoot = value
            End Set
        End Property
        Public Form As FormSecond
        Public GridView As myDataGridView
        Private myIdentifier As String
        ''' <summary>
        ''' Recomputed on every read from the form type: the localized home directory name for the
        ''' home variant, otherwise the profile path name. It is used both as the grid row key and
        ''' as the attribute name written on apply.
        ''' </summary>
        Property Identifier() As String
            Get
                If Form.FormType.TypeIsFolderAndHomeDirectory Then
                    myIdentifier = LocalizedStrings.strFrHomeDirectory
                Else
                    myIdentifier = LocalizedStrings.strFrProfilepath
                End If
                If myIdentifier Is Nothing Then myIdentifier = String.Empty
                Return myIdentifier
            End Get
            Set(ByVal value As String)
                myIdentifier = value
            End Set
        End Property
        Private myIsHome As Boolean
        ''' <summary>
        ''' The getter can switch the flag on from the form type but never clears it, so once true
        ''' it stays true for this Info.
        ''' </summary>
        Property IsHome() As Boolean
            Get
                If Form.FormType.TypeIsFolderAndHomeDirectory Then myIsHome = True
                Return myIsHome
            End Get
            Set(ByVal value As Boolean)
                myIsHome = value
            End Set
        End Property
        Private myIsProfile As Boolean
        ''' <summary>
        ''' Same one-way behaviour as IsHome, driven by the profile path form type.
        ''' </summary>
        Property IsProfile() As Boolean
            Get
                If Form.FormType.TypeIsFolderAndProfilePath Then myIsProfile = True
                Return myIsProfile
            End Get
            Set(ByVal value As Boolean)
                myIsProfile = value
            End Set
        End Property
        ''' <summary>
        ''' Path shown in the grid when the dialog loaded; it becomes DirData.OldDirPath, which is
        ''' compared case-insensitively with the text box to tell whether the path changed.
        ''' </summary>
        Public OldHomeProfPath As String
        Public HomeDrive As String
        ''' <summary>
        ''' Objects found by the background scan; progress figures divide an item's position by this
        ''' count.
        ''' </summary>
        Public arrItems As ArrayList
        ''' <summary>
        ''' Either the caller's HomeDirData or its ProfileDirData, chosen during LoadToForm.
        ''' </summary>
        Public DirData As AddDirData
    End Structure
    ''' <summary>
    ''' Runs in LoadToForm's Finally, after SetEnabledControls may have re-enabled buttons 1 and 3.
    ''' Restricted objects therefore keep buttons 1, 3 and 4 disabled, even when loading failed.
    ''' </summary>
    Private Sub LoadToFormIsRestricted()
        Dim arest As AppIsRestricted = New AppIsRestricted(Me.myInfo.Form.InheritedItem.AdsPath)
        If arest.GetIsRestricted Then
            Me.myInfo.Form.myButton1.Enabled = False
            Me.myInfo.Form.myButton3.Enabled = False
            Me.myInfo.Form.myButton4.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Order matters. The DirData records are created or refreshed and myInfo.DirData is chosen
    ''' before any step reads it. The path list is bound to combo box 1 before an entry is selected
    ''' in it, and the property list is bound to combo box 2 before LoadToFormShowDataText1 selects
    ''' in it. Any exception stops the chain and is shown through ErrControl.
    ''' </summary>
    Public Sub LoadToForm()
        Try
            LoadToFormStringValues()
            LoadToFormCreateNewDirData()
            LoadToFormCreateNewDirData4FormSelected()
            LoadToFormShowDataForm()
            LoadToFormShowDataADAndProps()
            LoadToFormCreateTrueDirData()
            LoadToFormShowDataDirData()
            LoadPaths()
            LoadToFormShowDataCombo1()
            LoadToFormShowDataShowDataCombo1()
            LoadToFormShowDataCombo2()
            LoadToFormShowDataText1()
            LoadToFormShowDataText2()
            LoadToFormShowHomeDrive()
            LoadToFormShowDataCheckboxes()
            LoadToFormShowDataCombo3()
            LoadToFormShowDataShareName()
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        Finally
            LoadToFormIsRestricted()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the old path using Identifier as the grid row key, and reads the home drive row for
    ''' both variants.
    ''' </summary>
    Private Sub LoadToFormStringValues()
        Me.myInfo.OldHomeProfPath = Me.myInfo.GridView.GetValue(Me.myInfo.Identifier)
        Me.myInfo.HomeDrive = Me.myInfo.GridView.GetValue(LocalizedStrings.strFrHomeDrive)
    End Sub
    ''' <summary>
    ''' Creates the caller's home record only once; later loads reuse it, so choices from an earlier
    ''' opening of the dialog persist.
    ''' </summary>
    Private Sub LoadToFormCreateNewDirData()
        If Not Me.myInfo.IsHome Then Exit Sub
        If Me.myInfo.Form.AskingForm.HomeDirData IsNot Nothing Then Exit Sub
        Me.myInfo.Form.AskingForm.HomeDirData = New AddDirData(Me.myInfo.Identifier, _
                                                               Me.myInfo.OldHomeProfPath, _
                                                               Me.myInfo.HomeDrive, _
                                                               Me.myInfo.Form.InheritedItem.AddDomain, _
                                                               True)
    End Sub
    ''' <summary>
    ''' Profile counterpart of LoadToFormCreateNewDirData, storing into ProfileDirData.
    ''' </summary>
    Private Sub LoadToFormCreateNewDirData4FormSelected()
        If Not Me.myInfo.IsProfile Then Exit Sub
        If Me.myInfo.Form.AskingForm.ProfileDirData IsNot Nothing Then Exit Sub
        Me.myInfo.Form.AskingForm.ProfileDirData = New AddDirData(Me.myInfo.Identifier, _
                                      Me.myInfo.OldHomeProfPath, _
                                      Me.myInfo.HomeDrive, _
                                      Me.myInfo.Form.InheritedItem.AddDomain, True)
    End Sub
    ''' <summary>
    ''' In properties mode the home record is replaced by what HomeDirData returns when given the
    ''' old path and the drive.
    ''' </summary>
    Private Sub LoadToFormShowDataForm()
        If Not Me.myInfo.IsHome Then Exit Sub
        If Not Me.myInfo.Form.AskingForm.FormType.TypeIsPropertiesAdAndProps Then Exit Sub
        Me.myInfo.Form.AskingForm.HomeDirData = Me.myInfo.Form.AskingForm.HomeDirData(Me.myInfo.OldHomeProfPath, _
                                                                                      Me.myInfo.HomeDrive)
    End Sub
    Private Sub LoadToFormShowDataADAndProps()
        If Not Me.myInfo.IsProfile Then Exit Sub
        If Not Me.myInfo.Form.AskingForm.FormType.TypeIsPropertiesAdAndProps Then Exit Sub
        Me.myInfo.Form.AskingForm.ProfileDirData = Me.myInfo.Form.AskingForm.ProfileDirData(Me.myInfo.OldHomeProfPath, _
                                                                                            Me.myInfo.HomeDrive)
    End Sub
    ''' <summary>
    ''' Refreshes the home record from the values just read and resets DirExistsHasBeenAsked, then
    ''' makes the record the working DirData.
    ''' </summary>
    Private Sub LoadToFormCreateTrueDirData()
        If Not Me.myInfo.IsHome Then Exit Sub
        Me.myInfo.Form.AskingForm.HomeDirData.OldDirPath = Me.myInfo.OldHomeProfPath
        Me.myInfo.Form.AskingForm.HomeDirData.DirExistsHasBeenAsked = False
        Me.myInfo.Form.AskingForm.HomeDirData.HomeDrive = Me.myInfo.HomeDrive
        Me.myInfo.DirData = Me.myInfo.Form.AskingForm.HomeDirData
    End Sub
    ''' <summary>
    ''' Profile counterpart; when neither IsHome nor IsProfile is true, DirData is left as it was.
    ''' </summary>
    Private Sub LoadToFormShowDataDirData()
        If Not Me.myInfo.IsProfile Then Exit Sub
        Me.myInfo.Form.AskingForm.ProfileDirData.OldDirPath = Me.myInfo.OldHomeProfPath
        Me.myInfo.Form.AskingForm.ProfileDirData.DirExistsHasBeenAsked = False
        Me.myInfo.Form.AskingForm.ProfileDirData.HomeDrive = Me.myInfo.HomeDrive
        Me.myInfo.DirData = Me.myInfo.Form.AskingForm.ProfileDirData
    End Sub
    ''' <summary>
    ''' Sorts and binds the suggestions only when ArrPaths already holds entries. An empty list
    ''' exits here, and GeneratePaths is what starts filling it.
    ''' </summary>
    Public Sub LoadPaths()
        If GeneratePathsHasHomeDirectory(Me.myInfo.DirData.ArrPaths) Then Exit Sub
        LoadArrPathsSort()
        LoadArrPathsBCS()
    End Sub
    Private Sub LoadArrPathsSort()
        Me.myInfo.DirData.ArrPaths.Sort(New AddHomePathOccursComparer(SortOrder.Descending))
    End Sub
    Private Sub LoadArrPathsBCS()
        ' A fresh BindingContext gives this combo box its own currency position, so its selection
        ' does not follow other controls bound to the same list.
        Me.myInfo.Form.myComboBox1.BindingContext = New BindingContext
        Me.myInfo.Form.myComboBox1.DataSource = Me.myInfo.DirData.ArrPaths
        Me.myInfo.Form.myComboBox1.DisplayMember = ResourceStrings.ResourceStringLowerC
    End Sub
    ''' <summary>
    ''' With no naming value in the grid, the path controls are disabled;
    ''' LoadToFormShowDataShowDataCombo1 handles the opposite case.
    ''' </summary>
    Private Sub LoadToFormShowDataCombo1()
        If GetHasIdentifierLoaded() Then Exit Sub
        SetEnabledControls(False)
    End Sub
    ''' <summary>
    ''' With a naming value present, the controls are enabled and the property list is loaded.
    ''' </summary>
    Private Sub LoadToFormShowDataShowDataCombo1()
        If Not GetHasIdentifierLoaded() Then Exit Sub
        SetEnabledControls(True)
        LoadArrProps()
    End Sub
    ''' <summary>
    ''' True as soon as one of the four naming rows has a value. Assigning the function name first
    ''' makes each Exit Function return True; only when all four are empty does it return False.
    ''' </summary>
    Private Function GetHasIdentifierLoaded() As Boolean
        GetHasIdentifierLoaded = True
        If Me.myInfo.GridView.GetValue(LocalizedStrings.strFrAdName) <> String.Empty Then Exit Function
        If Me.myInfo.GridView.GetValue(LocalizedStrings.strFrSamAccountName) <> String.Empty Then Exit Function
        If Me.myInfo.GridView.GetValue(LocalizedStrings.strFrUserLogonName) <> String.Empty Then Exit Function
        If Me.myInfo.GridView.GetValue(LocalizedStrings.strFrDisplayName) <> String.Empty Then Exit Function
        Return False
    End Function
    ''' <summary>
    ''' Tf drives the plain controls, but the group boxes follow DirData even when Tf is False.
    ''' Group box 5 is enabled only when the old directory does not exist, and boxes 3, 6 and 7
    ''' follow IsCreateDir.
    ''' </summary>
    Private Sub SetEnabledControls(ByVal Tf As Boolean)
        Me.myInfo.Form.myComboBox2.Enabled = Tf
        Me.myInfo.Form.myCheckBox1.Enabled = Tf
        Me.myInfo.Form.myCheckBox2.Enabled = Tf
        Me.myInfo.Form.myComboBox3.Enabled = Tf
        Me.myInfo.Form.myTextbox1.Enabled = Tf
        Me.myInfo.Form.myButton1.Enabled = Tf
        Me.myInfo.Form.myButton3.Enabled = Tf
        Me.myInfo.Form.myCheckBox1.Enabled = Tf
        Me.myInfo.Form.myCheckBox2.Enabled = Tf
        Me.myInfo.Form.myCheckBox3.Enabled = Tf
        Me.myInfo.Form.myCheckBox4.Enabled = Tf
        Me.myInfo.Form.myCheckBox5.Enabled = Tf
        Me.myInfo.Form.myGroupBox5.Enabled = Not Me.myInfo.DirData.IsOldDirExists
        Me.myInfo.Form.myGroupBox3.Enabled = Me.myInfo.DirData.IsCreateDir
        Me.myInfo.Form.myGroupBox6.Enabled = Me.myInfo.DirData.IsCreateDir
        Me.myInfo.Form.myGroupBox7.Enabled = Me.myInfo.DirData.IsCreateDir
    End Sub
    ''' <summary>
    ''' Offers only folder properties that have a non-empty grid value, since that value becomes the
    ''' last segment of a built path. A blank AddProp at index 0 allows no choice. When no property
    ''' qualifies, combo box 2 is left unbound.
    ''' </summary>
    Private Sub LoadArrProps()
        Dim ArrCombo As New ArrayList
        For Each Prop As AddProp In Arrs.ArrFolder
            If Prop.Identifier <> String.Empty AndAlso Me.myInfo.GridView.GetValue(Prop.Identifier) <> String.Empty Then
                ArrCombo.Add(Prop)
            End If
        Next

        If ArrCombo.Count = 0 Then Exit Sub
        ArrCombo.Insert(0, New AddProp(String.Empty))

        Me.myInfo.Form.myComboBox2.BindingContext = New BindingContext
        Me.myInfo.Form.myComboBox2.DataSource = ArrCombo
        Me.myInfo.Form.myComboBox2.DisplayMember = ResourceStrings.ResourceString08
    End Sub
    ''' <summary>
    ''' Reselects the stored suggestion; SelectedItem locates it through the bound list's equality
    ''' lookup.
    ''' </summary>
    Private Sub LoadToFormShowDataCombo2()
        If Me.myInfo.DirData.AddHomePath Is Nothing Then Exit Sub
        Me.myInfo.Form.myComboBox1.SelectedItem = Me.myInfo.DirData.AddHomePath
    End Sub
    ''' <summary>
    ''' Combo box 2 is rebuilt from new AddProp objects on each load, so the stored property is
    ''' matched by Identifier rather than by reference.
    ''' </summary>
    Private Sub LoadToFormShowDataText1()
        If Me.myInfo.DirData.Propdata Is Nothing Then Exit Sub
        For Each Prp As AddProp In Me.myInfo.Form.myComboBox2.Items
            If Prp.Identifier = Me.myInfo.DirData.Propdata.Identifier Then
                Me.myInfo.Form.myComboBox2.SelectedItem = Prp
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' A path kept in NewDirPath from an earlier apply takes precedence over the one read from the
    ''' grid.
    ''' </summary>
    Private Sub LoadToFormShowDataText2()
        Me.myInfo.Form.myTextbox1.Text = Me.myInfo.DirData.OldDirPath
        If Me.myInfo.DirData.NewDirPath <> String.Empty Then Me.myInfo.Form.myTextbox1.Text = Me.myInfo.DirData.NewDirPath
    End Sub
    ''' <summary>
    ''' Profile paths have no drive letter, so the drive box is not touched for them.
    ''' </summary>
    Private Sub LoadToFormShowHomeDrive()
        If Me.myInfo.IsProfile Then Exit Sub
        Me.myInfo.Form.myComboBox4.SelectedItem = Me.myInfo.DirData.HomeDrive
        If Me.myInfo.DirData.HomeDrive = String.Empty Then Exit Sub
        Me.myInfo.Form.myComboBox4.SelectedItem = Me.myInfo.DirData.HomeDrive
    End Sub
    ''' <summary>
    ''' Checkbox 3 is create directory, 1 owner, 2 prohibit, 4 share and 5 copy data, matching
    ''' ApplyOkRootSbDefine6.
    ''' </summary>
    Private Sub LoadToFormShowDataCheckboxes()
        Me.myInfo.Form.myCheckBox3.Checked = Me.myInfo.DirData.IsCreateDir
        Me.myInfo.Form.myCheckBox1.Checked = Me.myInfo.DirData.IsOwner
        Me.myInfo.Form.myCheckBox2.Checked = Me.myInfo.DirData.IsProhibit
        Me.myInfo.Form.myCheckBox4.Checked = Me.myInfo.DirData.IsShare
        Me.myInfo.Form.myCheckBox5.Checked = Me.myInfo.DirData.IsCopyData
    End Sub
    ''' <summary>
    ''' The stored right is matched by DisplayName, not by reference.
    ''' </summary>
    Private Sub LoadToFormShowDataCombo3()
        If Me.myInfo.DirData.AddRight Is Nothing Then Exit Sub
        For Each Rgt As AddRight In Me.myInfo.Form.myComboBox3.Items
            If Rgt.DisplayName = Me.myInfo.DirData.AddRight.DisplayName Then
                Me.myInfo.Form.myComboBox3.SelectedItem = Rgt
                Exit Sub
            End If
        Next
    End Sub
    Private Sub LoadToFormShowDataShareName()
        Me.myInfo.Form.myTextbox2.Text = Me.myInfo.DirData.ShareName
    End Sub

#End Region
#Region "ComboReact"
    ''' <summary>
    ''' Only the combo boxes named LabelText027 and LabelText028 trigger a rebuild.
    ''' </summary>
    Public Sub ComboReact(ByVal sComboBox As myComboBox)
        If Not (sComboBox.Name = LabelStrings.LabelText027 Or sComboBox.Name = LabelStrings.LabelText028) Then Exit Sub
        Combo1(sComboBox)
        Combo2(sComboBox)
    End Sub
    ''' <summary>
    ''' Builds the new path from the chosen base path, a backslash and the grid value of the chosen
    ''' property; for example, base \\srv\home with the value jdoe gives \\srv\home\jdoe.
    ''' </summary>
    Public Sub Combo1(ByVal sComboBox As myComboBox)
        If Me.myInfo.Form.myComboBox1.SelectedItem Is Nothing Then Exit Sub
        If Me.myInfo.Form.myComboBox2.SelectedItem Is Nothing Then Exit Sub

        Me.myInfo.Form.myTextbox1.Text = CType(Me.myInfo.Form.myComboBox1.SelectedItem, AddHomePath).Path & Separators.strBackslash & _
              Me.myInfo.Form.AskingForm.myDataGridView1.GetValue(CType(Me.myInfo.Form.myComboBox2.SelectedItem, AddProp).Identifier)
    End Sub
    ''' <summary>
    ''' Does the same path rebuild as Combo1. When sharing is checked, it also copies the property
    ''' value into the share name, which happens even if no base path is selected.
    ''' </summary>
    Public Sub Combo2(ByVal sComboBox As myComboBox)
        If Me.myInfo.Form.myComboBox2.SelectedItem Is Nothing Then Exit Sub
        If Me.myInfo.Form.myCheckBox4.Checked Then Me.myInfo.Form.myTextbox2.Text = _
           Me.myInfo.Form.AskingForm.myDataGridView1.GetValue(CType(Me.myInfo.Form.myComboBox2.SelectedItem, AddProp).Identifier)

        If Me.myInfo.Form.myComboBox1.SelectedItem Is Nothing Then Exit Sub
        Me.myInfo.Form.myTextbox1.Text = CType(Me.myInfo.Form.myComboBox1.SelectedItem, AddHomePath).Path & _
                Separators.strBackslash & _
                Me.myInfo.Form.AskingForm.myDataGridView1.GetValue(CType(Me.myInfo.Form.myComboBox2.SelectedItem, AddProp).Identifier)
    End Sub
#End Region
#Region "Textbox React"
    ''' <summary>
    ''' Runs only for the text box named LabelText033. Textbox11 must decide group box 5 before
    ''' HomeDriveChange reads it, and the drive rules run before the group boxes are refreshed for
    ''' checkbox 3.
    ''' </summary>
    Public Sub Textbox1(ByVal sTextBox As myTextbox)
        If Not sTextBox.Name = LabelStrings.LabelText033 Then Exit Sub
        Textbox11(sTextBox)
        HomeDriveChange()
        Textbox12(sTextBox)
        Textbox13(sTextBox)
        Textbox14(sTextBox)
        GroupBoxes(Me.myInfo.Form.myCheckBox3)
    End Sub
    ''' <summary>
    ''' Group box 5 opens when the text is non-empty and either differs from the old path (ignoring
    ''' case) or the old directory does not exist. An unchanged path to an existing directory keeps
    ''' it closed.
    ''' </summary>
    Private Sub Textbox11(ByVal a As myTextbox)
        Me.myInfo.Form.myGroupBox5.Enabled = False
        If a.Text = String.Empty Then Exit Sub
        If Me.myInfo.DirData.OldDirPath.ToLower(CultureInfo.CurrentCulture) = a.Text.ToLower(CultureInfo.CurrentCulture) Then _
            If Me.myInfo.DirData.IsOldDirExists Then Exit Sub
        Me.myInfo.Form.myGroupBox5.Enabled = True
    End Sub
    ''' <summary>
    ''' When group box 5 is closed, create directory is unchecked, and the final GroupBoxes call
    ''' then clears the options that depend on it.
    ''' </summary>
    Private Sub HomeDriveChange()
        If Me.myInfo.Form.myGroupBox5.Enabled Then Exit Sub
        Me.myInfo.Form.myCheckBox3.Checked = False
    End Sub
    ''' <summary>
    ''' A UNC path gets the default drive letter only when no drive is chosen yet; the drive box
    ''' needs a selected item here, since ToString is called on it.
    ''' </summary>
    Private Sub Textbox12(ByVal a As myTextbox)
        If Not a.Text.StartsWith(StringResources2.UncPrefix) Then Exit Sub
        If Me.myInfo.Form.myComboBox4.SelectedItem.ToString <> String.Empty Then Exit Sub
        Me.myInfo.Form.myComboBox4.SelectedItem = HomeDriveLetters.strChar
    End Sub
    ''' <summary>
    ''' Together with Textbox12 and Textbox14, this keeps a drive only for UNC paths: an empty path
    ''' clears the drive.
    ''' </summary>
    Private Sub Textbox13(ByVal a As myTextbox)
        If a.Text <> String.Empty Then Exit Sub
        Me.myInfo.Form.myComboBox4.SelectedItem = String.Empty
    End Sub
    ''' <summary>
    ''' A non-empty path without the UNC prefix also clears the drive.
    ''' </summary>
    Private Sub Textbox14(ByVal a As myTextbox)
        If a.Text = String.Empty Then Exit Sub
        If a.Text.StartsWith(StringResources2.UncPrefix) Then Exit Sub
        Me.myInfo.Form.myComboBox4.SelectedItem = String.Empty
    End Sub
#End Region
#Region "GroupBoxes"
    ''' <summary>
    ''' Reacts only to the checkbox named LabelText013. GroupBoxes1 acts only when it is checked and
    ''' GroupBoxes3 only when it is unchecked, so exactly one of them acts.
    ''' </summary>
    Public Sub GroupBoxes(ByVal sCheckBox As myCheckBox)
        If Not sCheckBox.Name = LabelStrings.LabelText013 Then Exit Sub
        GroupBoxes1(sCheckBox)
        GroupBoxes3(sCheckBox)
    End Sub
    ''' <summary>
    ''' Checking create directory enables group boxes 3 and 6, then lets GroupBoxes12 decide group
    ''' box 7.
    ''' </summary>
    Private Sub GroupBoxes1(ByVal a As myCheckBox)
        If Not a.Checked Then Exit Sub
        Me.myInfo.Form.myGroupBox3.Enabled = True
        GroupBoxes11()
        GroupBoxes12()
    End Sub
    Private Sub GroupBoxes11()
        Me.myInfo.Form.myGroupBox6.Enabled = False
        Me.myInfo.Form.myGroupBox6.Enabled = True
    End Sub
    ''' <summary>
    ''' Group box 7 is enabled only when the path differs from the old one (ignoring case), the old
    ''' directory exists, and the dialog is in properties mode; otherwise it stays disabled.
    ''' </summary>
    Private Sub GroupBoxes12()
        Me.myInfo.Form.myGroupBox7.Enabled = False
        If Me.myInfo.DirData.OldDirPath.ToLower(CultureInfo.CurrentCulture) = Me.myInfo.Form.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
        If Not Me.myInfo.DirData.IsOldDirExists Then Exit Sub
        Me.myInfo.Form.myGroupBox7.Enabled = Me.myInfo.Form.AskingForm.FormType.TypeIsPropertiesAdAndProps()
    End Sub
    ''' <summary>
    ''' Unchecking create directory disables its group boxes and clears the owner, prohibit, share
    ''' and copy options, so none of them is applied without a new directory.
    ''' </summary>
    Private Sub GroupBoxes3(ByVal a As myCheckBox)
        If Not a.Checked Then
            Me.myInfo.Form.myGroupBox3.Enabled = False
            Me.myInfo.Form.myCheckBox1.Checked = False
            Me.myInfo.Form.myCheckBox2.Checked = False
            Me.myInfo.Form.myGroupBox6.Enabled = False
            Me.myInfo.Form.myGroupBox7.Enabled = False
            Me.myInfo.Form.myCheckBox4.Checked = False
            Me.myInfo.Form.myCheckBox5.Checked = False
        End If
    End Sub
#End Region
#Region "Checkbox React"
    ''' <summary>
    ''' Handles the share checkbox named LabelText014: checking it fills the share name from the
    ''' chosen property's grid value, and unchecking it clears the name.
    ''' </summary>
    Public Sub Checkbox4(ByVal sCheckBox As myCheckBox)
        If Not sCheckBox.Name = LabelStrings.LabelText014 Then Exit Sub
        Checkbox41(sCheckBox)
        Checkbox42(sCheckBox)
    End Sub
    Private Sub Checkbox41(ByVal a As myCheckBox)
        If Not a.Checked Then Exit Sub
        If Me.myInfo.Form.myComboBox2.SelectedItem Is Nothing Then Exit Sub
        Me.myInfo.Form.myTextbox2.Text = _
            Me.myInfo.Form.AskingForm.myDataGridView1.GetValue(CType(Me.myInfo.Form.myComboBox2.SelectedItem, AddProp).Identifier)
    End Sub
    Private Sub Checkbox42(ByVal a As myCheckBox)
        If a.Checked Then Exit Sub
        Me.myInfo.Form.myTextbox2.Text = String.Empty
    End Sub
#End Region
#Region "ApplyOk"
    Public Sub ApplyRoot()
        ApplyOkRoot()
    End Sub
    ''' <summary>
    ''' Closes only after ApplyOkRoot, including the reload in its Finally, has finished.
    ''' </summary>
    Public Sub OkRoot()
        ApplyOkRoot()
        Me.myInfo.Form.Close()
    End Sub
    ''' <summary>
    ''' Exactly one of the two branches acts, depending on the form type. Errors are reported, and
    ''' Finish and a full reload run in every case, so the controls show the stored state
    ''' afterwards.
    ''' </summary>
    Private Sub ApplyOkRoot()
        Try
            ApplyOkRootSb()
            ApplyOkRootSp()
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        Finally
            Dim finish As New Finish
            finish.DoFinish()
            LoadToForm()
        End Try
    End Sub
    ''' <summary>
    ''' Outside properties mode the values go only into the caller's grid rows; the drive row is
    ''' written only for home directories.
    ''' </summary>
    Private Sub ApplyOkRootSb()
        If Me.myInfo.Form.AskingForm.FormType.TypeIsPropertiesAdAndProps() Then Exit Sub

        ApplyOkRootSbDefine()
        ApplyOkRootSb1()
    End Sub
    Private Sub ApplyOkRootSb1()
        Me.myInfo.GridView.SetValue(Me.myInfo.Identifier, Me.myInfo.DirData.NewDirPath)
        If Me.myInfo.IsHome Then Me.myInfo.GridView.SetValue(LocalizedStrings.strFrHomeDrive, Me.myInfo.DirData.HomeDrive)
    End Sub
    ''' <summary>
    ''' The directory is created before the attributes are written, so an exception from CreateDir
    ''' skips both writes. LoadToForm runs here and again in ApplyOkRoot's Finally.
    ''' </summary>
    Private Sub ApplyOkRootSp()
        If Not Me.myInfo.Form.AskingForm.FormType.TypeIsPropertiesAdAndProps() Then Exit Sub

        ApplyOkRootSbDefine()
        ApplyOkRootSp1()
        ApplyOkRootSp2()
        ApplyOkRootSp3()
        LoadToForm()
    End Sub
    Private Sub ApplyOkRootSp1()
        Dim adDirCre As New DirectoryCreate(Me.myInfo.Form.InheritedItem)
        adDirCre.CreateDir(Me.myInfo.DirData)
    End Sub
    Private Sub ApplyOkRootSp2()
        Dim adChng As ADChange = New ADChange(Me.myInfo.Form.InheritedItem, True)
        ' Writes the new path to the attribute whose name is DirData.Identifier.
        adChng.Change(New AddProp(Me.myInfo.DirData.Identifier), _
                      Me.myInfo.DirData.NewDirPath)
    End Sub
    ''' <summary>
    ''' Only home directories carry a drive, so profile paths skip this write.
    ''' </summary>
    Private Sub ApplyOkRootSp3()
        If Not Me.myInfo.IsHome Then Exit Sub
        Dim adChng As ADChange = New ADChange(Me.myInfo.Form.InheritedItem, True)
        adChng.Change(New AddProp(LocalizedStrings.strFrHomeDrive), _
                      Me.myInfo.DirData.HomeDrive)
    End Sub
    ''' <summary>
    ''' Copies every control into DirData before either branch reads it.
    ''' </summary>
    Private Sub ApplyOkRootSbDefine()
        ApplyOkRootSbDefine1()
        ApplyOkRootSbDefine2()
        ApplyOkRootSbDefine3()
        ApplyOkRootSbDefine4()
        ApplyOkRootSbDefine5()
        ApplyOkRootSbDefine6()
        ApplyOkRootSbDefine7()
        ApplyOkRootSbDefine8()
    End Sub
    Private Sub ApplyOkRootSbDefine1()
        Me.myInfo.DirData.Identifier = Me.myInfo.Identifier
        Me.myInfo.DirData.IsHome = Me.myInfo.IsHome
        Me.myInfo.DirData.IsProfile = Me.myInfo.IsProfile
    End Sub
    ''' <summary>
    ''' Combo values are copied only when the list has items; otherwise the earlier value is kept.
    ''' </summary>
    Private Sub ApplyOkRootSbDefine2()
        If Me.myInfo.Form.myComboBox1.Items.Count = 0 Then Exit Sub
        Me.myInfo.DirData.AddHomePath = CType(Me.myInfo.Form.myComboBox1.SelectedItem, AddHomePath)
    End Sub
    Private Sub ApplyOkRootSbDefine3()
        If Me.myInfo.Form.myComboBox2.Items.Count = 0 Then Exit Sub
        Me.myInfo.DirData.Propdata = CType(Me.myInfo.Form.myComboBox2.SelectedItem, AddProp)
    End Sub
    Private Sub ApplyOkRootSbDefine4()
        Me.myInfo.DirData.NewDirPath = Me.myInfo.Form.myTextbox1.Text
    End Sub
    Private Sub ApplyOkRootSbDefine5()
        ' With no drive selected, the previous drive is kept.
        If Me.myInfo.Form.myComboBox4.SelectedItem Is Nothing Then Exit Sub
        Me.myInfo.DirData.HomeDrive = Me.myInfo.Form.myComboBox4.SelectedItem.ToString
    End Sub
    Private Sub ApplyOkRootSbDefine6()
        Me.myInfo.DirData.IsCreateDir = Me.myInfo.Form.myCheckBox3.Checked
        Me.myInfo.DirData.IsOwner = Me.myInfo.Form.myCheckBox1.Checked
        Me.myInfo.DirData.IsProhibit = Me.myInfo.Form.myCheckBox2.Checked
        Me.myInfo.DirData.IsShare = Me.myInfo.Form.myCheckBox4.Checked
        Me.myInfo.DirData.IsCopyData = Me.myInfo.Form.myCheckBox5.Checked
    End Sub
    Private Sub ApplyOkRootSbDefine7()
        If Me.myInfo.Form.myComboBox3.Items.Count = 0 Then Exit Sub
        Me.myInfo.DirData.AddRight = CType(Me.myInfo.Form.myComboBox3.SelectedItem, AddRight)
    End Sub
    Private Sub ApplyOkRootSbDefine8()
        Me.myInfo.DirData.ShareName = Me.myInfo.Form.myTextbox2.Text
    End Sub
#End Region
#Region "Threads"
    ''' <summary>
    ''' Starts the background scan only while ArrPaths is empty.
    ''' </summary>
    Public Sub GeneratePaths()
        If Not GeneratePathsHasHomeDirectory(Me.myInfo.DirData.ArrPaths) Then Exit Sub

        Dim thread As New ThreadRun(Me.myInfo.Form)
        thread.DoThreads()
    End Sub
    ''' <summary>
    ''' Runs on the worker. After every found object has been handled, a final notice of 100 with no
    ''' path marks completion.
    ''' </summary>
    Public Sub RunThread(ByVal sFSAllThreads As AllThreads)

        ' check paths
        RunThreadGetPaths(sFSAllThreads)

        ' notify user for 100%
        sFSAllThreads.NotifyUIHomePaths(100, Nothing)

    End Sub
    ''' <summary>
    ''' Shared, so it reaches the dialog state through sFSAllThreads.Form.FormHomeDirectory.myInfo.
    ''' It finds objects one level under Root, stores them in arrItems for the progress figures, and
    ''' handles each in turn.
    ''' </summary>
    Private Shared Sub RunThreadGetPaths(ByVal sFSAllThreads As AllThreads)

        ' find all items
        sFSAllThreads.Form.FormHomeDirectory.myInfo.arrItems = New ADFind(sFSAllThreads.Form.FormHomeDirectory.myInfo.Root, _
                                                                          StringTableTwo.Message02, String.Empty, String.Empty, _
                                             False, False, True, DirectoryServices.SearchScope.OneLevel).FindAllRetItems(True)

        For Each item As myListViewItem In sFSAllThreads.Form.FormHomeDirectory.myInfo.arrItems
            RunThreadPaths(item, sFSAllThreads)
        Next

    End Sub
    ''' <summary>
    ''' Reads the Identifier attribute of one found object and wraps the value with the object's SAM
    ''' account name and path. Only a path not seen before is reported, with progress (index + 1) /
    ''' count * 100; for example, the 3rd of 8 objects gives 37.5, which CInt rounds to 38. Errors
    ''' are reported per object, and the loop continues.
    ''' </summary>
    Private Shared Sub RunThreadPaths(ByVal AdsPath As myListViewItem, ByVal sFSAllThreads As AllThreads)
        Try
            Dim MyADEntry As New ADEntry(AdsPath.AdsPath)

            Dim addHomePath As New AddHomePath(MyADEntry.RetAttrToString(sFSAllThreads.Form.FormHomeDirectory.myInfo.Identifier), _
                                                     sFSAllThreads.Form.FormHomeDirectory.myInfo.IsHome, _
                                                     sFSAllThreads.Form.FormHomeDirectory.myInfo.IsProfile, _
                                                     AdsPath.SamAccountName, _
                                                     AdsPath.AdsPath)

            Dim IsNew As Boolean = GeneratePathsHasPath(addHomePath, sFSAllThreads.Form.FormHomeDirectory.myInfo.DirData.ArrPaths)

            If Not IsNew Then Exit Sub

            Dim val As Integer = CInt((sFSAllThreads.Form.FormHomeDirectory.myInfo.arrItems.IndexOf(AdsPath) + 1) / _
                                      sFSAllThreads.Form.FormHomeDirectory.myInfo.arrItems.Count * 100)
            sFSAllThreads.NotifyUIHomePaths(val, addHomePath)

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only for a non-empty path that is not yet in the list, compared ignoring case.
    ''' A repeat increments the existing entry's Occurs instead, and an empty path returns the
    ''' default False. The list itself is not changed here.
    ''' </summary>
    Private Shared Function GeneratePathsHasPath(ByVal sHomePath As AddHomePath, ByVal sArrPaths As ArrayList) As Boolean
        If sHomePath.Path = String.Empty Then Exit Function

        For Each itm As AddHomePath In sArrPaths
            If sHomePath.Path.ToLower(CultureInfo.CurrentCulture) = itm.Path.ToLower(CultureInfo.CurrentCulture) Then
                itm.Occurs += 1
                Exit Function
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the list is empty: the first item reached exits with the default
    ''' False.
    ''' </summary>
    Private Shared Function GeneratePathsHasHomeDirectory(ByVal sArrPaths As ArrayList) As Boolean
        For Each item As AddHomePath In sArrPaths
            Exit Function
        Next
        Return True
    End Function
#End Region
End Class
End Namespace

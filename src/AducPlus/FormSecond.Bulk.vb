' Builds the layouts that one WinForms form takes for bulk work on directory objects: the main
' grid window for importing or modifying users, groups, computers, contacts or OUs, small dialogs
' for filling, replacing, prefixing or suffixing a column, and a picker shown when several object
' types are found. Each Fill method follows the same order. It sizes the form and sets its title,
' places controls through their builder SetControl calls, adds them to Controls, and ends with
' PerformLayout. The methods share the form's control fields such as myButton1, myButton2,
' myLabel1 and myTextbox1, which each layout repositions and recaptions, and they read the
' FormType flags to pick titles and button verbs. Controls that a single layout needs are
' constructed inside that method before they are placed.
Imports System.Net.NetworkInformation
Imports System.ServiceProcess
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets up the full bulk import or modify window with the delimiter settings, run and grid
    ''' options, the data grid, a progress bar, and the action buttons.
    ''' </summary>
    Public Sub FillBulk()

		Me.ClientSize = New System.Drawing.Size(1025, 700)
		Me.MinimumSize = New System.Drawing.Size(1025, 700) 

		Dim strObjectType As String = [String].Empty
		Dim strActionType As String

		' Maps the form-type flags to an object-type label used in the title. The first matching
		' branch wins, and if no flag is set, strObjectType stays empty and the title is built
		' with an empty type.
		If FormType.TypeIsBulkModifyAndUserObject = True Or FormType.TypeIsBulkModifyAndUserObjects = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeUser
		ElseIf FormType.TypeIsBulkModifyAndGroupObject = True Or FormType.TypeIsBulkModifyAndGroupObjects = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeGroup
		ElseIf FormType.TypeIsBulkModifyAndComputerObject = True Or FormType.TypeIsBulkModifyAndComputerObjects = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeComputer
		ElseIf FormType.TypeIsBulkModifyAndContactObject = True Or FormType.TypeIsBulkModifyAndContactObjects = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeContact
		ElseIf FormType.TypeIsBulkModifyAndOUObject = True Or FormType.TypeIsBulkModifyAndOUObjects = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeOU

		ElseIf FormType.TypeIsBulkImportAndUserFromFile = True Or FormType.TypeIsBulkModifyAndUserFromFile = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeUser
		ElseIf FormType.TypeIsBulkImportAndGroupFromFile = True Or FormType.TypeIsBulkModifyAndGroupFromFile = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeGroup
		ElseIf FormType.TypeIsBulkImportAndComputerFromFile = True Or FormType.TypeIsBulkModifyAndComputerFromFile = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeComputer
		ElseIf FormType.TypeIsBulkImportAndContactFromFile = True Or FormType.TypeIsBulkModifyAndContactFromFile = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeContact
		ElseIf FormType.TypeIsBulkImportAndOUFromFile = True Or FormType.TypeIsBulkModifyAndOUFromFile = True Then
			strObjectType = PopularObjectTypes.strFrPopularObjTypeOU
		End If

		strActionType = [String].Empty

		' Picks the title format and the verb for myButton1. If none of the four modes matches,
		' the title is left as it was and myButton1 gets an empty caption.
		If FormType.IsBulkImportFromFile = True Then
			Me.Text = InterfaceStrings2.strFrInterfaceBulkImportsto(strObjectType, InheritedItem.Text)
			strActionType = InterfaceStrings2.strFrInterfaceImport
		ElseIf FormType.IsBulkModifyFromFile = True Then
			Me.Text = InterfaceStrings2.strFrInterfaceBulkModifysin(strObjectType, InheritedItem.Text)
			strActionType = InterfaceStrings2.strFrInterfaceModify
		ElseIf FormType.IsModifyFromObject = True Then
			Me.Text = InterfaceStrings2.strFrInterfaceBulkModify(strObjectType, InheritedItem.Text)
			strActionType = InterfaceStrings2.strFrInterfaceModify
		ElseIf FormType.IsModifyFromObjects = True Then
			' The multi-object modify title uses the overload without InheritedItem.Text, unlike
			' the other three modes.
			Me.Text = InterfaceStrings2.strFrInterfaceBulkModify(strObjectType)
			strActionType = InterfaceStrings2.strFrInterfaceModify
		End If

		' These controls are created only in this layout and must exist before the SetControl
		' calls below use them.
		myCheckBox4 = New myCheckBox()
		myCheckBox5 = New myCheckBox()
		myCheckBox6 = New myCheckBox()

		myGroupBox5 = New myGroupBox()
		myButton8 = New myButton()
		' The grid takes FormType so it can depend on the current mode.
		myDataGridView1 = New myDataGridView(FormType)

		myDataGridView1.ColumnHeadersVisible = False
		myDataGridView1.AllowUserToResizeRows = True
		myDataGridView1.AllowUserToResizeColumns = True
		myDataGridView1.MultiSelect = True

		' The button that becomes the reload-file button starts disabled in this layout.
		myButton8.Enabled = False

		' The delimiter box spans x 0 to 815 and the load-file box starts at 820, so the two fill
		' the 1025-pixel client width with a 5-pixel gap.
		myGroupBox1.FScs.SetControl(New System.Drawing.Point(0, 26), New System.Drawing.Size(815, 51), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDelimiterswhenimportingaFile, System.Drawing.FontStyle.Bold)
		myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(40, 22), New System.Drawing.Size(49, 13), System.Windows.Forms.AnchorStyles.Left, InterfaceStrings2.strFrInterfaceDelimiterbetweenpropertiesDP)
		myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(380, 22), New System.Drawing.Size(56, 13), System.Windows.Forms.AnchorStyles.Left, InterfaceStrings2.strFrInterfaceDelimiterinpropertiesDP)
		myComboBox1.ControlBuilder.SetControl(New System.Drawing.Point(244, 18), New System.Drawing.Size(106, 21), System.Windows.Forms.AnchorStyles.Left)
		myComboBox2.ControlBuilder.SetControl(New System.Drawing.Point(564, 18), New System.Drawing.Size(106, 21), System.Windows.Forms.AnchorStyles.Left)

		' At 820 plus 205 it ends exactly at the 1025 client width, and the left-right anchor lets
		' it stretch when the form widens.
		myGroupBox5.FScs.SetControl(New System.Drawing.Point(820, 26), New System.Drawing.Size(205, 51), AnchorLayouts.AnchorTopLeftRight, System.Drawing.FontStyle.Bold)
		myButton3.ControlBuilder.SetControl(New System.Drawing.Point(24, 17), New System.Drawing.Size(157, 22), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceLoadFile)
		' The run-options box (0 to 435) and the grid-options box (440 to 815) sit below the top
		' row at y 80. Their right edge matches the delimiter box above.
		myGroupBox2.FScs.SetControl(New System.Drawing.Point(0, 80), New System.Drawing.Size(435, 105), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceRunOptions, FontStyle.Bold)
		myCheckBox2.ControlBuilder.SetControl(New System.Drawing.Point(24, 20), New System.Drawing.Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceremovesuccessfullrowsuponcompletion)
		myCheckBox3.ControlBuilder.SetControl(New System.Drawing.Point(24, 40), New System.Drawing.Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceaddinsteadofreplace)
		myGroupBox3.FScs.SetControl(New System.Drawing.Point(440, 80), New System.Drawing.Size(375, 105), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceGridEditingOptions, FontStyle.Bold)
		myCheckBox1.ControlBuilder.SetControl(New System.Drawing.Point(24, 20), New System.Drawing.Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacefirstlinecontainspropertynames)
		myCheckBox4.ControlBuilder.SetControl(New System.Drawing.Point(24, 40), New System.Drawing.Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacedisableautoediting)
		myCheckBox5.ControlBuilder.SetControl(New System.Drawing.Point(24, 60), New System.Drawing.Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacedisableautofilling)
		myCheckBox6.ControlBuilder.SetControl(New System.Drawing.Point(24, 80), New System.Drawing.Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacedisableusernameconversion)

		myGroupBox4.FScs.SetControl(New System.Drawing.Point(820, 80), New System.Drawing.Size(205, 105), AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)
		myButton4.ControlBuilder.SetControl(New System.Drawing.Point(24, 17), New System.Drawing.Size(157, 22), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAddColumn)
		myButton5.ControlBuilder.SetControl(New System.Drawing.Point(24, 44), New System.Drawing.Size(157, 22), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceAddRow)
		myButton6.ControlBuilder.SetControl(New System.Drawing.Point(24, 71), New System.Drawing.Size(157, 22), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceRemoveExcludedColumns)

		' Positioned just above the grid (190 + 13 = 203, grid starts at 209) but hidden further
		' down.
		myLabel3.ControlBuilder.SetControl(New System.Drawing.Point(7, 190), New System.Drawing.Size(125, 13), System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left, InterfaceStrings2.strFrInterfaceRightClickColumnHeaderforColumnOptionsTP)

		' The grid fills y 209 to 613 and anchors on all sides. The progress bar takes 613 to 623
		' and the bottom buttons sit at 640 to 662, inside the 700-pixel minimum height.
		myDataGridView1.ControlBuilder.SetControl(New System.Drawing.Point(0, 209), New System.Drawing.Size(1025, 404), AnchorLayouts.AnchorAllSides)
		myProgressBar1.Builder.SetControl(New System.Drawing.Point(0, 613), New System.Drawing.Size(1025, 10), AnchorLayouts.AnchorBottomLeftRight)

		myButton7.ControlBuilder.SetControl(New System.Drawing.Point(48, 640), New System.Drawing.Size(80, 22), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceTestRun)
		myButton8.ControlBuilder.SetControl(New System.Drawing.Point(130, 640), New System.Drawing.Size(80, 22), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceReloadFile)

		' The action button's caption is the verb chosen above, so it reads Import or Modify
		' depending on the mode.
		myButton1.ControlBuilder.SetControl(New System.Drawing.Point(820, 640), New System.Drawing.Size(75, 22), AnchorLayouts.AnchorBottomRight, strActionType)
		myButton2.ControlBuilder.SetControl(New System.Drawing.Point(902, 640), New System.Drawing.Size(75, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

		' The add-instead-of-replace option is hidden only for import from file; every modify mode
		' keeps it visible.
		If FormType.IsBulkImportFromFile = True Then
			myCheckBox3.Visible = False
		End If

		myLabel3.Visible = False

		myGroupBox1.Controls.Add(myLabel1)
		myGroupBox1.Controls.Add(myLabel2)
		myGroupBox1.Controls.Add(myComboBox1)
		myGroupBox1.Controls.Add(myComboBox2)
		' myButton3 is added here but also added to myGroupBox5 further down. A WinForms control
		' has one parent, so that later add moves it, and it ends up in myGroupBox5 at (24, 17).
		myGroupBox1.Controls.Add(myButton3)

		myGroupBox2.Controls.Add(myCheckBox2)
		myGroupBox2.Controls.Add(myCheckBox3)

		myGroupBox3.Controls.Add(myCheckBox1)
		myGroupBox3.Controls.Add(myCheckBox4)
		myGroupBox3.Controls.Add(myCheckBox5)
		myGroupBox3.Controls.Add(myCheckBox6)

		myGroupBox4.Controls.Add(myButton4)
		myGroupBox4.Controls.Add(myButton5)
		myGroupBox4.Controls.Add(myButton6)

		myGroupBox5.Controls.Add(myButton3)

		myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

		myButton1.TabIndex = 1
		myButton2.TabIndex = 2

		myComboBox1.Name = LabelStrings.LabelText027
        myComboBox2.Name = LabelStrings.LabelText028
		myCheckBox1.Name = LabelStrings.LabelText011
		myCheckBox2.Name = LabelStrings.LabelText012
		myCheckBox3.Name = LabelStrings.LabelText013
		myCheckBox4.Name = LabelStrings.LabelText014
		myCheckBox5.Name = LabelStrings.LabelText015
		myCheckBox6.Name = LabelStrings.LabelText016

		' Each combo box gets its own BindingContext. Without it, both could share one binding
		' position and changing the delimiter in one box could change the other.
		myComboBox1.BindingContext = New BindingContext()
        myComboBox1.DataSource = Arrs.ArrDelimiters()
        ' DisplayMember names the property of each delimiter item that is shown as its text.
        myComboBox1.DisplayMember = ResourceStrings.ResourceString06
        myComboBox2.BindingContext = New BindingContext()
        myComboBox2.DataSource = Arrs.ArrDelimiters()
        myComboBox2.DisplayMember = ResourceStrings.ResourceString06

        ' Preselects the delimiter whose PropName equals the saved setting. If no item matches,
        ' the binding's default selection is kept.
        For Each myDelimiterItem As AddDelimiters In myComboBox1.Items

            If myDelimiterItem.PropName = Helpers.Delimiters.SettingSaveDelimiter Then

                myComboBox1.SelectedItem = myDelimiterItem

                Exit For

            End If

        Next

        ' Same lookup for the delimiter used inside a property value, matched against its own
        ' saved setting.
        For Each myDelimiterItem As AddDelimiters In myComboBox2.Items

            If myDelimiterItem.PropName = Helpers.Delimiters.SettingInstringDelimiter Then

                myComboBox2.SelectedItem = myDelimiterItem

                Exit For

            End If

        Next

        Me.Controls.Add(myStatusStrip1)
		Me.Controls.Add(myMenStrip)

		Me.Controls.Add(myGroupBox1)
		Me.Controls.Add(myGroupBox2)
		Me.Controls.Add(myGroupBox3)
		Me.Controls.Add(myGroupBox4)
		Me.Controls.Add(myGroupBox5)

		Me.Controls.Add(myLabel3)
		Me.Controls.Add(myDataGridView1)
		Me.Controls.Add(myProgressBar1)
		Me.Controls.Add(myButton1)
		Me.Controls.Add(myButton2)
		Me.Controls.Add(myButton7)
		Me.Controls.Add(myButton8)

		' Forces one layout pass after all controls are placed and added.
		Me.PerformLayout()

	End Sub

	''' <summary>
	''' Builds the small dialog that puts one value into a column, either into every cell or only
	''' into empty cells, depending on FormType.
	''' </summary>
	Public Sub FillBulkColumn()

		Me.ClientSize = New System.Drawing.Size(482, 125)

		Dim strActionType As String = [String].Empty

		' If neither flag is set, the title stays unchanged and the action button has an empty
		' caption.
		If FormType.TypeIsBulkAndFillColumn = True Then
			Me.Text = InterfaceStrings2.strFrInterfaceSpaceAddvaluetoentireColumn
			strActionType = InterfaceStrings2.strFrInterfaceAdd
		ElseIf FormType.TypeIsBulkAndFillEmptyCells = True Then
			Me.Text = InterfaceStrings2.strFrInterfaceSpaceAddvaluetoemptyCells
			strActionType = InterfaceStrings2.strFrInterfaceAddValue
		End If

		Me.MinimumSize = New System.Drawing.Size(482, 130)

		myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(13, 13), New System.Drawing.Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceValueDP)
		' The combo box, date picker and text box share almost the same 450-pixel slot at y 29.
		' All three are added, and this method leaves their Visible state untouched.
		myComboBox1.ControlBuilder.SetControl(New System.Drawing.Point(16, 29), New System.Drawing.Size(450, 20), AnchorLayouts.AnchorTopLeftRight)
		myDateTimePicker1.FScs.SetControl(New System.Drawing.Point(12, 29), New System.Drawing.Size(450, 20), AnchorLayouts.AnchorTopLeftRight)
		myTextbox1.Builder.SetControl(New System.Drawing.Point(16, 29), New System.Drawing.Size(450, 20), AnchorLayouts.AnchorTopLeftRight)
		myButton1.ControlBuilder.SetControl(New System.Drawing.Point(281, 81), New System.Drawing.Size(105, 23), AnchorLayouts.AnchorBottomRight, strActionType)
		myButton2.ControlBuilder.SetControl(New System.Drawing.Point(391, 81), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

		' Without the control box there is no title-bar close button, so the dialog closes only
		' through its own buttons.
		Me.ControlBox = False

		' Tab order runs from the value box to the action button and then to Cancel. The combo box
		' and date picker get no explicit tab index here.
		myTextbox1.TabIndex = 1
		myButton1.TabIndex = 2
		myButton2.TabIndex = 3

		Me.Controls.Add(myButton1)
		Me.Controls.Add(myButton2)
		Me.Controls.Add(myComboBox1)
		Me.Controls.Add(myDateTimePicker1)
		Me.Controls.Add(myTextbox1)
		Me.Controls.Add(myLabel1)

		Me.PerformLayout()

	End Sub

	''' <summary>
	''' Builds a fixed-size dialog with a find text box and a replace-with text box for all cells.
	''' </summary>
	Public Sub FillBulkReplaceInColumn()
		Me.ClientSize = New System.Drawing.Size(275, 175) 
		Me.FormBorderStyle = FormBorderStyle.FixedSingle
		Me.Text = InterfaceStrings2.strFrInterfaceSpaceReplaceinallCells

		myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(13, 13), New System.Drawing.Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceReplaceDP)
		myTextbox1.Builder.SetControl(New System.Drawing.Point(16, 29), New System.Drawing.Size(243, 20), AnchorLayouts.AnchorTopLeft)
		myLabel2.ControlBuilder.SetControl(New System.Drawing.Point(13, 63), New System.Drawing.Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceWithDP)
		myTextbox2.Builder.SetControl(New System.Drawing.Point(16, 79), New System.Drawing.Size(243, 20), AnchorLayouts.AnchorTopLeft)
		' The buttons end at 104 + 75 = 179 and 184 + 75 = 259, so Cancel's right edge lines up
		' with the text boxes (16 + 243 = 259).
		myButton1.ControlBuilder.SetControl(New System.Drawing.Point(104, 131), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceReplace)
		myButton2.ControlBuilder.SetControl(New System.Drawing.Point(184, 131), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)

		Me.ControlBox = False

		' Tab order follows the visual order: find text, replacement text, Replace, Cancel.
		myTextbox1.TabIndex = 1
		myTextbox2.TabIndex = 2
		myButton1.TabIndex = 3
		myButton2.TabIndex = 4

		Me.Controls.Add(myButton1)
		Me.Controls.Add(myButton2)
		Me.Controls.Add(myTextbox1)
		Me.Controls.Add(myTextbox2)
		Me.Controls.Add(myLabel1)
		Me.Controls.Add(myLabel2)

		Me.PerformLayout()

	End Sub

	''' <summary>
	''' Builds a fixed-size dialog asking for one value to put in front of every cell in a column.
	''' </summary>
	Public Sub FillBulkPrefix()

		Me.ClientSize = New System.Drawing.Size(275, 125)
		Me.Text = InterfaceStrings2.strFrInterfaceSpacePrefixtoentireColumn
		Me.FormBorderStyle = FormBorderStyle.FixedSingle

		' Uses the same button geometry as the replace dialog, shifted up to y 81 for the shorter
		' 125-pixel form.
		myButton1.ControlBuilder.SetControl(New System.Drawing.Point(104, 81), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacePrefix)
		myButton2.ControlBuilder.SetControl(New System.Drawing.Point(184, 81), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
		myTextbox1.Builder.SetControl(New System.Drawing.Point(16, 29), New System.Drawing.Size(243, 20), AnchorLayouts.AnchorTopLeft)
		myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(13, 13), New System.Drawing.Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEnterprefixvalueDP)

		Me.ControlBox = False

		myTextbox1.TabIndex = 1
		myButton1.TabIndex = 2
		myButton2.TabIndex = 3

		Me.Controls.Add(myButton1)
		Me.Controls.Add(myButton2)
		Me.Controls.Add(myTextbox1)
		Me.Controls.Add(myLabel1)

		Me.PerformLayout()

	End Sub

	''' <summary>
	''' Builds the suffix dialog, identical to the prefix one except for its captions and
	''' action-button width.
	''' </summary>
	Public Sub FillBulkSuffix()

		Me.ClientSize = New System.Drawing.Size(275, 125)
		Me.Text = InterfaceStrings2.strFrInterfaceSpaceSuffixtoentireColumn
		Me.FormBorderStyle = FormBorderStyle.FixedSingle

		' The wider button starts at 84, so it still ends at 179 and keeps the 5-pixel gap before
		' Cancel at 184.
		myButton1.ControlBuilder.SetControl(New System.Drawing.Point(84, 81), New System.Drawing.Size(95, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceSuffix)
		myButton2.ControlBuilder.SetControl(New System.Drawing.Point(184, 81), New System.Drawing.Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
		myTextbox1.Builder.SetControl(New System.Drawing.Point(16, 29), New System.Drawing.Size(243, 20), AnchorLayouts.AnchorTopLeft)
		myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(13, 13), New System.Drawing.Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEntersuffixvalueDP)

		Me.ControlBox = False

		myTextbox1.TabIndex = 1
		myButton1.TabIndex = 2
		myButton2.TabIndex = 3

		Me.Controls.Add(myButton1)
		Me.Controls.Add(myButton2)
		Me.Controls.Add(myTextbox1)
		Me.Controls.Add(myLabel1)

		Me.PerformLayout()

	End Sub

	''' <summary>
	''' Builds the picker shown when a list holds several object types, with one radio button per
	''' type inside a group box.
	''' </summary>
	Public Sub FillBulkLoadListView()

		' Only radio buttons 3 to 5 are constructed here; 1 and 2 are existing fields that get
		' repositioned.
		myRadioButton3 = New myRadioButton()
		myRadioButton4 = New myRadioButton()
		myRadioButton5 = New myRadioButton()

        Me.ClientSize = New System.Drawing.Size(360, 320)
        Me.FormBorderStyle = FormBorderStyle.FixedSingle
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceMultipleObjectTypesFound

		' Anchored bottom-left while the group box below anchors on all sides.
		myLabel1.ControlBuilder.SetControl(New System.Drawing.Point(7, 20), New System.Drawing.Size(340, 46), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceMultipleobjecttypeshavebeenfoundaslistviewitems)
		myGroupBox1.FScs.SetControl(New System.Drawing.Point(4, 60), New System.Drawing.Size(352, 200), AnchorLayouts.AnchorAllSides)
		' The radio buttons are placed 30 pixels apart from y 40 to 160, which fits within the
		' group box's 200-pixel height.
		myRadioButton1.Builder.SetControl(New System.Drawing.Point(20, 40), New System.Drawing.Size(100, 17), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceUsers)
		myRadioButton2.Builder.SetControl(New System.Drawing.Point(20, 70), New System.Drawing.Size(100, 17), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceComputers)
		myRadioButton3.Builder.SetControl(New System.Drawing.Point(20, 100), New System.Drawing.Size(100, 17), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceGroups)
		myRadioButton4.Builder.SetControl(New System.Drawing.Point(20, 130), New System.Drawing.Size(100, 17), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceContacts)
		myRadioButton5.Builder.SetControl(New System.Drawing.Point(20, 160), New System.Drawing.Size(100, 17), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfaceOrganizationalsUnits)
		myButton1.ControlBuilder.SetControl(New System.Drawing.Point(194, 276), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceLoad)
		myButton2.ControlBuilder.SetControl(New System.Drawing.Point(276, 276), New System.Drawing.Size(74, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

		' Turning AutoSize off keeps the label at its 340 by 46 size, so long text wraps inside
		' that box.
		myLabel1.AutoSize = False

		' Users is checked from the start, so it is the selection unless another enabled button is
		' chosen.
		myRadioButton1.Checked = True

		' All five buttons start disabled in this method.
		myRadioButton1.Enabled = False
		myRadioButton2.Enabled = False
		myRadioButton3.Enabled = False
		myRadioButton4.Enabled = False
		myRadioButton5.Enabled = False

		' Only the load button gets an explicit tab index; Cancel and the radio buttons keep their
		' defaults.
		myButton1.TabIndex = 1

		myGroupBox1.Controls.Add(myRadioButton1)
		myGroupBox1.Controls.Add(myRadioButton2)
		myGroupBox1.Controls.Add(myRadioButton3)
		myGroupBox1.Controls.Add(myRadioButton4)
		myGroupBox1.Controls.Add(myRadioButton5)

		Me.Controls.Add(myLabel1)
		Me.Controls.Add(myGroupBox1)
		Me.Controls.Add(myButton1)
		Me.Controls.Add(myButton2)

		Me.PerformLayout()

	End Sub

End Class
End Namespace

' Builds a form whose controls and layout depend on a form-type string, and later rebuilds or
' adjusts that form. BuildForm runs a fixed chain: it creates the controls, copies shared form
' references from the form that opened this one, parses the type, then hands Me to the
' BuildInherited, BuildControls and BuildForm builders, registers the form and may hide the main
' window. BuildRefresh repeats only the control and layout steps and keeps the current size. The
' IsOpening flag and CurSet work together so the wait cursor stays on until the whole build
' finishes. The rest sets the text and visibility of optional buttons from settings and the
' inherited item, and takes progress callbacks while printers are listed.
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "variables"

#Region "form vars"
    Public myIsHasRun As Boolean = True
    Public myIsCanRun As Boolean
    Private FirstList As ArrayList
    Private SecondList As ArrayList
    Private ThirdList As ArrayList
    Private FourthList As ArrayList
    Private FifthList As ArrayList
    Private CachedDelay As Double
#End Region

#Region "public vars"

    ''' <summary>
    ''' The form that opened this one. It is set only by the constructor that takes a FormSecond.
    ''' CopyAskingFormReferences reads its form references, and CurSet also changes its cursor.
    ''' </summary>
    Public AskingForm As FormSecond
    ''' <summary>
    ''' Parsed by SetFormType from the string passed to BuildForm. RegisterOpenForm, HideToolForm,
    ''' StopWait and SetExchange read it. BuildRefresh reuses the existing value and does not parse
    ''' it again.
    ''' </summary>
    Public FormType As BuildType
    Public CurrentRow As myDataGridViewRow
    Public PublicNode As myTreeNode
    Public HomeDirData As AddDirData
    Public ProfileDirData As AddDirData
    Public ButtonClicked As String
    Public OutPutText As String
    Public SID As String
    Public FileName As String
    Public DoType As String
    Public TimerInterval As Double
    Public IntDiep As Integer
    Public IntCachedHeight As Integer
    Public IntCachedWidth As Integer
    Public IsDoNot As Boolean
    Public IsClickedTwice As Boolean
    Public IsOnce As Boolean
    Public IsRunUpdate As Boolean
    Public IsLoaded As Boolean
    Public HasSecondCheckbox As Boolean
    Public IsKeepDisabled As Boolean
    Public IsInterrupted As Boolean
    ''' <summary>
    ''' While True, StopWait leaves the grid or list view cursor unchanged.
    ''' </summary>
    Public IsWait As Boolean
    ''' <summary>
    ''' True for the length of BuildForm, BuildRefresh or ToolstripRefresh. SetBusyState sets it,
    ''' and CurSet(False) does nothing while it is True.
    ''' </summary>
    Public IsOpening As Boolean

    'delegates
    Public WMIchange As WMIfolder

#End Region

#Region "forms"

    ''' <summary>
    ''' References to companion forms. When this form was opened by another FormSecond,
    ''' CopyAskingFormReferences takes most of these from that form, so a chain of opened windows
    ''' points at the same instances.
    ''' </summary>
    Public FormRoot As FormRoot
    Public FormBulk As FormBulk
    Public FormExchange As FormExchange
    Public FormHelp As FormHelp
    Public FormRemoteSam As FormRemoteSam
    Public FormProfile As FormProfile
    Public FormSettings As FormSettings
    Public FormObsoleteDirectories As FormObsoleteDirectories
    Public FormGetFileSystemAcls As FormGetFileSystemAcls
    Public FormGetActiveDirectoryAcls As FormGetActiveDirectoryAcls
    Public FormCopyToComputer As FormCopyToComputer
    Public FormAdSecurity As FormAdSecurity
    Public FormFsSecurity As FormFsSecurity
    Public FormFilterRemote As FormFilterRemote
    Public FormUsersAndPrinters As FormUsersAndPrinters
    Public FormSidHistory As FormSidHistory
    Public FormHomeDirectory As FormHomeDirectory
    Public FormComputerShut As FormComputerShut
    Public FormMembershipAD As FormMembershipAD
    Public FormMembershipSAM As FormMembershipSAM
    Public FormPropertiesAD As FormPropertiesAD
    Public FormPropertiesSAM As FormPropertiesSAM
    Public FormAccessToken As FormAccessToken
    Public FormAdMoveTo As FormAdMoveTo
    Public FormListViewToBulk As FormListViewToBulk
    Public FormBulkFillColumn As FormBulkFillColumn
    Public FormFindAdColumn As FormFindAdColumn
    Public FormTutorial As FormTutorial
    Public FormCheckforUpdate As FormCheckForUpdate
    Public FormExchangeCondition As FormExchangeCondition
    Public FormFindCurrentUser As FormFindCurrentUser
    Public FormCurrentUsers As FormCurrentUsers
    Public FormScanRemote As FormScanRemote
    Public FormLocalMultiple As FormLocalMultiple
    Public FormComputerInfo As FormComputerInfo
    Public FormRemoteCreds As FormRemoteCreds
    Public FormFindAndReplace As FormFindAndReplace
    Public FormDelete As FormDelete
    Public FormPickLdapPath As FormPickLdapPath
    Public FormListAll As FormListAll
    Public FormProcess As FormProcess
    Public FormService As FormService
    Public FormDependencies As FormDependencies
    Public FormLicense As FormLicense
    Public FormAdSearch As FormAdSearch
    Public FormColumns As FormColumns
    Public FormGroupConvert As FormGroupConvert
    Public FormConnect As FormConnect
    Public FormMembershipCopy As FormMembershipCopy
    Public FormToBitmap As FormToBitmap
    Public FormEventOpen As FormEventOpen
    Public FormEventViewer As FormEventViewer
    Public FormEventEnter As FormEventEnter
    Public FormEnter As FormEnter
    Public FormSchema As FormSchema
    Public FormOutputBox As FormOutputBox
    Public FormNewWindow As FormNewWindow
    Public FormSendDesktopMessage As FormSendDesktopMessage

    'help forms
    Public FormWmiCreds As FormWMIcreds
    Public FormDrawAndMemberships As FormDrawAndMemberships
    Public FormEnterDraw As FormEnterDraw
    Public FormPropertiesLine As FormPropertiesLine
    Public FormRemoteDesktop As FormRemoteDesktop
    Public FormCompare As FormCompare
    Public FormRemoteDesktopStart As FormRemoteDesktopStart
    Public FormRemoteDesktopProps As FormRemoteDesktopProps
    Public FormFilterOnObsoleteSelect As FormFilterOnObsoleteSelect
    Public FormFilterOnObsolete As FormFilterOnObsolete
    Public FormFilterAdLastLogons As FormFilterAdLastLogons
    Public FormFilterDisabled As FormFilterDisabled
    Public FormFilterAdEmptyGroups As FormFilterAdEmptyGroups
    Public FormFilterAdAll As FormFilterAdAll
    Public FormFilterAdCrissCross As FormFilterAdCrissCross
    Public FormRemoteDesktopDistribute As FormRemoteDesktopDistribute
    Public FormRemoteDesktopUploadFiles As FormRemoteDesktopUploadFiles
    Public FormRemoteDesktopConfirmUpload As FormRemoteDesktopConfirmUpload
    Public FormRemoteDesktopConfirmDownload As FormRemoteDesktopConfirmDownload
    Public FormRDPFileWindow As FormRDPFileWindow
    Public FormShareFolder As FormShareFolder
    Public FormShareProps As FormShareProps
    Public FormListAdFolderProps As FormListAdFolderProps

#End Region

#Region "controls"

    ''' <summary>
    ''' InitializeControls gives this a new Container on every build and on every refresh.
    ''' </summary>
    Public components As System.ComponentModel.IContainer

    'custom objects
    Public myConMenuStrip As myContextMenuStrip
    Public myListView2 As myListView
    Public myListView3 As myListView
    Public myTreeView2 As myTreeView
    Public myTriStateTreeView1 As myTriStateTreeView

    'buttons
    Public myButton7 As myButton
    Public myButton8 As myButton
    Public myButton9 As myButton
    Public myButton10 As myButton
    Public myButton11 As myButton
    Public myButton12 As myButton
    Public myButton13 As myButton
    Public myButton14 As myButton
    Public myButton18 As myButton
    Public myButton19 As myButton
    Public myButton20 As myButton
    Public myButton21 As myButton
    Public myButton22 As myButton
    Public myButton23 As myButton

    'textboxes
    Public myTextbox3 As myTextbox
    Public myTextbox4 As myTextbox
    Public myTextbox5 As myTextbox
    Public myTextBox7 As myTextbox
    Public myTextBox8 As myTextbox
    Public myTextBox9 As myTextbox

    'checkboxes
    Public myCheckBox8 As myCheckBox
    Public myCheckBox9 As myCheckBox
    Public myCheckBox10 As myCheckBox
    Public myCheckBox11 As myCheckBox
    Public myCheckBox12 As myCheckBox
    Public myCheckBox13 As myCheckBox
    Public myCheckBox14 As myCheckBox
    Public myCheckBox15 As myCheckBox
    Public myCheckBox16 As myCheckBox
    Public myCheckBox17 As myCheckBox
    Public myCheckBox18 As myCheckBox
    Public myCheckBox19 As myCheckBox
    Public myCheckBox20 As myCheckBox
    Public myCheckBox21 As myCheckBox
    Public myCheckBox22 As myCheckBox
    Public myCheckBox23 As myCheckBox
    Public myCheckBox24 As myCheckBox
    Public myCheckBox25 As myCheckBox
    Public myCheckBox26 As myCheckBox

    'radiobuttons
    Public myRadioButton1 As myRadioButton
    Public myRadioButton2 As myRadioButton
    Public myRadioButton3 As myRadioButton
    Public myRadioButton6 As myRadioButton
    Public myRadioButton7 As myRadioButton

    'labels
    Public myLabel5 As myLabel
    Public myLabel6 As myLabel
    Public myLabel7 As myLabel
    Public myLabel8 As myLabel
    Public myLabel9 As myLabel
    Public myLabel10 As myLabel
    Public myLabel13 As myLabel
    Public myLabel14 As myLabel
    Public myLabel15 As myLabel
    Public myLabel16 As myLabel
    Public myLabel17 As myLabel
    Public myLabel19 As myLabel
    Public myLabel20 As myLabel
    Public myLabel21 As myLabel

    'datagrid
    Public myDataGridView3 As myDataGridView
    Public myDataGridView4 As myDataGridView

    'combobox
    Public myComboBox2 As myComboBox
    Public myComboBox3 As myComboBox
    Public myComboBox4 As myComboBox
    Public myCombobox5 As myComboBox

    'progressbar

    'checkedlistbox
    Public myCheckedListBox1 As myCheckedListBox

    'listbox
    Public myListBox3 As myListbox
    Public myListBox4 As myListbox
    Public myListBox5 As myListbox
    Public myListBox6 As myListbox
    Public myListBox7 As myListbox
    Public myListBox8 As myListbox

    'panels
    Public myPanel3 As myPanel

    'groupbox
    Public myGroupBox3 As myGroupBox
    Public myGroupBox4 As myGroupBox
    Public myGroupBox5 As myGroupBox
    Public myGroupBox6 As myGroupBox
    Public myGroupBox7 As myGroupBox
    Public myGroupBox8 As myGroupBox
    Public myGroupBox9 As myGroupBox
    Public myGroupBox10 As myGroupBox
    Public myGroupBox11 As myGroupBox
    Public myGroupBox12 As myGroupBox
    Public myGroupBox13 As myGroupBox
    Public myGroupBox14 As myGroupBox
    Public myGroupBox15 As myGroupBox
    Public myGroupBox16 As myGroupBox
    Public myGroupBox17 As myGroupBox
    Public myGroupBox18 As myGroupBox
    Public myGroupBox19 As myGroupBox
    Public myGroupBox20 As myGroupBox
    Public myGroupBox21 As myGroupBox
    Public myGroupBox22 As myGroupBox
    Public myGroupBox23 As myGroupBox
    Public myGroupBox24 As myGroupBox
    Public myGroupBox25 As myGroupBox
    Public myGroupBox26 As myGroupBox
    Public myGroupBox27 As myGroupBox
    Public myGroupBox28 As myGroupBox
    Public myGroupBox29 As myGroupBox
    Public mygroupbox30 As myGroupBox
    Public myGroupbox31 As myGroupBox
    Public myGroupBox32 As myGroupBox
    Public myGroupBox33 As myGroupBox
    Public myGroupBox34 As myGroupBox
    Public myGroupBox35 As myGroupBox
    Public myGroupBox36 As myGroupBox
    Public myGroupBox37 As myGroupBox
    Public myGroupBox38 As myGroupBox

    'statusbar
    Public mySplitContainer1 As mySplitContainer
    Public myDrawBox1 As myDrawBox
    Public myDrawDesktop1 As myDrawDesktop

    'tab control
    Public myTabPage1 As myTabPage
    Public myTabPage2 As myTabPage
    Public myTabPage3 As myTabPage
    Public myTabPage4 As myTabPage
    Public myTabPage6 As myTabPage
    Public myTabPage7 As myTabPage
    Public myTabPage8 As myTabPage

    'timer
    Public myTimer1 As myTimer

    'date time picker
    Public myDateTimePicker1 As myDateTimePicker
    Public myDateTimePicker2 As myDateTimePicker

    'link labels
    Public myLinkLabel2 As myLinkLabel
    Public myLinkLabel3 As myLinkLabel
    Public myLinkLabel4 As myLinkLabel

    'text box
    Public myRichTextBox2 As myRichTextBox
    Public myRichTextBox3 As myRichTextBox
    Public myRichTextBox4 As myRichTextBox
    Public myRichTextBox5 As myRichTextBox
    Public myRichTextBox6 As myRichTextBox

    'images
    Public myPictureBox1 As myPictureBox
    Public myPictureBox2 As myPictureBox

    'toolstrip
    Public myToolStrip1 As myToolStrip

#End Region

#End Region

#Region "constructor"

    ''' <summary>
    ''' Makes this instance the one stored in UiControls.SecondForm, whose cursor CurSet changes.
    ''' Neither constructor builds controls, so BuildForm must be called before the control fields
    ''' are used.
    ''' </summary>
    Public Sub New()
        UiControls.SecondForm = Me
    End Sub

    ''' <summary>
    ''' Keeps the opener so BuildForm can copy its form references. UiControls.SecondForm is left
    ''' pointing at whatever instance set it before.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond)
        AskingForm = sForm
    End Sub

#End Region

#Region "Form Build Build Refresh"

    ''' <summary>
    ''' The order matters. Controls exist before any builder receives Me, and the shared references
    ''' are copied before the builders run. FormType is parsed before RegisterOpenForm and
    ''' HideToolForm read it.
    ''' </summary>
    Public Sub BuildForm(ByVal sFormType As String)

        Try

            'set cursor
            SetBusyState(True)

            ' Creates the control objects first so the control fields are set before the builders
            ' below receive Me.
            Me.InitializeControls()

            Me.CopyAskingFormReferences()

            'get form type
            Me.SetFormType(sFormType)

            'get form inherited data
            Me.LoadInherited()

            'make and set controls
            Me.LoadControls()

            'build form
            Me.LoadFormObjects()

            'add to global form collection
            Me.RegisterOpenForm()

            'if is tool, hide the main form
            Me.HideToolForm()

        Catch ex As Exception
            ' An exception from any step skips the steps after it and goes to ErrControl. The
            ' Finally block still clears the busy state, so the cursor does not stay stuck on
            ' wait.
            Dim eh As New ErrControl(ex)
            eh.FormErCon()
        Finally
            'end wait cursor
            SetBusyState(False)
        End Try

    End Sub

    Private Sub InitializeControls()
        ' Loads the window icon from the resources of Form1, not from this class, using the
        ' resource key held in WmiAdsiNames.
        Dim resources As New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.Icon = CType(resources.GetObject(WmiAdsiNames.IconResourceKey), System.Drawing.Icon)

        'components
        components = New System.ComponentModel.Container

        'myobjects
        myConMenuStrip = New myContextMenuStrip(Me)
        ' These objects are created again on every build and refresh, so each call replaces the
        ' previous instances held in these fields.
        myButton1 = New myButton()
        myButton2 = New myButton()
        myButton3 = New myButton()
        myButton4 = New myButton()
        myButton5 = New myButton()
        myButton6 = New myButton()
        myButton7 = New myButton()

        myTextbox1 = New myTextbox()
        myTextbox2 = New myTextbox()
        myTextbox3 = New myTextbox()
        myTextbox4 = New myTextbox()
        myTextbox5 = New myTextbox()
        myTextbox6 = New myTextbox()

        myCheckBox1 = New myCheckBox()
        myCheckBox2 = New myCheckBox()
        myCheckBox3 = New myCheckBox()

        myRadioButton1 = New myRadioButton()
        myRadioButton2 = New myRadioButton()

        myLabel1 = New myLabel()
        myLabel2 = New myLabel()
        myLabel3 = New myLabel()
        myLabel4 = New myLabel()
        myLabel5 = New myLabel()
        myLabel6 = New myLabel()
        myLabel7 = New myLabel()
        myLabel8 = New myLabel()
        myLabel9 = New myLabel()
        myLabel10 = New myLabel()
        myLabel11 = New myLabel()
        myLabel12 = New myLabel()

        myComboBox1 = New myComboBox()
        myComboBox2 = New myComboBox()

        myProgressBar1 = New myProgressBar()

        myListBox1 = New myListBox

        myCheckedListBox1 = New myCheckedListBox()

        myPanel1 = New myPanel()
        myPanel2 = New myPanel()
        myGroupBox1 = New myGroupBox()
        myGroupBox2 = New myGroupBox()
        myGroupBox3 = New myGroupBox()
        myGroupBox4 = New myGroupBox()
        myStatusStrip1 = New StatusStrip
        mySplitContainer1 = New mySplitContainer
        myToolStripStatusLabel1 = New ToolStripStatusLabel
        myDateTimePicker1 = New myDateTimePicker
        myTabControl1 = New myTabControl
        myTabPage1 = New myTabPage
        myTabPage2 = New myTabPage

        myLinkLabel1 = New myLinkLabel
        myLinkLabel2 = New myLinkLabel
        myLinkLabel3 = New myLinkLabel
        myLinkLabel4 = New myLinkLabel


        'set screen size
        Me.SuspendLayout()
        ' With Font scaling and a 6 by 13 design unit, layout scales by the ratio of the current
        ' font size to that base. For example, a font measuring 7 by 15 widens the layout by 7/6.
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        ' False applies the queued layout without forcing an immediate layout pass. The builders
        ' add the actual controls later.
        Me.ResumeLayout(False)

    End Sub

    Private Sub CopyAskingFormReferences()

        ' A form made with the parameterless constructor has no opener, so its form references
        ' keep their default values.
        If AskingForm Is Nothing Then
            Exit Sub
        End If

        ' Copies the references rather than creating new forms, so both windows work with the same
        ' companion form objects.
        Me.FormRoot = AskingForm.FormRoot
        Me.WMIchange = AskingForm.WMIchange
        Me.FormSettings = AskingForm.FormSettings
        Me.FormExchange = AskingForm.FormExchange
        Me.FormExchangeCondition = AskingForm.FormExchangeCondition
        Me.FormBulk = AskingForm.FormBulk
        Me.FormHelp = AskingForm.FormHelp
        Me.FormRemoteSam = AskingForm.FormRemoteSam
        Me.FormProfile = AskingForm.FormProfile
        Me.FormObsoleteDirectories = AskingForm.FormObsoleteDirectories
        Me.FormGetFileSystemAcls = AskingForm.FormGetFileSystemAcls
        Me.FormGetActiveDirectoryAcls = AskingForm.FormGetActiveDirectoryAcls
        Me.FormCopyToComputer = AskingForm.FormCopyToComputer
        Me.FormAdSecurity = AskingForm.FormAdSecurity
        Me.FormFsSecurity = AskingForm.FormFsSecurity
        Me.FormFilterRemote = AskingForm.FormFilterRemote
        Me.FormUsersAndPrinters = AskingForm.FormUsersAndPrinters
        Me.FormSidHistory = AskingForm.FormSidHistory
        Me.FormComputerShut = AskingForm.FormComputerShut
        Me.FormPropertiesAD = AskingForm.FormPropertiesAD
        Me.FormPropertiesSAM = AskingForm.FormPropertiesSAM
        Me.FormAccessToken = AskingForm.FormAccessToken
        Me.FormAdMoveTo = AskingForm.FormAdMoveTo
        Me.FormListViewToBulk = AskingForm.FormListViewToBulk
        Me.FormBulkFillColumn = AskingForm.FormBulkFillColumn
        Me.FormFindAdColumn = AskingForm.FormFindAdColumn
        Me.FormTutorial = AskingForm.FormTutorial
        FormCheckforUpdate = AskingForm.FormCheckforUpdate
        Me.FormFindCurrentUser = AskingForm.FormFindCurrentUser
        Me.FormCurrentUsers = AskingForm.FormCurrentUsers
        Me.FormScanRemote = AskingForm.FormScanRemote
        Me.FormLocalMultiple = AskingForm.FormLocalMultiple
        Me.FormComputerInfo = AskingForm.FormComputerInfo
        Me.FormRemoteCreds = AskingForm.FormRemoteCreds
        Me.FormFindAndReplace = AskingForm.FormFindAndReplace
        Me.FormDelete = AskingForm.FormDelete
        Me.FormPickLdapPath = AskingForm.FormPickLdapPath
        Me.FormListAll = AskingForm.FormListAll
        Me.FormProcess = AskingForm.FormProcess
        Me.FormService = AskingForm.FormService
        Me.FormDependencies = AskingForm.FormDependencies
        Me.FormLicense = AskingForm.FormLicense
        Me.FormAdSearch = AskingForm.FormAdSearch
        Me.FormColumns = AskingForm.FormColumns
        Me.FormGroupConvert = AskingForm.FormGroupConvert
        Me.FormConnect = AskingForm.FormConnect
        Me.FormMembershipCopy = AskingForm.FormMembershipCopy
        Me.FormToBitmap = AskingForm.FormToBitmap
        Me.FormEventOpen = AskingForm.FormEventOpen
        Me.FormEventViewer = AskingForm.FormEventViewer
        Me.FormEventEnter = AskingForm.FormEventEnter
        Me.FormEnter = AskingForm.FormEnter
        Me.FormSchema = AskingForm.FormSchema
        Me.FormOutputBox = AskingForm.FormOutputBox
        Me.FormNewWindow = AskingForm.FormNewWindow
        Me.FormSendDesktopMessage = AskingForm.FormSendDesktopMessage

        'help forms
        Me.FormWmiCreds = AskingForm.FormWmiCreds
        Me.FormDrawAndMemberships = AskingForm.FormDrawAndMemberships
        Me.FormEnterDraw = AskingForm.FormEnterDraw
        Me.FormPropertiesLine = AskingForm.FormPropertiesLine
        Me.FormRemoteDesktop = AskingForm.FormRemoteDesktop
        Me.FormCompare = AskingForm.FormCompare
        Me.FormRemoteDesktopStart = AskingForm.FormRemoteDesktopStart
        Me.FormRemoteDesktopProps = AskingForm.FormRemoteDesktopProps
        Me.FormFilterOnObsoleteSelect = AskingForm.FormFilterOnObsoleteSelect
        Me.FormFilterOnObsolete = AskingForm.FormFilterOnObsolete
        Me.FormFilterAdLastLogons = AskingForm.FormFilterAdLastLogons
        Me.FormFilterDisabled = AskingForm.FormFilterDisabled
        Me.FormFilterAdEmptyGroups = AskingForm.FormFilterAdEmptyGroups
        Me.FormFilterAdAll = AskingForm.FormFilterAdAll
        Me.FormFilterAdCrissCross = AskingForm.FormFilterAdCrissCross
        Me.FormRemoteDesktopDistribute = AskingForm.FormRemoteDesktopDistribute
        Me.FormRemoteDesktopUploadFiles = AskingForm.FormRemoteDesktopUploadFiles
        Me.FormRemoteDesktopConfirmUpload = AskingForm.FormRemoteDesktopConfirmUpload
        Me.FormRemoteDesktopConfirmDownload = AskingForm.FormRemoteDesktopConfirmDownload
        Me.FormRDPFileWindow = AskingForm.FormRDPFileWindow
        Me.FormShareFolder = AskingForm.FormShareFolder
        Me.FormShareProps = AskingForm.FormShareProps
        Me.FormListAdFolderProps = AskingForm.FormListAdFolderProps

    End Sub

    ''' <summary>
    ''' IsOpening is set before CurSet runs. On the way out it is cleared first, so the guard in
    ''' CurSet lets the cursor return to the default.
    ''' </summary>
    Private Sub SetBusyState(ByVal a As Boolean)
        Me.IsOpening = a
        Me.CurSet(a)
    End Sub

    ''' <summary>
    ''' Only wraps the raw type string in a BuildType. The flags used elsewhere, such as IsTool and
    ''' IsProperties, come from that object.
    ''' </summary>
    Private Sub SetFormType(ByVal sFormType As String)
        Me.FormType = New BuildType(sFormType)
    End Sub

    ''' <summary>
    ''' Each of the three builders receives this form and runs Load. BuildForm calls them in the
    ''' order inherited data, controls, then form objects, and BuildRefresh calls only the last two.
    ''' </summary>
    Private Sub LoadInherited()
        Dim InheritClass As New BuildInherited(Me)
        InheritClass.Load()
    End Sub

    Private Sub LoadControls()
        Dim ThisControls As New BuildControls(Me)
        ThisControls.Load()
    End Sub

    Private Sub LoadFormObjects()
        Dim ThisForm As New BuildForm(Me)
        ThisForm.Load()
    End Sub

    Private Sub RegisterOpenForm()
        ' Forms of the ask or message box type are never added to the open-form list.
        If Me.FormType.TypeIsAskAndMessagebox Then
            Exit Sub
        End If

        ' Adds the form to the global list of open forms.
        ListCaches.Cache1.Add(Me)
    End Sub

    Private Sub HideToolForm()
        If Not Me.FormType.IsTool Then
            Exit Sub
        End If

        ' Setting Opacity to zero makes the main window invisible while leaving it open.
        My.Forms.Form1.Opacity = 0R
    End Sub

    ''' <summary>
    ''' Rebuilds the controls and layout in place. It keeps the existing FormType and inherited data
    ''' because SetFormType, LoadInherited and CopyAskingFormReferences are not called again.
    ''' </summary>
    Public Sub BuildRefresh()

        Try

            ' The size is captured before the controls are cleared so the rebuild cannot lose the
            ' user's window size.
            Dim MyFormSize As Size = New Size(Me.Width, Me.Height)
            SetBusyState(True)

            'form
            Me.Controls.Clear()
            ' Recreating the controls also sets the icon and scaling again and centers the start
            ' position, but StartPosition has no effect on a form that is already shown.
            Me.InitializeControls()

            Me.LoadControls()
            Me.LoadFormObjects()
            ' Puts the saved size back, or, if the window is maximized, toggles the state so the
            ' new layout fills the screen.
            Me.RestoreSize(MyFormSize)
            Me.ResetMaximizedState()
            Me.Refresh()

        Catch ex As Exception
            Dim eh As New ErrControl(ex)
            eh.FormErCon()
        Finally
            SetBusyState(False)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds only the items of the tool strip by clearing it and asking it to add its RDP items
    ''' again, without touching the rest of the form.
    ''' </summary>
    Public Sub ToolstripRefresh()

        Try

            SetBusyState(True)

            myToolStrip1.Items.Clear()
            myToolStrip1.AddRDPItems()

        Catch ex As Exception
            Dim eh As New ErrControl(ex)
            eh.FormErCon()
        Finally
            SetBusyState(False)
        End Try

    End Sub

    ''' <summary>
    ''' A maximized window keeps its maximized bounds. Setting Size here would only change the
    ''' bounds it returns to when restored.
    ''' </summary>
    Private Sub RestoreSize(ByVal a As System.Drawing.Size)
        If Me.WindowState = FormWindowState.Maximized Then
            Exit Sub
        End If

        Me.Size = a
    End Sub

    ''' <summary>
    ''' Switching to Normal and back to Maximized makes a window that is already maximized lay out
    ''' its newly built controls at full-screen size. A normal window is left alone.
    ''' </summary>
    Private Sub ResetMaximizedState()
        If Not Me.WindowState = FormWindowState.Maximized Then
            Exit Sub
        End If

        Me.WindowState = FormWindowState.Normal
        Me.WindowState = FormWindowState.Maximized
    End Sub

#End Region

#Region "set cursor"

    ''' <summary>
    ''' Applies the same cursor to three forms: the opener if there is one, the form stored in
    ''' UiControls.SecondForm, and this form. A reset request is ignored while IsOpening is True.
    ''' For example, a builder calling CurSet(False) in the middle of BuildForm leaves the wait
    ''' cursor on until SetBusyState(False) runs.
    ''' </summary>
    Public Sub CurSet(ByVal sBoolWait As Boolean)
        Try

            If sBoolWait Then
                If Not Me.AskingForm Is Nothing Then
                    Me.AskingForm.Cursor = Cursors.WaitCursor
                End If

                UiControls.SecondForm.Cursor = Cursors.WaitCursor
                Me.Cursor = Cursors.WaitCursor
            Else
                ' This guard applies only to the reset path. Setting the wait cursor always goes
                ' through.
                If IsOpening Then Exit Sub

                If Not Me.AskingForm Is Nothing Then
                    Me.AskingForm.Cursor = Cursors.Default
                End If

                UiControls.SecondForm.Cursor = Cursors.Default
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Dim eh As New ErrControl(ex)
            eh.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Widening by one pixel and then shrinking back raises two size changes, which makes the form
    ''' lay itself out again while ending at the same width.
    ''' </summary>
    Public Sub Widen()
        Me.Width = Me.Width + 1
        Me.Width = Me.Width - 1
    End Sub

#End Region

#Region "form control"

    ''' <summary>
    ''' Each guard exits with the button left in whatever state it already had. The button is only
    ''' made visible when every check passes.
    ''' </summary>
    Public Sub SetExchange()
        Try

            'disabled by setting
            If Helpers.AppHelper.SettingDisableExchange Then Exit Sub

            'only show for properties pages
            If Not Me.FormType.IsProperties Then Exit Sub

            'only show for domains that support exchange
            If Not Me.InheritedItem.AddDomain.IsExchange Then Exit Sub

            'only show for users groups contacts and dynamic distribution lists
            If (Not (Me.InheritedItem.IsUser Or Me.InheritedItem.IsGroup Or Me.InheritedItem.IsContact Or _
                    Me.InheritedItem.IsDynamicDistributionList)) Then Exit Sub

            'is not a button
            If myButton16 Is Nothing Then Exit Sub

            ' An item that already has Exchange gets the general Exchange caption. Otherwise the
            ' caption offers to create a mailbox for users or to establish mail for groups,
            ' dynamic lists and contacts. For example, a group without Exchange whose path is not
            ' restricted ends with the establish-mail text and a visible button.
            If Me.InheritedItem.IsUser Then
                If Me.InheritedItem.IsExchange Then
                    myButton16.Text = InterfaceStrings2.strFrInterfaceExchange
                Else
                    ' A restricted path exits before the visibility line, so no create option is
                    ' shown for it.
                    Dim aIsRestricted As New AppIsRestricted(Me.InheritedItem.AdsPath)
                    If aIsRestricted.GetIsRestricted Then
                        Exit Sub
                    End If
                    myButton16.Text = InterfaceStrings2.strFrInterfaceCreateMailbox
                End If
            ElseIf Me.InheritedItem.IsGroup Or Me.InheritedItem.IsDynamicDistributionList Then
                If Me.InheritedItem.IsExchange Then
                    myButton16.Text = InterfaceStrings2.strFrInterfaceExchange
                Else
                    Dim aIsRestricted As New AppIsRestricted(Me.InheritedItem.AdsPath)
                    If aIsRestricted.GetIsRestricted Then
                        Exit Sub
                    End If
                    myButton16.Text = InterfaceStrings2.strFrInterfaceEstablishMail
                End If
            ElseIf Me.InheritedItem.IsContact Then
                If Me.InheritedItem.IsExchange Then
                    myButton16.Text = InterfaceStrings2.strFrInterfaceExchange
                Else
                    Dim aIsRestricted As New AppIsRestricted(Me.InheritedItem.AdsPath)
                    If aIsRestricted.GetIsRestricted Then
                        Exit Sub
                    End If
                    myButton16.Text = InterfaceStrings2.strFrInterfaceEstablishMail
                End If
            End If
            ' This is reached only when one of the three kinds matched and no restriction check
            ' caused an exit.
            myButton16.Visible = True

        Catch ex As Exception
            Dim eh As New ErrControl(ex)
            eh.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other button setters, this has no Try block, so any exception reaches the caller.
    ''' The button stays hidden for local users, local groups and items flagged as deleted.
    ''' </summary>
    Public Sub SetSecurity()

        'disabled by setting
        If Helpers.AppHelper.SettingDisableViewSecurity Then Exit Sub

        If Me.InheritedItem.IsLocalUser Then Exit Sub
        If Me.InheritedItem.IsLocalGroup Then Exit Sub
        If Me.InheritedItem.IsDelobject Then Exit Sub

        'is not a button
        If myButton17 Is Nothing Then Exit Sub

        myButton17.Visible = True

    End Sub

    ''' <summary>
    ''' When the form type marks both the grid and the list view, only the grid cursor is reset.
    ''' </summary>
    Public Sub StopWait()
        If Me.IsWait Then Exit Sub
        If Me.FormType.IsCursorWaitGrid Then
            myDataGridView1.Cursor = Cursors.Default
        ElseIf Me.FormType.IsCursorWaitListView Then
            myListView1.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The abort flag is passed unchanged to each thread. Empty slots in the list are skipped.
    ''' </summary>
    Public Sub FinishKillThreads(ByVal sBoolAbort As Boolean)
        Try
            ' Because the loop sits inside the Try, an exception from one thread stops the loop
            ' and the threads after it are not reached.
            For i As Integer = 0 To Me.ArrFSAllThreads.Count - 1
                Dim FSThread As AllThreads = CType(Me.ArrFSAllThreads(i), AllThreads)
                If FSThread Is Nothing Then
                Else
                    FSThread.KillThread(sBoolAbort)
                End If
            Next
        Catch ex As Exception
            Dim eh As New ErrControl(ex)
            eh.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The four helpers run in a fixed order. If an item matched more than one kind, the caption
    ''' from the last matching helper would remain.
    ''' </summary>
    Public Sub SetButtonDraw()

        'disabled by setting
        If Helpers.AppHelper.SettingDisableDrawMembers Then Exit Sub

        'is button not null
        If myButton15 Is Nothing Then Exit Sub

        'set button groups
        Me.SetGroupDrawButton()

        'set button users
        Me.SetUserDrawButton()

        'set buttons contact
        Me.SetContactDrawButton()

        'set buttons computer
        Me.SetComputerDrawButton()

    End Sub

    ''' <summary>
    ''' Groups get the draw-members caption. Users, contacts and computers each get the
    ''' draw-memberships caption from their own helper.
    ''' </summary>
    Private Sub SetGroupDrawButton()
        'is group item
        If Not Me.InheritedItem.IsGroup Then Exit Sub

        myButton15.Text = InterfaceStrings2.strFrInterfaceDrawMembers
        myButton15.Visible = True

    End Sub

    Private Sub SetUserDrawButton()
        'is user item
        If Not Me.InheritedItem.IsUser Then Exit Sub

        myButton15.Text = InterfaceStrings2.strFrInterfaceDrawMemberships
        myButton15.Visible = True

    End Sub

    Private Sub SetContactDrawButton()
        'is contact item
        If Not Me.InheritedItem.IsContact Then Exit Sub

        myButton15.Text = InterfaceStrings2.strFrInterfaceDrawMemberships
        myButton15.Visible = True

    End Sub

    Private Sub SetComputerDrawButton()
        'is computer item
        If Not Me.InheritedItem.IsComputer Then Exit Sub

        myButton15.Text = InterfaceStrings2.strFrInterfaceDrawMemberships
        myButton15.Visible = True

    End Sub

    ''' <summary>
    ''' This button is also used by SetExchange. SetExchange never handles computers, so for a
    ''' computer only this method sets its caption.
    ''' </summary>
    Public Sub SetButtonControl()

        'disabled by setting
        If Helpers.AppHelper.SettingDisableDesktopControl Then Exit Sub

        'is computer
        If Not Me.InheritedItem.IsComputer Then Exit Sub

        If myButton16 Is Nothing Then Exit Sub

        myButton16.Text = InterfaceStrings2.strFrInterfaceControlDesktop
        myButton16.Visible = True

    End Sub

#End Region

    ''' <summary>
    ''' Called once for each progress step of the printer listing. A non-null item is added to
    ''' myListView1 and the tool strip is refreshed. The output box is written on every call, even
    ''' when no item is passed.
    ''' </summary>
    Public Sub DelegatePrinters(ByVal sIntPercentComplete As Integer, ByVal slItem As myListViewItem)
        Try

            If Not slItem Is Nothing Then
                Dim ThisObject As New ADListView(slItem, myListView1)
                ThisObject.AddItem()
                Helpers.ToPageHelper.ToolStrip(Me, Me.myListView1.GetType)
            End If

            Dim ThisWriter As New WriteOutput
            ThisWriter.WriteArrayToBox()

            ' A ProgressBar throws when the value is outside its Minimum to Maximum range. That
            ' exception goes to ErrControl, and the completion branch below is then skipped.
            myProgressBar1.Value = sIntPercentComplete

            ' Exactly 100 ends the run. It stops the temporary service on FormUsersAndPrinters,
            ' then hides and zeroes the bar. For example, a call with 40 only moves the bar, while
            ' a call with 100 and no item stops the service and finalizes the tool strip.
            If sIntPercentComplete = 100 Then
                Me.FormUsersAndPrinters.myInfo.TempService.StopService()
                myProgressBar1.Visible = False
                myProgressBar1.Value = 0
                Helpers.ToPageHelper.ToolStripFinal(Me, Me.myListView1.GetType)
            End If
        Catch ex As Exception
            Dim eh As New ErrControl(ex)
            eh.FormErCon()
        End Try
    End Sub

End Class
End Namespace

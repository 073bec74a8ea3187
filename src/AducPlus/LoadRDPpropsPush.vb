' Loads a full set of RDP push settings from an SFRdpServiceProps into the shared FormSecond.
' These cover start mode, listen ports, the user, computer and address lists, and the notify,
' stop, disable and remove session options. LoadToForm sets the title, group boxes, five tree
' nodes and the combo before LoadDataToControls, because SetupStartMode searches the combo's bound
' items. Errors at any step are reported through ErrControl, and the form is closed while
' invisible.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
''' <summary>
''' Loading data into a RDP Session GPO Push Form 
''' </summary>
Public Class LoadRDPpropsPush

    Dim frm As FormSecond
    Dim pushProps As SFRdpServiceProps

    ''' <summary>
    ''' constructor
    ''' </summary>
    ''' <param name="RemoteDesktopService"></param>
    Public Sub New(ByVal RemoteDesktopService As FormRemoteDesktopProps)
        frm = RemoteDesktopService.Form
        pushProps = RemoteDesktopService.PushProps
    End Sub
    ''' <summary>
    ''' Order matters here: if the combo were not bound before LoadDataToControls, SetupStartMode
    ''' would find no items and leave the selection unset.
    ''' </summary>
    Public Sub LoadToForm()
        Try
            LoadFormText()
            SetupGroupBoxes()
            AddTreeNodes()
            LoadComboBox()
            LoadDataToControls()
            frm.Show()
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
            frm.Opacity = 0
            frm.Show()
            frm.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Set Form text
    ''' </summary>
    Private Sub LoadFormText()
        frm.Text = InterfaceStrings2.strFrInterfaceSpaceServiceandSessionProperties
    End Sub
    ''' <summary>
    ''' Groupbox setup visible properties
    ''' </summary>
    Private Sub SetupGroupBoxes()
        frm.myGroupBox1.Visible = True
        frm.myGroupBox2.Visible = False
        frm.myGroupBox3.Visible = False
        frm.myGroupBox8.Visible = False
        frm.myGroupBox10.Visible = False
        frm.myGroupBox13.Visible = False
    End Sub
    ''' <summary>
    ''' Add Treeview nodes
    ''' </summary>
    Private Sub AddTreeNodes()
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceServiceproperties))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceServiceListenPorts))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceSessionRestrictions))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceOnSessionNotify))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceOnSessionEnd))
    End Sub
    ''' <summary>
    ''' Loading combobox
    ''' </summary>
    Private Sub LoadComboBox()
        ' A new BindingContext keeps this combo's current position separate from other bound
        ' controls on the form, and the list is rebuilt on every call.
        frm.myComboBox1.BindingContext = New BindingContext
        frm.myComboBox1.DataSource = GetComboBoxData()
        frm.myComboBox1.DisplayMember = ResourceStrings.ResourceStringUpperA
    End Sub
    ''' <summary>
    ''' Returns list of combobox data
    ''' </summary>
    ''' <returns></returns>
    Private Function GetComboBoxData() As ArrayList
        Dim Back = New ArrayList
        Back.Add(New AddFilterSet(WmiLabels.strFrStartMode, MenuStrings.strFrMenuServiceStartModeAutomatic))
        Back.Add(New AddFilterSet(WmiLabels.strFrStartMode, MenuStrings.strFrMenuServiceStartModeManual))
        Return Back
    End Function
    ''' <summary>
    ''' Loading Data to Form Controls
    ''' </summary>
    Private Sub LoadDataToControls()
        SetupStartMode()
        SetupPorts()
        LoadCustomPorts()
        AddCustomUsers()
        AddCustomComputers()
        AddCustomAddresses()
        SetupSessionOptions()
    End Sub
    ''' <summary>
    ''' Setup Start Mode
    ''' </summary>
    Private Sub SetupStartMode()
        ' Without a stored start mode, the combo keeps the selection it received from binding.
        If pushProps.StartMode Is Nothing Then Exit Sub
        For Each item2 As AddFilterSet In frm.myComboBox1.Items
            ' Entries are matched by Value, so the stored AddFilterSet need not be one of the
            ' list's own instances. The loop stops at the first match and leaves the selection
            ' untouched if nothing matches.
            If item2.Value = pushProps.StartMode.Value Then
                frm.myComboBox1.SelectedItem = item2
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Setup Port numbers
    ''' </summary>
    Private Sub SetupPorts()
        ' Any port away from its default, checked from port 1 onward, selects the custom radio and
        ' shows myGroupBox12. When all three are at default, myRadioButton1 is selected and the
        ' box is hidden.
        If pushProps.Port1.PortNumber <> Helpers.Delimiters.SettingPortOne Then
            frm.myRadioButton2.Checked = True
            frm.myGroupBox12.Visible = True
        ElseIf pushProps.Port2.PortNumber <> Helpers.Delimiters.SettingPortTwo Then
            frm.myRadioButton2.Checked = True
            frm.myGroupBox12.Visible = True
        ElseIf pushProps.Port3.PortNumber <> Helpers.Delimiters.SettingPortThree Then
            frm.myRadioButton2.Checked = True
            frm.myGroupBox12.Visible = True
        Else
            frm.myGroupBox12.Visible = False
            frm.myRadioButton1.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Custom ports
    ''' </summary>
    Private Sub LoadCustomPorts()
        frm.myTextbox3.Text = pushProps.Port1.PortNumber.ToString
        frm.myTextbox4.Text = pushProps.Port2.PortNumber.ToString
        frm.myTextbox5.Text = pushProps.Port3.PortNumber.ToString
    End Sub
    ''' <summary>
    ''' Add Custom Users
    ''' </summary>
    Private Sub AddCustomUsers()
        ' Each of the three lists is optional, and Nothing simply skips it. The stored items are
        ' added to the list view as they are.
        If pushProps.ArrLview1Items Is Nothing Then Exit Sub
        For Each item As myListViewItem In pushProps.ArrLview1Items
            frm.myListView1.Items.Add(item)
        Next
    End Sub
    ''' <summary>
    ''' Add Custom Computers
    ''' </summary>
    Private Sub AddCustomComputers()
        If pushProps.ArrLview2Items Is Nothing Then Exit Sub
        For Each item As myListViewItem In pushProps.ArrLview2Items
            frm.myListView2.Items.Add(item)
        Next
    End Sub
    ''' <summary>
    ''' Add Custom IP Ranges
    ''' </summary>
    Private Sub AddCustomAddresses()
        If pushProps.ArrLBoxItems Is Nothing Then Exit Sub
        ' The address entries are already myOutputBoxItem objects here, whereas the service loader
        ' wraps plain strings.
        For Each item As myOutputBoxItem In pushProps.ArrLBoxItems
            frm.myListBox1.Items.Add(item)
        Next
    End Sub
    ''' <summary>
    ''' Set if session will configured to Notify
    ''' </summary>
    Private Sub SetupSessionOptions()
        ' Each flag maps straight onto one check box, so an unset flag clears a box rather than
        ' leaving an earlier check in place.
        frm.myCheckBox4.Checked = pushProps.IsNotify
        frm.myCheckBox1.Checked = pushProps.IsStop
        frm.myCheckBox2.Checked = pushProps.IsDisable
        frm.myCheckBox3.Checked = pushProps.IsRemove
    End Sub
End Class
End Namespace

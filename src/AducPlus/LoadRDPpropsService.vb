' Loads the current RDP service configuration of a computer, or of a selected service item, into
' the shared FormSecond for changing it. The data comes from SFRemoteDesktopStartProps through
' three read-only properties. ServiceItem holds the installed service, ServiceProps its start
' mode, and CommandItems the ports, users, computers, address ranges and notify flag. LoadToForm
' first runs CheckServiceInstalled, which closes the form when a non-service item has no service
' item recorded. Otherwise the title, group boxes, tree nodes and combo are set before the data
' loaders run and the form is shown. Exceptions end in ErrControl and an invisible close.
Imports System.DirectoryServices
Imports Localization
Namespace AducPlus
''' <summary>
''' Loading data into a RDP Service Session Form 
''' </summary>
Public Class LoadRDPpropsService
    Dim frm As FormSecond
    Dim startProps As SFRemoteDesktopStartProps
    ''' <summary>
    ''' constructor
    ''' </summary>
    ''' <param name="RemoteDesktopService"></param>
    Public Sub New(ByVal RemoteDesktopService As FormRemoteDesktopProps)
        frm = RemoteDesktopService.Form
        startProps = RemoteDesktopService.Props
    End Sub
    ''' <summary>
    ''' Loading to Form
    ''' </summary>
    Public Sub LoadToForm()
        Try
            ' True means the form has already been closed after the message, so the remaining
            ' steps are skipped.
            If CheckServiceInstalled() Then Return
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
    ''' Get Form text
    ''' </summary>
    Private Sub LoadFormText()

        ' A computer item supplies its own text for the title, and a service item supplies its
        ' computer name. Any other item leaves the title unchanged.
        If frm.InheritedItem.IsComputer Then
            frm.Text = InterfaceStrings2.strFrInterfaceSpaceChangeRDPService(frm.InheritedItem.Text)
        ElseIf frm.InheritedItem.IsWin32_Service Then
            frm.Text = InterfaceStrings2.strFrInterfaceSpaceChangeRDPService(frm.InheritedItem.Data.Computer)
        End If
    End Sub
    ''' <summary>
    ''' Groupbox setup visible properties
    ''' </summary>
    ''' 
    Private Sub SetupGroupBoxes()
        frm.myGroupBox1.Visible = True
        frm.myGroupBox2.Visible = False
        frm.myGroupBox3.Visible = False
        frm.myGroupBox8.Visible = False
        frm.myGroupBox10.Visible = False
        frm.myGroupBox13.Visible = False
    End Sub
    ''' <summary>
    ''' Add Treeview Items
    ''' </summary>
    Private Sub AddTreeNodes()
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceServiceproperties))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceServiceListenPorts))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceSessionRestrictions))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceOnSessionNotify))
    End Sub
    ''' <summary>
    ''' Loading combobox
    ''' </summary>
    Private Sub LoadComboBox()
        ' The combo is bound before LoadDataToControls because SetupStartMode iterates its items.
        ' A new BindingContext keeps its position independent of other bound controls.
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
        SetupNotify()
    End Sub
    ''' <summary>
    ''' Setup Start Mode
    ''' </summary>
    Private Sub SetupStartMode()

        For Each item2 As AddFilterSet In frm.myComboBox1.Items
            ' Each entry is compared with the service's start-mode value. If nothing matches, the
            ' combo keeps the selection set by binding.
            If item2.Value = ServiceProps.StartMode Then
                frm.myComboBox1.SelectedItem = item2
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Setup Port numbers
    ''' </summary>
    Private Sub SetupPorts()
        ' Here the ports come from CommandItems. The first of the three that differs from its
        ' default selects the custom radio and shows myGroupBox12; for example, port 2 is checked
        ' next when port 1 is at its default. If none differs, the default radio is checked and
        ' the box is hidden.
        If CommandItems.PortNumber1 <> Helpers.Delimiters.SettingPortOne Then
            frm.myRadioButton2.Checked = True
            frm.myGroupBox12.Visible = True
        ElseIf CommandItems.PortNumber2 <> Helpers.Delimiters.SettingPortTwo Then
            frm.myRadioButton2.Checked = True
            frm.myGroupBox12.Visible = True
        ElseIf CommandItems.PortNumber3 <> Helpers.Delimiters.SettingPortThree Then
            frm.myRadioButton2.Checked = True
            frm.myGroupBox12.Visible = True
        Else
            frm.myGroupBox12.Visible = False
            frm.myRadioButton1.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Custom Ports
    ''' </summary>
    Private Sub LoadCustomPorts()
        frm.myTextbox3.Text = CommandItems.PortNumber1.ToString
        frm.myTextbox4.Text = CommandItems.PortNumber2.ToString
        frm.myTextbox5.Text = CommandItems.PortNumber3.ToString
    End Sub
    ''' <summary>
    ''' Add Custom Users
    ''' </summary>
    Private Sub AddCustomUsers()
        ' Each name is resolved through Naming, and names that yield no ReturnItem are skipped
        ' silently. The rest are added to myListView1 by ADListView.
        For Each item As String In CommandItems.UserArray
            Dim Nm As New Naming(item, False, False)
            If Nm.ReturnItem IsNot Nothing Then
                Dim lvAdd As New ADListView(Nm.ReturnItem, frm.myListView1)
                lvAdd.AddItem()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Add Custom Computers
    ''' </summary>
    Private Sub AddCustomComputers()
        ' Names are resolved the same way as users, but the results go into myListView2.
        For Each item As String In CommandItems.ComputerArray
            Dim Nm As New Naming(item, False, False)
            If Nm.ReturnItem IsNot Nothing Then
                Dim lvAdd As New ADListView(Nm.ReturnItem, frm.myListView2)
                lvAdd.AddItem()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Add Custom IP Ranges
    ''' </summary>
    Private Sub AddCustomAddresses()
        ' Plain address strings are wrapped in myOutputBoxItem before being added to the list box.
        For Each item As String In CommandItems.AddressArray
            frm.myListBox1.Items.Add(New myOutputBoxItem(item))
        Next
    End Sub
    ''' <summary>
    ''' Set if session will configured to Notify
    ''' </summary>
    Private Sub SetupNotify()
        frm.myCheckBox4.Checked = CommandItems.IsNotify
    End Sub
    ''' <summary>
    ''' Service Item
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ReadOnly Property ServiceItem() As myListViewItem
        Get
            Return startProps.ServiceItem
        End Get
    End Property
    ''' <summary>
    ''' Service Startup Properties
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Private ReadOnly Property ServiceProps() As AddData
        Get
            Return startProps.ServiceProps
        End Get
    End Property
    ''' <summary>
    ''' Startup Properties
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    Private ReadOnly Property CommandItems() As CommandLineItems
        Get
            Return startProps.CommandItems
        End Get
    End Property
    ''' <summary>
    ''' Checking RDP Service Install
    ''' </summary>
    ''' <returns></returns>
    Private Function CheckServiceInstalled() As Boolean
        ' A Win32 service item always proceeds: this branch is empty and the function returns
        ' False, just as it does when a service item exists.
        If frm.InheritedItem.IsWin32_Service = True Then
            'no load for Win32 Service Item

        ElseIf ServiceItem Is Nothing Then
            Dim Ask As New MessageAsker(frm)
            Ask.AskMessageBox(InterfaceStrings.strFrInterfacesRemoteControlServiceisnotinstalled, StringResources.LocalizedText01)
            frm.Opacity = 0
            frm.Show()
            frm.Close()
            Return True
        End If
    End Function
End Class
End Namespace

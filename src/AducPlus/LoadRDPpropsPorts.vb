' Configures the shared FormSecond as a listen-port view for the values in an SFRdpServiceProps.
' It adds one tree node, leaves only myGroupBox10 visible among the listed boxes, and loads the
' three port numbers into text boxes. LoadToForm runs these steps in order and then shows the
' form. On any exception the error goes to ErrControl and the form is closed without ever becoming
' visible.
Imports System.DirectoryServices
Imports System.Management
Imports Localization

Namespace AducPlus
''' <summary>
''' Loading data into a RDP Session Port Test Form 
''' </summary>
Public Class LoadRDPpropsPorts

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
    ''' Loading to Form
    ''' </summary>
    Public Sub LoadToForm()
        Try
            LoadFormText()
            SetupGroupBoxes()
            AddTreeNodes()
            LoadDataToControls()
            frm.Show()
        Catch ex As Exception
            Dim Err As New ErrControl(ex)
            Err.FormErCon()
            ' Showing at zero opacity and then closing disposes the form without it appearing on
            ' screen.
            frm.Opacity = 0
            frm.Show()
            frm.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Get Form text
    ''' </summary>
    Private Sub LoadFormText()
        frm.Text = InterfaceStrings2.strFrInterfaceSpaceServiceandSessionProperties
    End Sub
    ''' <summary>
    ''' Add Treeview Items
    ''' </summary>
    Private Sub AddTreeNodes()
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceServiceListenPorts))
    End Sub
    ''' <summary>
    ''' Groupbox setup visible properties
    ''' </summary>
    Private Sub SetupGroupBoxes()
        frm.myGroupBox1.Visible = False
        frm.myGroupBox2.Visible = False
        frm.myGroupBox3.Visible = False
        frm.myGroupBox8.Visible = False
        frm.myGroupBox10.Visible = True
        frm.myGroupBox13.Visible = False
    End Sub
    ''' <summary>
    ''' Loading Data to Form Controls
    ''' </summary>
    Private Sub LoadDataToControls()

        SetupPorts()
        LoadCustomPorts()
    End Sub
    ''' <summary>
    ''' Setup Port numbers
    ''' </summary>
    Private Sub SetupPorts()
        ' The custom-port radio is chosen as soon as one port differs from its default, checked in
        ' the order 1, 2, 3. For example, ports 1 and 2 at default with port 3 changed reaches the
        ' third branch. With all three at default, the default radio is checked and myGroupBox12
        ' is hidden.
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
    ''' Custom Ports
    ''' </summary>
    Private Sub LoadCustomPorts()

        ' The numbers are written even when the custom box is hidden, so the text boxes always
        ' mirror pushProps.
        frm.myTextbox3.Text = pushProps.Port1.PortNumber.ToString
        frm.myTextbox4.Text = pushProps.Port2.PortNumber.ToString
        frm.myTextbox5.Text = pushProps.Port3.PortNumber.ToString

    End Sub
End Class
End Namespace

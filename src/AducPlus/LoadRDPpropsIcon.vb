' Fills a shared FormSecond with the shortcut and session settings held in an SFRdpServiceProps.
' Both objects come from one FormRemoteDesktopProps. LoadToForm runs a fixed sequence: title,
' group box visibility, tree nodes, then the field loaders, and only then shows the form. The icon
' target flags (system, profile, folder) decide which radio button is checked and which of the
' user, email, SMTP and UNC group boxes are visible. Any exception while loading is reported
' through ErrControl, and the form is closed without appearing.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
''' <summary>
''' Loading data into a RDP Session Icon Form 
''' </summary>
Public Class LoadRDPpropsIcon

    ''' <summary>
    ''' Both fields are set once in the constructor and read by every loader below; this class only
    ''' configures the form and shows it.
    ''' </summary>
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
            ' At zero opacity the form can be shown and then closed without ever becoming visible.
            frm.Opacity = 0
            frm.Show()
            frm.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Set Form text
    ''' </summary>
    Private Sub LoadFormText()
        frm.Text = InterfaceStrings2.strFrInterfaceSpaceShortcutandSessionProperties
    End Sub
    ''' <summary>
    ''' Groupbox setup visible properties
    ''' </summary>
    Private Sub SetupGroupBoxes()
        frm.myGroupBox1.Visible = False
        frm.myGroupBox2.Visible = False
        frm.myGroupBox3.Visible = False
        frm.myGroupBox8.Visible = False
        frm.myGroupBox10.Visible = False
        frm.myGroupBox13.Visible = True
    End Sub
    ''' <summary>
    ''' Add Treeview nodes
    ''' </summary>
    Private Sub AddTreeNodes()
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceIconSecurityType))
        frm.myTreeView1.Nodes.Add(New myTreeNode(InterfaceStrings2.strFrInterfaceServiceListenPorts))
    End Sub
    ''' <summary>
    ''' Loading Data to Form Controls
    ''' </summary>
    Private Sub LoadDataToControls()
        SetupPorts()
        LoadCustomPorts()
        LoadSecuritySetting()
        LoadLogonUser()
        LoadEmail()
        LoadSmtpHost()
        LoadUncFolder()
    End Sub
    ''' <summary>
    ''' Setup Port numbers
    ''' </summary>
    Private Sub SetupPorts()
        ' Any port that differs from its default selects the custom-port radio and shows
        ' myGroupBox12, and the checks stop at the first mismatch. For example, Port1 at its
        ' default with Port2 changed takes the second branch. Only when all three ports match
        ' their defaults is myRadioButton1 checked and the box hidden.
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

        ' The text boxes always receive the current numbers, even when they equal the defaults and
        ' the box is hidden.
        frm.myTextbox3.Text = pushProps.Port1.PortNumber.ToString
        frm.myTextbox4.Text = pushProps.Port2.PortNumber.ToString
        frm.myTextbox5.Text = pushProps.Port3.PortNumber.ToString

    End Sub
    ''' <summary>
    ''' Load Security Setting
    ''' </summary>
    Private Sub LoadSecuritySetting()
        ' This is checked first as a fallback so that a radio is selected even when no flag is
        ' set. If several flags are set, the first one in system, profile, folder order wins.
        frm.myRadioButton3.Checked = True

        If pushProps.IsIconToSystem Then
            frm.myRadioButton3.Checked = True
        ElseIf pushProps.IsIconToProfile Then
            frm.myRadioButton4.Checked = True
        ElseIf pushProps.IsIconToFolder Then
            frm.myRadioButton5.Checked = True

        End If
    End Sub
    ''' <summary>
    ''' Add Logon User Name
    ''' </summary>
    Private Sub LoadLogonUser()

        ' The box is hidden first and shown only for profile or folder targets, but the text is
        ' filled regardless of visibility.
        frm.myGroupBox16.Visible = False
        If pushProps.InputUser IsNot Nothing Then
            ' With no InputUser, the text box keeps whatever text it already had.
            Dim Nm As New Naming(pushProps.InputUser)
            frm.myTextbox6.Text = Nm.ReturnDomainNamePlusSamAccountName
        End If
        If pushProps.IsIconToProfile Or pushProps.IsIconToFolder Then
            frm.myGroupBox16.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Email Address
    ''' </summary>
    Private Sub LoadEmail()

        frm.myGroupBox17.Visible = False
        frm.myTextBox7.Text = pushProps.Email
        If pushProps.IsIconToProfile Or pushProps.IsIconToFolder Then
            frm.myGroupBox17.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' SMTP Host
    ''' </summary>
    Private Sub LoadSmtpHost()
        frm.myGroupBox18.Visible = False
        frm.myTextBox8.Text = pushProps.SmtpHost
        If pushProps.IsIconToProfile Or pushProps.IsIconToFolder Then
            frm.myGroupBox18.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' UNC Folder
    ''' </summary>
    Private Sub LoadUncFolder()
        frm.myGroupBox19.Visible = False
        frm.myTextBox9.Text = pushProps.UNCfolder
        ' Unlike the user, email and SMTP boxes, the UNC box appears only for the folder target.
        If pushProps.IsIconToFolder = True Then
            frm.myGroupBox19.Visible = True
        End If
    End Sub
End Class
End Namespace

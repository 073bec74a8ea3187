' Prepares the shared FormSecond for installing the RDP service, but first checks whether the
' start properties already hold a service item. If one exists, the user is told through
' MessageAsker, the form is shown invisibly and closed, and LoadToForm stops. Otherwise the title
' (built from the inherited item's text), four tree nodes and the start-mode combo are set up
' before the form is shown.
Imports System.DirectoryServices
Imports Localization
Namespace AducPlus
''' <summary>
''' Loading data into a RDP Session Service Retrieve Props Form 
''' </summary>
Public Class LoadRDPpropsInstall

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
            ' A True result means the form is already closed, so no further step may touch it.
            If CheckAlreadyInstalled() Then Return
            LoadFormText()
            AddTreeNodes()
            LoadComboBox()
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
        frm.Text = InterfaceStrings2.strFrInterfaceSpaceInstallRDPService(frm.InheritedItem.Text)
    End Sub
    ''' <summary>
    ''' Add Treeview nodes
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
        ' The combo gets its own BindingContext and a freshly built list on each call. Each entry
        ' is an AddFilterSet pairing the start-mode label with the automatic or manual text, and
        ' DisplayMember names the property shown for each entry.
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
    ''' Checking RDP Client Install
    ''' </summary>
    ''' <returns></returns>
    Private Function CheckAlreadyInstalled() As Boolean

        ' No service item means nothing is installed, so this branch is empty. The function then
        ' ends without Return, which yields False, and loading continues.
        If ServiceItem Is Nothing = True Then
        Else
            Dim Ask As New MessageAsker(frm)
            Ask.AskMessageBox(InterfaceStrings.strFrInterfacesRemoteControlClientisalreadyinstalled, StringResources.LocalizedText01)
            frm.Opacity = 0
            frm.Show()
            frm.Close()
            Return True
        End If
    End Function
End Class
End Namespace

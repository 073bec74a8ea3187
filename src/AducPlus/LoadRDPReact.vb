Namespace AducPlus
''' <summary>
''' Reactions of a remote-desktop settings dialog (install, shortcut, ports, distribute, change
''' service): tree pages, radio buttons, the subnet list box, and the users and computers lists
''' that search windows fill.
''' </summary>
Public Class LoadRDPReact
Private Form As FormSecond

Public Sub New(ByVal sForm As FormSecond)
  Form = sForm
End Sub

''' <summary>
''' Each known node shows its page and hides the other five; the pages share one rectangle. An
''' unknown text changes nothing.
''' </summary>
Public Sub NodeReact(ByVal cNode As myTreeNode)
  If cNode Is Nothing Then
    Exit Sub
  End If

  Select Case cNode.Text
    Case Localization.InterfaceStrings2.strFrInterfaceServiceproperties
      ShowPage(Form.myGroupBox1)
    Case Localization.InterfaceStrings2.strFrInterfaceServiceListenPorts
      ShowPage(Form.myGroupBox10)
    Case Localization.InterfaceStrings2.strFrInterfaceSessionRestrictions
      ShowPage(Form.myGroupBox2)
    Case Localization.InterfaceStrings2.strFrInterfaceOnSessionNotify
      ShowPage(Form.myGroupBox8)
    Case Localization.InterfaceStrings2.strFrInterfaceOnSessionEnd
      ShowPage(Form.myGroupBox3)
    Case Localization.InterfaceStrings2.strFrInterfaceIconSecurityType
      ShowPage(Form.myGroupBox13)
  End Select
End Sub

Private Sub ShowPage(ByVal sPage As myGroupBox)
  Form.myGroupBox1.Visible = sPage Is Form.myGroupBox1
  Form.myGroupBox2.Visible = sPage Is Form.myGroupBox2
  Form.myGroupBox3.Visible = sPage Is Form.myGroupBox3
  Form.myGroupBox8.Visible = sPage Is Form.myGroupBox8
  Form.myGroupBox10.Visible = sPage Is Form.myGroupBox10
  Form.myGroupBox13.Visible = sPage Is Form.myGroupBox13
End Sub

''' <summary>
''' Radio buttons are matched by Name, as FillRdpInstall names them. The port pair switches the
''' custom port boxes; the shortcut trio shows the user, mail, SMTP and folder groups the chosen
''' target needs, the same groups LoadRDPpropsIcon shows for stored settings.
''' </summary>
Public Sub RadioReact(ByVal cRadioButton As myRadioButton)
  Select Case cRadioButton.Name
    Case Localization.LabelStrings.LabelText004
      DefaultPorts()
    Case Localization.LabelStrings.LabelText005
      Form.myGroupBox12.Visible = True
    Case Localization.LabelStrings.LabelText006
      ShowIconGroups(False, False)
    Case Localization.LabelStrings.LabelText007
      ShowIconGroups(True, False)
    Case Localization.LabelStrings.LabelText008
      ShowIconGroups(True, True)
  End Select
End Sub

''' <summary>
''' OK always reads the three port boxes, so the default choice puts the default ports back in
''' them before hiding them.
''' </summary>
Private Sub DefaultPorts()
  Form.myTextbox3.Text = Localization.Helpers.Delimiters.SettingPortOne.ToString
  Form.myTextbox4.Text = Localization.Helpers.Delimiters.SettingPortTwo.ToString
  Form.myTextbox5.Text = Localization.Helpers.Delimiters.SettingPortThree.ToString
  Form.myGroupBox12.Visible = False
End Sub

Private Sub ShowIconGroups(ByVal sIsUserGroups As Boolean, ByVal sIsFolderGroup As Boolean)
  Form.myGroupBox16.Visible = sIsUserGroups
  Form.myGroupBox17.Visible = sIsUserGroups
  Form.myGroupBox18.Visible = sIsUserGroups
  Form.myGroupBox19.Visible = sIsFolderGroup
End Sub

''' <summary>
''' Adds the users-list entry from a users search window. An item already listed by path is
''' ignored. The list gets a stripped clone, so the search window keeps its own item.
''' </summary>
Public Sub AddToListview1(ByVal sLitem As myListViewItem)
  AddListItem(sLitem, Form.myListView1)
End Sub

''' <summary>
''' Adds the computers-list entry from a computers search window, unless it is listed by path.
''' </summary>
Public Sub AddToListview2(ByVal sLitem As myListViewItem)
  AddListItem(sLitem, Form.myListView2)
End Sub

Private Sub AddListItem(ByVal sLitem As myListViewItem, ByVal sListView As myListView)
  If sLitem Is Nothing Then
    Exit Sub
  End If
  If sListView.ItemExistsOnPath(sLitem) Then
    Exit Sub
  End If
  Dim NewItem As myListViewItem = sLitem.CloneAndStrip
  Dim Add As New ADListView(NewItem, sListView)
  Add.AddItem()
End Sub

''' <summary>
''' The item picked in the shortcut dialog's user search becomes the logon user: the box shows it
''' as domain\name, as LoadRDPpropsIcon does, and holds the item itself for LoadRDPOkIcon.
''' </summary>
Public Sub ExportOnDoubleClick(ByVal sSelectedItem As myListViewItem)
  Try
    If sSelectedItem Is Nothing Then
      Exit Sub
    End If
    Dim Nm As New Naming(sSelectedItem)
    Form.myTextbox6.Text = Nm.ReturnDomainNamePlusSamAccountName
    Form.myTextbox6.UserItem = sSelectedItem
  Catch ex As Exception
    Dim ErrControl As New ErrControl(ex)
    ErrControl.FormErCon()
  End Try
End Sub

''' <summary>
''' Adds the text of the subnet box to the list box and empties the box. Empty text and an entry
''' already listed are ignored.
''' </summary>
Public Sub AddToListbox()
  Dim Entry As String = Form.myTextbox2.Text.Trim
  If Entry = String.Empty Then
    Exit Sub
  End If
  If ListboxContains(Entry) Then
    Exit Sub
  End If
  Form.myListBox1.Items.Add(New myOutputBoxItem(Entry))
  Form.myTextbox2.Text = String.Empty
End Sub

''' <summary>
''' Removes every selected entry; the selection is copied first because removing changes it.
''' </summary>
Public Sub RemoveFromListbox()
  Dim Selected As New ArrayList(Form.myListBox1.SelectedItems)
  For Each Entry As Object In Selected
    Form.myListBox1.Items.Remove(Entry)
  Next
End Sub

''' <summary>
''' Adds the IPv4 addresses of this computer's network interfaces that are up, loopback excluded,
''' skipping addresses already listed.
''' </summary>
Public Sub MyIPsToListbox()
  Try
    For Each Adapter As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
      If Adapter.OperationalStatus <> System.Net.NetworkInformation.OperationalStatus.Up Then
        Continue For
      End If
      For Each Unicast As System.Net.NetworkInformation.UnicastIPAddressInformation In Adapter.GetIPProperties().UnicastAddresses
        AddAddress(Unicast.Address)
      Next
    Next
  Catch ex As Exception
    Dim ErrControl As New ErrControl(ex)
    ErrControl.FormErCon()
  End Try
End Sub

Private Sub AddAddress(ByVal sAddress As System.Net.IPAddress)
  If sAddress.AddressFamily <> System.Net.Sockets.AddressFamily.InterNetwork Then
    Exit Sub
  End If
  If System.Net.IPAddress.IsLoopback(sAddress) Then
    Exit Sub
  End If
  Dim Entry As String = sAddress.ToString
  If ListboxContains(Entry) Then
    Exit Sub
  End If
  Form.myListBox1.Items.Add(New myOutputBoxItem(Entry))
End Sub

Private Function ListboxContains(ByVal sEntry As String) As Boolean
  For Each Item As Object In Form.myListBox1.Items
    If Item.ToString = sEntry Then
      Return True
    End If
  Next
End Function
End Class
End Namespace

' Stores the install or distribute settings into PushProps and records whether any of them differ
' from the values it held before. Ok first compares the stored start mode, ports and four check
' boxes with the form, then overwrites them and copies the two list views and the list box.
' HasChanged ends True if any single value differs, and the form closes only when PushProps
' reports at least one user, computer or subnet.
Namespace AducPlus
Public Class LoadRDPOkPush
Private ThisForm As FormSecond
Private PushProps As SFRdpServiceProps
''' <summary>
''' Snapshots taken in SetHasChanged and read in SetPushProps during the same Ok call.
''' </summary>
Private OldUserString As String
Private OldComputerString As String
Private OldSubnetString As String

Public Sub New(ByVal RemoteDesktopService As FormRemoteDesktopProps)
  ThisForm = RemoteDesktopService.Form
  PushProps = RemoteDesktopService.PushProps
End Sub

Public Sub Ok()
  Try
    ' HasChanged must be computed before SetPushProps, because SetPushProps overwrites the stored
    ' values it compares against; the user, computer and subnet lists are compared at its end.
    SetHasChanged()
    SetPushProps()
    ' This runs after SetPushProps, so even a rejected entry has already replaced the stored
    ' values and HasChanged, and the next Ok compares against those.
    If notEnoughData() Then
      Exit Sub
    End If
    ThisForm.Close()
  Catch ex As Exception
    Dim ErrControl As New ErrControl(ex)
    ErrControl.FormErCon()
  End Try
End Sub

Private Sub SetHasChanged()
  PushProps.HasChanged = False
  ' A missing stored start mode counts as a change, and the port and flag comparisons are skipped.
  ' The Old strings then stay Nothing, but HasChanged is already True, so the later comparisons
  ' cannot lower it.
  If PushProps.StartMode Is Nothing Then
    PushProps.HasChanged = True
    Exit Sub
  End If

  If Not PushProps.StartMode.Value = GetStartMode.Value Then
    PushProps.HasChanged = True
  End If

  ' Ports compare by PortNumber; for example, a stored 3389 against a form value of 3390 sets
  ' HasChanged.
  If Not PushProps.Port1.PortNumber = GetPort1.PortNumber Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.Port2.PortNumber = GetPort2.PortNumber Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.Port3.PortNumber = GetPort3.PortNumber Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.IsNotify = IsNotify() Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.IsStop = IsStop() Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.IsDisable = IsDisable() Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.IsRemove = IsRemove() Then
    PushProps.HasChanged = True
  End If

  ' The lists are kept as stored here and compared with the form's in SetPushProps, once they
  ' have been replaced.
  OldUserString = PushProps.UserString
  OldComputerString = PushProps.ComputerString
  OldSubnetString = PushProps.SubnetString
End Sub

Private Sub SetPushProps()
  PushProps.StartMode = GetStartMode()
  PushProps.Port1 = GetPort1()
  PushProps.Port2 = GetPort2()
  PushProps.Port3 = GetPort3()
  PushProps.IsNotify = IsNotify()
  PushProps.IsStop = IsStop()
  PushProps.IsDisable = IsDisable()
  PushProps.IsRemove = IsRemove()
  SetLview1Items()
  SetLview2Items()
  SetLboxItems()
  ' These checks only set HasChanged and never clear it, so a change found earlier stays recorded.
  If Not PushProps.UserString = OldUserString Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.ComputerString = OldComputerString Then
    PushProps.HasChanged = True
  End If

  If Not PushProps.SubnetString = OldSubnetString Then
    PushProps.HasChanged = True
  End If
End Sub

Private Sub SetLview1Items()
  PushProps.ArrLview1Items = New ArrayList
  For Each LviewItem As myListViewItem In ThisForm.myListview1.Items
    PushProps.ArrLview1Items.Add(LviewItem)
  Next
End Sub

Private Sub SetLview2Items()
  PushProps.ArrLview2Items = New ArrayList
  For Each LviewItem As myListViewItem In ThisForm.myListview2.Items
    PushProps.ArrLview2Items.Add(LviewItem)
  Next
End Sub

Private Sub SetLboxItems()
  PushProps.ArrLBoxItems = New ArrayList
  For Each LboxItem As myOutputBoxItem In ThisForm.myListBox1.Items
    PushProps.ArrLBoxItems.Add(LboxItem)
  Next
End Sub

Private ReadOnly Property GetStartMode() As AddFilterSet
  Get
    ' An empty selection is replaced in the combo box by an automatic start mode, so both the
    ' comparison in SetHasChanged and the stored StartMode see that default.
    If ThisForm.myComboBox1.SelectedItem Is Nothing Then
      ThisForm.myComboBox1.SelectedItem = New AddFilterSet(Localization.WmiLabels.strFrStartMode, Localization.MenuStrings.strFrMenuServiceStartModeAutomatic)
    End If
    Return CType(ThisForm.myComboBox1.SelectedItem, AddFilterSet)
  End Get
End Property

Private ReadOnly Property GetPort1() As AddPort
  Get
    Return ThisForm.myTextbox3.Port
  End Get
End Property

Private ReadOnly Property GetPort2() As AddPort
  Get
    Return ThisForm.myTextbox4.Port
  End Get
End Property

Private ReadOnly Property GetPort3() As AddPort
  Get
    Return ThisForm.myTextbox5.Port
  End Get
End Property

Private ReadOnly Property IsNotify() As Boolean
  Get
    Return ThisForm.myCheckBox4.Checked
  End Get
End Property

Private ReadOnly Property IsStop() As Boolean
  Get
    Return ThisForm.myCheckBox1.Checked
  End Get
End Property

Private ReadOnly Property IsDisable() As Boolean
  Get
    Return ThisForm.myCheckBox2.Checked
  End Get
End Property

Private ReadOnly Property IsRemove() As Boolean
  Get
    Return ThisForm.myCheckBox3.Checked
  End Get
End Property

Private Function notEnoughData() As Boolean
  ' Checked against the values just stored, so one non-empty string among the three is enough.
  If PushProps.Users = String.Empty AndAlso PushProps.Computers = String.Empty _
         AndAlso PushProps.Subnets = String.Empty Then
    Dim Ask As New MessageAsker(ThisForm)
    Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceEnterAtLeastOneSecOption, Localization.StringResources.LocalizedText01)
    Return True
  End If
End Function
End Class
End Namespace

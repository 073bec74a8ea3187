' Applies the change-service form's choices to a remote desktop service through WMI. Ok copies the
' form's start mode, ports, notify flag and list contents into PushProps, and stops if PushProps
' reports no users, computers or subnets. It then rewrites the service's executable path when the
' command line differs from the one stored in Props, and changes the start mode when that differs.
' Props comes from FormRemoteDesktopProps for this mode and carries the service item, the target
' path, and the old command line, start mode and started state used in these comparisons.
Imports System.Globalization

Namespace AducPlus
Public Class LoadRDPOkChange
Private ThisForm As FormSecond
Private PushProps As SFRdpServiceProps
Private Props As SFRemoteDesktopStartProps

Public Sub New(ByVal RemoteDesktopService As FormRemoteDesktopProps)
  ThisForm = RemoteDesktopService.Form
  PushProps = RemoteDesktopService.PushProps
  Props = RemoteDesktopService.Props
End Sub

''' <summary>
''' The form closes only after both updates succeed, and Finally runs DoFinish on every path,
''' including a rejected entry and a caught error.
''' </summary>
Public Sub Ok()
  Try
    SetPushProps()
    If notEnoughData() Then
      Exit Sub
    End If

    UpdateService()
    UpdateStartMode()
    ThisForm.Close()
  Catch ex As Exception
    Dim ErrControl As New ErrControl(ex)
    ErrControl.FormErCon()
  Finally
    Dim Finish As New Finish
    Finish.DoFinish()
  End Try
End Sub

Private Sub SetPushProps()
  ' PushProps is filled before notEnoughData reads it.
  PushProps.StartMode = GetStartMode()
  PushProps.Port1 = GetPort1()
  PushProps.Port2 = GetPort2()
  PushProps.Port3 = GetPort3()
  PushProps.IsNotify = IsNotify()
  SetLview1Items()
  SetLview2Items()
  SetLboxItems()
End Sub

Private Sub UpdateService()
  ' Nothing is written or restarted when the command line is unchanged.
  If OldCommandLine = PushProps.ServiceCommandLine Then
    Exit Sub
  End If

  ' The new path joins the target path, the separator and the command line in that order, and is
  ' set on the item before WMIservice is built from it.
  ServiceItem.Data.SetInputValue(Localization.WmiLabels.strFrServicePathtoexecutable, TargetPath & Localization.Separators.TargetPathSeparator & PushProps.ServiceCommandLine)

  Dim WMIservice As New WMIservice(ServiceItem)
  WMIservice.WmiHandleService(Localization.MenuStrings.strFrMenuChangePathToExe)
  ' A running service is restarted; a stopped one is started.
  RestartService()
End Sub

Private Sub UpdateStartMode()
  ' The comparison ignores case under the current culture, so "Auto" and "auto" count as equal and
  ' no WMI call is made.
  If OldStartMode.ToLower(CultureInfo.CurrentCulture) = PushProps.StartMode.Value.ToLower(CultureInfo.CurrentCulture) Then
    Exit Sub
  End If
  Dim WMIservice As New WMIservice(ServiceItem)
  ' The chosen start mode's Value is passed as the WMI action.
  WMIservice.WmiHandleService(PushProps.StartMode.Value)
End Sub

Private Sub RestartService()
  If IsStarted Then
    Dim WMIservice As New WMIservice(ServiceItem)
    WMIservice.ChangeServiceState(Localization.MenuStrings.strFrMenuServiceStateRestart)
  Else
    Dim WMIservice As New WMIservice(ServiceItem)
    WMIservice.ChangeServiceState(Localization.MenuStrings.strFrMenuServiceStateStart)
  End If
End Sub

Private Sub SetLview1Items()
  PushProps.ArrLview1Items = New ArrayList
  For Each LviewItem As myListViewItem In ThisForm.MyListView1.Items
    PushProps.ArrLview1Items.Add(LviewItem)
  Next
End Sub

Private Sub SetLview2Items()
  PushProps.ArrLview2Items = New ArrayList
  For Each LviewItem As myListViewItem In ThisForm.MyListView2.Items
    PushProps.ArrLview2Items.Add(LviewItem)
  Next
End Sub

Private Sub SetLboxItems()
  PushProps.ArrLBoxItems = New ArrayList
  For Each LboxItem As myOutputBoxItem In ThisForm.MyListBox1.Items
    PushProps.ArrLBoxItems.Add(LboxItem)
  Next
End Sub

Private ReadOnly Property GetStartMode() As AddFilterSet
  Get
    ' With nothing selected, a default automatic start mode is written into the combo box, so the
    ' box shows it afterwards and the cast below has an item to return.
    If ThisForm.MyComboBox1.SelectedItem Is Nothing Then
      ThisForm.MyComboBox1.SelectedItem = New AddFilterSet(Localization.WmiLabels.strFrStartMode, Localization.MenuStrings.strFrMenuServiceStartModeAutomatic)
    End If
    Return CType(ThisForm.MyComboBox1.SelectedItem, AddFilterSet)
  End Get
End Property

Private ReadOnly Property GetPort1() As AddPort
  Get
    Return ThisForm.MyTextBox3.Port
  End Get
End Property

Private ReadOnly Property GetPort2() As AddPort
  Get
    Return ThisForm.MyTextBox4.Port
  End Get
End Property

Private ReadOnly Property GetPort3() As AddPort
  Get
    Return ThisForm.MyTextBox5.Port
  End Get
End Property

Private ReadOnly Property IsNotify() As Boolean
  Get
    Return ThisForm.MyCheckBox4.Checked
  End Get
End Property

Private ReadOnly Property TargetPath() As String
  Get
    Return (Props.SystemTargetPath)
  End Get
End Property

Private ReadOnly Property ServiceItem() As myListViewItem
  Get
    Return (Props.ServiceItem)
  End Get
End Property

Public ReadOnly Property OldStartMode() As String
  Get
    Return (Props.OldStartMode)
  End Get
End Property

Public ReadOnly Property OldCommandLine() As String
  Get
    Return (Props.OldServiceCommandLine)
  End Get
End Property

Public ReadOnly Property IsStarted() As Boolean
  Get
    Return Props.IsStarted
  End Get
End Property

Private Function notEnoughData() As Boolean
  ' The entry is rejected only when all three are empty; a single non-empty value is enough.
  If PushProps.Users = String.Empty AndAlso PushProps.Computers = String.Empty _
         AndAlso PushProps.Subnets = String.Empty Then
    Dim Ask As New MessageAsker(ThisForm)
    Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceEnterAtLeastOneSecOption, Localization.StringResources.LocalizedText01)
    Return True
  End If
End Function
End Class
End Namespace

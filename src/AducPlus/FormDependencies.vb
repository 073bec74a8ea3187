' Shows the services that depend on a service action, then carries that action out on all of them.
' LoadToForm sets the label and button text for stop, restart or start, lists the entries of the
' item's ArrChangeStates, and shows the form. Change reads the DependencyType of the first entry
' to decide whether the start pass or the stop pass acts. It then closes the form, and Finish runs
' in every case, including after an error.
Imports Localization
Namespace AducPlus
Public Class FormDependencies

  Private m_FrmSecond As FormSecond
  Private m_StopOrStart As String
  Private m_InheritedItem As myListViewItem

  Public Sub New(ByVal sForm As FormSecond, ByVal strDoType As String)
    Me.m_FrmSecond = sForm
    Me.m_StopOrStart = strDoType
    Me.m_InheritedItem = Me.m_FrmSecond.InheritedItem
  End Sub

  Public Sub LoadToForm()
    Me.LoadButtonAndLabel()
    Me.LoadListView()
    Me.m_FrmSecond.Show()
  End Sub

  Private Sub LoadButtonAndLabel()
    ' If strDoType matches none of the three menu strings, the label and button keep their
    ' previous text.
    If Me.m_StopOrStart = MenuStrings.strFrMenuServiceStateStop Then
      Me.m_FrmSecond.myLabel1.Text = InterfaceStrings2.strFrInterfaceDependentServicesthatwillalsobestoppedDP
      Me.m_FrmSecond.myButton1.Text = InterfaceStrings2.strFrInterfaceStop
    ElseIf Me.m_StopOrStart = MenuStrings.strFrMenuServiceStateRestart Then
      Me.m_FrmSecond.myLabel1.Text = InterfaceStrings2.strFrInterfaceDependentServicesthatwillalsoberestartedDP
      Me.m_FrmSecond.myButton1.Text = InterfaceStrings2.strFrInterfaceRestart
    ElseIf Me.m_StopOrStart = MenuStrings.strFrMenuServiceStateStart Then
      Me.m_FrmSecond.myLabel1.Text = InterfaceStrings2.strFrInterfaceServicesthatneedtobestartedfirstDP
      Me.m_FrmSecond.myButton1.Text = InterfaceStrings2.strFrInterfaceStart
    End If
  End Sub

  Public Sub LoadListView()
    Me.m_FrmSecond.myListView1.Items.Clear()
    Dim a As AddDependency
    For Each a In Me.m_InheritedItem.ArrChangeStates
      ' The entry with the item's own name is left out of the list, but Change still acts on it,
      ' since m_Deps holds every entry.
      If a.WmiItem.Text <> Me.m_InheritedItem.Text Then
        Dim propSer As WMIshow = New WMIshow(a.WmiItem.CloneAndStrip)
        propSer.AddItem(Me.m_FrmSecond.myListView1)
      End If
    Next
  End Sub

  Public Sub Change()
    Try
      Me.ManageDependencies()
      Me.StartDependencies()
      Me.StopDependencies()
      Me.m_FrmSecond.Close()
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    Finally
      Dim f As Finish = New Finish
      f.DoFinish()
    End Try
  End Sub

  Dim m_SeriveWorkType As String
  Dim m_Deps As ArrayList

  Private Sub ManageDependencies()
    ' ArrChangeStates must not be empty. Indexing an empty list throws, which Change catches:
    ' Finish still runs, but the form stays open.
    Me.m_SeriveWorkType = CType(Me.m_InheritedItem.ArrChangeStates(0), AddDependency).DependencyType
    Me.m_Deps = Me.m_InheritedItem.ArrChangeStates
  End Sub

  Private Sub StartDependencies()
    ' Only one of the two passes does anything, because each checks the type against a different
    ' constant.
    If Me.m_SeriveWorkType <> QuaternaryStrings.QuaternarySlot04 Then Exit Sub
    Dim i As AddDependency
    For Each i In Me.m_Deps
      Dim service As New WMIservice(i.WmiItem)
      service.ChangeServiceState(MenuStrings.strFrMenuServiceStateStart)
    Next
  End Sub

  Private Sub StopDependencies()
    If Me.m_SeriveWorkType <> QuaternaryStrings.QuaternarySlot05 Then Exit Sub
    Dim i As AddDependency
    For Each i In Me.m_Deps
      Dim service As New WMIservice(i.WmiItem)
      service.ChangeServiceState(MenuStrings.strFrMenuServiceStateStop)
    Next
    ' For a restart, the services are stopped in list order and then started in reverse. For
    ' example, A, B, C are stopped as A, B, C and started as C, B, A.
    If Me.m_StopOrStart <> MenuStrings.strFrMenuServiceStateRestart Then Exit Sub
    For i1 As Integer = Me.m_Deps.Count - 1 To 0 Step -1
      Dim service As New WMIservice(CType(Me.m_Deps(i1), AddDependency).WmiItem)
      service.ChangeServiceState(MenuStrings.strFrMenuServiceStateStart)
    Next
  End Sub


End Class
End Namespace

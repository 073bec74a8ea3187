' Holds the service and start settings for the remote desktop secondary form and routes that
' form's events to handlers for each mode. The constructor picks PushProps and Props according to
' the form type. It takes them from the parent FormRemoteDesktopStart or
' FormRemoteDesktopDistribute, or, in change-service mode, builds them from the inherited list
' item. LoadToForm, ButtonReact and Ok then use the same form type to pick a loader, a react call
' or an Ok handler, and pass each one this instance so it can read Form, PushProps and Props.
' List, tree and radio events go to a single LoadRDPReact created on first use.
Namespace AducPlus
Public Class FormRemoteDesktopProps

''' <summary>
''' Owning form; its FormType decides every branch below, and its text boxes 3, 4 and 5 hold the
''' three ports that IsOkaysb checks.
''' </summary>
Public Form As FormSecond
Public PushProps As SFRdpServiceProps
Public Props As SFRemoteDesktopStartProps
''' <summary>
''' Backing field for RDPReact; it stays Nothing until a list, tree, radio or button event first
''' needs it.
''' </summary>
Private mRDPReact As LoadRDPReact

''' <summary>
''' SetPushProps and SetProps do not depend on each other, and each leaves its field Nothing when no
''' branch matches the form type.
''' </summary>
Public Sub New(ByVal sForm As FormSecond)
  Form = sForm
  SetPushProps()
  SetProps()
End Sub

Private Sub SetPushProps()
  ' Install, icon and ports modes share the PushProps held by the start form; distribute mode uses
  ' the distribute form's, and change-service mode gets a new instance.
  If Form.FormType.TypeIsStartAndRemoteDesktopInstall Then
    PushProps = Form.FormRemoteDesktopStart.PushProps
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopIcon Then
    PushProps = Form.FormRemoteDesktopStart.PushProps
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopPorts Then
    PushProps = Form.FormRemoteDesktopStart.PushProps
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopDistribute Then
    PushProps = Form.FormRemoteDesktopDistribute.PushProps
  ElseIf Form.FormType.TypeIsStartAndChangeRCPService Then
    PushProps = New SFRdpServiceProps
  End If
End Sub

Private Sub SetProps()
  ' Distribute mode has no branch here, so Props stays Nothing for it.
  If Form.FormType.TypeIsStartAndRemoteDesktopInstall Then
    Props = Form.FormRemoteDesktopStart.Props
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopIcon Then
    Props = Form.FormRemoteDesktopStart.Props
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopPorts Then
    Props = Form.FormRemoteDesktopStart.Props
  ElseIf Form.FormType.TypeIsStartAndChangeRCPService Then
    SetChangeProps()
  End If
End Sub

Private Sub SetChangeProps()
  ' Both run in turn, and each returns at once unless the inherited item is of its kind; an item
  ' that is neither a service nor a computer leaves Props Nothing.
  SetChangePropsFromComputer()
  SetChangePropsFromComputerObject()
End Sub

Private Sub SetChangePropsFromComputer()
  If Not Form.InheritedItem.IsWin32_Service Then
    Exit Sub
  End If

  ' For a service item the computer comes from the item's Checker, so Props is keyed by the
  ' computer's AdsPath, not the service's.
  Props = New SFRemoteDesktopStartProps(Form.InheritedItem.Checker.lItem.AdsPath)
  Props.ServiceItem = Form.InheritedItem
  Props.ComputerItem = Form.InheritedItem.Checker.lItem
  Props.Checker = Form.InheritedItem.Checker
End Sub

Private Sub SetChangePropsFromComputerObject()
  If Not Form.InheritedItem.IsComputer Then
    Exit Sub
  End If
  ' A computer item serves as its own ComputerItem; ServiceItem is left unset here.
  Props = New SFRemoteDesktopStartProps(Form.InheritedItem.AdsPath)
  Props.ComputerItem = Form.InheritedItem
  Props.Checker = Form.InheritedItem.Checker
End Sub

Public Sub LoadToForm()
  If Form.FormType.TypeIsStartAndRemoteDesktopInstall Then
    Dim RDPpropsPush As New LoadRDPpropsPush(Me)
    RDPpropsPush.LoadToForm()
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopIcon Then
    Dim RDPpropsIcon As New LoadRDPpropsIcon(Me)
    RDPpropsIcon.LoadToForm()
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopPorts Then
    Dim RDPpropsPorts As New LoadRDPpropsPorts(Me)
    RDPpropsPorts.LoadToForm()
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopDistribute Then
    ' Distribute mode reuses the install loader.
    Dim RDPpropsPush As New LoadRDPpropsPush(Me)
    RDPpropsPush.LoadToForm()
  ElseIf Form.FormType.TypeIsStartAndChangeRCPService Then
    Dim RDPpropsService As New LoadRDPpropsService(Me)
    RDPpropsService.LoadToForm()
  End If
End Sub

Public Sub ButtonReact(ByVal sButton As myButton)
  ' Buttons are told apart by comparing their Name with localized label strings, so a button whose
  ' name matches none of them does nothing.
  Select Case sButton.Name
    Case Localization.LabelStrings.LabelText035
      Ok()
    Case Localization.LabelStrings.LabelText037
      ' Opens a child secondary form with this form as its parent; the localized text passed to
      ' BuildForm decides which form is built.
      Dim RDPtarget As New FormSecond(Form)
      RDPtarget.BuildForm(Localization.PrimaryStrings.Text325)
    Case Localization.LabelStrings.LabelText038
      Localization.Helpers.GridHelpers.RemoveSelectedLitems(Form.myListView1)
    Case Localization.LabelStrings.LabelText039
      Dim RDPsecOption As New FormSecond(Form)
      RDPsecOption.BuildForm(Localization.PrimaryStrings.Text326)
    Case Localization.LabelStrings.LabelText001
      Localization.Helpers.GridHelpers.RemoveSelectedLitems(Form.myListView2)
    Case Localization.LabelStrings.LabelText040
      RDPReact.AddToListbox()
    Case Localization.LabelStrings.LabelText041
      RDPReact.RemoveFromListbox()
    Case Localization.LabelStrings.LabelText042
      Dim Ask As New MessageAsker(Form)
      Ask.AskSubnet()
    Case Localization.LabelStrings.LabelText043
      RDPReact.MyIPsToListbox()
  End Select
End Sub

Public Sub NodeReact(ByVal cNode As myTreeNode)
  RDPReact.NodeReact(cNode)
End Sub

Public Sub RadioReact(ByVal cRadioButton As myRadioButton)
  RDPReact.RadioReact(cRadioButton)
End Sub

Public Sub AddToListview1(ByVal sLitem As myListViewItem)
  RDPReact.AddToListview1(sLitem)
End Sub

Public Sub AddToListview2(ByVal sLitem As myListViewItem)
  RDPReact.AddToListview2(sLitem)
End Sub

Public Sub AddToListbox()
  RDPReact.AddToListbox()
End Sub

Public Sub RemoveFromListbox()
  RDPReact.RemoveFromListbox()
End Sub

Public Sub ExportOnDoubleClick(ByVal sSelectedItem As myListViewItem)
  RDPReact.ExportOnDoubleClick(sSelectedItem)
End Sub

Private Sub Ok()
  ' The port checks run for every form type before any Ok handler, so a rejected entry never
  ' reaches a handler and the form stays open.
  If Not IsOkaysb() Then
    Exit Sub
  End If

  If Form.FormType.TypeIsStartAndRemoteDesktopInstall Then
    Dim RDPOkInstall As New LoadRDPOkPush(Me)
    RDPOkInstall.Ok()
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopIcon Then
    Dim RDPOkMail As New LoadRDPOkIcon(Me)
    RDPOkMail.Ok()
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopPorts Then
    Dim RDPOkPorts As New LoadRDPOkPorts(Me)
    RDPOkPorts.Ok()
  ElseIf Form.FormType.TypeIsStartAndRemoteDesktopDistribute Then
    Dim RDPOkInstall As New LoadRDPOkPush(Me)
    RDPOkInstall.Ok()
  ElseIf Form.FormType.TypeIsStartAndChangeRCPService Then
    Dim RDPOkChange As New LoadRDPOkChange(Me)
    RDPOkChange.Ok()
  End If
End Sub

''' <summary>
''' Created on first use, bound to Form and then reused, so any state LoadRDPReact keeps lasts
''' across events.
''' </summary>
Private ReadOnly Property RDPReact() As LoadRDPReact
  Get
    If mRDPReact Is Nothing Then
      mRDPReact = New LoadRDPReact(Form)
    End If
    Return mRDPReact
  End Get
End Property

''' <summary>
''' Each check shows its own message and returns True on failure, and Exit Function then returns the
''' default False. Emptiness is tested before duplicates, so two blank boxes produce the three-ports
''' message, not the different-ports one.
''' </summary>
Private Function IsOkaysb() As Boolean
  If emptyPorts() Then
    Exit Function
  End If

  If samePorts() Then
    Exit Function
  End If

  If emptyPortsAsInvalid() Then
    Exit Function
  End If

  If invalidPorts() Then
    Exit Function
  End If

  Return True
End Function

Private Function emptyPorts() As Boolean
  If Form.myTextbox3.Text = String.Empty Or Form.myTextbox4.Text = String.Empty Or Form.myTextbox5.Text = String.Empty Then
    Dim Ask As New MessageAsker(Form)
    Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYoumustenterthreeports, Localization.StringResources.LocalizedText01)
    Return True
  End If
End Function

Private Function samePorts() As Boolean
  ' Compares the raw texts, and Or evaluates all three comparisons; for example, 3389, 3390, 3389
  ' fails on the first and third pairs.
  If Form.myTextbox3.Text = Form.myTextbox4.Text Or Form.myTextbox3.Text = Form.myTextbox5.Text Or Form.myTextbox4.Text = Form.myTextbox5.Text Then
    Dim Ask As New MessageAsker(Form)
    Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYoumustenterthreedifferentports, Localization.StringResources.LocalizedText01)
    Return True
  End If
End Function

Private Function invalidPorts() As Boolean
  ' A text fails if it is not numeric, or if it is not an integer from 1 to 65535; Or evaluates
  ' every call even after one has failed.
  If notNumeric(Form.myTextbox3.Text) Or notNumeric(Form.myTextbox4.Text) Or notNumeric(Form.myTextbox5.Text) Or notPort(Form.myTextbox3.Text) Or notPort(Form.myTextbox4.Text) Or notPort(Form.myTextbox5.Text) Then
    Dim Ask As New MessageAsker(Form)
    Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYouhaveenteredinvalidport, Localization.StringResources.LocalizedText01)
    Return True
  End If
End Function

Private Function emptyPortsAsInvalid() As Boolean
  If Form.myTextbox3.Text = String.Empty Or Form.myTextbox4.Text = String.Empty Or Form.myTextbox5.Text = String.Empty Then
    Dim Ask As New MessageAsker(Form)
    Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYouhaveenteredinvalidport, Localization.StringResources.LocalizedText01)
    Return True
  End If
End Function

Private Function notNumeric(ByVal sText As String) As Boolean
  If Not IsNumeric(sText) Then
    Return True
  End If
End Function

''' <summary>
''' A failed TryParse counts as not a port. For example, "0" and "70000" fail the range check, while
''' "3389" passes.
''' </summary>
Private Function notPort(ByVal sText As String) As Boolean
  Dim port As Integer
  If Not Integer.TryParse(sText, port) Then
    Return True
  End If
  Return port < 1 Or port > 65535
End Function
End Class
End Namespace

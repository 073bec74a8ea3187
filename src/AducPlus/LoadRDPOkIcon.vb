' Checks the icon distribution settings chosen on the secondary form and stores them. Ok runs
' gotEnoughData, then copies the end user, email, SMTP host, UNC folder, the three target radio
' buttons and the three ports into PushProps, and closes the form. The checks that apply depend on
' the target: the system target needs no user, mail or folder fields; the profile and folder
' targets need a user object with an email and an SMTP host; and only the folder target needs a
' UNC folder.
Namespace AducPlus
Public Class LoadRDPOkIcon

Private ThisForm As FormSecond
Private PushProps As SFRdpServiceProps

Public Sub New(ByVal RemoteDesktopService As FormRemoteDesktopProps)
  ThisForm = RemoteDesktopService.Form
  PushProps = RemoteDesktopService.PushProps
End Sub

Public Sub Ok()
  Try
    ' PushProps is written only after every check passes, so a rejected entry leaves it as it was
    ' and keeps the form open.
    If Not gotEnoughData() Then
      Exit Sub
    End If
    PushProps.InputUser = GetUserItem()
    PushProps.Email = GetEmail()
    PushProps.SmtpHost = GetSmtpHost()
    PushProps.UNCfolder = GetUNCfolder()
    PushProps.IsIconToSystem = IsIconToSystem()
    PushProps.IsIconToProfile = IsIconToProfile()
    PushProps.IsIconToFolder = IsIconToFolder()
    PushProps.Port1 = GetPort1()
    PushProps.Port2 = GetPort2()
    PushProps.Port3 = GetPort3()
    ThisForm.Close()
  Catch ex As Exception
    Dim ErrControl As New ErrControl(ex)
    ErrControl.FormErCon()
  End Try
End Sub

Private ReadOnly Property GetPort1() As AddPort
  Get
    Return ThisForm.MyTextbox3.Port
  End Get
End Property

Private ReadOnly Property GetPort2() As AddPort
  Get
    Return ThisForm.MyTextbox4.Port
  End Get
End Property

Private ReadOnly Property GetPort3() As AddPort
  Get
    Return ThisForm.MyTextbox5.Port
  End Get
End Property

Private ReadOnly Property GetUserItem() As myListViewItem
  Get
    Return ThisForm.myTextBox6.UserItem
  End Get
End Property

Private ReadOnly Property GetEmail() As String
  Get
    Return ThisForm.MyTextBox7.Text
  End Get
End Property

Private ReadOnly Property GetSmtpHost() As String
  Get
    Return ThisForm.myTextBox8.Text
  End Get
End Property

Private ReadOnly Property GetUNCfolder() As String
  Get
    Return ThisForm.myTextBox9.Text
  End Get
End Property

Private ReadOnly Property IsIconToSystem() As Boolean
  Get
    Return ThisForm.myRadioButton3.Checked
  End Get
End Property

Private ReadOnly Property IsIconToProfile() As Boolean
  Get
    Return ThisForm.myRadioButton4.Checked
  End Get
End Property

Private ReadOnly Property IsIconToFolder() As Boolean
  Get
    Return ThisForm.myRadioButton5.Checked
  End Get
End Property

''' <summary>
''' Order matters: emptyUserItem runs before notUserItem and emptyUserItemProfile, which read the
''' user item's properties and need it to be present. The first check that fails shows its message,
''' and the function returns the default False.
''' </summary>
Private Function gotEnoughData() As Boolean
  If emptyUserItem() Then
    Exit Function
  End If

  If notUserItem() Then
    Exit Function
  End If

  If emptyUserItemProfile() Then
    Exit Function
  End If

  If emptyEmail() Then
    Exit Function
  End If

  If emptySmtpHost() Then
    Exit Function
  End If

  If emptyUNCfolder() Then
    Exit Function
  End If

  If incorrectUNCfolder() Then
    Exit Function
  End If

  Return True
End Function

Private Function emptyUserItem() As Boolean
  If IsIconToProfile Or IsIconToFolder Then
    If GetUserItem() Is Nothing Then
      Dim Ask As New MessageAsker(ThisForm)
      Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYoumustenterenduser, Localization.StringResources.LocalizedText01)
      Return True
    End If
  End If
End Function

Private Function notUserItem() As Boolean
  If IsIconToProfile OrElse IsIconToFolder Then
    ' GetUserItem is not Nothing here, because emptyUserItem has already returned for that case.
    If Not GetUserItem.IsUser Then
      Dim Ask As New MessageAsker(ThisForm)
      Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceIsNotUserObject(GetUserItem.Text), Localization.StringResources.LocalizedText01)
      Return True
    End If
  End If
End Function

Private Function emptyUserItemProfile() As Boolean
  If IsIconToProfile Then
    ' Reads the directory attribute named by MessageText046 for the user; a non-empty value
    ' rejects the user with the roaming profile message, so the profile target needs this
    ' attribute to be empty.
    If Not New ADEntry(GetUserItem).RetAttrToString(Localization.MessageStrings.MessageText046) = String.Empty Then
      Dim Ask As New MessageAsker(ThisForm)
      Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfacesIsRoaminProfile(GetUserItem.Text), Localization.StringResources.LocalizedText01)
      Return True
    End If
  End If
End Function

Private Function emptyEmail() As Boolean
  If IsIconToProfile Or IsIconToFolder Then
    ' Not combined with <> means the text is empty; a text of only spaces still passes.
    If Not ThisForm.MyTextBox7.Text <> String.Empty Then
      Dim Ask As New MessageAsker(ThisForm)
      Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoEmailAdres, Localization.StringResources.LocalizedText01)
      Return True
    End If
  End If
End Function

Private Function emptySmtpHost() As Boolean
  If IsIconToProfile Or IsIconToFolder Then
    If Not ThisForm.MyTextBox8.Text <> String.Empty Then
      Dim Ask As New MessageAsker(ThisForm)
      Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoSmtpHost, Localization.StringResources.LocalizedText01)
      Return True
    End If
  End If
End Function

Private Function emptyUNCfolder() As Boolean
  ' Only the folder target asks for a UNC folder.
  If IsIconToFolder Then
    If Not ThisForm.MyTextBox9.Text <> String.Empty Then
      Dim Ask As New MessageAsker(ThisForm)
      Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceNoUNCfolder, Localization.StringResources.LocalizedText01)
      Return True
    End If
  End If
End Function

Private Function incorrectUNCfolder() As Boolean
  If IsIconToFolder Then
    ' Runs after the emptiness check, so an empty box gets the no-folder message rather than the
    ' syntax message.
    If Not ThisForm.myTextBox9.Text.StartsWith(Localization.StringResources2.UncPrefix) Then
      Dim Ask As New MessageAsker(ThisForm)
      Ask.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceUncSyntax, Localization.StringResources.LocalizedText01)
      Return True
    End If
  End If
End Function
End Class
End Namespace

Imports System.DirectoryServices
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class FormGroupConvert
 Dim MyForm As FormSecond
 Dim MyNewItem As myListViewItem
 Dim strInheritedDisplayName As String
 Dim MyADEntry As ADEntry
 Dim MyOldItem As myListViewItem
 Dim StrLabelGroupType As String
 Dim StrInheritedGroupType As String
 Dim StrInheritedMemberPath As String
 Dim StrInheritedMemberOfPath As String
 Dim StrInheritedMother As String
 Dim StrInheritedDescription As String
 Dim StrInheritedDomain As String
 Dim StrInheritedEmail As String



 'Constructor
 Public Sub New(ByVal sForm As FormSecond)
  Me.MyForm = sForm
 End Sub

#Region "Load Form"
 Public Sub LoadForm()
  Try
   GetFormLabel()
   CheckMailGroups()
   CheckForMixedDomain()
   CheckForIsNetBios()
   LoadLabelsAndTextboxes()
   MyForm.Show()
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub
#End Region

#Region "GetFormLabel"
 Private Sub GetFormLabel()
  StrLabelGroupType = New ADEntry(MyForm.InheritedItem.AdsPath).RetAttrToString(LocalizedStrings.strFrGroupType)
  ' Any group type not listed, including an empty one, gets the global label.
  If StrLabelGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal Then
   MyForm.myGroupBox3.Text = InterfaceStrings2.strFrInterfaceCreateDomainGlobalGroup
  ElseIf StrLabelGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal Then
   MyForm.myGroupBox3.Text = InterfaceStrings2.strFrInterfaceCreateDomainUniversalGroup
  ElseIf StrLabelGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal Then
   MyForm.myGroupBox3.Text = InterfaceStrings2.strFrInterfaceCreateDomainGlobalGroup
  ElseIf StrLabelGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal Then
   MyForm.myGroupBox3.Text = InterfaceStrings2.strFrInterfaceCreateDomainUniversalGroup
  Else
   MyForm.myGroupBox3.Text = InterfaceStrings2.strFrInterfaceCreateDomainGlobalGroup
  End If
 End Sub
#End Region

#Region "Check Maildirectory for already existing Email"
 Private Sub CheckMailGroups()

  StrInheritedEmail = New ADEntry(MyForm.InheritedItem.AdsPath).RetAttrToString(LocalizedStrings.strFrEmail)

  ' A group with an email address is never converted here, because the button stays disabled.
  If StrInheritedEmail <> String.Empty Then
   MyForm.myLabel2.Text = InterfaceStrings2.strFrInterfaceHasEmail
   MyForm.myButton1.Enabled = False
  End If

 End Sub
#End Region

#Region "Check if Domain is In MixedMode"
 Private Sub CheckForMixedDomain()

  ' Only a domain type equal to ConfigTextEight allows conversion. Any other type blocks it by
  ' disabling the button.
  If MyForm.InheritedItem.AddDomain.DomainType = ConfigTexts.ConfigTextEight Then
   'Do Nothing
  Else
   MyForm.myLabel2.Text = InterfaceStrings2.strFrInterfaceIsMixedMode
   MyForm.myButton1.Enabled = False
  End If
 End Sub
#End Region

#Region "Check DisplayName for domain name"
 Private Sub CheckForIsNetBios()
  strInheritedDisplayName = MyForm.InheritedItem.Text

  ' A name without the separator is used whole.
  If MyForm.InheritedItem.Text.Contains(Separators.Str_DisplayDom) = False Then
  Else
   Dim strItems() = Split(MyForm.InheritedItem.Text, Separators.Str_DisplayDom)
   strInheritedDisplayName = strItems(1)
  End If
 End Sub
#End Region

#Region "Label and textbox Text"
 Private Sub LoadLabelsAndTextboxes()

  MyForm.myLabel1.Text = strInheritedDisplayName 'label for group to be converted to
  MyForm.myTextbox1.Text = strInheritedDisplayName 'textbox for new group Displayname
 End Sub
#End Region

#Region "Group Conversion process"
 Public Sub DoGroupConvert()
  ' The three checks returning True stop the conversion, but CheckForAlreadyExists works the other
  ' way: True means the name is free. Early exits and errors still run DoFinish in the Finally
  ' block. After creation, an abort by the domain local step or the rename leaves the new group in
  ' place.
  Try


   'Check textboxes for entries
   If Me.CheckTextboxesForEntries Then Exit Sub

   'Check for same name of Group 
   If Me.CheckForSameName Then Exit Sub

   'Check if new group to create is not another member's Primary Group
   If Me.CheckForPrimaryGroup Then Exit Sub

   'Check if new group already exists
   If Me.CheckForAlreadyExists = False Then Exit Sub

   'Button Disable
   Me.DisableButtonGroupConvert()

   ' Create ADEntry and get stuff
   Me.GetStuffFromInheritedItem()
   Me.CheckForDomain()
   Me.NewItemProperties()

   'create item
   If Me.CreateNewItemAD = False Then Exit Sub

   'Set group type of new group
   Me.SetGroupTypeNewItemAD()

   'And remove members from old group
   Me.RemoveGroupMemberships()

   'Set groups to new group
   Me.AddMembersToNewItemAD()

   'Change old group to domain local
   If Me.ChangeOldGroupToDomainLocal Then Exit Sub

   'Rename old group
   If Me.RenameOldGroup = False Then Exit Sub

   'Check for similar members
   Me.CheckGroupMembersAndMemberOf()

   'Write Succesfull
   Me.WriteSucceeded()

   'Catch and display errors
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
   ' Set after the error report, replacing any earlier status text.
   MyForm.myLabel2.Text = InterfaceStrings2.strFrInterfaceConversionFailed
  Finally
   'Finish
   Dim objFinish As New Finish
   objFinish.DoFinish()
  End Try
 End Sub

 'Check textboxes for entries
 Private Function CheckTextboxesForEntries() As Boolean
  If MyForm.myTextbox1.Text = String.Empty Or MyForm.myTextbox2.Text = String.Empty Then
   MyForm.myLabel2.Text = InterfaceStrings2.strFrInterfaceFillTextboxes
   Return True
  End If
  ' Nothing in a Boolean function is False, so the conversion continues.
  Return Nothing
 End Function

 'Check for same name of Group
 Private Function CheckForSameName() As Boolean
  ' Case-insensitive comparison, so names differing only in case are rejected.
  If MyForm.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture) = MyForm.myTextbox2.Text.ToLower(CultureInfo.CurrentCulture) Then
   MyForm.myLabel2.Text = InterfaceStrings2.strFrInterfaceGroupSameName
   Return True
  End If
  Return Nothing
 End Function

 'Check if new group to create is not another member's Primary Group
 Private Function CheckForPrimaryGroup() As Boolean
  If IsMemberPrimaryGroup() = True Then
   Return True
  End If
  Return Nothing
 End Function

 'Put stuff in variables
 Private Sub GetStuffFromInheritedItem()

  'Inherited MyADEntry
  MyADEntry = New ADEntry(MyForm.InheritedItem.AdsPath, True)

  'Inherited MyOldItem
  MyOldItem = MyForm.InheritedItem

  ' Taken before CheckForDomain strips the domain prefix, so this copy keeps it for the member
  ' comparison.
  StrInheritedDescription = MyOldItem.Text

  'Inherited groupscope
  StrInheritedGroupType = MyADEntry.RetAttrToString(LocalizedStrings.strFrGroupType)
  'Inherited members
  StrInheritedMemberPath = MyADEntry.RetAttrToString(LocalizedStrings.strFrAdMembers)
  'Inherited member of
  StrInheritedMemberOfPath = MyADEntry.RetAttrToString(LocalizedStrings.strFrAdMemberOf)
  'inherited mother 
  StrInheritedMother = MyADEntry.RetMother()

  ' Every attribute is read before the connection closes. Later steps open their own entries.
  MyADEntry.DoCloseConn()
 End Sub

 'Check for domain name
 Private Sub CheckForDomain()
  StrInheritedDomain = String.Empty
  If MyOldItem.Text.Contains(Separators.Str_DisplayDom) = False Then
  Else
   ' Only the text after the first separator is kept as the name, and the prefix plus separator
   ' becomes StrInheritedDomain. For "X" + separator + "Y" the text becomes "Y" and the domain
   ' becomes "X" + separator.
   Dim strItems() = Split(MyOldItem.Text, Separators.Str_DisplayDom)
   MyOldItem.Text = strItems(1)
   StrInheritedDomain = strItems(0) + Separators.Str_DisplayDom
  End If
 End Sub

 'Create MyNewItem 
 Private Sub NewItemProperties()
  MyNewItem = New myListViewItem
  MyNewItem.Text = MyForm.myTextbox2.Text
  MyNewItem.AddDomain = MyOldItem.AddDomain
  MyNewItem.ObjCategory = StringTableTwo.Message03
 End Sub

 'Create MyNewItem in AD
 Private Function CreateNewItemAD() As Boolean
  Dim objADCreate As New ADCreate(MyNewItem, StrInheritedMother, True)
  ' On failure the function returns Nothing (False), and the conversion stops before the old group
  ' is touched.
  If objADCreate.CreateFromItem() = False Then

  Else
   Return True
  End If
  Return Nothing
 End Function

 'Set group type of MyNewItem
 Private Sub SetGroupTypeNewItemAD()
  Dim obj_ADChange As ADChange = New ADChange(MyNewItem, True)
  obj_ADChange.Change(New AddProp(LocalizedStrings.strFrGroupType), StrInheritedGroupType)
 End Sub

 'Set groups to MyNewItem
 Private Sub AddMembersToNewItemAD()
  Dim objADMem As New ADMembership(MyNewItem, True)
  objADMem.AddValue(LocalizedStrings.strFrAdMembers, StrInheritedMemberPath)
  Dim objADMem2 As New ADMembership(MyNewItem, True)
  ' Adds the old group, named by domain and sAMAccountName, to the copied memberOf list, so the
  ' new group becomes its member. This runs before RenameOldGroup, so it uses the old group's
  ' pre-rename name.
  objADMem2.ChangeValue(LocalizedStrings.strFrAdMemberOf, StrInheritedMemberOfPath + Helpers.Delimiters.SettingInstringDelimiter + New Naming(MyOldItem).ReturnDomainNamePlusSamAccountName, False)
 End Sub

 'And remove members from old group
 Private Sub RemoveGroupMemberships()
  ' Members and memberOf were read into strings at GetStuffFromInheritedItem, so this clears them
  ' on the old group before AddMembersToNewItemAD copies them and adds the new group as a member.
  Dim objADMemOld As New ADMembership(MyOldItem, True)
  objADMemOld.ChangeValue(LocalizedStrings.strFrAdMembers, String.Empty, False)
  Dim objADMemOf As New ADMembership(MyOldItem, True)
  objADMemOf.ChangeValue(LocalizedStrings.strFrAdMemberOf, String.Empty, False)
 End Sub

 'Change old group to domain local (True when it fails)
 Private Function ChangeOldGroupToDomainLocal() As Boolean
  Dim objADChangeOld As New ADChange(MyOldItem, True)
  If objADChangeOld.Change(New AddProp(LocalizedStrings.strFrGroupType), Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal) Then

  Else
   Return True
  End If
  Return Nothing
 End Function

 'Rename old group (True when it succeeds)
 Private Function RenameOldGroup() As Boolean
  Dim objADChangeSam As New ADChange(MyOldItem, True)
  ' sAMAccountName is changed before name. If the second change fails, the first stays and the
  ' function returns False.
  If objADChangeSam.Change(New AddProp(LocalizedStrings.strFrSamAccountName), MyForm.myTextbox1.Text) Then
   Dim objADChangeName As New ADChange(MyOldItem, True)
   If objADChangeName.Change(New AddProp(LocalizedStrings.strFrAdName), MyForm.myTextbox1.Text) Then
    Return True
   End If
  End If
  Return Nothing
 End Function

 'Check for similar members
 Private Sub CheckGroupMembersAndMemberOf()
  ' Compares against the copied lists, keyed by the text that still carries the domain prefix.
  Dim objADMemCompare As New ADMemberCompare(MyNewItem.AdsPath)
  objADMemCompare.MemberCompare(StrInheritedDescription, StrInheritedMemberPath)
  Dim objADMemOfCompare As New ADMemberCompare(MyNewItem.AdsPath)
  objADMemOfCompare.MemberOfCompare(StrInheritedDescription, StrInheritedMemberOfPath)
 End Sub

 'Write Succesfull
 Private Sub WriteSucceeded()
  MyForm.myLabel2.Text = InterfaceStrings2.strFrInterfaceConversionsucceeded
 End Sub

#End Region

#Region "Other Functions"
 'Check if new group to create is not another member's Primary Group
 Private Function IsMemberPrimaryGroup() As Boolean
  Try

   Dim objADEntry1 As New ADEntry(MyForm.InheritedItem.AdsPath)
   ' The first member whose primary group is this group stops the scan.
   Dim objItems As ArrayList = objADEntry1.RetAttrToArray(LocalizedStrings.strFrAdMembers, True)
   For Each item As String In objItems
    If CheckMember(item) Then
     Return True
    End If
   Next

  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
   Return True
  End Try
 End Function
 Private Function CheckMember(ByVal strDistName As String) As Boolean
  Try
   ' Resolves the member, reads its primary group name and looks up that group's location. The
   ' match is case-insensitive against the group being converted.
   Dim oneItem As myListViewItem = New ADEntry(New ADDomain().GetAdsPathFromDistName(strDistName)).RetItem()
   Dim oneItemPrimaryGroup As String = New ADEntry(oneItem.AdsPath).RetAttrToString(LocalizedStrings.strFrPrimaryGroup)
   Dim strADLocation As String = New ADFind(oneItem.AddDomain.LdapDom, StringTableTwo.Message03, LocalizedStrings.strFrAdName, oneItemPrimaryGroup).FindOneRetAttrToString(LocalizedStrings.strFrADLocation)
   If MyForm.InheritedItem.AdsPath.ToLower(CultureInfo.CurrentCulture) = strADLocation.ToLower(CultureInfo.CurrentCulture) Then
    Dim objask As New MessageAsker(MyForm)
    objask.AskMessageBox(InterfaceStrings.strFrInterfacecannotbeconvertedbecausememberhasitasitsPrimaryGroup(MyForm.InheritedItem.Text, oneItem.Text, oneItem.Text, MyForm.InheritedItem.Text), InterfaceStrings2.strFrInterfaceInformation)
    Return True
   End If

  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Function

 'Disable button after clicking button GroupConvert
 Private Sub DisableButtonGroupConvert()
  ' Disabled only after the checks pass, so the user can correct the input and retry.
  MyForm.myButton1.Enabled = False
 End Sub

 'Check if new group already exists (check is done 4 times)
 Private Function CheckForAlreadyExists() As Boolean
  ' Checks both names, first against name (one level) and then against sAMAccountName, in that
  ' order. It returns True only when all four searches find nothing; any hit returns Nothing,
  ' which is False.
  Dim MyAdFind As New ADFind(MyForm.InheritedItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrAdName, MyForm.myTextbox1.Text, False, True, False, SearchScope.OneLevel)
  If MyAdFind.FindOneAlreadyExists(LocalizedStrings.strFrAdName) Then

  Else
   Dim MyAdFind2 As New ADFind(MyForm.InheritedItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrSamAccountName, MyForm.myTextbox1.Text, False, True)
   If MyAdFind2.FindOneAlreadyExists(LocalizedStrings.strFrSamAccountName) Then

   Else
    Dim MyAdFind3 As New ADFind(MyForm.InheritedItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrAdName, MyForm.myTextbox2.Text, False, True, False, SearchScope.OneLevel)
    If MyAdFind3.FindOneAlreadyExists(LocalizedStrings.strFrAdName) Then

    Else
     Dim MyAdFind4 As New ADFind(MyForm.InheritedItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrSamAccountName, MyForm.myTextbox2.Text, False, True)
     If MyAdFind4.FindOneAlreadyExists(LocalizedStrings.strFrSamAccountName) Then

     Else
      Return True
     End If
    End If
   End If
  End If
  Return Nothing
 End Function

#End Region

End Class
End Namespace

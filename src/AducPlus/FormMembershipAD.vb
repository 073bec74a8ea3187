' Drives a FormSecond dialog that shows and edits one directory object's group relations: either
' the groups it belongs to or, for a group, its members. The mode is chosen once in the
' constructor and kept in strType. LoadProps fills the form's list view from the object's current
' attribute values. When the asking form is creating an object, it instead reads a delimited
' string from that form's grid. The add and remove actions change only the list view, while
' DoPrimaryGroup writes at once. DoPropertiesApply then either commits the difference between the
' cached starting names and the list through ADMembershipFast, or in create mode writes the list
' back to the grid as a delimited string.
Imports System.Globalization
Imports Localization

Namespace AducPlus
    Public Class FormMembershipAD

        ''' <summary>
        ''' Cache behind ArrDisNames: Nothing until first read, then the distinguished names as last
        ''' loaded or last committed, used as the baseline that Apply and the row-count rules
        ''' compare against.
        ''' </summary>
        Private arrDn As ArrayList
        Private SecondF As FormSecond
        ''' <summary>
        ''' Holds one of two localized strings; the same value serves as the attribute name read by
        ''' ArrDisNames, the grid column key in create mode and the mode passed to ADMembershipFast.
        ''' </summary>
        Private strType As String
        ''' <summary>
        ''' Result of the latest DoMembership call, cleared by ReInit at the start of each Apply so
        ''' an earlier result is never examined.
        ''' </summary>
        Private myADMembership As ADMembershipFast

        Public Sub New(ByVal sForm As FormSecond)
            MyBase.New()
            SecondF = sForm

            ' Member-of mode when the form type says so; every other form type falls to members
            ' mode.
            If SecondF.FormType.TypeIsMembershipADAndMemberOf Then
                strType = LocalizedStrings.strFrAdMemberOf
            Else
                strType = LocalizedStrings.strFrAdMembers
            End If

        End Sub

        ''' <summary>
        ''' Loading may open a BeginUpdate on the list view during setup; the Finally block closes
        ''' it with EndUpd and applies restrictions even when loading throws.
        ''' </summary>
        Public Sub LoadProps()
            Try
                LoadMembers()
                LoadSavedMembersForCreate()

            Catch f As Exception
                Dim er As New ErrControl(f)
                er.FormErCon()
            Finally
                CheckRestricted()
                EndUpd()
            End Try
        End Sub

        Private Sub CheckRestricted()
            ' The restriction is judged on the edited object's path. When set, buttons 1, 2, 3, 5
            ' and 6 are disabled; with myButton5 off, DoPropertiesOk closes without applying.
            Dim isr As New AppIsRestricted(SecondF.InheritedItem.AdsPath)
            If Not isr.GetIsRestricted Then Exit Sub
            SecondF.myButton1.Enabled = False
            SecondF.myButton2.Enabled = False
            SecondF.myButton3.Enabled = False
            SecondF.myButton5.Enabled = False
            SecondF.myButton6.Enabled = False

        End Sub

        Private Sub EndUpd()
            SecondF.myListView1.ChangeAdNameColumn()
            SecondF.myListView1.EndUpdate()
            ' Refreshes the status label from the list view after rows are in place, so it
            ' reflects the final row set.
            Helpers.ToPageHelper.ToolStrip(SecondF.myListView1, SecondF.myToolStripStatusLabel1)
        End Sub

#Region "Load"

        Private Sub LoadMembers()
            ' Create mode has no directory object to read yet, so LoadSavedMembersForCreate fills
            ' the list instead.
            If SecondF.AskingForm.FormType.IsAdCreate Or SecondF.AskingForm.FormType.TypeIsProfileAndCreate Then Exit Sub
            LoadPrimaryGroup()
            AddPrimaryGroupToList()
            AddMembersToList()
            AddMemberOfToList()

        End Sub

        ''' <summary>
        ''' Exactly one of these three helpers acts on a non-create load. Member-of mode splits on
        ''' whether the object is a user or computer, and members mode has one case. Each acting
        ''' branch is the one that calls BeginUpdate.
        ''' </summary>
        Private Sub LoadPrimaryGroup()

            LoadIfMemberOf()
            LoadIfMember()
            LoadIfMemberGroup()


        End Sub

        Private Sub LoadIfMemberOf()
            If strType <> LocalizedStrings.strFrAdMemberOf Then Exit Sub
            If SecondF.InheritedItem.IsUser Or SecondF.InheritedItem.IsComputer Then
                SecondF.myButton6.Enabled = False
                ' Users and computers show their current primary group in myLabel2, read from the
                ' attribute named by strFrPrimaryGroup, and myButton6 starts disabled.
                SecondF.myLabel2.Text = New ADEntry(SecondF.InheritedItem.AdsPath).RetAttrToString(LocalizedStrings.strFrPrimaryGroup)
                SecondF.myListView1.BeginUpdate()
            End If
        End Sub

        Private Sub LoadIfMember()
            If strType <> LocalizedStrings.strFrAdMemberOf Then Exit Sub
            ' Runs in member-of mode for objects that are neither user nor computer; these get no
            ' primary group display, so its label and button are hidden.
            If Not (SecondF.InheritedItem.IsUser Or SecondF.InheritedItem.IsComputer) Then
                SecondF.myLabel1.Visible = False
                SecondF.myLabel2.Visible = False
                SecondF.myButton6.Visible = False
                SecondF.myListView1.BeginUpdate()
            End If
        End Sub
        Private Sub LoadIfMemberGroup()
            If strType <> LocalizedStrings.strFrAdMembers Then Exit Sub
            SecondF.myLabel1.Visible = False
            SecondF.myLabel2.Visible = False
            SecondF.myButton6.Visible = False
            SecondF.myListView1.BeginUpdate()

        End Sub

        ''' <summary>
        ''' The three Add methods split on name count against SettingGroupSize and on
        ''' SettingMembersAsDummy. With a group size of 500: 120 names go to AddMembersToList as
        ''' full rows; 800 names without dummy mode go here as full rows; 800 with dummy mode go to
        ''' AddMemberOfToList as shadows. Exactly 500 with dummy mode adds no rows.
        ''' </summary>
        Private Sub AddPrimaryGroupToList()
            If ArrDisNames.Count = 0 Then Exit Sub
            If ArrDisNames.Count < Helpers.AppHelper.SettingGroupSize Then Exit Sub

            If Helpers.AppHelper.SettingMembersAsDummy Then Exit Sub

            Dim i As String
            For Each i In ArrDisNames
                ' Each distinguished name is resolved to a path with its own ADDomain lookup, one
                ' per entry.
                Dim FoundAdsPath As String = New ADDomain().GetAdsPathFromDistName(i)
                Dim adlstv As New ADListView(FoundAdsPath, SecondF.myListView1)
                adlstv.AddItem()
            Next

        End Sub

        Private Sub AddMembersToList()
            If ArrDisNames.Count = 0 Then Exit Sub
            If ArrDisNames.Count >= Helpers.AppHelper.SettingGroupSize Then Exit Sub

            Dim i As String
            For Each i In ArrDisNames
                Dim FoundAdsPath As String = New ADDomain().GetAdsPathFromDistName(i)
                Dim adlstv As New ADListView(FoundAdsPath, SecondF.myListView1)
                adlstv.AddItem()
            Next

        End Sub
        Private Sub AddMemberOfToList()

            If ArrDisNames.Count = 0 Then Exit Sub
            If Not Helpers.AppHelper.SettingMembersAsDummy Then Exit Sub
            If ArrDisNames.Count <= Helpers.AppHelper.SettingGroupSize Then Exit Sub

            Dim i As String
            For Each i In ArrDisNames
                Dim FoundAdsPath As String = New ADDomain().GetAdsPathFromDistName(i)
                Dim adlstv As New ADListView(FoundAdsPath, SecondF.myListView1)
                ' Every name above the size limit is added through AddShadow rather than AddItem.
                adlstv.AddShadow()

            Next

        End Sub

        Private Sub LoadSavedMembersForCreate()

            If Not (SecondF.AskingForm.FormType.IsAdCreate Or SecondF.AskingForm.FormType.TypeIsProfileAndCreate) Then Exit Sub
            LoadPrimaryGroupCreate()
            ' Reads the value saved in the asking form's grid under the same key, as written by
            ' GetMemberAsString, and splits it on the configured delimiter.
            Dim strMemberAasArray() As String = Split(SecondF.AskingForm.myDataGridView1.GetValue(strType), Helpers.AppHelper.SettingInstringDelimiter)
            ConvertToArray(strMemberAasArray)
        End Sub


        Private Sub LoadPrimaryGroupCreate()
            SecondF.myLabel1.Visible = False
            SecondF.myLabel2.Visible = False
            SecondF.myButton6.Visible = False
        End Sub


        Private Sub ConvertToArray(ByVal strMembersArr() As String)
            Dim st As String
            For Each st In strMembersArr
                AddItemTOListFromStringArray(st)
            Next
        End Sub

        Private Sub AddItemTOListFromStringArray(ByVal strI As String)
            ' Empty pieces are skipped, such as the single empty element that Split returns for an
            ' empty grid value, or those made by doubled delimiters.
            If strI = String.Empty Then Exit Sub
            SecondF.myListView1.Items.Add(New Naming(strI).ReturnItem)

        End Sub


#End Region

#Region "OKAPPLY"

        Public Sub DoPropertiesOk()
            Try
                ' The check returns True when myButton5 is disabled, so Apply is skipped; the
                ' Finally block closes the form whether or not Apply ran or threw.
                If AskIsinEditingModeAndClose() Then Exit Sub
                DoPropertiesApply()
            Finally
                SecondF.Close()
            End Try
        End Sub


        Public Sub DoPropertiesApply()

            Try
                ' Steps run in order, and each of the last two exits at once unless its mode
                ' matches: the first does nothing in create mode, the second acts only in create
                ' mode.
                ReInit()
                CreateGroupOrMember()
                ChangeMemberInCreateMode()
            Catch f As Exception
                Dim er As New ErrControl(f)
                er.FormErCon()
            Finally
                Dim fin As New Finish
                fin.DoFinish()
            End Try

        End Sub

        Private Sub ReInit()
            myADMembership = Nothing
        End Sub

        Private Sub CreateGroupOrMember()
            If SecondF.AskingForm.FormType.IsAdCreate Or SecondF.AskingForm.FormType.TypeIsProfileAndCreate Then Exit Sub

            DoMembership()
            WriteToProfile()
        End Sub

        Private Sub DoMembership()


            ' ADMembershipFast receives the mode, the baseline names, the names currently in the
            ' list and the grid value, and reports IsNoChange, IsRemoved and any single ErrorItem.
            myADMembership = New ADMembershipFast(SecondF.InheritedItem).ReturnMe(strType, ArrDisNames, ArrListview, SecondF.AskingForm.myDataGridView1.GetValue(strType))
            GetReturnArray()
            DoErrorItem()


        End Sub

        ''' <summary>
        ''' Turns each list row back into a distinguished name, one per row in display order, for
        ''' comparison with the baseline.
        ''' </summary>
        Private Function ArrListview() As ArrayList
            Dim arr As New ArrayList
            Dim i As myListViewItem
            For Each i In SecondF.myListView1.Items
                arr.Add(New ADDomain().GetDistNameFromAdsPath(i.AdsPath))
            Next
            Return arr
        End Function

        Private Sub GetReturnArray()
            ' The baseline moves to the current list only after a change that succeeded without
            ' error, so a repeated Apply compares against what was actually committed.
            If myADMembership.IsNoChange Then Exit Sub
            If myADMembership.ErrorItem IsNot Nothing Then Exit Sub
            ArrDisNames = ArrListview()


        End Sub

        ''' <summary>
        ''' When one entry failed, the list is brought back in line with the directory. A failed
        ''' removal puts its row back, and a failed addition takes it out. myButton5 is then enabled
        ''' again so the user can retry.
        ''' </summary>
        Private Sub DoErrorItem()
            If myADMembership.ErrorItem Is Nothing Then Exit Sub
            DoErrorItemRemove()
            DoErrorItemRemoveDummy()
            DoErrorItemRemoveFromList()
            DoErrorItemEnableReAddButton()
        End Sub
        Private Sub DoErrorItemEnableReAddButton()
            SecondF.myButton5.Enabled = True

        End Sub
        Private Sub DoErrorItemRemove()
            If Not myADMembership.IsRemoved Then Exit Sub
            ' Uses the same baseline-count threshold as AddMembersToList, so a restored row takes
            ' the full form only where loading would have used it.
            If ArrDisNames.Count >= Helpers.AppHelper.SettingGroupSize Then Exit Sub
            Dim adlv As New ADListView(myADMembership.ErrorItem.AdsPath, SecondF.myListView1)
            adlv.AddItem()
        End Sub

        Private Sub DoErrorItemRemoveDummy()
            If Not myADMembership.IsRemoved Then Exit Sub
            If Not Helpers.AppHelper.SettingMembersAsDummy Then Exit Sub
            ' Mirrors AddMemberOfToList: in dummy mode above the size limit, the failed removal
            ' returns as a built row holding the name, path, domain and canonical name.
            If ArrDisNames.Count <= Helpers.AppHelper.SettingGroupSize Then Exit Sub

            Dim myItem As New myListViewItem(New ADEntry(myADMembership.ErrorItem.AdsPath).RetAttrToString(LocalizedStrings.strFrAdName), myADMembership.ErrorItem.AdsPath, StringTableTwo.Message61, New ADDomain().GetDomainFromPath(myADMembership.ErrorItem.AdsPath))
            myItem.SubItems.Add(New mySubItem(ConfigTexts.ConfigTextEleven))
            myItem.SubItems.Add(New mySubItem(New ADEntry(myADMembership.ErrorItem.AdsPath).RetAttrToString(LocalizedStrings.strFrCanonicalName)))
            SecondF.myListView1.Items.Add(myItem)
        End Sub

        Private Sub DoErrorItemRemoveFromList()
            If myADMembership.IsRemoved Then Exit Sub
            Dim mlvi As myListViewItem
            For Each mlvi In SecondF.myListView1.Items
                ' Paths are compared case-insensitively, and only the first matching row is
                ' removed.
                If mlvi.AdsPath.ToLower(CultureInfo.CurrentCulture) = myADMembership.ErrorItem.AdsPath.ToLower(CultureInfo.CurrentCulture) Then
                    mlvi.Remove()
                    Exit For
                End If
            Next

        End Sub

        Private Sub WriteToProfile()
            If Not SecondF.AskingForm.FormType.IsProfile Then Exit Sub

            ' ResetAll runs only when the edited object is the current application user's profile
            ' group, compared case-insensitively, so membership edits to any other group leave
            ' that state alone.
            If SecondF.InheritedItem.AdsPath.ToLower(CultureInfo.CurrentCulture) <> Helpers.AppHelper.AppUser.ProfileGroup.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
            Helpers.AppHelper.ResetAll()
        End Sub

        Private Sub ChangeMemberInCreateMode()
            If Not (SecondF.AskingForm.FormType.IsAdCreate Or SecondF.AskingForm.FormType.TypeIsProfileAndCreate) Then Exit Sub
            ' In create mode nothing is written to the directory; the list is stored back into the
            ' asking form's grid under the strType key.
            SecondF.AskingForm.myDataGridView1.SetValue(strType, GetMemberAsString)
        End Sub
        ''' <summary>
        ''' Builds a delimiter-joined list of domain-plus-account names. A row whose domain cannot
        ''' be resolved is reported to the output box and left out. With delimiter ";" and rows A
        ''' and B, the loop yields ";A;B", which becomes "A;B". No rows gives an empty string.
        ''' </summary>
        Private Function GetMemberAsString() As String
            Dim strUserList As String = String.Empty
            Dim mi As myListViewItem
            For Each mi In SecondF.myListView1.Items
                If New ADDomain().GetDomainFromPath(mi.AdsPath) Is Nothing Then
                    Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(mi.AdsPath))
                Else
                    strUserList = strUserList & Helpers.AppHelper.SettingInstringDelimiter & New ADDomain().GetDomainPlusSamNameFromAdsPath(mi.AdsPath)
                End If

            Next
            ' Start 1 and Count 1 remove only the leading delimiter that the loop placed before
            ' the first name.
            strUserList = Replace(strUserList, Helpers.AppHelper.SettingInstringDelimiter, String.Empty, 1, 1)
            Return strUserList

        End Function


#End Region

#Region "AddMember"
        Public Sub DoAddMembers()
            Try
                ' Opens a child FormSecond owned by this form, passing a different build key for
                ' members mode and for member-of mode; list updates are batched until it returns.
                SecondF.myListView1.BeginUpdate()
                If SecondF.FormType.TypeIsMembershipADAndMember Then
                    Dim frm As New FormSecond(SecondF)
                    frm.BuildForm(PrimaryStrings.Text279)
                Else
                    Dim frm As New FormSecond(SecondF)
                    frm.BuildForm(PrimaryStrings.Text280)
                End If
            Catch f As Exception
                Dim er As New ErrControl(f)
                er.FormErCon()
            Finally
                SecondF.myListView1.EndUpdate()
            End Try
        End Sub
#End Region

#Region "RemoveMember"


        Public Sub DoCheckRemoveMembers()
            Try
                ' A restricted object stops the whole removal after showing one message.
                If AskIsRestricted() Then Exit Sub
                SecondF.myListView1.BeginUpdate()
                RemoveMembersFromUserOrComputer()
                RemoveMembersFromGroup()
                RemoveMembersFromOther()
            Catch f As Exception
                Dim er As New ErrControl(f)
                er.FormErCon()
            Finally
                SecondF.myListView1.EndUpdate()
            End Try
        End Sub

        ''' <summary>
        ''' A user or computer cannot drop its primary group. The group's location is found by
        ''' searching the object's domain for an entry whose name matches the primaryGroup value,
        ''' and any selected row with that path is refused with a message. Other rows leave the list
        ''' only; the directory changes at Apply.
        ''' </summary>
        Public Sub RemoveMembersFromUserOrComputer()
            If Not (SecondF.InheritedItem.IsUser Or SecondF.InheritedItem.IsComputer) Then Exit Sub
            Dim LGroup As String = New ADEntry(SecondF.InheritedItem.AdsPath).RetAttrToString(LocalizedStrings.strFrPrimaryGroup)
            Dim adsp As String = New ADFind(SecondF.InheritedItem.AddDomain.LdapDom, StringTableTwo.Message03, LocalizedStrings.strFrAdName, LGroup).FindOneRetAttrToString(LocalizedStrings.strFrADLocation)
            Dim mi As myListViewItem
            For Each mi In SecondF.myListView1.SelectedItems
                If mi.AdsPath.ToLower(CultureInfo.CurrentCulture) = adsp.ToLower(CultureInfo.CurrentCulture) Then
                    Call New MessageAsker(SecondF).AskMessageBox(InterfaceStrings.strFrInterfacecannotberemovedbecauseitisthePrimaryGroup(mi.Text, SecondF.InheritedItem.Text), InterfaceStrings2.strFrInterfaceInformation)
                Else
                    SecondF.myListView1.Items.Remove(mi)
                End If
            Next

        End Sub


        ''' <summary>
        ''' Selected users and computers whose primary group is this group are refused, because the
        ''' group cannot lose them; every other selected object is removed from the list.
        ''' </summary>
        Public Sub RemoveMembersFromGroup()
            If Not SecondF.InheritedItem.IsGroup Then Exit Sub

            Dim mi As myListViewItem
            For Each mi In SecondF.myListView1.SelectedItems
                If mi.IsUser Or mi.IsComputer Then
                    Dim LGroup As String = New ADEntry(mi.AdsPath).RetAttrToString(LocalizedStrings.strFrPrimaryGroup)
                    Dim adsp As String = New ADFind(mi.AddDomain.LdapDom, StringTableTwo.Message03, LocalizedStrings.strFrAdName, LGroup).FindOneRetAttrToString(LocalizedStrings.strFrADLocation)
                    If SecondF.InheritedItem.AdsPath.ToLower(CultureInfo.CurrentCulture) = adsp.ToLower(CultureInfo.CurrentCulture) Then
                        Call New MessageAsker(SecondF).AskMessageBox(InterfaceStrings.strFrInterfacecannotberemovedbecauseithasasitsPrimaryGroup(mi.Text, SecondF.InheritedItem.Text, mi.Text), InterfaceStrings2.strFrInterfaceInformation)
                    Else
                        SecondF.myListView1.Items.Remove(mi)
                    End If
                Else
                    SecondF.myListView1.Items.Remove(mi)
                End If
            Next

        End Sub

        ''' <summary>
        ''' Objects that are neither user, computer nor group have no primary group rules, so all
        ''' selected rows are removed.
        ''' </summary>
        Public Sub RemoveMembersFromOther()
            If SecondF.InheritedItem.IsUser Or SecondF.InheritedItem.IsComputer Or SecondF.InheritedItem.IsGroup Then Exit Sub
            Dim mi As myListViewItem
            For Each mi In SecondF.myListView1.SelectedItems
                SecondF.myListView1.Items.Remove(mi)
            Next
        End Sub
#End Region

#Region "Primary Group"

        ''' <summary>
        ''' Unlike the other actions this writes to the directory at once. With several rows
        ''' selected, each is written in turn, and the label ends on the last one that succeeded.
        ''' </summary>
        Public Sub DoPrimaryGroup()
            Try
                Dim MyAdsUser As myListViewItem = SecondF.InheritedItem
                Dim mi As myListViewItem
                For Each mi In SecondF.myListView1.SelectedItems
                    Dim myADBack As New ADChange(MyAdsUser, True)
                    If myADBack.Change(New AddProp(LocalizedStrings.strFrPrimaryGroup), mi.Text) Then
                        SecondF.myLabel2.Text = mi.Text
                    End If
                Next
            Catch f As Exception
                Dim er As New ErrControl(f)
                er.FormErCon()
            Finally
                Dim fin As New Finish
                fin.DoFinish()
            End Try

        End Sub
#End Region

#Region "Properties"

        Public Property ArrDisNames As ArrayList
            Get
                ' Loaded lazily from the attribute named by strType on first read. GetReturnArray
                ' replaces the cache through the setter, and setting it to Nothing makes the next
                ' read reload from the directory.
                If arrDn Is Nothing Then arrDn = New ADEntry(SecondF.InheritedItem.AdsPath).RetAttrToArray(strType, True)
                Return arrDn
            End Get
            Set(ByVal Value As ArrayList)
                arrDn = Value
            End Set
        End Property

#End Region

#Region "Restrict"
        ''' <summary>
        ''' A Function that ends without Return yields False in Visual Basic, so Apply proceeds only
        ''' while myButton5 is enabled.
        ''' </summary>
        Private Function AskIsinEditingModeAndClose() As Boolean
            If SecondF.myButton5.Enabled Then

            Else
                Return True
            End If
        End Function

        ''' <summary>
        ''' The restriction depends only on the edited object, not on the row, so the first selected
        ''' row decides: its name appears in the message and True is returned. No selection, or no
        ''' restriction, falls through to False.
        ''' </summary>
        Private Function AskIsRestricted() As Boolean

            Dim mi As myListViewItem
            For Each mi In SecondF.myListView1.SelectedItems
                Dim app As New AppIsRestricted(SecondF.InheritedItem.AdsPath)
                If app.GetIsRestricted Then
                    Call New MessageAsker(SecondF).AskMessageBox(InterfaceStrings.strFrInterfacecannotberemovedduetoaccessrestrictions(mi.Text, Helpers.AppHelper.AppUser.ProfileGroup.ProfileName), InterfaceStrings2.strFrInterfaceInformation)
                    Return True
                End If
            Next
        End Function


#End Region
    End Class
End Namespace

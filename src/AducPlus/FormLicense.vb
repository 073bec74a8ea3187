' Fills a shared FormSecond with one of three license views: profile groups with their license
' counts, licensed users, or a trial reminder. Each public Load method drives a fixed chain of
' private writers that read Helpers.AppHelper.AppLicProps and write to the form's label, list view
' and status label. For profiles, each group's row is built column by column and only then added
' to the list view, and later rows search the rows already added to decide whether a license was
' counted before. The profile and user loaders call Helpers.AppHelper.ResetLics first; the
' reminder loader does not.
Imports Localization

Namespace AducPlus
Public Class FormLicense

    Private myThisForm As AducPlus.FormSecond

    Public Sub New(ByVal sForm As FormSecond)
        MyBase.New()
        myThisForm = sForm
    End Sub

    ''' <summary>
    ''' Load_Licenses and Write_Licenses test ArrProfilesAsGroups.Count in opposite ways, so only
    ''' one of them changes the form: with no groups it hides the list and button, and with one or
    ''' more it shows the list and writes a row per group.
    ''' </summary>
    Public Sub LoadProfiles()
        Reset_Licenses()
        Load_Licenses()
        Write_Licenses()
    End Sub

    Private Sub Reset_Licenses()
        Helpers.AppHelper.ResetLics()
    End Sub

    Private Sub Load_Licenses()

        If Not Helpers.AppHelper.AppLicProps.ArrProfilesAsGroups.Count = 0 Then Exit Sub
        myThisForm.myListView1.Visible = False
        myThisForm.myButton1.Visible = False
        myThisForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceLicensescanonlybeinstalledviaProfilesCreateaProfileGroup
    End Sub

    Private Sub Write_Licenses()
        If Helpers.AppHelper.AppLicProps.ArrProfilesAsGroups.Count = 0 Then Exit Sub
        myThisForm.myListView1.Visible = True
        myThisForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceLicensescanonlybeinstalledviaProfilesCreateaProfileGrouporopen
        Write_Profiles()
        WriteTotal()
    End Sub

    Private Sub Write_Profiles()
        Dim FrIteel1 As AddGroup
        For Each FrIteel1 In Helpers.AppHelper.AppLicProps.ArrProfilesAsGroups
            Write_Profiles(FrIteel1)
        Next
    End Sub

    ''' <summary>
    ''' Columns are appended in a fixed order (group type, profile name, license text), and the item
    ''' joins the list view last, so LicenseAlreadyWritten compares this group only with groups
    ''' written before it, never with itself.
    ''' </summary>
    Private Sub Write_Profiles(ByVal FrIteel As AddGroup)
        Write_Group_Type(FrIteel)
        Write_Profile_Name(FrIteel)
        Call Write_License_Frs(FrIteel)
        myThisForm.myListView1.Items.Add(FrIteel.lItem)
    End Sub

    Private Sub Write_Group_Type(ByVal FrIteel As AddGroup)
        FrIteel.lItem.SubItems.Add(New mySubItem(New ADEntry(FrIteel.AdsPath).RetAttrToString(LocalizedStrings.strFrGroupType)))
    End Sub

    Private Sub Write_Profile_Name(ByVal FrIteel As AddGroup)
        FrIteel.lItem.SubItems.Add(New mySubItem(FrIteel.SettingLicense))
    End Sub

    ''' <summary>
    ''' The guards on ArrLicenses.Count and SettingLicense are mutually exclusive, so exactly one
    ''' writer adds the license column: 0 licenses, 1 invalid, 1 valid, or 2 and more.
    ''' </summary>
    Private Sub Write_License_Frs(ByVal FrIteel As AddGroup)
        Write_No_Licences(FrIteel)
        Write_Invalid_Licence(FrIteel)
        Write_Total_Case_1(FrIteel)
        Write_Total_Case_more_than_one(FrIteel)
    End Sub

    Private Sub Write_No_Licences(ByVal FrIteel As AddGroup)
        If Not FrIteel.ArrLicenses.Count = 0 Then Exit Sub
        FrIteel.lItem.SubItems.Add(New mySubItem(InterfaceStrings2.strFrInterfaceContainsnoLicenses))
    End Sub

    Private Sub Write_Invalid_Licence(ByVal FrIteel As AddGroup)
        If Not FrIteel.ArrLicenses.Count = 1 Then Exit Sub
        If Not FrIteel.SettingLicense = ObjectStateFlags.CstrInvalidLicense Then Exit Sub
        FrIteel.lItem.SubItems.Add(New mySubItem(InterfaceStrings2.strFrInterfaceLicenseisnolongervalid))
    End Sub

    Private Sub Write_Total_Case_1(ByVal FrIteel As AddGroup)
        If Not FrIteel.ArrLicenses.Count = 1 Then Exit Sub
        If FrIteel.SettingLicense = ObjectStateFlags.CstrInvalidLicense Then Exit Sub
        ' The list view does not change between these two calls, so exactly one writes: "no
        ' additional licenses" if an earlier row already shows this license name, otherwise the
        ' group's own LicenseCount.
        Write_Total_Profile_Name(FrIteel)
        Write_Total_Profile_No_Name(FrIteel)
    End Sub

    Private Sub Write_Total_Profile_Name(ByVal FrIteel As AddGroup)
        If Not LicenseAlreadyWritten(FrIteel.SettingLicense) Then Exit Sub
        FrIteel.lItem.SubItems.Add(New mySubItem(InterfaceStrings2.strFrInterfaceContainsnoadditionalLicenses))
    End Sub

    Private Sub Write_Total_Profile_No_Name(ByVal FrIteel As AddGroup)
        If LicenseAlreadyWritten(FrIteel.SettingLicense) Then Exit Sub
        WriteTotalCountOfProfile(FrIteel, FrIteel.LicenseCount)
    End Sub

    Private Sub Write_Total_Case_more_than_one(ByVal FrIteel As AddGroup)
        ' Only names that no earlier row shows are counted; a name already shown adds nothing and
        ' switches to the "additional" wording. Example: for A, B and C where an earlier row
        ' contains A, B gives 3 and C gives Nothing from DoAll, so Count is 0 + 3 + 0 = 3, the
        ' flag is set, and the column reads 3 followed by the additional-licenses text.
        If FrIteel.ArrLicenses.Count <= 1 Then Exit Sub

        Dim Count As Integer = 0
        Dim LicenseCountAsNoName As Boolean = False

        Dim LicenseName As Object
        For Each LicenseName In FrIteel.ArrLicenses
            If Not LicenseAlreadyWritten(CType(LicenseName, String)) Then
                Count += WriteTotalCountOfProfile(CType(LicenseName, String))
            Else
                LicenseCountAsNoName = True
            End If
        Next

        If LicenseCountAsNoName Then
            WriteTotalCountOfProfileAsNoAlreadyWritten(FrIteel, Count)
        Else
            WriteTotalCountOfProfile(FrIteel, Count)
        End If

    End Sub


    ''' <summary>
    ''' This is a substring match on subitem index 2 of each row in the list view, so a name that
    ''' occurs inside a longer name in that column also counts as written.
    ''' </summary>
    Private Function LicenseAlreadyWritten(ByVal LicenseName As String) As Boolean
        Dim IsWritten As Boolean
        Dim myListItem As myListViewItem
        For Each myListItem In myThisForm.myListView1.Items
            If myListItem.SubItems(2).Text.Contains(LicenseName) Then
                IsWritten = True
                Exit For
            End If
        Next
        Return IsWritten
    End Function


    Private Function WriteTotalCountOfProfile(ByVal Name As String) As Integer

        Dim CompareObject As New Compare(Name, Helpers.AppHelper.Root)
        Dim myInputData As AddInputData = CompareObject.DoAll()

        ' Exit Function without a Return yields the Integer default 0, so a failed comparison adds
        ' nothing to the caller's sum.
        If myInputData Is Nothing Then
            Exit Function
        End If

        Return myInputData.Number

    End Function

    ''' <summary>
    ''' Any count other than 0 or 1, negatives included, takes the plural text.
    ''' </summary>
    Private Sub WriteTotalCountOfProfile(ByVal FrIteel As AddGroup, ByVal Count As Integer)

        If Count = 0 Then
            FrIteel.lItem.SubItems.Add(New mySubItem(InterfaceStrings2.strFrInterfaceContainsnoLicenses))
        ElseIf Count = 1 Then
            FrIteel.lItem.SubItems.Add(New mySubItem(Count.ToString & InterfaceStrings2.strFrInterfaceSpacelicense))
        Else
            FrIteel.lItem.SubItems.Add(New mySubItem(Count.ToString & InterfaceStrings2.strFrInterfacelicenses))
        End If

    End Sub

    Private Sub WriteTotalCountOfProfileAsNoAlreadyWritten(ByVal FrIteel As AddGroup, ByVal Count As Integer)

        If Count = 0 Then
            FrIteel.lItem.SubItems.Add(New mySubItem(InterfaceStrings2.strFrInterfaceContainsnoadditionalLicenses))
        ElseIf Count = 1 Then
            FrIteel.lItem.SubItems.Add(New mySubItem(Count.ToString & InterfaceStrings2.strFrInterfaceadditionallicense))
        Else
            FrIteel.lItem.SubItems.Add(New mySubItem(Count.ToString & InterfaceStrings2.strFrInterfaceadditionallicenses))
        End If

    End Sub

    Private Sub WriteTotal()
        myThisForm.myToolStripStatusLabel1.Text = InterfaceStrings2.strFrInterfaceprofilescontainingatotalof
    End Sub

    Public Sub LoadUsers()
        Reset_Licenses()
        Load_LicUs(myThisForm)
        Write_LicensedUsers(myThisForm)
    End Sub

    Private Sub Load_LicUs(ByVal FrForm As FormSecond)
        If Not Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count = 0 Then Exit Sub
        FrForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceTherearenousersfoundwhoarelicensed
    End Sub

    Private Sub Write_LicensedUsers(ByVal FrForm As FormSecond)

        If Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count = 0 Then Exit Sub

        FrForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceThefollowingusersarelicensed
        Write_LicensedUsers()
        WriteTotalLicensedUsers()

    End Sub

    Private Sub Write_LicensedUsers()
        Dim UserItem As myListViewItem
        For Each UserItem In Helpers.AppHelper.AppLicProps.ArrLicensedUsers
            Dim myConnectionStuff As New ADListView(UserItem.AdsPath, myThisForm.myListView1)
            myConnectionStuff.AddItem()
        Next
    End Sub

    Private Sub WriteTotalLicensedUsers()
        ' Zero never reaches this point, because Write_LicensedUsers exits on an empty list.
        If Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count = 1 Then
            myThisForm.myToolStripStatusLabel1.Text = InterfaceStrings2.strFrInterfaceLicensedUser
        Else
            myThisForm.myToolStripStatusLabel1.Text = InterfaceStrings2.strFrInterfaceLicensedUsers
        End If
    End Sub

    Public Sub LoadReminder()
        Write_Reminder()
    End Sub

    Private Sub Write_Reminder()
        ' The branches are checked in order. A value above CintMaxTrial minus CintCurrentDays
        ' matches none of them and leaves the label unchanged.
        If Helpers.AppHelper.DaysLeft = 0 Then
            myThisForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceThetrialdatehasexpiredTP
        ElseIf Helpers.AppHelper.DaysLeft = 1 Then
            myThisForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceYouhave1trialdayleftTP
        ElseIf Helpers.AppHelper.DaysLeft <= CInt(TrialSettings.CintMaxTrial) - TrialSettings.CintCurrentDays Then
            myThisForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceThisisatrialversionmeantforevaluationpurposesonlyYouhavetrialdaysleft(Helpers.AppHelper.DaysLeft.ToString)
        End If
    End Sub

End Class
End Namespace

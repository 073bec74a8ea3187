' Works out how many licenses the directory grants and which users hold them. License profiles are
' found under Root by their ProfileData and turned into AddGroup objects. Their SettingLicense
' values are split into distinct group names, each name is evaluated by Compare, and its Number is
' added to the total. Licensed users are effective members of the profile items, taken until that
' total is reached. The lists are cached after first use, the count is recomputed on every read,
' and each lookup raises LicenseInfo to drive a progress dialog.
Namespace AducPlus
Public Class Lics

    ''' <summary>
    ''' Running total, reset and rebuilt by each read of IntNrOfLicenses.
    ''' </summary>
    Private intNrOfLic As Integer

    Private arrLicensesAsItem As ArrayList
    Private arrGroups As ArrayList
    Private arrLicensesAsGroups As ArrayList
    Private arrUsers As ArrayList
    Private boolAlreadyChecked As Boolean
    Private boolAlreadyGotten As Boolean
    Private Event LicenseInfo As LicenseInfoHandler
    Private boolDialogAlreadyAdded As Boolean
    Private boolLicenseExists As Boolean
    ''' <summary>
    ''' Handles this class's own LicenseInfo event. On the first raise, ShowDialogMessage sets
    ''' boolDialogAlreadyAdded, so that same call also reaches ShowProgressOnly; every later raise
    ''' only shows progress.
    ''' </summary>
    Private Sub RaiseLicenseInfo() Handles Me.LicenseInfo
        ShowDialogMessage()

        ShowProgressOnly()
    End Sub
    Private Sub ShowDialogMessage()
        'Shows a message

        If boolDialogAlreadyAdded Then
            Exit Sub
        End If

        boolDialogAlreadyAdded = True

        Dim dlg As New Form1ProgressBar
        dlg.ProgressAndMessage(Localization.StringResources.LocalizedText07)
    End Sub
    Private Sub ShowProgressOnly()
        'If boolDialogAlreadyAdded = True Then show progress only

        If Not boolDialogAlreadyAdded Then
            Exit Sub
        End If

        Dim dlg As New Form1ProgressBar
        dlg.ProgressOnly()
    End Sub
    ''' <summary>
    ''' Reads IntNrOfLicenses, so every call repeats the full count, including one Compare per
    ''' license name.
    ''' </summary>
    Public ReadOnly Property LicenseExists As Boolean
        Get
            'True only if the number of licenses is more than 0
            boolLicenseExists = False

            If Me.IntNrOfLicenses > 0 Then
                boolLicenseExists = True
            End If

            Return boolLicenseExists

        End Get
    End Property
    Public ReadOnly Property IntNrOfLicenses As Integer
        Get
            'Loops arrLicenses
            'Adds up the numbers of licenses

            intNrOfLic = 0

            ' Example: two names whose Compare results have Number 10 and 20 give a total of 30. A
            ' name whose DoAll returns Nothing, or which throws, adds 0.
            For Each strLic As String In Me.ArrLicenses
                AddLicenseCount(strLic)
            Next

            Return intNrOfLic

        End Get
    End Property
    Private Sub AddLicenseCount(ByVal strGroup As String)
        Try
            Dim myCompare As AddInputData

            RaiseEvent LicenseInfo()

            Dim myLic As New Compare(strGroup, Localization.Helpers.AppHelper.Root)
            myCompare = myLic.DoAll

            If myCompare Is Nothing Then
                Exit Sub
            End If

            intNrOfLic += myCompare.Number

        Catch eR As Exception
            Dim dlg As New ErrControl(eR)
            dlg.FormErCon()
            Exit Sub
        End Try
    End Sub

    Private ReadOnly Property ArrLicenses As ArrayList
        'Fills arrLicensesAsGroups with e.g. "ADUCLic-10"
        '(retrieves ProfileData with value of 'License')
        'Returns arrLicensesAsGroups

        Get
            ' Built only once, so later reads return the cached names.
            If arrLicensesAsGroups Is Nothing Then
                arrLicensesAsGroups = New ArrayList

                For Each myProfile As AddGroup In Me.ArrProfilesAsGroups
                    AddLicenses(myProfile.SettingLicense)
                Next
            End If

            Return arrLicensesAsGroups

        End Get

    End Property
    Private Sub AddLicenses(ByVal strGroup As String)
        Try
            Dim strLic As String
            Dim intCnt As Integer

            'AddGroup.SettingLicense may consist of 'ADUCLic-10, ADUCLic-20'
            Dim temp() As String = Split(strGroup, Localization.Labels.ListSeparator)
            For intCnt = 0 To temp.Length - 1
                strLic = temp(intCnt)
                If arrLicensesAsGroups.Contains(strLic) Then Continue For
                If strLic = String.Empty Then Continue For

                arrLicensesAsGroups.Add(strLic)
            Next

        Catch eR As Exception
            Dim dlg As New ErrControl(eR)
            dlg.FormErCon()
            Exit Sub
        End Try
    End Sub

    Public ReadOnly Property ArrProfilesAsGroups As ArrayList
        Get
            If arrGroups Is Nothing Then
                arrGroups = New ArrayList

                For Each myItem As myListViewItem In Me.ArrProfilesAsItems
                    ' Each profile item becomes an AddGroup built from its DistinguishedName, in
                    ' ArrProfilesAsItems order.
                    arrGroups.Add(New AddGroup(myItem.DistinguishedName, Nothing))
                Next
            End If

            Return arrGroups

        End Get
    End Property
    Public ReadOnly Property ArrProfilesAsItems As ArrayList
        Get
            'Fills arrLicensesAsItem with profiles from Root whose ProfileData marks a license
            'Returns arrLicensesAsItem

            If arrLicensesAsItem Is Nothing Then
                arrLicensesAsItem = New ArrayList

                FindProfiles()
            End If

            Return arrLicensesAsItem

        End Get
    End Property
    Private Sub FindProfiles()
        RaiseEvent LicenseInfo()

        Dim myFind As New ADFind(Localization.Helpers.AppHelper.Root.LdapDom, _
                                Localization.StringTableTwo.Message03, _
                                Localization.LocalizedStrings.strFrProfileData, _
                                Localization.ControlNames.ProfileFilterName + Localization.Labels.ValueSeparator + Localization.ConfigTexts.ConfigTextSix.ToLower(Globalization.CultureInfo.CurrentCulture), _
                                False, _
                                False _
                                )

        ' Results come from the ProfileFilterName and ConfigTextSix filter. An item is kept when
        ' any of its ProfileData values contains LicenseMarker, compared in lower case, and Exit
        ' For stops the item from being added twice.
        For Each myItem As myListViewItem In myFind.FindAllRetItems(True)
            For Each str As String In New ADEntry(myItem.AdsPath).RetAttrToArray(Localization.LocalizedStrings.strFrProfileData, _
                                                                                False _
                                                                                )
                If str.ToLower.Contains(Localization.ObjectStateFlags.LicenseMarker.ToLower) = True Then
                    arrLicensesAsItem.Add(myItem)
                    Exit For
                End If
            Next
        Next

    End Sub
    Public ReadOnly Property ArrLicensedUsers As ArrayList
        Get
            'Fills arrUsers with effective members up to IntNrOfLicenses
            'Returns arrUsers

            If arrUsers Is Nothing Then
                arrUsers = New ArrayList

                For Each myLicense As myListViewItem In Me.ArrProfilesAsItems
                    AddLicensedUsers(myLicense)
                Next
            End If

            Return arrUsers

        End Get
    End Property
    Private Sub AddLicensedUsers(ByVal arrLicense As myListViewItem)
        Try
            Dim arrUser As myListViewItem

            RaiseEvent LicenseInfo()

            'Licensed users < Allowed users?
            If arrUsers.Count >= Me.IntNrOfLicenses Then
                Exit Sub
            End If

            ' The limit passed here is the full license count, not the number left, so
            ' AddLicensedUser does the final capping; no duplicate check is made when a user comes
            ' through two profiles.
            Dim myEffective As New ADEffMemberMax(arrLicense.AdsPath, Me.IntNrOfLicenses)
            For Each arrUser In myEffective.EffectiveMembersAsItems()
                AddLicensedUser(arrLicense, arrUser)
            Next
        Catch eR As Exception
            Dim dlg As New ErrControl(eR)
            dlg.FormErCon()
            Exit Sub
        End Try
    End Sub
    Private Sub AddLicensedUser(ByVal arrLicense As myListViewItem, ByVal arrUser As myListViewItem)
        Try
            'Licensed users < Allowed users?
            If arrUsers.Count >= Me.IntNrOfLicenses Then
                Exit Sub
            End If

            arrUsers.Add(arrUser)

        Catch eR As Exception
            Dim dlg As New ErrControl(eR)
            dlg.FormErCon()
            Exit Sub
        End Try
    End Sub

    Private Delegate Sub LicenseInfoHandler()

End Class
End Namespace

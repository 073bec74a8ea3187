Namespace AducPlus

#Region "Class: Reminders"
''' <summary>Class that shows license, trial and terms reminders</summary>
Public Class AppReminder

#Region "Variables"

    Private myFormSecond As FormSecond
    Private blnLoadReminder As Boolean

#End Region

#Region "Methods"
    ''' <summary>Public method to fill reminder panels</summary>
    ''' <param name="sForm">Object to read form infro</param>
    Public Sub LoadReminder(sForm As FormSecond)
        Try
            myFormSecond = sForm

            ' This guards against repeated calls. The flag is set before any reminder runs, so a
            ' second call exits even if the first one failed partway.
            If AskIsFinished() = True Then Exit Sub

            AskIsInprogress()

            WriteIfLicensed()

            ' IfNoLicense and IfNoLic are mutually exclusive through IsInTrial, so at most one of
            ' the two paths runs.
            IfNoLicense()

            IfNoLic()

            AskTerms()

        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub


    ''' <summary>Indicates whether class is processing</summary>
    Private Sub AskIsInprogress()
        blnLoadReminder = True
    End Sub


    ''' <summary>Write if we have a valid license</summary>
    Private Sub WriteIfLicensed()
        If Localization.Helpers.AppHelper.IsLicensed = False Then Exit Sub

        Dim myWriteOutput As New WriteOutput

        myWriteOutput.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceLicenseCodeisinstalled)
    End Sub


    ''' <summary>No license: give info</summary>
    Private Sub IfNoLicense()
        If Localization.Helpers.AppHelper.IsLicensed = True Then Exit Sub
        If Localization.Helpers.AppHelper.IsInTrial = False Then Exit Sub
        AskNoLicCount()
    End Sub

    ''' <summary>No license</summary>
    Private Sub AskNoLicCount()
        If Localization.Helpers.AppHelper.InstallDateExists = False Then Exit Sub
        ' When DaysLeft equals the intFind value, the remaining days are not known, so no trial
        ' reminder is shown.
        If Localization.Helpers.AppHelper.DaysLeft = Localization.UndefinedValues.intFind Then Exit Sub

        ' This local variable shadows the field. The field's form is passed in as the owner of the
        ' new form.
        Dim myFormSecond As New FormSecond(Me.myFormSecond)
        myFormSecond.BuildForm(Localization.PrimaryStrings.Text249)
    End Sub


    ''' <summary>No license and no trial</summary>
    Private Sub IfNoLic()
        If Localization.Helpers.AppHelper.IsLicensed = True Then Exit Sub
        If Localization.Helpers.AppHelper.IsInTrial = True Then Exit Sub

        AskLicCount()
        AskLicensed()
    End Sub

    ''' <summary>No license and no licensed users</summary>
    Private Sub AskLicCount()
        ' AskLicCount and AskLicensed split on the same count, so exactly one of them acts.
        If Localization.Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count > 0 Then Exit Sub

        Dim myFormSecond As New FormSecond(Me.myFormSecond)
        myFormSecond.BuildForm(Localization.PrimaryStrings.Text249)
    End Sub

    ''' <summary>No license but licensed users found</summary>
    Private Sub AskLicensed()
        If Localization.Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count = 0 Then Exit Sub

        Dim myAsk As New MessageAsker(Me.myFormSecond)
        myAsk.AskFound(Localization.Helpers.AppHelper.AppLicProps.ArrLicensedUsers)
    End Sub

    ''' <summary>Indicate if we already have terms</summary>
    Private Sub AskTerms()
        ' Terms are asked only while no install date exists. Because accepting the terms records
        ' the install date, they are not asked again on later runs.
        If AskInstallDateExists() = True Then Exit Sub
        If AskIfTermsOK() = True Then Exit Sub
        Dim myAppInstallDate As New AppInstallDate(Localization.Helpers.AppHelper)
        myAppInstallDate.SetInstallDate()
    End Sub

    ''' <summary>Check if reminders have been loaded already</summary>
    Private Function AskIsFinished() As Boolean
        If blnLoadReminder = False Then Return False
        Return True
    End Function

    ''' <summary>Check if install date has been set already</summary>
    Private Function AskInstallDateExists() As Boolean
        If Localization.Helpers.AppHelper.InstallDateExists = False Then Return False
        Return True
    End Function

    ''' <summary>Returns true if terms are declined and the app exits</summary>
    Private Function AskIfTermsOK() As Boolean
        Dim myAskTerms As New MessageAsker(myFormSecond)
        ' AskTerms being True means the terms were accepted. In that case this returns False, so
        ' the caller goes on to set the install date.
        If myAskTerms.AskTerms = True Then Return False
        ' Application.Exit only starts the shutdown, so True is returned to make the caller skip
        ' setting the install date.
        Application.Exit()
        Return True
    End Function

#End Region

End Class
#End Region

End Namespace

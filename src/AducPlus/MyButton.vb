' A Button subclass that works out what each click should do from two things: the FormType
' predicates of the FormSecond hosting it, and its own caption (in a few branches, its Name). The
' click handler calls Form.CurSet(True), runs the Cancel stage, the Find stage and the default
' stage in that fixed order, then calls Form.CurSet(False). Each stage returns at once when the
' caption does not apply. The default stage calls a long series of per-feature handlers, and each
' of those returns unless its own FormType predicate holds. A handler that does act either calls a
' method on a feature object held by the form, opens a further FormSecond through BuildForm, or
' closes the form. The host form is found lazily through FindForm and cached in mForm, and every
' handler reaches it through the Form property.
Namespace AducPlus
Public Class myButton
    Inherits Button
    ''' <summary>
    ''' The constructor sets ControlBuilder and FScs to one BuildControl instance built around this
    ''' button. Assigning a new object to either field later does not change the other.
    ''' </summary>
    Public ControlBuilder As BuildControl
    Public FScs As BuildControl
    ''' <summary>
    ''' Backing field for the Form property. It stays Nothing until a Form read finds a host through
    ''' FindForm, or until a caller assigns the property directly.
    ''' </summary>
    Private mForm As FormSecond
    ''' <summary>
    ''' The BuildControl is created here, so ControlBuilder and FScs already hold a value before any
    ''' click can happen.
    ''' </summary>
    Public Sub New()
        ControlBuilder = New BuildControl(Me)
        FScs = ControlBuilder
    End Sub
    ''' <summary>
    ''' Wired through Handles Me.Click. If FindForm finds no host, Form is Nothing and the click is
    ''' ignored; this matters because every handler below dereferences Form without checking. The
    ''' Cancel stage reacts only to the Cancel caption, the Find stage only to the Find caption, and
    ''' the default stage skips both. So, as long as the two localized strings differ, only one
    ''' stage acts on any given click.
    ''' </summary>
    Private Sub myButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

        If Form Is Nothing Then Exit Sub

        ' CurSet(True) runs before any dispatch work and CurSet(False) runs after the three stages
        ' return. Anything a handler does, such as building a follow-up form or starting
        ' ThreadRun, therefore happens between these two calls.
        Form.CurSet(True)

        GiveCancelResults()
        GiveFindResults()
        GiveDefaultResults()

        Form.CurSet(False)

    End Sub

#Region "Cancel"
    ''' <summary>
    ''' Handles only the localized Cancel caption, so the match depends on the caption matching the
    ''' current localization. For some form types it first resets state on the asking form.
    ''' Form.Close runs for every Cancel click, whether or not a type branch matched.
    ''' </summary>
    Private Sub GiveCancelResults()
        If Me.Text <> Localization.InterfaceStrings2.strFrInterfaceCancel Then Exit Sub

        If Form.FormType.IsSearchAd Then
            ' For an AD search form, Enabled is set to True on the asking form before this form
            ' closes.
            Form.AskingForm.Enabled = True
        ElseIf Form.FormType.TypeIsEnterAndChangeCommandLine Then
            ' For the command-line enter form, item index 2 of the asking form's checked list is
            ' unchecked and IsChange is cleared. The index is fixed, so reordering that list's
            ' items would uncheck a different entry.
            Form.AskingForm.myCheckedListBox1.SetItemCheckState(2, CheckState.Unchecked)
            Form.AskingForm.myCheckedListBox1.IsChange = False
        ElseIf Form.FormType.TypeIsCopyToAndCopyToComputer Then
            ' For the copy-to-computer form, item index 1 of the same kind of list is unchecked
            ' and IsCopy is cleared. This mirrors the command-line branch with a different fixed
            ' index and flag.
            Form.AskingForm.myCheckedListBox1.SetItemCheckState(1, CheckState.Unchecked)
            Form.AskingForm.myCheckedListBox1.IsCopy = False
        ElseIf Form.FormType.IsRemoteControl Then
            ' For the remote-control form, FormRemoteDesktopStart.Cancel runs before the shared
            ' Close below.
            Form.FormRemoteDesktopStart.Cancel()
        End If
        Form.Close()
    End Sub
#End Region

#Region "Find"
    ''' <summary>
    ''' Handles only the Find caption. The ElseIf chain takes the first FormType predicate that is
    ''' true, so branch order decides the result when more than one predicate holds. Any type not
    ''' listed falls to the final Else and builds a FormSecond with Text108, so a Find click on any
    ''' host form always has an effect.
    ''' </summary>
    Private Sub GiveFindResults()
        If Me.Text <> Localization.InterfaceStrings2.strFrInterfaceFind Then Exit Sub

        If Form.FormType.TypeIsSettingsAndSettings Then
            ' myButton5 on the current form is enabled before the follow-up form is built. The Me
            ' caption handler in GiveSettingsResults enables the same button.
            Form.myButton5.Enabled = True
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text108)
        ElseIf Form.FormType.TypeIsEventViewerAndMerge Then
            ' This button's Name is stored in Form.ButtonClicked before the follow-up form is
            ' built. The Compare branch does the same; the other branches leave ButtonClicked as
            ' it was.
            Form.ButtonClicked = Me.Name
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text174)
        ElseIf Form.FormType.IsCompare Then
            Form.ButtonClicked = Me.Name
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text108)
        ElseIf Form.FormType.TypeIsColumnsAndAddColumns Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text222)
        ElseIf Form.FormType.TypeIsColumnsAndFindAdColumn Then
            ' For the find-column subtype, no new form is built. ClickFind runs on the existing
            ' FormFindAdColumn object instead.
            Form.FormFindAdColumn.ClickFind()
        ElseIf Form.FormType.TypeIsEnterAndFindInCommandLine Then
            ' Both the command-line and the exe-path enter subtypes call FormEnter.DoEnter. This
            ' is the same method GiveEnterResults calls for any caption other than No, which that
            ' handler never sees with Find.
            Form.FormEnter.DoEnter()
        ElseIf Form.FormType.TypeIsEnterAndFindPathToExe Then
            Form.FormEnter.DoEnter()
        ElseIf Form.FormType.TypeIsEventViewerAndFindInEvent Then
            ' For the event-viewer find subtype, FormEventEnter.DoEnter runs.
            ' GiveEventEnterResults reaches the same method for captions it does not single out.
            Form.FormEventEnter.DoEnter()
        ElseIf Form.FormType.TypeIsSidHistoryAndSidHistory Then
            Dim f As FormSecond = New FormSecond(Form)
            f.BuildForm(Localization.PrimaryStrings.Text268)
        ElseIf Form.FormType.IsPrinters Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text198)
        ElseIf Form.FormType.TypeIsStartAndRemoteDesktopIcon Then

            ' The remote desktop icon subtype builds its follow-up form with Text199 rather than
            ' the Text108 used by the fallback.
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text199)
        Else
            ' Fallback for every form type not matched above. It opens the same Text108 form as
            ' the settings and compare branches.
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text108)
        End If
    End Sub

#End Region


#Region "Basic button logic"
    ''' <summary>
    ''' Default stage. It returns for the Cancel and Find captions because the earlier stages
    ''' already handled them. Without these guards, a Cancel click on an enter form would close it
    ''' in the Cancel stage and then still reach FormEnter.DoEnter through GiveEnterResults, since
    ''' Cancel is not the No caption.
    ''' </summary>
    Private Sub GiveDefaultResults()
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceCancel Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceFind Then Exit Sub

        ' Every handler below is called on each click and filters itself by FormType. If more than
        ' one predicate is true for the host form, each matching handler runs, in the order
        ' listed. A handler that closes the form does not stop the rest, because Form keeps
        ' returning the cached mForm reference.
        GiveSearchAdResults()
        GiveObsoleteDirsResults()
        GiveAdSecurityResults()
        GiveFsSecurityResults()
        GiveProfileResults()
        GiveBulkOtherResults()
        GiveBulkResults()
        GiveGroupConvertResults()
        GiveMembershipAdResults()
        GiveMembershipSamResults()
        GiveHelpResults()
        GiveTutorialResults()
        GiveExchangeResults()
        GiveAboutResults()
        GiveLicenseResults()
        GiveEventEnterResults()
        GiveEventOpenResults()
        GiveMiscResults()
        GiveWmiCredsResults()
        GiveEnterResults()
        GiveConnectResults()
        GiveMembershipCopyResults()
        GiveToBitmapResults()
        GiveSettingsResults()
        GiveCopyToResults()
        GiveFilterRemoteResults()
        GiveTwoListsResults()
        GiveDialogResults()
        GiveThreadedResults()
        GiveAdPropertiesResults()
        GiveSamPropertiesResults()
        GiveGetAdAclsResults()
        GiveGetFsAclsResults()
        GiveColumnsResults()
        GiveSidHistoryResults()
        GiveHomeResults()
        GiveAccessTokenResults()
        GivePickResults()
        GiveLoadResults()
        GiveCheckUpdateResults()
        GiveEnterAndDrawResults()
        GivePropertiesLineResults()
        GiveCompareResults()
        GiveRemoteDesktopControlResults()
        GiveRdpPropsResults()
        GiveObsoleteSelectResults()
        GiveMultipleRcpServicesResults()
        GiveRemoteDesktopConfirmUploadResults()
        GiveRemoteDesktopConfirmDownloadResults()
        GiveShareResults()
        GiveSharePermissionsResults()
    End Sub
    ''' <summary>
    ''' For both share forms the whole button is handed to DoButtons and no caption check is made
    ''' here. The feature object receives Text, Name and state together.
    ''' </summary>
    Private Sub GiveSharePermissionsResults()
        If Not Form.FormType.IsSharePermissions Then Exit Sub
        Form.FormShareProps.DoButtons(Me)
    End Sub
    Private Sub GiveShareResults()
        If Not Form.FormType.IsShare Then Exit Sub
        Form.FormShareFolder.DoButtons(Me)
    End Sub
    ''' <summary>
    ''' The upload and download confirmation forms receive only the caption string, not the button.
    ''' </summary>
    Private Sub GiveRemoteDesktopConfirmUploadResults()
        If Not Form.FormType.TypeIsRemoteDesktopConfirmUpload Then Exit Sub
        Form.FormRemoteDesktopConfirmUpload.DoButtons(Me.Text)
    End Sub
    Private Sub GiveRemoteDesktopConfirmDownloadResults()
        If Not Form.FormType.TypeIsRemoteDesktopConfirmDownload Then Exit Sub
        Form.FormRemoteDesktopConfirmDownload.DoButtons(Me.Text)
    End Sub
    ''' <summary>
    ''' The multiple-services form gets the button through Buttons(Me), with no caption filter at
    ''' this level.
    ''' </summary>
    Private Sub GiveMultipleRcpServicesResults()
        If Not Form.FormType.IsMultipleRCPServices Then Exit Sub
        Form.FormRemoteDesktopDistribute.Buttons(Me)
    End Sub
    ''' <summary>
    ''' Any caption that reaches the default stage calls ButtonOK here, because this handler checks
    ''' only the form type.
    ''' </summary>
    Private Sub GiveObsoleteSelectResults()
        If Not Form.FormType.TypeIsObsoleteAndSelect Then Exit Sub
        Form.FormFilterOnObsoleteSelect.ButtonOK()
    End Sub
    ''' <summary>
    ''' The RDP properties form gets the whole button through ButtonReact, again with no caption
    ''' filter here.
    ''' </summary>
    Private Sub GiveRdpPropsResults()
        If Not Form.FormType.IsRDPprops Then Exit Sub
        Form.FormRemoteDesktopProps.ButtonReact(Me)
    End Sub
    Private Sub GiveRemoteDesktopControlResults()
        If Not Form.FormType.IsRemoteControl Then Exit Sub
        Form.FormRemoteDesktopStart.DoButtons(Me)
    End Sub
    ''' <summary>
    ''' Like the obsolete-select handler, this one and GiveEnterAndDrawResults call ButtonOK for any
    ''' caption other than Cancel or Find.
    ''' </summary>
    Private Sub GivePropertiesLineResults()
        If Not Form.FormType.TypeIsPropertiesAndLine Then Exit Sub
        Form.FormPropertiesLine.ButtonOK()
    End Sub
    Private Sub GiveEnterAndDrawResults()
        If Not Form.FormType.IsEnterAndDraw Then Exit Sub
        Form.FormEnterDraw.ButtonOK()
    End Sub
    ''' <summary>
    ''' On the check-for-update form, any caption other than Cancel or Find closes the form and does
    ''' nothing else.
    ''' </summary>
    Private Sub GiveCheckUpdateResults()
        If Not Form.FormType.TypeIsCheckForUpdateAndCheck Then Exit Sub
        Form.Close()
    End Sub
    ''' <summary>
    ''' For the load form, every remaining caption runs ButtonLoad on FormListViewToBulk.
    ''' </summary>
    Private Sub GiveLoadResults()
        If Not Form.FormType.IsLoad Then Exit Sub
        Form.FormListViewToBulk.ButtonLoad()
    End Sub
    ''' <summary>
    ''' For the pick form, Buttons is called with no argument, so it cannot tell which button was
    ''' pressed from this call.
    ''' </summary>
    Private Sub GivePickResults()
        If Not Form.FormType.IsPick Then Exit Sub
        Form.FormPickLdapPath.Buttons()
    End Sub
    ''' <summary>
    ''' Run and Stop lead to identical code: a new ThreadRun built from the form, then DoThreads.
    ''' Whatever separates starting from stopping is not decided in this method. Other captions do
    ''' nothing.
    ''' </summary>
    Private Sub GiveAccessTokenResults()
        If Not Form.FormType.IsAccessToken Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceRun Then
            Dim th As New ThreadRun(Form)
            th.DoThreads()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceStop Then
            Dim th As New ThreadRun(Form)
            th.DoThreads()
        End If
    End Sub
    Private Sub GiveHomeResults()
        If Not Form.FormType.IsHome Then Exit Sub
        ' Generate and Stop both call GeneratePaths. Ok and Apply call separate root methods on
        ' FormHomeDirectory, and other captions are ignored.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceGenerate Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceStop Then
            Form.FormHomeDirectory.GeneratePaths()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.FormHomeDirectory.OkRoot()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Form.FormHomeDirectory.ApplyRoot()
        End If
    End Sub
#End Region


    ''' <summary>
    ''' On the AD search form only the Search caption acts; every other default-stage caption is
    ''' ignored here.
    ''' </summary>
    Private Sub GiveSearchAdResults()

        If Not Form.FormType.IsSearchAd Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSearch Then

            Form.FormAdSearch.DoSearchAd()

        End If

    End Sub

    Private Sub GiveObsoleteDirsResults()
        If Not Form.FormType.IsObsoleteDirs Then Exit Sub

        ' The caption itself is passed to Run, so FormObsoleteDirectories chooses the action from
        ' the caption string.
        Form.FormObsoleteDirectories.Run(Me.Text)

    End Sub

    ''' <summary>
    ''' Handles the AD security forms. The Change subtypes, whether opened normally or from the
    ''' menu, hand the whole button to DoButton. The remaining subtypes are matched on caption, and
    ''' for the change-object button on its Name.
    ''' </summary>
    Private Sub GiveAdSecurityResults()
        If Not Form.FormType.IsAdSecurity Then Exit Sub

        If Form.FormType.TypeIsSecurityAndChange Or
            Form.FormType.TypeIsSecurityAndChangeFromMenu Then
            Form.FormAdSecurity.DoButton(Me)
        ElseIf Form.FormType.TypeIsSecurityAndEditRight Then

            ' The ClearAll caption is tested before the Name test. A button whose Name equals
            ' LabelText001 but whose caption is ClearAll therefore clears items and does not edit
            ' the object.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceClearAll Then
                Form.FormAdSecurity.ClearAllItem(Form)
            ElseIf Me.Name = Localization.LabelStrings.LabelText001 Then
                Form.FormAdSecurity.EditChangeObject(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceReload Then
                Form.FormAdSecurity.LoadEditItem(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormAdSecurity.OkEditRight(Form)
            End If
        ElseIf Form.FormType.TypeIsSecurityAndAddRight Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceClearAll Then
                Form.FormAdSecurity.ClearAllItem(Form)
            ElseIf Me.Name = Localization.LabelStrings.LabelText001 Then
                Form.FormAdSecurity.AddChangeObject(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormAdSecurity.OkAddRight(Form)
            End If
        ElseIf Form.FormType.TypeIsSecurityAndCopyObjectToObject Then
            ' The two copy subtypes differ only in the method pair called. On the AD side, the Ok
            ' and Apply variants take no form argument.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormAdSecurity.OkCopyObjectToObject()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
                Form.FormAdSecurity.ApplyCopyObjectToObject()
            End If
        ElseIf Form.FormType.TypeIsSecurityAndCopyRuleToObject Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormAdSecurity.OkCopyRuleToObject()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
                Form.FormAdSecurity.ApplyCopyRuleToObject()
            End If
        End If
    End Sub

    ''' <summary>
    ''' File-system counterpart of GiveAdSecurityResults, with the same subtype and caption layout.
    ''' The difference is that its copy methods receive Form as an argument, while the AD ones do
    ''' not.
    ''' </summary>
    Private Sub GiveFsSecurityResults()
        If Not Form.FormType.IsFsSecurity Then Exit Sub

        If Form.FormType.TypeIsFsSecAndChange Then
            Form.FormFsSecurity.DoButton(Me)
        ElseIf Form.FormType.TypeIsFsSecAndEditRight Then

            ' As on the AD side, ClearAll wins over the Name match because it is tested first.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceClearAll Then
                Form.FormFsSecurity.ClearAllItem(Form)
            ElseIf Me.Name = Localization.LabelStrings.LabelText001 Then
                Form.FormFsSecurity.EditChangeObject(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceReload Then
                Form.FormFsSecurity.LoadEditItem(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormFsSecurity.OkEditRight(Form)
            End If
        ElseIf Form.FormType.TypeIsFsSecAndAddRight Then

            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceClearAll Then
                Form.FormFsSecurity.ClearAllItem(Form)
            ElseIf Me.Name = Localization.LabelStrings.LabelText001 Then
                Form.FormFsSecurity.AddChangeObject(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormFsSecurity.OkAddRight(Form)
            End If

        ElseIf Form.FormType.TypeIsFsSecAndCopyObjectToObject Then
            ' Ok and Apply for both copy subtypes pass the current form to FormFsSecurity.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormFsSecurity.OkCopyObjectToObject(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
                Form.FormFsSecurity.ApplyCopyObjectToObject(Form)
            End If
        ElseIf Form.FormType.TypeIsFsSecAndCopyRuleToObject Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormFsSecurity.OkCopyRuleToObject(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
                Form.FormFsSecurity.ApplyCopyRuleToObject(Form)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Profile form dispatch, matched purely on caption. Each caption matches at most one branch,
    ''' and captions not listed do nothing.
    ''' </summary>
    Private Sub GiveProfileResults()
        If Not Form.FormType.IsProfile Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceMe Then
            ' The Me caption copies the shared computer value from AppHelper.AppComputer into the
            ' form's myTextbox1.
            Form.myTextbox1.Text = Localization.Helpers.AppHelper.AppComputer.Computer
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSettoDefault Then
            ' The button's Name goes to LoadDefaults, so several Set-to-Default buttons that share
            ' a caption can be told apart.
            Form.FormProfile.LoadDefaults(Me.Name)

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceAddProfileUsers Then
            Form.FormProfile.LoadAddUsers()

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceTry Then
            ' The Try caption uses FormSettings.LoadTryLdap even on the profile form, the same
            ' call the settings handler makes.
            Form.FormSettings.LoadTryLdap(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceGroupProperties _
            Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceApplicationProperties _
            Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceApplicationProhibits _
            Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceFunctionProhibits _
            Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceEnterLicenseCodes Then
            ' All five section captions go to ChangeVisible with the caption string, which selects
            ' the section to show.
            Form.FormProfile.ChangeVisible(Me.Text)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceClearAll Then
            Form.FormProfile.ClearAllBoxes()

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSelectAll Then
            Form.FormProfile.CheckAllBoxes()

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Form.FormProfile.ApplyRoot()

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.FormProfile.OkRoot()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSecurity Then
            ' Security, Exchange, create-mailbox/establish-mail and Browse each open a new
            ' FormSecond from the current form. The profile and AD properties forms use the same
            ' Text165, Text203 and Text137 strings for matching captions.
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text165)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceExchange Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text203)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceCreateMailbox _
            Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceEstablishMail Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text137)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceBrowse Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text201)
        End If
    End Sub

    ''' <summary>
    ''' Bulk helper form. Add and AddValue go to FormBulkFillColumn. Prefix, Suffix and Replace go
    ''' to FormBulk and receive the current form.
    ''' </summary>
    Private Sub GiveBulkOtherResults()
        If Not Form.FormType.IsBulkOther Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceAdd Then
            ' Add fills the whole column, while AddValue targets only empty cells. The two are
            ' separate methods on the same object.
            Form.FormBulkFillColumn.FillEntireColumn()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceAddValue Then
            Form.FormBulkFillColumn.AddValueToEmptyCells()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfacePrefix Then
            Form.FormBulk.PrefixEntireColumn(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSuffix Then
            Form.FormBulk.SuffixEntireColumn(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceReplace Then
            Form.FormBulk.ReplaceInAllCells(Form)
        End If
    End Sub

    Private Sub GiveBulkResults()
        If Not Form.FormType.IsBulk Then Exit Sub
        ' Every caption other than Cancel and Find is passed as a string to FormBulk.Buttons.
        Form.FormBulk.Buttons(Me.Text)

    End Sub

    Private Sub GiveGroupConvertResults()
        If Not Form.FormType.TypeIsGroupConvertAndConvert Then Exit Sub
        ' Only the DoIt caption starts the conversion; other captions on this form are ignored.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceDoIt Then
            Form.FormGroupConvert.DoGroupConvert()
        End If

    End Sub
#Region "Enter"

    Private Sub GiveWmiCredsResults()
        If Not Form.FormType.TypeIsEnterAndWmiCreds Then Exit Sub
        ' On the WMI credentials form only Ok acts; other captions are ignored.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then Form.FormWmiCreds.ButtonOK()
    End Sub
    Private Sub GiveCompareResults()
        If Not Form.FormType.IsCompare Then Exit Sub
        ' Any caption that reaches the default stage runs Compare. A Find click on the same form
        ' type goes through GiveFindResults instead and opens a follow-up form.
        Form.FormCompare.Compare()
    End Sub

    Private Sub GiveEnterResults()
        If Not Form.FormType.IsEnter Then Exit Sub
        ' No closes the form. Every other caption, including Ok-style confirmations, runs DoEnter.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceNo Then
            Form.Close()
        Else

            Form.FormEnter.DoEnter()
        End If


    End Sub

    ''' <summary>
    ''' The No caption closes the form first. Otherwise the subtype alone, not the caption, picks
    ''' the action, so any other caption on these forms triggers it.
    ''' </summary>
    Private Sub GiveMiscResults()
        If Not Form.FormType.IsMisc Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceNo Then
            Form.Close()
        ElseIf Form.FormType.TypeIsEnterAndAddPrinter Then
            Form.FormUsersAndPrinters.AddPrinter(Form)
        ElseIf Form.FormType.TypeIsEnterAndAddPrinterDirect Then
            ' For the direct printer install, InstallFromCombobox receives the Litem values
            ' currently stored on AppHelper.AppComputer and AppHelper.AppUser, so it acts on
            ' whatever those shared items hold at click time.
            Form.FormUsersAndPrinters.InstallFromCombobox(Form, _
                 Localization.Helpers.AppHelper.AppComputer.Litem, Localization.Helpers.AppHelper.AppUser.Litem)
        ElseIf Form.FormType.TypeIsEnterAndChangeUNC Then
            Form.FormUsersAndPrinters.ChangePrinter(Form)
        ElseIf Form.FormType.IsAdMove Then
            ' The move and delete subtypes hand the whole button to their feature objects.
            Form.FormAdMoveTo.Buttons(Me)
        ElseIf Form.FormType.TypeIsEnterAndDeleteObject Then
            Form.FormDelete.Buttons(Me)
        End If


    End Sub


#End Region

    Private Sub GiveEventEnterResults()
        ' ChangeEventLog and Copy open follow-up forms. Every other caption goes to
        ' FormEventEnter.DoEnter.
        If Not Form.FormType.IsEventEnter Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceChangeEventLog Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text220)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceCopy Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text219)
        Else
            Form.FormEventEnter.DoEnter()
        End If
    End Sub
    ''' <summary>
    ''' Copy opens the Text219 form, which is also used by the event-enter Copy branch.
    ''' </summary>
    Private Sub GiveEventOpenResults()
        If Not Form.FormType.IsOpenEvent Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceCopy Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text219)
        ElseIf Me.Name = Localization.LabelStrings.LabelText002 Or Me.Name = Localization.LabelStrings.LabelText003 Then
            Form.FormEventOpen.DoEvent(Me.Name)
        Else
            Form.FormEventOpen.DoEvent(Me.Text)
        End If
    End Sub

    Private Sub GiveConnectResults()
        ' Same shape as GiveEnterResults: No closes the form and any other caption calls
        ' FormConnect.DoEnter.
        If Not Form.FormType.IsConnect Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceNo Then
            Form.Close()
        Else
            Form.FormConnect.DoEnter()
        End If

    End Sub

    Private Sub GiveMembershipCopyResults()
        If Not Form.FormType.IsMembershipCopy Then Exit Sub

        ' No closes, Move and Copy call their own methods, and every other caption falls through
        ' to DoEnter.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceNo Then
            Form.Close()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceMove Then
            Form.FormMembershipCopy.DoMove()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceCopy Then
            Form.FormMembershipCopy.DoCopy()
        Else
            Form.FormMembershipCopy.DoEnter()
        End If
    End Sub

    ''' <summary>
    ''' No closes for all three subtypes. Save then exports the asking form's list view, tree view
    ''' or draw box, depending on the subtype.
    ''' </summary>
    Private Sub GiveToBitmapResults()
        If Not Form.FormType.IsToBitMap Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceNo Then
            Form.Close()
        ElseIf Form.FormType.TypeIsEnterAndListviewToBitmap Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then
                ' The second argument is the checked state of this form's myRadioButton1, read at
                ' the moment of the click.
                Form.AskingForm.myListView1.SaveToBitmap(Form, Form.myRadioButton1.Checked)
            End If
        ElseIf Form.FormType.TypeIsEnterAndTreeviewToBitmap Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then
                Form.AskingForm.myTreeView1.SaveToBitmap(Form, Form.myRadioButton1.Checked)
            End If
        ElseIf Form.FormType.TypeIsEnterAndDrawboxToBitmap Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then
                Form.AskingForm.myDrawBox1.SaveToBitmap(Form, Form.myRadioButton1.Checked)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Help form. The first If block reacts to four captions regardless of subtype. The second
    ''' reacts only to Save on the edit or add subtype. The two blocks test different captions, so
    ''' at most one of them acts per click.
    ''' </summary>
    Private Sub GiveHelpResults()
        If Not Form.FormType.IsHelp Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceListTopics Then
            Form.FormHelp.ListSearchTopics()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceDisplay Then
            Form.FormHelp.DisplaySearchTopic()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceExportPage Then
            Form.FormHelp.ExportPage()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceExportAll Then
            Form.FormHelp.ExportAll()
        End If


        If Form.FormType.TypeIsHelpAndEdit Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then

                ' Save on the edit subtype passes the current form to EditNode. The add subtype
                ' calls AddNode instead.
                Form.FormHelp.EditNode(Form)
            End If
        ElseIf Form.FormType.TypeIsHelpAndAdd Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then
                Form.FormHelp.AddNode(Form)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Tutorial counterpart of the help edit/add handling: only Save acts, and only on those two
    ''' subtypes.
    ''' </summary>
    Private Sub GiveTutorialResults()
        If Not Form.FormType.IsTutorial Then Exit Sub
        If Form.FormType.TypeIsTutorialAndEdit Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then

                Form.FormTutorial.EditNode(Form)
            End If
        ElseIf Form.FormType.TypeIsTutorialAndAdd Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then
                Form.FormTutorial.AddNode(Form)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Exchange forms. The subtype is chosen first and the caption decides the action within it.
    ''' Many captions open a follow-up FormSecond, and the same caption can open different forms in
    ''' different subtypes; for example Modify opens Text204 under Create and Text297 under
    ''' DeliveryOptions.
    ''' </summary>
    Private Sub GiveExchangeResults()
        If Not Form.FormType.IsExchange Then Exit Sub

        If Form.FormType.TypeIsExchangeAndCreate _
                Or Form.FormType.TypeIsExchangeAndCreateFromMenu Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceFinish Then
                ' Finish on either create subtype calls FormExchange.Create and does not close the
                ' form here.
                Form.FormExchange.Create()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceModify Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text204)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceLDAPandExchangeFilter Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text205)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndLdapAndExchangeFilter Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceBrowse Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text202)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfacePreview Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text213)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                ' On the filter form, Ok reaches the nested ADDynamicDisList object on
                ' FormExchange rather than a method on FormExchange itself.
                Form.FormExchange.ADDynamicDisList.ButtonOK()
            End If
        ElseIf Form.FormType.TypeIsExchangeAndOpenExchange _
                Or Form.FormType.TypeIsExchangeAndOpenFromMenu Then

            ' The open-Exchange subtypes carry the largest caption set. Most entries open a
            ' follow-up form; Remove, Set-as-Primary, Ok and Apply act directly on FormExchange.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceShowdatabasenames Then
                Form.FormExchange.SetDBnames()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceShowpopularnames Then
                Form.FormExchange.SetPopnames()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceNew Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text212)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceBrowse Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text202)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfacePreview Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text213)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceEdit Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text101)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceModifyTP Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text214)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemove Then
                Form.FormExchange.OkSetRemove()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSetasPrimary Then
                Form.FormExchange.OkSetPrim()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceDeliveryRestrictionsTP Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text206)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceDeliveryOptionsTP Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text207)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceStorageLimitsTP Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text208)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceDeleteMailbox Then
                ' DeleteMailbox and DeleteEmailAddresses both open the Text209 form.
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text209)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceDeleteEmailAddresses Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text209)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceCustomAttributesTP Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text210)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceILSsettingsTP Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text211)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                ' Ok and Apply both run OkRoot. Ok then closes the form, while Apply leaves it
                ' open for further edits.
                Form.FormExchange.OkRoot()
                Form.Close()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
                Form.FormExchange.OkRoot()
            End If

        ElseIf Form.FormType.TypeIsExchangeAndPreview Then

            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.Close()
            End If

        ElseIf Form.FormType.TypeIsExchangeAndDeliveryRestrictions Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkDelRest(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemove Then
                ' Remove deletes the selected items from this form's myListView1 through
                ' GridHelpers. The DeliveryOptions subtype below does the same.
                Localization.Helpers.GridHelpers.RemoveSelectedLitems(Form.myListView1)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceAdd Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text299)
            End If
        ElseIf Form.FormType.TypeIsExchangeAndDeliveryOptions Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkDelOpt(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemove Then
                Localization.Helpers.GridHelpers.RemoveSelectedLitems(Form.myListView1)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceAdd Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text298)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceModify Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text297)
            End If
        ElseIf Form.FormType.TypeIsExchangeAndStorageLimits Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkStoLim(Form)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndDelete Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceNo Then
                Form.Close()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceYes Then
                ' Yes creates a new FormExchange from the current form instead of using
                ' Form.FormExchange, and calls DeleteExchange(True). It then closes this form and
                ' the asking form, in that order.
                Dim F As New FormExchange(Form)
                F.DeleteExchange(True)
                Form.Close()
                Form.AskingForm.Close()

            End If

        ElseIf Form.FormType.TypeIsExchangeAndDeleteFromMenu Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceNo Then
                Form.Close()
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceYes Then
                Dim f1 As New FormExchange(Form)
                ' The menu variant calls DeleteExchange(False) and closes neither form here.
                f1.DeleteExchange(False)
            End If
        ElseIf Form.FormType.TypeIsExchangeAndCustomAttributes Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkCusAttr(Form)
            End If
        ElseIf Form.FormType.TypeIsExchangeAndIlsSettings Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkIlsSet(Form)
            End If
        ElseIf Form.FormType.TypeIsExchangeAndEdit Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkEdit(Form)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndModify Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkTargetAddress(Form)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndNew Then
            ' On the New and NewContact subtypes, Ok opens a further form (Text215 or Text216).
            ' The CreateNew subtypes below instead commit through FormExchange.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text215)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndNewContact Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text216)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndCreateNew Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkCreateNew(Form)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndCreateNewContact Then
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchange.OkCreateNewContact(Form)
            End If

        ElseIf Form.FormType.TypeIsExchangeAndCondition Then
            ' The condition editor passes the current form to ButtonAdd, ButtonRemove or ButtonOk,
            ' depending on the caption.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceAdd Then
                Form.FormExchangeCondition.ButtonAdd(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemove Then
                Form.FormExchangeCondition.ButtonRemove(Form)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
                Form.FormExchangeCondition.ButtonOk(Form)
            End If


        End If



    End Sub

    Private Sub GiveAboutResults()
        If Not Form.FormType.TypeIsAboutAndMe Then Exit Sub
        ' Both Buy captions open the Text135 form. Ok closes the about form.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceBuyLicenses _
            Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceBuyExtraLicenses Then

            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text135)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.Close()
        End If
    End Sub

    Private Sub GiveLicenseResults()
        If Not Form.FormType.IsLicense Then Exit Sub
        ' Ok closes any license form and returns before the subtype checks, so no subtype branch
        ' ever sees the Ok caption.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.Close()
            Exit Sub
        End If

        If Form.FormType.TypeIsLicenseAndEnter Then

            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceViewLicensedUsers Then
                Dim f As New FormSecond(Form)
                f.BuildForm(Localization.PrimaryStrings.Text218)
            End If

        ElseIf Form.FormType.TypeIsLicenseAndBuy Then
            ' On the buy subtype, the caption itself goes to Urls.Redirect, so every caption other
            ' than Ok, Cancel and Find selects the redirect target.
            Urls.Redirect(Me.Text)
        ElseIf Form.FormType.TypeIsLicenseAndReminder Then
            ' Reminder subtype: Enter License and Buy Licenses open follow-up forms, and Continue
            ' Trial only closes this form.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceEnterLicense Then
                Dim f As New FormSecond(Form)
                f.BuildForm(Localization.PrimaryStrings.Text133)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceBuyLicenses Then
                Dim F As New FormSecond(Form)
                F.BuildForm(Localization.PrimaryStrings.Text135)
            ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceContinueTrial Then
                Form.Close()
            End If
        End If


    End Sub

    Private Sub GiveSettingsResults()
        If Not Form.FormType.TypeIsSettingsAndSettings Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceMe Then
            ' Me enables myButton5 and fills myTextbox1 with the shared computer value. The Find
            ' handler enables the same button for this form type.
            Form.myButton5.Enabled = True
            Form.myTextbox1.Text = Localization.Helpers.AppHelper.AppComputer.Computer

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Form.FormSettings.ApplyRoot()

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.FormSettings.OkRoot()

        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceTry Then
            Form.FormSettings.LoadTryLdap(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSettoDefault Then
            ' As in the profile handler, the button's Name is passed to LoadDefaults to tell apart
            ' buttons that share the caption.
            Form.FormSettings.LoadDefaults(Me.Name)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceBrowse Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text201)
        End If


    End Sub

    Private Sub GiveCopyToResults()
        If Not Form.FormType.TypeIsCopyToAndCopyToComputer Then Exit Sub
        ' Only the Copy caption acts here. The matching Cancel path in GiveCancelResults resets
        ' IsCopy on the asking form.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceCopy Then
            Form.FormCopyToComputer.CopyTo()
        End If
    End Sub

    Private Sub GiveFilterRemoteResults()
        ' Extended remote filter form: five captions, each mapped to one FormFilterRemote method
        ' that receives the current form.
        If Not Form.FormType.TypeIsFilterAndExtendfilter Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.FormFilterRemote.OkRoot(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Form.FormFilterRemote.ApplyRoot(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceAddToFilter Then
            Form.FormFilterRemote.AddToListview(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemove Then
            Form.FormFilterRemote.RemoveOne(Form)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemoveAll Then
            Form.FormFilterRemote.RemoveAll(Form)
        End If
    End Sub

    ''' <summary>
    ''' Two-lists form. Save, Apply and any other caption take different routes; other captions
    ''' start ThreadRun.
    ''' </summary>
    Private Sub GiveTwoListsResults()
        If Not Form.FormType.IsTwoLists Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceSave Then
            ' Save commits only while myButton3 is enabled, then closes. Apply disables myButton3
            ' before committing. So after Apply then Save, ButtonOk runs once (on Apply), and Save
            ' just closes the form.
            If Form.myButton3.Enabled = True Then Form.FormUsersAndPrinters.ButtonOk()
            Form.Close()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Form.myButton3.Enabled = False
            Form.FormUsersAndPrinters.ButtonOk()
        Else
            Dim thr As New ThreadRun(Form)
            thr.DoThreads()
        End If
    End Sub

    Private Sub GiveDialogResults()
        If Not Form.FormType.TypeIsDialogAndSDependencies Then Exit Sub
        ' Every caption that reaches the default stage calls FormDependencies.Change.
        Form.FormDependencies.Change()

    End Sub
    Private Sub GiveThreadedResults()
        ' Threaded forms. The first matching subtype hands the button to its feature object and
        ' returns. LastLogon/ScanLastLogon, Disabled/ScanDisabled and All/ScanAll share one
        ' handler object per pair.
        If Not Form.FormType.IsThreaded Then Exit Sub

        If Form.FormType.TypeIsThreadedAndSendDesktopMessage Then
            Form.FormSendDesktopMessage.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.TypeIsThreadedAndCurrentUser Then
            Form.FormFindCurrentUser.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.TypeIsThreadedAndCurUsers Then
            Form.FormCurrentUsers.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsScan Then
            Form.FormScanRemote.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsLocalMultiple Then
            Form.FormLocalMultiple.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsComputerInfo Then
            Form.FormComputerInfo.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsRemoteCreds Then
            Form.FormRemoteCreds.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsFindAndReplace Then
            Form.FormFindAndReplace.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsShut Then
            Form.FormComputerShut.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsFilterOnObsolete Then
            Form.FormFilterOnObsolete.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsLastLogon Then
            Form.FormFilterAdLastLogons.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsScanLastLogon Then
            Form.FormFilterAdLastLogons.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsDisabled Then
            Form.FormFilterDisabled.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsScanDisabled Then
            Form.FormFilterDisabled.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsEmpty Then
            Form.FormFilterAdEmptyGroups.Buttons(Me)
            Exit Sub

        ElseIf Form.FormType.IsAll Then
            Form.FormFilterAdAll.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsScanAll Then
            Form.FormFilterAdAll.Buttons(Me)
            Exit Sub
        ElseIf Form.FormType.IsCrissCross Then
            Form.FormFilterAdCrissCross.Buttons(Me)
            Exit Sub
        End If
        ' Reached only when no threaded subtype above matched. A new ThreadRun is built from the
        ' current form for each such click.
        Dim myThread As New ThreadRun(Form)

        myThread.DoThreads()

    End Sub
    Private Sub GiveAdPropertiesResults()
        If Not Form.FormType.IsAdProperties Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            ' Ok and Apply each create a new FormPropertiesAD from the current form for this
            ' click, instead of reusing an object stored on the form.
            Dim F As New FormPropertiesAD(Form)
            F.DoPropertiesOk()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Dim F As New FormPropertiesAD(Form)
            F.DoPropertiesApply()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSecurity Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text165)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceExchange Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text203)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceControlDesktop Then
            ' Security, Exchange, ControlDesktop and the mailbox captions open follow-up forms
            ' built from the current form.
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text318)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceCreateMailbox _
            Or Me.Text = Localization.InterfaceStrings2.strFrInterfaceEstablishMail Then
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text137)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceDrawMembers Then
            ' Cache3 is cleared and then given the form's InheritedItem. When BuildForm runs for
            ' the members or memberships drawing, the cache holds exactly that one item. The
            ' Memberships branch below does the same.
            Localization.ListCaches.Cache3.Clear()
            Localization.ListCaches.Cache3.Add(Form.InheritedItem)
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text307)
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceDrawMemberships Then
            Localization.ListCaches.Cache3.Clear()
            Localization.ListCaches.Cache3.Add(Form.InheritedItem)
            Dim F As New FormSecond(Form)
            F.BuildForm(Localization.PrimaryStrings.Text306)
        End If
    End Sub

    Private Sub GiveSamPropertiesResults()
        If Not Form.FormType.IsSamProperties Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            ' SAM counterpart of the Ok/Apply pair above, with a new FormPropertiesSAM per click.
            Dim F As New FormPropertiesSAM(Form)
            F.DoPropertiesOk()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Dim F As New FormPropertiesSAM(Form)
            F.DoPropertiesApply()
        End If
    End Sub

    Private Sub GiveMembershipAdResults()
        If Not Form.FormType.IsMembershipAD Then Exit Sub
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            ' Apply disables this button before applying, so it cannot be pressed again until
            ' something else enables it.
            Me.Enabled = False
            Form.FormMembershipAD.DoPropertiesApply()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.FormMembershipAD.DoPropertiesOk()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemove Then
            ' Remove and Add enable myButton5 before changing members. Setting the primary group
            ' disables myButton6.
            Form.myButton5.Enabled = True
            Form.FormMembershipAD.DoCheckRemoveMembers()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceAdd Then
            Form.myButton5.Enabled = True
            Form.FormMembershipAD.DoAddMembers()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceSetasPrimaryGroup Then
            Form.myButton6.Enabled = False
            Form.FormMembershipAD.DoPrimaryGroup()
        End If
    End Sub

    Private Sub GiveMembershipSamResults()
        If Not Form.FormType.IsMembershipSAM Then Exit Sub

        ' Same flow as the AD membership handler, without the primary-group branch.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Me.Enabled = False
            Form.FormMembershipSAM.DoPropertiesApply()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.FormMembershipSAM.DoPropertiesOk()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceRemove Then
            Form.myButton5.Enabled = True
            Form.FormMembershipSAM.DoCheckRemoveMembers()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceAdd Then
            Form.myButton5.Enabled = True
            Form.FormMembershipSAM.DoAddMembers()


        End If


    End Sub

    Private Sub GiveGetAdAclsResults()
        If Not Form.FormType.IsGetAdAcls Then Exit Sub

        ' Only the Filter caption acts, calling FilterOnTextbox on the AD ACL object. The
        ' file-system handler below does the same on its own object.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceFilter Then
            Form.FormGetActiveDirectoryAcls.FilterOnTextbox()


        End If
    End Sub
    Private Sub GiveGetFsAclsResults()
        If Not Form.FormType.IsGetFsAcls Then Exit Sub

        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceFilter Then
            Form.FormGetFileSystemAcls.FilterOnTextbox()


        End If
    End Sub

    Private Sub GiveColumnsResults()
        If Not Form.FormType.IsColumns Then Exit Sub
        If Form.FormType.TypeIsColumnsAndAddColumns Then
            ' Change applies the column choice to list views on the asking form. Which views are
            ' updated depends on the asking form's type, not on this form's.
            If Me.Text = Localization.InterfaceStrings2.strFrInterfaceChange Then
                If Form.AskingForm.FormType.TypeIsAccessTokenAndAccessTokenRoot Then
                    ' An access-token root form gets the columns on myListView2 and myListView3. A
                    ' remote users-and-groups form gets them on myListView1 and myListView2. Every
                    ' other type gets them on myListView1 only.
                    Form.FormColumns.DoColumns(Form.AskingForm.myListView2)
                    Form.FormColumns.DoColumns(Form.AskingForm.myListView3)
                ElseIf Form.AskingForm.FormType.IsRemoteUsersAndGroups Then
                    Form.FormColumns.DoColumns(Form.AskingForm.myListView1)
                    Form.FormColumns.DoColumns(Form.AskingForm.myListView2)
                Else
                    Form.FormColumns.DoColumns(Form.AskingForm.myListView1)
                End If
            End If
        End If

    End Sub

    Private Sub GiveSidHistoryResults()
        If Not Form.FormType.TypeIsSidHistoryAndSidHistory Then Exit Sub
        ' SID history form: Apply and Ok call ApplyRoot and OkRoot; other captions are ignored.
        If Me.Text = Localization.InterfaceStrings2.strFrInterfaceApply Then
            Form.FormSidHistory.ApplyRoot()
        ElseIf Me.Text = Localization.InterfaceStrings2.strFrInterfaceOk Then
            Form.FormSidHistory.OkRoot()
        End If
    End Sub

    ''' <summary>
    ''' The form this button dispatches against. The getter looks the form up only while mForm is
    ''' Nothing and then keeps the result. A button not yet placed on a form is therefore looked up
    ''' again on each read, until FindForm finds one or a caller assigns a value.
    ''' </summary>
    Public Property Form As FormSecond
        Get
            If mForm Is Nothing Then
                ' CType throws InvalidCastException if the containing form is some other Form
                ' type. If FindForm returns Nothing, the cast yields Nothing and the click handler
                ' exits early.
                mForm = CType(Me.FindForm(), FormSecond)
            End If
            Return mForm
        End Get
        Set(ByVal value As FormSecond)
            mForm = value
        End Set
    End Property
End Class
End Namespace

' Extends the WinForms check box so that one class serves every FormSecond form: when the box is
' toggled, one CheckedChanged handler runs a fixed chain of Ui procedures. Each procedure first
' tests Form.FormType and returns unless the form is of its kind. Which sibling controls react is
' then chosen by this box's Name, compared against LabelStrings values, so the control name
' doubles as its role. The owning form is found lazily through the Form property and cached in
' myForm, which some steps read directly. Exceptions anywhere in the chain go to ErrControl, and
' the cursor set at the start is reset in Finally.
Imports System.Windows.Forms
Imports Localization

Namespace AducPlus
Public Class myCheckBox
    Inherits CheckBox

    Public ControlBuilder As BuildControl
    ''' <summary>
    ''' Cache for the owning form, filled on the first read of Form. The handler reads Form before
    ''' calling any step, so procedures that use myForm directly find it set.
    ''' </summary>
    Private myForm As FormSecond

    ''' <summary>
    ''' Every instance gets the same flat, auto-sized look. The Name used to route events is not set
    ''' here and has to be assigned before the box is toggled, or no name-specific branch matches.
    ''' </summary>
    Public Sub New()
        'начальные настройки объекта
        ControlBuilder = New BuildControl(Me)

        'создать чекбокс с готовыми настройками
        AutoSize = True
        FlatStyle = FlatStyle.Flat
        UseVisualStyleBackColor = True
    End Sub

    Private Sub myCheckBox_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.CheckedChanged
        ' The steps run in this order on every toggle, and most return at once unless the form
        ' type matches. ChangeFromOther comes first, so a partner box it unchecks has already run
        ' its own handler before the rest of the chain.
        Try
            ' A box not yet placed on a form has nothing to update; Finally still runs, and CurSet
            ' repeats the same Nothing check.
            If Form Is Nothing Then Exit Sub
            'курсор
            CurSet(True)

            'изменение в зависимости от других чекбоксов
            ChangeFromOther()

            UiStorageNotEnter()

            'настройки созданного профиля
            UiStorageCreateProfileProhibitChange()

            UiStorageRemoteCreds()
            UiStorageTerms()
            UiStorageGroupList()
            UiObsoluteThings()
            UiExchange()
            UiBulkActions()

            UiHomeFolders()
            UiTermsListKostyl()

            UiAdAclSecurity()
            UiFsAclSecurity()
            UiGetAdAcls()
            UiGetFsAcls()
            UiEnterCreds()

            UiSetStorageNotBeenFirst()
            UiBulkActionsKostyls()
            UiFilterAdAll()
        Catch ex As Exception
            ' Any exception from a step skips the remaining steps and is reported through
            ' ErrControl instead of reaching WinForms.
            Dim mye As New ErrControl(ex)
            mye.FormErCon()
        Finally
            ' Finally runs on every exit path, including the early Exit Sub and exceptions, so the
            ' cursor state set in the Try is reset.
            CurSet(False)
        End Try
    End Sub


    ''' <summary>
    ''' Passes aa straight to Form.CurSet unless the form type sets IsNoCursor.
    ''' </summary>
    Private Sub CurSet(ByVal aa As Boolean)
        If Form Is Nothing Then Exit Sub
        If Form.FormType.IsNoCursor Then Exit Sub
        Form.CurSet(aa)
    End Sub

    'ВСПОМОГАТЕЛЬНЫЕ ПРОЦЕДУРЫ
    Private Sub UiBulkActionsKostyls()
        ' Filter-on-obsolete forms hand all check box handling to FormFilterOnObsolete, passing
        ' this box.
        If Not Form.FormType.IsFilterOnObsolete Then Exit Sub

        Form.FormFilterOnObsolete.DoCheckboxes(Me)
    End Sub

    Private Sub UiSetStorageNotBeenFirst()
        If Not Form.FormType.IsEmpty Then Exit Sub

        Form.FormFilterAdEmptyGroups.DoCheckboxes(Me)
    End Sub

    Private Sub UiFilterAdAll()
        If Not (Form.FormType.IsAll Or Form.FormType.IsScanAll) Then Exit Sub

        Form.FormFilterAdAll.DoCheckboxes(Me)
    End Sub

    ''' <summary>
    ''' Keeps myCheckBox1 and myCheckBox2 mutually exclusive on column forms that have a second box.
    ''' Checking one unchecks the other, which raises that box's CheckedChanged; there Checked is
    ''' False, so nothing more changes and the cascade stops after one step. Unchecking a box leaves
    ''' its partner alone, so both may end up unchecked.
    ''' </summary>
    Private Sub ChangeFromOther()
        If Not Form.FormType.TypeIsColumnsAndAddColumns Then Exit Sub
        If Not Form.HasSecondCheckbox Then Exit Sub

        ' Any box not named LabelText011 is treated as the second box, so a third box on such a
        ' form would also uncheck myCheckBox1.
        If Name = LabelStrings.LabelText011 Then
            'если выбран первый чекбокс
            If Checked Then Form.myCheckBox2.Checked = False
        Else
            'если выбран второй чекбокс
            If Checked Then Form.myCheckBox1.Checked = False
        End If
    End Sub

    Private Sub UiObsoluteThings()
        If Not Form.FormType.IsObsoleteDirs Then Exit Sub

        Form.FormObsoleteDirectories.FilterFromCheckbox(Me)
    End Sub

    Private Sub UiStorageNotEnter()
        If Not (Form.FormType.TypeIsSettingsAndSettings Or
                Form.FormType.IsProfile) Then Exit Sub

        ' Every toggle on settings and profile forms enables myButton5, whatever the box's name,
        ' before the name-specific branches.
        Form.myButton5.Enabled = True

        'save
        If Name = LabelStrings.LabelText012 Then

            ' Save and load boxes: unchecking one forces the other on, so at least one stays
            ' checked, and the radio buttons are enabled only while both are checked. Example:
            ' with both checked, unchecking save disables both radio buttons. With only save
            ' checked, unchecking it checks myCheckBox3, whose own handler runs synchronously
            ' first, and then the radio buttons are disabled here.
            If Checked Then
                If Form.myCheckBox3.Checked Then
                    Form.myRadioButton1.Enabled = True
                    Form.myRadioButton2.Enabled = True
                End If
            Else
                If Not Form.myCheckBox3.Checked Then Form.myCheckBox3.Checked = True
                Form.myRadioButton1.Enabled = False
                Form.myRadioButton2.Enabled = False
            End If

            'load
        ElseIf Name = LabelStrings.LabelText013 Then
            If Checked Then
                If Form.myCheckBox2.Checked Then
                    Form.myRadioButton1.Enabled = True
                    Form.myRadioButton2.Enabled = True
                End If
            Else
                If Not Form.myCheckBox2.Checked Then Form.myCheckBox2.Checked = True
                Form.myRadioButton1.Enabled = False
                Form.myRadioButton2.Enabled = False
            End If


            'language
        ElseIf Name = LabelStrings.LabelText022 Or
            Name = LabelStrings.LabelText023 Or
            Name = LabelStrings.LabelText024 Or
            Name = LabelStrings.LabelText025 Then
            ' All four language boxes share one response. LanguageCheckboxes takes no argument, so
            ' it works from the form's current state rather than from this box.
            Form.FormSettings.LanguageCheckboxes()

            'db
        ElseIf Name = LabelStrings.LabelText011 Or
            Name = LabelStrings.LabelText026 Then
            Form.FormSettings.RegistryCheckBoxes(Me)
        End If
    End Sub

    ''' <summary>
    ''' Profile forms also pass the gate of UiStorageNotEnter, so the save/load rules run twice for
    ''' them. The only addition here is the box named ControlNames.AskProhibitChangeName, which is
    ''' handed to FormProfile.
    ''' </summary>
    Private Sub UiStorageCreateProfileProhibitChange()
        If Not Form.FormType.IsProfile() Then Exit Sub

        'save
        If Name = LabelStrings.LabelText012 Then

            If Checked Then
                If Form.myCheckBox3.Checked Then
                    Form.myRadioButton1.Enabled = True
                    Form.myRadioButton2.Enabled = True
                End If
            Else
                If Not Form.myCheckBox3.Checked Then Form.myCheckBox3.Checked = True
                Form.myRadioButton1.Enabled = False
                Form.myRadioButton2.Enabled = False
            End If

            'load
        ElseIf Name = LabelStrings.LabelText013 Then
            If Checked Then
                If Form.myCheckBox2.Checked Then
                    Form.myRadioButton1.Enabled = True
                    Form.myRadioButton2.Enabled = True
                End If
            Else
                If Not Form.myCheckBox2.Checked Then Form.myCheckBox2.Checked = True
                Form.myRadioButton1.Enabled = False
                Form.myRadioButton2.Enabled = False
            End If


            'language
        ElseIf Name = LabelStrings.LabelText022 Or
                Name = LabelStrings.LabelText023 Or
                Name = LabelStrings.LabelText024 Or
                Name = LabelStrings.LabelText025 Then
            Form.FormSettings.LanguageCheckboxes()

        ElseIf Name = ControlNames.AskProhibitChangeName Then
            Form.FormProfile.AskProhibitChange(Me)
        End If
    End Sub

    ''' <summary>
    ''' Checked disables myTextbox1 and unchecked enables it, so the two are always inverses on this
    ''' form type.
    ''' </summary>
    Private Sub UiStorageRemoteCreds()
        If Not Form.FormType.IsRemoteCreds Then Exit Sub

        'работает только на форме с удаленными подключениями
        If Checked Then
            Form.myTextbox1.Enabled = False
        Else
            Form.myTextbox1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Both buttons are recomputed from scratch on each toggle: they start with button1 off and
    ''' button2 on. They swap only when the box is checked and either IsGetMail is False or
    ''' myTextbox2 holds an address CheckMailAddress accepts. Example: checked, with IsGetMail True
    ''' and a rejected address, leaves button1 disabled and button2 enabled.
    ''' </summary>
    Private Sub UiStorageTerms()
        If Not Form.FormType.TypeIsNoShowAndTerms Then Exit Sub

        Form.myButton1.Enabled = False
        Form.myButton2.Enabled = True

        If Checked Then
            If Not Helpers.Delimiters.IsGetMail Then
                Form.myButton1.Enabled = True
                Form.myButton2.Enabled = False
            Else
                Dim m As New CheckMailAddress(Form.myTextbox2.Text)
                If m.IsOk Then
                    Form.myButton1.Enabled = True
                    Form.myButton2.Enabled = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The TypeIsNoShowAndTerms case is excluded and left to UiStorageTerms, so myButton2 is not
    ''' set by both procedures on the same toggle.
    ''' </summary>
    Private Sub UiStorageGroupList()
        If Not Form.FormType.IsAsk Then Exit Sub
        If Form.FormType.TypeIsNoShowAndTerms Then Exit Sub

        If Checked Then
            Form.myButton2.Enabled = False
        Else
            Form.myButton2.Enabled = True
        End If
    End Sub

    Private Sub UiExchange()
        If Not Form.FormType.TypeIsExchangeAndStorageLimits Then Exit Sub

        ' storage limits
        If Name = LabelStrings.LabelText011 Then
            ' The LabelText011 box overrides the three limit boxes. Checked disables them and all
            ' three text boxes; unchecked re-enables the boxes, but each text box only if its own
            ' box is checked. Example: with myCheckBox3 checked and the others not, unchecking
            ' this box enables only myTextbox2.
            If Checked Then
                Form.myCheckBox2.Enabled = False
                Form.myCheckBox3.Enabled = False
                Form.myCheckBox4.Enabled = False
                Form.myTextbox1.Enabled = False
                Form.myTextbox2.Enabled = False
                Form.myTextbox3.Enabled = False
            Else
                Form.myCheckBox2.Enabled = True
                Form.myCheckBox3.Enabled = True
                Form.myCheckBox4.Enabled = True

                If Form.myCheckBox2.Checked Then Form.myTextbox1.Enabled = True
                If Form.myCheckBox3.Checked Then Form.myTextbox2.Enabled = True
                If Form.myCheckBox4.Checked Then Form.myTextbox3.Enabled = True
            End If
            'warning
        ElseIf Name = LabelStrings.LabelText012 Then
            ' The warning, prohibit and extend boxes each enable exactly one value text box,
            ' myTextbox1 to myTextbox3 in that order.
            If Not Checked Then
                Form.myTextbox1.Enabled = False
            Else
                Form.myTextbox1.Enabled = True
            End If
            'prohibit
        ElseIf Name = LabelStrings.LabelText013 Then
            If Not Checked Then
                Form.myTextbox2.Enabled = False
            Else
                Form.myTextbox2.Enabled = True
            End If
            'extend
        ElseIf Name = LabelStrings.LabelText014 Then
            If Not Checked Then
                Form.myTextbox3.Enabled = False
            Else
                Form.myTextbox3.Enabled = True
            End If
            'create
        ElseIf Name = LabelStrings.LabelText015 Then
            ' While the create box is checked, myLabel2, myTextbox4, myCheckBox6 and myLabel3 are
            ' disabled; clearing it re-enables them.
            If Checked Then
                Form.myLabel2.Enabled = False
                Form.myTextbox4.Enabled = False
                Form.myCheckBox6.Enabled = False
                Form.myLabel3.Enabled = False
            Else
                Form.myLabel2.Enabled = True
                Form.myTextbox4.Enabled = True
                Form.myCheckBox6.Enabled = True
                Form.myLabel3.Enabled = True
            End If
        End If
    End Sub

    Private Sub UiBulkActions()
        If Not Form.FormType.IsBulk Then Exit Sub

        ' Names without a case, such as LabelText013, cause no action on bulk forms.
        Select Case Name
            Case LabelStrings.LabelText011
                Form.FormBulk.FirstLineToColumns(Me)
            Case LabelStrings.LabelText012
                Form.FormBulk.RemoveRows(Me)
            Case LabelStrings.LabelText014
                Form.FormBulk.DisableAutoEditing(Me)
            Case LabelStrings.LabelText015
                Form.FormBulk.DisableAutoFilling(Me)
            Case LabelStrings.LabelText016
                Form.FormBulk.DisableUserNameConversion(Me)
        End Select
    End Sub

    ''' <summary>
    ''' On home folder forms both helpers get this box on every toggle, GroupBoxes before Checkbox4.
    ''' </summary>
    Private Sub UiHomeFolders()
        If Not Form.FormType.IsHome Then Exit Sub

        Form.FormHomeDirectory.GroupBoxes(Me)
        Form.FormHomeDirectory.Checkbox4(Me)
    End Sub

    ''' <summary>
    ''' Reads myForm directly; it is already set because the handler read Form first. Button1
    ''' follows Checked exactly, and the TypeIsNoShowAndTerms case is left to UiStorageTerms.
    ''' </summary>
    Private Sub UiTermsListKostyl()
        If Not Form.FormType.IsNoShow Then Exit Sub
        If Form.FormType.TypeIsNoShowAndTerms Then Exit Sub

        If Checked Then myForm.myButton1.Enabled = True
        If Not Checked Then myForm.myButton1.Enabled = False

    End Sub

    ''' <summary>
    ''' The ACL list forms refilter from their text box; FilterOnTextbox takes nothing from this
    ''' box.
    ''' </summary>
    Private Sub UiGetAdAcls()
        If Not Form.FormType.TypeIsGetAdAclsAndAclactivedirectory Then Exit Sub

        Form.FormGetActiveDirectoryAcls.FilterOnTextbox()

    End Sub

    Private Sub UiGetFsAcls()
        If Not Form.FormType.TypeIsGetFsAclsAndAclFileSystem Then Exit Sub

        Form.FormGetFileSystemAcls.FilterOnTextbox()

    End Sub

    ''' <summary>
    ''' Both sub-steps run on each toggle, and each returns unless the security form is in its own
    ''' mode: change, or add/edit right.
    ''' </summary>
    Private Sub UiAdAclSecurity()
        If Not Form.FormType.IsAdSecurity Then Exit Sub

        UiSecurityCheckbox1()
        UiSecurityCheckbox2()

    End Sub

    ''' <summary>
    ''' In change mode the box mirrors inheritance: checking calls RestoreInheritance, and clearing
    ''' calls AskRemoveInheritance. Nothing happens while myInfo.IsDontDoInheritanceCheck is set.
    ''' </summary>
    Private Sub UiSecurityCheckbox1()
        If Not (Form.FormType.TypeIsSecurityAndChange() Or
                    Form.FormType.TypeIsSecurityAndChangeFromMenu()) Then Exit Sub

        If Form.FormAdSecurity.myInfo.IsDontDoInheritanceCheck Then Exit Sub

        If Me.Checked Then
            Form.FormAdSecurity.RestoreInheritance()
        Else
            Form.FormAdSecurity.AskRemoveInheritance()
        End If
    End Sub

    ''' <summary>
    ''' In add-right or edit-right mode the box's state is passed as a Boolean to SetCheckBoxes,
    ''' together with the whole form.
    ''' </summary>
    Private Sub UiSecurityCheckbox2()
        If Not (Form.FormType.TypeIsSecurityAndAddRight() Or
                    Form.FormType.TypeIsSecurityAndEditRight()) Then Exit Sub

        If Me.Checked Then
            Form.FormAdSecurity.SetCheckBoxes(Form, True)
        Else
            Form.FormAdSecurity.SetCheckBoxes(Form, False)
        End If
    End Sub

    ''' <summary>
    ''' Follows the same two-step pattern as UiAdAclSecurity against FormFsSecurity. The change case
    ''' tests only TypeIsFsSecAndChange, with no from-menu variant.
    ''' </summary>
    Private Sub UiFsAclSecurity()
        If Not Form.FormType.IsFsSecurity Then Exit Sub

        UiSecurityFsCheckbox1()
        UiSecurityFsCheckbox2()

    End Sub

    Private Sub UiSecurityFsCheckbox1()
        If Not Form.FormType.TypeIsFsSecAndChange() Then Exit Sub

        If Form.FormFsSecurity.myInfo.IsDontDoInheritanceCheck Then Exit Sub

        If Me.Checked Then
            Form.FormFsSecurity.RestoreInheritance()
        Else
            Form.FormFsSecurity.AskRemoveInheritance()
        End If
    End Sub

    Private Sub UiSecurityFsCheckbox2()
        If Not (Form.FormType.TypeIsFsSecAndAddRight() Or
                    Form.FormType.TypeIsFsSecAndEditRight()) Then Exit Sub

        If Me.Checked Then
            Form.FormFsSecurity.SetCheckBoxes(Form, True)
        Else
            Form.FormFsSecurity.SetCheckBoxes(Form, False)
        End If
    End Sub

    Private Sub UiEnterCreds()
        If Not Form.FormType.TypeIsEnterAndWmiCreds Then Exit Sub

        Form.FormWmiCreds.SetCheckboxes(Me)
    End Sub

    'ДРУГОЕ
    'ссылка на форму объект находится в форме
    Public Property Form() As AducPlus.FormSecond
        Get
            ' Lazy lookup: FindForm is called until it finds a form, and that form is kept. The
            ' form must be a FormSecond for the implicit conversion to succeed. While the box has
            ' no form, Nothing is returned and the next read tries again.
            If myForm Is Nothing Then myForm = Me.FindForm
            Return myForm
        End Get
        Set(ByVal value As AducPlus.FormSecond)
            ' Assigning the form here skips the FindForm lookup.
            myForm = value
        End Set
    End Property

End Class
End Namespace

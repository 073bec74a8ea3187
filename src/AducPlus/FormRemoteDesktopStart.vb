Imports Localization
Namespace AducPlus
''' <summary>
''' Drives the start form for remote desktop. It checks the chosen computer, then runs the service,
''' install or shortcut path picked by the radio buttons.
''' </summary>
Public Class FormRemoteDesktopStart
    Public Form As FormSecond
    Public PushProps As New SFRdpServiceProps
    Public Props As SFRemoteDesktopStartProps
    Public FormDesktop As FormSecond
    Public Sub New(sForm As FormSecond)
        Me.Form = sForm
    End Sub
    Public Sub LoadToForm()
        Me.LoadRadios()
        Me.ShowForm()
    End Sub
    ''' <summary>
    ''' Settings can turn off only the install and shortcut options. The first radio button is never
    ''' disabled here.
    ''' </summary>
    Private Sub LoadRadios()
        '==================================================================
        If Helpers.AppHelper.SettingDisableInstallRDPservice Then
            Me.Form.myRadioButton2.Enabled = False
        End If
        '==================================================================
        If Helpers.AppHelper.SettingDisableRDPpushAsIcon Then
            Me.Form.myRadioButton3.Enabled = False
        End If
        '==================================================================
    End Sub
    Private Sub ShowForm()
        Me.Form.Show()
    End Sub
#Region " Buttons "
    ''' <summary>
    ''' Buttons are matched by their Name against localized label strings. A control whose Name
    ''' matches none of them does nothing.
    ''' </summary>
    Public Sub DoButtons(ByVal sButton As myButton)
        Select Case sButton.Name
            Case LabelStrings.LabelText035
                Me.Ok()
            Case LabelStrings.LabelText038
                Dim LForm As New FormSecond(Me.Form)
                LForm.BuildForm(PrimaryStrings.Text324)
        End Select
    End Sub
    Public Sub DoRadioButtons(sRadioButton As myRadioButton)
        Select Case sRadioButton.Name
            ' Only this radio button shows the extra button. The other two hide it after opening
            ' their follow-up form.
            Case LabelStrings.LabelText004
                Me.Form.myButton4.Visible = True
            Case LabelStrings.LabelText005
                Dim LForm As New FormSecond(Me.Form)
                LForm.BuildForm(PrimaryStrings.Text322)
                Me.Form.myButton4.Visible = False
            Case LabelStrings.LabelText006
                Dim LForm As New FormSecond(Me.Form)
                LForm.BuildForm(PrimaryStrings.Text323)
                Me.Form.myButton4.Visible = False
        End Select
    End Sub
#End Region
#Region " Listbox double clicked "
    Public Sub lBoxDoubleClick()
        ' A double click with nothing selected is ignored.
        If Me.Form.myListBox1.SelectedItem Is Nothing Then Exit Sub
        Dim XAsk As New MessageAsker(Me.Form)
        Call XAsk.AskOutPutBox(Me.Form.myListBox1.SelectedItem.ToString)
    End Sub
#End Region
#Region " OK "
    Public Sub Ok()
        Try
            ' The list box is cleared first so messages from an earlier run do not mix with this
            ' one.
            Me.ResetDataSet()
            Me.ResetDataTables()
            Me.CheckStartOrPush()
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            Call ErrCon.FormErCon()
        Finally
            ' This runs even when a step threw, after the error has been reported.
            Dim finish As New Finish
            finish.DoFinish()
        End Try
    End Sub
#Region " OK than "
    Private Sub ResetDataSet()
        Me.Form.myListBox1.Items.Clear()
    End Sub
    Private Sub ResetDataTables()
        Me.ResetComputerAndUserProp()
        Me.ResetRemoteDesktopProp()
    End Sub
    Private Sub ResetComputerAndUserProp()
        ' The form type decides which of the two resets acts. When neither matches, Props keeps
        ' its earlier value, which may be Nothing.
        If Not Me.Form.FormType.TypeIsStartAndControlDesktop Then Exit Sub
        '==================================================================
        Me.Props = New SFRemoteDesktopStartProps(Me.Form.InheritedItem.AdsPath)
        Me.Props.ComputerItem = Me.Form.InheritedItem
        ' The text box is overwritten with the inherited computer, so later messages name this
        ' computer.
        Me.Form.myTextbox1.Text = Me.Props.ComputerItem.Text
        ' If no input user was set, UserItem stays Nothing and its getter later asks the target
        ' computer for its current user.
        Me.Props.UserItem = Me.PushProps.InputUser
        '==================================================================
    End Sub
    Private Sub ResetRemoteDesktopProp()
        ' The computer is looked up from the typed text lazily, on the first read of ComputerItem
        ' inside CheckInput.
        If Not Me.Form.FormType.TypeIsStartAndRemoteDesktop Then Exit Sub
        '==================================================================
        Me.Props = New SFRemoteDesktopStartProps(Me.Form.myTextbox1.Text)
        Me.Props.UserItem = Me.PushProps.InputUser
        '==================================================================
    End Sub
    Private Sub CheckStartOrPush()
        ' The radio states are copied into PushProps before LoadPushRadio reads them from there.
        If Not CheckInput() Then Exit Sub
        '==================================================================
        Me.LoadXtendProp()
        Me.ShowDialog()
        Me.LoadPushRadio()
        '==================================================================
    End Sub

#Region " CheckStartOrPush  "

    ''' <summary>
    ''' Only these three flags are copied. The icon-target flags tested in LoadPushRadio are read
    ''' from PushProps as they stand.
    ''' </summary>
    Private Sub LoadXtendProp()
        '==================================================================
        Me.PushProps.IsService = Me.IsService
        Me.PushProps.IsInstall = Me.IsInstall
        Me.PushProps.IsIcon = Me.IsIcon
        '=================================================================
    End Sub
    ''' <summary>
    ''' Replaces the typed text with the value of ReturnDomainNamePlusSamAccountName for the
    ''' resolved computer.
    ''' </summary>
    Private Sub ShowDialog()
        '==================================================================
        Me.Form.myTextbox1.Text = New Naming(Me.ComputerItem).ReturnDomainNamePlusSamAccountName
        '==================================================================
    End Sub
    Private Sub LoadPushRadio()
        '==================================================================
        Select Case True
            ' Select Case True runs only the first true case. The order sets priority: service,
            ' install, then system, profile and folder shortcut.
            Case Me.PushProps.IsService
                Dim x As New RDPstayInService(Me)
                x.DoStart()
            Case Me.PushProps.IsInstall
                Dim x As New RDPstayInInstall(Me)
                x.DoStart()
            Case Me.PushProps.IsIconToSystem
                Dim x As New RDPstayInIconSystem(Me)
                x.DoStart()
            Case Me.PushProps.IsIconToProfile
                Dim x As New RDPstayInIconProfile(Me)
                x.DoStart()
            Case Me.PushProps.IsIconToFolder
                Dim x As New RDPstayInIconFolder(Me)
                x.DoStart()
        End Select
        '==================================================================
        Me.Form.CurSet(True)
        '==================================================================
    End Sub
#End Region

#End Region
#End Region
#Region " Cancel "
    Public Sub Cancel()
        ' Both steps share one Try, so if removing pushed files throws, the desktop form is not
        ' closed.
        Try
            '==================================================================
            Me.ResetStartDrive()
            Me.ResetPushDrive()
            '==================================================================
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            Call ErrCon.FormErCon()
        End Try
    End Sub
#Region " Cancel than"
    Private Sub ResetStartDrive()
        ' Files are removed only when Props exists and myButton1 is disabled.
        If Me.Props Is Nothing OrElse Me.Form.myButton1.Enabled Then Exit Sub
        '==================================================================
        Select Case True
            ' As in LoadPushRadio, only the first matching target is cleaned up.
            Case Me.PushProps.IsIconToSystem
                Call Helpers.FilesHelper.FileDelete(Me.Props.SystemShortCutPath, False)
                Call Helpers.FilesHelper.FileDelete(Me.Props.SystemPushLocation, False)
            Case Me.PushProps.IsIconToProfile
                Call Helpers.FilesHelper.FileDelete(Me.Props.ShortCutPathForEmail, False)
                Call Helpers.FilesHelper.FileDelete(Me.Props.ZipPath, False)
                Call Helpers.FilesHelper.FileDelete(Me.Props.ProfilePushLocation, False)
            Case Me.PushProps.IsIconToFolder
                Call Helpers.FilesHelper.FileDelete(Me.Props.ShortCutPathForEmail, False)
                Call Helpers.FilesHelper.FileDelete(Me.Props.ZipPath, False)
                Call Helpers.FilesHelper.FileDelete(Me.PushProps.UNCfolder & StringResources2.SingleBackslash & ProcessNames.ProcessName03, False)
        End Select
        '==================================================================
    End Sub
    Private Sub ResetPushDrive()
        If Me.FormDesktop Is Nothing Then Exit Sub
        '==================================================================
        Me.FormDesktop.Close()
        '==================================================================
    End Sub
#End Region
#End Region
    Public Sub AddMessage(ByVal strMessage As String)
        Dim XRDPstartMessage As New RDPstartMessage(Me.Form)
        Call XRDPstartMessage.AddMessage(strMessage)
    End Sub
#Region " Props "
    Private ReadOnly Property IsService() As Boolean
        Get
            Return Me.Form.myRadioButton1.Checked
        End Get
    End Property
    Private ReadOnly Property IsInstall() As Boolean
        Get
            Return Me.Form.myRadioButton2.Checked
        End Get
    End Property
    Private ReadOnly Property IsIcon() As Boolean
        Get
            Return Me.Form.myRadioButton3.Checked
        End Get
    End Property
    Private ReadOnly Property PortArray() As ArrayList
        Get
            Return Me.PushProps.PortArray
        End Get
    End Property
    Private ReadOnly Property ComputerItem() As myListViewItem
        Get
            Return Me.Props.ComputerItem
        End Get
    End Property
#End Region
#Region " CheckInput "
    Private Function CheckInput() As Boolean
        ' The existence check must come before the checks that read ComputerItem's members. Exit
        ' Function returns False, so any failed check ends the run.
        If Me.ComputerNameIsEmpty Then Exit Function
        If Me.ComputerItemDoesNotExist Then Exit Function
        If Me.ComputerItemIsNotAComputer Then Exit Function
        If Me.ComputerIsDisabled Then Exit Function
        If Me.ComputerToInstallIsEqualToAppComputer Then Exit Function
        Return True
    End Function
    Private Function ComputerNameIsEmpty() As Boolean
        ' No message is added here; an empty name only stops the run.
        If Me.Form.myTextbox1.Text <> String.Empty Then Exit Function
        Return True
    End Function
    Private Function ComputerItemDoesNotExist() As Boolean
        ' Reading ComputerItem throws when Props is Nothing.
        If Me.ComputerItem IsNot Nothing Then Exit Function
        Me.AddMessage(InterfaceStrings.strFrInterfacewasnotfound(Me.Form.myTextbox1.Text))
        Return True
    End Function
    Private Function ComputerItemIsNotAComputer() As Boolean
        If Me.ComputerItem.IsComputer Then Exit Function
        Me.AddMessage(InterfaceStrings.strFrInterfaceIsNotAComputerObject(Me.Form.myTextbox1.Text))
        Return True
    End Function
    Private Function ComputerIsDisabled() As Boolean
        If Not Me.ComputerItem.IsDisabled Then Exit Function
        Me.AddMessage(InterfaceStrings.strFrInterfaceIsAdisabledComputerObject(Me.Form.myTextbox1.Text))
        Return True
    End Function
    Private Function ComputerToInstallIsEqualToAppComputer() As Boolean
        ' With the install option checked, choosing the local computer is allowed.
        If Me.IsInstall Then Exit Function
        ' Both AdsPath values are lowercased with the current culture, so case does not matter.
        If Me.ComputerItem.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) <> Helpers.AppHelper.AppComputer.Litem.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Exit Function
        Me.AddMessage(InterfaceStrings.strFrInterfaceYoucannotsetupaRemoteControlsessionowncomputer)
        Return True
    End Function
#End Region
End Class
End Namespace

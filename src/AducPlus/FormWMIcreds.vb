' Runs the WMI credentials dialog and keeps its result in the shared ConnOptions values. Two
' checkboxes, told apart by Name, lock other controls: LabelText011 unchecks and disables
' myCheckBox2, and LabelText012 clears and disables the user, password and keep fields. On OK, a
' checked myCheckBox2 clears the stored credentials. Otherwise the user text must pass a chain of
' checks that resolves it to a domain user, after which the normalized name, the password and the
' keep flag are stored and the form closes.
Imports Localization

Namespace AducPlus
Public Class FormWMIcreds
    Private Form As FormSecond
    Private objNaming As Naming
    Private objListViewItem As myListViewItem
    Public Sub New(sForm As FormSecond)
        Form = sForm
    End Sub
    Public Sub FormLoad()
        ' Prefills the user box with the stored admin name; the password box is left empty.
        Form.myTextbox1.Text = ConnOptions.WmiAdmin
    End Sub
    Public Sub SetCheckboxes(sCheckbox As myCheckBox)
        ' Both handlers run for every checkbox. Each returns at once unless the Name matches its
        ' label, and inside each only one of the Disable/Enable pair acts, depending on Checked.
        ActiveDirectoryWmiPlusCredentials(sCheckbox)
        InformationUsingWmiPlusCredentials(sCheckbox)
    End Sub
    Private Sub ActiveDirectoryWmiPlusCredentials(b As myCheckBox)
        If b.Name <> LabelStrings.LabelText011 Then Return
        DisableActiveDirectoryWmi(b)
        EnabledActiveDirectoryWmi(b)
    End Sub
    Private Sub DisableActiveDirectoryWmi(b As myCheckBox)
        If Not b.Checked Then Exit Sub
        Form.myCheckBox2.Checked = False
        Form.myCheckBox2.Enabled = False
    End Sub
    Private Sub EnabledActiveDirectoryWmi(b As myCheckBox)
        If b.Checked Then Exit Sub
        Form.myCheckBox2.Enabled = True
    End Sub
    Private Sub InformationUsingWmiPlusCredentials(b As myCheckBox)
        If b.Name <> LabelStrings.LabelText012 Then Return
        DisableInformationUsingWmi(b)
        EnabledInformationUsingWmi(b)
    End Sub
    Private Sub DisableInformationUsingWmi(b As myCheckBox)
        If Not b.Checked Then Exit Sub
        Form.myTextbox1.Text = String.Empty
        Form.myTextbox1.Enabled = False
        Form.myTextbox2.Text = String.Empty
        Form.myTextbox2.Enabled = False
        Form.myCheckBox1.Checked = False
        Form.myCheckBox1.Enabled = False
    End Sub
    Private Sub EnabledInformationUsingWmi(b As myCheckBox)
        If b.Checked Then Exit Sub
        ' Unchecking brings back the stored admin name, but not the cleared password or the keep
        ' flag.
        Form.myTextbox1.Text = ConnOptions.WmiAdmin
        Form.myTextbox1.Enabled = True
        Form.myTextbox2.Enabled = True
        Form.myCheckBox1.Enabled = True
    End Sub
    Public Sub ButtonOK()
        Try
            ' SaveWmiAdmin and EndFormOK both test myCheckBox2, so only one of them does anything
            ' on a given click.
            SaveWmiAdmin()
            EndFormOK()
        Catch ex As Exception
            Dim ErrCon As New ErrControl(ex)
            ErrCon.FormErCon()
        End Try
    End Sub
    Private Sub SaveWmiAdmin()
        If Form.myCheckBox2.Checked Then
            SetKeepNothing()
            CloseForm()
        End If
    End Sub
    Private Sub EndFormOK()
        If Form.myCheckBox2.Checked Then Exit Sub
        ' When either check fails the form stays open; an empty user, an empty password or a name
        ' that Naming cannot resolve gives no message.
        If Not ErCheckUserOk() Then Exit Sub
        If Not ErCheckPassword() Then Exit Sub
        ' DomainAssign must run before AssignValues, which stores the textbox text, so that the
        ' stored name is the one ReturnDomainNamePlusSamAccountName returns.
        DomainAssign()
        AssignValues()
        CloseForm()
    End Sub
    Private Sub DomainAssign()
        Form.myTextbox1.Text = objNaming.ReturnDomainNamePlusSamAccountName
    End Sub
    Private Sub AssignValues()
        ConnOptions.WmiAdmin = Form.myTextbox1.Text
        ConnOptions.WmiPassword = Form.myTextbox2.Text
        ConnOptions.IsKeepWmiCreds = Form.myCheckBox1.Checked
    End Sub
    Private Sub SetKeepNothing()
        ConnOptions.WmiAdmin = Nothing
        ConnOptions.WmiPassword = Nothing
        ConnOptions.IsKeepWmiCreds = False
    End Sub
    Private Sub CloseForm()
        Form.Close()
    End Sub
    ''' <summary>
    ''' Returns True only when all four checks pass. ErCheckUncMasks must come before
    ''' ExitOnIsNotUser and DomainAssign, because it sets the objNaming and objListViewItem that
    ''' both of them use.
    ''' </summary>
    Private Function ErCheckUserOk() As Boolean
        If ErCheckUserEmptyOk() Then
            Exit Function
        ElseIf ErCheckUserMask() Then
            Exit Function
        ElseIf ErCheckUncMasks() Then
            Exit Function
        ElseIf ExitOnIsNotUser() Then
            Exit Function
        End If
        Return True
    End Function
    Private Function ErCheckUserEmptyOk() As Boolean
        If Form.myTextbox1.Text <> String.Empty Then Exit Function
        Return True
    End Function
    Private Function ErCheckUserMask() As Boolean
        ' Only a name that contains the domain separator is checked here; if ADDomain finds no
        ' domain part, a message is shown.
        If Not Form.myTextbox1.Text.Contains(Separators.DomainSeparator) Then Exit Function
        If New ADDomain().GetDomainNameFromDomainNameAndName(Form.myTextbox1.Text) Is Nothing Then
            Dim ask As New MessageAsker(Form)
            ask.AskMessageBox(InterfaceStrings.strFrInterfaceOnlyadomainusercanbeentered,
                              InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function
    Private Function ErCheckUncMasks() As Boolean
        ' Resolves the text with Naming; a Nothing item ends the chain without a message.
        objNaming = New Naming(Form.myTextbox1.Text, True, False)
        objListViewItem = objNaming.ReturnItem
        If objListViewItem IsNot Nothing Then Exit Function
        Return True
    End Function
    ''' <summary>
    ''' Needs objListViewItem to have been set by ErCheckUncMasks before it is called.
    ''' </summary>
    Public Function ExitOnIsNotUser() As Boolean
        If objListViewItem.IsUser Then Exit Function
        Dim ask As New MessageAsker(Form)
        ask.AskMessageBox(InterfaceStrings.strFrInterfaceisnotofobjecttypeUser(objListViewItem.Text),
                          InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    Private Function ErCheckPassword() As Boolean
        ' Returns True only for a non-empty password.
        If Form.myTextbox2.Text = String.Empty Then Exit Function
        Return True
    End Function
End Class
End Namespace

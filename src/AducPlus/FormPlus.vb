Option Strict On
Option Explicit On
Imports System.Security.Permissions
Imports System.Threading
Imports System.Globalization

Namespace AducPlus
''' <summary>
''' Plus per la forma - Plus for the form.
''' </summary>
Public Class FormPlus
    Sub New(ByVal sForm As Form1)
        mainForm = sForm
    End Sub
    Private mainForm As Form1
    ''' <summary>
    ''' Inizia il piu' - Starts the form plus.
    ''' </summary>
    Public Sub Start()
        ' The order matters. Texts are painted first, then the permission and thread setup, and
        ' the checks decide IsOpen before the second form is attempted. A throw at any step skips
        ' the steps after it.
        Try
            SetTexts()
            RefreshForm()
            RequestFilePermission()
            SetThread()
            CheckSecurity()
            ShowSecondForm()
        Catch ex As Exception 'Gestisce gli errori - Handles errors.
            If IsNtLogTimeout(ex) Then Exit Sub
            ' WriteUnsupportedMessage always returns True and sets systemError, so any exception
            ' other than the NtLog one is reported with the OS version and gets the help button.
            If WriteUnsupportedMessage(ex) Then Exit Sub
            Exit Sub
        Finally
            'Send to Form
            HideIfOpen()
            ShowButtons()
            ' Each of these adds another handler to Button4.Click when its flag is set. If several
            ' flags are set, RedirectToHelp runs once per handler, and each time it opens the link
            ' for the first flag that is set.
            AddUserHelpButton()
            AddDomainHelpButton()
            AddDnsHelpButton()
            AddErrorHelpButton()
        End Try
    End Sub
    ''' <summary>
    ''' Imposta alcuni codici dal RESOURCE.vb
    ''' </summary>
    Private Sub SetTexts()
        ' Select Case True uses the first Startup flag that is True. If none is set, the title and
        ' labels keep their designer text.
        Select Case True
            Case Software.Startup.IsAD
                mainForm.Text = Software.Messages.strCompanyName & Software.Titles.strActiveDirectoryConsoleIsOpening
                mainForm.Label3.Text = Software.Titles.strActiveDirectoryConsoleIsOpening
                mainForm.Label4.Text = Software.Startup.strProgramVersion
            Case Software.Startup.IsADComputers
                mainForm.Text = Software.Messages.strCompanyName & Software.Titles.strActiveDirectoryComputerListIsBeingLoaded
                mainForm.Label3.Text = Software.Titles.strActiveDirectoryComputerListIsBeingLoaded
                ' Only the computers view shows strComputerProgramVersion; every other view shows
                ' strProgramVersion.
                mainForm.Label4.Text = Software.Startup.strComputerProgramVersion
            Case Software.Startup.IsADUsers
                mainForm.Text = Software.Messages.strCompanyName & Software.Titles.strActiveDirectoryUserListIsBeingLoaded
                mainForm.Label3.Text = Software.Titles.strActiveDirectoryUserListIsBeingLoaded
                mainForm.Label4.Text = Software.Startup.strProgramVersion
            Case Software.Startup.IsADUsersResetPassword
                mainForm.Text = Software.Messages.strCompanyName & Software.Titles.strActiveDirectoryUserResetPasswordIsBeingLoaded
                mainForm.Label3.Text = Software.Titles.strActiveDirectoryUserResetPasswordIsBeingLoaded
                mainForm.Label4.Text = Software.Startup.strProgramVersion
            Case Software.Startup.IsADUsersResetPIN
                mainForm.Text = Software.Messages.strCompanyName & Software.Titles.strActiveDirectoryUserResetPINIsBeingLoaded
                mainForm.Label3.Text = Software.Titles.strActiveDirectoryUserResetPINIsBeingLoaded
                mainForm.Label4.Text = Software.Startup.strProgramVersion
            Case Software.Startup.IsADUsersUsers
                mainForm.Text = Software.Messages.strCompanyName & Software.Titles.strActiveDirectoryUserUserListIsBeingLoaded
                mainForm.Label3.Text = Software.Titles.strActiveDirectoryUserUserListIsBeingLoaded
                mainForm.Label4.Text = Software.Startup.strProgramVersion
            Case Software.Startup.IsADUsersChangeAvailability
                mainForm.Text = Software.Messages.strCompanyName & Software.Titles.strActiveDirectoryUserChangeEnableIsBeingLoaded
                mainForm.Label3.Text = Software.Titles.strActiveDirectoryUserChangeEnableIsBeingLoaded
                mainForm.Label4.Text = Software.Startup.strProgramVersion
        End Select
    End Sub
    ''' <summary>
    ''' Aggiorna la forma
    ''' </summary>
    Private Sub RefreshForm()
        ' Paints the new title and labels before the slower permission and domain checks run.
        mainForm.Refresh()
    End Sub
    ''' <summary>
    ''' Richiedere autorizzazioni di lettura e scrittura dei file
    ''' </summary>
    Private Sub RequestFilePermission()
        If String.IsNullOrEmpty(Environment.SystemDirectory) Then Exit Sub
        Dim FilePermission As New FileIOPermission(FileIOPermissionAccess.AllAccess, Environment.SystemDirectory)
        ' A failed Demand throws, which skips the thread setup, the checks and the second form.
        ' The catch then reports it as an unsupported system.
        FilePermission.Demand()
    End Sub
    ''' <summary>
    ''' Configure Thread Information
    ''' </summary>
    Private Sub SetThread()
        ' A thread's Name can be set only once. A second Start on the same thread throws here and
        ' ends in the catch.
        mainForm.cThread = Thread.CurrentThread
        mainForm.cThread.Name = Software.Threads.strMainThreadName
    End Sub
    ''' <summary>
    ''' Shows the second form.
    ''' </summary>
    Private Sub ShowSecondForm()
        ' IsOpen is True only when every check in CheckSecurity passed.
        If mainForm.IsOpen = False Then Return
        Try
            OpenSecondForm()
        Catch
            mainForm.IsOpen = False
            Throw
        End Try
        ' Written only if BuildForm returned without throwing.
        WriteInitializedMessage()
    End Sub
    ''' <summary>
    ''' Apre il secondo modulo
    ''' </summary>
    Private Sub OpenSecondForm()
        ' Uses the same flag order as SetTexts, so the form code opened matches the title already
        ' shown.
        Select Case True
            Case Software.Startup.IsAD
                Dim sec As New FormSecond
                sec.BuildForm(Software.FormCodes.nCODE_ADSI_FORM)
            Case Software.Startup.IsADComputers
                Dim sec As New FormSecond
                sec.BuildForm(Software.FormCodes.nCODE_ADSI_COMPUTERS_FORM)
            Case Software.Startup.IsADUsers
                Dim sec As New FormSecond
                sec.BuildForm(Software.FormCodes.nCODE_ADSI_USERS_FORM)
            Case Software.Startup.IsADUsersResetPassword
                Dim sec As New FormSecond
                sec.BuildForm(Software.FormCodes.nCODE_ADSI_USERS_RESET_PASSWORD_FORM)
            Case Software.Startup.IsADUsersResetPIN
                Dim sec As New FormSecond
                sec.BuildForm(Software.FormCodes.nCODE_ADSI_USERS_RESET_PIN_FORM)
            Case Software.Startup.IsADUsersUsers
                Dim sec As New FormSecond
                sec.BuildForm(Software.FormCodes.nCODE_ADSI_USERS_USERS_FORM)
            Case Software.Startup.IsADUsersChangeAvailability
                Dim sec As New FormSecond
                sec.BuildForm(Software.FormCodes.nCODE_ADSI_USERS_ENABLE_FORM)
        End Select
    End Sub
    ''' <summary>
    ''' Scrive il messaggio di inizializzazione riuscita.
    ''' </summary>
    Private Sub WriteInitializedMessage()
        Dim sOutput As New WriteOutput
        ' This goes through WriteOutput rather than Form1Messaging, so it does not appear in
        ' RichTextBox1.
        sOutput.WriteToOutputBox(Software.Language.strFrInterfaceApplicationinitializedsuccessfully)
    End Sub
    ''' <summary>
    ''' Nasconde la forma se il software è aperto.
    ''' </summary>
    Private Sub HideIfOpen()
        If mainForm.IsOpen = True Then
            ' Freezes the progress bar and hides this window without closing it once the second
            ' form is open.
            Form1ProgressBar.IsRun = True
            mainForm.Opacity = 0
        End If
    End Sub
    ''' <summary>
    ''' If the form2 exists, nothing is done to this form.
    ''' </summary>
    Private Sub ShowButtons()
        ' Reached only after a failed check or an exception. The progress bar is swapped for
        ' Button1.
        If mainForm.IsOpen = True Then Return
        mainForm.ProgressBar1.Visible = False
        mainForm.Button1.Visible = True
    End Sub
    ''' <summary>
    ''' Decide se inserire o meno un pulsante.
    ''' </summary>
    Private Sub AddUserHelpButton()
        If mainForm.IsOpen = True Then Return
        ' Set both when the user is missing and when the computer name is missing.
        If userError = False Then Return
        AddHandler mainForm.Button4.Click, AddressOf RedirectToHelp
        mainForm.Button4.Visible = True
    End Sub
    ''' <summary>
    ''' Decide se inserire o meno un pulsante.
    ''' </summary>
    Private Sub AddDomainHelpButton()
        If mainForm.IsOpen = True Then Return
        If domainError = False Then Return
        AddHandler mainForm.Button4.Click, AddressOf RedirectToHelp
        mainForm.Button4.Visible = True
    End Sub
    ''' <summary>
    ''' Decide se inserire o meno un pulsante.
    ''' </summary>
    Private Sub AddDnsHelpButton()
        If mainForm.IsOpen = True Then Return
        If dnsError = False Then Return
        AddHandler mainForm.Button4.Click, AddressOf RedirectToHelp
        mainForm.Button4.Visible = True
    End Sub
    ''' <summary>
    ''' Decide se inserire o meno un pulsante.
    ''' </summary>
    Private Sub AddErrorHelpButton()
        If mainForm.IsOpen = True Then Return
        If systemError = False Then Return
        AddHandler mainForm.Button4.Click, AddressOf RedirectToHelp
        mainForm.Button4.Visible = True
    End Sub
    ''' <summary>
    ''' Flags are tested in the order user, domain, DNS, system, and only the first one set chooses
    ''' the link.
    ''' </summary>
    Private Sub RedirectToHelp(ByVal sender As Object, ByVal e As EventArgs)
        Select Case True
            Case userError : Urls.Redirect(Software.Messages.strLocationURL)
            Case domainError : Urls.Redirect(Software.Messages.strComputerLocationURL)
            Case dnsError : Urls.Redirect(Software.Messages.strInternetLocationURL)
            Case systemError : Urls.Redirect(Software.Messages.strLdapLocationURL)
        End Select
    End Sub
    ''' <summary>
    ''' Esegue i controlli di sicurezza. Se superati, apre il software.
    ''' </summary>
    Private Sub CheckSecurity()
        ' Each check writes its own message and returns True. The first failure stops the chain,
        ' so only one problem is reported and IsOpen stays False. The two trust checks call
        ' ToLower on values tested for Nothing earlier in the chain, so moving them earlier risks
        ' a NullReferenceException.
        If IsInTempFolder() Then Exit Sub
        If IsUserMissing() Then Exit Sub
        If IsComputerMissing() Then Exit Sub
        If IsComputerDomainMissing() Then Exit Sub
        If IsComputerDomainUntrusted() Then Exit Sub
        If IsUserDomainMissing() Then Exit Sub
        ' This check writes a message but sets no flag, so this failure gets no help button.
        If IsAdsiDomainUntrusted() Then Exit Sub
        If IsCurrentDomainMissing() Then Exit Sub
        If IsUserDnsDomainMissing() Then Exit Sub
        If IsComputerDnsDomainMissing() Then Exit Sub
        If IsUserRootLdapMissing() Then Exit Sub
        If IsComputerRootLdapMissing() Then Exit Sub
        ' The only place IsOpen becomes True.
        mainForm.IsOpen = True
    End Sub
    ''' <summary>
    ''' Checks that the file is not in the temporary folder.
    ''' </summary>
    ''' <returns>True if running from the temporary folder...</returns>
    Private Function IsInTempFolder() As Boolean
        ' String.Contains is ordinal and case-sensitive, and it matches the temp folder text
        ' anywhere in the path.
        If Localization.Helpers.MustHaveHelper.ExecutablePath.Contains(Software.Settings.strTempFolder) Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strUnauthorizedLocation)
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Controlla che l'utente non sia nullo. - Checks that the user isn't null.
    ''' </summary>
    ''' <returns>True if the user is nil.</returns>
    Private Function IsUserMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.User Is Nothing OrElse Localization.Helpers.MustHaveHelper.User = String.Empty Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strUserAccountIsNull)
            userError = True
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Controlla che il computer non sia nullo. - Checks that the computer isn't null.
    ''' </summary>
    ''' <returns>True if the computer is null.</returns>
    Private Function IsComputerMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.Computer Is Nothing OrElse Localization.Helpers.MustHaveHelper.Computer = String.Empty Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strComputerAccountIsNull)
            userError = True
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Controlla che il computer corrente abbia un dominio - Checks that the current computer has a domain.
    ''' </summary>
    ''' <returns>True if the computer has no domain.</returns>
    Private Function IsComputerDomainMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.ComputerDomainName Is Nothing OrElse Localization.Helpers.MustHaveHelper.ComputerDomainName = String.Empty Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strComputerDomainNameNotFound)
            domainError = True
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Controlla la fiducia tra il computer e il dominio. - Checks the trust between the computer and domain.
    ''' </summary>
    ''' <returns>True if there is no trust between the computer and the domain.</returns>
    Private Function IsComputerDomainUntrusted() As Boolean
        ' Equal names, compared case-insensitively under the current culture, count as a failure
        ' and set domainError.
        If Localization.Helpers.MustHaveHelper.ComputerDomainName.ToLower(CultureInfo.CurrentCulture) = Localization.Helpers.MustHaveHelper.Computer.ToLower(CultureInfo.CurrentCulture) Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strDomainTrustToCurrentComputerVerified)
            domainError = True
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Controlla che l'utente abbia un dominio - Checks that the user has a domain.
    ''' </summary>
    ''' <returns>True if the user has no domain.</returns>
    Private Function IsUserDomainMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.UserDomainName Is Nothing OrElse Localization.Helpers.MustHaveHelper.UserDomainName = String.Empty Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strUserIsCurrentlyLocal)
            domainError = True
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Verifica la fiducia tra la connessione ad ADSI e il dominio corrente
    ''' </summary>
    ''' <returns>True if there is no trust between the ADSI connection and the current domain</returns>
    Private Function IsAdsiDomainUntrusted() As Boolean
        ' Compares the user's domain name with the computer name. Equal names fail the check.
        If Localization.Helpers.MustHaveHelper.UserDomainName.ToLower(CultureInfo.CurrentCulture) = Localization.Helpers.MustHaveHelper.Computer.ToLower(CultureInfo.CurrentCulture) Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strDomainTrustOnADSIVerified)
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Controlla che sia stato trovato il dominio corrente.
    ''' </summary>
    ''' <returns>True if the current domain is not found.</returns>
    Private Function IsCurrentDomainMissing() As Boolean
        ' The five checks from here on share one message and the dnsError flag, so the text does
        ' not say which value was empty.
        If Localization.Helpers.MustHaveHelper.CurrentDomainName Is Nothing OrElse Localization.Helpers.MustHaveHelper.CurrentDomainName = String.Empty Then
            Dim msgError As New Form1Messaging
            msgError.AddMessage(Software.Messages.strDomainNameNotFound)
            dnsError = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Controlla che sia stato trovato il dominio corrente.
    ''' </summary>
    ''' <returns>True if the current domain is not found.</returns>
    Private Function IsUserDnsDomainMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.UserDnsDomain Is Nothing OrElse Localization.Helpers.MustHaveHelper.UserDnsDomain = String.Empty Then
            Dim msgError As New Form1Messaging
            msgError.AddMessage(Software.Messages.strDomainNameNotFound)
            dnsError = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Controlla che sia stato trovato il dominio corrente.
    ''' </summary>
    ''' <returns>True if the current domain is not found.</returns>
    Private Function IsComputerDnsDomainMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.ComputerDnsDomain Is Nothing OrElse Localization.Helpers.MustHaveHelper.ComputerDnsDomain = String.Empty Then
            Dim msgError As New Form1Messaging
            msgError.AddMessage(Software.Messages.strDomainNameNotFound)
            dnsError = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Controlla che sia stato trovato il dominio corrente.
    ''' </summary>
    ''' <returns>True if the current domain is not found.</returns>
    Private Function IsUserRootLdapMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.UserRootLdapDom Is Nothing OrElse Localization.Helpers.MustHaveHelper.UserRootLdapDom = String.Empty Then
            Dim msgError As New Form1Messaging
            msgError.AddMessage(Software.Messages.strDomainNameNotFound)
            dnsError = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Controlla che sia stato trovato il dominio corrente.
    ''' </summary>
    ''' <returns>True if the current domain is not found.</returns>
    Private Function IsComputerRootLdapMissing() As Boolean
        If Localization.Helpers.MustHaveHelper.ComputerRootLdapDom Is Nothing OrElse Localization.Helpers.MustHaveHelper.ComputerRootLdapDom = String.Empty Then
            Dim msgError As New Form1Messaging
            msgError.AddMessage(Software.Messages.strDomainNameNotFound)
            dnsError = True
            Return True
        End If
    End Function
    ''' <summary>
    ''' Controlla se la stringa dell'eccezione contiene le informazioni specificate. - Checks that the exception string contains the information specified.
    ''' </summary>
    ''' <param name="ex"></param>
    ''' <returns>True se l'eccezione contiene le informazioni specificate. - True if the exception contains the information specified.</returns>
    Private Function IsNtLogTimeout(ByVal ex As Exception) As Boolean
        ' Matches on a substring of the exception message. It sets no flag, so no help button is
        ' added for this case.
        If ex.Message.Contains(Software.Logs.strNtLog) Then
            Dim errorWrite As New Form1Messaging
            errorWrite.AddMessage(Software.Messages.strExecutionOfNTDSUTILTimeOver)
            Return True
        End If
        Exit Function
    End Function
    ''' <summary>
    ''' Scrive il messaggio di errore - Writes the error message.
    ''' </summary>
    ''' <param name="ex">Exception to manage.</param>
    ''' <returns>True.</returns>
    Private Function WriteUnsupportedMessage(ByVal ex As Exception) As Boolean
        Dim errorWrite As New Form1Messaging
        ' The message joins the OS version with the raw exception message.
        errorWrite.AddMessage(Software.Messages.strVersionOf & Environment.OSVersion.ToString & Software.Messages.strMissingOrNotSupportedByAdvancedComputer & ex.Message)
        systemError = True
        Return True
    End Function
    ''' <summary>
    ''' These flags are per instance and start False. They are read both in Finally and later, when
    ''' Button4 is clicked.
    ''' </summary>
    Private userError As Boolean
    Private domainError As Boolean
    Private dnsError As Boolean
    Private systemError As Boolean
End Class
End Namespace

' Drives the startup of a FormSecond window and later domain switches on it. Load first checks
' that a current root domain with a non-empty LDAP domain exists. It then runs a fixed sequence of
' steps, each wrapped so that a failure is reported through ErrControl without stopping the steps
' after it. Both the startup tree build and LoadOtherDomain go through BuildTreeView, which
' rebuilds the form's tree view and list view from an ADs path. State is shared through the form
' passed to the constructor and through the static Localization helpers, caches and UI controls.
Namespace AducPlus

    '' <summary>
    '' DesktopSet Root
    '' </summary>
    Public Class FormRoot

        '' <summary>
        '' Current Launched Form passed here by standard m_SecondForm1.Startup
        '' </summary>
        Private CurrentForm As FormSecond

        ''' <summary>
        ''' Every method below reads and writes the controls and flags of this form.
        ''' </summary>
        Public Sub New(ByVal sForm As FormSecond)
            CurrentForm = sForm
        End Sub

        Public Sub Load()
            Try
                ' Stops the whole startup when no current root is set or it has an empty LDAP domain.
                If IsPreinitializationNotPassed() OrElse IsPreinitializationNotPassed2() Then
                    ' Leaving here skips every later step, including the one that shows the form.
                    Exit Sub
                End If
                ' Steps run in this order, and each catches its own errors, so a failing step is
                ' reported and the next one still runs; DeactivateFindSchema has no handler of its
                ' own and falls to the Catch below.
                Me.FieldProprties()
                Me.HandleMenusAndToolstrips()
                Me.PrepareSetting()
                Me.DisableFormObjects()
                Me.RunReminder()
                Me.LoadEventViewer()
                Me.CheckProfiles()
                Me.ActivateRollbackOptions()
                Me.DeactivateFindSchema()
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub FieldProprties()
            Try
                ''----------------------------------------------------------------set global as root
                Localization.NumericLimits.ValueLowerA = 0
                Localization.ListCaches.IwzList.Clear()
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub HandleMenusAndToolstrips()
            Try
                ''-------------------------------------------------------deactivate options ex-cep settings
                Dim menu5 As New MenuBalk(CurrentForm.myMenStrip)
                menu5.MenuDeActivate()
                Dim menu6 As New MenuToolstrip(CurrentForm.myToolStrip1)
                menu6.ToolStripDeActivate()
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub PrepareSetting()
            Try
                ' Only one of these two acts, chosen by TypeIsToolGetAcls: a tool GetAcls form
                ' gets the entry point loaded as InheritedItem, and any other form gets its tree
                ' built from the same entry point. An exception in the second one is caught here,
                ' not in its own method.
                GetSettingAndBuildTreeView()
                GetSettingAndLoadAttributeForGetAcls()
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub GetSettingAndBuildTreeView()
            ''-------------------------------------------------Build TreeView
            If CurrentForm.FormType.TypeIsToolGetAcls Then
                Exit Sub
            End If
            BuildTreeView(Localization.Helpers.AppHelper.SettingEntryPoint)
        End Sub

        Private Sub BuildTreeView(ByVal stRootPath As String)
            '' <summary>
            '' About System.Windows.Forms.TreeView.BeginUpdate merhod
            '' begin updating tree on the appropriate event, disable painting of Treeview control
            '' about to do remove, clear all and addrange operation
            '' </summary>
            Try
                ' Repeated here because LoadOtherDomain calls this method directly after replacing
                ' CurrentRoot; an early exit still runs the Finally block.
                If IsPreinitializationNotPassed() OrElse
                    IsPreinitializationNotPassed2() Then
                    Exit Sub
                End If
                ' Painting is suspended and IsCanRun is held False while nodes and items are
                ' cleared and refilled; the Finally block restores both whether the rebuild
                ' succeeds or throws.
                CurrentForm.myTreeView1.BeginUpdate()
                CurrentForm.IsCanRun = False
                CurrentForm.myTreeView1.Nodes.Clear()
                CurrentForm.myListView1.Items.Clear()
                ' The root node built for the path becomes PublicNode, and the list view takes its
                ' AdsPath so that the list and the tree point at the same entry.
                CurrentForm.PublicNode = Localization.Helpers.ToPageHelper.TreeViewRoot(CurrentForm.myTreeView1, stRootPath)
                CurrentForm.myListView1.AdsPath = CurrentForm.PublicNode.AdsPath
                Localization.ListCaches.Cache3.Add(CurrentForm.PublicNode.CloneToLitem())
                Dim mysubs As New ADChildren(CurrentForm.PublicNode)
                mysubs.AllChildren(CurrentForm.myListView1, CurrentForm.myToolStripStatusLabel1)
                CurrentForm.PublicNode.Expand()
                CurrentForm.myLabel1.Text = CurrentForm.PublicNode.Text
            Catch ex As System.Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            Finally
                CurrentForm.myTreeView1.EndUpdate()
                CurrentForm.IsCanRun = True
                CurrentForm.IsHasRun = False
            End Try
        End Sub

        Private Sub GetSettingAndLoadAttributeForGetAcls()
            If Not CurrentForm.FormType.TypeIsToolGetAcls Then
                Exit Sub
            End If
            ' No tree is built for this form type, so the entry point item is kept as
            ' InheritedItem and also added to Cache3, as the tree build does with its root.
            CurrentForm.InheritedItem = New ADEntry(Localization.Helpers.AppHelper.SettingEntryPoint).RetItem()
            Localization.ListCaches.Cache3.Add(CurrentForm.InheritedItem)
        End Sub

        Private Sub DisableFormObjects()
            Try
                ' Shows and repaints the form at once, so it is visible before the reminder, event
                ' viewer and profile messages that follow.
                CurrentForm.Show()
                CurrentForm.Refresh()
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub RunReminder()
            Try
                Localization.Helpers.AppHelper.AppRemind.LoadReminder(CurrentForm)
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub LoadEventViewer()
            Try
                ''--------------------------------------------------------load event viewer
                EventViewer.CheckViewer(Localization.Helpers.AppHelper.SettingEventComputer, False)
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub CheckProfiles()
            Try
                ' Both checks need a non-null ProfileGroup; when the registry override flag is
                ' also set, the loaded-profile line is written first and the overridden line after
                ' it.
                CheckStartUpFileProfile()
                CheckProfileByRegistry()
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub CheckStartUpFileProfile()
            If Localization.Helpers.AppHelper.AppUser.ProfileGroup Is Nothing Then
                Exit Sub
            End If
            Dim myoutput As New WriteOutput
            myoutput.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceLoadedProfile)
        End Sub

        Private Sub CheckProfileByRegistry()
            If Localization.Helpers.AppHelper.AppUser.ProfileGroup Is Nothing Then
                Exit Sub
            End If
            If Not Localization.Helpers.AppHelper.HasBeenOverriddenByRegistry Then
                Exit Sub
            End If
            Dim myoutput As New WriteOutput
            myoutput.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceProfileOverridden)
        End Sub

        Private Sub ActivateRollbackOptions()
            Try
                ' For each of the rollback and undo buttons, activation runs first and
                ' deactivation last. Each call goes through a new MenuToolStripRollBack built on
                ' the same form, so the deactivate call is the later one for each button.
                Dim menuRollBackOn As New MenuToolStripRollBack(CurrentForm)
                menuRollBackOn.ActivateRollBackButton()
                Dim menuRollBackOff As New MenuToolStripRollBack(CurrentForm)
                menuRollBackOff.DeActivateRollBackButton()

                Dim menuUndoOn As New MenuToolStripRollBack(CurrentForm)
                menuUndoOn.ActivateUndoRollbackButton()
                Dim menuUndoOff As New MenuToolStripRollBack(CurrentForm)
                menuUndoOff.DeActivateUndoRollbackButton()

            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Sub

        Private Sub DeactivateFindSchema()

            ' Disabled first, then enabled only when more than one domain is listed: with 0 or 1
            ' entries in ArrDomains the button stays off, and with 2 it is on.
            Localization.UiControls.ToolButton1.Enabled = False

            If Localization.Helpers.MustHaveHelper.ArrDomains.Count <= 1 Then
                Exit Sub
            End If
            Localization.UiControls.ToolButton1.Enabled = True
        End Sub

        '' <summary>
        '' Here begins a process roundabout of complication,
        '' It first builds a domain with initialize
        '' Henceforth!!! I realized a domain know by another domain must compare to initialize value,
        '' but only if the object where the class in located, is set with the same domain located first
        '' in arrays its the current domain the access to members
        '' Every access level include currentroot.anythinng, must be double process
        '' </summary>
        Public Function LoadOtherDomain(ByVal sDomain As AddDomain, ByVal strAdsPath As String) As Boolean
            ' Returns True only when all four steps finish. When the connection test fails, the
            ' user is told and the function returns False, as it also does when an exception is
            ' caught. BuildTreeView handles its own errors, so a failed rebuild still yields True.
            Try
                If IsOtherDomainConnected(sDomain) Then
                    Exit Function
                End If
                ' CurrentRoot is replaced before BuildTreeView, whose preinitialization checks
                ' read CurrentRoot.
                LoadNewDomain(sDomain)
                HandlexchangeConnects(sDomain)
                BuildTreeView(strAdsPath)
                ChangeLdapDomainBarOutput(sDomain)
                Return True
            Catch ex As Exception
                Dim myError As New ErrControl(ex)
                myError.FormErCon()
            End Try
        End Function
        Private Sub LoadNewDomain(ByVal sdomain As AddDomain)
            '' <summary>
            '' newdomain is set to currentroot
            '' </summary>
            Localization.Helpers.AppHelper.CurrentRoot = sdomain
        End Sub
        Private Sub HandlexchangeConnects(ByVal sdomain As AddDomain)
            Localization.UiControls.ToolButton6.Enabled = sdomain.IsExchange
        End Sub
        Private Sub ChangeLdapDomainBarOutput(ByVal sdomain As AddDomain)
            Dim myoutput As New WriteOutput
            myoutput.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceConnectedtodomain(sdomain.DnsDomain))
        End Sub

        Public Sub DoEnter()
            ' A new FormSecond is created from the current form and built with the Text095 string,
            ' while this object keeps pointing at CurrentForm.
            Dim mysearch As New FormSecond(CurrentForm)
            mysearch.BuildForm(Localization.PrimaryStrings.Text095)
        End Sub

        Private Function IsPreinitializationNotPassed() As Boolean
            ' Returns True after writing a message when no root exists; otherwise it reaches End
            ' Function and returns the default False.
            If Localization.Helpers.AppHelper.CurrentRoot Is Nothing Then
                Dim myOutput As New WriteOutput
                myOutput.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceappdidnotinitializesuccessfullyArootdomaincouldnotbecontacted)
                Return True
            End If
        End Function

        Private Function IsPreinitializationNotPassed2() As Boolean
            ' Reads CurrentRoot without a null check, so callers evaluate it only after
            ' IsPreinitializationNotPassed returns False, through OrElse. An empty LdapDom writes
            ' a message and returns True, and any other value returns False.
            If Localization.Helpers.AppHelper.CurrentRoot.LdapDom = String.Empty Then
                Dim myOutput As New WriteOutput
                myOutput.WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceappdidnotinitializesuccessfullyYourActiveDirectorycouldnotbecontacted)
                Return True
            End If
        End Function
        Private Function IsOtherDomainConnected(ByVal sDomain As AddDomain) As Boolean
            ' The result runs opposite to the connection test. A connected domain takes the empty
            ' branch and returns False, which lets LoadOtherDomain go on. An unreachable one shows
            ' a message box naming the DNS domain and returns True.
            Dim testldap As New MustHaveTestLdap(sDomain.LdapDom)

            If testldap.IsConnected Then
            Else
                Dim asker As New MessageAsker(CurrentForm)
                asker.AskMessageBox(
                    Localization.InterfaceStrings.strFrInterfaceUnabletocinnecttodomain(sDomain.DnsDomain),
                        Localization.InterfaceStrings2.strFrInterfaceInformation)
                Return True
            End If
        End Function

    End Class
End Namespace

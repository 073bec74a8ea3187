' Drives a FormSecond window for Active Directory objects: it loads it for viewing properties,
' renaming, showing a deleted object or creating a new object, and later saves it on OK or Apply.
' Each StayInOnLoad* function fills the form's two grids, myDataGridView1 with writable attributes
' and myDataGridView2 with read-only ones, and then adjusts rows, menus and buttons according to
' the object's kind. Computers also get a background lookup of the logged-on user. That lookup
' fills FRemoteThreadItem, and GetCurUser writes the result to the form after checking that the
' form is still alive. On save, a create-mode form first creates the object from grid1 and then
' writes the changed attributes. On Apply it also switches itself into a properties window for the
' new object.
Imports Localization
Namespace AducPlus
    Public Class FormPropertiesAD
        Private Fs As FormSecond
        Private FRemoteThreadItem As AddRemoteThreadItem
        ''' <summary>
        ''' Set by CheckRestricted when the path is restricted, at the same time as the OK and
        ''' Apply-style buttons are disabled.
        ''' </summary>
        Public IsRestricted As Boolean
        Public Sub New(ByVal sForm As FormSecond)
            Fs = sForm
        End Sub

        ''' <summary>
        ''' Runs the load steps in a fixed order. ShowCatalogGC must set ObjCategory before
        ''' SetMeTextOfWindowAds picks attribute lists by it, and the grids must exist before the
        ''' later steps edit rows. Returns True only when every step finishes. Return Nothing here
        ''' yields False, and so does an exception, which is reported through ErrControl.
        ''' </summary>
        Public Function StayInOnLoadProps() As Boolean
            Try
                If Not CanContinueLoad() Then Return Nothing
                If DoExpertFromXml() Then Return Nothing
                ShowWarningBuildin()
                ShowCatalogGC()
                SetMeTextOfWindowAds()
                DisableUserRows()
                AddComputerTools()
                AddGroupTools()
                SetAdmin()
                CheckRestricted()
                StayInOnLoadProps = True
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function
#Region "Sub StayInOnLoad"
        Private Sub ShowWarningBuildin()
            ' Compares paths in lower case under the current culture, so an item whose path
            ' differs from the domain's built-in Computers or Users group only in case still gets
            ' the notice.
            If Fs.InheritedItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = Fs.InheritedItem.AddDomain.DomainComputers.AdsPath.ToLower(
                Globalization.CultureInfo.CurrentCulture) Or Fs.InheritedItem.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) = Fs.InheritedItem.AddDomain.DomainUsers.AdsPath.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                Dim _myAsk2 As New MessageAsker(Fs)
                _myAsk2.AskMessageBox(InterfaceStrings.strFrInterfaceThisisabuiltingroupOnlythosemembers, InterfaceStrings2.strFrInterfaceInformation)
            End If
        End Sub
        Private Sub ShowCatalogGC()
            ' Only shadow items have their object category read from the directory, which replaces
            ' whatever category the item carried.
            If Not Fs.InheritedItem.IsShadow Then Exit Sub
            Dim oentry As New ADEntry(Fs.InheritedItem.AdsPath)
            Fs.InheritedItem.ObjCategory = oentry.RetObjCategory

        End Sub
        Private Sub SetMeTextOfWindowAds()
            Fs.Text = InterfaceStrings2.strFrInterfacePropertiesof(Fs.InheritedItem.Text)
            Fs.myDataGridView1 = New myDataGridView(Fs.InheritedItem, Fs.FormType)
            Fs.myDataGridView2 = New myDataGridView(Fs.InheritedItem, Fs.FormType)
            Dim grid1 As New ADDataGrid(Fs.InheritedItem, Fs.myDataGridView1)
            ' The same object category selects both attribute lists: the writable list fills grid1
            ' and the read list fills grid2, which also gets the extra True flag.
            grid1.FillGridView(ArrAdAttsWrite(Fs.InheritedItem.ObjCategory))
            Dim grid2 As New ADDataGrid(Fs.InheritedItem, Fs.myDataGridView2)
            grid2.FillGridView(ArrAdAttsRead(Fs.InheritedItem.ObjCategory), True)
        End Sub
        Private Sub DisableUserRows()
            If Not Fs.InheritedItem.IsUser Then Exit Sub
            ' The password rows are removed by the Identifier that AddProp derives from the
            ' localized caption, rather than by the caption text itself.
            Dim passwordRow As New AddProp(LocalizedStrings.strFrPassword)
            Fs.myDataGridView1.RemoveRow(passwordRow.Identifier)
            Dim repasswordrow As New AddProp(LocalizedStrings.strFrReEnterPassword)
            Fs.myDataGridView1.RemoveRow(repasswordrow.Identifier)
        End Sub
        Private Sub AddComputerTools()
            If Not Fs.InheritedItem.IsComputer Then Exit Sub
            ' The save-current-user menu item starts disabled and is enabled only by AddUsertoMenu
            ' once the remote lookup has found a username.
            Fs.myMenStrip.AddItem(MenuText.strFrMenuSave, MenuText.strFrMenuSavecurrentusertoAttribute)
            Fs.myMenStrip.EnaDis(MenuText.strFrMenuSavecurrentusertoAttribute, False)
        End Sub
        Private Sub AddGroupTools()
            If Not Fs.InheritedItem.IsGroup Then Exit Sub
            Dim oEntry As New ADEntry(Fs.InheritedItem.AdsPath)
            ' When the group already has a managedBy value, the checkbox stays enabled. With no
            ' manager set, the manager-can-update checkbox is disabled.
            If oEntry.RetAttrToString(LocalizedStrings.strFrManagedBy) <> String.Empty Then Exit Sub
            Fs.myDataGridView1.DisableRowCheckbox(LocalizedStrings.strFrManagerCanUpdate)
        End Sub
        Private Sub SetAdmin()
            If Not Fs.InheritedItem.IsForeignSecurityPrincipal Then Exit Sub
            If Not Fs.InheritedItem.IsKnownForeignPrincipal Then Exit Sub
            ' For foreign security principals that are recognised as known, the source account
            ' cell in the read grid becomes a plain text cell instead of a button.
            Fs.myDataGridView2.ReplaceButtonWithTextboxCell(LocalizedStrings.strFrSourceAccount)
        End Sub
        Public Sub LoadCurUser()
            If Not Fs.InheritedItem.IsComputer Then Exit Sub
            ' Kept in a field so that RunThread can work on the same item that this method
            ' created. The item is then handed to GetCurUser through NotifyUIRemoteThreadItem.
            FRemoteThreadItem = New AddRemoteThreadItem(Fs.InheritedItem)
            Dim StartThreads As New AllThreads(Fs, AddressOf GetCurUser)
            StartThreads.Start()
        End Sub
        ''' <summary>
        ''' Resolves DNS and then the username on the shared FRemoteThreadItem. The Finally block
        ''' passes the item to the AllThreads notifier whether the lookup succeeded or failed, so
        ''' the callback runs in both cases.
        ''' </summary>
        Public Sub RunThread(ByVal FSAllThreads As AllThreads)
            Try
                FRemoteThreadItem.Checker.Dns()
                FRemoteThreadItem.GetUsername()
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            Finally
                FSAllThreads.NotifyUIRemoteThreadItem(FRemoteThreadItem)
            End Try
        End Sub
        Private Sub GetCurUser(ByVal RemoteThreadItem As AddRemoteThreadItem)
            Try
                ' The callback can arrive after the window has closed. ThreadDispose returns True
                ' only while Fs exists and is neither disposed nor interrupted, so the grid is not
                ' touched otherwise.
                If Not ThreadDispose() Then Exit Sub
                WriteUsername(RemoteThreadItem)
                AddUsertoMenu(RemoteThreadItem)
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            Finally
                Dim write As New WriteOutput
                write.WriteArrayToBox()
            End Try
        End Sub
        Private Sub WriteUsername(ByVal RemoteThreadItem As AddRemoteThreadItem)
            Fs.myDataGridView2.SetValue(LocalizedStrings.strFrCurrentUser, RemoteThreadItem.Username)
            Fs.myDataGridView2.SetValue(LocalizedStrings.strFrIPAddress, RemoteThreadItem.IPaddressString)
        End Sub
        Private Sub AddUsertoMenu(ByVal RemoteThreadItem As AddRemoteThreadItem)
            ' The menu item is enabled only in the two program modes tested here and only when a
            ' username was found. Otherwise it stays disabled from AddComputerTools.
            If Not (ProgramModes.blnGlAduc Or ProgramModes.blnGlAdmin) Then Exit Sub
            If Not RemoteThreadItem.UsernameIsFound Then Exit Sub
            Fs.myMenStrip.EnaDis(MenuText.strFrMenuSavecurrentusertoAttribute, True)
        End Sub
        ''' <summary>
        ''' Same gate and error handling as StayInOnLoadProps, but only grid1 is filled. Returns
        ''' False when CanContinueLoad rejects the item or a step throws.
        ''' </summary>
        Public Function StayInOnLoadRename() As Boolean
            Try
                If Not CanContinueLoad() Then Return Nothing
                SetMeTextOfWindowAdRn()
                CheckRestricted()
                StayInOnLoadRename = True
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function
        Private Sub SetMeTextOfWindowAdRn()
            Fs.Text = InterfaceStrings2.strFrInterfaceRename(Fs.InheritedItem.Text)
            'create dgv

            Fs.myDataGridView1 = New myDataGridView(Fs.InheritedItem, Fs.FormType)
            Fs.myDataGridView2 = New myDataGridView(Fs.InheritedItem, Fs.FormType)
            Dim grid1 As New ADDataGrid(Fs.InheritedItem, Fs.myDataGridView1)
            grid1.FillGridView(ArrAdAttsWrite(Fs.InheritedItem.ObjCategory))
            ' Puts the control-state image into the second cell of grid1's first row. This assumes
            ' the writable list for the category yields at least one row.
            Fs.myDataGridView1.Rows(0).Cells(1).Value = ObjectStateFlags.imgGlControl
        End Sub
        ''' <summary>
        ''' Unlike the properties and rename loads, this path does not check CanContinueLoad. It
        ''' always builds a single grid, which is then made read-only.
        ''' </summary>
        Public Function StayInOnLoadDelObject() As Boolean
            Try
                DeletedObject()
                CheckRestricted()
                StayInOnLoadDelObject = True
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function
        Private Sub DeletedObject()
            Fs.Text = InterfaceStrings2.strFrInterfaceDeletedObject(Fs.InheritedItem.Text)
            Fs.myDataGridView1 = New myDataGridView(Fs.InheritedItem, Fs.FormType)
            Dim grid1 As New ADDataGrid(Fs.InheritedItem, Fs.myDataGridView1)
            grid1.FillGridView(ArrAdAttsWrite(Fs.InheritedItem.ObjCategory))
            Fs.myDataGridView1.ReadOnly = True
        End Sub

        Public Function StayInOnLoadCreate() As Boolean
            Try
                SetMeTextOfWindowAdCreate()
                CreateUser()
                CreateComputer()
                CreateDl()
                FindPrimaryGroupSPN()
                StayInOnLoadCreate = True
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Function
        Private Sub SetMeTextOfWindowAdCreate()
            ' Exactly one branch builds the grids, chosen by the create type. Each branch passes
            ' its own category from StringTableTwo both as the grid's category and as the key for
            ' its writable and read attribute lists. If no branch matches, the grids are not
            ' created here and the later steps in StayInOnLoadCreate would work on whatever grids
            ' Fs already holds.
            If Fs.FormType.TypeIsPropertiesAdAndCreateOU Then

                Fs.Text = InterfaceStrings2.strFrInterfaceCreateanewOrganizationalUnitin(Fs.InheritedItem.Text)


                Fs.myDataGridView1 = New myDataGridView(StringTableTwo.Message06, ArrAdAttsWrite(StringTableTwo.Message06), Fs.FormType)
                Fs.myDataGridView2 = New myDataGridView(StringTableTwo.Message06, ArrAdAttsRead(StringTableTwo.Message06), Fs.FormType)

            ElseIf Fs.FormType.TypeIsPropertiesAdAndCreateDynamicDisList Then

                Fs.Text = InterfaceStrings2.strFrInterfaceCreateanewDynamicDistributionListin(Fs.InheritedItem.Text)


                Fs.myDataGridView1 = New myDataGridView(StringTableTwo.Message08, ArrAdAttsWrite(StringTableTwo.Message08), Fs.FormType)
                Fs.myDataGridView2 = New myDataGridView(StringTableTwo.Message08, ArrAdAttsRead(StringTableTwo.Message08), Fs.FormType)


            ElseIf Fs.FormType.TypeIsPropertiesAdAndCreateUser Then

                Fs.Text = InterfaceStrings2.strFrInterfaceCreateanewUserin(Fs.InheritedItem.Text)


                Fs.myDataGridView1 = New myDataGridView(StringTableTwo.Message02, ArrAdAttsWrite(StringTableTwo.Message02), Fs.FormType)
                Fs.myDataGridView2 = New myDataGridView(StringTableTwo.Message02, ArrAdAttsRead(StringTableTwo.Message02), Fs.FormType)

            ElseIf Fs.FormType.TypeIsPropertiesAdAndCreateComputer Then

                Fs.Text = InterfaceStrings2.strFrInterfaceCreateanewComputerin(Fs.InheritedItem.Text)


                Fs.myDataGridView1 = New myDataGridView(StringTableTwo.Message04, ArrAdAttsWrite(StringTableTwo.Message04), Fs.FormType)
                Fs.myDataGridView2 = New myDataGridView(StringTableTwo.Message04, ArrAdAttsRead(StringTableTwo.Message04), Fs.FormType)

            ElseIf Fs.FormType.TypeIsPropertiesAdAndCreateGroup Then

                Fs.Text = InterfaceStrings2.strFrInterfaceCreateanewGroupin(Fs.InheritedItem.Text)


                Fs.myDataGridView1 = New myDataGridView(StringTableTwo.Message03, ArrAdAttsWrite(StringTableTwo.Message03), Fs.FormType)
                Fs.myDataGridView2 = New myDataGridView(StringTableTwo.Message03, ArrAdAttsRead(StringTableTwo.Message03), Fs.FormType)

            ElseIf Fs.FormType.TypeIsPropertiesAdAndCreateContact Then

                Fs.Text = InterfaceStrings2.strFrInterfaceCreateanewContactin(Fs.InheritedItem.Text)


                Fs.myDataGridView1 = New myDataGridView(StringTableTwo.Message05, ArrAdAttsWrite(StringTableTwo.Message05), Fs.FormType)
                Fs.myDataGridView2 = New myDataGridView(StringTableTwo.Message05, ArrAdAttsRead(StringTableTwo.Message05), Fs.FormType)


            End If
        End Sub
        Private Sub CreateUser()
            If Not Fs.FormType.TypeIsPropertiesAdAndCreateUser Then Exit Sub
            'Direct root
            Fs.myDataGridView1.SetValue(LocalizedStrings.strFrUserLogonNameSuffix, Helpers.AppHelper.CurrentRoot.arrUPNSuffixes(0).ToString())
            'add to group Domain Users
            Fs.myDataGridView1.SetValue(LocalizedStrings.strFrAdMemberOf, Helpers.AppHelper.CurrentRoot.DomainUsers.DomainPlusName)
            ' The dial-in setting defaults to the remote-access-policy option for new users.
            Fs.myDataGridView1.SetValue(LocalizedStrings.strFrmsNPAllowDialin, LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy)

        End Sub
        Private Sub CreateComputer()
            If Not Fs.FormType.TypeIsPropertiesAdAndCreateComputer Then Exit Sub
            'Direct computers
            Fs.myDataGridView1.SetValue(LocalizedStrings.strFrAdMemberOf, Helpers.AppHelper.CurrentRoot.DomainComputers.DomainPlusName)

        End Sub
        Private Sub CreateDl()
            If Not Fs.FormType.TypeIsPropertiesAdAndCreateDynamicDisList Then Exit Sub
            ' Dynamic distribution lists are created without the email row.
            Fs.myDataGridView1.RemoveRow(LocalizedStrings.strFrEmail)
        End Sub
        ''' <summary>
        ''' Runs for every create type, so the new-object grid never shows a primary group row and
        ''' always has the manager-can-update checkbox disabled.
        ''' </summary>
        Private Sub FindPrimaryGroupSPN()
            Fs.myDataGridView1.RemoveRow(LocalizedStrings.strFrPrimaryGroup)
            Fs.myDataGridView1.DisableRowCheckbox(LocalizedStrings.strFrManagerCanUpdate)
        End Sub
        Private Sub CheckRestricted()
            ' Checked against the item's path. When restricted, myButton1 and myButton3 are
            ' disabled. A later OK then only closes the form, because IsCancel sees myButton3
            ' disabled.
            Dim allow As New AppIsRestricted(Fs.InheritedItem.AdsPath)
            If Not allow.GetIsRestricted Then Exit Sub
            Fs.myButton1.Enabled = False
            Fs.myButton3.Enabled = False
            IsRestricted = True
        End Sub
#End Region
#Region "Sub DoPropertiesOk"
        ''' <summary>
        ''' OK saves and closes. IsCancel closes without saving when myButton3 is disabled. In
        ''' create mode a failed creation stops before any attribute change, and the form stays
        ''' open. Finish.DoFinish runs in every case, including an error.
        ''' </summary>
        Public Sub DoPropertiesOk()
            Try
                If IsCancel() Then Exit Sub
                If DoExpertFromGrid() Then Exit Sub
                ChangeProperties()
                DirectoryCreateHome()
                DirectoryCreateProfile()
                Fs.Close()
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            Finally
                Dim finis As New Finish
                finis.DoFinish()
            End Try
        End Sub
        ''' <summary>
        ''' Apply skips the IsCancel check. After saving it keeps the window open, turning a create
        ''' form into a properties form. RefreshReadOnlyToWrite must run before SetApplyButtons,
        ''' because it tests Fs.FormType.IsAdCreate and SetApplyButtons replaces Fs.FormType.
        ''' </summary>
        Public Sub DoPropertiesApply()
            Try
                If DoExpertFromGrid() Then Exit Sub
                ChangeProperties()
                DirectoryCreateHome()
                DirectoryCreateProfile()
                RefreshReadOnlyToWrite()
                SetApplyButtons()
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            Finally
                Dim finis As New Finish
                finis.DoFinish()
            End Try
        End Sub
        Private Sub ChangeProperties()
            Dim change As New ADChange(Fs.myDataGridView1, True, False)
            change.ChangeGrid(Fs.myDataGridView1)
        End Sub
        Private Sub DirectoryCreateHome()
            If Not Fs.InheritedItem.IsUser Then Exit Sub
            Dim create As New DirectoryCreate(Fs.InheritedItem)
            create.CreateDir(Fs.HomeDirData)
            ' The pending home-directory data is cleared once used, so a second Apply does not try
            ' to create the same folder again.
            Fs.HomeDirData = Nothing
        End Sub
        Private Sub DirectoryCreateProfile()
            If Not Fs.InheritedItem.IsUser Then Exit Sub
            Dim create As New DirectoryCreate(Fs.InheritedItem)
            create.CreateDir(Fs.ProfileDirData)
            Fs.ProfileDirData = Nothing
        End Sub
        Private Sub RefreshReadOnlyToWrite()
            If Not Fs.FormType.IsAdCreate Then Exit Sub
            ' After creation, grid1 is refilled from the path and category of the object that was
            ' just created. The password rows are then dropped so they are not offered on the
            ' existing object.
            Dim grid1 As New ADDataGrid(Fs.myDataGridView1.AdsPath, Fs.myDataGridView1)
            grid1.FillGridView(ArrAdAttsWrite(Fs.myDataGridView1.ObjCategory))
            Fs.myDataGridView1.RemoveRow(LocalizedStrings.strFrPassword)
            Fs.myDataGridView1.RemoveRow(LocalizedStrings.strFrReEnterPassword)
        End Sub
        Private Sub SetApplyButtons()
            ' Switches the form to the type built from PrimaryStrings.Text082 and retitles it with
            ' the new object's name taken from grid1.
            Fs.FormType = New BuildType(PrimaryStrings.Text082)
            Fs.Text = InterfaceStrings2.strFrInterfacePropertiesof(Fs.myDataGridView1.Text)

            Fs.myLabel2.Visible = True
            Dim grid2 As New ADDataGrid(Fs.myDataGridView1.AdsPath, Fs.myDataGridView2)
            grid2.FillGridView(ArrAdAttsRead(Fs.myDataGridView1.ObjCategory))
            Fs.myDataGridView2.Visible = True
            Fs.myButton3.Enabled = False
            Fs.SetButtonDraw()
            Fs.SetExchange()
            Fs.SetSecurity()
            ' Cache3 is reset to hold only this form's item before the menu refresh. LoadCurUser
            ' then starts the user lookup if the item is a computer.
            ListCaches.Cache3.Clear()
            ListCaches.Cache3.Add(Fs.InheritedItem)
            Fs.myMenStrip.MeRefresh()
            LoadCurUser()
        End Sub
        Private Function IsCancel() As Boolean
            ' With myButton3 enabled, the function returns the default False and the save goes
            ' ahead. With it disabled, the form is closed and True stops DoPropertiesOk.
            If Fs.myButton3.Enabled Then
            Else
                Fs.Close()
                Return True
            End If
        End Function
#End Region
#Region "Stayin props no errr"
        Private Function CanContinueLoad() As Boolean
            ' The empty branches fall through to the default False. True is returned only when the
            ' item is neither marked do-not-open nor a disabled print queue and its category is in
            ' ArrShowProps.
            If Fs.InheritedItem.IsDoNotOpen Then
            ElseIf Fs.InheritedItem.IsDisabledPrintQueue Then
            ElseIf ArrShowProps.Contains(Fs.InheritedItem.ObjCategory) Then
                Return True
            End If
        End Function
        Private Function DoExpertFromXml() As Boolean
            ' Applies only when the asking form is loading file-system or Active Directory ACLs
            ' and the item came from XML. The object is looked up by its objectSid in the domain
            ' derived from its path. If it is not found, a message is shown and True aborts the
            ' properties load.
            If Fs.AskingForm.FormType.TypeIsLoadGetFsAclsAndLoadAclFileSystem Or Fs.AskingForm.FormType.TypeIsLoadGetAdAclsAndLoadAclactivedirectory Then
                If Not Fs.InheritedItem.IsLoadedFromXml Then Exit Function
                Dim strPath As String = New ADDomain().GetDomainFromPath(Fs.InheritedItem.AdsPath).LdapDom
                Dim strSid As String = Fs.InheritedItem.SID
                Dim adf As New ADFind(strPath, String.Empty, LocalizedStrings.strFrObjectSID, strSid)
                If Not adf.FindOneCheckExists Then
                    Dim _myask As New MessageAsker(Fs)
                    _myask.AskMessageBox(InterfaceStrings.strFrInterfaceTheObjectdoesnolongerexist, InterfaceStrings2.strFrInterfaceInformation)
                    Return True
                End If
            End If
        End Function
        Private Function DoExpertFromGrid() As Boolean
            ' Outside create mode this returns False and saving continues. In create mode it
            ' builds the object from grid1 under the item's path, and returns True when
            ' CreateFromGrid fails so that the caller skips the remaining save steps.
            If Not Fs.FormType.IsAdCreate Then Exit Function
            Dim CreateUser As New ADCreate(Fs.myDataGridView1, Fs.InheritedItem.AdsPath)
            If Not CreateUser.CreateFromGrid() Then Return True
        End Function
        Private Function ThreadDispose() As Boolean
            If Fs Is Nothing Then
            ElseIf Fs.IsDisposed Then
            ElseIf Fs.IsInterrupted Then
            Else : Return True
            End If
        End Function
#End Region

    End Class
End Namespace

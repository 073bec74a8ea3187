Namespace AducPlus
''' <summary>
''' Lists the shares of a folder. The folder is either the inherited folder item or a user's home or
''' profile path from the directory entry, and the dialog allows share permissions and deletion.
''' </summary>
Public Class FormShareFolder

    Private Form As FormSecond

    Sub New(ByVal sForm As FormSecond)

        Form = sForm

    End Sub

    ''' <summary>
    ''' Once a load guard closes the form this stays True, so later LoadToForm or RefreshMe calls do
    ''' nothing.
    ''' </summary>
    Private cancel As Boolean

    Sub LoadToForm()

        Try

            ' Guard order matters. Later guards read ComputerItem and UNCProps, which the earlier
            ' guards confirm exist. For the plain folder type every guard after the first returns
            ' False.
            If CancelLoadOnWindowClose() Then
                Exit Sub
            ElseIf CancelLoadOnNoComputerItem() Then
                Exit Sub
            ElseIf CancelLoadOnMultipleWmiConnect() Then
                Exit Sub
            ElseIf CancelLoadOnNoShare() Then
                Exit Sub
            ElseIf CancelLoadOnNoFolder() Then
                Exit Sub
            End If

            ' Runs on each load, so RefreshMe adds another subscription. The handler only sets
            ' Enabled, so repeated calls give the same result.
            AddChangeIndexEvent()
            ShowThisFolder()
            SetShareToComboBox()
            DisableControlsOnNoShares()
            ShowUserDirAttributes()
            Form.Show()

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        End Try

    End Sub

    Private Sub AddChangeIndexEvent()

        AddHandler Form.myComboBox1.SelectedIndexChanged, AddressOf CheckSelectedIndexChanged

    End Sub

    Private Sub ShowThisFolder()

        If FolderItem Is Nothing Then
            Exit Sub
        End If

        If Form.FormType.TypeIsFileSystemAndSharingShareDir Then
            Form.Text = Localization.InterfaceStrings2.strFrInterfaceShare(FolderItem.FolderData.LocalPath)
        Else
            ' UNCProps is Nothing for any type other than home or profile.
            If UNCProps Is Nothing Then
                Exit Sub
            Else
                Form.Text = Localization.InterfaceStrings2.strFrInterfaceShare(UNCProps.RetLocalPath())
            End If
        End If

    End Sub

    Private Sub SetShareToComboBox()

        ' A fresh BindingContext gives this combo box its own position in the share list, not one
        ' shared with other controls bound to the same list.
        Form.myComboBox1.BindingContext = New BindingContext()
        Form.myComboBox1.DataSource = Shares
        Form.myComboBox1.DisplayMember = myVariablesGlobalVarNames.strDisplayShareName

    End Sub

    Private Sub DisableControlsOnNoShares()

        ' Runs after binding and decides the controls from the share count and the selected share. Administrative
        ' shares are rejected again when the home permission or delete buttons are used.
        If Shares.Count = 0 Then
            Form.myComboBox1.Enabled = False
            Form.myButton2.Enabled = False
            Form.myButton3.Enabled = False
        Else
            Form.myComboBox1.Enabled = True
            Form.myButton2.Enabled = True
            Form.myButton3.Enabled = True
            CheckSelectedIndexChanged(Form.myComboBox1, EventArgs.Empty)
        End If

    End Sub

    Private Sub ShowUserDirAttributes()

        If Not Form.FormType.IsShareHomeOrProf Then
            Exit Sub
        End If

        ShowUserDirHome()
        ShowUserDirProf()

    End Sub

    Private Sub ShowUserDirHome()

        If Not Form.FormType.TypeIsFileSystemAndSharingShareDirHome Then
            Exit Sub
        End If

        Dim grid As New ADDataGrid(Form.InheritedItem, Form.myDataGridView1)
        grid.FillGridView(Arrs.ArrAdAttsHome())

        ' Overwrites the first cell of the first row. If FillGridView produced no rows this
        ' throws, and LoadToForm catches it.
        Form.myDataGridView1.Rows(0).Cells(0) = New myDataGridViewTextBoxCell(Localization.LocalizedStrings.strFrHomeDirectory)

    End Sub

    Private Sub ShowUserDirProf()

        If Not Form.FormType.TypeIsFileSystemAndSharingShareDirProfile Then
            Exit Sub
        End If

        Dim grid As New ADDataGrid(Form.InheritedItem, Form.myDataGridView1)
        grid.FillGridView(Arrs.ArrAdAttsProfile())

        Form.myDataGridView1.Rows(0).Cells(0) = New myDataGridViewTextBoxCell(Localization.LocalizedStrings.strFrProfilepath)

    End Sub

    Private Sub CheckSelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' SelectedItem is Nothing when the list is empty or the binding is reset.
        If CType(sender, myComboBox).SelectedItem Is Nothing Then
            Exit Sub
        End If

        If CType(CType(sender, myComboBox).SelectedItem, AddShareProps).IsNormalShare Then
            Form.myButton2.Enabled = True
            Form.myButton3.Enabled = True
        Else
            Form.myButton2.Enabled = False
            Form.myButton3.Enabled = False
        End If

    End Sub

    Sub DoButtons(ByVal sButton As myButton)

        ' Dispatch uses the button Name, so localized captions do not affect it.
        Select Case sButton.Name

            Case myButtonNames.ButtonPermissionsHome

                DoPermissionButtonHome()

            Case myButtonNames.ButtonPermissionsProfile

                DoPermissionButtonProf()

            Case myButtonNames.ButtonPermissionsShare

                DoPermissionButtonShare()

            Case myButtonNames.ButtonDeleteShare

                DoDeleteButton()

            Case myButtonNames.ButtonShareSubfolders

                DoShareSubfoldersButton()

        End Select

    End Sub

    Private Sub DoPermissionButtonHome()

        If CancelDoPermissionOnAdminShare() Then
            Exit Sub
        End If

        Dim a As New FormSecond(Form)
        a.BuildForm(myPermConType.PermissionsHome)

    End Sub

    Private Sub DoPermissionButtonProf()

        Dim a As New FormSecond(Form)
        a.BuildForm(myPermConType.PermissionsProfile)

    End Sub

    Private Sub DoPermissionButtonShare()

        Dim a As New FormSecond(Form)
        a.BuildForm(myPermConType.PermissionsShare)

    End Sub

    Private Sub DoShareSubfoldersButton()

        Dim a As New FormSecond(Form)
        a.BuildForm(Localization.PrimaryStrings.Text348)

    End Sub

    Private Sub DoDeleteButton()

        ' Order: administrative share check, user confirmation, then the delete. Any refusal stops
        ' before the next step.
        Try

            If CancelDoPermissionOnAdminShare() Then
                Exit Sub
            ElseIf CancelDeleteOnNo() Then
                Exit Sub
            ElseIf CancelDeleteOnError() Then
                Exit Sub
            End If

        Catch ex As Exception

            Dim a As New ErrControl(ex)
            a.FormErCon()

        Finally

            ' Runs on every path, including a declined or failed delete.
            Dim b As New Finish()
            b.DoFinish()

        End Try

    End Sub

    Sub RefreshMe()

        ' ComputerItem and FolderItem stay cached, so the refresh lists shares again for the same
        ' computer and folder.
        m_Folder = Nothing
        m_UNCProps = Nothing
        m_arr = Nothing
        LoadToForm()

    End Sub

    '=========================================================================================================================================

    Private m_MyComputerItem As myListViewItem

    ReadOnly Property ComputerItem As myListViewItem

        Get

            If m_MyComputerItem Is Nothing Then
                If Form.FormType.TypeIsFileSystemAndSharingShareDir Then
                    m_MyComputerItem = Form.InheritedItem.Checker.lItem
                Else
                    ' May return Nothing. CancelLoadOnNoComputerItem then closes the form.
                    m_MyComputerItem = UNCProps.RetComputerItem()
                End If
            End If
            Return m_MyComputerItem

        End Get

    End Property

    Private m_MyFolderItem As myListViewItem

    ReadOnly Property FolderItem As myListViewItem

        Get

            If m_MyFolderItem Is Nothing Then
                If Form.FormType.TypeIsFileSystemAndSharingShareDir Then
                    m_MyFolderItem = Form.InheritedItem
                Else
                    m_MyFolderItem = Folder.Litem
                End If
            End If
            Return m_MyFolderItem

        End Get

    End Property

    Private m_arr As List(Of AddShareProps)

    ReadOnly Property Shares As List(Of AddShareProps)

        Get

            If m_arr Is Nothing Then
                ' Read once per load. RefreshMe clears it to query the server again.
                m_arr = Localization.Helpers.MustHaveHelper.ShareServers.GetShares(ComputerItem.Checker, FolderItem.FolderData.LocalPath)
            End If
            Return m_arr

        End Get

    End Property

    '=========================================================================================================================================

    Private m_UNCProps As GetUNCprops

    Private ReadOnly Property UNCProps As GetUNCprops

        Get

            If m_UNCProps Is Nothing Then
                If Form.FormType.TypeIsFileSystemAndSharingShareDirHome Then
                    m_UNCProps = New ADEntry(Form.InheritedItem).HomeProps
                ElseIf Form.FormType.TypeIsFileSystemAndSharingShareDirProfile Then
                    m_UNCProps = New ADEntry(Form.InheritedItem).ProfileProps
                End If
            End If
            Return m_UNCProps

        End Get

    End Property

    '========================================================================================================================================

    Private m_Folder As SubFolder

    Private ReadOnly Property Folder As SubFolder

        Get

            If m_Folder Is Nothing Then
                ' Requires UNCProps, which exists only for the home and profile types.
                m_Folder = New SubFolder(UNCProps.Checker, UNCProps.RetDirInfo(), UNCProps.RetLocalPath())
            End If

            Return m_Folder

        End Get

    End Property

    '=================================================================================================================================================

    Private Function CancelLoadOnWindowClose() As Boolean

        If Not cancel Then
            Return False
        End If

        Return True

    End Function

    Private Function CancelLoadOnNoComputerItem() As Boolean

        If Form.FormType.TypeIsFileSystemAndSharingShareDir Then
            Return False
        End If

        If ComputerItem IsNot Nothing Then
            Return False
        End If

        cancel = True
        ' The form is closed before the message is shown, and cancel blocks any later load.
        Form.Close()
        Dim msg As New MessageAsker(Nothing)
        msg.AskMessageBox(Localization.InterfaceStrings.strFrInterfacedoesnotexist(UNCProps.RetServer()), myMessageTitles.strAttention)
        Return True

    End Function

    Private Function CancelLoadOnMultipleWmiConnect() As Boolean

        If Form.FormType.TypeIsFileSystemAndSharingShareDir Then
            Return False
        End If

        ' ComputerItem is not Nothing here because the previous guard already returned True in
        ' that case.
        If Not ComputerItem.Checker.IsWmiConnected Then
            cancel = True
            Form.Close()
            Dim msg As New MessageAsker(Nothing)
            msg.AskMessageBox(ComputerItem.Checker.Message, myMessageTitles.strAttention)
            Return True
        End If

        Return False

    End Function

    Private Function CancelLoadOnNoShare() As Boolean

        If Form.FormType.TypeIsFileSystemAndSharingShareDir Then
            Return False
        End If

        If UNCProps.RootShare IsNot Nothing Then
            Return False
        End If

        cancel = True
        Form.Close()
        Dim msg As New MessageAsker(Nothing)
        msg.AskMessageBox(Localization.InterfaceStrings.strFrInterfacesharedoesnotexist(UNCProps.RootShareName), myMessageTitles.strAttention)
        Return True

    End Function

    Private Function CancelLoadOnNoFolder() As Boolean

        If Form.FormType.TypeIsFileSystemAndSharingShareDir Then
            Return False
        End If

        ' Checks the UNC path built from the server and local path, so a missing folder stops the
        ' load before shares are queried.
        If Localization.Helpers.FilesHelper.DirExists(DirInfo.GetUncPath(UNCProps.RetServer(), UNCProps.RetLocalPath())) Then
            Return False
        End If

        cancel = True
        Form.Close()
        Dim msg As New MessageAsker(Nothing)
        msg.AskMessageBox(Localization.InterfaceStrings.strFrInterfacefolderdoesnotexist(UNCProps.RetLocalPath()), myMessageTitles.strAttention)
        Return True

    End Function

    Private Function CancelDoPermissionOnAdminShare() As Boolean

        If CType(Form.myComboBox1.SelectedItem, AddShareProps).IsNormalShare Then
            Return False
        End If

        Dim Msg As New MessageAsker(Nothing)
        Msg.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceAdministrativeShare(CType(Form.myComboBox1.SelectedItem, AddShareProps).ShareName), Localization.InterfaceStrings2.strFrInterfaceInformation)
        Return True

    End Function

    Private Function CancelDeleteOnNo() As Boolean

        Dim Msg As New MessageAsker(Nothing)
        ' A True answer means the user confirmed the delete.
        If Msg.AskShareDelete() Then
            Return False
        End If

        Return True

    End Function

    Private Function CancelDeleteOnError() As Boolean

        Dim Del As New ApiShare(ComputerItem, CType(Form.myComboBox1.SelectedItem, AddShareProps), True)
        ' A failed delete is treated like a cancel, and this method shows no message of its own.
        If Del.DeleteShare() Then
            Return False
        End If

        Return True

    End Function

End Class
End Namespace

' Shows modal FormSecond dialogs for confirmations, warnings, selection lists and plain messages.
' Each one is laid out by BuildForm with a PrimaryStrings key and then filled with localized text.
' Each Ask method maps the returned DialogResult to a Boolean, string or list item, or to a side
' effect such as setting a RollbackFlags value or calling the owner's FormAdSecurity. The Form
' property supplies the owner for every dialog. Exceptions are reported through
' ErrControl.FormErCon instead of propagating, so a failing Function ends with its type's default.
' NoSelect works from a dialog's FormClosing event and keeps an OK close from going through
' without a selection.
Imports Localization

Namespace AducPlus
Public Class MessageAsker
    ''' <summary>
    ''' Backing field for Form; stays Nothing until the constructor or the getter's fallback assigns
    ''' it.
    ''' </summary>
    Private myAskingForm As FormSecond

    Private Property Form As FormSecond
        Get
            ' When the constructor received Nothing, the getter falls back to the shared
            ' UiControls.SecondForm and caches it, so later dialogs reuse that owner.
            If myAskingForm Is Nothing Then
                myAskingForm = UiControls.SecondForm
            End If
            Return myAskingForm
        End Get
        Set(ByVal value As FormSecond)
            myAskingForm = value
        End Set
    End Property

    Public Sub New(ByVal sAskingForm As FormSecond)
        Form = sAskingForm
    End Sub

    Public Sub AskOutPutBox(ByVal strMessage As String)
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text277)
            ' Messages containing StringResources2.ErrorWord get the error title and all others get
            ' the information title. OutputPrefix is stripped in both cases.
            If strMessage.Contains(StringResources2.ErrorWord) Then
                myDialog.Text = InterfaceStrings2.strFrInterfaceAnerrorhasoccurred
                myDialog.myTextbox1.Text = strMessage.Replace(StringResources2.OutputPrefix, String.Empty)
            Else
                myDialog.Text = InterfaceStrings2.strFrInterfaceInformation
                myDialog.myTextbox1.Text = strMessage.Replace(StringResources2.OutputPrefix, String.Empty)
            End If
            ' A zero-length selection at the end puts the caret after the last character, so the
            ' text does not open fully selected.
            myDialog.myTextbox1.Select(myDialog.myTextbox1.Text.Length, 0)
            Dim Result As DialogResult = myDialog.ShowDialog()
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub


    Public Sub AskMessageBox(ByVal strMessage As String, ByVal strFromText As String)
        Try
            ' Modal dialogs appear only on the thread named Labels.strMainThreadName; any other
            ' thread has the message written through WriteOutput and gets no window.
            If System.Threading.Thread.CurrentThread.Name <> Labels.strMainThreadName Then
                Dim myOutput As New WriteOutput
                myOutput.WriteToOutputBox(strMessage)
                Exit Sub
            End If
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text304)
            ' The caller's strFromText becomes the title; unlike AskOutPutBox, the title is not
            ' chosen from the message content.
            myDialog.Text = strFromText
            myDialog.myTextbox1.Text = strMessage.Replace(StringResources2.OutputPrefix, String.Empty)
            myDialog.myTextbox1.Select(myDialog.myTextbox1.Text.Length, 0)
            Dim Result As DialogResult = myDialog.ShowDialog()
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

#Region "Profile"
    ''' <summary>
    ''' Warns that the group attribute already holds profile data. Cancel returns True. OK, any
    ''' other result, or a caught exception end the Function without a Return, which in VB yields
    ''' False.
    ''' </summary>
    Public Function AskProfile(ByVal strTemp As String) As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text287)
            myDialog.Text = InterfaceStrings2.strFrInterfaceAttributeonGroupisalreadyfilled
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceTheattributeofthegroupyouaretryingtoconvert(LocalizedStrings.strFrProfileData, strTemp)
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                Return True
            ElseIf Result = Windows.Forms.DialogResult.OK Then

            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Returns True without showing anything when fewer than NumericLimits.BatchSmall rules are
    ''' being added. If that limit were 20, then 19 rules pass silently and 20 open the warning. In
    ''' the dialog only OK returns True; Cancel, other results and exceptions yield False.
    ''' </summary>
    Public Function AskAddRules(ByVal slItem As myListViewItem, ByVal sArrAddedItems As ArrayList) As Boolean
        Try
            If sArrAddedItems.Count < NumericLimits.BatchSmall Then
                Return True
            End If
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text274)
            ' Every element must be a myListViewItem; any other type throws InvalidCastException,
            ' which the Catch reports, and the result is False.
            For Each myItem As myListViewItem In sArrAddedItems
                myDialog.myListBox1.Items.Add(myItem.ActiveDirectoryRule.RightsDisplayName)
            Next
            myDialog.Text = InterfaceStrings2.strFrInterfaceWarningmorethanrules(NumericLimits.BatchSmall.ToString)
            ' The label names both the number of rules being added and slItem.Text as the object
            ' whose access control list changes.
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceThechangeyouareabouttomakewillresultinrulesbeingaddedtotheAccessControlListof(sArrAddedItems.Count.ToString, slItem.Text)
            myDialog.myLabel2.Text = InterfaceStrings2.strFrInterfaceBecausethesepermissionspropagatetochildobjectsmakingthischangewillrequiremorestorageandtimetoevaluate
            myDialog.myLabel3.Text = InterfaceStrings2.strFrInterfaceConsidereitherreplacingtheabovepermissionswithfewermoreinclusivepermissionsornotproceedingwiththischange
            myDialog.myLabel4.Text = InterfaceStrings2.strFrInterfaceDoyouwanttocontinuemakingthischange
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then

            ElseIf Result = Windows.Forms.DialogResult.OK Then
                Return True
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Lets the user pick a directory location in a tree that FormPickLdapPath loads. It returns
    ''' the chosen node's distinguishedName, read through an ADEntry built from the node's AdsPath.
    ''' Cancel, other results and exceptions return String.Empty, and Finally refreshes the owner
    ''' form in every case.
    ''' </summary>
    Public Function AskLocation(ByVal strAdNameToRestore As String) As String
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text237)
            myDialog.FormPickLdapPath = New FormPickLdapPath(myDialog)
            myDialog.FormPickLdapPath.LoadToForm()
            myDialog.Text = InterfaceStrings2.strFrInterfaceAternaterestorelocationfor(strAdNameToRestore)
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                Return String.Empty
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                ' If no node is selected, DirectCast yields Nothing and reading AdsPath throws;
                ' the Catch reports it and String.Empty is returned.
                Return New ADEntry(DirectCast(myDialog.myTreeView1.SelectedNode, myTreeNode).AdsPath.ToString).RetAttrToString(LocalizedStrings.strFrDistinguishedName)
            End If
            Return String.Empty
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
            Return String.Empty
        Finally
            Form.Refresh()
        End Try
    End Function


    ''' <summary>
    ''' When AppHelper.IsGetMail is set, the mail label and textbox are shown. Outside a demo
    ''' release with IsGetMail on, Cancel calls Post.PostCancel and OK posts the entered text before
    ''' returning False or True. Other results and exceptions yield False.
    ''' </summary>
    Public Function AskTerms() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text283)
            myDialog.Text = InterfaceStrings2.strFrInterfaceSpaceTermsofUse
            If Helpers.AppHelper.IsGetMail Then
                myDialog.myLabel1.Visible = True
                myDialog.myTextbox2.Visible = True
            End If
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                If Helpers.AppHelper.IsGetMail AndAlso ReleaseFlags.blnIsDemoRelease = False Then
                    Helpers.MustHaveHelper.Post.PostCancel()
                End If
                Return False
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                If Helpers.AppHelper.IsGetMail AndAlso ReleaseFlags.blnIsDemoRelease = False Then
                    Helpers.MustHaveHelper.Post.PostEmail(myDialog.myTextbox2.Text)
                End If
                Return True
            End If

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function

#Region "AD Security"
    ''' <summary>
    ''' Shows a Global Catalog logon-data warning. On both Cancel and OK the checkbox state is
    ''' copied into the shared RollbackFlags.blnReportLastLogons before returning False or True, so
    ''' the choice outlasts this dialog.
    ''' </summary>
    Public Function AskLastLogons() As Boolean
        Dim myForm As FormSecond = Nothing
        Try
            myForm = New FormSecond(Form)
            myForm.BuildForm(PrimaryStrings.Text293)
            myForm.Text = InterfaceStrings2.strFrInterfaceWARNING
            myForm.myLabel1.Text = InterfaceStrings2.strFrInterfaceLogondataisnotstoredintheGlobalCatalog
            Dim result As DialogResult = myForm.ShowDialog()
            If result = Windows.Forms.DialogResult.Cancel Then
                RollbackFlags.blnReportLastLogons = myForm.myCheckBox1.Checked
                Return False
            ElseIf result = Windows.Forms.DialogResult.OK Then
                RollbackFlags.blnReportLastLogons = myForm.myCheckBox1.Checked
                Return True
            End If

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Informational only: whichever button closes it, nothing is returned or changed.
    ''' </summary>
    Public Sub AskSubnet()
        Dim myDialog As FormSecond = Nothing
        Try
            myDialog = New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text294)
            myDialog.Text = InterfaceStrings2.strFrInterfaceInformation
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceSubnetNotation
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.OK Then

            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Yes returns True and No returns False; any other result or a caught exception also yields
    ''' False.
    ''' </summary>
    Public Function AskAudioTutorial() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text292)
            myDialog.Text = InterfaceStrings2.strFrInterfaceAudioTutorialunavailable
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceAnaudiotutorialforthisfunctionisnotyetavailableDoyouwishtoviewthetexttutorialinstead
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Yes Then
                Return True
            ElseIf Result = Windows.Forms.DialogResult.No Then
                Return False
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Confirms a drag-and-drop move in a tree view: Yes returns True, while No, other results and
    ''' exceptions give False.
    ''' </summary>
    Public Function AskDropNodeOnTreeview() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text290)
            myDialog.Text = InterfaceStrings2.strFrInterfaceSpaceMove
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttomovethisobject
            Dim myResult As DialogResult = myDialog.ShowDialog()
            If myResult = Windows.Forms.DialogResult.Yes Then
                Return True
            ElseIf myResult = Windows.Forms.DialogResult.No Then
                Return False
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Lists each candidate through ADListView.AddItem and returns the chosen one. Ignore returns a
    ''' new myListViewItem with empty text, Cancel returns Nothing, and OK returns the first
    ''' selected item. Other results and exceptions leave Nothing. Finally refreshes the owner even
    ''' after the early Returns.
    ''' </summary>
    Public Function AskLitem(ByVal sArrItems As ArrayList, ByVal strSearchQuery As String) As myListViewItem
        Dim myItem As myListViewItem = Nothing
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text254)
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceMultipleentriescontainingSearchQuerywerefoundSelecttheObjectyouwanttochangeorrestore(strSearchQuery)
            For Each anItem As myListViewItem In sArrItems
                Dim myLv As New ADListView(anItem, myDialog.myListView1)
                myLv.AddItem()
            Next
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Ignore Then
                Return New myListViewItem(String.Empty)
            ElseIf Result = Windows.Forms.DialogResult.Cancel Then
                Return Nothing
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                ' SelectedItems(0) throws when nothing is selected; the Catch reports it and
                ' Nothing is returned.
                myItem = DirectCast(myDialog.myListView1.SelectedItems(0), myListViewItem)
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        Finally
            Form.Refresh()
        End Try
        Return myItem
    End Function
    ''' <summary>
    ''' Cancel exits with False. Ignore sets the shared RollbackFlags.blnIgnoreToAll and also
    ''' returns False. OK resizes the event log on AppHelper.SettingEventComputer to the selected
    ''' list entry and returns True. Any other result reaches Return True without resizing.
    ''' </summary>
    Public Function AskLogIncrease() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text286)
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceTheeventlogfileisfullIfyouincreaseitssize
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                Exit Function
            ElseIf Result = Windows.Forms.DialogResult.Ignore Then
                RollbackFlags.blnIgnoreToAll = True
                Exit Function
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                ' A non-numeric selected entry makes CLng throw; the Catch reports it and the
                ' Function returns False.
                EventViewer.SetSize(Helpers.AppHelper.SettingEventComputer, CLng(myDialog.myListBox1.SelectedItem))
            End If
            Return True

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Three buttons map onto the owner's FormAdSecurity: Cancel resets its checkbox, Yes removes
    ''' inheritance and OK copies it. If the owner has no FormAdSecurity, the call throws and
    ''' ErrControl reports it.
    ''' </summary>
    Public Sub AskClearProhibit()
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text285)
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                Form.FormAdSecurity.DoResetCheckbox()
            ElseIf Result = Windows.Forms.DialogResult.Yes Then
                Form.FormAdSecurity.RemoveInheritance()
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                Form.FormAdSecurity.CopyInheritance()
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The checkbox state goes into RollbackFlags.blnCopyDataCanceled on Cancel and OK alike; only
    ''' OK returns True, and other results or exceptions give False.
    ''' </summary>
    Public Function AskCopyData() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text271)
            myDialog.Text = InterfaceStrings2.strFrInterfaceDatacopycanbetimeconsuming
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceWhencopyingdatafromoneremotecomputertoanotherremotecomputerthedatawillfirstbedownloadedtoyourcomputer
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                RollbackFlags.blnCopyDataCanceled = myDialog.myCheckBox1.Checked
                Return False
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                RollbackFlags.blnCopyDataCanceled = myDialog.myCheckBox1.Checked
                Return True
            End If

        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Yes returns True; No, other results and exceptions return False.
    ''' </summary>
    Public Function AskShareDelete() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text337)
            myDialog.Text = InterfaceStrings2.strFrInterfaceSpaceDeleteShare
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttodeletethisshare
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.No Then
                Return False
            ElseIf Result = Windows.Forms.DialogResult.Yes Then
                Return True
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' The remote registry prompt stores its checkbox in
    ''' RollbackFlags.blnReportPrinterIsAbsentCanceled on both Cancel and OK; only OK returns True.
    ''' </summary>
    Public Function AskReg() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text272)
            myDialog.Text = InterfaceStrings2.strFrInterfaceStartRemoteRegistryService
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceTheRemoteRegistryServiceisnotstartedsotheremoteregistrycannotberead
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                RollbackFlags.blnReportPrinterIsAbsentCanceled = myDialog.myCheckBox1.Checked
                Return False
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                RollbackFlags.blnReportPrinterIsAbsentCanceled = myDialog.myCheckBox1.Checked
                Return True
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Builds the prompt from strText followed by a localized question. When AppComputer.Litem
    ''' reports Vista or Windows 7, the whole text is passed into a driver reminder. On OK, a
    ''' further FormSecond owned by UiControls.SecondForm, not this asker's Form, is built with
    ''' layout Text234.
    ''' </summary>
    Public Sub AskPrinterInstall(ByVal strText As String)
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text273)
            myDialog.Text = InterfaceStrings2.strFrInterfaceInstallaprinterforUserNameFSAppAppUserUser
            myDialog.myLabel1.Text = strText & InterfaceStrings2.strFrInterfaceDoyouwishtoinstallaprinterfor
            If Helpers.AppHelper.AppComputer.Litem.IsWinVista Or Helpers.AppHelper.AppComputer.Litem.IsWin7 Then
                myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfacePleaserememberthatthedriversalsoneedtobeinstalled(myDialog.myLabel1.Text)
            End If
            Dim result As DialogResult = myDialog.ShowDialog()
            If result = Windows.Forms.DialogResult.OK Then
                Dim newForm As New FormSecond(UiControls.SecondForm)
                newForm.BuildForm(PrimaryStrings.Text234)
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Works like AskLitem without the Ignore case: Cancel sets the shared
    ''' RollbackFlags.blnIsCancelled and returns Nothing, and OK returns the first selected item.
    ''' </summary>
    Public Function AskMultipleFound(ByVal sArrItems As ArrayList, ByVal strSearchQuery As String) As myListViewItem
        Dim myItem As myListViewItem = Nothing
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text288)
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceMultipleentriescontainingSearchQuerywerefoundSelecttheObjectyouaresearchingfor(strSearchQuery)
            For Each anItem As myListViewItem In sArrItems
                Dim myLv As New ADListView(anItem, myDialog.myListView1)
                myLv.AddItem()
            Next
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                RollbackFlags.blnIsCancelled = True : Return Nothing
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                ' Throws when nothing is selected; the Catch reports it and Nothing is returned
                ' after Finally refreshes the owner.
                myItem = DirectCast(myDialog.myListView1.SelectedItems(0), myListViewItem)
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        Finally
            Form.Refresh()
        End Try
        Return myItem
    End Function
    ''' <summary>
    ''' Lists the items counted against licenses. Its wording depends on whether the license count
    ''' is at most the item count.
    ''' </summary>
    Public Sub AskFound(ByVal sArrItems As ArrayList)
        Dim myItem As myListViewItem = Nothing
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text289)
            ' Equality counts as too few: 10 licenses and 10 items show the shortage text.
            If Helpers.AppHelper.AppLicProps.IntNrOfLicenses <= sArrItems.Count Then
                myDialog.Text = InterfaceStrings2.strFrInterfaceTooFewstrFrOpps
                myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceThetotaleffectivenumberofmembersofallyourProfileGroupscombinedexceeds
            Else
                myDialog.Text = InterfaceStrings2.strFrInterfaceYouarenotmemberofaprofilegroup
                myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceThereareenoughlicensesavailableforyoutouse
            End If
            For Each anItem As myListViewItem In sArrItems
                Dim myLv As New ADListView(anItem, myDialog.myListView1)
                myLv.AddItem()
            Next
            Dim intLicAvailable As Integer = 0
            ' Remaining licenses are floored at zero. With 10 licenses and 4 items it shows 6;
            ' with 10 licenses and 12 items the difference is -2, so 0 is shown.
            If Helpers.AppHelper.AppLicProps.IntNrOfLicenses - sArrItems.Count >= 0 Then
                intLicAvailable = Helpers.AppHelper.AppLicProps.IntNrOfLicenses - sArrItems.Count
            End If
            myDialog.myToolStripStatusLabel1.Text = InterfaceStrings2.strFrInterfacetotallicensesremaininglicenses(sArrItems.Count.ToString, intLicAvailable.ToString)
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.OK Then
                myDialog.Close()
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' OK returns True; Cancel, other results and exceptions return False.
    ''' </summary>
    Public Function AskProhibitChange() As Boolean
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text275)
            myDialog.Text = InterfaceStrings2.strFrInterfaceDisableChangestoActiveDirectory
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceYouareamemberofthisprofileIfyoudisallowmembers
            Dim Result As DialogResult = myDialog.ShowDialog()
            If Result = Windows.Forms.DialogResult.Cancel Then
                Return False
            ElseIf Result = Windows.Forms.DialogResult.OK Then
                Return True
            End If
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Informational only: the dialog result is not examined.
    ''' </summary>
    Public Sub AskMessageTooLong()
        Try
            Dim myDialog As New FormSecond(Form)
            myDialog.BuildForm(PrimaryStrings.Text276)
            myDialog.Text = InterfaceStrings2.strFrInterfaceMessageIsTooLong
            myDialog.myLabel1.Text = InterfaceStrings2.strFrInterfaceMaximumMessageLengthIs
            Dim Result As DialogResult = myDialog.ShowDialog()
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Takes the event arguments of a closing FormSecond. When the close comes from OK, the
    ''' dialog's type needs a selection and none exists, it shows a notice and sets Cancel so the
    ''' dialog stays open. It returns early when no control is active, because both checks read
    ''' ActiveControl.Text.
    ''' </summary>
    Public Sub NoSelect(ByVal sForm As FormSecond, ByVal sE As System.Windows.Forms.FormClosingEventArgs)
        Try
            If sForm.ActiveControl Is Nothing Then Exit Sub
            Call checkListview(sForm, sE)
            Call checkTreeview(sForm, sE)
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Applies only to TypeIsNoShowAndListRollBack dialogs. OK is recognized by the active
    ''' control's Text matching the localized OK caption; a close any other way passes unchecked.
    ''' </summary>
    Private Sub checkListview(ByVal a As FormSecond, ByVal b As System.Windows.Forms.FormClosingEventArgs)
        If Not a.FormType.TypeIsNoShowAndListRollBack Then Exit Sub
        If Not a.ActiveControl.Text = InterfaceStrings2.strFrInterfaceOk Then Exit Sub
        If a.myListView1.SelectedItems.Count <> 0 Then Exit Sub
        ' The notice goes through a new MessageAsker with this asker's Form as owner. On the main
        ' thread it is modal, so it is dismissed before Cancel is set.
        Dim myAsk As New MessageAsker(Form)
        myAsk.AskMessageBox(InterfaceStrings2.strFrInterfaceYouhavenotselectedanobjecttorestore, InterfaceStrings2.strFrInterfaceInformation)
        b.Cancel = True
    End Sub
    ''' <summary>
    ''' Same pattern as checkListview, for TypeIsNoShowAndPickPath dialogs, where the missing
    ''' selection is a tree node.
    ''' </summary>
    Private Sub checkTreeview(ByVal a As FormSecond, ByVal b As System.Windows.Forms.FormClosingEventArgs)
        If Not a.FormType.TypeIsNoShowAndPickPath Then Exit Sub
        If Not a.ActiveControl.Text = InterfaceStrings2.strFrInterfaceOk Then Exit Sub
        If a.myTreeView1.SelectedNode IsNot Nothing Then Exit Sub
        Dim myAsk As New MessageAsker(Form)
        myAsk.AskMessageBox(InterfaceStrings2.strFrInterfaceYouhavenotselectedalocationtorestoreto, InterfaceStrings2.strFrInterfaceInformation)
        b.Cancel = True
    End Sub

End Class
End Namespace

Imports System.Globalization
Imports Localization

Namespace AducPlus

    ''' <summary>
    ''' Perform the checking and the adding/deleting/changing exchange data in objects.
    ''' First check the given options in exchangeform.
    ''' If selected something will be added or changed check if the new data can be written.
    ''' Later check if datachange can be written and then if no errors all changes together.
    ''' </summary>
    ''' <remarks></remarks>
    Partial Public Class FormExchange
        ''' <summary>
        ''' Info is a Structure, so every ByVal call to a shared helper works on a copy of it. The
        ''' ArrayLists inside are shared by reference, so prop values staged on a copy reach myInfo.
        ''' Fields set on a copy, such as IsCreated or FSactdirchange, do not. That is why
        ''' DoChangeExchangeCreateMailbox returns the Info and callers read IsCreated from the
        ''' returned value.
        ''' </summary>
        Structure Info
            Dim Form As FormSecond
            Dim lItem As myListViewItem
            Dim Exchange As AddExchange
            Dim AddDomain As AddDomain
            Dim AdsPath As String
            Dim nAlias As String
            Dim TargetAddress As String
            Dim legacyExchangeDN As String
            Dim homeMDB As String
            Dim BaseDN As String
            Dim LDAPFilter As String
            Dim ExchangeFilter As String
            Dim ExchQueryFilterMetadata As String

            ''' <summary>
            ''' The report helpers such as DoCreateExchangeException stay silent unless this is set.
            ''' </summary>
            Dim IsMessage As Boolean
            Dim IsToOutPutBox As Boolean
            Dim IsCreated As Boolean
            Dim IsMigrated As Boolean
            Dim IsRestricted As Boolean
            Dim arrPropDataWrite As ArrayList
            Dim arrPropDataRead As ArrayList
            Dim arrPropData As ArrayList
            Dim FSactdirchange As ADChange
            Dim FSactdirfind As ADFind
            ''' <summary>
            ''' set the basic info data
            ''' </summary>
            ''' <param name="sForm"></param>
            ''' <remarks></remarks>
            Public Sub New(ByVal sForm As FormSecond)
                ' This constructor binds the form, and every method that reads myInfo.Form relies
                ' on it.
                Form = sForm
                lItem = Form.InheritedItem
                AdsPath = lItem.AdsPath
                AddDomain = lItem.AddDomain
                ' The prop lists must exist before DoSetPropData fills them.
                DoSetPropArray()
                DoSetPropData()
            End Sub
            ''' <summary>
            ''' set the basic info data
            ''' </summary>
            ''' <param name="slItem"></param>
            ''' <remarks></remarks>
            Public Sub New(ByVal slItem As myListViewItem)
                ' Form stays Nothing with this constructor. Only paths that never read Form fit
                ' it, such as CreateExchangeFromLitem.
                lItem = slItem
                AdsPath = slItem.AdsPath
                AddDomain = slItem.AddDomain
                DoSetPropArray()
                DoSetPropData()
            End Sub
            ''' <summary>
            ''' set props of the object
            ''' </summary>
            ''' <remarks></remarks>
            Private Sub DoSetPropArray()
                Try
                    arrPropDataWrite = New ArrayList
                    arrPropDataRead = New ArrayList
                    arrPropData = New ArrayList
                    Dim aProp As AddProp
                    ' Write props come before read props in arrPropData. Lookups stop at the first
                    ' match, so an identifier in both lists resolves to its write entry.
                    For Each aProp In Arrs.ArrExchangePropsWrite(lItem.ObjCategory)
                        arrPropDataWrite.Add(aProp)
                        arrPropData.Add(aProp)
                    Next
                    For Each aProp In Arrs.ArrExchangePropsRead(lItem.ObjCategory)
                        arrPropDataRead.Add(aProp)
                        arrPropData.Add(aProp)
                    Next
                Catch ex As Exception
                    Call New ErrControl(ex).FormErCon()
                End Try

            End Sub
            ''' <summary>
            ''' fill the props array with data of the object
            ''' </summary>
            ''' <remarks></remarks>
            Private Sub DoSetPropData()
                Try
                    Call New ADPropData(lItem.AdsPath, arrPropData).FillPropDataArray()
                    'If an oldvalue is string.empty set it as "false" for checkbox controls
                    Dim aProp As AddProp
                    For Each aProp In arrPropData
                        ' CBool on an empty string throws, and the form loads convert boolean
                        ' values with CBool. Empty booleans therefore get
                        ' ConfigTexts.ConfigTextSeven first.
                        If aProp.Type = TypeCode.Boolean Then
                            If aProp.OldValue = String.Empty Then
                                aProp.OldValue = ConfigTexts.ConfigTextSeven
                            End If
                        End If
                        ' NewValue starts equal to OldValue, so a prop counts as changed only
                        ' after something stages a different value.
                        aProp.NewValue = aProp.OldValue
                        If aProp.Identifier = LocalizedStrings.strFrLegacyExchangeDistinguishedname Then
                            ' Cached for GetAdministrativeOrganization and GetMailboxStore, which
                            ' match on these values.
                            legacyExchangeDN = aProp.OldValue
                        End If
                        If aProp.Identifier = LocalizedStrings.strFrMailboxLocation Then
                            homeMDB = aProp.OldValue
                        End If
                    Next
                Catch ex As Exception
                    Call New ErrControl(ex).FormErCon()
                End Try
            End Sub
        End Structure
        Public myInfo As Info
        Public Sub New(ByVal sForm As FormSecond, Optional ByVal sIsMessage As Boolean = False, Optional ByVal sIsToOutPutBox As Boolean = False)
            myInfo = New Info(sForm)
            myInfo.IsMessage = sIsMessage
            myInfo.IsToOutPutBox = sIsToOutPutBox
        End Sub
        Public Sub New(ByVal slItem As myListViewItem, Optional ByVal sIsMessage As Boolean = False, Optional ByVal sIsToOutPutBox As Boolean = False)
            myInfo = New Info(slItem)
            myInfo.IsMessage = sIsMessage
            myInfo.IsToOutPutBox = sIsToOutPutBox
        End Sub
        ''' <summary>
        ''' Load in the form
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub LoadToForm()
            Try
                ' Dochecks returns True when the domain lists no stores or no servers, and the
                ' form is then not shown.
                If Dochecks() Then Exit Sub
                ' Each loader returns at once for other object kinds.
                DoUser()
                DoContact()
                DoGroups()
                DoDynDistList()
                ' The grids are built after the loaders and show NewValue.
                DoPropGrid()
                DoRestrictionsRoot()
                myInfo.Form.Show()
                myInfo.Form.Widen()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' setting the user info in the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoUser()
            If Not myInfo.lItem.IsUser Then Exit Sub
            'General
            myInfo.Form.myTextbox2.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2)
            ' DoLoadToForm also binds each control to its prop, which DoRollBackChange needs to
            ' reset the control after a failed write.
            myInfo.Form.myTextbox4.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4)
            myInfo.Form.myCheckBox1.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1))
            DoLoadToFormProxyAddresses(myInfo, LocalizedStrings.strFrEmailAddresses, myInfo.Form.myListView1)
            'Exchange
            myInfo.Exchange = GetMailboxStore(myInfo)
            ' Without a store matching the cached homeMDB, the server fields keep their current
            ' text.
            If myInfo.Exchange Is Nothing Then Exit Sub
            myInfo.Form.myTextbox1.Text = myInfo.Exchange.MailboxStore
            myInfo.Form.myTextbox3.Text = myInfo.Exchange.AdministrativeGroup
            myInfo.Form.myTextbox5.Text = myInfo.Exchange.MailServer
        End Sub
        ''' <summary>
        ''' setting the contact info in the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoContact()
            If Not myInfo.lItem.IsContact Then Exit Sub
            'General
            myInfo.Form.myTextbox1.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrTargetAddress, myInfo.Form.myTextbox1)
            myInfo.Form.myTextbox2.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2)
            myInfo.Form.myTextbox4.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4)
            myInfo.Form.myCheckBox1.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1))
            myInfo.Form.myCheckBox2.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrMapiRecipient, myInfo.Form.myCheckBox2))
            DoLoadToFormProxyAddresses(myInfo, LocalizedStrings.strFrEmailAddresses, myInfo.Form.myListView1)
            'Exchange
            myInfo.Exchange = GetAdministrativeOrganization(myInfo)
            If myInfo.Exchange Is Nothing Then Exit Sub
            myInfo.Form.myTextbox5.Text = myInfo.Exchange.AdministrativeOrganization
            myInfo.Form.myTextbox3.Text = myInfo.Exchange.AdministrativeGroup
        End Sub
        ''' <summary>
        ''' setting the group info in the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoGroups()
            If Not myInfo.lItem.IsGroup Then Exit Sub
            'General
            myInfo.Form.myTextbox2.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2)
            myInfo.Form.myTextbox4.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4)
            myInfo.Form.myTextbox5.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrDisplayName, myInfo.Form.myTextbox5)
            myInfo.Form.myCheckBox1.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1))
            myInfo.Form.myCheckBox2.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrSendoutofofficemessagestoorginator, myInfo.Form.myCheckBox2))
            'Exchange
            myInfo.Exchange = GetAdministrativeOrganization(myInfo)
            ' The combo box must already hold AddExchange items. An MTA with no matching entry
            ' leaves the selection unchanged.
            Call DoMtaAndExp()
            DoLoadToFormProxyAddresses(myInfo, LocalizedStrings.strFrEmailAddresses, myInfo.Form.myListView1)
            Call DoRest()
        End Sub
        ''' <summary>
        ''' setting the dynamic dist list info in the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoDynDistList()
            If Not myInfo.lItem.IsDynamicDistributionList Then Exit Sub
            'General
            myInfo.Form.myTextbox2.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2)
            myInfo.Form.myTextbox4.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4)
            myInfo.Form.myTextbox5.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrDisplayName, myInfo.Form.myTextbox5)
            myInfo.Form.myTextbox6.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrmsExchDynamicDLBaseDN, myInfo.Form.myTextbox6)
            myInfo.Form.myTextBox7.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrmsExchDynamicDLFilter, myInfo.Form.myTextBox7)
            myInfo.Form.myTextBox8.Text = DoLoadToForm(myInfo, LocalizedStrings.strFrmsExchQueryFilter, myInfo.Form.myTextBox8)
            myInfo.Form.myCheckBox1.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1))
            myInfo.Form.myCheckBox2.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrSendoutofofficemessagestoorginator, myInfo.Form.myCheckBox2))
            'Exchange
            myInfo.Exchange = GetAdministrativeOrganization(myInfo)
            Call DoMtaAndExp()
            ' Must follow the textbox loads above, because it passes textboxes 6 to 8 to the
            ' dynamic list form. It also creates ADDynamicDisList, which OkRoot needs when saving
            ' a dynamic list.
            Call DoRecipientTypeDetail()
            DoLoadToFormProxyAddresses(myInfo, LocalizedStrings.strFrEmailAddresses, myInfo.Form.myListView1)
            Call DoRest()
        End Sub
        ''' <summary>
        ''' Set MTA and ExpansionServerName combobox in the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoMtaAndExp()
            Dim strMta As String = DoLoadToForm(myInfo, LocalizedStrings.strFrMessageTransferAgent, myInfo.Form.myComboBox1)
            ' The cast in For Each requires every combo item to be an AddExchange. The MTA
            ' comparison ignores case.
            For Each aExch As AddExchange In myInfo.Form.myComboBox1.Items
                If aExch.HomeMTA.ToLower(CultureInfo.CurrentCulture) = strMta.ToLower(CultureInfo.CurrentCulture) Then
                    myInfo.Form.myComboBox1.SelectedItem = aExch
                    Exit Sub
                End If
            Next
        End Sub
        ''' <summary>
        ''' Set recipient type detail combobox in the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoRecipientTypeDetail()
            ADDynamicDisList = New FormDynamicDisList(myInfo.Form, myInfo.Exchange, False)
            ADDynamicDisList.LoadToForm(myInfo.Form.myTextbox6.Text, _
                                        myInfo.Form.myTextBox7.Text, _
                                        myInfo.Form.myTextBox8.Text, _
                                        GetOldValue(myInfo, LocalizedStrings.strFrmsExchQueryFilterMetadata))
        End Sub
        Public ADDynamicDisList As FormDynamicDisList
        ''' <summary>
        ''' Set the admin org admin grp and the radio control in the form
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoRest()
            ' Without a matched organization the report radio buttons are not loaded either.
            If myInfo.Exchange Is Nothing Then Exit Sub
            myInfo.Form.myTextbox1.Text = myInfo.Exchange.AdministrativeOrganization
            myInfo.Form.myTextbox3.Text = myInfo.Exchange.AdministrativeGroup
            myInfo.Form.myRadioButton1.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrReporttoowner, myInfo.Form.myRadioButton1))
            myInfo.Form.myRadioButton2.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrReporttooriginator, myInfo.Form.myRadioButton2))
            ' Radio 3 stands for neither report option. With it checked, OkRoot stages False for
            ' both report props.
            If myInfo.Form.myRadioButton1.Checked Or myInfo.Form.myRadioButton2.Checked Then
            Else
                myInfo.Form.myRadioButton3.Checked = True
            End If
        End Sub
        ''' <summary>
        ''' make list for the propertys
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoPropGrid()
            ' Cleared first so that a reload does not add the rows twice.
            myInfo.Form.myDataGridView1.Rows.Clear()
            myInfo.Form.myDataGridView2.Rows.Clear()
            Dim aProp As AddProp

            For Each aProp In myInfo.arrPropDataWrite
                myInfo.Form.myDataGridView1.Rows.Add(New myDataGridViewRow(myInfo.Form.myDataGridView1, aProp.NewValue, aProp))
            Next
            For Each aProp In myInfo.arrPropDataRead
                myInfo.Form.myDataGridView2.Rows.Add(New myDataGridViewRow(myInfo.Form.myDataGridView2, aProp.NewValue, aProp))
            Next
        End Sub
        ''' <summary>
        ''' Show create form
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub LoadCreateForm()
            If Dochecks() Then Exit Sub
            ' The item name is proposed as alias, and CreateExchangeFromForm reads the alias from
            ' this textbox.
            myInfo.Form.myTextbox1.Text = myInfo.lItem.Text
            ' Only the write buttons are restricted on the create form. The delete buttons are
            ' handled only by DoRestrictionsRoot.
            DoRestrictionsRootLoad()
            myInfo.Form.Show()
            myInfo.Form.Widen()
        End Sub
        ''' <summary>
        ''' Setting some data from the root form in delrestform
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToDelRest(ByVal sForm As FormSecond)
            Try
                ' The sending size is loaded only for users, and OkDelRest stages it only for
                ' users.
                If myInfo.lItem.IsUser Then DoSendingLimit(myInfo, sForm)
                DoReceivingLimit(myInfo, sForm)
                'Message Size Restrictions
                sForm.myCheckBox1.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly, sForm.myCheckBox1))
                DoMessageDeliveryRestrictions(myInfo, sForm)
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' setting some data from the root form in DO tab
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToDelOpt(ByVal sForm As FormSecond)
            Try
                'Delivery Options
                DoSendOnBehalf(myInfo, sForm)
                'Forwarding
                DoFWAdress(myInfo, sForm)
                sForm.myCheckBox1.Checked = CBool(DoLoadToForm(myInfo, LocalizedStrings.strFrDeliverandRedirect, sForm.myCheckBox1))
                'Recipient limits
                DoRecipientLimit(myInfo, sForm)
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Setting some data from the rootform in the storage tab
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToStoLim(ByVal sForm As FormSecond)
            Try
                DoUseGlobalSettings(myInfo, sForm)
                DoIssueWarningAt(myInfo, sForm)
                DoProhibitSendAt(myInfo, sForm)
                DoProhibitSendReceiveAt(myInfo, sForm)
                DoDeletedItemRetention(myInfo, sForm)
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Setting data from the root form in the internet locator service tab
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToIlsSet(ByVal sForm As FormSecond)
            Try
                DoInternetLocatorService(myInfo, sForm)
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Setting data from the root form in the custom attributes form
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToCusAttr(ByVal sForm As FormSecond)
            Try
                For Each aRow As myDataGridViewRow In sForm.myDataGridView1.Rows
                    ' Shows NewValue, so values edited but not yet saved appear again.
                    aRow.Cells(1).Value = GetNewValue(myInfo, aRow.PropData.Identifier)
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Setting the data from the root form in the address form
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToEdit(ByVal sForm As FormSecond)
            Try
                For Each aLitem As myListViewItem In myInfo.Form.myListView1.SelectedItems
                    ' Subitem 2 holds the address without its type. Only the first selected entry
                    ' is used.
                    sForm.myTextbox1.Text = aLitem.SubItems(2).Text
                    Exit For
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Add a new e-mail address
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToNew(ByVal sForm As FormSecond)
            Try
                sForm.myOutputBox1.Items.Add(ExchangeConstants.idw)
                ' Selects the entry just added.
                sForm.myOutputBox1.SetSelected(sForm.myOutputBox1.Items.Count - 1, True)
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' setting the data from the root form in the new contact form
        ''' </summary>
        ''' <param name="sForm"></param>
        ''' <remarks></remarks>
        Public Sub LoadToModify(ByVal sForm As FormSecond)
            Try
                sForm.myTextbox1.Text = sForm.AskingForm.myTextbox1.Text.Replace(StringResources2.PrimarySmtpPrefix, String.Empty)
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' setting the propertys to dbnames
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetDBnames()
            ' The button text names the other naming option, so it flips with each call.
            myInfo.Form.myButton14.Text = InterfaceStrings2.strFrInterfaceShowpopularnames
            For Each aRow As myDataGridViewRow In myInfo.Form.myDataGridView1.Rows
                aRow.Cells(0).Value = aRow.PropData.PropName
            Next
            For Each aRow As myDataGridViewRow In myInfo.Form.myDataGridView2.Rows
                aRow.Cells(0).Value = aRow.PropData.PropName
            Next
        End Sub
        ''' <summary>
        ''' setting the propertys in nice names
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub SetPopnames()
            myInfo.Form.myButton14.Text = InterfaceStrings2.strFrInterfaceShowdatabasenames
            For Each aRow As myDataGridViewRow In myInfo.Form.myDataGridView1.Rows
                aRow.Cells(0).Value = aRow.PropData.Identifier
            Next
            For Each aRow As myDataGridViewRow In myInfo.Form.myDataGridView2.Rows
                aRow.Cells(0).Value = aRow.PropData.Identifier
            Next
        End Sub
        ''' <summary>
        ''' This will write the ADchanges if all is right if not give noting.
        ''' </summary>
        ''' <remarks>according to exchadding optionform</remarks>
        Public Sub Create()
            '1. create the exchange data from the form
            If CreateExchangeFromForm() Then
                'code done and close the form
                myInfo.Form.Close()
            End If
            '2. Finish the form
            Call New Finish().DoFinish()
        End Sub
        ''' <summary>
        ''' Do some restrictions for the write and delete access
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoRestrictionsRoot()
            Dim aRest As New AppIsRestricted(myInfo.Form.InheritedItem.AdsPath)
            ' When the object is restricted, the write buttons and the delete button for its kind
            ' are disabled and IsRestricted is set.
            If Not aRest.GetIsRestricted Then Exit Sub
            DisableButtons()
            DoDelete()
        End Sub
        ''' <summary>
        ''' Do some restrictions for the write acces
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoRestrictionsRootLoad()
            Dim aRest As New AppIsRestricted(myInfo.Form.InheritedItem.AdsPath)
            If Not aRest.GetIsRestricted Then Exit Sub
            DisableButtons()
        End Sub
        ''' <summary>
        ''' disable some buttons for the restrictions
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DisableButtons()
            myInfo.Form.myButton1.Enabled = False
            myInfo.Form.myButton3.Enabled = False
            myInfo.IsRestricted = True
        End Sub
        ''' <summary>
        ''' Do some restrictions for the delete acces
        ''' </summary>
        ''' <remarks></remarks>
        Private Sub DoDelete()
            ' Dynamic lists have no delete button handled here.
            If myInfo.lItem.IsContact Then
                myInfo.Form.myButton5.Enabled = False
            ElseIf myInfo.lItem.IsUser Or myInfo.lItem.IsGroup Then
                myInfo.Form.myButton15.Enabled = False
            End If
        End Sub
        ''' <summary>
        ''' add changes to an exisitng object
        ''' only change the propertys that are changed in rootform
        ''' </summary>
        ''' <remarks>according to exchchangeoptionsform</remarks>
        Public Sub OkRoot()
            Try
                ' True means a dynamic list still needs a recipient type. Nothing is staged or
                ' written, but Finish still runs.
                If CheckOkChangeRoot() Then Exit Sub

                'Set all the props of thing in general tab exchange tab
                If myInfo.lItem.IsUser Then
                    ' These mirror the loads in DoUser, DoGroups, DoDynDistList and DoContact. A
                    ' field loaded there but not staged here is never saved.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1.Checked.ToString)
                ElseIf myInfo.lItem.IsGroup Then   'group
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1.Checked.ToString)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrDisplayName, myInfo.Form.myTextbox5.Text)
                    ' HomeMTA and ExpansionServerName come from the same combo entry, so they
                    ' always change together.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrMessageTransferAgent, CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange).HomeMTA)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrExpansionservername, CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange).ExpansionServerName)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSendoutofofficemessagestoorginator, myInfo.Form.myCheckBox2.Checked.ToString)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrReporttoowner, myInfo.Form.myRadioButton1.Checked.ToString)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrReporttooriginator, myInfo.Form.myRadioButton2.Checked.ToString)
                ElseIf myInfo.lItem.IsDynamicDistributionList Then   'dynamic group
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1.Checked.ToString)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrDisplayName, myInfo.Form.myTextbox5.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrMessageTransferAgent, CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange).HomeMTA)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrExpansionservername, CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange).ExpansionServerName)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSendoutofofficemessagestoorginator, myInfo.Form.myCheckBox2.Checked.ToString)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrReporttoowner, myInfo.Form.myRadioButton1.Checked.ToString)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrReporttooriginator, myInfo.Form.myRadioButton2.Checked.ToString)
                    ' ADDynamicDisList exists only after DoRecipientTypeDetail has run, so
                    ' LoadToForm must have loaded this dynamic list first.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrmsExchDynamicDLFilter, Me.ADDynamicDisList.NewLdapQuery)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrmsExchQueryFilter, Me.ADDynamicDisList.NewExchangeQuery)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrmsExchQueryFilterMetadata, Me.ADDynamicDisList.NewExchangeQueryMetaData)
                ElseIf myInfo.lItem.IsContact Then   'contact
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAlias, myInfo.Form.myTextbox2.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSimpledisplayname, myInfo.Form.myTextbox4.Text)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrHideFromAddressLists, myInfo.Form.myCheckBox1.Checked.ToString)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrMapiRecipient, myInfo.Form.myCheckBox2.Checked.ToString)
                End If

                'set all the props in advanced tab in array
                Dim aProp, aProp2 As String
                ' Runs after the tab values are staged, so a changed grid cell overrides the tab
                ' value for the same identifier. Cells are compared with the read value, so an
                ' unchanged cell leaves values staged by the subforms in place.
                For Each aRow As myDataGridViewRow In myInfo.Form.myDataGridView1.Rows
                    aProp = CType(aRow.Cells(1).Value, String)
                    aProp2 = GetOldValue(myInfo, aRow.PropData.Identifier)
                    If aProp <> aProp2 Then
                        ' The e-mail goes through OkMail so that the proxy list and a matching
                        ' target address change with it.
                        If aRow.PropData.Identifier = LocalizedStrings.strFrEmail Then
                            'Check if emailaddress exists and quit if this is the case.
                            OkMail(aRow, aProp, aProp2)
                        ElseIf aRow.PropData.Identifier = LocalizedStrings.strFrSendingmessagesize _
                            Or aRow.PropData.Identifier = LocalizedStrings.strFrReceivingmessagesize _
                            Or aRow.PropData.Identifier = LocalizedStrings.strFrRecipientLimit _
                            Or aRow.PropData.Identifier = LocalizedStrings.strFrIssuewarningatKB _
                            Or aRow.PropData.Identifier = LocalizedStrings.strFrProhibitsendatKB _
                            Or aRow.PropData.Identifier = LocalizedStrings.strFrProhibitsendandreceiveatKB _
                            Or aRow.PropData.Identifier = LocalizedStrings.strFrKeepdeleteditemsfordays Then
                            'Check if the data is suitable for upload in exchange quota controls
                            If DoCheckRow(aRow, aRow.PropData.Identifier, myInfo.IsToOutPutBox) Then DoUpdateExchangeProp(myInfo, aRow.PropData.Identifier, aProp)
                        Else
                            DoUpdateExchangeProp(myInfo, aRow.PropData.Identifier, aProp)
                        End If
                    End If
                Next
                'Write the changes to AD and stop if nothing has been changed
                If Not DoADChangeExchangeProp(myInfo) Then Exit Sub
                ' Reached only when at least one write succeeded.
                myInfo.Form.Refresh()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            Finally
                ' Finish runs on every path, including the early exit and a failed write.
                Call New Finish().DoFinish()
            End Try
        End Sub
        ''' <summary>
        ''' Set all data in delrest form in array
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub OkDelRest(ByVal sForm As FormSecond)
            Try
                ' The sending size is staged only for users, matching LoadToDelRest.
                If myInfo.lItem.IsUser Then
                    'Message Size Restrictions
                    If sForm.myRadioButton2.Checked _
                        AndAlso Not DoCheckTextbox(myInfo, sForm.myTextbox1, LocalizedStrings.strFrSendingmessagesize, myInfo.IsToOutPutBox) Then Exit Sub
                    Dim aProp As String = sForm.myTextbox1.Text
                    ' A disabled textbox is saved as an empty value whatever text it still holds.
                    ' The load routines disable it when the value is empty, so an empty value
                    ' stays empty.
                    If Not sForm.myTextbox1.Enabled Then aProp = String.Empty
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSendingmessagesize, aProp)
                End If
                If sForm.myRadioButton4.Checked _
                    AndAlso Not DoCheckTextbox(myInfo, sForm.myTextbox2, LocalizedStrings.strFrReceivingmessagesize, myInfo.IsToOutPutBox) Then Exit Sub
                Dim aProp2 As String = sForm.myTextbox2.Text
                If Not sForm.myTextbox2.Enabled Then aProp2 = String.Empty
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrReceivingmessagesize, aProp2)
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAcceptmessagesfromauthenticatedusersonly, sForm.myCheckBox1.Checked.ToString)
                'Message Delivery Restrictions
                If sForm.myRadioButton5.Checked Then
                    ' Three radio buttons map onto two props. Radio 5 clears both, radio 6 fills
                    ' only-from, and radio 7 fills everyone-except. The other prop is always
                    ' cleared, so both are never set at once. With none checked, both keep their
                    ' staged values.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAcceptmessagesonlyfrom, String.Empty)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, String.Empty)
                ElseIf sForm.myRadioButton6.Checked Then
                    ' DoReadFormList also removes items that are not mail-enabled from the list
                    ' view itself.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAcceptmessagesonlyfrom, DoReadFormList(myInfo, sForm.myListView1))
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, String.Empty)
                ElseIf sForm.myRadioButton7.Checked Then
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAcceptmessagesonlyfrom, String.Empty)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, DoReadFormList(myInfo, sForm.myListView1))
                End If
                'close the sform
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Set all data in delop form in array
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub OkDelOpt(ByVal sForm As FormSecond)
            ' The recipient limit is checked before anything is staged. A rejected value leaves
            ' every prop of this subform unchanged and the form open.
            Try
                'Check the recipient limits
                If sForm.myRadioButton4.Checked _
                    AndAlso Not DoCheckTextbox(myInfo, sForm.myTextbox2, InterfaceStrings2.strFrInterfaceRecipientlimits, myInfo.IsToOutPutBox) _
                    Then Exit Sub

                'Set DeliveryOptions
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrSendonbehalf, DoReadFormList(myInfo, sForm.myListView1))

                'Set Forwarding address
                If sForm.myRadioButton1.Checked Then
                    ' Forwarding off clears the address and sets deliver-and-redirect to
                    ' ConfigTexts.ConfigTextSeven, the same text DoSetPropData uses for an empty
                    ' boolean.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrForwardingAddress, String.Empty)
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrDeliverandRedirect, ConfigTexts.ConfigTextSeven)
                ElseIf sForm.myRadioButton2.Checked Then
                    ' An empty address with forwarding on is saved the same way as forwarding off.
                    If sForm.myTextbox1.Text = String.Empty Then
                        DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrForwardingAddress, String.Empty)
                        DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrDeliverandRedirect, ConfigTexts.ConfigTextSeven)
                    Else
                        DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrForwardingAddress, sForm.myTextbox1.Text)
                        DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrDeliverandRedirect, sForm.myCheckBox1.Checked.ToString)
                    End If
                End If

                'Set Recipient Limits
                If sForm.myRadioButton3.Checked Then
                    ' No limit is saved as an empty value.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrRecipientLimit, String.Empty)
                ElseIf sForm.myRadioButton4.Checked Then
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrRecipientLimit, sForm.myTextbox2.Text)
                End If
                'close the form
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Set all data in rootform which has to do with storage limits in array
        ''' If no problem then close form
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub OkStoLim(ByVal sForm As FormSecond)
            ' All checks run before anything is staged, so a rejected value leaves every prop of
            ' this subform unchanged and the form open. A quota box is checked only when its own
            ' check box is on and check box 1 is off. The days box is checked only when check box
            ' 5 is off.
            Try
                'check for newvalues
                If sForm.myCheckBox2.Checked AndAlso Not sForm.myCheckBox1.Checked _
                    AndAlso Not DoCheckTextbox(myInfo, sForm.myTextbox1, LocalizedStrings.strFrIssuewarningatKB, myInfo.IsToOutPutBox) _
                    Then Exit Sub
                If sForm.myCheckBox3.Checked AndAlso Not sForm.myCheckBox1.Checked _
                    AndAlso Not DoCheckTextbox(myInfo, sForm.myTextbox2, LocalizedStrings.strFrProhibitsendatKB, myInfo.IsToOutPutBox) _
                    Then Exit Sub
                If sForm.myCheckBox4.Checked AndAlso Not sForm.myCheckBox1.Checked _
                    AndAlso Not DoCheckTextbox(myInfo, sForm.myTextbox3, LocalizedStrings.strFrProhibitsendandreceiveatKB, myInfo.IsToOutPutBox) _
                    Then Exit Sub
                If Not sForm.myCheckBox5.Checked _
                    AndAlso Not DoCheckTextbox(myInfo, sForm.myTextbox4, LocalizedStrings.strFrKeepdeleteditemsfordays, myInfo.IsToOutPutBox) _
                    Then Exit Sub

                'Set usemailstoredefaults
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrUsemailboxstoredefaults, sForm.myCheckBox1.Checked.ToString)

                'Set issuewarningat
                Dim aProp As String = sForm.myTextbox1.Text
                ' A quota whose check box is off is saved empty. Its text is still saved while
                ' check box 1 is on.
                If Not sForm.myCheckBox2.Checked Then aProp = String.Empty
                'Set ProhibitSendat
                Dim aProp2 As String = sForm.myTextbox2.Text
                If Not sForm.myCheckBox3.Checked Then aProp2 = String.Empty
                'Set ProhibitSendReceiveAt
                Dim aProp3 As String = sForm.myTextbox3.Text
                If Not sForm.myCheckBox4.Checked Then aProp3 = String.Empty
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrIssuewarningatKB, aProp)
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrProhibitsendatKB, aProp2)
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrProhibitsendandreceiveatKB, aProp3)
                'set Item rentention
                Dim aProp4 As String = String.Empty
                ' This mapping is read back by DoDeletedItemRetention. Neither box gives
                ' ExchangeConstants.idx, box 5 on with or without box 6 gives
                ' StringResources2.ZeroText, and only box 6 gives ExchangeConstants.idy. An empty
                ' stored value loads like ZeroText but is saved as ZeroText, never as empty.
                If Not sForm.myCheckBox5.Checked And Not sForm.myCheckBox6.Checked Then
                    aProp4 = ExchangeConstants.idx
                ElseIf sForm.myCheckBox5.Checked And sForm.myCheckBox6.Checked Then
                    aProp4 = StringResources2.ZeroText
                ElseIf sForm.myCheckBox5.Checked Then
                    aProp4 = StringResources2.ZeroText
                ElseIf sForm.myCheckBox6.Checked Then
                    aProp4 = ExchangeConstants.idy
                End If
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrDeleteditemretention, aProp4)
                'Set keepdeletedItems
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrKeepdeleteditemsfordays, sForm.myTextbox4.Text)
                'close the form
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' set all data in custom attribute form in array
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub OkCusAttr(ByVal sForm As FormSecond)
            ' Every row is staged. A row whose value equals its read value is skipped at write
            ' time.
            Try
                'Set software propeties
                For Each aRow As myDataGridViewRow In sForm.myDataGridView1.Rows
                    DoUpdateExchangeProp(myInfo, aRow.PropData.Identifier, CType(aRow.Cells(1).Value, String))
                Next
                'close the form
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Add a new ILS
        ''' </summary>
        ''' <remarks>Adding the field in arraylist</remarks>
        Public Sub OkIlsSet(ByVal sForm As FormSecond)
            Try
                ' Builds text1 + Separators.izc + text2. With only text1 the result is "srv" +
                ' izc, with only text2 it is izc + "usr", and with neither it is empty.
                ' DoInternetLocatorService splits on the same separator and expects it in any
                ' non-empty value.
                Dim aValue As String = String.Empty
                If sForm.myTextbox1.Text <> String.Empty Then
                    aValue = sForm.myTextbox1.Text & Separators.izc
                End If
                If sForm.myTextbox2.Text <> String.Empty Then
                    If aValue <> String.Empty Then
                        aValue = aValue & sForm.myTextbox2.Text
                    Else
                        aValue = Separators.izc & sForm.myTextbox2.Text
                    End If
                End If
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrExchangeInternetLocatorService, aValue)
                'close the form
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Adding a new e-mail address
        ''' </summary>
        ''' <remarks>according to exchaddaddressform</remarks>
        Public Sub OkCreateNew(ByVal sForm As FormSecond)
            Try
                ' An empty address leaves the subform open without changes.
                If sForm.myTextbox1.Text = String.Empty Then Exit Sub

                Dim strSplitProxy As String = String.Empty
                ' The new entry's type is StringResources2.SmtpTypeLower when the subform's output text
                ' starts with SmtpType, otherwise empty.
                If sForm.OutPutText.StartsWith(StringResources2.SmtpType) Then strSplitProxy = StringResources2.SmtpTypeLower
                Dim Domain As String = sForm.myTextbox1.Text
                ' The address is checked twice: against this object's list by type and address
                ' ignoring case, then domain-wide through Exits.ExitOnEmailExists. Either hit
                ' keeps the subform open.
                If CheckProxyExists(myInfo, strSplitProxy, Domain) Then Exit Sub
                If Exits.ExitOnEmailExists(Domain, myInfo.AddDomain, myInfo.IsToOutPutBox) Then Exit Sub
                Dim aListItem As New myListViewItem
                With aListItem
                    .ImageKey = String.Empty
                    Dim strSplitProxyData As New mySubItem(strSplitProxy)
                    ' Subitem 1 holds the type and subitem 2 the address, after the item's own
                    ' entry at index 0. Every proxy routine here reads this layout.
                    .SubItems.Add(strSplitProxyData)
                    Dim strDomain As New mySubItem(Domain)
                    .SubItems.Add(strDomain)
                End With
                myInfo.Form.myListView1.Items.Add(aListItem)
                ' The proxy string is rebuilt from the whole list, so NewValue differs from
                ' OldValue and the save writes the list.
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmailAddresses, DoReadProxyAddresses(myInfo))
                'close the form
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            Finally
                ' Refresh runs even when the add failed or exited early.
                myInfo.Form.myListView1.Refresh()
            End Try
        End Sub
        ''' <summary>
        ''' Modify the target address and setting in the new contact form
        ''' </summary>
        ''' <remarks></remarks>
        Public Sub OkCreateNewContact(ByVal sForm As FormSecond)
            Try
                If sForm.myTextbox1.Text = String.Empty Then Exit Sub
                Dim strOutPutText As String = String.Empty
                If sForm.OutPutText.ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.SmtpTypeLower) Then strOutPutText = StringResources2.SmtpType
                Dim Domain As String = sForm.myTextbox1.Text
                ' Example: output text starting with StringResources2.SmtpTypeLower and address "addr"
                ' gives SmtpType + Separators.izb + "addr", otherwise izb + "addr". The result
                ' goes to textbox 2, which CreateExchangeFromForm reads as the contact's target
                ' address.
                Dim myString As String = strOutPutText & Separators.izb & Domain
                myInfo.Form.myTextbox2.Text = myString
                'close the form
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Modify the proxy address to primary
        ''' </summary>
        ''' <remarks>according to exchaddaddressform</remarks>
        Public Sub OkSetPrim()
            Try
                'declare variables
                Dim SelectedItem As myListViewItem = Nothing
                'Find the selected item that will be the primary email
                For Each aLitem As myListViewItem In myInfo.Form.myListView1.SelectedItems
                    ' No Exit For here, so with several items selected the last one in
                    ' SelectedItems becomes primary.
                    SelectedItem = aLitem
                Next
                'Change original primary proxy address and save data
                Dim SelectedPrimaryEmail As String = String.Empty
                For Each aLitem As myListViewItem In myInfo.Form.myListView1.Items
                    If aLitem Is SelectedItem Then
                        SelectedPrimaryEmail = aLitem.SubItems(2).Text
                        ' The uppercase type marks the primary entry, which matches the bold rule
                        ' in DoLoadToFormProxyAddresses.
                        aLitem.SubItems(1).Text = aLitem.SubItems(1).Text.ToUpper(CultureInfo.CurrentCulture)
                        aLitem.Font = New System.Drawing.Font(FontNames.ListFont, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                        myInfo.Form.myButton12.Enabled = False
                        myInfo.Form.myButton13.Enabled = False
                    ElseIf aLitem.SubItems(1).Text = SelectedItem.SubItems(1).Text.ToUpper(CultureInfo.CurrentCulture) Then
                        aLitem.SubItems(1).Text = aLitem.SubItems(1).Text.ToLower(CultureInfo.CurrentCulture)
                        aLitem.Font = New System.Drawing.Font(FontNames.ListFont, 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                    End If
                Next
                ' The proxy string is rebuilt from the whole list after the case changes, so the
                ' save sees it as changed.
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmailAddresses, DoReadProxyAddresses(myInfo))
                ' The type decides which single-value prop follows. StringResources2.SmtpTypeLower
                ' updates the e-mail prop and SipType the X400 prop. Other types change only the
                ' proxy list.
                If SelectedItem.SubItems(1).Text.ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.SmtpTypeLower) Then
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmail, SelectedPrimaryEmail)
                ElseIf SelectedItem.SubItems(1).Text.ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.SipType) Then
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrPrimaryX400Address, SelectedPrimaryEmail)
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' remove the proxy address
        ''' </summary>
        ''' <remarks>according to exchaddaddressform</remarks>
        Public Sub OkSetRemove()
            Try
                ' Only the first selected entry is removed.
                For Each aLitem As myListViewItem In myInfo.Form.myListView1.SelectedItems
                    aLitem.Remove()
                    Exit For
                Next
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmailAddresses, DoReadProxyAddresses(myInfo))
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Modify the selected proxy address
        ''' </summary>
        ''' <remarks>according to exchaddaddressform</remarks>
        Public Sub OkEdit(ByVal sForm As FormSecond)
            Try
                'Check if the address already exists
                Dim Domain As String = sForm.myTextbox1.Text
                ' The domain-wide check runs before anything changes, so a taken address leaves
                ' both the list and the props untouched.
                If Exits.ExitOnEmailExists(Domain, myInfo.AddDomain, myInfo.IsToOutPutBox) Then Exit Sub
                'declare variables
                Dim strSplitProxy As String = String.Empty
                Dim strProxyOld As String = String.Empty
                Dim strProxyNew As String = String.Empty
                ' Only the first selected entry is edited. With nothing selected, the proxy list
                ' is restaged unchanged and the type stays empty.
                For Each aLitem As myListViewItem In myInfo.Form.myListView1.SelectedItems
                    'set the proxy address in the list to new one and save it
                    strSplitProxy = aLitem.SubItems(1).Text
                    ' The old and new full proxy values are kept to compare with a contact's
                    ' target address below.
                    strProxyOld = strSplitProxy & Separators.izb & aLitem.SubItems(2).Text
                    strProxyNew = strSplitProxy & Separators.izb & Domain
                    aLitem.SubItems(2).Text = Domain
                    Exit For
                Next
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmailAddresses, DoReadProxyAddresses(myInfo))
                ' StartsWith here is case-sensitive, unlike the lowercased checks in OkSetPrim.
                ' Only a type beginning exactly with StringResources2.SmtpType updates the e-mail
                ' prop, and only one beginning with EumType updates the X400 prop.
                If strSplitProxy.StartsWith(StringResources2.SmtpType) Then
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmail, Domain)
                ElseIf strSplitProxy.StartsWith(StringResources2.EumType) Then
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrPrimaryX400Address, Domain)
                End If
                If myInfo.lItem.IsContact Then
                    'Check on TargetAddress
                    If strProxyOld.ToLower(CultureInfo.CurrentCulture) = myInfo.Form.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture) Then
                        ' The target address is replaced only when it equals the proxy value just
                        ' edited, ignoring case. SmtpTypeLower in the new value is replaced by
                        ' SmtpType.
                        myInfo.Form.myTextbox1.Text = strProxyNew.Replace(StringResources2.SmtpTypeLower, StringResources2.SmtpType)
                        DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrTargetAddress, myInfo.Form.myTextbox1.Text)
                    End If
                End If
                'close the form
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            Finally
                myInfo.Form.myListView1.Refresh()
            End Try
        End Sub
        ''' <summary>
        ''' rename the external e-mail address
        ''' </summary>
        ''' <remarks>according to exchchangetargetform</remarks>
        Public Sub OkTargetAddress(ByVal sForm As FormSecond)
            Try
                'Get the current Emailaddress and targetaddress
                Dim strMailoldAD As String = GetNewValue(myInfo, LocalizedStrings.strFrEmail)
                Dim strTargetOldAD As String = GetNewValue(myInfo, LocalizedStrings.strFrTargetAddress)
                Dim strMailNew As String = sForm.myTextbox1.Text
                Dim strTargetNew As String = StringResources2.SmtpType & Separators.izb & strMailNew
                'Check old data in code
                Dim strMailOld As String = String.Empty
                Dim strTargetOld As String = String.Empty
                'Check on proxies to set proxies with new stuff
                For Each aLitem As myListViewItem In myInfo.Form.myListView1.Items
                    ' The proxy entry matching the current target, with StringResources2.PrimarySmtpPrefix
                    ' removed and case ignored, takes the new address. Only the first match
                    ' changes.
                    If aLitem.SubItems(2).Text.ToLower(CultureInfo.CurrentCulture) = myInfo.Form.myTextbox1.Text.Replace(StringResources2.PrimarySmtpPrefix, String.Empty).ToLower(CultureInfo.CurrentCulture) Then
                        strMailOld = aLitem.SubItems(1).Text & Separators.izb & aLitem.SubItems(2).Text
                        strTargetOld = aLitem.SubItems(1).Text & Separators.izb & strMailNew
                        aLitem.SubItems(2).Text = strMailNew
                        Exit For
                    End If
                Next
                'Check on TargetAddress
                myInfo.Form.myTextbox1.Text = strTargetNew
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmailAddresses, DoReadProxyAddresses(myInfo))
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrTargetAddress, strTargetNew)
                'if targetaddress is the same as mailaddress do the same for mailaddress.
                If strTargetOldAD.ToLower(CultureInfo.CurrentCulture) = (StringResources2.PrimarySmtpPrefix & strMailoldAD).ToLower(CultureInfo.CurrentCulture) Then
                    ' The e-mail prop follows only when the old target was PrimarySmtpPrefix plus the old
                    ' e-mail, that is, when both pointed to the same address.
                    DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmail, strMailNew)
                End If
                sForm.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' set the new mailaddress in form
        ''' </summary>
        ''' <param name="strNewEmail"></param>
        ''' <param name="strOldEmail"></param>
        ''' <remarks></remarks>
        Public Sub OkMail(ByVal sRow As myDataGridViewRow, ByVal strNewEmail As String, ByVal strOldEmail As String)
            Try
                ' The domain-wide check runs first. A taken address leaves the typed value in the
                ' cell but stages nothing.
                If Exits.ExitOnEmailExists(strNewEmail, myInfo.AddDomain, myInfo.IsToOutPutBox) Then Exit Sub
                ' An empty e-mail is not saved, and the cell returns to the read value.
                If strNewEmail = String.Empty Then
                    sRow.Cells(1).Value = strOldEmail
                    Exit Sub
                End If
                For Each aLitem As myListViewItem In myInfo.Form.myListView1.Items
                    ' The proxy entry holding the old address, compared ignoring case, takes the
                    ' new one. Only the first match changes.
                    If aLitem.SubItems(2).Text.ToLower(CultureInfo.CurrentCulture) = strOldEmail.ToLower(CultureInfo.CurrentCulture) Then
                        aLitem.SubItems(2).Text = strNewEmail
                        Exit For
                    End If
                Next
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmailAddresses, DoReadProxyAddresses(myInfo))
                DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrEmail, strNewEmail)
                'If this is a contact and the target address cotains old email adress this must be replaced
                If myInfo.lItem.ObjCategory = StringTableTwo.Message05 Then
                    Dim strTarget As String = myInfo.Form.myTextbox1.Text
                    If strTarget.Replace(StringResources2.PrimarySmtpPrefix, String.Empty).ToLower(CultureInfo.CurrentCulture) = strOldEmail.ToLower(CultureInfo.CurrentCulture) Then
                        DoUpdateExchangeProp(myInfo, LocalizedStrings.strFrTargetAddress, StringResources2.PrimarySmtpPrefix & strNewEmail)
                    End If
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Split the proxy addresses arraylist
        ''' </summary>
        ''' <param name="strValue"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function SplitProxyAddresses(ByVal strValue As String) As ArrayList
            ' Splits on Separators.iza. An entry starting with StringResources2.SecondaryX400Prefix may span
            ' several parts: it is joined with the following parts until one holds no
            ' Separators.iyx. The remaining parts become single entries, empty parts are dropped,
            ' and the whole list is reversed at the end.
            Dim arrProxies As New ArrayList
            Try
                'Get the emailaddresses together
                Dim arrEmails() As String = Split(strValue, Separators.iza)
                ' VB Split of an empty string yields one empty element, so empty input returns an
                ' empty list here.
                If arrEmails(0) = String.Empty Then Return arrProxies

                If arrEmails(0) <> String.Empty Then
                    For i As Integer = 0 To arrEmails.Length - 1
                        If arrEmails(i).ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.SecondaryX400Prefix) Then
                            Dim Newmail As String = arrEmails(i)
                            ' A run that reaches the last part without finding one lacking
                            ' Separators.iyx is not added. Its parts then stay as separate entries
                            ' below.
                            For x As Integer = i + 1 To arrEmails.Length - 1
                                Newmail = Newmail & Separators.iza & arrEmails(x)
                                If Not arrEmails(x).Contains(Separators.iyx) Then
                                    arrProxies.Add(Newmail)
                                    Exit For
                                End If
                            Next
                        End If
                    Next
                End If
                'Remove items form string
                Dim aNewMail As String
                For Each aNewMail In arrProxies
                    ' The two replacements cover a joined entry preceded by a separator and one at
                    ' the start of the string.
                    strValue = strValue.Replace(Separators.iza & aNewMail, String.Empty)
                    strValue = strValue.Replace(aNewMail & Separators.iza, String.Empty)
                Next
                Dim arrEmails2() As String = Split(strValue, Separators.iza)
                'Put proxyies in arraylist
                For i As Integer = 0 To arrEmails2.Length - 1
                    If arrEmails2(i) <> String.Empty Then
                        arrProxies.Add(arrEmails2(i))
                    End If
                Next
                ' Example: "a" + iza + "b" + iza + "c" with no SecondaryX400Prefix entry gives c, b, a.
                ' Joined entries were added first, so after the reverse they come last.
                arrProxies.Reverse()
                Return arrProxies
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
                Return arrProxies
            End Try
        End Function
        ''' <summary>
        ''' Do the addexchange
        ''' </summary>
        ''' <returns>true if created, false if not</returns>
        ''' <remarks>use exchange choice from form</remarks>
        Public Function CreateExchangeFromForm() As Boolean
            ' Returns False when a required field is empty or creation fails, which keeps the form
            ' open in Create. An object of none of the four kinds returns True.
            Try
                If myInfo.lItem.IsUser Then
                    Dim strAlias As String = myInfo.Form.myTextbox1.Text
                    Dim Exchange As AddExchange = CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange)
                    Dim Store As AddExchange = CType(myInfo.Form.myComboBox2.SelectedItem, AddExchange)
                    ' Only the store entry is passed on. The server entry from combo box 1 is
                    ' checked just for a non-empty name.
                    If strAlias = String.Empty _
                        Or Exchange.MailServer = String.Empty _
                        Or Store.MailboxStore = String.Empty _
                        Then Exit Function
                    If Not CreateMailbox(Store, strAlias) Then Exit Function
                ElseIf myInfo.lItem.IsGroup Then
                    Dim strAlias As String = myInfo.Form.myTextbox1.Text
                    Dim Exchange As AddExchange = CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange)
                    If strAlias = String.Empty _
                        Or Exchange.AdministrativeOrganization = String.Empty _
                        Then Exit Function
                    If Not CreateEmailAddress(Exchange, strAlias) Then Exit Function
                ElseIf myInfo.lItem.IsDynamicDistributionList Then
                    Dim strAlias As String = myInfo.Form.myTextbox1.Text
                    Dim Exchange As AddExchange = CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange)
                    If strAlias = String.Empty _
                        Or Exchange.AdministrativeOrganization = String.Empty _
                        Then Exit Function
                    If Not CreateEmailAddress(Exchange, strAlias) Then Exit Function
                ElseIf myInfo.lItem.IsContact Then
                    Dim strAlias As String = myInfo.Form.myTextbox1.Text
                    Dim strTargetAddress As String = myInfo.Form.myTextbox2.Text
                    Dim Exchange As AddExchange = CType(myInfo.Form.myComboBox1.SelectedItem, AddExchange)
                    If strAlias = String.Empty _
                        Or strTargetAddress = String.Empty _
                        Or Exchange.AdministrativeOrganization = String.Empty _
                        Then Exit Function
                    If Not CreateEmailAddress(Exchange, strAlias, strTargetAddress) Then Exit Function
                End If
                Return True
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Create the exchange data from the list item
        ''' </summary>
        ''' <returns>true if created, false if not</returns>
        ''' <remarks></remarks>
        Public Function CreateExchangeFromLitem() As Boolean
            Try
                ' Stops when the item is already mail-enabled, lacks a value, or names an unknown
                ' server, store or organization. CheckLitemForExchange reports the reason.
                If Not CheckLitemForExchange(myInfo) Then Exit Function
                'The exchange data of the list item are valid, create them
                If myInfo.lItem.IsUser Then
                    ' The string arguments select the overloads that look up the AddExchange by
                    ' name.
                    If Not CreateMailbox(myInfo.lItem.MailServer, myInfo.lItem.MailMailboxStore, myInfo.lItem.MailNickName) Then Exit Function
                ElseIf myInfo.lItem.IsGroup Then
                    If Not CreateEmailAddress(myInfo.lItem.MailAdministrativeorganization, myInfo.lItem.MailNickName) Then Exit Function
                ElseIf myInfo.lItem.IsContact Then
                    If Not CreateEmailAddress(myInfo.lItem.MailAdministrativeorganization, myInfo.lItem.MailNickName, myInfo.lItem.MailTargetAddress) Then Exit Function
                End If
                Return True
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
#Region "Exch Delete"
        ''' <summary>
        ''' delete the exchange data if possible
        ''' </summary>
        ''' <remarks>according to exchaddaddressform</remarks>
        Public Sub DeleteExchange(ByVal sBoolCloseMother As Boolean)
            Try
                ' Every prop is reset. Display name and ShowinAddressBook keep their read values,
                ' keep-deleted-days gets StringResources2.ZeroText, the legacy DN gets Labels.e,
                ' other booleans get ConfigTexts.ConfigTextSeven, and everything else is set
                ' empty. A prop whose reset value equals its read value is not written.
                Dim aProp As AddProp
                For Each aProp In myInfo.arrPropData
                    If aProp.Identifier = LocalizedStrings.strFrDisplayName Then
                        aProp.NewValue = aProp.OldValue
                    ElseIf aProp.Identifier = LocalizedStrings.strFrShowinAddressBook Then
                        aProp.NewValue = aProp.OldValue
                    ElseIf aProp.Identifier = LocalizedStrings.strFrKeepdeleteditemsfordays Then
                        aProp.NewValue = StringResources2.ZeroText
                    ElseIf aProp.Identifier = LocalizedStrings.strFrLegacyExchangeDistinguishedname Then
                        aProp.NewValue = Labels.e
                    ElseIf aProp.Type = TypeCode.Boolean Then
                        aProp.NewValue = ConfigTexts.ConfigTextSeven
                    Else
                        aProp.NewValue = String.Empty
                    End If
                Next
                ' The forms stay open when nothing could be written.
                If Not DoADChangeExchangeProp(myInfo) Then Exit Sub
                ' sBoolCloseMother also closes the form that opened this one.
                If sBoolCloseMother Then myInfo.Form.AskingForm.Close()
                myInfo.Form.Close()
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
#End Region
#Region "New Exch Create Functions"
        ''' <summary>
        ''' create a mailbox for a user account with the given parameters
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>according to exchaddmailbpx with exchadd options form</remarks>
        Public Function CreateMailbox(ByVal sExchange As AddExchange, _
                                      ByVal strAlias As String) _
                                      As Boolean
            ' Only for users; other kinds return False without a message. The store is taken as
            ' given, and an empty alias or store name is reported as not created.
            Try
                If Not myInfo.lItem.IsUser Then Exit Function
                myInfo.nAlias = strAlias
                myInfo.Exchange = sExchange
                If myInfo.nAlias = String.Empty Or myInfo.Exchange.MailboxStore = String.Empty Then
                    'Nothing to do
                    DoCreateExchangeException(myInfo)
                Else
                    'create mailbox, create email address
                    Return DoChangeExchangeCreateMailbox(myInfo).IsCreated
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' create a mailbox for a user account with the given parameters
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>according to exchaddmailbpx with exchadd options form</remarks>
        Public Function CreateMailbox(ByVal strHomeMDB As String, _
                                      ByVal strAlias As String) _
                                      As Boolean
            ' The store is looked up by homeMDB among the domain's stores, ignoring case. No match
            ' is reported as not created.
            Try
                If Not myInfo.lItem.IsUser Then Exit Function
                myInfo.nAlias = strAlias
                myInfo.Exchange = GetMailboxStore(myInfo, strHomeMDB)
                If myInfo.nAlias = String.Empty Or myInfo.Exchange Is Nothing Then
                    'Nothing to do
                    DoCreateExchangeException(myInfo)
                Else
                    'create mailbox, create email address
                    Return DoChangeExchangeCreateMailbox(myInfo).IsCreated
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' create a mailbox for a user account with the given parameters
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>according to exchaddmailbpx with exchadd options form</remarks>
        Public Function CreateMailbox(ByVal strMailServer As String, _
                                      ByVal strMailboxStore As String, _
                                      ByVal strAlias As String) _
                                      As Boolean
            ' The store is looked up by server and store name together, ignoring case.
            Try
                If Not myInfo.lItem.IsUser Then Exit Function
                myInfo.nAlias = strAlias
                myInfo.Exchange = GetMailboxStore(myInfo, strMailServer, strMailboxStore)
                If myInfo.nAlias = String.Empty _
                    Or myInfo.Exchange Is Nothing _
                    Then
                    'Nothing to do
                    DoCreateExchangeException(myInfo)
                Else
                    'create mailbox, create email address
                    Return DoChangeExchangeCreateMailbox(myInfo).IsCreated
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' create a emailaddress for a group object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>according to exchaddcontact with exchadd options form</remarks>
        Public Function CreateEmailAddress(ByVal sExchange As AddExchange, _
                                            ByVal strAlias As String) _
                                            As Boolean
            ' Accepts groups and dynamic lists. The string overload below accepts only groups.
            Try
                If Not (myInfo.lItem.IsGroup Or myInfo.lItem.IsDynamicDistributionList _
                    ) Then Exit Function
                myInfo.nAlias = strAlias
                myInfo.Exchange = sExchange
                If myInfo.nAlias = String.Empty _
                    Or myInfo.Exchange.AdministrativeOrganization = String.Empty _
                    Then
                    'Nothing to do
                    DoCreateExchangeException(myInfo)
                Else
                    'create email address
                    Return DoChangeExchangeCreateMailbox(myInfo).IsCreated
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' create a emailaddress for a group object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>according to exchaddcontact with exchadd options form</remarks>
        Public Function CreateEmailAddress(ByVal strAdministrativeOrganization As String, _
                                            ByVal strAlias As String) _
                                            As Boolean
            ' The organization is found by organization + Separators.izc + group, ignoring case.
            Try
                If Not (myInfo.lItem.IsGroup) Then Exit Function
                myInfo.nAlias = strAlias
                myInfo.Exchange = GetAdministrativeOrganization(myInfo, strAdministrativeOrganization)
                If myInfo.nAlias = String.Empty _
                    Or myInfo.Exchange Is Nothing _
                    Then
                    'Nothing to do
                    DoCreateExchangeException(myInfo)
                Else
                    'create email address
                    Return DoChangeExchangeCreateMailbox(myInfo).IsCreated
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' create a emailaddress for a contact object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>according to exchaddcontact with exchadd options form</remarks>
        Public Function CreateEmailAddress(ByVal sExchange As AddExchange, _
                                            ByVal strAlias As String, _
                                            ByVal strTargetAddress As String) _
                                            As Boolean
            ' Contacts need an alias, a target address and an organization. Any empty one is
            ' reported as not created.
            Try
                If Not myInfo.lItem.IsContact Then Exit Function
                myInfo.nAlias = strAlias
                myInfo.TargetAddress = strTargetAddress
                myInfo.Exchange = sExchange
                If myInfo.nAlias = String.Empty _
                    Or myInfo.TargetAddress = String.Empty _
                    Or myInfo.Exchange.AdministrativeOrganization = String.Empty _
                    Then
                    'Nothing to do
                    DoCreateExchangeException(myInfo)
                Else
                    'create email address
                    Return DoChangeExchangeCreateMailbox(myInfo).IsCreated
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' create a emailaddress for a contact object
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks>according to exchaddcontact with exchadd options form</remarks>
        Public Function CreateEmailAddress(ByVal strAdministrativeOrganization As String, _
                                            ByVal strAlias As String, _
                                            ByVal strTargetAddress As String) _
                                            As Boolean
            Try
                If Not myInfo.lItem.IsContact Then Exit Function
                myInfo.nAlias = strAlias
                myInfo.TargetAddress = strTargetAddress
                myInfo.Exchange = GetAdministrativeOrganization(myInfo, strAdministrativeOrganization)
                If myInfo.nAlias = String.Empty _
                    Or myInfo.TargetAddress = String.Empty _
                    Or myInfo.Exchange Is Nothing _
                    Then
                    'Nothing to do
                    DoCreateExchangeException(myInfo)
                Else
                    'create email address
                    Return DoChangeExchangeCreateMailbox(myInfo).IsCreated
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
#End Region
#Region "DoChangeExchange"
        ''' <summary>
        ''' Do Change Exchange
        ''' </summary>
        ''' <remarks>according to adcommon</remarks>
        Private Shared Function DoChangeExchangeCreateMailbox(ByVal globalInfo As Info) As Info
            ' Works on its own copy of Info, so the result reaches the caller only through the
            ' returned value. Each write goes to the directory as the chain runs. The display name
            ' is set to the alias only when the object has none yet; an existing one is kept.
            Try
                'Set actdir objects
                globalInfo.FSactdirchange = New ADChange(globalInfo.lItem, True, True)
                'properties
                If GetOldValue(globalInfo, LocalizedStrings.strFrDisplayName) = String.Empty _
                    AndAlso Not DoLoadToChange(globalInfo, LocalizedStrings.strFrDisplayName, globalInfo.nAlias) _
                    Then
                    'The display name could not be set, complete rollback
                    Return DoRollBackExchange(globalInfo)
                Else
                    ' Exactly one branch runs, chosen by the object kind. A kind matching none of
                    ' them writes nothing further and still counts as created.
                    If globalInfo.lItem.IsUser Then
                        ' The conditions are joined with Or, which does not short-circuit. Every
                        ' write in the chain runs even after one has failed, each failed write
                        ' resets only its own NewValue, and the rollback runs once at the end.
                        ' Plain DoLoadToChange returns True on success while the DoLoadToChange...
                        ' helpers return True on failure, hence the mixed Not.
                        If Not DoLoadToChange(globalInfo, LocalizedStrings.strFrMailboxLocation, globalInfo.Exchange.HomeMDB) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrMessageTransferAgent, globalInfo.Exchange.HomeMTA) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrLegacyExchangeDistinguishedname, StringResources2.LegacyDnOrganization & globalInfo.Exchange.ExchOrganization & StringResources2.LegacyDnAdminGroup & globalInfo.Exchange.AdministrativeGroup & StringResources2.LegacyDnRecipients & globalInfo.lItem.Text) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrAlias, globalInfo.nAlias) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrUsemailboxstoredefaults, Boolean.TrueString) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrExchangeHomeServer, globalInfo.Exchange.ExpansionServerName) _
                        Or DoLoadToChangeSvVersion(globalInfo) _
                        Or DoLoadToChangeUserAccountControl(globalInfo) _
                        Or DoLoadToChangeRecipientTypeDetails(globalInfo) _
                        Or DoLoadToChangeShowAd(globalInfo, Labels.D) _
                        Or DoLoadToChangePoliciesIncluded(globalInfo) _
                        Or DoCheckExchangeVersion(globalInfo) _
                        Then
                            'A property could not be set. So roll back all(also data which is filled in)
                            Return DoRollBackExchange(globalInfo)
                        End If
                    ElseIf globalInfo.lItem.IsGroup Then
                        ' Same chain rules as for users. The legacy DN is built as
                        ' StringResources2.LegacyDnOrganization + ExchOrganization + LegacyDnAdminGroup +
                        ' AdministrativeGroup + LegacyDnRecipients + item text. For organization Org1, group
                        ' Grp1 and item user1 the pieces follow in that order.
                        ' GetAdministrativeOrganization finds the organization again by the part
                        ' up to the group name.
                        If Not DoLoadToChange(globalInfo, LocalizedStrings.strFrLegacyExchangeDistinguishedname, StringResources2.LegacyDnOrganization & globalInfo.Exchange.ExchOrganization & StringResources2.LegacyDnAdminGroup & globalInfo.Exchange.AdministrativeGroup & StringResources2.LegacyDnRecipients & globalInfo.lItem.Text) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrAlias, globalInfo.nAlias) _
                        Or DoLoadToChangeSvVersion(globalInfo) _
                        Or DoLoadToChangePoliciesIncluded(globalInfo) _
                        Or DoCheckExchangeVersion(globalInfo) _
                        Then
                            'A property could not be set. So roll back all(also data which is filled in)
                            Return DoRollBackExchange(globalInfo)
                        End If
                    ElseIf globalInfo.lItem.IsDynamicDistributionList Then
                        ' The filter helpers write Info.BaseDN, LDAPFilter, ExchangeFilter and
                        ' ExchQueryFilterMetadata, so those fields must hold the wanted values
                        ' before creation starts.
                        If Not DoLoadToChange(globalInfo, LocalizedStrings.strFrLegacyExchangeDistinguishedname, StringResources2.LegacyDnOrganization & globalInfo.Exchange.ExchOrganization & StringResources2.LegacyDnAdminGroup & globalInfo.Exchange.AdministrativeGroup & StringResources2.LegacyDnRecipients & globalInfo.lItem.Text) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrAlias, globalInfo.nAlias) _
                        Or DoLoadToChangeSvVersion(globalInfo) _
                        Or DoLoadToChangePoliciesIncluded(globalInfo) _
                        Or DoCheckExchangeVersion(globalInfo) _
                        Or DoLoadToChangeMsExchDynamicDLBaseDN(globalInfo) _
                        Or DoLoadToChangeMsExchQueryFilter(globalInfo) _
                        Or DoLoadToChangeMsExchDynamicDLFilter(globalInfo) _
                        Or DoLoadToChangeMsExchQueryFilterMetadata(globalInfo) _
                        Then
                            'A property could not be set. So roll back all(also data which is filled in)
                            Return DoRollBackExchange(globalInfo)
                        End If
                    ElseIf globalInfo.lItem.IsContact Then
                        ' The target address is written as given. CheckTargetAddress prepares it
                        ' on the list item path.
                        If Not DoLoadToChange(globalInfo, LocalizedStrings.strFrLegacyExchangeDistinguishedname, StringResources2.LegacyDnOrganization & globalInfo.Exchange.ExchOrganization & StringResources2.LegacyDnAdminGroup & globalInfo.Exchange.AdministrativeGroup & StringResources2.LegacyDnRecipients & globalInfo.lItem.Text) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrTargetAddress, globalInfo.TargetAddress) _
                        Or Not DoLoadToChange(globalInfo, LocalizedStrings.strFrAlias, globalInfo.nAlias) _
                        Or DoLoadToChangeSvVersion(globalInfo) _
                        Or DoLoadToChangePoliciesIncluded(globalInfo) _
                        Or DoCheckExchangeVersion(globalInfo) _
                        Then
                            'A property could not be set. So roll back all(also data which is filled in)
                            Return DoRollBackExchange(globalInfo)
                        End If
                    End If
                End If
                ' Reached only when no branch triggered the rollback.
                globalInfo.IsCreated = True
                DoCreateExchangeCreated(globalInfo)
                Return globalInfo
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            Finally
                'When done changing close reading connection on AD server
                globalInfo.FSactdirchange.DoCloseConn()
            End Try
            ' Reached after an exception, with IsCreated still False unless the exception came
            ' from the report call above.
            Return globalInfo
        End Function
#End Region
#Region "DoChangeExchange AD Data"
        ''' <summary>
        ''' check the exchange version
        ''' </summary>
        ''' <returns>always false</returns>
        ''' <remarks></remarks>
        Private Shared Function DoCheckExchangeVersion(ByVal globalInfo As Info) As Boolean
            If Not globalInfo.Exchange.Is2003 Then Return False
        End Function
        ''' <summary>
        ''' calculate the admingroup distinguishedname for exchadd options form
        ''' </summary>
        ''' <param name="globalInfo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoGetExchangeAdminGroupRDN(ByVal globalInfo As Info) As String
            ' Dynamic lists and other kinds get an empty string.
            Dim srtAdminGroupRD As String = String.Empty
            'Set standard rights
            If globalInfo.lItem.IsUser Then
                srtAdminGroupRD = DoGetExchangeLocation(ExchangeConstants.ieb, globalInfo.Exchange.arrAddressBookContainers)
            ElseIf globalInfo.lItem.IsGroup Then
                srtAdminGroupRD = DoGetExchangeLocation(ExchangeConstants.iec, globalInfo.Exchange.arrAddressBookContainers)
            ElseIf globalInfo.lItem.IsContact Then
                srtAdminGroupRD = DoGetExchangeLocation(ExchangeConstants.ied, globalInfo.Exchange.arrAddressBookContainers)
            End If
            Return srtAdminGroupRD
        End Function
        ''' <summary>
        ''' calculate admsingroup distinguishedname for exchadd options form
        ''' </summary>
        ''' <param name="AdminGroup"></param>
        ''' <param name="arrAdressbooks"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoGetExchangeLocation(ByVal AdminGroup As String, ByVal arrAdressbooks As ArrayList) As String
            ' Collects every address book entry containing AdminGroup or ExchangeConstants.iee,
            ' joined by SettingInstringDelimiter.
            Dim strRdn As String = String.Empty
            Dim aString As String
            For Each aString In arrAdressbooks
                If aString.Contains(AdminGroup) _
                    Or aString.Contains(ExchangeConstants.iee) Then
                    strRdn = strRdn & Helpers.Delimiters.SettingInstringDelimiter & aString
                End If
            Next
            ' Example: matches "x" and "y" give "x" + delimiter + "y". Start 1 and count 1 drop
            ' only the leading delimiter. No match gives an empty string.
            strRdn = Replace(strRdn, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
            Return strRdn
        End Function
        ''' <summary>
        ''' set the recipient type details
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeRecipientTypeDetails(ByVal globalInfo As Info) As Boolean
            ' Returns True only when the write failed. When Exchange.Is2003 is set, the write is
            ' skipped and counts as success, as in the helpers below that test it.
            If globalInfo.Exchange.Is2003 Then Return False
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchRecipientTypeDetails, ExchangeConstants.idz)
        End Function
        ''' <summary>
        ''' set the included policies
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangePoliciesIncluded(ByVal globalInfo As Info) As Boolean
            If globalInfo.Exchange.Is2003 Then Return False
            ' The value is DefaultRecipientPolicy + Separators.iyv + ExchPolicyOptionList.
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchPoliciesIncluded, globalInfo.Exchange.DefaultRecipientPolicy & Separators.iyv & globalInfo.Exchange.ExchPolicyOptionList)
        End Function
        ''' <summary>
        ''' set the exchange version
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeSvVersion(ByVal globalInfo As Info) As Boolean
            If globalInfo.Exchange.Is2003 Then Return False
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsexchVersion, globalInfo.Exchange.ExchangeVersion)
        End Function
        ''' <summary>
        ''' set the exchange user account control
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeUserAccountControl(ByVal globalInfo As Info) As Boolean
            If Not globalInfo.lItem.IsUser Then Return False
            If globalInfo.Exchange.Is2003 Then Return False
            ' Disabled users get ExchangeConstants.iea, all others StringResources2.ZeroText.
            Dim strNewUAC As String = StringResources2.ZeroText
            If globalInfo.lItem.IsDisabled Then strNewUAC = ExchangeConstants.iea
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchUserAccountControl, strNewUAC)
        End Function
        ''' <summary>
        ''' set the recipient display type
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeShowAd(ByVal globalInfo As Info, ByVal strDisplayType As String) As Boolean
            If globalInfo.Exchange.Is2003 Then Return False
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchRecipientDisplayType, strDisplayType)
        End Function
        ''' <summary>
        ''' set a new mailbox guid
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeMailboxGuid(ByVal globalInfo As Info) As Boolean
            If Not globalInfo.lItem.IsUser Then Return False
            If globalInfo.Exchange.Is2003 Then Return False
            ' Each call writes a new random GUID, so a second call gives the object a different
            ' value.
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchMailboxGuid, Guid.NewGuid.ToString)
        End Function
        ''' <summary>
        ''' set the base DN of the dynamic distribution list
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeMsExchDynamicDLBaseDN(ByVal globalInfo As Info) As Boolean
            ' Written whatever Is2003 says, unlike the query filter and metadata helpers.
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchDynamicDLBaseDN, globalInfo.BaseDN)
        End Function
        ''' <summary>
        ''' set the exchange query filter
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeMsExchQueryFilter(ByVal globalInfo As Info) As Boolean
            If globalInfo.Exchange.Is2003 Then Return False
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchQueryFilter, globalInfo.ExchangeFilter)
        End Function
        ''' <summary>
        ''' set the LDAP filter of the dynamic distribution list
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeMsExchDynamicDLFilter(ByVal globalInfo As Info) As Boolean
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchDynamicDLFilter, globalInfo.LDAPFilter)
        End Function
        ''' <summary>
        ''' set the exchange query filter metadata
        ''' </summary>
        ''' <returns>true if the change failed</returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChangeMsExchQueryFilterMetadata(ByVal globalInfo As Info) As Boolean
            If globalInfo.Exchange.Is2003 Then Return False
            Return Not DoLoadToChange(globalInfo, LocalizedStrings.strFrmsExchQueryFilterMetadata, globalInfo.ExchQueryFilterMetadata)
        End Function
#End Region
#Region "DoChFunctions"
        ''' <summary>
        ''' rolls back the created data
        ''' </summary>
        ''' <returns>the info</returns>
        ''' <remarks></remarks>
        Private Shared Function DoRollBackExchange(ByVal globalInfo As Info) As Info
            ' Reports the failure first. Then every prop is passed to DoLoadToChange with its
            ' OldValue. A prop whose NewValue already equals its OldValue is skipped there without
            ' a write. A prop that cannot be written is reported to the output box.
            Try
                'report that the exchange data could not be created
                DoCreateExchangeException(globalInfo)
                'Write the failed action if it returned false
                Dim aProp As AddProp
                For Each aProp In globalInfo.arrPropData
                    'roll back all properties to the old value
                    If Not DoLoadToChange(globalInfo, aProp.Identifier, aProp.OldValue) Then
                        Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfacecouldnotbeRolledBackfromto(aProp.Identifier, aProp.NewValue, aProp.OldValue))
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return globalInfo
        End Function
        ''' <summary>
        ''' Do the changes prop for prop and define if ther is done something
        ''' </summary>
        ''' <returns>true/false if change has been done or not</returns>
        ''' <remarks></remarks>
        Private Shared Function DoADChangeExchangeProp(ByVal globalInfo As Info) As Boolean
            Dim Ch As Boolean
            ' A fresh ADChange is opened per call and closed in Finally, so every save uses its
            ' own connection.
            Try
                'Change the active directory propertys
                globalInfo.FSactdirchange = New ADChange(globalInfo.lItem, True, True)
                'Write all submailaddress first
                For Each aProp As AddProp In globalInfo.arrPropData
                    ' Every prop except the primary e-mail is written in this first pass, and the
                    ' e-mail prop follows in the second. Keep that order when adding props.
                    If aProp.Identifier <> LocalizedStrings.strFrEmail Then
                        If DoADChangeExchangeProp(globalInfo, aProp) Then Ch = True
                    End If
                Next
                'write primary mailaddress last
                For Each aProp As AddProp In globalInfo.arrPropData
                    If aProp.Identifier = LocalizedStrings.strFrEmail Then
                        ' Only the first e-mail entry is considered. When its write fails, Ch
                        ' keeps what the first pass set.
                        If Not DoADChangeExchangeProp(globalInfo, aProp) Then Exit For
                        Ch = True
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            Finally
                'When done changing close reading connection on AD server
                globalInfo.FSactdirchange.DoCloseConn()
            End Try
            ' True when at least one write succeeded, even if other writes failed and were reset.
            Return Ch
        End Function
        ''' <summary>
        ''' Do the changes
        ''' </summary>
        ''' <returns>true/false if change has been done or not</returns>
        ''' <remarks></remarks>
        Private Shared Function DoADChangeExchangeProp(ByVal globalInfo As Info, ByVal aProp As AddProp) As Boolean
            Try
                Dim blnChange As Boolean
                ' An unchanged prop writes nothing and returns False, so it does not count as a
                ' change in the caller.
                If aProp.NewValue = aProp.OldValue Then
                Else
                    If aProp.Identifier = LocalizedStrings.strFrEmailAddresses Then
                        ' For the proxy list the data written comes from the list view items
                        ' through DoReadProxyArray, not from NewValue. NewValue only has to differ
                        ' from OldValue to trigger the write. This path needs Form to be set.
                        blnChange = ADChange.ChangeProxyAddresses(globalInfo.lItem, DoReadProxyArray(globalInfo), True)
                    Else
                        blnChange = globalInfo.FSactdirchange.Change(aProp, aProp.NewValue)
                    End If
                    ' A failed write puts the read value back in NewValue and resets the bound
                    ' control, so the form shows what is stored.
                    If Not blnChange Then
                        'so roll back and set the old value in the form
                        aProp.NewValue = aProp.OldValue
                        DoRollBackChange(globalInfo, aProp)
                    End If
                    ' OldValue keeps the read value after a successful write here, as in
                    ' DoLoadToChange.
                    Return blnChange
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
                aProp.NewValue = aProp.OldValue
            End Try
        End Function
        ''' <summary>
        ''' set the old value in the form
        ''' </summary>
        ''' <param name="aProp"></param>
        ''' <remarks></remarks>
        Private Shared Sub DoRollBackChange(ByVal globalInfo As Info, ByVal aProp As AddProp)
            ' Resets a control bound by DoLoadToForm after a failed write. Props never shown have
            ' no Control and are skipped.
            Try
                If aProp.Control Is Nothing Then Exit Sub
                ' GetType Is compares the exact type, so a control of a class derived from
                ' myTextbox or the other types matches no branch.
                If aProp.Control.GetType Is GetType(myTextbox) Then
                    ' Limits and quotas share their textbox with a radio button or check box. The
                    ' whole load routine therefore runs again on the control's form to bring both
                    ' back in step.
                    If aProp.Identifier = LocalizedStrings.strFrSendingmessagesize Then
                        Call DoSendingLimit(globalInfo, CType(aProp.Control, myTextbox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrReceivingmessagesize Then
                        Call DoReceivingLimit(globalInfo, CType(aProp.Control, myTextbox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrForwardingAddress Then
                        Call DoFWAdress(globalInfo, CType(aProp.Control, myTextbox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrRecipientLimit Then
                        Call DoRecipientLimit(globalInfo, CType(aProp.Control, myTextbox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrIssuewarningatKB Then
                        Call DoIssueWarningAt(globalInfo, CType(aProp.Control, myTextbox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrProhibitsendatKB Then
                        Call DoProhibitSendAt(globalInfo, CType(aProp.Control, myTextbox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrProhibitsendandreceiveatKB Then
                        Call DoProhibitSendReceiveAt(globalInfo, CType(aProp.Control, myTextbox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrKeepdeleteditemsfordays Then
                        Call DoDeletedItemRetention(globalInfo, CType(aProp.Control, myTextbox).Form)
                    Else
                        CType(aProp.Control, myTextbox).Text = aProp.NewValue
                    End If
                ElseIf aProp.Control.GetType Is GetType(myCheckBox) Then
                    If aProp.Identifier = LocalizedStrings.strFrUsemailboxstoredefaults Then
                        Call DoUseGlobalSettings(globalInfo, CType(aProp.Control, myCheckBox).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrDeleteditemretention Then
                        Call DoDeletedItemRetention(globalInfo, CType(aProp.Control, myCheckBox).Form)
                    Else
                        ' CBool needs boolean text. NewValue holds the read value here, which
                        ' DoSetPropData never leaves empty for booleans.
                        CType(aProp.Control, myCheckBox).Checked = CBool(aProp.NewValue)
                    End If
                ElseIf aProp.Control.GetType Is GetType(myListView) Then
                    If aProp.Identifier = LocalizedStrings.strFrAcceptmessagesonlyfrom _
                        Or aProp.Identifier = LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept Then
                        DoMessageDeliveryRestrictions(globalInfo, CType(aProp.Control, myListView).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrSendonbehalf Then
                        Call DoSendOnBehalf(globalInfo, CType(aProp.Control, myListView).Form)
                    ElseIf aProp.Identifier = LocalizedStrings.strFrEmailAddresses Then
                        DoLoadToFormProxyAddresses(globalInfo, LocalizedStrings.strFrEmailAddresses, CType(aProp.Control, myListView))
                    End If
                ElseIf aProp.Control.GetType Is GetType(myRadioButton) Then
                    CType(aProp.Control, myRadioButton).Checked = CBool(aProp.NewValue)
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Do the changes
        ''' </summary>
        ''' <param name="Identifier">String. The key on wich the propertie is detected in reading and writing on AD server</param>
        ''' <param name="Value">String. The value that have to be set</param>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToChange(ByVal globalInfo As Info, ByVal Identifier As String, ByVal Value As String) As Boolean
            ' Writes at once through FSactdirchange, which the caller must already have opened. A
            ' value equal to the staged NewValue counts as success without a write. An identifier
            ' that is not in arrPropData also returns True.
            Try
                'Change the active directory propertys
                For Each aProp As AddProp In globalInfo.arrPropData
                    If aProp.Identifier = Identifier Then
                        If aProp.NewValue = Value Then
                            Return True
                        Else
                            aProp.NewValue = Value
                            If Not globalInfo.FSactdirchange.Change(aProp, aProp.NewValue) Then
                                ' After a failed write the read value goes back into NewValue, so
                                ' later passes see the prop as unchanged.
                                aProp.NewValue = aProp.OldValue
                                Return False
                            Else
                                ' After a successful write OldValue keeps the read value, so a
                                ' rollback that passes OldValue restores it.
                                Exit For
                            End If
                        End If
                    End If
                Next
                Return True
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Set the new value of the property
        ''' </summary>
        ''' <remarks></remarks>
        Public Shared Sub DoUpdateExchangeProp(ByVal sInfo As Info, _
                                                  ByVal strIdentifier As String, _
                                                  ByVal strNewValue As String)
            ' Only stages NewValue in memory; nothing is written until DoADChangeExchangeProp. An
            ' unknown identifier is ignored without a message, and only the first matching prop is
            ' updated.
            Try
                For Each aProp As AddProp In sInfo.arrPropData
                    If aProp.Identifier = strIdentifier Then
                        aProp.NewValue = strNewValue
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
#End Region
#Region "LOAD Functions"
        ''' <summary>
        ''' Get the old value of the property
        ''' </summary>
        ''' <param name="strIdentifier"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetOldValue(ByVal globalInfo As Info, ByVal strIdentifier As String) As String
            ' Returns an empty string when no prop has the identifier, the same result as for an
            ' empty value.
            Dim ADPropValue As String = String.Empty
            Try
                'Read the active directory propertys
                For Each aProp As AddProp In globalInfo.arrPropData
                    If aProp.Identifier = strIdentifier Then
                        ADPropValue = aProp.OldValue
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return ADPropValue
        End Function
        ''' <summary>
        ''' Get the new value of the property
        ''' </summary>
        ''' <param name="strIdentifier"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetNewValue(ByVal globalInfo As Info, ByVal strIdentifier As String) As String
            Dim ADPropValue As String = String.Empty
            Try
                'Read the active directory propertys
                For Each aProp As AddProp In globalInfo.arrPropData
                    If aProp.Identifier = strIdentifier Then
                        ADPropValue = aProp.NewValue
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return ADPropValue
        End Function
        ''' <summary>
        ''' Load the selected data in the form and remember the control
        ''' </summary>
        ''' <param name="strIdentifier"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoLoadToForm(ByVal globalInfo As Info, ByVal strIdentifier As String, ByVal osObject As Object) As String
            ' Returns the staged NewValue rather than the read value, so a subform reopened before
            ' saving shows pending edits. Binding the control here is what lets DoRollBackChange
            ' reset it. When a prop is loaded into several controls, the last binding wins.
            Dim ADPropValue As String = String.Empty
            Try
                'Read the active directory propertys
                For Each aProp As AddProp In globalInfo.arrPropData
                    If aProp.Identifier = strIdentifier Then
                        aProp.Control = osObject
                        ADPropValue = aProp.NewValue
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return ADPropValue
        End Function
        ''' <summary>
        ''' Join the proxy addresses of the list
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoReadProxyAddresses(ByVal globalInfo As Info) As String
            Try
                Dim strProxyAddresses As String = String.Empty
                ' Example: items (t1, a1) and (t2, a2) give t1 + izb + a1 + iza + t2 + izb + a2.
                ' An empty list gives an empty string.
                For Each myListItem As myListViewItem In globalInfo.Form.myListView1.Items
                    strProxyAddresses = _
                        strProxyAddresses _
                        & Separators.iza _
                        & myListItem.SubItems(1).Text _
                        & Separators.izb _
                        & myListItem.SubItems(2).Text
                Next
                If strProxyAddresses <> String.Empty Then
                    ' Replace with start 1 and count 1 removes only the first Separators.iza, the
                    ' one added before the first item.
                    strProxyAddresses = Replace(strProxyAddresses, Separators.iza, String.Empty, 1, 1)
                End If
                Return strProxyAddresses
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
                Return String.Empty
            End Try
        End Function
        ''' <summary>
        ''' Put the proxy addresses of the list in an arraylist
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoReadProxyArray(ByVal globalInfo As Info) As ArrayList
            ' One entry per list item, type + Separators.izb + address, in list order. This is
            ' what ChangeProxyAddresses receives.
            Dim ProxyArray As New ArrayList
            Try
                For Each myListItem As myListViewItem In globalInfo.Form.myListView1.Items
                    ProxyArray.Add(myListItem.SubItems(1).Text & Separators.izb & myListItem.SubItems(2).Text)
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return ProxyArray
        End Function
        ''' <summary>
        ''' Load the proxy addresses in the list
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub DoLoadToFormProxyAddresses(ByVal globalInfo As Info, ByVal strProp As String, ByVal myList As myListView)
            Try
                myList.Items.Clear()
                For Each apROP As AddProp In globalInfo.arrPropData
                    If apROP.Identifier = strProp Then
                        apROP.Control = myList
                        ' The list is filled from the attribute read fresh through ADEntry, not
                        ' from the staged NewValue. Unsaved proxy edits are therefore replaced
                        ' whenever this runs, including from DoRollBackChange.
                        Dim Adentry As New ADEntry(globalInfo.AdsPath)
                        Dim arrIp As ArrayList = Adentry.RetAttrToArray(apROP.Identifier, True)
                        ' Walks the values backwards, so the list shows them in reverse of the
                        ' read order.
                        For i As Integer = arrIp.Count - 1 To 0 Step -1
                            Dim strData As String = CStr(arrIp(i))
                            Dim strSplit As String() = Split(strData, Separators.izb)
                            Dim myListItem As New myListViewItem
                            myListItem.ImageKey = String.Empty
                            myListItem.ObjCategory = StringTableTwo.Message77
                            ' The part before the first Separators.izb goes into subitem 1 as the
                            ' type, and the rest of the value into subitem 2. DoReadProxyAddresses
                            ' and DoReadProxyArray join them back with Separators.izb.
                            Dim strSplitProxy As New mySubItem(strSplit(0))
                            myListItem.SubItems.Add(strSplitProxy)
                            Dim strDomain As New mySubItem(strData.Replace(strSplit(0) & Separators.izb, String.Empty))
                            myListItem.SubItems.Add(strDomain)
                            myList.Items.Add(myListItem)
                            ' An entry whose first character is uppercase is shown bold. OkSetPrim
                            ' uses the same uppercase type to mark a primary address.
                            If strData.ToString.Substring(0, 1) = strData.ToString.Substring(0, 1).ToUpper(CultureInfo.CurrentCulture) Then
                                myListItem.Font = New System.Drawing.Font(FontNames.ListFont, 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
                            End If
                        Next
                        ' Only the first prop with this identifier is used. If there is none, the
                        ' list stays empty.
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Both props are bound to the same list view, so a rollback of either reloads both. When
        ''' both hold values, radio 6 is chosen but the list shows the entries of both. Each entry
        ''' is turned into a sAM account name and looked up in the object's domain.
        ''' </summary>
        Private Shared Sub DoMessageDeliveryRestrictions(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'Set all delivery restrictions
                sForm.myListView1.Items.Clear()
                Dim arrListaf As String() = Split(DoLoadToForm(globalInfo, LocalizedStrings.strFrAcceptmessagesonlyfrom, sForm.myListView1), Helpers.Delimiters.SettingInstringDelimiter)
                Dim arrListvo As String() = Split(DoLoadToForm(globalInfo, LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, sForm.myListView1), Helpers.Delimiters.SettingInstringDelimiter)
                ' VB Split of an empty string yields one empty element, so an empty value gives an
                ' empty first element.
                If arrListaf(0) <> String.Empty Then
                    sForm.myRadioButton6.Checked = True
                    sForm.myListView1.Enabled = True
                ElseIf arrListvo(0) <> String.Empty Then
                    sForm.myRadioButton7.Checked = True
                    sForm.myListView1.Enabled = True
                Else
                    sForm.myRadioButton5.Checked = True
                    sForm.myListView1.Enabled = False
                    Call Helpers.GridHelpers.grayItems(sForm.myListView1)
                    sForm.myButton3.Enabled = False
                    sForm.myButton4.Enabled = False
                End If
                For i As Integer = 0 To arrListaf.Length - 1
                    If arrListaf(i) <> String.Empty Then
                        Dim strSam As String = New Naming(arrListaf(i)).ReturnSamAccountName
                        Call New ADFind(globalInfo.lItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrSamAccountName, strSam).FindOneAddItem(sForm.myListView1)
                    End If
                Next
                For i As Integer = 0 To arrListvo.Length - 1
                    If arrListvo(i) <> String.Empty Then
                        Dim strSam As String = New Naming(arrListvo(i)).ReturnSamAccountName
                        Call New ADFind(globalInfo.lItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrSamAccountName, strSam).FindOneAddItem(sForm.myListView1)
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' An empty value selects the no-limit radio and disables the textbox. OkDelRest saves a
        ''' disabled textbox as empty.
        ''' </summary>
        Private Shared Sub DoSendingLimit(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'Set the sending message size
                sForm.myTextbox1.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrSendingmessagesize, sForm.myTextbox1)
                If sForm.myTextbox1.Text = String.Empty Then
                    sForm.myRadioButton1.Checked = True
                    sForm.myTextbox1.Enabled = False
                Else
                    sForm.myRadioButton2.Checked = True
                    sForm.myTextbox1.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        Private Shared Sub DoReceivingLimit(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'Set the receiving message size
                sForm.myTextbox2.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrReceivingmessagesize, sForm.myTextbox2)
                If sForm.myTextbox2.Text = String.Empty Then
                    sForm.myRadioButton3.Checked = True
                    sForm.myTextbox2.Enabled = False
                Else
                    sForm.myRadioButton4.Checked = True
                    sForm.myTextbox2.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        Private Shared Sub DoSendOnBehalf(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'Set all send-on-behalf actions
                sForm.myListView1.Items.Clear()
                Dim arrList As String() = Split(DoLoadToForm(globalInfo, LocalizedStrings.strFrSendonbehalf, sForm.myListView1), Helpers.Delimiters.SettingInstringDelimiter)
                For i As Integer = 0 To arrList.Length - 1
                    If arrList(i) <> String.Empty Then
                        Dim strSam As String = New Naming(arrList(i)).ReturnSamAccountName
                        Call New ADFind(globalInfo.lItem.AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrSamAccountName, strSam).FindOneAddItem(sForm.myListView1)
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' An empty address disables the textbox, the deliver-and-redirect check box and button 5.
        ''' A set address enables the check box and button 5 but leaves the textbox's Enabled state
        ''' as it was.
        ''' </summary>
        Private Shared Sub DoFWAdress(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'Set forwardingaddresses
                sForm.myTextbox1.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrForwardingAddress, sForm.myTextbox1)
                If sForm.myTextbox1.Text = String.Empty Then
                    sForm.myRadioButton1.Checked = True
                    sForm.myTextbox1.Enabled = False
                    sForm.myCheckBox1.Enabled = False
                    sForm.myButton5.Enabled = False
                Else
                    sForm.myRadioButton2.Checked = True
                    sForm.myCheckBox1.Enabled = True
                    sForm.myButton5.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        Private Shared Sub DoRecipientLimit(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'Set recipient limit
                sForm.myTextbox2.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrRecipientLimit, sForm.myTextbox2)
                If sForm.myTextbox2.Text = String.Empty Then
                    sForm.myRadioButton3.Checked = True
                    sForm.myTextbox2.Enabled = False
                Else
                    sForm.myRadioButton4.Checked = True
                    sForm.myTextbox2.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' This only disables controls, never re-enables them. LoadToStoLim runs it first, and the
        ''' quota loaders after it enable their textbox again when a value exists.
        ''' </summary>
        Private Shared Sub DoUseGlobalSettings(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'set use mailbox store defaults
                sForm.myCheckBox1.Checked = CBool(DoLoadToForm(globalInfo, LocalizedStrings.strFrUsemailboxstoredefaults, sForm.myCheckBox1))
                If sForm.myCheckBox1.Checked Then
                    'Grayed
                    sForm.myCheckBox2.Enabled = False
                    sForm.myCheckBox3.Enabled = False
                    sForm.myCheckBox4.Enabled = False
                    sForm.myTextbox1.Enabled = False
                    sForm.myTextbox2.Enabled = False
                    sForm.myTextbox3.Enabled = False
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        Private Shared Sub DoIssueWarningAt(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'set issue warning at
                sForm.myTextbox1.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrIssuewarningatKB, sForm.myTextbox1)
                If sForm.myTextbox1.Text = String.Empty Then
                    sForm.myCheckBox2.Checked = False
                    sForm.myTextbox1.Enabled = False
                Else
                    sForm.myCheckBox2.Checked = True
                    sForm.myTextbox1.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        Private Shared Sub DoProhibitSendAt(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'set prohibit send at
                sForm.myTextbox2.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrProhibitsendatKB, sForm.myTextbox2)
                If sForm.myTextbox2.Text = String.Empty Then
                    sForm.myCheckBox3.Checked = False
                    sForm.myTextbox2.Enabled = False
                Else
                    sForm.myCheckBox3.Checked = True
                    sForm.myTextbox2.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        Private Shared Sub DoProhibitSendReceiveAt(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'set prohibit send and receive at
                sForm.myTextbox3.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrProhibitsendandreceiveatKB, sForm.myTextbox3)
                If sForm.myTextbox3.Text = String.Empty Then
                    sForm.myCheckBox4.Checked = False
                    sForm.myTextbox3.Enabled = False
                Else
                    sForm.myCheckBox4.Checked = True
                    sForm.myTextbox3.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        ''' <summary>
        ''' Mirrors OkStoLim. An empty value or ZeroText turns box 5 on and disables the days box.
        ''' ExchangeConstants.idy turns box 6 on and leaves the other controls as they are.
        ''' ExchangeConstants.idx turns box 5 off and enables the days box. Any other value leaves
        ''' the controls unchanged.
        ''' </summary>
        Private Shared Sub DoDeletedItemRetention(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'set deleted items retention setting
                Dim strMailOptions As String = DoLoadToForm(globalInfo, LocalizedStrings.strFrDeleteditemretention, sForm.myCheckBox5)
                sForm.myTextbox4.Text = DoLoadToForm(globalInfo, LocalizedStrings.strFrKeepdeleteditemsfordays, sForm.myTextbox4)
                If strMailOptions = String.Empty Then
                    'use the store defaults
                    sForm.myCheckBox5.Checked = True
                    sForm.myLabel2.Enabled = False
                    sForm.myTextbox4.Enabled = False
                    sForm.myCheckBox6.Enabled = False
                    sForm.myCheckBox6.Checked = False
                    sForm.myLabel3.Enabled = False
                ElseIf strMailOptions = StringResources2.ZeroText Then
                    'use the organisation defaults
                    sForm.myCheckBox5.Checked = True
                    sForm.myLabel2.Enabled = False
                    sForm.myTextbox4.Enabled = False
                    sForm.myCheckBox6.Enabled = False
                    sForm.myCheckBox6.Checked = False
                    sForm.myLabel3.Enabled = False
                ElseIf strMailOptions = ExchangeConstants.idy Then
                    'never delete deleted items
                    sForm.myCheckBox6.Checked = True
                ElseIf strMailOptions = ExchangeConstants.idx Then
                    'delete items after
                    sForm.myCheckBox5.Checked = False
                    sForm.myLabel2.Enabled = True
                    sForm.myTextbox4.Enabled = True
                    sForm.myCheckBox6.Enabled = True
                    sForm.myCheckBox6.Checked = False
                    sForm.myLabel3.Enabled = True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
        Private Shared Sub DoInternetLocatorService(ByVal globalInfo As Info, ByVal sForm As FormSecond)
            Try
                If sForm Is Nothing Then Exit Sub
                'set Internet Locator services
                Dim strValue As String = DoLoadToForm(globalInfo, LocalizedStrings.strFrExchangeInternetLocatorService, sForm.myTextbox1)
                If strValue = String.Empty Then
                    Exit Sub
                Else
                    ' An empty first part means only the second box was filled, and an empty
                    ' second part means only the first.
                    Dim strSplit() As String = Split(strValue, Separators.izc)
                    If strSplit(0) = String.Empty Then
                        sForm.myTextbox2.Text = strSplit(1)
                    Else
                        If strSplit(1) = String.Empty Then
                            sForm.myTextbox1.Text = strSplit(0)
                        Else
                            sForm.myTextbox1.Text = strSplit(0)
                            sForm.myTextbox2.Text = strSplit(1)
                        End If
                    End If
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Sub
#End Region
#Region "Get Functions"
        ''' <summary>
        ''' get the mailbox store of the user
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetMailboxStore(ByVal globalInfo As Info) As AddExchange
            ' Matches the cached homeMDB ignoring case, and returns Nothing when the domain has no
            ' such store.
            GetMailboxStore = Nothing
            Try
                For Each Store As AddExchange In globalInfo.lItem.AddDomain.arrMailboxStores
                    If Store.HomeMDB.ToLower(CultureInfo.CurrentCulture) = globalInfo.homeMDB.ToLower(CultureInfo.CurrentCulture) Then
                        GetMailboxStore = Store
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return GetMailboxStore
        End Function
        ''' <summary>
        ''' get the correct exchange choises for the user
        ''' </summary>
        ''' <param name="strMailServer"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetMailboxStore(ByVal globalInfo As Info, ByVal strMailServer As String, ByVal strMailboxStore As String) As AddExchange
            GetMailboxStore = Nothing
            Try
                For Each Store As AddExchange In globalInfo.lItem.AddDomain.arrMailboxStores
                    If Store.MailServer.ToLower(CultureInfo.CurrentCulture) = strMailServer.ToLower(CultureInfo.CurrentCulture) _
                        AndAlso Store.MailboxStore.ToLower(CultureInfo.CurrentCulture) = strMailboxStore.ToLower(CultureInfo.CurrentCulture) _
                        Then
                        GetMailboxStore = Store
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return GetMailboxStore
        End Function
        ''' <summary>
        ''' get the correct exchange choises for the user
        ''' </summary>
        ''' <param name="strHomeMDB"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetMailboxStore(ByVal globalInfo As Info, ByVal strHomeMDB As String) As AddExchange
            GetMailboxStore = Nothing
            Try
                For Each Store As AddExchange In globalInfo.lItem.AddDomain.arrMailboxStores
                    If Store.HomeMDB.ToLower(CultureInfo.CurrentCulture) = strHomeMDB.ToLower(CultureInfo.CurrentCulture) Then
                        GetMailboxStore = Store
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return GetMailboxStore
        End Function
        ''' <summary>
        ''' get the correct exchange choises for the contact
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetAdministrativeOrganization(ByVal globalInfo As Info) As AddExchange
            ' Matches by prefix of the cached legacyExchangeDN. The DN is lowercased but
            ' StringResources2.LegacyDnOrganization and LegacyDnAdminGroup are not, so they match only if they hold no
            ' uppercase letters. The first match wins.
            GetAdministrativeOrganization = Nothing
            Try
                For Each adminOrg As AddExchange In globalInfo.lItem.AddDomain.arrAdministrativeOrganizations
                    If globalInfo.legacyExchangeDN.ToLower(CultureInfo.CurrentCulture).StartsWith(StringResources2.LegacyDnOrganization _
                                    & adminOrg.ExchOrganization.ToLower(CultureInfo.CurrentCulture) _
                                    & StringResources2.LegacyDnAdminGroup _
                                    & adminOrg.AdministrativeGroup.ToLower(CultureInfo.CurrentCulture) _
                                    ) Then
                        GetAdministrativeOrganization = adminOrg
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return GetAdministrativeOrganization
        End Function
        ''' <summary>
        ''' get the correct exchange choises for the contact
        ''' </summary>
        ''' <param name="strAdministrativeOrganization"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function GetAdministrativeOrganization(ByVal globalInfo As Info, ByVal strAdministrativeOrganization As String) As AddExchange
            GetAdministrativeOrganization = Nothing
            Try
                For Each adminOrg As AddExchange In globalInfo.lItem.AddDomain.arrAdministrativeOrganizations
                    ' Example: organization Org1 with group Grp1 matches the text "org1" +
                    ' Separators.izc + "grp1" in any case.
                    If strAdministrativeOrganization.ToLower(CultureInfo.CurrentCulture) = adminOrg.ExchOrganization.ToLower(CultureInfo.CurrentCulture) & Separators.izc & adminOrg.AdministrativeGroup.ToLower(CultureInfo.CurrentCulture) Then
                        GetAdministrativeOrganization = adminOrg
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return GetAdministrativeOrganization
        End Function
#End Region
#Region "ReadForm Functions"
        ''' <summary>
        ''' Read the mail enabled items of the list
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoReadFormList(ByVal globalInfo As Info, ByVal myList As myListView) As String
            ' The result is domain-plus-sAM names joined by SettingInstringDelimiter, the format
            ' the load routines split again. It is empty when nothing qualifies.
            Dim strEmailAddressdata As String = String.Empty
            Try
                'Remove all no Exchange Elements and skip Elements without a reachable domain
                For Each myListItem As myListViewItem In myList.Items
                    ' Items that are not mail-enabled are reported and removed from the list view
                    ' itself, not only left out of the result. Items whose domain cannot be found
                    ' are reported and skipped.
                    If Not myListItem.IsExchange Then
                        Call Exits.IsNotMailEnabled(myListItem, globalInfo.IsToOutPutBox)
                        myListItem.Remove()
                    Else
                        If (New ADDomain).GetDomainFromPath(myListItem.AdsPath) Is Nothing Then
                            Call New WriteOutput().WriteToOutputBox(InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(myListItem.AdsPath))
                        Else
                            strEmailAddressdata = _
                                strEmailAddressdata _
                                & Helpers.Delimiters.SettingInstringDelimiter _
                                & (New ADDomain).GetDomainPlusSamNameFromAdsPath(myListItem.AdsPath)
                        End If
                    End If
                Next
                'Remove Splitter
                strEmailAddressdata = Replace(strEmailAddressdata, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
            Return strEmailAddressdata
        End Function
        ''' <summary>
        ''' check the value of a textbox, if not valid set the old value
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoCheckTextbox(ByVal globalInfo As Info, ByVal sTextbox As myTextbox, ByVal strProperty As String, ByVal bIsOutputBox As Boolean) As Boolean
            ' Returns True for a valid value. Otherwise the textbox is reset to the read value of
            ' the matching prop, with the identifier compared ignoring case, and False makes the
            ' calling Ok method exit with the subform still open.
            Try
                'check if the value is valid
                If DoCheckValue(sTextbox.Text, strProperty, False, bIsOutputBox) Then Return True
                'Else set old value
                For Each aProp As AddProp In globalInfo.arrPropData
                    If aProp.Identifier.ToLower(CultureInfo.CurrentCulture) = strProperty.ToLower(CultureInfo.CurrentCulture) Then
                        sTextbox.Text = aProp.OldValue
                        Exit For
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' check the value of a row, if not valid set the old value
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoCheckRow(ByVal sRow As myDataGridViewRow, ByVal strProperty As String, ByVal bIsOutputBox As Boolean) As Boolean
            ' On failure the cell goes back to the read value and False is returned. An emptied
            ' cell clears the limit and is not checked.
            Try
                'check if the value is valid, if not set old value
                If DoCheckValue(sRow.Cells(1).Value.ToString, strProperty, sRow.Cells(1).Value.ToString = String.Empty, bIsOutputBox) Then Return True
                sRow.Cells(1).Value = sRow.PropData.OldValue
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' check if a new value is corect and can be written
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function DoCheckValue(ByVal strText As String, ByVal strProperty As String, _
                                             ByVal bBool As Boolean, ByVal bIsOutputBox As Boolean) As Boolean
            Try
                'check the boolean properties to se if they ar valid
                If bBool Then Return True
                If strText <> String.Empty Then
                    'test if en integer for integer data
                    For i As Integer = 0 To strText.Length - 1
                        ' A non-empty value passes only when every character is a digit from 0 to
                        ' 9. For example "2048" passes, while "2,048", "-1" and " 5" fail.
                        Dim boolcheck As Boolean = False
                        For x As Integer = 0 To 9
                            If CStr(strText(i)) = x.ToString Then
                                boolcheck = True
                                Exit For
                            End If
                        Next
                        If boolcheck = False Then
                            Call Exits.IsNotValid(strProperty, bIsOutputBox)
                            Return False
                        End If
                    Next
                    If CDec(strText) > 2097151 Then
                        Call Exits.IsNotValid(strProperty, bIsOutputBox)
                        Return False
                    End If
                Else
                    'Test if proprty is not empty string for integers
                    If strText = String.Empty Then
                        ' An empty value is reported and rejected, so a limit that is switched on
                        ' needs a number.
                        Call Exits.IsNotValid(strProperty, bIsOutputBox)
                        Return False
                    End If
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
                Return False
            End Try
            Return True
        End Function
#End Region
#Region "Exits Functions"
        ''' <summary>
        ''' check if the data are right to create an mailbox or e-mail address
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function CheckLitemForExchange(ByVal globalInfo As Info) As Boolean
            ' Returns True only when creation may go ahead. Every other path reports the reason
            ' and returns False. Kinds other than user, group or contact always pass.
            Try
                If globalInfo.lItem.IsUser Then
                    If globalInfo.lItem.IsExchange Then
                        Call Exits.IsHasMailbox(globalInfo.lItem, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf globalInfo.lItem.MailServer = String.Empty _
                    Or globalInfo.lItem.MailMailboxStore = String.Empty _
                    Or globalInfo.lItem.MailNickName = String.Empty _
                    Then
                        Call Exits.IsMailboxMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceAliasServerorMailboxStore, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf Not CheckMailServer(globalInfo) Then
                        Call Exits.IsMailboxMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceServer, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf Not CheckMailboxStore(globalInfo) Then
                        ' This check matches on the store name alone. GetMailboxStore later
                        ' requires server and store to match together and reports a mismatch as
                        ' not created.
                        Call Exits.IsMailboxMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceMailboxStore, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    Else
                        Return True
                    End If
                ElseIf globalInfo.lItem.IsGroup Then
                    If globalInfo.lItem.IsExchange Then
                        Call Exits.AlreadyHasEmail(globalInfo.lItem, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf globalInfo.lItem.MailNickName = String.Empty _
                    Or globalInfo.lItem.MailAdministrativeorganization = String.Empty _
                    Then
                        Call Exits.IsEmailMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceAliasorAdministrativeOrganization, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf Not CheckAdministrativeOrganization(globalInfo) Then
                        Call Exits.IsEmailMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceAdministrativeOrganization, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    Else
                        Return True
                    End If
                ElseIf globalInfo.lItem.IsContact Then
                    If globalInfo.lItem.IsExchange Then
                        Call Exits.AlreadyHasEmail(globalInfo.lItem, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf globalInfo.lItem.MailNickName = String.Empty _
                        Or globalInfo.lItem.MailAdministrativeorganization = String.Empty _
                        Or globalInfo.lItem.MailTargetAddress = String.Empty _
                        Then
                        Call Exits.IsEmailMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceAliasAdministrativeOrganizationorExternalEmailAddressTargetAddress, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf Not CheckAdministrativeOrganization(globalInfo) Then
                        Call Exits.IsEmailMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceAdministrativeOrganization, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    ElseIf Not CheckTargetAddress(globalInfo) Then
                        ' CheckTargetAddress may add StringResources2.PrimarySmtpPrefix in front of
                        ' lItem.MailTargetAddress. The list item is a reference, so the creation
                        ' call that follows receives the prefixed value.
                        Call Exits.IsEmailMissingProp(globalInfo.lItem, InterfaceStrings.strFrInterfaceExternalEmailAddressTargetAddress, globalInfo.IsMessage, globalInfo.IsToOutPutBox)
                    Else
                        Return True
                    End If
                Else
                    Return True
                End If
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' checks if on the server a mailserver is present
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function CheckMailServer(ByVal globalInfo As Info) As Boolean
            Try
                For Each Server As AddExchange In globalInfo.AddDomain.arrMailServers
                    If Server.MailServer.ToLower(CultureInfo.CurrentCulture) = globalInfo.lItem.MailServer.ToLower(CultureInfo.CurrentCulture) Then
                        'Existing server
                        Return True
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' checks if on the mailserver this mailboxstore is present
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function CheckMailboxStore(ByVal globalInfo As Info) As Boolean
            Try
                For Each Store As AddExchange In globalInfo.AddDomain.arrMailboxStores
                    If Store.MailboxStore.ToLower(CultureInfo.CurrentCulture) = globalInfo.lItem.MailMailboxStore.ToLower(CultureInfo.CurrentCulture) Then
                        'Existing store on server
                        Return True
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Check if the administrativeorganisation is present in the domain
        ''' </summary>
        ''' <param name="globalInfo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function CheckAdministrativeOrganization(ByVal globalInfo As Info) As Boolean
            Try
                For Each adminOrg As AddExchange In globalInfo.AddDomain.arrAdministrativeOrganizations
                    If adminOrg.AdministrativeOrganization.ToLower(CultureInfo.CurrentCulture) = globalInfo.lItem.MailAdministrativeorganization.ToLower(CultureInfo.CurrentCulture) Then
                        'Existing administrative organization
                        Return True
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Check if the targetaddress has the syntaxes of an SMTP adress if not repair it
        ''' Check if targetaddress is not empty
        ''' </summary>
        ''' <param name="globalInfo"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function CheckTargetAddress(ByVal globalInfo As Info) As Boolean
            Try
                'check targetddress
                If globalInfo.lItem.MailTargetAddress = Nothing Then Exit Function
                If globalInfo.lItem.MailTargetAddress = String.Empty Then Exit Function
                ' This changes the list item itself, so the prefix stays for later calls.
                If Not globalInfo.lItem.MailTargetAddress.StartsWith(StringResources2.PrimarySmtpPrefix) Then
                    globalInfo.lItem.MailTargetAddress = StringResources2.PrimarySmtpPrefix & globalInfo.lItem.MailTargetAddress
                End If
                Return True
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
        ''' <summary>
        ''' Check if a proxyaddress exists
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Shared Function CheckProxyExists(ByVal globalInfo As Info, ByVal strType As String, ByVal strAddress As String) As Boolean
            'Check on adding Value
            Try
                ' Type and address must both match, ignoring case, so the same address under
                ' another type is allowed.
                For Each myListItem As myListViewItem In globalInfo.Form.myListView1.Items
                    If myListItem.SubItems(1).Text.ToLower(CultureInfo.CurrentCulture) = strType.ToLower(CultureInfo.CurrentCulture) _
                        AndAlso myListItem.SubItems(2).Text.ToLower(CultureInfo.CurrentCulture) = strAddress.ToLower(CultureInfo.CurrentCulture) Then
                        'Found an item on listview with the given proxy address
                        Call Exits.EmailExistsAsProxy(globalInfo.IsToOutPutBox)
                        Return True
                    End If
                Next
            Catch ex As Exception
                Call New ErrControl(ex).FormErCon()
            End Try
        End Function
#End Region
#Region "Exits StrPrimMail"
        ''' <summary>
        ''' Report that the exchange data were not created
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub DoCreateExchangeException(ByVal globalInfo As Info)
            ' Reports only when IsMessage is set. It then reports both the mailbox and the e-mail
            ' as not created, whatever the object kind.
            If Not globalInfo.IsMessage Then Exit Sub
            Call Exits.MailboxNotCreated(globalInfo.lItem, globalInfo.IsToOutPutBox)
            Call Exits.EmailNotCreated(globalInfo.lItem, globalInfo.IsToOutPutBox)
        End Sub
        ''' <summary>
        ''' Report that the exchange data were not migrated
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub DoMigrateExchangeException(ByVal globalInfo As Info)
            If Not globalInfo.IsMessage Then Exit Sub
            Call Exits.MailboxNotMigrated(globalInfo.lItem, globalInfo.IsToOutPutBox)
            Call Exits.EmailNotMigrated(globalInfo.lItem, globalInfo.IsToOutPutBox)
        End Sub
        ''' <summary>
        ''' Report that the exchange data were created
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub DoCreateExchangeCreated(ByVal globalInfo As Info)
            If Not globalInfo.IsMessage Then Exit Sub
            Call Exits.MailboxCreated(globalInfo.lItem, globalInfo.IsToOutPutBox)
            Call Exits.EmailCreated(globalInfo.lItem, globalInfo.IsToOutPutBox)
        End Sub
        ''' <summary>
        ''' Report that the exchange data were migrated
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub DoMigrateExchangeMigrated(ByVal globalInfo As Info)
            If Not globalInfo.IsMessage Then Exit Sub
            Call Exits.MailboxMigrated(globalInfo.lItem, globalInfo.IsToOutPutBox)
            Call Exits.EmailMigrated(globalInfo.lItem, globalInfo.IsToOutPutBox)
        End Sub
        ''' <summary>
        ''' Report that the new value is the same
        ''' </summary>
        ''' <remarks></remarks>
        Private Shared Sub DoNewIsTheSame(ByVal globalInfo As Info, ByVal aProp As AddProp)
            If Not globalInfo.IsMessage Then Exit Sub
            Call Exits.NewIsTheSame(globalInfo.lItem, aProp, globalInfo.IsToOutPutBox)
        End Sub
#End Region
#Region "Dochecks"
        ''' <summary>
        ''' check if the domain has mailbox stores and mail servers
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function Dochecks() As Boolean
            ' True means stop. The domain lists no mailbox stores or no mail servers, which the
            ' message ties to missing rights.
            If myInfo.Form.InheritedItem.AddDomain.arrMailboxStores.Count = 0 _
                Or myInfo.Form.InheritedItem.AddDomain.arrMailServers.Count = 0 Then
                Call New MessageAsker(myInfo.Form).AskMessageBox(InterfaceStrings.strFrInterfaceDomainisExchangeEnabledbutyoudonothavesufficientrights(myInfo.Form.InheritedItem.AddDomain.DnsDomain), InterfaceStrings2.strFrInterfaceInformation)
                Return True
            End If
        End Function
        ''' <summary>
        ''' check if a recipient type is choosen if dynamic dist list
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Private Function CheckOkChangeRoot() As Boolean
            ' True blocks the save. Only dynamic lists not flagged IsExch2003 are checked, and
            ' they pass when radio 4 or any of check boxes 3 to 7 is on.
            If Not myInfo.lItem.IsDynamicDistributionList Then Exit Function
            If myInfo.lItem.IsExch2003 Then Exit Function
            If myInfo.Form.myRadioButton4.Checked Then Exit Function
            If myInfo.Form.myCheckBox3.Checked _
                Or myInfo.Form.myCheckBox4.Checked _
                Or myInfo.Form.myCheckBox5.Checked _
                Or myInfo.Form.myCheckBox6.Checked _
                Or myInfo.Form.myCheckBox7.Checked _
                Then Exit Function
            Call New MessageAsker(myInfo.Form).AskMessageBox(InterfaceStrings.strFrInterfaceYouhavenotselectedarecipienttype, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End Function
#End Region
    End Class
End Namespace

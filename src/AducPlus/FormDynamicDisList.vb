' Edits a dynamic distribution list's filter through controls borrowed from a FormSecond: its five
' recipient-type checkboxes, the All/Custom radio buttons, the property tree, the values text box
' and the base-DN textbox. LoadToForm fills those controls from a stored base DN, LDAP filter,
' Exchange filter and query metadata, then snapshots the control states into initialStates. Each
' of NewExchangeQuery, NewLdapQuery and NewExchangeQueryMetaData compares the current states with
' that snapshot; when Compare returns False it returns the string given to LoadToForm, otherwise
' it rebuilds the string from the controls. For this reason LoadToForm must run before any
' builder. ButtonOK checks that a base DN and a recipient type are set, writes all four values
' into the owning form's exchange info and closes the form.
Imports System.Windows.Forms.ComboBox
Imports System.DirectoryServices
Imports Microsoft.VisualBasic.FileIO.FileSystem
Namespace AducPlus
Public Class FormDynamicDisList
    ''' <summary>
    ''' Form whose controls this class reads and writes; ButtonOK closes it.
    ''' </summary>
    Private ownerForm As FormSecond
    Private inheritedItem As myListViewItem
    Private propertyTree As myTreeView
    Private valuesBox As myRichTextBox
    ''' <summary>
    ''' These four hold the values passed to LoadToForm, and the builders overwrite them. Each
    ''' New... function returns the field, so it returns the loaded value unchanged when no rebuild
    ''' happens.
    ''' </summary>
    Private baseDN As String
    Private ldapFilter As String
    Private exchangeFilter As String
    Private queryMetadata As String
    ''' <summary>
    ''' Recipient-type bit mask read from the metadata entry that contains idq. It stays 0 when no
    ''' such entry exists.
    ''' </summary>
    Private recipientTypeMask As Integer
    ''' <summary>
    ''' Snapshot of control states taken by SaveInitialStates; every builder compares against it
    ''' before rebuilding.
    ''' </summary>
    Private initialStates As AddCompareStates
    ''' <summary>
    ''' Supplies every type and end filter fragment, plus the IsExch2003 flag that chooses between
    ''' the two layouts and the two LDAP wrapping styles.
    ''' </summary>
    Private exchangeFilters As AddExchangeFilter
    Private isCreate As Boolean
    Private radioAll As myRadioButton
    Private radioCustom As myRadioButton
    Private checkMailbox As myCheckBox
    Private checkUsers As myCheckBox
    Private checkResource As myCheckBox
    Private checkContacts As myCheckBox
    Private checkGroup As myCheckBox
    Private textBaseDN As myTextbox
    ''' <summary>
    ''' The next eight fields are scratch results, reset at the start of each build and then
    ''' assembled into ldapFilter, exchangeFilter or queryMetadata.
    ''' </summary>
    Private ldapPropFilter As String
    Private ldapTypeFilter As String
    Private exchangePropFilter As String
    Private exchangeTypeFilter As String
    Private metadataTypePart As String
    Private metadataTypeMask As Integer
    Private metadataPropPart As String
    ''' <summary>
    ''' Metadata entries with idp removed, refilled by ReadMetadataEntries and scanned by
    ''' LoadStoredValues for stored property values.
    ''' </summary>
    Private metadataEntries As ArrayList = New ArrayList
    ''' <summary>
    ''' Number of LDAP type fragments appended in the current build; WrapLdapTypeNewer uses it to
    ''' decide whether to wrap.
    ''' </summary>
    Private ldapTypeCount As Integer

#Region "New"
    ''' <summary>
    ''' The fields must be wired before the layout step, because that step reads
    ''' exchangeFilters.IsExch2003 and isCreate.
    ''' </summary>
    Sub New(ByVal sForm As FormSecond, ByVal sAddExchange As AddExchange, ByVal sIsCreate As Boolean)
        InitFields(sForm, sAddExchange, sIsCreate)
        ApplyExch2003Layout()
    End Sub
    Private Sub InitFields(ByVal form As FormSecond, ByVal exchange As AddExchange, ByVal create As Boolean)
        ownerForm = form
        exchangeFilters = New AddExchangeFilter(exchange)
        isCreate = create
        inheritedItem = form.InheritedItem
        checkMailbox = form.myCheckBox3 'Mailbox
        checkUsers = form.myCheckBox4 'Users
        checkResource = form.myCheckBox5 'Resource
        checkContacts = form.myCheckBox6 'Contacts
        checkGroup = form.myCheckBox7 'Group
        radioAll = form.myRadioButton4 'All
        radioCustom = form.myRadioButton5 'Custom
        propertyTree = form.myTreeView1
        valuesBox = form.myRichTextBox1
        textBaseDN = form.myTextbox6
    End Sub
    ''' <summary>
    ''' Only applies on Exchange 2003. Because of the isCreate guards, the caption change happens
    ''' only when creating and the hiding only when editing, so the two never both act.
    ''' </summary>
    Private Sub ApplyExch2003Layout()
        If exchangeFilters.IsExch2003 = False Then Exit Sub
        SetPublicFolderCaption()
        HideTypeControls()
    End Sub
    Private Sub SetPublicFolderCaption()
        If isCreate = False Then Exit Sub
        checkResource.Text = Localization.InterfaceStrings2.strFrInterfaceMailenabledpublicfolders
    End Sub
    Private Sub HideTypeControls()
        If isCreate = True Then Exit Sub
        'Если действие - изменение фильтра динамического, то делаем следующее:
        ownerForm.myLabel18.Visible = False
        ownerForm.myCheckBox3.Visible = False 'Mailbox
        ownerForm.myCheckBox4.Visible = False 'Users
        ownerForm.myCheckBox5.Visible = False 'Resource
        ownerForm.myCheckBox6.Visible = False 'Contacts
        ownerForm.myCheckBox7.Visible = False 'Group
        ownerForm.myRadioButton4.Visible = False 'All
        ownerForm.myRadioButton5.Visible = False 'Custom
        ownerForm.myLabel21.Visible = False
        ownerForm.myTextBox8.Visible = False
    End Sub
#End Region

#Region "LoadToForm"
    ''' <summary>
    ''' Only one of the two loaders acts: LoadEmptyFilter when queryMetadata is Nothing,
    ''' LoadExistingFilter otherwise. An empty but non-Nothing metadata string counts as an existing
    ''' filter.
    ''' </summary>
    Public Sub LoadToForm(ByVal strBaseDN As String, ByVal strLDAPFilter As String, ByVal strExchangeFilter As String, _
                          ByVal strExchQueryFilterMetadata As String)
        baseDN = strBaseDN
        ldapFilter = strLDAPFilter
        exchangeFilter = strExchangeFilter
        queryMetadata = strExchQueryFilterMetadata
        LoadEmptyFilter()
        LoadExistingFilter()
    End Sub
    ''' <summary>
    ''' A new list starts with the type checkboxes disabled and All selected. The snapshot is taken
    ''' after the tree is filled, because CollectStates includes the tree nodes.
    ''' </summary>
    Private Sub LoadEmptyFilter()
        If queryMetadata IsNot Nothing Then Exit Sub
        EnaDisCheckboxes(False)
        FillPropertyTree()
        SaveInitialStates()
        radioAll.Checked = True
    End Sub
    ''' <summary>
    ''' The order matters. The mask is parsed before the radio buttons and checkboxes read it. The
    ''' entries are read before CheckStoredNodes loads values from them. The tree is built before
    ''' nodes are checked, the text is written after that, and the snapshot is taken last so it
    ''' records the fully loaded state.
    ''' </summary>
    Private Sub LoadExistingFilter()
        If queryMetadata Is Nothing Then Exit Sub
        ReadRecipientTypeMask()
        CheckLegacyFilter()
        ReadMetadataEntries()
        SetTypeChecks(False)
        LoadBaseDN()
        LoadRadioButtons()
        LoadTypeChecks()
        FillPropertyTree()
        CheckStoredNodes()
        WriteNodes()
        SaveInitialStates()
    End Sub
    ''' <summary>
    ''' Replaces all nodes with one node per AddProp in Arrs.ArrDynamicDisList, in array order.
    ''' BeginUpdate and EndUpdate hold off redrawing while the nodes are added.
    ''' </summary>
    Private Sub FillPropertyTree()
        ownerForm.myTreeView1.BeginUpdate()
        ownerForm.myTreeView1.Nodes.Clear()
        Dim node As myTreeNode
        For Each prop As AddProp In Arrs.ArrDynamicDisList
            node = New myTreeNode(prop)
            node.Text = prop.NodeText
            ownerForm.myTreeView1.Nodes.Add(node)
        Next
        ownerForm.myTreeView1.EndUpdate()
    End Sub
    ''' <summary>
    ''' Empty metadata leaves the label unchanged. Otherwise the label is cleared and set to the
    ''' custom-or-legacy message only when the metadata lacks idr (case-insensitive test).
    ''' </summary>
    Private Sub CheckLegacyFilter()
        If queryMetadata = String.Empty Then Exit Sub
        ownerForm.myLabel22.Text = String.Empty
        If MetadataContains(Localization.Labels.idr.ToLower(System.Globalization.CultureInfo.CurrentCulture)) = True Then Exit Sub
        ownerForm.myLabel22.Text = Localization.InterfaceStrings2.strFrInterfaceThisisacustomorlegacyList
    End Sub
    ''' <summary>
    ''' Only the first entry containing idq is used; idp is removed from it before parsing. If no
    ''' entry matches, the mask keeps its current value.
    ''' </summary>
    Private Sub ReadRecipientTypeMask()
        For Each entry As String In Split(queryMetadata, Localization.Separators.iza + Localization.Labels.idp)
            If entry.Contains(Localization.Labels.idq) = True Then
                ParseRecipientTypeMask(entry.Replace(Localization.Labels.idp, String.Empty))
                Exit Sub
            End If
        Next
    End Sub
    ''' <summary>
    ''' Takes the text after the first iyx as an integer. If the separator is missing or the text is
    ''' not numeric, an exception is thrown and reported through ErrControl, and the mask is left
    ''' unchanged.
    ''' </summary>
    Private Sub ParseRecipientTypeMask(ByVal entry As String)
        Try
            recipientTypeMask = CInt(Split(entry, Localization.Separators.iyx)(1))
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Keeps every non-empty entry, including the type-mask entry. That entry does no harm because
    ''' AddStoredValue matches entries by exact property name.
    ''' </summary>
    Private Sub ReadMetadataEntries()
        metadataEntries.Clear()
        For Each entry As String In Split(queryMetadata, Localization.Separators.iza + Localization.Labels.idp)
            If entry <> String.Empty Then metadataEntries.Add(entry.Replace(Localization.Labels.idp, String.Empty))
        Next
    End Sub
    Private Sub SaveInitialStates()
        initialStates = New AddCompareStates(CollectStates)
    End Sub
    ''' <summary>
    ''' The order is always the same: the five checkboxes, the two radio buttons, then the tree
    ''' nodes in tree order. This lets the snapshot and a later call be compared position by
    ''' position.
    ''' </summary>
    Private Function CollectStates() As ArrayList
        CollectStates = New ArrayList
        CollectStates.Add(checkMailbox)
        CollectStates.Add(checkUsers)
        CollectStates.Add(checkResource)
        CollectStates.Add(checkContacts)
        CollectStates.Add(checkGroup)
        CollectStates.Add(radioAll)
        CollectStates.Add(radioCustom)
        Dim node As myTreeNode
        For Each node In propertyTree.Nodes
            CollectStates.Add(node)
        Next
    End Function
    ''' <summary>
    ''' The button is enabled only when a base DN was loaded; an empty DN leaves it as it was.
    ''' </summary>
    Private Sub LoadBaseDN()
        textBaseDN.Text = baseDN
        If textBaseDN.Text = String.Empty Then Exit Sub
        ownerForm.myButton17.Enabled = True
    End Sub
    ''' <summary>
    ''' Exactly one branch acts. If the mask equals MetaAllRecipientTypes, All is selected and the
    ''' checkboxes are disabled. Any other mask, including 0, selects Custom and enables them.
    ''' </summary>
    Private Sub LoadRadioButtons()
        SelectAllTypes()
        SelectCustomTypes()
    End Sub
    Private Sub SelectAllTypes()
        If recipientTypeMask <> Localization.NativeConstants.MetaAllRecipientTypes Then Exit Sub
        radioAll.Checked = True
        EnaDisCheckboxes(False)
    End Sub
    Private Sub SelectCustomTypes()
        If recipientTypeMask = Localization.NativeConstants.MetaAllRecipientTypes Then Exit Sub
        radioCustom.Checked = True
        EnaDisCheckboxes(True)
    End Sub
    ''' <summary>
    ''' For a custom mask, each checkbox whose flag bit is set is checked. For example, a mask of
    ''' MetaMailbox Or MetaGroup checks only Mailbox and Group. The earlier SetTypeChecks(False)
    ''' makes sure the others stay unchecked.
    ''' </summary>
    Private Sub LoadTypeChecks()
        If recipientTypeMask = Localization.NativeConstants.MetaAllRecipientTypes Then Exit Sub
        CheckMailboxFromMask()
        CheckUsersFromMask()
        CheckResourceFromMask()
        CheckContactsFromMask()
        CheckGroupFromMask()
    End Sub
    Private Sub CheckMailboxFromMask()
        ' The And is non-zero only when the flag's bits overlap the mask, and CBool turns that
        ' into True.
        If CBool(Localization.NativeConstants.MetaMailbox And recipientTypeMask) = False Then Exit Sub 'Mail
        checkMailbox.Checked = True
    End Sub
    Private Sub CheckUsersFromMask()
        If CBool(Localization.NativeConstants.MetaUser And recipientTypeMask) = False Then Exit Sub 'Users
        checkUsers.Checked = True
    End Sub
    Private Sub CheckResourceFromMask()
        If CBool(Localization.NativeConstants.MetaResource And recipientTypeMask) = False Then Exit Sub 'Resource
        checkResource.Checked = True
    End Sub
    Private Sub CheckContactsFromMask()
        If CBool(Localization.NativeConstants.MetaContact And recipientTypeMask) = False Then Exit Sub 'Contacts
        checkContacts.Checked = True
    End Sub
    Private Sub CheckGroupFromMask()
        If CBool(Localization.NativeConstants.MetaGroup And recipientTypeMask) = False Then Exit Sub 'Group
        checkGroup.Checked = True
    End Sub
    Public Sub EnaDisCheckboxes(ByVal sIsEnabled As Boolean)
        checkMailbox.Enabled = sIsEnabled
        checkUsers.Enabled = sIsEnabled
        checkResource.Enabled = sIsEnabled
        checkContacts.Enabled = sIsEnabled
        checkGroup.Enabled = sIsEnabled
    End Sub
    Private Sub SetTypeChecks(ByVal value As Boolean)
        checkMailbox.Checked = value
        checkUsers.Checked = value
        checkResource.Checked = value
        checkContacts.Checked = value
        checkGroup.Checked = value
    End Sub
    Private Sub CheckStoredNodes()
        Dim node As myTreeNode
        For Each node In propertyTree.Nodes
            CheckStoredNode(node)
        Next
    End Sub
    ''' <summary>
    ''' A node counts as stored when the metadata contains its metadata name followed by iyx,
    ''' ignoring case. IsDoNot is raised only while Checked is set. The stored values are then
    ''' copied into the node's AddProp. Any exception is reported through ErrControl and only that
    ''' node is skipped.
    ''' </summary>
    Private Sub CheckStoredNode(ByVal node As myTreeNode)
        Try
            If MetadataContains(node.PropData.ExchangeQueryMetadataName + Localization.Separators.iyx) = False Then Exit Sub
            node.IsDoNot = True
            node.Checked = True
            node.IsDoNot = False
            LoadStoredValues(node.PropData)
        Catch ex As Exception
            Dim errCtl As New ErrControl(ex)
            errCtl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Every entry is offered to the property, so several entries with the same name add several
    ''' values, in metadata order.
    ''' </summary>
    Private Sub LoadStoredValues(ByVal prop As AddProp)
        Dim entry As String
        For Each entry In metadataEntries
            AddStoredValue(prop, entry)
        Next
    End Sub
    Private Sub AddStoredValue(ByVal prop As AddProp, ByVal entry As String)
        ' This test, unlike MetadataContains, is case-sensitive. An entry is used only for the
        ' property whose metadata name is the whole text before the first iyx.
        If Split(entry, Localization.Separators.iyx)(0) <> prop.ExchangeQueryMetadataName Then Exit Sub
        ' Only the text between the first and second iyx becomes the value; any text after a
        ' second iyx is dropped. The same value goes into both the cached and the new lists.
        prop.ArrCachedValues.Add(Split(entry, Localization.Separators.iyx)(1))
        prop.ArrNewValues.Add(Split(entry, Localization.Separators.iyx)(1))
    End Sub
    ''' <summary>
    ''' Rebuilds the whole values box and its location data from scratch, one line per checked node,
    ''' in tree order.
    ''' </summary>
    Public Sub WriteNodes()
        valuesBox.Clear()
        valuesBox.arrLocationData.Clear()
        Dim node As myTreeNode
        For Each node In propertyTree.Nodes
            WriteValue(node)
        Next
    End Sub
    ''' <summary>
    ''' Writes "Identifier", SpacedEquals, the joined new values and qmq, then colours the
    ''' identifier. Unchecked nodes and nodes without a new-values list add nothing.
    ''' </summary>
    Public Sub WriteValue(ByVal sTreeNode As myTreeNode)
        If sTreeNode.Checked = False Then Exit Sub
        If sTreeNode.PropData.ArrNewValues Is Nothing Then Exit Sub
        valuesBox.AppendText(String.Concat(sTreeNode.PropData.Identifier, Localization.StringResources2.SpacedEquals, sTreeNode.PropData.ArrNewValuesToString, Localization.StringTable.qmq))
        valuesBox.MakeBlue(sTreeNode.PropData.Identifier, sTreeNode.PropData, 15)
    End Sub
#End Region

#Region "ReturnFilters"
    ''' <summary>
    ''' Reads the textbox on each call and stores the result in baseDN.
    ''' </summary>
    Public Function NewBaseDN() As String
        baseDN = textBaseDN.Text
        Return baseDN
    End Function
#Region "NewExchangeQuery"
    Public Function NewExchangeQuery() As String
        BuildExchangeQuery()
        Return exchangeFilter
    End Function
    ''' <summary>
    ''' Both fragments are built before combining. Exactly one combiner then acts, depending on
    ''' whether any property condition exists.
    ''' </summary>
    Private Sub BuildExchangeQuery()
        If initialStates.Compare(CollectStates) = False Then Exit Sub
        BuildExchangePropFilter()
        BuildExchangeTypeFilter()
        CombinePropAndTypeExchange()
        CombineTypeOnlyExchange()
    End Sub
    Private Sub CombinePropAndTypeExchange()
        If exchangePropFilter Is Nothing Then Exit Sub
        exchangeFilter = Localization.LdapFilterBuilder.strFrFilterAndAnd(exchangePropFilter, exchangeTypeFilter, exchangeFilters.ExchangeFilterEnd)
    End Sub
    Private Sub CombineTypeOnlyExchange()
        If exchangePropFilter IsNot Nothing Then Exit Sub
        exchangeFilter = Localization.LdapFilterBuilder.strFrFilterAnd(exchangeTypeFilter, exchangeFilters.ExchangeFilterEnd)
    End Sub
#Region "Prop"
    ''' <summary>
    ''' Each condition is prefixed with iyk, and then the first iyk is removed. For example,
    ''' conditions A and B give iyk A iyk B, then A iyk B. With no conditions the field stays
    ''' Nothing.
    ''' </summary>
    Private Sub BuildExchangePropFilter()
        exchangePropFilter = Nothing
        Dim node As myTreeNode
        For Each node In propertyTree.Nodes
            AppendExchangeCondition(node.PropData)
        Next
        TrimExchangePropFilter()
    End Sub
    Private Sub AppendExchangeCondition(ByVal prop As AddProp)
        If prop.ExchangeCondition Is Nothing Then Exit Sub
        exchangePropFilter = exchangePropFilter + Localization.LdapFilterBuilder.iyk + prop.ExchangeCondition
    End Sub
    Private Sub TrimExchangePropFilter()
        If exchangePropFilter Is Nothing Then Exit Sub
        ' With start 1 and count 1, Replace removes only the leading separator and keeps the rest
        ' of the string.
        exchangePropFilter = Replace(exchangePropFilter, Localization.LdapFilterBuilder.iyk, String.Empty, 1, 1)
    End Sub
#End Region
#Region "Type"
    ''' <summary>
    ''' With All selected the fragment is ExchangeFilterAll. Otherwise it is the checked type
    ''' fragments joined by iyl. Either way it is then wrapped by WrapExchangeTypeFilter.
    ''' </summary>
    Private Sub BuildExchangeTypeFilter()
        exchangeTypeFilter = Nothing
        SetExchangeAllTypes()
        AddExchangeCheckedTypes()
        WrapExchangeTypeFilter()
    End Sub
    Private Sub SetExchangeAllTypes()
        If radioAll.Checked = False Then Exit Sub
        exchangeTypeFilter = exchangeFilters.ExchangeFilterAll
    End Sub
    Private Sub AddExchangeCheckedTypes()
        If radioAll.Checked = True Then Exit Sub
        If checkMailbox.Checked = True Then AppendExchangeType(exchangeFilters.ExchangeFilterMailbox)
        If checkUsers.Checked = True Then AppendExchangeType(exchangeFilters.ExchangeFilterUser)
        If checkResource.Checked = True Then AppendExchangeType(exchangeFilters.ExchangeFilterResource)
        If checkContacts.Checked = True Then AppendExchangeType(exchangeFilters.ExchangeFilterContact)
        If checkGroup.Checked = True Then AppendExchangeType(exchangeFilters.ExchangeFilterGroup)
    End Sub
    Private Sub AppendExchangeType(ByVal typeFilter As String)
        exchangeTypeFilter = exchangeTypeFilter + Localization.LdapFilterBuilder.iyl + typeFilter
    End Sub
    ''' <summary>
    ''' With Custom selected and no box checked the fragment stays Nothing and is not wrapped.
    ''' ButtonOK's IsTypeMissing stops that case before any building.
    ''' </summary>
    Private Sub WrapExchangeTypeFilter()
        If exchangeTypeFilter Is Nothing Then Exit Sub
        exchangeTypeFilter = Localization.LdapFilterBuilder.strFrFilterDoubleHooked(Replace(exchangeTypeFilter, Localization.LdapFilterBuilder.iyl, String.Empty, 1, 1))
    End Sub
#End Region
#End Region
#Region "NewLdapQuery"
    Public Function NewLdapQuery() As String
        BuildLdapQuery()
        Return ldapFilter
    End Function
    ''' <summary>
    ''' The pieces are joined by string concatenation, in which a Nothing string counts as empty. So
    ''' a filter with no property conditions is simply LdapFilterPre, the type fragment, then
    ''' LdapFilterEnd.
    ''' </summary>
    Private Sub BuildLdapQuery()
        If initialStates.Compare(CollectStates) = False Then Exit Sub
        BuildLdapPropFilter()
        BuildLdapTypeFilter()
        ldapFilter = exchangeFilters.LdapFilterPre + ldapPropFilter + ldapTypeFilter + exchangeFilters.LdapFilterEnd
    End Sub
#Region "Prop"
    ''' <summary>
    ''' Unlike the Exchange side, LDAP conditions are joined with no separator.
    ''' </summary>
    Private Sub BuildLdapPropFilter()
        ldapPropFilter = Nothing
        Dim node As myTreeNode
        For Each node In propertyTree.Nodes
            AppendLdapCondition(node.PropData)
        Next
    End Sub
    Private Sub AppendLdapCondition(ByVal prop As AddProp)
        If prop.LdapCondition Is Nothing Then Exit Sub
        ldapPropFilter = ldapPropFilter + prop.LdapCondition
    End Sub
#End Region
#Region "Type"
    ''' <summary>
    ''' Both the count and the fragment start fresh, so repeated calls to NewLdapQuery (for example
    ''' from LoadPreview and then ButtonOK) do not accumulate.
    ''' </summary>
    Private Sub BuildLdapTypeFilter()
        ldapTypeFilter = Nothing
        ldapTypeCount = 0
        SetLdapAllTypes()
        AddLdapCheckedTypes()
    End Sub
    Private Sub SetLdapAllTypes()
        If radioAll.Checked = False Then Exit Sub
        ldapTypeFilter = exchangeFilters.LdapFilterAll
    End Sub
    Private Sub AddLdapCheckedTypes()
        If radioAll.Checked = True Then Exit Sub
        If checkMailbox.Checked = True Then AppendLdapType(exchangeFilters.LdapFilterMailbox)
        If checkUsers.Checked = True Then AppendLdapType(exchangeFilters.LdapFilterUser)
        If checkResource.Checked = True Then AppendLdapVersionedType(exchangeFilters.LdapFilterResource)
        If checkContacts.Checked = True Then AppendLdapType(exchangeFilters.LdapFilterContact)
        If checkGroup.Checked = True Then AppendLdapVersionedType(exchangeFilters.LdapFilterGroup)
        WrapLdapTypeFilter()
    End Sub
    Private Sub AppendLdapType(ByVal typeFilter As String)
        ldapTypeFilter = ldapTypeFilter + Localization.LdapFilterBuilder.strFrFilterAll(typeFilter)
        ldapTypeCount = ldapTypeCount + 1
    End Sub
    ''' <summary>
    ''' Resource and Group fragments are appended raw on Exchange 2003 and wrapped by strFrFilterAll
    ''' otherwise. The other types are always wrapped. Only one of the two helpers acts.
    ''' </summary>
    Private Sub AppendLdapVersionedType(ByVal typeFilter As String)
        AppendLdapTypeExch2003(typeFilter)
        AppendLdapTypeNewer(typeFilter)
    End Sub
    Private Sub AppendLdapTypeExch2003(ByVal typeFilter As String)
        If exchangeFilters.IsExch2003 = False Then Exit Sub
        ldapTypeFilter = ldapTypeFilter + typeFilter
        ldapTypeCount = ldapTypeCount + 1
    End Sub
    Private Sub AppendLdapTypeNewer(ByVal typeFilter As String)
        If exchangeFilters.IsExch2003 = True Then Exit Sub
        ldapTypeFilter = ldapTypeFilter + Localization.LdapFilterBuilder.strFrFilterAll(typeFilter)
        ldapTypeCount = ldapTypeCount + 1
    End Sub
    ''' <summary>
    ''' On Exchange 2003 the joined types are always wrapped with strFrFilterNotAllSpaced. On newer
    ''' versions they are wrapped only when the rules in WrapLdapTypeNewer's helpers allow it.
    ''' </summary>
    Private Sub WrapLdapTypeFilter()
        If ldapTypeFilter Is Nothing Then Exit Sub
        WrapLdapTypeExch2003()
        WrapLdapTypeNewer()
    End Sub
    Private Sub WrapLdapTypeExch2003()
        If exchangeFilters.IsExch2003 = False Then Exit Sub
        ldapTypeFilter = Localization.LdapFilterBuilder.strFrFilterNotAllSpaced(ldapTypeFilter)
    End Sub
    Private Sub WrapLdapTypeNewer()
        If exchangeFilters.IsExch2003 = True Then Exit Sub
        WrapLdapMultipleTypes()
        WrapLdapSingleGroup()
    End Sub
    ''' <summary>
    ''' For example, Mailbox and Contacts checked gives a count of 2 and is wrapped, while Users
    ''' alone gives a count of 1 and is left as is.
    ''' </summary>
    Private Sub WrapLdapMultipleTypes()
        If ldapTypeCount <= 1 Then Exit Sub 'Если возможно выбрать изменение НЕ ВСЕХ условий фильтра поиска, то... 
        ldapTypeFilter = Localization.LdapFilterBuilder.strFrFilterNotAll(ldapTypeFilter)
    End Sub
    Private Sub WrapLdapSingleGroup()
        ' A count of 1 with Group checked means the Group fragment is the only one, so only that
        ' single-type case gets the extra wrapper.
        If ldapTypeCount <> 1 Then Exit Sub
        'Else: Если выбор ограничен одним условием, то работаем с ним одним, как с Alise, PrimaryEmail и тому подобное.
        If checkGroup.Checked = False Then Exit Sub
        'Если объект типа "Группа", то еще один аргумент ограничения
        ldapTypeFilter = Localization.LdapFilterBuilder.strFrFilterNotAll(ldapTypeFilter)
    End Sub
#End Region
#End Region
#Region "NewExchangeQueryMetaData"
    Public Function NewExchangeQueryMetaData() As String
        BuildQueryMetadata()
        Return queryMetadata
    End Function
    ''' <summary>
    ''' Uses the same snapshot gate as the two filter builders, so the three strings are either all
    ''' rebuilt or all returned as loaded.
    ''' </summary>
    Private Sub BuildQueryMetadata()
        If initialStates.Compare(CollectStates) = False Then Exit Sub
        BuildMetadataTypePart()
        BuildMetadataPropPart()
        CombineMetadata()
    End Sub
    ''' <summary>
    ''' The type part comes first, then iza and idr, then the property part, in which each condition
    ''' carries its own leading iza.
    ''' </summary>
    Private Sub CombineMetadata()
        queryMetadata = metadataTypePart + Localization.Separators.iza + Localization.Labels.idr + metadataPropPart
    End Sub
    Private Sub BuildMetadataTypePart()
        metadataTypePart = Nothing
        metadataTypeMask = 0
        SetMetadataAllTypes()
        AddMetadataCheckedTypes()
        FormatMetadataTypePart()
    End Sub
    ''' <summary>
    ''' All sets the mask to MetaAllRecipientTypes; Custom sums the flags of the checked boxes.
    ''' </summary>
    Private Sub SetMetadataAllTypes()
        If radioAll.Checked = False Then Exit Sub
        metadataTypeMask = Localization.NativeConstants.MetaAllRecipientTypes
    End Sub
    Private Sub AddMetadataCheckedTypes()
        If radioAll.Checked = True Then Exit Sub
        AddMaskFlag(checkMailbox.Checked, Localization.NativeConstants.MetaMailbox)
        AddMaskFlag(checkUsers.Checked, Localization.NativeConstants.MetaUser)
        AddMaskFlag(checkResource.Checked, Localization.NativeConstants.MetaResource)
        AddMaskFlag(checkContacts.Checked, Localization.NativeConstants.MetaContact)
        AddMaskFlag(checkGroup.Checked, Localization.NativeConstants.MetaGroup)
    End Sub
    ''' <summary>
    ''' For example, Mailbox and Group checked give MetaMailbox + MetaGroup. Custom with nothing
    ''' checked gives 0.
    ''' </summary>
    Private Sub AddMaskFlag(ByVal isChecked As Boolean, ByVal flag As Integer)
        If isChecked = False Then Exit Sub
        metadataTypeMask = metadataTypeMask + flag
    End Sub
    ''' <summary>
    ''' Produces idp, idq, iyx and then the mask. This is the shape that ReadRecipientTypeMask and
    ''' ParseRecipientTypeMask read back on the next load.
    ''' </summary>
    Private Sub FormatMetadataTypePart()
        metadataTypePart = Localization.Labels.idp + Localization.Labels.idq + Localization.Separators.iyx + metadataTypeMask.ToString
    End Sub
    Private Sub BuildMetadataPropPart()
        metadataPropPart = Nothing
        Dim node As myTreeNode
        For Each node In propertyTree.Nodes
            AppendMetadataCondition(node.PropData)
        Next
    End Sub
    Private Sub AppendMetadataCondition(ByVal prop As AddProp)
        If prop.MetaDataCondition Is Nothing Then Exit Sub
        metadataPropPart = metadataPropPart + Localization.Separators.iza + prop.MetaDataCondition
    End Sub
    ''' <summary>
    ''' A case-insensitive substring test using the current culture. Its callers run only under
    ''' LoadExistingFilter, where queryMetadata is not Nothing.
    ''' </summary>
    Private Function MetadataContains(ByVal text As String) As Boolean
        If queryMetadata.ToLower(System.Globalization.CultureInfo.CurrentCulture).Contains(text.ToLower(System.Globalization.CultureInfo.CurrentCulture)) = False Then Exit Function
        Return True
    End Function
#End Region
#End Region

#Region "Other"
    ''' <summary>
    ''' Checking All disables the type checkboxes and checking Custom enables them. Any other radio
    ''' button is ignored.
    ''' </summary>
    Public Sub RadioButtonReact(ByVal sRadioButton As myRadioButton)
        If sRadioButton Is ownerForm.myRadioButton4 Then
            EnaDisCheckboxes(sRadioButton.Checked = False)
        ElseIf sRadioButton Is ownerForm.myRadioButton5 Then
            EnaDisCheckboxes(sRadioButton.Checked = True)
        End If
    End Sub
    ''' <summary>
    ''' A checked node only needs its own line appended. Unchecking clears its new values and
    ''' rewrites the whole box, because a single line cannot be removed on its own.
    ''' </summary>
    Public Sub NodeClick(ByVal sTreeNode As myTreeNode)
        If sTreeNode Is Nothing Then Exit Sub
        If sTreeNode.Checked = True Then
            WriteValue(sTreeNode)
        Else
            sTreeNode.PropData.ArrNewValues.Clear()
            WriteNodes()
        End If
    End Sub
    ''' <summary>
    ''' Runs a directory search with the current base DN and a freshly built LDAP query, which also
    ''' updates the stored fields. It lists the results and then updates the status label.
    ''' </summary>
    Public Sub LoadPreview(ByVal sForm As FormSecond)
        sForm.myListView1.BeginUpdate()
        sForm.myListView1.Items.Clear()
        Dim item As myListViewItem
        Dim api As New ADFilter(NewBaseDN, NewLdapQuery)
        For Each item In api.FindAllRetItems(sForm.myListView1)
            sForm.myListView1.Items.Add(item)
        Next
        sForm.myListView1.EndUpdate()
        Localization.Helpers.GridHelpers.ToolStrip(sForm.myListView1, sForm.myToolStripStatusLabel1)
    End Sub
#End Region

#Region "ButtonOK"
    ''' <summary>
    ''' Either failed check shows a message and returns with the form still open. The base DN is
    ''' taken directly from the textbox, and the asking form's button is enabled only after all four
    ''' values are stored.
    ''' </summary>
    Public Sub ButtonOK()
        If IsBaseDNMissing() = True Then Exit Sub
        If IsTypeMissing() = True Then Exit Sub
        ownerForm.FormExchange.myInfo.ExchangeFilter = NewExchangeQuery()
        ownerForm.FormExchange.myInfo.LDAPFilter = NewLdapQuery()
        ownerForm.FormExchange.myInfo.ExchQueryFilterMetadata = NewExchangeQueryMetaData()
        ownerForm.FormExchange.myInfo.BaseDN = ownerForm.myTextbox6.Text
        ownerForm.AskingForm.myButton1.Enabled = True
        ownerForm.Close()
    End Sub
    Private Function IsBaseDNMissing() As Boolean
        If ownerForm.myTextbox6.Text <> String.Empty Then Exit Function
        Dim asker As New MessageAsker(ownerForm)
        asker.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYouhavenotdefinedarecipientcontainer, Localization.InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
    ''' <summary>
    ''' Passes when All is selected or any of the five type boxes is checked.
    ''' </summary>
    Private Function IsTypeMissing() As Boolean
        If ownerForm.myRadioButton4.Checked = True Then Exit Function
        If ownerForm.myCheckBox3.Checked = True Then Exit Function
        If ownerForm.myCheckBox4.Checked = True Then Exit Function
        If ownerForm.myCheckBox5.Checked = True Then Exit Function
        If ownerForm.myCheckBox6.Checked = True Then Exit Function
        If ownerForm.myCheckBox7.Checked = True Then Exit Function
        Dim asker As New MessageAsker(ownerForm)
        asker.AskMessageBox(Localization.InterfaceStrings.strFrInterfaceYouhavenotselectedarecipienttype, Localization.InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function
#End Region

End Class
End Namespace

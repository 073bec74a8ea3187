' Validates or applies one row of a bulk grid against the directory, working through a list item
' built from the row's cells. Run is the only public entry point: it takes the live path or the
' test path (each leaves at once unless IsTestRun matches), then reports progress and closes any
' open entry in Finally. Both paths first locate the item, either by finding an existing object
' (modify-all) or by building a new one from the row (import from file), and then process it. The
' test path checks the row's values, writing each problem to the output box and colouring the
' offending cell. The live path creates the object if needed, then writes Exchange settings,
' attributes and home and profile folders. The methods share mItem, mEntry and the two old
' directory paths, so they must run in the order Run and ProcessItem call them.
Namespace AducPlus
''' <summary>
''' Handles exactly one grid row per instance; all per-row state lives in the fields below and is
''' filled as Run proceeds.
''' </summary>
Public Class BulkItem

    ''' <summary>
    ''' Settings shared by every row of the run: form type, test flag, search root, object category,
    ''' domain data and the owning form.
    ''' </summary>
    Private mInfo As FormBulk.Info
    ''' <summary>
    ''' Receives the progress notification once the row is done.
    ''' </summary>
    Private mAllThreads As AllThreads
    ''' <summary>
    ''' Source row; cell values are read from it, and cells are coloured on it to mark problems.
    ''' </summary>
    Private mRow As myDataGridViewRow
    ''' <summary>
    ''' Working item for the row; when it is Nothing, the later steps skip their work or report the
    ''' row as not found.
    ''' </summary>
    Private mItem As myListViewItem
    ''' <summary>
    ''' Open directory entry for an existing object; it is set only in modify-all mode when the
    ''' object is found, and it is closed in CloseEntry.
    ''' </summary>
    Private mEntry As ADEntry
    ''' <summary>
    ''' Home directory path as stored before this row is applied; DirectoryCreate receives it next
    ''' to the new path.
    ''' </summary>
    Private mOldHomeDir As String
    ''' <summary>
    ''' Profile path as stored before this row is applied; it is used in the same way as
    ''' mOldHomeDir.
    ''' </summary>
    Private mOldProfileDir As String

    ''' <summary>
    ''' Only stores its inputs; no directory access happens until Run.
    ''' </summary>
    Public Sub New(ByVal sInfo As FormBulk.Info, ByVal sFSAllThreads As AllThreads, ByVal sRow As myDataGridViewRow)
        mInfo = sInfo
        mAllThreads = sFSAllThreads
        mRow = sRow
    End Sub

    ''' <summary>
    ''' sIndex is the zero-based position of this row and sRowCount the total, used only for the
    ''' progress percentage.
    ''' </summary>
    Public Sub Run(ByVal sIndex As Int32, ByVal sRowCount As Int32)
        Try

            ' Live and test are called one after the other, but each returns at once unless
            ' IsTestRun matches, so exactly one of them does work.
            RunLive()
            RunTest()

            ' The percentage counts this row as finished. For example, index 4 of 10 rows gives
            ' (4+1)/10*100 = 50. The "/" operator yields a Double, so the result goes through CInt
            ' rounding. A row count of zero makes the value infinite, CInt then throws, and the
            ' exception lands in the Catch below.
            mAllThreads.NotifyUIDefault(CInt((sIndex + 1) / sRowCount * 100), mItem)
        Catch ex As Exception
            ' Any exception from locating, testing or applying ends this row only and is shown
            ' through ErrControl; the caller moves on.
            Dim cls As New ErrControl(ex)
            cls.FormErCon()
        Finally

            ' Runs whether or not the row failed, so the entry opened in LocateExisting does not
            ' stay open.
            CloseEntry()

        End Try
    End Sub

#Region "locating"
    Private Sub RunLive()
        ' A test run never touches the directory through this path.
        If mInfo.IsTestRun Then Exit Sub
        ' A row with no name cell value is skipped before any lookup is made.
        If Exits.ExitOnEmpty(GetCellValue(Localization.LocalizedStrings.strFrAdName), Localization.LocalizedStrings.strFrAdName, True) Then Exit Sub

        ' In modify-all mode a name that does not exist under Root ends the row here; in import
        ' mode this check always passes.
        If ItemDoesNotExist() Then Exit Sub
        LocateItem()
        ProcessItem()
    End Sub

    Private Sub RunTest()
        If Not mInfo.IsTestRun Then Exit Sub
        ' Unlike the live path, an empty name is reported through IsEmptyValue, which writes to
        ' the output and colours the name cell.
        If IsEmptyValue(GetCellValue(Localization.LocalizedStrings.strFrAdName), Localization.LocalizedStrings.strFrAdName) Then Exit Sub
        LocateItem()
        ProcessItem()
    End Sub

    ''' <summary>
    ''' Each Locate method checks the form type for itself, so only the one that matches the mode
    ''' sets mItem; if neither matches, mItem stays Nothing.
    ''' </summary>
    Private Sub LocateItem()
        LocateExisting()
        LocateNew()
    End Sub

    Private Sub ProcessItem()
        ' A restricted object is reported and left untouched; nothing is read or written for it.
        If IsRestricted() Then Exit Sub
        ' The old paths must be read before ApplyItem changes the object, and before TestItem,
        ' which passes them to DirectoryCreate.
        ReadOldDirectories()
        ' TestItem acts only in test runs, while CreateItem and ApplyItem act only in live runs,
        ' so only one side of this sequence does anything.
        TestItem()
        CreateItem()
        ApplyItem()
    End Sub

    Private Sub ReadOldDirectories()
        ' Each path is read only when the row has the matching create column; otherwise it stays
        ' empty.
        mOldHomeDir = ReadOldDirectory(Localization.LocalizedStrings.strFrCreateHomeDir, Localization.LocalizedStrings.strFrHomeDirectory)
        mOldProfileDir = ReadOldDirectory(Localization.LocalizedStrings.strFrCreateProfileDir, Localization.LocalizedStrings.strFrProfilepath)
    End Sub

    Private Sub LocateExisting()
        ' Only modify-all mode looks up an existing object; the lookup is by name, limited to Root
        ' and the object category.
        If Not mInfo.FormType.IsBulkModifyAll Then Exit Sub
        mItem = New ADFind(mInfo.Root, mInfo.ObjCategory, Localization.LocalizedStrings.strFrAdName, GetCellValue(Localization.LocalizedStrings.strFrAdName)).FindOneRetItem
        ' When no object is found, mItem stays Nothing; in a test run TestItem then reports the
        ' row as not found.
        If mItem Is Nothing Then Exit Sub
        ' The entry stays open for the rest of the row, because GetGeneratedValue and
        ' GetOriginalValue read current attribute values from it.
        mEntry = New ADEntry(mItem.AdsPath, True)
        FillSubItems()
    End Sub

    Private Sub LocateNew()
        If Not mInfo.FormType.IsBulkImportFromFile Then Exit Sub
        ' Import mode builds the item from the name cell alone; its attributes come from the
        ' sub-items added next.
        mItem = New myListViewItem(GetCellValue(Localization.LocalizedStrings.strFrAdName), String.Empty, mInfo.ObjCategory, mInfo.AddDomain)
        FillSubItems()
    End Sub

    Private Sub FillSubItems()
        Dim cell As myDataGridViewTextBoxCell
        ' Adds one sub-item per cell, in column order, before the generated ones, so the generated
        ' values can be derived from the row's own values.
        For Each cell In mRow.Cells
            AddCellSubItem(cell, cell.PropData)
        Next
        AddGeneratedSubItems()
    End Sub

    Private Sub AddCellSubItem(ByVal cell As myDataGridViewTextBoxCell, ByVal prop As AddProp)
        ' Guard for modify-all rows whose object was not found; there is nothing to attach
        ' sub-items to.
        If mItem Is Nothing Then Exit Sub
        'exclude
        If prop.Identifier = Localization.LocalizedStrings.strFrExcludeColumn Or prop.Identifier = Localization.LocalizedStrings.strFrAdName Or prop.Identifier = Localization.LocalizedStrings.strFrServer _
        Or prop.Identifier = Localization.LocalizedStrings.strFrMailboxStore Or prop.Identifier = Localization.LocalizedStrings.strFrAdministrativeOrganization Or _
        prop.Identifier = Localization.LocalizedStrings.strFrTargetAddress Then Exit Sub
        'home
        If prop.Identifier = Localization.LocalizedStrings.strFrCreateHomeDir Or prop.Identifier = Localization.LocalizedStrings.strFrHomeDirMakeOwner Or _
        prop.Identifier = Localization.LocalizedStrings.strFrHomeDirInheritance Or prop.Identifier = Localization.LocalizedStrings.strFrHomeDirRights Or _
        prop.Identifier = Localization.LocalizedStrings.strFrHomeShareCreate Or prop.Identifier = Localization.LocalizedStrings.strFrHomeDirShareName Or prop.Identifier = Localization.LocalizedStrings.strFrCopyHomeFolder Then Exit Sub
        'profile
        If prop.Identifier = Localization.LocalizedStrings.strFrCreateProfileDir Or prop.Identifier = Localization.LocalizedStrings.strFrProfileDirMakeOwner Or _
         prop.Identifier = Localization.LocalizedStrings.strFrProfileDirInheritance Or prop.Identifier = Localization.LocalizedStrings.strFrProfileDirRights Or _
         prop.Identifier = Localization.LocalizedStrings.strFrProfileShareCreate Or prop.Identifier = Localization.LocalizedStrings.strFrProfileDirShareName Or prop.Identifier = Localization.LocalizedStrings.strFrCopyProfileFolder Then Exit Sub
        ' These columns are not attribute values. The name is already the item text, the Exchange
        ' columns are read straight from the row in SetExchangeProperties, and the home and
        ' profile options are read by the directory-creation calls.
        Dim newSubItem As New mySubItem(cell.Value.ToString, prop)
        ' The cached value is what the object held before this row, or the import default. Later
        ' checks compare against it to skip lookups for values that did not change.
        newSubItem.CachedValue = GetOriginalValue(prop.Identifier)
        mItem.SubItems.Add(newSubItem)
    End Sub

    Private Sub AddGeneratedSubItems()
        ' Generated sub-items exist only in test runs, so the name, logon-name and group-type
        ' checks have a value to test even when the file has no such column.
        If Not mInfo.IsTestRun Then Exit Sub
        If mItem Is Nothing Then Exit Sub
        AddGeneratedSam()
        AddGeneratedUpnPart(Localization.LocalizedStrings.strFrUserLogonName)
        AddGeneratedUpnPart(Localization.LocalizedStrings.strFrUserLogonNameSuffix)
        AddGeneratedGroupType()
    End Sub

    Private Sub AddGeneratedSam()
        ' Only users, computers and groups carry an account name; a column supplied in the row
        ' always wins over a generated value.
        If Not (mItem.IsUser Or mItem.IsComputer Or mItem.IsGroup) Then Exit Sub
        If mItem.SubItemExists(Localization.LocalizedStrings.strFrSamAccountName) Then Exit Sub
        mItem.SubItems.Add(CreateSubItem(Localization.LocalizedStrings.strFrSamAccountName))
        ' The flag makes CheckSamExists label its message as generated.
        mItem.SamIsGenerated = True
    End Sub

    Private Sub AddGeneratedUpnPart(ByVal identifier As String)
        ' Called once for the logon name and once for its suffix. A full principal-name column, or
        ' an existing column for this part, suppresses generation.
        If Not mItem.IsUser Then Exit Sub
        If mItem.SubItemExists(Localization.LocalizedStrings.strFrUserPrincipalName) Then Exit Sub
        If mItem.SubItemExists(identifier) Then Exit Sub
        mItem.SubItems.Add(CreateSubItem(identifier))
        ' The flag makes CheckUpnExists label its message as generated.
        mItem.UPNisGenerated = True
    End Sub

    Private Sub AddGeneratedGroupType()
        If Not mItem.IsGroup Then Exit Sub
        If mItem.SubItemExists(Localization.LocalizedStrings.strFrGroupType) Then Exit Sub
        mItem.SubItems.Add(CreateSubItem(Localization.LocalizedStrings.strFrGroupType))
        ' The flag makes TestGroupType skip its check, because this value was not supplied by the
        ' row.
        mItem.GroupTypeisGenerated = True
    End Sub

    Private Function CreateSubItem(ByVal identifier As String) As mySubItem
        Dim aus As mySubItem = Nothing
        ' In modify-all mode the value comes from the object; in import mode it is derived, and
        ' GetOriginalValue is passed in as the cached value. If neither mode flag is set, the
        ' function returns Nothing.
        If mInfo.FormType.IsBulkModifyAll Then aus = New mySubItem(GetGeneratedValue(identifier), New AddProp(identifier))
        If mInfo.FormType.IsBulkImportFromFile Then aus = New mySubItem(GetGeneratedValue(identifier), GetOriginalValue(identifier), New AddProp(identifier))
        Return aus
    End Function

    Private Function GetGeneratedValue(ByVal identifier As String) As String
        Dim ret As String = String.Empty
        If mInfo.FormType.IsBulkImportFromFile Then
            ' GetVar works over mItem, which by this point already holds the row's cell sub-items.
            Dim gt As New GetVar(mItem)
            ret = gt.getIdentifier(identifier)
        End If
        If mInfo.FormType.IsBulkModifyAll Then
            ' In modify-all mode the "generated" value is simply the object's current attribute
            ' value.
            ret = mEntry.RetAttrToString(identifier)
        End If
        Return ret
    End Function

    Private Function GetOriginalValue(ByVal identifier As String) As String
        Dim ret As String = String.Empty
        If mInfo.FormType.IsBulkModifyAll Then
            ' In modify-all mode the cached value is the attribute as it stands in the directory
            ' before this row is applied.
            ret = mEntry.RetAttrToString(identifier)
        ElseIf mInfo.FormType.IsBulkImportFromFile Then
            ' A new object has no prior values, except the group type, which defaults to the
            ' global security group string so that an unchanged default compares equal.
            If identifier = Localization.LocalizedStrings.strFrGroupType Then ret = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal
        End If
        Return ret
    End Function
#End Region

#Region "buildingitem"
    Private Sub TestItem()
        ' Every check below writes its own message and colours its cell, and none of them stops
        ' the checks that follow, so one row can produce several messages.
        If Not mInfo.IsTestRun Then Exit Sub
        ' Without an item there is nothing to check; ItemNotFound has already reported the row.
        If ItemNotFound() Then Exit Sub
        CheckNames()
        ValidateNames()
        CheckLengths()
        CheckPassword()
        CheckForwardingAddress()
        CheckExchangeValue(Localization.LocalizedStrings.strFrServer, mInfo.AddDomain.arrMailServers)
        CheckExchangeValue(Localization.LocalizedStrings.strFrMailboxStore, mInfo.AddDomain.arrMailboxStores)
        CheckExchangeValue(Localization.LocalizedStrings.strFrAdministrativeOrganization, mInfo.AddDomain.arrAdministrativeOrganizations)
        CheckUniqueInDomain(Localization.LocalizedStrings.strFrEmail)
        CheckUniqueInDomain(Localization.LocalizedStrings.strFrAlias)
        ValidateUpnSuffix()
        ValidateLogonNameSuffix()
        CheckUserReference(Localization.LocalizedStrings.strFrManager)
        CheckUserReference(Localization.LocalizedStrings.strFrManagedBy)
        TestSidHistory()
        TestGroupType()
        TestMembers()
        'recipmgt
        TestMemberOf()
        TestAcceptOnlyFrom()
        TestAcceptAllExcept()
        TestSendOnBehalf()
        'profile
        TestHomeDirectory()
        TestProfileDirectory()
        'dialin
        ValidateDialIn()
        'address
        ValidateCountry()
    End Sub

    Private Sub CreateItem()
        ' Creating objects happens only in live import runs; modify-all objects already exist.
        If mInfo.IsTestRun Then Exit Sub
        If Not mInfo.FormType.IsBulkImportFromFile Then Exit Sub
        If mItem Is Nothing Then Exit Sub
        Dim cls As New ADCreate(mItem, mInfo.Root, True, True)
        If cls.CreateFromItem Then Exit Sub
        ' When creation fails, clearing mItem makes ApplyItem skip the row, so no attributes are
        ' written to an object that does not exist.
        mItem = Nothing
    End Sub

    Private Sub ApplyItem()
        If mInfo.IsTestRun Then Exit Sub
        If mItem Is Nothing Then Exit Sub
        ' Exchange setup runs before the attribute changes, and the folders are created last, once
        ' the object has its values.
        ApplyExchange(mInfo.Form.myCheckBox3.Checked)
        ApplyChanges()
        CreateHomeDirectory()
        CreateProfileDirectory()
    End Sub

    Private Sub ApplyExchange(ByVal overwrite As Boolean)
        ' Mail settings are applied only when the run is flagged as an Exchange run.
        If Not mInfo.IsExchange Then Exit Sub
        SetExchangeProperties()
        Dim cls As New FormExchange(mItem, True, True)
        If cls.CreateExchangeFromLitem Then Exit Sub
    End Sub

    Private Sub SetExchangeProperties()
        Try
            ' The Exchange columns copied onto the item depend on the object category: one
            ' category takes alias, server and mailbox store; another takes alias and
            ' administrative organisation; a third also takes the target address.
            If mInfo.ObjCategory = Localization.StringTableTwo.Message02 Then
                mItem.MailNickName = GetCellValue(Localization.LocalizedStrings.strFrAlias)
                mItem.MailServer = GetCellValue(Localization.LocalizedStrings.strFrServer)
                mItem.MailMailboxStore = GetCellValue(Localization.LocalizedStrings.strFrMailboxStore)
            ElseIf mInfo.ObjCategory = Localization.StringTableTwo.Message03 Then
                mItem.MailNickName = GetCellValue(Localization.LocalizedStrings.strFrAlias)
                mItem.MailAdministrativeorganization = GetCellValue(Localization.LocalizedStrings.strFrAdministrativeOrganization)
            ElseIf mInfo.ObjCategory = Localization.StringTableTwo.Message05 Then
                mItem.MailNickName = GetCellValue(Localization.LocalizedStrings.strFrAlias)
                mItem.MailAdministrativeorganization = GetCellValue(Localization.LocalizedStrings.strFrAdministrativeOrganization)
                mItem.MailTargetAddress = GetCellValue(Localization.LocalizedStrings.strFrTargetAddress)
            End If
        Catch ex As Exception
            ' Errors here are shown and swallowed, so ApplyChanges and the folder steps still run
            ' for the row.
            Dim cls As New ErrControl(ex)
            cls.FormErCon()
        End Try
    End Sub

    Private Sub ApplyChanges()
        Dim cls As New ADChange(mItem, True, True)
        ' Writes the row's sub-items to the object; the form's third check box is passed on as the
        ' only option.
        cls.ChangeBulk(mInfo.Form.myCheckBox3.Checked)
    End Sub

    Private Sub CreateHomeDirectory()
        ' A folder is created only when the row has the create column and it holds a true value.
        If Not HasColumn(Localization.LocalizedStrings.strFrCreateHomeDir) Then Exit Sub
        If Not CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateHomeDir)) Then Exit Sub
        Dim dU As New DirectoryCreate(mItem, True)
        ' Once the create flag is true, the owner, inheritance, share and copy columns go through
        ' CBool. A missing column reads as an empty string, which CBool rejects with an exception
        ' that ends the row in Run's Catch. Rights default to Modify when their cell is empty.
        dU.CreateDir(Localization.LocalizedStrings.strFrHomeDirectory, mOldHomeDir, GetCellValue(Localization.LocalizedStrings.strFrHomeDirectory), _
        GetCellValue(Localization.LocalizedStrings.strFrHomeDrive), CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateHomeDir)), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrHomeDirMakeOwner)), CBool(GetCellValue(Localization.LocalizedStrings.strFrHomeDirInheritance)), GetRights(Localization.LocalizedStrings.strFrHomeDirRights, Localization.SecurityPopularStrings.strFrSecurityPopularModify), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrHomeShareCreate)), GetCellValue(Localization.LocalizedStrings.strFrHomeDirShareName), CBool(GetCellValue(Localization.LocalizedStrings.strFrCopyHomeFolder)), False)
    End Sub

    ''' <summary>
    ''' Mirrors CreateHomeDirectory for the profile path. Here the rights default to FullControl,
    ''' and the home drive column is still passed.
    ''' </summary>
    Private Sub CreateProfileDirectory()
        If Not HasColumn(Localization.LocalizedStrings.strFrCreateProfileDir) Then Exit Sub
        If Not CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateProfileDir)) Then Exit Sub
        Dim dU As New DirectoryCreate(mItem, True)
        dU.CreateDir(Localization.LocalizedStrings.strFrProfilepath, mOldProfileDir, GetCellValue(Localization.LocalizedStrings.strFrProfilepath), _
        GetCellValue(Localization.LocalizedStrings.strFrHomeDrive), CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateProfileDir)), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrProfileDirMakeOwner)), CBool(GetCellValue(Localization.LocalizedStrings.strFrProfileDirInheritance)), GetRights(Localization.LocalizedStrings.strFrProfileDirRights, Localization.SecurityPopularStrings.strFrSecurityPopularFullControl), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrProfileShareCreate)), GetCellValue(Localization.LocalizedStrings.strFrProfileDirShareName), CBool(GetCellValue(Localization.LocalizedStrings.strFrCopyProfileFolder)), False)
    End Sub

    ''' <summary>
    ''' Returns True only for an exact empty string, after reporting the row and colouring the named
    ''' cell.
    ''' </summary>
    Private Function IsEmptyValue(ByVal value As String, ByVal identifier As String) As Boolean
        If Not value = String.Empty Then Return False
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowisempty(mRow.Index.ToString, identifier), True)
        mRow.SetCellColor(identifier)
        Return True
    End Function

    ''' <summary>
    ''' Reports the name, category and root used in the failed search, so the message shows where
    ''' the object was looked for.
    ''' </summary>
    Private Function ItemNotFound() As Boolean
        If mItem IsNot Nothing Then Return False
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowdoesnotexistasainpath(mRow.Index.ToString, _
        Localization.LocalizedStrings.strFrAdName, mInfo.ObjCategory, mInfo.Root), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrAdName)
        Return True
    End Function
#Region "checknames"
    ''' <summary>
    ''' The name is checked against both the name attribute and the account-name attribute, and so
    ''' is the account name. A clash in either direction is therefore caught.
    ''' </summary>
    Private Sub CheckNames()
        CheckNameExists(Localization.LocalizedStrings.strFrAdName)
        CheckNameExists(Localization.LocalizedStrings.strFrSamAccountName)
        CheckSamExists(Localization.LocalizedStrings.strFrAdName)
        CheckSamExists(Localization.LocalizedStrings.strFrSamAccountName)
        CheckUpnExists()
    End Sub

    Private Sub CheckNameExists(ByVal attribute As String)
        ' The comparison ignores case, and an unchanged name is not searched for; a modify-all row
        ' that keeps its own name does not collide with itself.
        If mItem.Text.ToLower() = mItem.CachedValue.ToString.ToLower() Then Exit Sub
        ' The search covers the whole domain subtree, not just Root, so a clash anywhere in the
        ' domain is reported.
        If Not New ADFind(mInfo.AddDomain.LdapDom, _
                          String.Empty, attribute, mItem.Text, False, False, False, System.DirectoryServices.SearchScope.Subtree).FindOneAlreadyExists(attribute) Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowalreadyexistsasinpath(mRow.Index.ToString, _
        Localization.LocalizedStrings.strFrAdName, mItem.Text, New AddProp(attribute).Identifier, mInfo.AddDomain.LdapDom), True)
        ' The name cell is coloured even when the clash was found in the account-name attribute.
        mRow.SetCellColor(Localization.LocalizedStrings.strFrAdName)
    End Sub

    Private Sub CheckSamExists(ByVal attribute As String)
        If Not (mItem.IsUser Or mItem.IsComputer Or mItem.IsGroup) Then Exit Sub
        ' The account name is compared case-insensitively with its cached value; if it is
        ' unchanged, no search is made.
        If mItem.GetValue(Localization.LocalizedStrings.strFrSamAccountName).ToLower() = mItem.GetCachedValue(Localization.LocalizedStrings.strFrSamAccountName).ToLower() Then Exit Sub
        Dim gt As New GetVar(mItem)
        If Not New ADFind(mInfo.AddDomain.LdapDom, _
                          String.Empty, attribute, gt.SamAccountName, False, False, False, System.DirectoryServices.SearchScope.Subtree).FindOneAlreadyExists(attribute) Then Exit Sub
        Dim wr As String = String.Empty
        If mItem.SamIsGenerated Then wr = Localization.InterfaceStrings.strFrInterfacegenerated
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowstrFrSamAccountNameNewGetVarRunItemSamAccountNameNewAddPropstrExistsAsIdentifierIdentifierMeInfoAddDomainLdapDom(mRow.Index.ToString, wr, _
        Localization.LocalizedStrings.strFrSamAccountName, gt.SamAccountName, New AddProp(attribute).Identifier, _
        mInfo.AddDomain.LdapDom), True)
        ' The name cell is coloured here, not the account-name cell.
        mRow.SetCellColor(Localization.LocalizedStrings.strFrAdName)
    End Sub

    Private Sub CheckUpnExists()
        If Not mItem.IsUser Then Exit Sub
        Dim gt As New GetVar(mItem)
        ' The old principal name is rebuilt by joining the cached logon name and the cached
        ' suffix, with no separator added; if the computed name equals it ignoring case, no search
        ' is made.
        Dim strF As String = mItem.GetCachedValue(Localization.LocalizedStrings.strFrUserLogonName) & mItem.GetCachedValue(Localization.LocalizedStrings.strFrUserLogonNameSuffix)
        If gt.UserPrincipalName.ToLower() = strF.ToLower() Then Exit Sub
        If Not New ADFind(mInfo.AddDomain.LdapDom, _
                          String.Empty, Localization.LocalizedStrings.strFrUserPrincipalName, gt.UserPrincipalName, False, False, False, System.DirectoryServices.SearchScope.Subtree).FindOneAlreadyExists(Localization.LocalizedStrings.strFrUserPrincipalName) Then Exit Sub
        Dim wr As String = String.Empty
        If mItem.UPNisGenerated Then wr = Localization.InterfaceStrings.strFrInterfacegenerated
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowUserPrincipalNameAlreadyExists(mRow.Index.ToString, wr, _
         Localization.LocalizedStrings.strFrUserPrincipalName, gt.UserPrincipalName, New AddProp(Localization.LocalizedStrings.strFrUserPrincipalName).Identifier, mInfo.AddDomain.LdapDom), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrAdName)
    End Sub
#End Region
#Region "checkcount"
    Private Sub CheckLengths()
        CheckUserSamLength()
        CheckComputerSamLength()
        CheckGroupSamLength()
    End Sub

    ''' <summary>
    ''' The limits are strict: the checks report names of 21 or more characters for users, 17 or
    ''' more for computers and 84 or more for groups. For example, a user account name of 21
    ''' characters is reported.
    ''' </summary>
    Private Sub CheckUserSamLength()
        If Not mItem.IsUser Then Exit Sub
        Dim gt As New GetVar(mItem)
        Dim i As String = gt.SamAccountName
        ' A Nothing account name is treated as empty, so it passes the length check.
        If i Is Nothing Then i = String.Empty
        If i.Length < 21 Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowhasmorethan20characters(mRow.Index.ToString, _
        Localization.LocalizedStrings.strFrSamAccountName, i), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrSamAccountName)
    End Sub

    Private Sub CheckComputerSamLength()
        If Not mItem.IsComputer Then Exit Sub
        Dim gt As New GetVar(mItem)
        Dim i As String = gt.SamAccountName
        If i Is Nothing Then i = String.Empty
        If i.Length < 17 Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowhasmorethan16characters(mRow.Index.ToString, _
         Localization.LocalizedStrings.strFrSamAccountName, i), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrSamAccountName)
    End Sub

    Private Sub CheckGroupSamLength()
        If Not mItem.IsGroup Then Exit Sub
        Dim gt As New GetVar(mItem)
        Dim i As String = gt.SamAccountName
        If i Is Nothing Then i = String.Empty
        If i.Length < 84 Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowhasmorethan83characters(mRow.Index.ToString, _
        Localization.LocalizedStrings.strFrSamAccountName, i), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrSamAccountName)
    End Sub
#End Region
#Region "validatename"
    Private Sub ValidateNames()
        ValidateUserSam()
        ValidateSamSymbols()
        ValidateLogonName()
    End Sub

    Private Sub ValidateUserSam()
        If Not mItem.IsUser Then Exit Sub
        Dim gt As New GetVar(mItem)
        Dim name As String = gt.SamAccountName
        ' Users are checked for one extra invalid character here; ValidateSamSymbols covers the
        ' shared set.
        If Not name.Contains(Localization.Separators.UserNameInvalidChar) Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowcontainsasymbolthatsnotallowed(mRow.Index.ToString, _
         Localization.LocalizedStrings.strFrSamAccountName, name), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrSamAccountName)
    End Sub

    Private Sub ValidateSamSymbols()
        ' Applies the same set of fourteen separator characters to users, computers and groups,
        ' and reports the row once whatever the number of hits.
        If Not (mItem.IsComputer Or mItem.IsGroup Or mItem.IsUser) Then Exit Sub
        Dim gt As New GetVar(mItem)
        Dim name As String = gt.SamAccountName
        If Not (name.Contains(Localization.Separators.SamInvalidChar1) Or name.Contains(Localization.Separators.SamInvalidChar2) Or name.Contains(Localization.Separators.SamInvalidChar3) _
        Or name.Contains(Localization.Separators.SamInvalidChar4) Or name.Contains(Localization.Separators.SamInvalidChar5) Or name.Contains(Localization.Separators.SamInvalidChar6) Or name.Contains(Localization.Separators.SamInvalidChar7) _
        Or name.Contains(Localization.Separators.SamInvalidChar8) Or name.Contains(Localization.Separators.SamInvalidChar9) Or name.Contains(Localization.Separators.SamInvalidChar10) Or name.Contains(Localization.Separators.SamInvalidChar11) Or _
        name.Contains(Localization.Separators.SamInvalidChar12) Or name.Contains(Localization.Separators.SamInvalidChar13) Or name.Contains(Localization.Separators.SamInvalidChar14)) Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowcontainsasymbolthatsnotallowed(mRow.Index.ToString, Localization.LocalizedStrings.strFrSamAccountName, name), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrSamAccountName)
    End Sub

    Private Sub ValidateLogonName()
        If Not mItem.IsUser Then Exit Sub
        Dim gt As New GetVar(mItem)
        Dim name As String = gt.UserLogonName
        ' The logon-name part is held to the same extra character rule as a user's account name,
        ' but its own cell is the one coloured.
        If Not name.Contains(Localization.Separators.UserNameInvalidChar) Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowcontainsasymbolthatsnotallowed(mRow.Index.ToString, Localization.LocalizedStrings.strFrUserLogonName, name), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrUserLogonName)
    End Sub

#End Region
    Private Sub CheckPassword()
        If Not mItem.IsUser Then Exit Sub
        ' The password is checked only when the row supplies a password column.
        If Not mItem.SubItemExists(Localization.LocalizedStrings.strFrPassword) Then Exit Sub
        ' An empty password is reported alone; the length check runs only for a non-empty value.
        If PasswordIsEmpty() Then Exit Sub
        If PasswordIsTooShort() Then Exit Sub
    End Sub

    Private Function PasswordIsEmpty() As Boolean
        If Not mItem.GetValue(Localization.LocalizedStrings.strFrPassword) = String.Empty Then Return False
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowyoumustenteraPassword(mRow.Index.ToString), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrPassword)
        Return True
    End Function

    Private Function PasswordIsTooShort() As Boolean
        ' The length is compared with the domain minimum. With a minimum of 7, a 5-character
        ' password is reported; a 7-character one passes.
        If mItem.GetValue(Localization.LocalizedStrings.strFrPassword).Length < mInfo.AddDomain.MinPwLength Then
            WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowthePasswordlengthissmallerthantheminimalpasswordlengthofrequiredwithindomain(mRow.Index.ToString, mInfo.AddDomain.MinPwLength.ToString, mInfo.AddDomain.DnsDomain), True)
            mRow.SetCellColor(Localization.LocalizedStrings.strFrPassword)
            Return True
        End If
        Return False
    End Function

    Private Sub CheckForwardingAddress()
        If Not HasColumn(Localization.LocalizedStrings.strFrForwardingAddress) Then Exit Sub
        ' The forwarding value is resolved to an item through Naming.
        Dim cl As myListViewItem = New Naming(mItem.GetValue(Localization.LocalizedStrings.strFrForwardingAddress)).ReturnItem
        ' A target in the same DNS domain must be Exchange-enabled. A target that is not found, or
        ' is found in another domain, is reported as not existing in this domain.
        If Not cl Is Nothing AndAlso _
            cl.AddDomain.DnsDomain = mItem.AddDomain.DnsDomain Then
            If cl.IsExchange Then Exit Sub
            WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowaccountisnotexchangeenabled(mRow.Index.ToString, Localization.LocalizedStrings.strFrForwardingAddress, cl.Text), True)
            mRow.SetCellColor(Localization.LocalizedStrings.strFrForwardingAddress)
        Else
            WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowdoesnotexistindomain(mRow.Index.ToString, Localization.LocalizedStrings.strFrForwardingAddress, mItem.AddDomain.DnsDomain), True)
            mRow.SetCellColor(Localization.LocalizedStrings.strFrForwardingAddress)
        End If
    End Sub

    Private Sub CheckExchangeValue(ByVal identifier As String, ByVal list As System.Collections.ArrayList)
        If Not HasColumn(identifier) Then Exit Sub
        Dim cls As AddExchange
        ' The cell value is compared case-insensitively with the matching field of each known
        ' Exchange entry; the first match ends the check with no message.
        For Each cls In list
            If identifier = Localization.LocalizedStrings.strFrServer Then
                If Not cls.MailServer.ToLower() = GetCellValue(identifier).ToLower() Then
                    Continue For
                End If
            ElseIf identifier = Localization.LocalizedStrings.strFrMailboxStore Then
                If Not cls.MailboxStore.ToLower() = GetCellValue(identifier).ToLower() Then
                    Continue For
                End If
            ElseIf identifier = Localization.LocalizedStrings.strFrAdministrativeOrganization Then
                If Not cls.AdministrativeOrganization.ToLower() = GetCellValue(identifier).ToLower() Then
                    Continue For
                End If
            End If
            Exit Sub
        Next
        ' Only when nothing matched are these called; exactly one of them reports, depending on
        ' whether the cell is empty. For example, an unknown server name gets the unknown-value
        ' message, and an empty cell gets the empty message.
        ReportUnknownValue(identifier)
        ReportEmptyValue(identifier)
    End Sub

    Private Sub ReportUnknownValue(ByVal identifier As String)
        If GetCellValue(identifier) = String.Empty Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowGetIdentifierValueFromRowisnotofaknownvalue(mRow.Index.ToString, identifier, GetCellValue(identifier)), True)
        mRow.SetCellColor(identifier)
    End Sub

    Private Sub ReportEmptyValue(ByVal identifier As String)
        If Not GetCellValue(identifier) = String.Empty Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowisempty(mRow.Index.ToString, identifier), True)
        mRow.SetCellColor(identifier)
    End Sub

    Private Sub CheckUniqueInDomain(ByVal identifier As String)
        ' Used for the e-mail and alias columns; an absent column means nothing to check.
        If Not mItem.SubItemExists(identifier) Then Exit Sub
        ' A value equal to its cached value, ignoring case, is the object's own and is not
        ' searched for.
        If mItem.GetValue(identifier).ToLower() = mItem.GetCachedValue(identifier).ToLower Then Exit Sub
        If Not New ADFind(mInfo.AddDomain.LdapDom, _
                          String.Empty, identifier, mItem.GetValue(identifier)).FindOneCheckExists Then Exit Sub
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowalreadyexistsindomain(mRow.Index.ToString, identifier, mItem.GetValue(identifier), mInfo.AddDomain.DnsDomain), True)
        mRow.SetCellColor(identifier)
    End Sub

    Private Sub CheckUserReference(ByVal identifier As String)
        If Not mItem.SubItemExists(identifier) Then Exit Sub
        ' An empty reference is allowed and not resolved.
        If mItem.GetValue(identifier) = String.Empty Then Exit Sub
        ' The reference is resolved with the category also used for mailbox objects;
        ' ReportNamingResult then judges the number of matches.
        Dim cls As New Naming(mItem.GetValue(identifier), False, False, Localization.StringTableTwo.Message02)
        ReportNamingResult(identifier, cls)
    End Sub

    Private Sub ReportNamingResult(ByVal identifier As String, ByVal found As Naming)
        ' Exactly one match is accepted. Zero matches gives the not-found message, and two or more
        ' gives the ambiguous message; either way the cell is coloured.
        If found.ReturnItems.Count = 1 Then Exit Sub
        If found.ReturnItems.Count = 0 Then
            WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowdoesnotexistasauserinpath(mRow.Index.ToString, identifier, mItem.GetValue(identifier), mInfo.AddDomain.LdapDom), True)
        Else
            WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowexistsmorethanonceasauserinpath(mRow.Index.ToString, identifier, mItem.GetValue(identifier), mInfo.AddDomain.LdapDom), True)
        End If
        mRow.SetCellColor(identifier)
    End Sub

    Private Sub TestGroupType()
        If Not mItem.IsGroup Then Exit Sub
        If Not HasColumn(Localization.LocalizedStrings.strFrGroupType) Then Exit Sub
        ' A generated group type did not come from the row, so it is not tested.
        If mItem.GroupTypeisGenerated Then Exit Sub
        Dim cls As New ADGroupType(mItem, True)
        ' Old and new values, plus the row for colouring, are handed to ADGroupType, which does
        ' the actual test.
        cls.TestRun(mItem.GetCachedValue(Localization.LocalizedStrings.strFrGroupType), mItem.GetValue(Localization.LocalizedStrings.strFrGroupType), mRow)
    End Sub

    Private Sub TestSidHistory()
        If Not HasColumn(Localization.LocalizedStrings.strFrSIDHistory) Then Exit Sub
        Dim cls As New ADSidHistory(mItem, True)
        ' SID history is tested for any object type with the column; the group type value is
        ' passed along with the form's third check box.
        cls.TestRun(mItem.GetCachedValue(Localization.LocalizedStrings.strFrSIDHistory), mItem.GetValue(Localization.LocalizedStrings.strFrSIDHistory), _
                    mInfo.Form.myCheckBox3.Checked, mRow, mItem.GetValue(Localization.LocalizedStrings.strFrGroupType))
    End Sub

    Private Sub TestMembers()
        If Not mItem.IsGroup Then Exit Sub
        If Not HasColumn(Localization.LocalizedStrings.strFrAdMembers) Then Exit Sub
        ' The member list is tested only for groups; the other membership-style columns below are
        ' tested for any object type.
        Dim cls As New ADMembership(mItem, True)
        ' All membership-style tests pass the same set of inputs: column identifier, cached value,
        ' new value, the form's third check box, the row and the group type.
        cls.TestRun(Localization.LocalizedStrings.strFrAdMembers, _
                    mItem.GetCachedValue(Localization.LocalizedStrings.strFrAdMembers), mItem.GetValue(Localization.LocalizedStrings.strFrAdMembers), _
                    mInfo.Form.myCheckBox3.Checked, mRow, mItem.GetValue(Localization.LocalizedStrings.strFrGroupType))
    End Sub

    Private Sub TestMemberOf()
        If Not HasColumn(Localization.LocalizedStrings.strFrAdMemberOf) Then Exit Sub
        Dim cls As New ADMembership(mItem, True)
        cls.TestRun(Localization.LocalizedStrings.strFrAdMemberOf, _
                    mItem.GetCachedValue(Localization.LocalizedStrings.strFrAdMemberOf), mItem.GetValue(Localization.LocalizedStrings.strFrAdMemberOf), _
                    mInfo.Form.myCheckBox3.Checked, mRow, mItem.GetValue(Localization.LocalizedStrings.strFrGroupType))
    End Sub

    Private Sub TestAcceptOnlyFrom()
        If Not HasColumn(Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom) Then Exit Sub
        Dim cls As New ADMembership(mItem, True)
        cls.TestRun(Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom, _
                    mItem.GetCachedValue(Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom), mItem.GetValue(Localization.LocalizedStrings.strFrAcceptmessagesonlyfrom), _
                    mInfo.Form.myCheckBox3.Checked, mRow, mItem.GetValue(Localization.LocalizedStrings.strFrGroupType))
    End Sub

    Private Sub TestAcceptAllExcept()
        If Not HasColumn(Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept) Then Exit Sub
        Dim cls As New ADMembership(mItem, True)
        cls.TestRun(Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, _
                    mItem.GetCachedValue(Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept), mItem.GetValue(Localization.LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept), _
                    mInfo.Form.myCheckBox3.Checked, mRow, mItem.GetValue(Localization.LocalizedStrings.strFrGroupType))
    End Sub

    Private Sub TestSendOnBehalf()
        If Not HasColumn(Localization.LocalizedStrings.strFrSendonbehalf) Then Exit Sub
        Dim cls As New ADMembership(mItem, True)
        cls.TestRun(Localization.LocalizedStrings.strFrSendonbehalf, _
                    mItem.GetCachedValue(Localization.LocalizedStrings.strFrSendonbehalf), mItem.GetValue(Localization.LocalizedStrings.strFrSendonbehalf), _
                    mInfo.Form.myCheckBox3.Checked, mRow, mItem.GetValue(Localization.LocalizedStrings.strFrGroupType))
    End Sub

    Private Sub TestHomeDirectory()
        If Not HasColumn(Localization.LocalizedStrings.strFrCreateHomeDir) Then Exit Sub
        If Not CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateHomeDir)) Then Exit Sub
        ' The gates and arguments match CreateHomeDirectory, plus the row, so the test sees the
        ' same inputs that the live run would use; the two must be changed together.
        Dim cls As New DirectoryCreate(mItem, True)
        cls.TestRun(Localization.LocalizedStrings.strFrHomeDirectory, mOldHomeDir, GetCellValue(Localization.LocalizedStrings.strFrHomeDirectory), GetCellValue(Localization.LocalizedStrings.strFrHomeDrive), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateHomeDir)), CBool(GetCellValue(Localization.LocalizedStrings.strFrHomeDirMakeOwner)), CBool(GetCellValue(Localization.LocalizedStrings.strFrHomeDirInheritance)), GetRights(Localization.LocalizedStrings.strFrHomeDirRights, Localization.SecurityPopularStrings.strFrSecurityPopularModify), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrHomeShareCreate)), GetCellValue(Localization.LocalizedStrings.strFrHomeDirShareName), CBool(GetCellValue(Localization.LocalizedStrings.strFrCopyHomeFolder)), False, mRow)
    End Sub

    Private Sub TestProfileDirectory()
        If Not HasColumn(Localization.LocalizedStrings.strFrCreateProfileDir) Then Exit Sub
        If Not CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateProfileDir)) Then Exit Sub
        ' The arguments match CreateProfileDirectory, plus the row, including the FullControl
        ' default for rights.
        Dim cls As New DirectoryCreate(mItem, True)
        cls.TestRun(Localization.LocalizedStrings.strFrProfilepath, mOldProfileDir, GetCellValue(Localization.LocalizedStrings.strFrProfilepath), GetCellValue(Localization.LocalizedStrings.strFrHomeDrive), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrCreateProfileDir)), CBool(GetCellValue(Localization.LocalizedStrings.strFrProfileDirMakeOwner)), CBool(GetCellValue(Localization.LocalizedStrings.strFrProfileDirInheritance)), GetRights(Localization.LocalizedStrings.strFrProfileDirRights, Localization.SecurityPopularStrings.strFrSecurityPopularFullControl), _
        CBool(GetCellValue(Localization.LocalizedStrings.strFrProfileShareCreate)), GetCellValue(Localization.LocalizedStrings.strFrProfileDirShareName), CBool(GetCellValue(Localization.LocalizedStrings.strFrCopyProfileFolder)), False, mRow)
    End Sub
#Region "validate"
    Private Sub ValidateDialIn()
        If Not HasColumn(Localization.LocalizedStrings.strFrmsNPAllowDialin) Then Exit Sub
        ' The cell must equal one of the allowed dial-in values, ignoring case; anything else is
        ' reported.
        For Each i As String In Arrs.ArrDialIn
            If i.ToLower() = GetCellValue(Localization.LocalizedStrings.strFrmsNPAllowDialin).ToLower() Then Exit Sub
        Next
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowisnotofvalueAllowaccessDenyaccessorControlaccessthroughRemoteAccessPolicy(mRow.Index.ToString, Localization.LocalizedStrings.strFrmsNPAllowDialin), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrmsNPAllowDialin)
    End Sub

    Private Sub ValidateCountry()
        If Not HasColumn(Localization.LocalizedStrings.strFrCountry) Then Exit Sub
        Dim ret As String = GetCellValue(Localization.LocalizedStrings.strFrCountry)
        ' The cell must equal a known country name, ignoring case.
        For Each cls As AddCountry In Arrs.ArrCountry
            If cls.CountryName.ToLower() = ret.ToLower Then Exit Sub
        Next
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowisnotofaknownvalue(mRow.Index.ToString, Localization.LocalizedStrings.strFrCountry), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrCountry)
    End Sub

    Private Sub ValidateUpnSuffix()
        If Not HasColumn(Localization.LocalizedStrings.strFrUserPrincipalName) Then Exit Sub
        For Each i As String In mItem.AddDomain.arrUPNSuffixes
            ' This is a substring test: the principal name passes if it contains any known suffix
            ' anywhere, ignoring case. With an empty suffix list, every row that has the column is
            ' reported.
            If GetCellValue(Localization.LocalizedStrings.strFrUserPrincipalName).ToLower().Contains(i.ToLower()) Then Exit Sub
        Next
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowdoesnotcontainaknownsuffix(mRow.Index.ToString, Localization.LocalizedStrings.strFrUserPrincipalName), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrUserPrincipalName)
    End Sub

    Private Sub ValidateLogonNameSuffix()
        If Not HasColumn(Localization.LocalizedStrings.strFrUserLogonNameSuffix) Then Exit Sub
        For Each i As String In mItem.AddDomain.arrUPNSuffixes
            ' Unlike the principal-name check, the suffix column must equal a known suffix
            ' exactly, ignoring case.
            If GetCellValue(Localization.LocalizedStrings.strFrUserLogonNameSuffix).ToLower() = i.ToLower Then Exit Sub
        Next
        WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowisnotaknownvalue(mRow.Index.ToString, Localization.LocalizedStrings.strFrUserLogonNameSuffix), True)
        mRow.SetCellColor(Localization.LocalizedStrings.strFrUserLogonNameSuffix)
    End Sub
#End Region

    Private Function HasColumn(ByVal identifier As String) As Boolean
        ' Lets callers tell a missing column from an empty one, which GetCellValue cannot do.
        For Each cellwrite As myDataGridViewTextBoxCell In mRow.Cells
            If cellwrite.PropData.Identifier = identifier Then Return True
        Next
        Return False
    End Function

    Private Function GetCellValue(ByVal identifier As String) As String
        Dim cellValue As String = String.Empty
        ' The first cell with the identifier wins; a missing column returns an empty string.
        For Each cell As myDataGridViewTextBoxCell In mRow.Cells
            If cell.PropData.Identifier = identifier Then
                cellValue = cell.Value.ToString
                Exit For
            End If
        Next
        Return cellValue
    End Function

    Private Sub WriteMessage(ByVal message As String, ByVal toOutput As Boolean)
        ' Every call in this class passes True, so messages go to the output box rather than a
        ' dialog.
        If toOutput Then
            Dim cx As New WriteOutput
            cx.WriteToOutputBox(message)
        Else
            Dim x As New MessageAsker(mInfo.Form)
            x.AskMessageBox(message, Localization.InterfaceStrings2.strFrInterfaceInformation)
        End If
    End Sub

    Private Function ReadOldDirectory(ByVal column As String, ByVal attribute As String) As String
        Dim k As String = String.Empty
        ' Import mode never reads old paths, since the object does not exist yet.
        If HasColumn(column) AndAlso Not mInfo.FormType.IsBulkImportFromFile AndAlso mItem IsNot Nothing Then
            ' This opens its own entry from the item's path rather than reusing mEntry.
            Dim pr As New ADEntry(mItem.AdsPath)
            k = pr.RetAttrToString(attribute)
        End If
        Return k
    End Function

    Private Function GetRights(ByVal column As String, ByVal defaultRight As String) As AddRight
        Dim cx As New AddRight(defaultRight)
        ' An empty or missing rights cell falls back to the default right passed in by the caller.
        If Not GetCellValue(column) = String.Empty Then
            cx = New AddRight(GetCellValue(column))
        End If
        Return cx
    End Function

    Private Sub CloseEntry()
        ' mEntry is set only for found modify-all objects, so most rows return here.
        If mEntry Is Nothing Then Exit Sub
        mEntry.DoCloseConn()
    End Sub

    Private Function ItemDoesNotExist() As Boolean
        ' Only modify-all mode requires the object to exist already.
        If Not mInfo.FormType.IsBulkModifyAll Then Return False
        If Exits.ExitOnDoesNotExist(GetCellValue(Localization.LocalizedStrings.strFrAdName), mInfo.Root, True) Then Return True
        Return False
    End Function

    Private Function IsRestricted() As Boolean
        ' Without an item there is nothing to restrict; the test path then reports the row as not
        ' found.
        If mItem Is Nothing Then Return False
        Dim cls As New AppIsRestricted(mItem.AdsPath)
        ' A restricted object is reported with the profile name of the current application user.
        If cls.GetIsRestricted Then
            WriteMessage(Localization.InterfaceStrings.strFrInterfaceOnrowcannotbeadjustedduetoaccessrestrictionswhichhavebeensetbyprofile(mRow.Index.ToString, Localization.LocalizedStrings.strFrAdName, _
            mItem.Text, Localization.Helpers.AppHelper.AppUser.ProfileGroup.ProfileName), True)
            mRow.SetCellColor(Localization.LocalizedStrings.strFrAdName)
            Return True
        End If
        Return False
    End Function
#End Region

End Class
End Namespace

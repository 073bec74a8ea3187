' Drives an Active Directory search window: it fills the window's domain combo box, then turns the
' text typed into its search boxes into directory queries and adds the results to the window's
' list view. LoadToForm picks the domains to offer through a fallback chain and binds them before
' showing the window. DoSearchAd sends each filled box to StartSearch, and Analyze passes a
' FindData structure through a fixed series of steps. Those steps set its flags, rewrite its
' search terms (known SIDs, GUIDs, IP addresses), pick the LDAP root, query through ADFind and the
' remote SAM form, and fill the list. The FindData value is a copy, so each step that changes
' scalar fields must hand it back for reassignment.
Imports System.Globalization
Imports System.Net
Imports System.Text
Imports Localization

Namespace AducPlus

Public Class FormAdSearch

#Region " Definitions "
    
    ''' <summary>
    ''' The search window this class drives; every method reads its controls and form type, and the
    ''' constructor sets it.
    ''' </summary>
    Private mSearchForm As FormSecond
    ''' <summary>
    ''' Domains bound to myComboBox2. SetDomainList must set it before BindDomainCombo, which binds
    ''' it and reads its count.
    ''' </summary>
    Private arrDomains As ArrayList
    
    Public Sub New(ByVal sForm As FormSecond)
        mSearchForm = sForm
    End Sub
    
#End Region
    
#Region " LoadToForm "
    
    ''' <summary>
    ''' Marks the window as ownerless, fills and binds the domain combo, then shows the window. Any
    ''' exception in these steps goes to ErrControl and the window is not shown.
    ''' </summary>
    Public Sub LoadToForm()
        Try
            SetNoOwner()
            LoadDomains()
            
            mSearchForm.Show()
            
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
    End Sub
    
    Private Sub SetNoOwner()
        mSearchForm.FormType.IsNoOwner = True
    End Sub
    
    ''' <summary>
    ''' Each loader returns False when the form type does not match it, or when it has nothing to
    ''' offer, so control falls through to the next. LoadAllDomains is the final fallback and always
    ''' binds something.
    ''' </summary>
    Private Sub LoadDomains()
        
        If LoadMenuDomain() Then Return
        If LoadManagerDomain() Then Return
        If LoadSidHistoryDomains() Then Return
        
        LoadAllDomains()
    End Sub
    
    ''' <summary>
    ''' Menu-launched search: the title uses the inherited item's text, and the only domain offered
    ''' is that item's own. With one entry, BindDomainCombo disables the combo.
    ''' </summary>
    Private Function LoadMenuDomain() As Boolean
        
        If Not mSearchForm.FormType.TypeIsSearchAdAndMenu Then Return Nothing
        
        DirectCast(mSearchForm, Form).Text = InterfaceStrings2.strFrInterfaceSearchin( mSearchForm.InheritedItem.Text )
        
        Dim arrAddDomainsCurrent As New ArrayList
        With arrAddDomainsCurrent
            .Add( mSearchForm.InheritedItem.AddDomain )
        End With
        
        SetDomainList( arrAddDomainsCurrent )
        BindDomainCombo( mSearchForm.InheritedItem.AddDomain )
        
        Return True
    End Function
    
    ''' <summary>
    ''' Manager search: like the menu case, but the title shows the item's DNS domain name.
    ''' </summary>
    Private Function LoadManagerDomain() As Boolean
        
        If Not mSearchForm.FormType.TypeIsSearchAdAndManager Then Return Nothing
        
        DirectCast(mSearchForm, Form).Text = InterfaceStrings2.strFrInterfaceSearchin( mSearchForm.InheritedItem.AddDomain.DnsDomain )
        
        Dim arrAddDomainsCurrent As New ArrayList
        With arrAddDomainsCurrent
            .Add( mSearchForm.InheritedItem.AddDomain )
        End With
        
        SetDomainList( arrAddDomainsCurrent )
        BindDomainCombo( mSearchForm.InheritedItem.AddDomain )
        
        Return True
    End Function
    
    ''' <summary>
    ''' SID-history search offers the domains GetForeignDomains returns for the item's domain. An
    ''' empty result returns False, so LoadDomains falls back to all domains.
    ''' </summary>
    Private Function LoadSidHistoryDomains() As Boolean
        
        If Not mSearchForm.FormType.TypeIsSearchAdAndSidHistory Then Return Nothing
        
        DirectCast(mSearchForm, Form).Text = InterfaceStrings2.strFrInterfaceSpaceSearch
        
        Dim AForeign As New GetForeignDomains
        Dim arrAddDomainsOut As ArrayList = AForeign(mSearchForm.InheritedItem.AddDomain)
        
        If arrAddDomainsOut.Count <= 0 Then Return Nothing
        
        SetDomainList( arrAddDomainsOut )
        ' arrDomains is read here, so SetDomainList has to run first; the first foreign domain
        ' becomes the selection.
        BindDomainCombo( DirectCast(arrDomains(0), AddDomain) )
        
        Return True
    End Function
    
    Private Sub LoadAllDomains()
        
        mSearchForm.Text = InterfaceStrings2.strFrInterfaceSpaceSearch
        
        ' Offers the shared domain drop-down list and preselects the current root domain.
        SetDomainList( Helpers.Delimiters.ArrDropDomainsMinus )
        BindDomainCombo( Helpers.Delimiters.CurrentRoot )
    End Sub
    
    Private Sub SetDomainList(ByVal arrAddDomainsCurrent As ArrayList)
        arrDomains = arrAddDomainsCurrent
    End Sub
    
    ''' <summary>
    ''' A new BindingContext gives the combo its own currency manager, so its selection does not
    ''' follow any other control bound to the same list. SelectedItem must match an object in
    ''' arrDomains to take effect. A list of exactly one domain locks the combo.
    ''' </summary>
    Private Sub BindDomainCombo(ByVal aAddDomain As AddDomain)
        mSearchForm.myComboBox2.BindingContext = New BindingContext
        mSearchForm.myComboBox2.DataSource     = arrDomains
        mSearchForm.myComboBox2.DisplayMember  = ResourceStrings.ResourceStringLowerA
        mSearchForm.myComboBox2.SelectedItem   = aAddDomain
        
        If arrDomains.Count = 1 Then mSearchForm.myComboBox2.Enabled = False
    End Sub
    
#End Region

#Region " DoSearchAd "
    
    Public Sub DoSearchAd()
        
        ' Results are cleared before the empty-text check, so a search with all boxes empty still
        ' clears the status text, and clears the list unless myCheckBox1 is checked.
        ClearResults( mSearchForm )
        If Not HasSearchText() Then Return
        
        ' A box with one line is handled only by the single-line pass, and a box with two or more
        ' lines only by the multi-line pass, so each box searches once.
        SearchSingleLines()
        SearchMultiLines()
        
        Helpers.GridHelpers.ToolStrip( mSearchForm.myListView1, mSearchForm.myToolStripStatusLabel1 )
    End Sub
    
    Private Shared Sub ClearResults(ByVal aForm As FormSecond)
        aForm.myToolStripStatusLabel1.Text = String.Empty
        
        ' With myCheckBox1 checked, earlier results stay in the list and new hits are added after
        ' them.
        If aForm.myCheckBox1.Checked = True Then Exit Sub
        
        aForm.myListView1.Items.Clear()
    End Sub
    
#Region " Fill "
    
    Private Sub SearchSingleLines()
        SearchSingleLine(mSearchForm.myRichTextBox1, LocalizedStrings.strFrAdName)
        SearchSingleLine(mSearchForm.myRichTextBox6, LocalizedStrings.strFrSamAccountName)
        SearchSingleLine(mSearchForm.myRichTextBox2, LocalizedStrings.strFrLastname)
        SearchSingleLine(mSearchForm.myRichTextBox3, LocalizedStrings.strFrTelephoneNumber)
        SearchSingleLine(mSearchForm.myRichTextBox4, LocalizedStrings.strFrEmail)
        
        ' myRichTextBox5 searches whichever attribute is chosen in myComboBox1, so that combo
        ' needs a selected AddProp.
        Dim aAddProp As AddProp = DirectCast(mSearchForm.myComboBox1.SelectedItem, AddProp)
        SearchSingleLine(mSearchForm.myRichTextBox5, aAddProp.Identifier)
    End Sub
    
    Private Sub SearchSingleLine(ByVal aBox As myRichTextBox, ByVal Identifier As String)
        
        If aBox.Lines.Length >= 2 Then Return
        
        StartSearch(mSearchForm, aBox.Text, Identifier)
    End Sub
    
    Private Sub SearchMultiLines()
        SearchMultiLine(mSearchForm.myRichTextBox1, LocalizedStrings.strFrAdName)
        SearchMultiLine(mSearchForm.myRichTextBox6, LocalizedStrings.strFrSamAccountName)
        SearchMultiLine(mSearchForm.myRichTextBox2, LocalizedStrings.strFrLastname)
        SearchMultiLine(mSearchForm.myRichTextBox3, LocalizedStrings.strFrTelephoneNumber)
        SearchMultiLine(mSearchForm.myRichTextBox4, LocalizedStrings.strFrEmail)
        
        Dim aAddProp As AddProp = DirectCast(mSearchForm.myComboBox1.SelectedItem, AddProp)
        SearchMultiLine(mSearchForm.myRichTextBox5, aAddProp.Identifier)
    End Sub
    
    ''' <summary>
    ''' Joins the box's lines into one entry. For the lines "a" and "b", and the delimiter written
    ''' as D, the builder holds "DaDb". Replace with start 1 and count 1 removes only the leading D,
    ''' giving "aDb". Lines equal to MemberLineMarker are left out; blank lines are still joined.
    ''' </summary>
    Private Sub SearchMultiLine(ByVal aBox As myRichTextBox, ByVal Identifier As String)
        
        If aBox.Lines.Length < 2 Then Return
        
        Dim Sb As New StringBuilder
        For Each item As String In aBox.Lines
            If item = StringTable.MemberLineMarker() Then
                Continue For
            End If
            
            Sb.Append( Helpers.Delimiters.SettingInstringDelimiter & item )
        Next
        
        StartSearch(mSearchForm, Replace(Sb.ToString, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1), Identifier)
    End Sub
    
    ''' <summary>
    ''' Empty entries are dropped here, so Analyze always receives some text.
    ''' </summary>
    Private Sub StartSearch(ByVal aForm As FormSecond, ByVal SearchEntry As String, ByVal Identifier As String)
        If SearchEntry = String.Empty Then Return
        
        Analyze( New FindData(aForm, SearchEntry, Identifier) )
    End Sub
    
#End Region
    
#Region " Analyze "
    
    ''' <summary>
    ''' The order matters. The flags are set before ResolveIpAddresses, which overrides Identifier,
    ''' IsExact and ObjCategory. ReplaceKnownSids runs while an IP search still carries its own
    ''' identifier, so resolved host names are not swapped for SIDs. GetRoot runs before FindItems,
    ''' which needs Root.
    ''' </summary>
    Private Sub Analyze(ByVal aImportData As FindData)
        
        If IsDeletedSearchDenied( aImportData ) Then Return
        
        aImportData.IsDontSplit                = GetIsDontSplit(aImportData)
        aImportData.arrDo                      = SplitSearchEntry(aImportData)
        aImportData.IsTombstone                = GetIsTombstone( aImportData )
        aImportData.IsExact                    = GetIsExact( aImportData )
        ' FindData is a structure, so these helpers change a copy, and the reassignment keeps
        ' their changes to Identifier, IsExact and ObjCategory.
        aImportData                            = ReplaceKnownSids(aImportData)
        aImportData                            = ConvertGuids(aImportData)
        aImportData                            = ResolveIpAddresses(aImportData)
        aImportData.IsToOutputbox              = GetIsToOutputbox( aImportData )
        aImportData.IsGeneric                  = GetIsGeneric( aImportData )
        aImportData.IsToUpper                  = GetIsToUpper( aImportData )
        aImportData.Root                       = GetRoot( aImportData )
        aImportData.arrItems                   = FindItems( aImportData )
        aImportData.arrItems                   = AddLocalItems( aImportData )
        
        ResetExactForIpAddress( aImportData )
        SetExactForListedIdentifiers( aImportData )
        AddItemsToList(aImportData)
    End Sub
    
    ''' <summary>
    ''' Members, member-of and e-mail address searches keep the whole entry as one term. Every other
    ''' identifier falls through and returns the default False.
    ''' </summary>
    Private Function GetIsDontSplit(ByVal aImportData As FindData) As Boolean
        If aImportData.Identifier = LocalizedStrings.strFrAdMembers Or
           aImportData.Identifier = LocalizedStrings.strFrAdMemberOf Or
           aImportData.Identifier = LocalizedStrings.strFrEmailAddresses Then
            
            Return True
        End If
    End Function
    
    Private Function GetIsTombstone(ByVal aImportData As FindData) As Boolean
        If aImportData.Identifier <> LocalizedStrings.strFrDeletedObject Then Return Nothing
        
        Return True
    End Function
    
    ''' <summary>
    ''' The listed identifiers fall out of the Select and return False. Any other identifier is
    ''' exact unless myRadioButton2 is checked. This replaces the value the FindData constructor
    ''' read from myRadioButton1.
    ''' </summary>
    Private Function GetIsExact(ByVal aImportData As FindData) As Boolean
        Select Case aImportData.Identifier
            Case LocalizedStrings.strFrDeletedObject,
                 LocalizedStrings.strFrAdMembers,
                 LocalizedStrings.strFrAdMemberOf,
                 LocalizedStrings.strFrEmailAddresses,
                 LocalizedStrings.strFrManager,
                 LocalizedStrings.strFrManagedBy,
                 LocalizedStrings.strFrUserLogonName,
                 LocalizedStrings.strFrUserLogonNameSuffix,
                 LocalizedStrings.strFrType,
                 LocalizedStrings.strFrGroupType,
                 LocalizedStrings.strFrADLocation,
                 LocalizedStrings.strFrIsCriticalSystemObject,
                 LocalizedStrings.strFrHomeDirectory,
                 LocalizedStrings.strFrProfilepath
                
            Case Else
                
                If Not aImportData.Form.myRadioButton2.Checked Then
                    Return True
                End If
        End Select
    End Function
    
    ''' <summary>
    ''' True when the entry split into more than one term; ADFind receives it as a constructor
    ''' argument.
    ''' </summary>
    Private Function GetIsToOutputbox(ByVal aImportData As FindData) As Boolean
        If aImportData.arrDo.Count > 1 Then Return True
    End Function
    
    ''' <summary>
    ''' Only the critical-system-object identifier turns off the generic flag and turns on the
    ''' upper-case flag; the two functions are complements.
    ''' </summary>
    Private Function GetIsGeneric(ByVal aImportData As FindData) As Boolean
        If aImportData.Identifier = LocalizedStrings.strFrIsCriticalSystemObject Then Return Nothing
        
        Return True
    End Function
    
    Private Function GetIsToUpper(ByVal aImportData As FindData) As Boolean
        If aImportData.Identifier <> LocalizedStrings.strFrIsCriticalSystemObject Then Return Nothing
        
        Return True
    End Function
    
    ''' <summary>
    ''' Terms that are empty after the split are dropped, so two delimiters in a row add nothing. A
    ''' DontSplit entry is kept as typed, without passing through Misc.DoString.
    ''' </summary>
    Private Function SplitSearchEntry(ByVal aImportData As FindData) As ArrayList
        Dim arrReturn As New ArrayList
        
        If aImportData.IsDontSplit Then
            arrReturn.Add( aImportData.SearchEntry )
            Return arrReturn
        End If
        
        For Each Item As String In Split( Misc.DoString(aImportData.SearchEntry), Helpers.Delimiters.SettingSearchDelimiter )
            If Item <> String.Empty Then arrReturn.Add( Item )
        Next
        
        Return arrReturn
    End Function
    
    ''' <summary>
    ''' An IP search becomes an exact name search: each address is replaced by the computer name it
    ''' resolves to, and ObjCategory is set to StringTableTwo.Message04.
    ''' </summary>
    Private Function ResolveIpAddresses(ByVal aImportData As FindData) As FindData
        If aImportData.Identifier <> LocalizedStrings.strFrIPAddress Then Return aImportData
        
        aImportData.Identifier  = LocalizedStrings.strFrAdName
        aImportData.IsExact     = True
        aImportData.ObjCategory = StringTableTwo.Message04
        
        For iC As Integer = 0 To aImportData.arrDo.Count - 1
            aImportData.arrDo(iC) = GetComputerName( aImportData.arrDo(iC).ToString )
        Next
        
        Return aImportData
    End Function
    
    ''' <summary>
    ''' Starts from ConfigTextTwelve, which FindItems skips. An address that fails to resolve, or
    ''' whose host name equals the address, therefore produces no query. A failure also shows a
    ''' message box. On success only the part before the first HostNameSeparator is kept.
    ''' </summary>
    Private Function GetComputerName(ByVal Address As String) As String
        Dim strComputerName As String = ConfigTexts.ConfigTextTwelve
        
        Try
            Dim IPHostEntry As IPHostEntry = Dns.GetHostEntry( Address )
            
            If IPHostEntry.HostName IsNot Nothing AndAlso IPHostEntry.HostName <> Address Then
                Dim strHostnameArr() As String = Split( IPHostEntry.HostName.ToString, Separators.HostNameSeparator )
                strComputerName = strHostnameArr(0)
            End If
            
        Catch ex As Exception
            Dim msg As New MessageAsker(Nothing)
            msg.AskMessageBox(InterfaceStrings.strFrInterfaceNoobjectBracketsbracketfound, InterfaceStrings2.strFrInterfaceInformation)
        End Try
        
        Return strComputerName
    End Function
    
    ''' <summary>
    ''' Each typed GUID string is converted by GuidFormatter.ConvertStrGuidToHex before it is
    ''' queried.
    ''' </summary>
    Private Function ConvertGuids(ByVal aImportData As FindData) As FindData
        If aImportData.Identifier <> LocalizedStrings.strFrObjectGUID Then Return aImportData
        
        For iC As Integer = 0 To aImportData.arrDo.Count - 1
            aImportData.arrDo(iC) = Helpers.GuidFormatter.ConvertStrGuidToHex( aImportData.arrDo(iC).ToString )
        Next
        
        Return aImportData
    End Function
    
    ''' <summary>
    ''' For name searches, a term that matches a known foreign principal's name is replaced by that
    ''' principal's SID. The match ignores case under the current culture, and the first match wins.
    ''' </summary>
    Private Function ReplaceKnownSids(ByVal aImportData As FindData) As FindData
        If aImportData.Identifier <> LocalizedStrings.strFrAdName Then Return aImportData
        
        For iC As Integer = 0 To aImportData.arrDo.Count - 1
            
            For Each CurrItem As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
                
                If Not aImportData.arrDo(iC).ToString.ToLower(CultureInfo.CurrentCulture) = CurrItem.Name.ToLower(CultureInfo.CurrentCulture) Then Continue For
                
                aImportData.arrDo(iC) = CurrItem.SID
                
                Exit For
            Next
        Next
        
        Return aImportData
    End Function
    
    ''' <summary>
    ''' A menu search is rooted at the inherited item's ADsPath; every other search uses the LDAP
    ''' path of the domain selected in myComboBox2.
    ''' </summary>
    Private Function GetRoot(ByVal aImportData As FindData) As String
        Dim rReturn As String = String.Empty
        
        If aImportData.Form.FormType.TypeIsSearchAdAndMenu Then
            rReturn = aImportData.Form.InheritedItem.AdsPath
            
        Else
            rReturn = DirectCast(aImportData.Form.myComboBox2.SelectedItem, AddDomain).LdapDom
            
        End If
        
        Return rReturn
    End Function
    
    Private Function FindItems(ByVal aImportData As FindData) As ArrayList
        Dim arrReturn As New ArrayList
        
        ' In exact mode IsSpecialName holds for at most one of the two calls, so each term adds at
        ' most one entry. That entry may be Nothing when nothing is found, and AddItemsToList
        ' skips it.
        If aImportData.IsExact Then
            For Each CurrSearchPhase As String In aImportData.arrDo
                If CurrSearchPhase = ConfigTexts.ConfigTextTwelve Then
                    Continue For
                End If
                
                AddSpecialItem(aImportData, arrReturn, CurrSearchPhase)
                
                AddExactItem(aImportData, arrReturn, CurrSearchPhase)
            Next
            
        Else
            ' In the non-exact mode every match from FindAllRetItems is collected for each term.
            For Each CurrSearchPhase As String In aImportData.arrDo
                If CurrSearchPhase = ConfigTexts.ConfigTextTwelve Then Continue For
                
                Dim AFind As New ADFind(aImportData.Root, aImportData.ObjCategory, aImportData.Identifier, CurrSearchPhase, aImportData.IsTombstone, aImportData.IsMessage, aImportData.IsToOutputbox)
                For Each CurrObject As myListViewItem In AFind.FindAllRetItems(aImportData.Lview, aImportData.IsGeneric)
                    arrReturn.Add(CurrObject)
                Next
            Next
        End If
        
        Return arrReturn
    End Function
    
    ''' <summary>
    ''' Only for the special account name in a share-permissions request. If the directory has no
    ''' such object, a placeholder item carrying the term as its SID is added and marked
    ''' IsDoNotOpen.
    ''' </summary>
    Private Sub AddSpecialItem(ByVal aImportData As FindData, ByVal arrItems As ArrayList, ByVal strSearchPhase As String)
        
        If Not IsSpecialName(aImportData.Identifier, strSearchPhase) Then Exit Sub
        If Not mSearchForm.AskingForm.FormType.IsSharePermissions Then Exit Sub
        
        Dim AFind     As New ADFind(aImportData.Root, aImportData.ObjCategory, aImportData.Identifier, strSearchPhase, aImportData.IsTombstone, aImportData.IsMessage, aImportData.IsToOutputbox)
        Dim CurrFound As myListViewItem = AFind.FindOneRetItem(aImportData.Lview)
        
        If CurrFound Is Nothing Then
            CurrFound             = New myListViewItem(AltStringResources.Value001, String.Empty, StringTableTwo.Message03, Helpers.Delimiters.Root)
            CurrFound.SID         = strSearchPhase
            CurrFound.IsDoNotOpen = True
        End If
        
        arrItems.Add(CurrFound)
    End Sub
    
    ''' <summary>
    ''' The special account name is skipped here, so outside share-permissions requests that name
    ''' adds nothing in exact mode.
    ''' </summary>
    Private Sub AddExactItem(ByVal aImportData As FindData, ByVal arrItems As ArrayList, ByVal strSearchPhase As String)
        If IsSpecialName(aImportData.Identifier, strSearchPhase) Then Exit Sub
        
        Dim AFind     As New ADFind(aImportData.Root, aImportData.ObjCategory, aImportData.Identifier, strSearchPhase, aImportData.IsTombstone, aImportData.IsMessage, aImportData.IsToOutputbox)
        Dim CurrFound As myListViewItem = AFind.FindOneRetItem(aImportData.Lview)
        
        arrItems.Add(CurrFound)
    End Sub
    
    ''' <summary>
    ''' Local accounts from the remote SAM form are added only for name or SAM account searches,
    ''' only outside share permissions, and only with local inclusion switched on. bFound is set for
    ''' every local object returned, even one the exact check rejects, so the message appears only
    ''' when the lookup returned nothing for any term.
    ''' </summary>
    Private Function AddLocalItems(ByVal aImportData As FindData) As ArrayList
        Dim bFound As Boolean = False
        
        Try
            If Not (aImportData.Identifier = LocalizedStrings.strFrAdName Or aImportData.Identifier = LocalizedStrings.strFrSamAccountName) Then Return aImportData.arrItems
            
            If aImportData.Form.AskingForm.FormType.IsSharePermissions Then Return aImportData.arrItems
            
            If aImportData.Form.FormRemoteSam Is Nothing Then Return aImportData.arrItems
            If Not aImportData.Form.FormRemoteSam.myInfo.Checker.IsIncludeLocal Then Return aImportData.arrItems
            
            For Each CurrSearchPhase As String In aImportData.arrDo
                
                Dim arrLocalObjects As ArrayList = aImportData.Form.FormRemoteSam.FindLocalItems(aImportData.Lview, CurrSearchPhase)
                
                For Each CurrItem As myListViewItem In arrLocalObjects
                    
                    If aImportData.IsExact Then
                        ' An exact search keeps a local object only when its text equals the term,
                        ' ignoring case; 'Admin' matches 'ADMIN' but not 'Administrator'.
                        If CurrSearchPhase.ToLower(CultureInfo.CurrentCulture) = CurrItem.Text.ToLower(CultureInfo.CurrentCulture) Then
                            aImportData.arrItems.Add(CurrItem)
                        End If
                        
                    Else
                        aImportData.arrItems.Add(CurrItem)
                    End If
                    
                    bFound = True
                Next
            Next
            
            If Not bFound Then
                Dim Nfo As New MessageAsker(aImportData.Form)
                Nfo.AskMessageBox(InterfaceStrings.strFrInterfaceNoobjectsfoundonlocalcomputer, InterfaceStrings2.strFrInterfaceInformation)
            End If
            
        Catch ex As Exception
            Dim myErr As New ErrControl(ex)
            myErr.FormErCon()
        End Try
        
        Return aImportData.arrItems
    End Function
    
    ''' <summary>
    ''' Empty results from an exact lookup arrive as Nothing and are skipped. Items already on the
    ''' list's path are not added twice, which also covers results kept by myCheckBox1.
    ''' </summary>
    Private Sub AddItemsToList(ByVal aImportData As FindData)
        If aImportData.arrItems.Count = 0 Then Return
        
        For Each CurrItem As myListViewItem In aImportData.arrItems
            If CurrItem Is Nothing Then Continue For
            If aImportData.Lview.ItemExistsOnPath(CurrItem) Then Continue For
            
            aImportData.Lview.Items.Add(CurrItem)
        Next
    End Sub
    
    ''' <summary>
    ''' Uses OriginalIdentifier because ResolveIpAddresses has already changed Identifier to the
    ''' name identifier. Checking myRadioButton1 puts the window back in the mode the FindData
    ''' constructor reads as exact.
    ''' </summary>
    Private Sub ResetExactForIpAddress(ByVal aImportData As FindData)
        If aImportData.OriginalIdentifier <> LocalizedStrings.strFrIPAddress Then Return
        
        aImportData.Form.myRadioButton1.Checked = True
    End Sub
    
    ''' <summary>
    ''' Uses the same identifier list as GetIsExact and checks myRadioButton2 for those identifiers
    ''' after their search.
    ''' </summary>
    Private Sub SetExactForListedIdentifiers(ByVal aImportData As FindData)
        
        If Not (aImportData.Identifier = LocalizedStrings.strFrDeletedObject Or
                aImportData.Identifier = LocalizedStrings.strFrAdMembers Or
                aImportData.Identifier = LocalizedStrings.strFrAdMemberOf Or
                aImportData.Identifier = LocalizedStrings.strFrEmailAddresses Or
                aImportData.Identifier = LocalizedStrings.strFrManager Or
                aImportData.Identifier = LocalizedStrings.strFrManagedBy Or
                aImportData.Identifier = LocalizedStrings.strFrUserLogonName Or
                aImportData.Identifier = LocalizedStrings.strFrUserLogonNameSuffix Or
                aImportData.Identifier = LocalizedStrings.strFrType Or
                aImportData.Identifier = LocalizedStrings.strFrGroupType Or
                aImportData.Identifier = LocalizedStrings.strFrADLocation Or
                aImportData.Identifier = LocalizedStrings.strFrIsCriticalSystemObject Or
                aImportData.Identifier = LocalizedStrings.strFrHomeDirectory Or
                aImportData.Identifier = LocalizedStrings.strFrProfilepath) Then
            Return
        End If
        
        aImportData.Form.myRadioButton2.Checked = True
    End Sub
    
    Private Function IsSpecialName(ByVal Identifier As String, ByVal strSearchPhase As String) As Boolean
        If Identifier <> LocalizedStrings.strFrAdName Then Return Nothing
        If strSearchPhase <> LocalNameMarkers.SpecialAccountName Then Return Nothing
        
        Return True
    End Function
    
    ''' <summary>
    ''' Returns False only when all six search boxes are empty.
    ''' </summary>
    Private Function HasSearchText() As Boolean
        
        If mSearchForm.myRichTextBox1.Text = String.Empty AndAlso
           mSearchForm.myRichTextBox6.Text = String.Empty AndAlso
           mSearchForm.myRichTextBox2.Text = String.Empty AndAlso
           mSearchForm.myRichTextBox3.Text = String.Empty AndAlso
           mSearchForm.myRichTextBox4.Text = String.Empty AndAlso
           mSearchForm.myRichTextBox5.Text = String.Empty Then
            Return Nothing
        End If
        
        Return True
    End Function
    
    ''' <summary>
    ''' A deleted-object search is refused, with a message, unless the application user is in Domain
    ''' Admins. Other identifiers are never refused.
    ''' </summary>
    Private Function IsDeletedSearchDenied(ByVal aImportData As FindData) As Boolean
        If aImportData.Identifier <> LocalizedStrings.strFrDeletedObject Then Return Nothing
        
        If Not Helpers.Delimiters.AppUser.IsMemberOfDomainAdmins Then
            Dim Change As New MessageAsker(aImportData.Form)
            Change.AskMessageBox(InterfaceStrings.strFrInterfaceConnectedtodomain, InterfaceStrings2.strFrInterfaceInformation)
            
            Return True
        End If
    End Function
    
#End Region
    
#End Region
    
#Region " FindData "
    
    ''' <summary>
    ''' Carries one search through Analyze. As a structure it is copied on every ByVal call, while
    ''' its ArrayList fields are shared between the copies.
    ''' </summary>
    Public Structure FindData
        Public Form               As FormSecond
        Public SearchEntry        As String
        Public Lview              As myListView
        Public arrItems           As ArrayList
        Public arrDo              As ArrayList
        Public ObjCategory        As String
        Public Identifier         As String
        Public OriginalIdentifier As String
        Public Root               As String
        Public IsExact            As Boolean
        Public IsTombstone        As Boolean
        Public IsMessage          As Boolean
        Public IsToOutputbox      As Boolean
        Public IsGeneric          As Boolean
        Public IsDontSplit        As Boolean
        Public IsToUpper          As Boolean
        
        ''' <summary>
        ''' IsExact starts from myRadioButton1, though GetIsExact later replaces it.
        ''' OriginalIdentifier keeps the identifier the caller passed, because Identifier can be
        ''' rewritten. ObjCategory stays empty unless an IP search sets it.
        ''' </summary>
        Public Sub New(ByVal sForm As FormSecond, ByVal strSearchEntry As String, ByVal strIdentifier As String)
            Form               = sForm
            Lview              = Form.myListView1
            IsExact            = Form.myRadioButton1.Checked
            SearchEntry        = strSearchEntry
            Identifier         = strIdentifier
            OriginalIdentifier = strIdentifier
            ObjCategory        = String.Empty
        End Sub
    End Structure
    
#End Region
    
End Class

End Namespace

' Wraps one directory object, given as an ADsPath, a list item, a search result or an open
' DirectoryEntry, and answers questions about it by display field name or by attribute identifier.
' Most answers come from lazily built values and helper objects, each created on first use and
' cached in a private field, so a field is read from the directory or a file server at most once
' per instance when the read yields a value. RetAttrToString and RetAttrToArray first route
' deleted objects to ADTombStone, then store the requested identifier in shared request state and
' dispatch through RetPropObject. Every public Ret method ends by calling CloseConn, which closes
' and disposes the bound entry unless the instance was built with the keep-open flag; in that case
' the owner must call DoCloseConn when done.
Imports System.DirectoryServices
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class ADEntry
    ''' <summary>
    ''' ADsPath of the wrapped object; every constructor sets it, and it seeds the lazy connection,
    ''' the domain lookup and most helper objects.
    ''' </summary>
    Private strPath As String
    ''' <summary>
    ''' Set only by the SearchResult constructors; no member of the class reads it afterwards.
    ''' </summary>
    Private objResult As SearchResult
    ''' <summary>
    ''' When True, CloseConn leaves the entry open so several Ret calls can reuse one bind, and the
    ''' owner becomes responsible for calling DoCloseConn.
    ''' </summary>
    Private boolKeepConnOpen As Boolean
    ''' <summary>
    ''' Flag passed along with Attr to ADAttribute and ADresult lookups; the Boolean overloads name
    ''' it the original-value flag. It also decides, on first use, whether ExchVersion maps the raw
    ''' number to display text.
    ''' </summary>
    Private boolIsAppended As Boolean
    ''' <summary>
    ''' Shared result buffer for array lookups; TombRetAttrToArray and RetPropArray both write it
    ''' and the public array methods return it.
    ''' </summary>
    Private arrAttr As ArrayList
    ''' <summary>
    ''' Identifier of the current request, written by each public lookup before dispatch and read by
    ''' RetPropObject and by DoLogon to choose which date attribute to convert.
    ''' </summary>
    Private Attr As String
    ''' <summary>
    ''' Shared result buffer for string lookups, written either by the tombstone path or by
    ''' RetPropString, and returned by the RetAttrToString overloads.
    ''' </summary>
    Private strProp As String = String.Empty
    ''' <summary>
    ''' Backing field for Conn; Nothing means the entry has not been bound yet.
    ''' </summary>
    Private objConn As DirectoryEntry
    ''' <summary>
    ''' Backing field for ObjCategory; Nothing means the category will be read from the entry's
    ''' schema class on first use.
    ''' </summary>
    Private strCategory As String
    Private objItem As myListViewItem
    Private objDomain As AddDomain
    Private objADDomainConn As System.DirectoryServices.ActiveDirectory.Domain
    Private clsTokenSIDs As ADTokenSids
    Private clsADEffMemberOf As ADEffMemberOf
    Private clsADEffMember As ADEffMember
    Private clsHomeProps As GetUNCprops
    Private clsProfileProps As GetUNCprops
    Private clsADResult As ADResult
    Private clsADFilter As ADFilter
    Private clsMailboxSize As ADMailboxSize
    Private clsADAttribute As ADAttribute
    Private clsSource As FSPtoSource
    ''' <summary>
    ''' The boolHas flags record that the matching value was already computed, so an answer of False
    ''' is cached as well as True.
    ''' </summary>
    Private boolIsLocked As Boolean
    Private boolHasIsLocked As Boolean
    Private boolIsExchange As Boolean
    Private boolHasIsExchange As Boolean
    Private boolHasIsDelObject As Boolean
    ''' <summary>
    ''' Cached values, one per derived field; Nothing means not yet computed, and most getters also
    ''' leave it Nothing when the object's category does not match, so the empty result is not
    ''' cached for those.
    ''' </summary>
    Private str_AdName As String
    Private str_SamAccountname As String
    Private str_msExchDynamicDLBaseDN As String
    Private str_msExchDynamicDLFilter As String
    Private str_ExchangeHomeServer As String
    Private str_UserPrincipalName As String
    Private str_HomeDirectory As String
    Private str_ProfilePath As String
    Private str_Type As String
    Private str_PolicyDisplayName As String
    Private str_AllowDialin As String
    Private str_ExchVersion As String
    Private str_DoLogon As String
    Private str_HomeDriveSize As String
    Private str_HomeDriveServer As String
    Private str_HomeDriveLocalPath As String
    Private str_HomeDriveShareName As String
    Private str_HomeDriveShareComment As String
    Private str_HomeDriveShareAllowMaximum As String
    Private str_HomeDriveShareMaximumAllowed As String
    Private str_HomeDriveShareRights As String
    Private str_HomeDirectoryOtherShares As String
    Private str_HomeDirectoryAllShares As String
    Private str_HomeDriveIsSharedasUsername As String
    Private str_HomeDriveIsSharedasDirectoryName As String
    Private str_HomeDirectoryNameexistsasShare As String
    Private str_ProfileSize As String
    Private str_ProfileServer As String
    Private str_ProfileLocalPath As String
    Private str_ProfileShareName As String
    Private str_ProfileShareComment As String
    Private str_ProfileShareAllowMaximum As String
    Private str_ProfileShareMaximumAllowed As String
    Private str_ProfileShareRights As String
    Private str_ProfileOtherShares As String
    Private str_ProfileAllShares As String
    Private str_ProfileIsSharedasUsername As String
    Private str_ProfileIsSharedasDirectoryName As String
    Private str_ProfileNameexistsasShare As String
    Private str_IP As String
    Private str_DynListRecipients As String
    Private str_MailboxSize As String
    Private str_ExchangeServer As String
    Private str_UserLogonName As String
    Private str_UserLogonNameSuffix As String
    Private str_SourceAccount As String
    Private str_SourceDomain As String
    Private str_CurrentlyLoggedon As String
    Private str_DataObtainedFrom As String

    ''' <summary>
    ''' Gets passed path of a target AD object
    ''' </summary>    
    Public Sub New(ByVal strAdsPath As String)
        ' Only the path is stored here; the connection, category and list item are all created
        ' later, when first needed.
        strPath = strAdsPath
    End Sub

    ''' <summary>
    ''' Gets passed path of a target AD object
    ''' and set to keep connection
    ''' </summary>    
    Public Sub New(ByVal strAdsPath As String, ByVal sBoolKeepConnOpen As Boolean)
        strPath = strAdsPath
        boolKeepConnOpen = sBoolKeepConnOpen
    End Sub

    ''' <summary>
    ''' Gets passed listviewitem
    ''' </summary>    
    Public Sub New(ByVal slItem As myListViewItem)
        ' The list item is kept as the lItem backing value, so CurrentlyLoggedon, DataObtainedFrom
        ' and ADSec use the caller's item instead of building a new one from Conn.
        lItem = slItem
        strPath = slItem.AdsPath
        ObjCategory = slItem.ObjCategory
    End Sub

    ''' <summary>
    ''' Gets passed listviewitem
    ''' and set to keep connection
    ''' </summary>    
    Public Sub New(ByVal slItem As myListViewItem, ByVal sBoolKeepConnOpen As Boolean)
        lItem = slItem
        boolKeepConnOpen = sBoolKeepConnOpen
        strPath = slItem.AdsPath
        ObjCategory = slItem.ObjCategory
    End Sub

    ''' <summary>
    ''' Gets passed search result
    ''' </summary>    
    Public Sub New(ByVal sResult As SearchResult, ByVal strObjCategory As String)
        ' The category is stored as passed and never lowercased here, so it has to be in the same
        ' lowercase form that ObjCategory produces for the category comparisons elsewhere to
        ' match.
        objResult = sResult
        ObjCategory = strObjCategory
        strPath = sResult.Path
        ' The entry obtained from the search result becomes Conn, so the path rewrite in the Conn
        ' getter is skipped for this constructor.
        Conn = sResult.GetDirectoryEntry
    End Sub

    ''' <summary>
    ''' Gets passed search result
    ''' and set to keep connection
    ''' </summary>    
    Public Sub New(ByVal sResult As SearchResult, ByVal strObjCategory As String, ByVal sBoolKeepConnOpen As Boolean)
        objResult = sResult
        ObjCategory = strObjCategory
        boolKeepConnOpen = sBoolKeepConnOpen
        strPath = sResult.Path
        Conn = sResult.GetDirectoryEntry
    End Sub

    ''' <summary>
    ''' Gets passed directory entry connection
    ''' </summary>    
    Public Sub New(ByVal sConn As DirectoryEntry)
        ' A caller-supplied entry is adopted as Conn, so unless the keep-open flag is set the
        ' first public Ret call closes and disposes the caller's own entry.
        Conn = sConn
        strPath = sConn.Path
    End Sub

    ''' <summary>
    ''' Gets passed directory entry connection
    ''' and set to keep connection
    ''' </summary>    
    Public Sub New(ByVal sConn As DirectoryEntry, ByVal sBoolKeepConnOpen As Boolean)
        Conn = sConn
        boolKeepConnOpen = sBoolKeepConnOpen
        strPath = sConn.Path

    End Sub

    ''' <summary>
    ''' Gets passed directory entry connection
    ''' </summary>    
    Public Sub New(ByVal sConn As DirectoryEntry, ByVal strObjCategory As String)
        ' Passing the category avoids the schema-class read that ObjCategory would otherwise
        ' perform on first use.
        Conn = sConn
        ObjCategory = strObjCategory
        strPath = sConn.Path
    End Sub

    ''' <summary>
    ''' Gets passed directory entry connection
    ''' and set to keep connection
    ''' </summary>    
    Public Sub New(ByVal sConn As DirectoryEntry, ByVal strObjCategory As String, ByVal sBoolKeepConnOpen As Boolean)
        Conn = sConn
        ObjCategory = strObjCategory
        boolKeepConnOpen = sBoolKeepConnOpen
        strPath = sConn.Path
    End Sub

    ''' <summary>
    ''' Lazily binds the entry. The getter builds a new DirectoryEntry whenever the backing field is
    ''' Nothing, so even a Nothing check on Conn creates one.
    ''' </summary>
    Private Property Conn() As DirectoryEntry
        Get
            If objConn Is Nothing Then
                ' The path is rewritten by replacing the LdapPrefixLower text with LdapPrefix
                ' before binding; Nothing for user name and password makes DirectoryEntry use the
                ' current security context, and the authentication type comes from UiControls.
                objConn = New DirectoryEntry(strPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
            End If
            Return objConn
        End Get
        Set(ByVal value As DirectoryEntry)
            objConn = value
        End Set
    End Property

    ''' <summary>
    ''' Category used by every type check in this class; comparisons against StringTableTwo values
    ''' are exact and case-sensitive.
    ''' </summary>
    Private Property ObjCategory() As String
        Get
            If strCategory Is Nothing Then
                ' Reading SchemaClassName binds Conn, so the first category lookup on a path-only
                ' instance opens the connection.
                strCategory = Conn.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
            End If
            Return strCategory
        End Get
        Set(ByVal value As String)
            strCategory = value
        End Set
    End Property

    ''' <summary>
    ''' List item for the object, built from Conn and ObjCategory unless a constructor supplied one.
    ''' </summary>
    Private Property lItem() As myListViewItem
        Get
            If objItem Is Nothing Then
                objItem = New myListViewItem(Conn, ObjCategory)
            End If
            Return objItem
        End Get
        Set(ByVal value As myListViewItem)
            objItem = value
        End Set
    End Property

    ''' <summary>
    ''' Domain descriptor resolved from the object's path and cached; GetDomainFromPath can return
    ''' Nothing, as RetMembershipPropsToArray checks, and members that then dereference it throw
    ''' into their callers' handlers.
    ''' </summary>
    Public ReadOnly Property DomainClass() As AddDomain
        Get
            If objDomain Is Nothing Then
                ' A throwaway ADDomain instance is created only to call GetDomainFromPath; only
                ' its result is kept.
                objDomain = New ADDomain().GetDomainFromPath(strPath)
            End If
            Return objDomain
        End Get
    End Property

    ''' <summary>
    ''' Domain object from System.DirectoryServices.ActiveDirectory, used for domain, forest and
    ''' role-owner fields in RetPropObject.
    ''' </summary>
    Public ReadOnly Property DomainConn() As System.DirectoryServices.ActiveDirectory.Domain
        Get
            If objADDomainConn Is Nothing Then
                ' The context is built from the DNS name of DomainClass, so this getter throws
                ' when DomainClass is Nothing.
                objADDomainConn = System.DirectoryServices.ActiveDirectory.Domain.GetDomain(New System.DirectoryServices.ActiveDirectory.DirectoryContext(System.DirectoryServices.ActiveDirectory.DirectoryContextType.Domain, DomainClass.DnsDomain))
            End If
            Return objADDomainConn
        End Get
    End Property

    ''' <summary>
    ''' Token SIDs are computed from the object's memberOf values read with the original-value flag
    ''' True, so they start from the stored distinguished names.
    ''' </summary>
    Public ReadOnly Property TokenSIDs() As ADTokenSids
        Get
            If clsTokenSIDs Is Nothing Then
                ' The cached object is the result of EffectiveTokenSIDsAsItems on the freshly
                ' built instance, not that instance itself.
                clsTokenSIDs = New ADTokenSids(strPath, DomainClass, ADAttribute.RetArray(LocalizedStrings.strFrAdMemberOf, True)).EffectiveTokenSIDsAsItems
            End If
            Return clsTokenSIDs
        End Get
    End Property

    ''' <summary>
    ''' Effective memberships start from the same memberOf array as TokenSIDs, read with the
    ''' original-value flag True.
    ''' </summary>
    Public ReadOnly Property EffMemberOf() As ADEffMemberOf
        Get
            If clsADEffMemberOf Is Nothing Then
                clsADEffMemberOf = New ADEffMemberOf(strPath, ADAttribute.RetArray(LocalizedStrings.strFrAdMemberOf, True))
            End If
            Return clsADEffMemberOf
        End Get
    End Property

    ''' <summary>
    ''' Effective members start from the object's members attribute read with the original-value
    ''' flag True.
    ''' </summary>
    Public ReadOnly Property EffMember() As ADEffMember
        Get
            If clsADEffMember Is Nothing Then
                clsADEffMember = New ADEffMember(strPath, ADAttribute.RetArray(LocalizedStrings.strFrAdMembers, True))
            End If
            Return clsADEffMember
        End Get
    End Property

    ''' <summary>
    ''' File share details for the home directory; HomeDirectory is Nothing outside the
    ''' StringTableTwo.Message02 category, but every getter that uses HomeProps checks that category
    ''' first.
    ''' </summary>
    Public ReadOnly Property HomeProps() As GetUNCprops
        Get
            If clsHomeProps Is Nothing Then
                clsHomeProps = New GetUNCprops(HomeDirectory, SamAccountname, strPath)
            End If
            Return clsHomeProps
        End Get
    End Property

    ''' <summary>
    ''' Same helper as HomeProps, pointed at the profile path instead of the home directory.
    ''' </summary>
    Public ReadOnly Property ProfileProps() As GetUNCprops
        Get
            If clsProfileProps Is Nothing Then
                clsProfileProps = New GetUNCprops(ProfilePath, SamAccountname, strPath)
            End If
            Return clsProfileProps
        End Get
    End Property

    Public ReadOnly Property ADresult() As ADResult
        Get
            If clsADResult Is Nothing Then
                clsADResult = New ADResult(strPath)
            End If
            Return clsADResult
        End Get
    End Property

    ''' <summary>
    ''' Built from the dynamic list base DN and filter, which are read on first use;
    ''' DynListRecipients is the only caller shown.
    ''' </summary>
    Public ReadOnly Property ADFilter() As ADFilter
        Get
            If clsADFilter Is Nothing Then
                clsADFilter = New ADFilter(msExchDynamicDLBaseDN, msExchDynamicDLFilter)
            End If
            Return clsADFilter
        End Get
    End Property

    Public ReadOnly Property ADMailboxSize() As ADMailboxSize
        Get
            If clsMailboxSize Is Nothing Then
                clsMailboxSize = New ADMailboxSize(strPath)
            End If
            Return clsMailboxSize
        End Get
    End Property

    ''' <summary>
    ''' Attribute reader bound to the same Conn, category and path; it serves the Case Else branch
    ''' of RetPropObject and most cached string fields.
    ''' </summary>
    Public ReadOnly Property ADAttribute() As ADAttribute
        Get
            If clsADAttribute Is Nothing Then
                clsADAttribute = New ADAttribute(Conn, ObjCategory, strPath)
            End If
            Return clsADAttribute
        End Get
    End Property

    ''' <summary>
    ''' Built from the object's name and domain; SourceAccount and SourceDomain read it only for the
    ''' StringTableTwo.Message07 category.
    ''' </summary>
    Public ReadOnly Property FSPtoSource() As FSPtoSource
        Get
            If clsSource Is Nothing Then
                clsSource = New FSPtoSource(AdName, DomainClass)
            End If
            Return clsSource
        End Get
    End Property

    ''' <summary>
    ''' Checks to determine if viewing a deleted object
    ''' </summary>    
    Private Function TombRetAttrToString(ByVal sstrFrAttr As String, ByVal sBoolOriginalValue As Boolean) As Boolean

        ' For a deleted object the value is read through ADTombStone and left in strProp; True
        ' tells the caller to return strProp without touching the live entry.
        If IsDelObject Then
            strProp = New ADTombStone(strPath).RetAttrToString(sstrFrAttr, sBoolOriginalValue)
            Return True
        End If
        Return False


    End Function

    ''' <summary>
    ''' Checks to determine if viewing a deleted object
    ''' </summary>    
    Private Function TombRetAttrToArray(ByVal sstrFrAttr As String, ByVal sBoolOriginalValue As Boolean) As Boolean

        ' Array counterpart of TombRetAttrToString, leaving its result in arrAttr.
        If IsDelObject Then
            arrAttr = New ADTombStone(strPath).RetAttrToArray(sstrFrAttr, sBoolOriginalValue)
            Return True
        End If
        Return False

    End Function

    ''' <summary>
    ''' Returns the list item for the object, taking it from ADTombStone for deleted objects; the
    ''' return value is evaluated before the Finally block closes the connection.
    ''' </summary>
    Public Function RetItem() As myListViewItem

        Try
            ' Checking IsDelObject reads ObjCategory, which may bind Conn on a path-only instance
            ' before the tombstone path is chosen.
            If IsDelObject Then
                Dim objTombstone As New ADTombStone(strPath)
                Return objTombstone.RetItem
            End If

            Return lItem
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try


    End Function

    ''' <summary>
    ''' Builds a tree node from Conn and ObjCategory; the node is created before CloseConn runs in
    ''' the Finally block.
    ''' </summary>
    Public Function RetNode() As myTreeNode
        Try
            Dim newNode As New myTreeNode(Conn, ObjCategory)

            Return newNode
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try


    End Function

    ''' <summary>
    ''' Returns the ADsPath of the parent container, or an empty string when the lookup throws and
    ''' the error has been shown through ErrControl.
    ''' </summary>
    Public Function RetMother() As String
        Dim strMother As String = String.Empty

        Try

            strMother = Conn.Parent.Path.ToString

        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try

        Return strMother
    End Function

    ''' <summary>
    ''' Returns TypeName object type name
    ''' </summary>
    ''' <returns>String</returns>
    Public Function RetObjCategory() As String
        ' Reading ObjCategory may bind Conn to read the schema class, which is why the connection
        ' is closed afterwards.
        Dim strMother As String = String.Empty
        Try

            strMother = ObjCategory
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try

        Return strMother
    End Function

    ''' <summary>
    ''' Returns the cached IsLocked result; the first call performs the lockout computation.
    ''' </summary>
    Public Function RetLocked() As Boolean

        Try

            Return IsLocked
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try
    End Function

    ''' <summary>
    ''' Returns the cached IsExchange result; the first call reads the Exchange attributes needed
    ''' for the object's category.
    ''' </summary>
    Public Function RetExchange() As Boolean

        Try

            Return IsExchange
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try
    End Function

    ''' <summary>
    ''' Returns the security descriptor of the entry; the value is read before the Finally block
    ''' closes the connection.
    ''' </summary>
    Public Function RetSec() As ActiveDirectorySecurity
        Try

            Return Conn.ObjectSecurity
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try
    End Function

    ''' <summary>
    ''' Unlike the other Ret methods this one does not call CloseConn, so the caller receives a live
    ''' entry and owns closing it.
    ''' </summary>
    Public Function RetConn() As DirectoryEntry
        Try
            ' Reading ObjectSecurity loads the security descriptor before the entry is handed out;
            ' when that read throws, the exception is caught and the function returns Nothing.
            Dim AdsSecurity As ActiveDirectorySecurity = Conn.ObjectSecurity
            Return Conn
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Tests the user membership to determine if they can
    ''' update the ACL list for the object of the user running
    ''' this program.
    ''' </summary>
    Public Function RetIsMemberOfAdministrators() As Boolean
        ' Scans the effective memberships as SIDs and returns True on the first SID matching both
        ' markers; when none match the function returns False.
        Try
            For Each value As String In EffMemberOf.EffectiveMemberOfAsSIDs
                ' Both sides are uppercased so that case differences in the SID text do not affect
                ' the prefix and suffix tests.
                If value.ToUpper(CultureInfo.CurrentCulture).StartsWith(LocalNameMarkers.AdminSidPrefix) AndAlso _
                    value.ToUpper(CultureInfo.CurrentCulture).EndsWith(LocalNameMarkers.AdminSidSuffix) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try
    End Function

    ''' <summary>
    ''' Enumerates the direct children of the entry and wraps each one in a list item.
    ''' </summary>
    Public Function RetChildren() As ArrayList
        Dim arrIt As New ArrayList
        Dim objchildren As DirectoryEntry
        Dim objProp As myListViewItem

        Try
            For Each objchildren In Conn.Children
                ' Each child's category is its lowercase schema class name, matching the form
                ' ObjCategory produces; if enumeration throws, the items gathered so far are still
                ' returned.
                objProp = New myListViewItem(objchildren, objchildren.SchemaClassName.ToLower(CultureInfo.CurrentCulture))
                arrIt.Add(objProp)

            Next

        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally

            CloseConn()
        End Try

        Return arrIt
    End Function

    Public Function RetAttrToString(ByVal strIdentifier As String) As String
        Try
            'if tombstone, then text should be retuned before going to 
            'the AD
            'if it is tombstoned, but it's a property Boolean (enabled or has profile) then
            'must still use tombstone lookup

            If TombRetAttrToString(strIdentifier, False) Then Return strProp

            ' Attr and boolIsAppended form the request that RetPropObject, and DoLogon through it,
            ' reads, so both must be set before RetPropString runs.
            Me.Attr = strIdentifier
            Me.boolIsAppended = False
            strProp = RetPropString()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally
            CloseConn()
        End Try


        Return strProp
    End Function

    Public Function RetAttrToString(ByVal strIdentifier As String, ByVal sBoolOriginalValue As Boolean) As String
        Try
            'if tombstone, then text should be retuned before going to 
            'the AD
            'if it is tombstoned, but it's a property Boolean (enabled or has profile) then
            'must still use tombstone lookup

            If TombRetAttrToString(strIdentifier, sBoolOriginalValue) Then Return strProp

            Me.Attr = strIdentifier
            ' Here the caller's original-value flag is passed through, which also changes how
            ' ExchVersion formats its value on first use.
            Me.boolIsAppended = sBoolOriginalValue
            strProp = RetPropString()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally
            CloseConn()
        End Try

        Return strProp

    End Function

    ''' <summary>
    ''' Same flow as the string overload, taking the identifier from the AddProp and using False for
    ''' the original-value flag.
    ''' </summary>
    Public Function RetAttrToString(ByVal sData As AddProp) As String
        Try
            'if tombstone, then text should be retuned before going to 
            'the AD
            'if it is tombstoned, but it's a property Boolean (enabled or has profile) then
            'must still use tombstone lookup

            If TombRetAttrToString(sData.Identifier, False) Then Return strProp

            Me.Attr = sData.Identifier
            Me.boolIsAppended = False
            strProp = RetPropString()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally
            CloseConn()
        End Try

        Return strProp

    End Function

    ''' <summary>
    ''' Array lookups skip RetPropObject and go straight to ADAttribute.RetArray, so the derived
    ''' display fields handled in that Select Case are not available here.
    ''' </summary>
    Public Function RetAttrToArray(ByVal strIdentifier As String, ByVal sBoolOriginalValue As Boolean) As ArrayList
        Try
            If TombRetAttrToArray(strIdentifier, sBoolOriginalValue) Then Return arrAttr

            Me.Attr = strIdentifier
            Me.boolIsAppended = sBoolOriginalValue
            arrAttr = RetPropArray()
        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally
            CloseConn()
        End Try

        Return arrAttr
    End Function

    ''' <summary>
    ''' Builds membership entries for each value of the given attribute, keeping only values whose
    ''' domain can be resolved; there is no tombstone check on this path.
    ''' </summary>
    Public Function RetMembershipPropsToArray(ByVal strIdentifier As String) As ArrayList
        Dim arrValues As ArrayList = New ArrayList
        Try
            Me.Attr = strIdentifier
            ' True is passed as the original-value flag so the values come back in their stored
            ' form, which GetDomainFromPath can resolve.
            Me.boolIsAppended = True

            For Each strVal As String In RetPropArray()
                'get domain object here first, so that only domain is referenced 
                Dim nDomain As AddDomain = New ADDomain().GetDomainFromPath(strVal)
                ' A value whose domain cannot be resolved is reported in the output box and left
                ' out of the result, so the returned list can be shorter than the attribute.
                If nDomain Is Nothing Then
                    Dim myWrite As New WriteOutput

                    myWrite.WriteToOutputBox(InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(strVal))

                Else
                    arrValues.Add(New AddMembershipProps(strVal))

                End If
            Next


        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        Finally
            CloseConn()
        End Try

        Return arrValues

    End Function

    ''' <summary>
    ''' Closes and disposes the entry regardless of boolKeepConnOpen; owners that built the instance
    ''' with the keep-open flag call this when finished.
    ''' </summary>
    Public Sub DoCloseConn()

        If Not Conn Is Nothing Then Conn.Close()
        If Not Conn Is Nothing Then Conn.Dispose()

    End Sub

    ''' <summary>
    ''' Central dispatcher: maps the display field name in Attr to a derived property, a helper
    ''' call, or by default a plain attribute read, and returns the value as text.
    ''' </summary>
    Private Function RetPropObject() As String
        Dim strData As Object = String.Empty
        Try

            ' Cases are tested in order, so if two localized strings held the same text the first
            ' matching Case would win and the later one would never run.
            Select Case (Attr)
                Case LocalizedStrings.strFrAdName
                    '*******   Don't change - needed for other functions  *********
                    strData = AdName
                Case LocalizedStrings.strFrSamAccountName
                    '*******   Don't change - needed for other functions  *********
                    strData = SamAccountname
                Case LocalizedStrings.strFrADLocation
                    '*******   Don't change - needed for other functions  *********
                    strData = strPath
                Case LocalizedStrings.strFrType
                    strData = Type
                Case LocalizedStrings.strFrIPAddress
                    strData = IP
                Case LocalizedStrings.strFrHomeDirectory
                    strData = HomeDirectory
                Case LocalizedStrings.strFrProfilepath
                    strData = ProfilePath
                ' IsLocked is Boolean, so strData holds a boxed Boolean here and the final
                ' ToString yields its True or False text.
                Case LocalizedStrings.strFrLockedout
                    strData = IsLocked
                ' All six date fields share DoLogon, which converts whichever attribute Attr
                ' names, so these cases rely on Attr still holding the requested identifier.
                Case LocalizedStrings.strFrAccountExpires
                    strData = DoLogon
                Case LocalizedStrings.strFrLastLogon
                    strData = DoLogon
                Case LocalizedStrings.strFrLastLogonTimeStamp
                    strData = DoLogon
                Case LocalizedStrings.strFrPasswordLastSet
                    strData = DoLogon
                Case LocalizedStrings.strFrBadPasswordTime
                    strData = DoLogon
                Case LocalizedStrings.strFrLockoutTime
                    strData = DoLogon
                ' These attributes go through ADresult rather than ADAttribute, with the
                ' conversion chosen per attribute: plain string, byte array or Int64.
                Case LocalizedStrings.strFrCanonicalName
                    strData = ADresult.RetAttrToString(LocalizedStrings.strFrCanonicalName)
                Case LocalizedStrings.strFrPrimaryGroupToken
                    strData = ADresult.RetAttrToString(LocalizedStrings.strFrPrimaryGroupToken)
                Case LocalizedStrings.strFrreplPropertyMetaData
                    strData = ADresult.RetByteArrayToString(LocalizedStrings.strFrreplPropertyMetaData)
                Case LocalizedStrings.strFrmsExchRecipientTypeDetails
                    strData = ADresult.RetInt64ToString(LocalizedStrings.strFrmsExchRecipientTypeDetails)
                Case LocalizedStrings.strFrUpdateSequenceNumberCurrent
                    strData = ADresult.RetInt64ToString(LocalizedStrings.strFrUpdateSequenceNumberCurrent)
                Case LocalizedStrings.strFrUpdateSequenceNumberOriginal
                    strData = ADresult.RetInt64ToString(LocalizedStrings.strFrUpdateSequenceNumberOriginal)
                Case LocalizedStrings.strFrHomeDriveSize
                    strData = HomeDriveSize
                Case LocalizedStrings.strFrHomeDriveServer
                    strData = HomeDriveServer
                Case LocalizedStrings.strFrHomeDriveLocalPath
                    strData = HomeDriveLocalPath
                Case LocalizedStrings.strFrHomeDriveIsSharedasUsername
                    strData = HomeDriveIsSharedasUsername
                Case LocalizedStrings.strFrHomeDriveIsSharedasDirectoryName
                    strData = HomeDriveIsSharedasDirectoryName
                Case LocalizedStrings.strFrHomeDriveShareName
                    strData = HomeDriveShareName
                Case LocalizedStrings.strFrHomeDriveShareComment
                    strData = HomeDriveShareComment
                Case LocalizedStrings.strFrHomeDriveShareAllowMaximum
                    strData = HomeDriveShareAllowMaximum
                Case LocalizedStrings.strFrHomeDriveShareMaximumAllowed
                    strData = HomeDriveShareMaximumAllowed
                Case LocalizedStrings.strFrHomeDriveShareRights
                    strData = HomeDriveShareRights
                Case LocalizedStrings.strFrHomeDirectoryNameexistsasShare
                    strData = HomeDirectoryNameexistsasShare
                Case LocalizedStrings.strFrHomeDirectoryOtherShares
                    strData = HomeDirectoryOtherShares
                Case LocalizedStrings.strFrHomeDirectoryAllShares
                    strData = HomeDirectoryAllShares
                Case LocalizedStrings.strFrProfileSize
                    strData = ProfileSize
                Case LocalizedStrings.strFrProfileServer
                    strData = ProfileServer
                Case LocalizedStrings.strFrProfileLocalPath
                    strData = ProfileLocalPath
                Case LocalizedStrings.strFrProfileIsSharedasUsername
                    strData = ProfileIsSharedasUsername
                Case LocalizedStrings.strFrProfileIsSharedasDirectoryName
                    strData = ProfileIsSharedasDirectoryName
                Case LocalizedStrings.strFrProfileShareName
                    strData = ProfileShareName
                Case LocalizedStrings.strFrProfileShareComment
                    strData = ProfileShareComment
                Case LocalizedStrings.strFrProfileShareAllowMaximum
                    strData = ProfileShareAllowMaximum
                Case LocalizedStrings.strFrProfileShareMaximumAllowed
                    strData = ProfileShareMaximumAllowed
                Case LocalizedStrings.strFrProfileShareRights
                    strData = ProfileShareRights
                Case LocalizedStrings.strFrProfileNameexistsasShare
                    strData = ProfileNameexistsasShare
                Case LocalizedStrings.strFrProfileOtherShares
                    strData = ProfileOtherShares
                Case LocalizedStrings.strFrProfileAllShares
                    strData = ProfileAllShares
                Case LocalizedStrings.strFrDynListRecipients
                    strData = DynListRecipients
                Case LocalizedStrings.strFrMailboxSize
                    strData = MailboxSize
                Case LocalizedStrings.strFrExchangeServer
                    strData = ExchangeServer
                Case LocalizedStrings.strFrUserLogonName
                    strData = UserLogonName
                Case LocalizedStrings.strFrUserLogonNameSuffix
                    strData = UserLogonNameSuffix
                Case LocalizedStrings.strFrmsexchVersion
                    strData = ExchVersion
                Case LocalizedStrings.strFrSourceAccount
                    strData = SourceAccount
                Case LocalizedStrings.strFrCurrentlyLoggedon
                    strData = CurrentlyLoggedon
                Case LocalizedStrings.strFrDataObtainedFrom
                    strData = DataObtainedFrom
                Case LocalizedStrings.strFrSourceDomain
                    strData = SourceDomain
                Case LocalizedStrings.strFrPolicyDisplayName
                    strData = PolicyDisplayName
                Case LocalizedStrings.strFrmsNPAllowDialin
                    strData = AllowDialin
                ' The from-domain and domain DNS name fields both resolve to DnsDomain, so they
                ' always show the same text.
                Case LocalizedStrings.strFrFromDomain
                    strData = DomainClass.DnsDomain
                Case LocalizedStrings.strFrDomainNetBiosName
                    strData = DomainClass.DomainName
                Case LocalizedStrings.strFrDomainDNSName
                    strData = DomainClass.DnsDomain
                Case LocalizedStrings.strFrGlobalCatalogs
                    strData = DomainClass.StringGlobalCatalogs()
                Case LocalizedStrings.strFrLockoutDuration
                    strData = DomainClass.LockoutDurationAsString()
                Case LocalizedStrings.strFrDomainName
                    strData = DomainConn.Name
                ' Domain and forest modes and role owners are objects, not strings; ToString at
                ' the end of the method produces their text.
                Case LocalizedStrings.strFrDomainState
                    strData = DomainConn.DomainMode
                Case LocalizedStrings.strFrForestName
                    strData = DomainConn.Forest.Name()
                Case LocalizedStrings.strFrForestState
                    strData = DomainConn.Forest.ForestMode
                Case LocalizedStrings.strFrInfrastructureRoleOwner
                    strData = DomainConn.InfrastructureRoleOwner
                Case LocalizedStrings.strFrRIDRoleOwner
                    strData = DomainConn.RidRoleOwner
                Case LocalizedStrings.strFrPDCRoleOwner
                    strData = DomainConn.PdcRoleOwner
                ' The two Boolean arguments select which memberships are counted; each filtered
                ' string case has a matching AsNumber case with the same pair of flags.
                Case LocalizedStrings.strFrEffectiveGroupMemberships
                    strData = EffMemberOf.EffectiveMemberOfAsDomainSamAccountNamesString(Helpers.Delimiters.SettingInstringDelimiter, False, False)
                Case LocalizedStrings.strFrEffectiveGroupMembershipsAsNumber
                    strData = EffMemberOf.EffectiveMemberOfAsNumber(False, False)
                Case LocalizedStrings.strFrEffectiveSecGroupMemberships
                    strData = EffMemberOf.EffectiveMemberOfAsDomainSamAccountNamesString(Helpers.Delimiters.SettingInstringDelimiter, True, False)
                Case LocalizedStrings.strFrEffectiveSecGroupMembershipsAsNumber
                    strData = EffMemberOf.EffectiveMemberOfAsNumber(True, False)
                Case LocalizedStrings.strFrEffectiveDisGroupMemberships
                    strData = EffMemberOf.EffectiveMemberOfAsDomainSamAccountNamesString(Helpers.Delimiters.SettingInstringDelimiter, False, True)
                Case LocalizedStrings.strFrEffectiveDisGroupMembershipsAsNumber
                    strData = EffMemberOf.EffectiveMemberOfAsNumber(False, True)
                Case LocalizedStrings.strFrEffectiveGroupMembers
                    strData = EffMember.EffectiveMembersAsDomainSamAccountNamesString(False)
                Case LocalizedStrings.strFrEffectiveGroupMembersAsNumber
                    strData = EffMember.EffectiveMembersAsNumber(False)
                Case LocalizedStrings.strFrEffectiveGroupMembersInclude
                    strData = EffMember.EffectiveMembersAsDomainSamAccountNamesString(True)
                Case LocalizedStrings.strFrEffectiveGroupMembersIncludeAsNumber
                    strData = EffMember.EffectiveMembersAsNumber(True)
                Case LocalizedStrings.strFrSidsInToken
                    strData = TokenSIDs.EffectiveTokenSIDsAsSIDsString()
                Case LocalizedStrings.strFrSIDsInTokenAsSamAccountNames
                    strData = TokenSIDs.EffectiveTokenSIDsAsDomainSamAccountNameString()
                Case LocalizedStrings.strFrSidsInTokenAsNumber
                    strData = TokenSIDs.EffectiveTokenSIDsAsSIDsNumber()
                Case LocalizedStrings.strFrSidHistorySIDsInToken
                    strData = TokenSIDs.EffectiveTokenSIDhistorySIDssAsSIDsString()
                Case LocalizedStrings.strFrSidHistorySIDsInTokenAsSamAccountNames
                    strData = TokenSIDs.EffectiveTokenSIDHistorySIDsAsDomainSamAccountNameString()
                Case LocalizedStrings.strFrSidHistorySIDsInTokenAsNumber
                    strData = TokenSIDs.EffectiveTokenSIDhistorySIDssAsSIDsNumber()
                ' RetManCanUpdate returns a Boolean, so this field shows as True or False text.
                Case LocalizedStrings.strFrManagerCanUpdate
                    strData = RetManCanUpdate()
                ' Any identifier not matched above is read as a plain attribute, using the
                ' original-value flag of the current request.
                Case Else
                    strData = ADAttribute.RetString(Me.Attr, Me.boolIsAppended)
            End Select
            ' A derived property that was not computed for this category returns Nothing, which is
            ' turned into an empty string here so ToString below cannot fail on it.
            If strData Is Nothing Then strData = String.Empty

        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        End Try

        Return strData.ToString

    End Function

    ''' <summary>
    ''' Returns True when the object has a manager and one of the two manager rights rules is
    ''' present; an empty managedBy value or any exception gives False.
    ''' </summary>
    Private Function RetManCanUpdate() As Boolean
        Try
            '**********************
            '* Manager can update attribute
            '* Change: if there is no managed by, then there is no 
            '* variable to update
            '************************

            'if managedby = string.empty then exit function
            If ADAttribute.RetString(LocalizedStrings.strFrManagedBy) = String.Empty Then
                Exit Try
            End If

            ' Exit Try above jumps past both checks to the end of the function, so an object with
            ' no manager returns the default False without checking any rule.
            If ManagerRuleExists(ApplyToNames.ManagerRightOne) Then Return True


            If ManagerRuleExists(ApplyToNames.ManagerRightTwo) Then Return True


        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Checks whether an access rule for the given right, naming the manager, exists on the object;
    ''' only the StringTableTwo.Message03 category is checked, and every other category returns
    ''' False.
    ''' </summary>
    Private Function ManagerRuleExists(ByVal strright As String) As Boolean

        Dim strRightsString As String
        Dim strKey As String
        Dim objSid As String


        Try
            ' Categories other than StringTableTwo.Message03 take the Else branch, whose Exit Try
            ' skips the Return True and leaves the default False.
            If ObjCategory = StringTableTwo.Message03 Then
                strKey = ADAttribute.RetString(LocalizedStrings.strFrManagedBy, True)
                If strKey = String.Empty Then Exit Try
                ' The manager's distinguished name is converted to an ADsPath and a separate
                ' ADEntry reads its object SID; that instance closes its own connection when the
                ' call ends.
                objSid = New ADEntry(New ADDomain().GetAdsPathFromDistName(strKey)).RetAttrToString(LocalizedStrings.strFrObjectSID)

                ' The rule text is assembled from the RuleText pieces in fixed order, separated by
                ' FieldSeparator, with the manager DN, the requested right and the manager SID
                ' inserted at their positions; RuleExists compares against this exact string.
                strRightsString = StringTable.RuleText01() + strKey + Labels.FieldSeparator + StringTable.RuleText02() + Labels.FieldSeparator + StringTable.RuleText03() + Labels.FieldSeparator + StringTable.RuleText04() + Labels.FieldSeparator + StringTable.RuleText05() + _
                    Labels.FieldSeparator + StringTable.RuleText06() + strright + Labels.FieldSeparator + StringTable.RuleText07() + Labels.FieldSeparator + StringTable.RuleText08() + objSid + Labels.FieldSeparator + StringTable.RuleText09() + _
                    Labels.FieldSeparator + StringTable.RuleText10() + Labels.FieldSeparator + StringTable.RuleText11() + Labels.FieldSeparator + StringTable.RuleText12() + Labels.FieldSeparator + StringTable.RuleText13()

                ' ADSec is built from lItem, so a list item supplied to the constructor is the one
                ' whose rules are searched.
                If Not New ADSec(lItem).RuleExists(strRightsString) Then Exit Try

            Else

                Exit Try

            End If

            Return True

        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()
        End Try


    End Function

    ''' <summary>
    ''' Reads the current request's attribute as an array into arrAttr; on failure arrAttr keeps its
    ''' previous content.
    ''' </summary>
    Private Overloads Function RetPropArray() As ArrayList

        Try

            arrAttr = ADAttribute.RetArray(Attr, boolIsAppended)

        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()

        End Try

        Return arrAttr

    End Function

    ''' <summary>
    ''' Stores the dispatcher's result in strProp, the shared buffer the public string methods
    ''' return.
    ''' </summary>
    Private Function RetPropString() As String

        Try

            strProp = RetPropObject()

        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()

        End Try

        Return strProp

    End Function

    ''' <summary>
    ''' Called in the Finally block of every public Ret method except RetConn, so each call releases
    ''' the bind unless keep-open was requested.
    ''' </summary>
    Private Sub CloseConn()
        Try

            ' With keep-open set, the entry stays bound across calls until DoCloseConn is called.
            If boolKeepConnOpen Then Exit Sub


            If Not Conn Is Nothing Then Conn.Close()
            If Not Conn Is Nothing Then Conn.Dispose()

        Catch ex As Exception
            Dim myEr As New ErrControl(ex)
            myEr.FormErCon()

        End Try


    End Sub

    ''' <summary>
    ''' Computes once whether the account is currently locked out, only for the
    ''' StringTableTwo.Message02 category; any other category, or any exception, leaves False
    ''' cached.
    ''' </summary>
    Private ReadOnly Property IsLocked() As Boolean
        Get

            If Not boolHasIsLocked Then
                boolHasIsLocked = True
                Try

                    If ObjCategory = StringTableTwo.Message02 Then
                        ' The current UTC time is converted to an Int64 so it can be compared with
                        ' the lockoutTime attribute, which must therefore be on the same scale.
                        Dim dateOSNow As Int64 = Helpers.GuidFormatter.ConvertToInt64(DateTime.UtcNow)
                        Dim lockoutTime As Int64 = Me.ADresult.GetLargeInteger(LocalizedStrings.strFrLockoutTime)
                        ' The domain lockout duration is negated before adding, so a duration
                        ' stored as a negative number extends the lockout time forward.
                        Dim LockoutDurationms As Int64 = -DomainClass.LockoutDuration
                        ' Worked case: lockoutTime 1000, domain duration -300 gives 1000 + 300 =
                        ' 1300; with now at 1200 the account is locked, with now at 1400 it is
                        ' not. A lockoutTime of 0 leaves the account unlocked unless the duration
                        ' alone exceeds now.
                        If lockoutTime + LockoutDurationms > dateOSNow Then
                            boolIsLocked = True
                        End If
                    End If

                Catch ex As Exception

                End Try
            End If
            Return boolIsLocked

        End Get
    End Property

    ''' <summary>
    ''' Decides once whether the object is Exchange-enabled, using a test chosen by category; the
    ''' flag is set first, so every early exit caches False.
    ''' </summary>
    Private ReadOnly Property IsExchange() As Boolean
        Get

            If Not boolHasIsExchange Then
                boolHasIsExchange = True
                Try

                    ' Only five categories can be Exchange-enabled; any other category leaves the
                    ' cached result False.
                    If (ObjCategory <> StringTableTwo.Message02) AndAlso _
                    (ObjCategory <> StringTableTwo.Message03) AndAlso _
                    (ObjCategory <> StringTableTwo.Message05) AndAlso _
                    (ObjCategory <> StringTableTwo.Message28) AndAlso _
                    (ObjCategory <> StringTableTwo.Message08) Then
                        Exit Try
                    End If

                    ' StringTableTwo.Message28 has no branch below, so an object of that category
                    ' falls straight through to True.
                    If ObjCategory = StringTableTwo.Message02 Then
                        If ExchangeHomeServer = String.Empty Then Exit Property
                    ElseIf (ObjCategory = StringTableTwo.Message03) Or (ObjCategory = StringTableTwo.Message08) Then
                        ' For these categories a legacy Exchange DN counts only when it is
                        ' non-empty and differs, ignoring case, from LegacyExchangeDnDefault.
                        Dim legEx As String = ADAttribute.RetString(LocalizedStrings.strFrLegacyExchangeDistinguishedname).ToLower(CultureInfo.CurrentCulture)
                        If (legEx = String.Empty) Or _
                            (legEx.ToLower(CultureInfo.CurrentCulture) = (Labels.LegacyExchangeDnDefault).ToLower(CultureInfo.CurrentCulture)) Then Exit Property
                    ElseIf ObjCategory = StringTableTwo.Message05 Then
                        Dim legEx As String = ADAttribute.RetString(LocalizedStrings.strFrLegacyExchangeDistinguishedname).ToLower(CultureInfo.CurrentCulture)
                        If (legEx = String.Empty) Or _
                            (legEx.ToLower(CultureInfo.CurrentCulture) = (Labels.LegacyExchangeDnDefault).ToLower(CultureInfo.CurrentCulture)) Then Exit Property
                    End If


                    ' Reached only when the category's test did not exit the property early.
                    boolIsExchange = True

                Catch ex As Exception

                End Try
            End If
            Return boolIsExchange

        End Get
    End Property

    ''' <summary>
    ''' Tests whether the object's category is StringTableTwo.Message30; once True, the flag stays
    ''' True for the instance.
    ''' </summary>
    Private ReadOnly Property IsDelObject() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message30 Then
                boolHasIsDelObject = True
            End If
            Return boolHasIsDelObject

        End Get
    End Property

    ''' <summary>
    ''' The object's name, read once and reused by FSPtoSource and the DNS lookup in IP.
    ''' </summary>
    Private ReadOnly Property AdName() As String
        Get
            If str_AdName Is Nothing Then
                str_AdName = ADAttribute.RetString(LocalizedStrings.strFrAdName)
            End If
            Return str_AdName
        End Get
    End Property

    Private ReadOnly Property SamAccountname() As String
        Get
            If str_SamAccountname Is Nothing Then
                str_SamAccountname = ADAttribute.RetString(LocalizedStrings.strFrSamAccountName)
            End If
            Return str_SamAccountname
        End Get
    End Property

    Private ReadOnly Property msExchDynamicDLBaseDN() As String
        Get
            If str_msExchDynamicDLBaseDN Is Nothing Then
                str_msExchDynamicDLBaseDN = ADAttribute.RetString(LocalizedStrings.strFrmsExchDynamicDLBaseDN)
            End If
            Return str_msExchDynamicDLBaseDN
        End Get
    End Property

    Private ReadOnly Property msExchDynamicDLFilter() As String
        Get
            If str_msExchDynamicDLFilter Is Nothing Then
                str_msExchDynamicDLFilter = ADAttribute.RetString(LocalizedStrings.strFrmsExchDynamicDLFilter)
            End If
            Return str_msExchDynamicDLFilter
        End Get
    End Property

    Private ReadOnly Property ExchangeHomeServer() As String
        Get
            If str_ExchangeHomeServer Is Nothing Then
                str_ExchangeHomeServer = ADAttribute.RetString(LocalizedStrings.strFrExchangeHomeServer)
            End If
            Return str_ExchangeHomeServer
        End Get
    End Property

    ''' <summary>
    ''' Read with the original-value flag True and only for the StringTableTwo.Message02 category;
    ''' UserLogonName and UserLogonNameSuffix both split this value.
    ''' </summary>
    Private ReadOnly Property UserPrincipalName() As String
        Get
            If str_UserPrincipalName Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_UserPrincipalName = ADAttribute.RetString(LocalizedStrings.strFrUserPrincipalName, True)
            End If
            Return str_UserPrincipalName
        End Get
    End Property

    Private ReadOnly Property HomeDirectory() As String
        Get
            If str_HomeDirectory Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDirectory = ADAttribute.RetString(LocalizedStrings.strFrHomeDirectory)
            End If
            Return str_HomeDirectory
        End Get
    End Property

    Private ReadOnly Property ProfilePath() As String
        Get
            If str_ProfilePath Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfilePath = ADAttribute.RetString(LocalizedStrings.strFrProfilepath)
            End If
            Return str_ProfilePath
        End Get
    End Property

    ''' <summary>
    ''' Builds a display type: the group type attribute for StringTableTwo.Message03, the schema
    ''' class name for StringTableTwo.Message61, otherwise the PopName of the matching entry in
    ''' Arrs.ArrObjectTypes.
    ''' </summary>
    Private ReadOnly Property Type() As String
        Get
            If str_Type Is Nothing Then
                Try
                    ' StringTableTwo.Message58 is the fallback kept when no rule below replaces
                    ' it, including when the lookup loop finds no match or throws.
                    str_Type = StringTableTwo.Message58

                    If ObjCategory = StringTableTwo.Message03 Then
                        str_Type = ADAttribute.RetString(LocalizedStrings.strFrGroupType)
                        Exit Try
                    ElseIf ObjCategory = StringTableTwo.Message61 Then
                        str_Type = Conn.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
                        Exit Try
                    End If

                    ' PropName is lowercased before comparison because ObjCategory is compared in
                    ' lowercase form.
                    For Each itm As AddAdTypes In Arrs.ArrObjectTypes
                        If itm.PropName.ToLower(CultureInfo.CurrentCulture) = ObjCategory Then
                            str_Type = itm.PopName
                            Exit For
                        End If
                    Next

                Catch ex As Exception

                End Try
            End If

            Return str_Type
        End Get
    End Property

    Private ReadOnly Property PolicyDisplayName() As String
        Get
            If str_PolicyDisplayName Is Nothing AndAlso ObjCategory = StringTableTwo.Message22 Then
                str_PolicyDisplayName = ADAttribute.RetString(LocalizedStrings.strFrPolicyDisplayName)
            End If
            Return str_PolicyDisplayName
        End Get
    End Property

    ''' <summary>
    ''' Converts the dial-in attribute to display text for the StringTableTwo.Message02 and
    ''' StringTableTwo.Message04 categories; other categories return Nothing.
    ''' </summary>
    Private ReadOnly Property AllowDialin() As String
        Get
            If str_AllowDialin Is Nothing Then
                If ObjCategory = StringTableTwo.Message02 OrElse _
                ObjCategory = StringTableTwo.Message04 Then

                    str_AllowDialin = ADAttribute.RetString(LocalizedStrings.strFrmsNPAllowDialin)
                    ' An empty attribute maps to the remote-access-policy text, the two
                    ' ConfigTexts values map to deny and allow texts, and any other value is kept
                    ' as read.
                    If str_AllowDialin = String.Empty Then
                        str_AllowDialin = LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy
                    ElseIf str_AllowDialin = ConfigTexts.ConfigTextSeven Then
                        str_AllowDialin = LocalizedStrings.strFrAdDenyaccess
                    ElseIf str_AllowDialin = ConfigTexts.ConfigTextSix Then
                        str_AllowDialin = LocalizedStrings.strFrAdAllowaccess
                    End If
                End If
            End If
            Return str_AllowDialin
        End Get
    End Property

    ''' <summary>
    ''' Reads the Exchange version number once; the cached value is either mapped to display text or
    ''' left raw, depending on the state at the first call.
    ''' </summary>
    Private ReadOnly Property ExchVersion() As String
        Get
            If str_ExchVersion Is Nothing Then

                str_ExchVersion = ADresult.RetInt64ToString(LocalizedStrings.strFrmsexchVersion)

                ' The mapping runs only if the first call comes from a request without the
                ' original-value flag and the object is Exchange-enabled; otherwise the raw number
                ' is cached and later calls return it unchanged.
                If Not boolIsAppended AndAlso IsExchange Then


                    If (str_ExchVersion = String.Empty) OrElse _
                        (str_ExchVersion = StringResources2.ZeroText) Then
                        str_ExchVersion = Labels.ExchVersionTextDefault

                    ElseIf str_ExchVersion.StartsWith(Labels.ExchVersionPrefixOne) Then
                        str_ExchVersion = Labels.ExchVersionTextOne

                    ElseIf str_ExchVersion.StartsWith(Labels.ExchVersionPrefixTwo) Then
                        str_ExchVersion = Labels.ExchVersionTextTwo

                    End If
                End If
            End If

            Return str_ExchVersion
        End Get
    End Property

    ''' <summary>
    ''' Not cached: each call converts the Int64 attribute named by Attr to a date string, so the
    ''' six date fields in RetPropObject each get their own value.
    ''' </summary>
    Private ReadOnly Property DoLogon() As String
        Get
            If ObjCategory = StringTableTwo.Message02 OrElse _
                        ObjCategory = StringTableTwo.Message04 Then


                ' For categories other than StringTableTwo.Message02 and StringTableTwo.Message04
                ' the field is returned unchanged, Nothing on a fresh instance, which
                ' RetPropObject turns into an empty string.
                str_DoLogon = ADresult.RetInt64ToDate(Attr)
            End If
            Return str_DoLogon
        End Get
    End Property

    ''' <summary>
    ''' The home-share getters share one HomeProps helper, so the UNC path is analysed once and each
    ''' getter caches its own piece.
    ''' </summary>
    Private ReadOnly Property HomeDriveSize() As String
        Get
            If str_HomeDriveSize Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveSize = HomeProps.RetFolderSize
            End If
            Return str_HomeDriveSize
        End Get
    End Property

    Private ReadOnly Property HomeDriveServer() As String
        Get
            If str_HomeDriveServer Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveServer = HomeProps.RetServer
            End If
            Return str_HomeDriveServer
        End Get
    End Property

    Private ReadOnly Property HomeDriveLocalPath() As String
        Get
            If str_HomeDriveLocalPath Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveLocalPath = HomeProps.RetLocalPath
            End If
            Return str_HomeDriveLocalPath
        End Get
    End Property

    Private ReadOnly Property HomeDriveShareName() As String
        Get
            If str_HomeDriveShareName Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveShareName = HomeProps.RetShareName
            End If
            Return str_HomeDriveShareName
        End Get
    End Property

    Private ReadOnly Property HomeDriveShareComment() As String
        Get
            If str_HomeDriveShareComment Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveShareComment = HomeProps.RetComment
            End If
            Return str_HomeDriveShareComment
        End Get
    End Property

    Private ReadOnly Property HomeDriveShareAllowMaximum() As String
        Get
            If str_HomeDriveShareAllowMaximum Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveShareAllowMaximum = HomeProps.RetAllowMaximum
            End If
            Return str_HomeDriveShareAllowMaximum
        End Get
    End Property

    Private ReadOnly Property HomeDriveShareMaximumAllowed() As String
        Get
            If str_HomeDriveShareMaximumAllowed Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveShareMaximumAllowed = HomeProps.RetMaximumAllowed
                ' RetMaximumAllowed must return a numeric string, because CInt throws on anything
                ' else, including an empty string. -1 is replaced by the MaximumAllowedText.
                If CInt(str_HomeDriveShareMaximumAllowed) = -1 Then str_HomeDriveShareMaximumAllowed = StringResources2.MaximumAllowedText
            End If
            Return str_HomeDriveShareMaximumAllowed
        End Get
    End Property

    Private ReadOnly Property HomeDriveShareRights() As String
        Get
            If str_HomeDriveShareRights Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDriveShareRights = HomeProps.RetShareRights
            End If
            Return str_HomeDriveShareRights
        End Get
    End Property



    Private ReadOnly Property HomeDirectoryOtherShares() As String
        Get
            If str_HomeDirectoryOtherShares Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDirectoryOtherShares = HomeProps.RetOtherShares
            End If
            Return str_HomeDirectoryOtherShares
        End Get
    End Property

    Private ReadOnly Property HomeDirectoryAllShares() As String
        Get
            If str_HomeDirectoryAllShares Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_HomeDirectoryAllShares = HomeProps.RetAllShares
            End If
            Return str_HomeDirectoryAllShares
        End Get
    End Property

    ''' <summary>
    ''' Not cached: HomeProps is queried again on every call when the category matches and a home
    ''' directory is set.
    ''' </summary>
    Private ReadOnly Property HomeDriveIsSharedasUsername() As String
        Get
            ' In Visual Basic a Nothing string compares equal to String.Empty, so an unset home
            ' directory skips the query as well as an empty one.
            If ObjCategory = StringTableTwo.Message02 AndAlso HomeDirectory <> String.Empty Then
                str_HomeDriveIsSharedasUsername = HomeProps.RetIsSharedasUsername.ToString
            End If
            Return str_HomeDriveIsSharedasUsername
        End Get
    End Property

    Private ReadOnly Property HomeDriveIsSharedasDirectoryName() As String
        Get
            If ObjCategory = StringTableTwo.Message02 AndAlso HomeDirectory <> String.Empty Then
                str_HomeDriveIsSharedasDirectoryName = HomeProps.RetIsSharedAsDirectoryName.ToString
            End If
            Return str_HomeDriveIsSharedasDirectoryName
        End Get
    End Property

    Private ReadOnly Property HomeDirectoryNameexistsasShare() As String
        Get
            If ObjCategory = StringTableTwo.Message02 AndAlso HomeDirectory <> String.Empty Then
                str_HomeDirectoryNameexistsasShare = HomeProps.RetHomeDirectoryNameexistsasShare
            End If
            Return str_HomeDirectoryNameexistsasShare
        End Get
    End Property

    ''' <summary>
    ''' The profile-share getters mirror the home-share getters, reading from the ProfileProps
    ''' helper built on the profile path.
    ''' </summary>
    Private ReadOnly Property ProfileSize() As String
        Get
            If str_ProfileSize Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileSize = ProfileProps.RetFolderSize
            End If
            Return str_ProfileSize
        End Get
    End Property

    Private ReadOnly Property ProfileServer() As String
        Get
            If str_ProfileServer Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileServer = ProfileProps.RetServer
            End If
            Return str_ProfileServer
        End Get
    End Property

    Private ReadOnly Property ProfileLocalPath() As String
        Get
            If str_ProfileLocalPath Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileLocalPath = ProfileProps.RetLocalPath
            End If
            Return str_ProfileLocalPath
        End Get
    End Property

    Private ReadOnly Property ProfileShareName() As String
        Get
            If str_ProfileShareName Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileShareName = ProfileProps.RetShareName
            End If
            Return str_ProfileShareName
        End Get
    End Property

    Private ReadOnly Property ProfileShareComment() As String
        Get
            If str_ProfileShareComment Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileShareComment = ProfileProps.RetComment
            End If
            Return str_ProfileShareComment
        End Get
    End Property

    Private ReadOnly Property ProfileShareAllowMaximum() As String
        Get
            If str_ProfileShareAllowMaximum Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileShareAllowMaximum = ProfileProps.RetAllowMaximum
            End If
            Return str_ProfileShareAllowMaximum
        End Get
    End Property

    Private ReadOnly Property ProfileShareMaximumAllowed() As String
        Get
            If str_ProfileShareMaximumAllowed Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileShareMaximumAllowed = ProfileProps.RetMaximumAllowed
                ' Same rule as the home share: a numeric string is required and -1 is replaced by
                ' MaximumAllowedText.
                If CInt(str_ProfileShareMaximumAllowed) = -1 Then str_ProfileShareMaximumAllowed = StringResources2.MaximumAllowedText
            End If
            Return str_ProfileShareMaximumAllowed
        End Get
    End Property

    Private ReadOnly Property ProfileShareRights() As String
        Get
            If str_ProfileShareRights Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileShareRights = ProfileProps.RetShareRights
            End If
            Return str_ProfileShareRights
        End Get
    End Property

    Private ReadOnly Property ProfileOtherShares() As String
        Get
            If str_ProfileOtherShares Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileOtherShares = ProfileProps.RetOtherShares
            End If
            Return str_ProfileOtherShares
        End Get
    End Property

    Private ReadOnly Property ProfileAllShares() As String
        Get
            If str_ProfileAllShares Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_ProfileAllShares = ProfileProps.RetAllShares
            End If
            Return str_ProfileAllShares
        End Get
    End Property

    ''' <summary>
    ''' Like the home-directory variant, this is recomputed on each call and skipped when
    ''' ProfilePath is Nothing or empty.
    ''' </summary>
    Private ReadOnly Property ProfileIsSharedasUsername() As String
        Get
            If ObjCategory = StringTableTwo.Message02 AndAlso ProfilePath <> String.Empty Then
                str_ProfileIsSharedasUsername = ProfileProps.RetIsSharedasUsername.ToString
            End If
            Return str_ProfileIsSharedasUsername
        End Get
    End Property

    Private ReadOnly Property ProfileIsSharedasDirectoryName() As String
        Get
            If ObjCategory = StringTableTwo.Message02 AndAlso ProfilePath <> String.Empty Then
                str_ProfileIsSharedAsDirectoryName = ProfileProps.RetIsSharedAsDirectoryName.ToString
            End If
            Return str_ProfileIsSharedasDirectoryName
        End Get
    End Property

    Private ReadOnly Property ProfileNameexistsasShare() As String
        Get
            If ObjCategory = StringTableTwo.Message02 AndAlso ProfilePath <> String.Empty Then
                str_ProfileNameexistsasShare = ProfileProps.RetHomeDirectoryNameexistsasShare
            End If
            Return str_ProfileNameexistsasShare
        End Get
    End Property

    ''' <summary>
    ''' Resolves the object's name through ConnDNS, only for the StringTableTwo.Message04 category.
    ''' </summary>
    Private ReadOnly Property IP() As String
        Get
            If str_IP Is Nothing AndAlso ObjCategory = StringTableTwo.Message04 Then
                ' A failed lookup leaves the field Nothing, so the next call tries the resolution
                ' again.
                Try
                    Dim displayDNS As New ConnDNS
                    displayDNS.Connect(AdName)
                    str_IP = displayDNS.IpAddressString
                Catch ex As Exception
                End Try
            End If
            Return str_IP
        End Get
    End Property

    ''' <summary>
    ''' Runs the dynamic list's filter through ADFilter, only for the StringTableTwo.Message08
    ''' category.
    ''' </summary>
    Private ReadOnly Property DynListRecipients() As String
        Get
            If str_DynListRecipients Is Nothing AndAlso ObjCategory = StringTableTwo.Message08 Then
                str_DynListRecipients = ADFilter.FindAllRetString
            End If
            Return str_DynListRecipients
        End Get
    End Property

    ''' <summary>
    ''' Mailbox size comes from the ADMailboxSize helper bound to this object's path.
    ''' </summary>
    Private ReadOnly Property MailboxSize() As String
        Get
            If str_MailboxSize Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_MailboxSize = ADMailboxSize.ReturnSize
            End If
            Return str_MailboxSize
        End Get
    End Property

    ''' <summary>
    ''' Picks the first mail server of the domain whose name occurs in the Exchange home server
    ''' value; with no match the field stays Nothing and the search repeats on the next call.
    ''' </summary>
    Private ReadOnly Property ExchangeServer() As String
        Get
            If str_ExchangeServer Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                For Each exItem As AddExchange In DomainClass.arrMailServers

                    ' Both sides are lowercased and the test is containment, so a home server
                    ' value containing the text ex01 matches a server named EX01.
                    If ExchangeHomeServer.ToLower(CultureInfo.CurrentCulture).Contains(exItem.ServerName.ToLower(CultureInfo.CurrentCulture)) Then
                        str_ExchangeServer = exItem.ServerName
                        Exit For
                    End If
                Next
            End If
            Return str_ExchangeServer
        End Get
    End Property

    ''' <summary>
    ''' Takes the part of the user principal name before the first UpnSeparator.
    ''' </summary>
    Private ReadOnly Property UserLogonName() As String
        Get
            If str_UserLogonName Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                Dim strArr() As String
                ' Worked case: abc, the separator and dom.local split into abc and dom.local,
                ' giving abc here; a name without the separator yields the whole name.
                strArr = Split(UserPrincipalName, Separators.UpnSeparator, , CompareMethod.Binary)
                str_UserLogonName = strArr(0)
            End If
            Return str_UserLogonName
        End Get
    End Property

    Private ReadOnly Property UserLogonNameSuffix() As String
        Get
            If str_UserLogonNameSuffix Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                Dim strArr() As String
                strArr = Split(UserPrincipalName, Separators.UpnSeparator, , CompareMethod.Binary)
                ' The suffix keeps the separator in front of the second part; when the name has no
                ' separator the field stays Nothing.
                If strArr.Length > 1 Then str_UserLogonNameSuffix = Separators.UpnSeparator + strArr(1)
            End If
            Return str_UserLogonNameSuffix
        End Get
    End Property

    ''' <summary>
    ''' Account name of the source object behind the StringTableTwo.Message07 category, as
    ''' FSPtoSource resolves it.
    ''' </summary>
    Private ReadOnly Property SourceAccount() As String
        Get
            If str_SourceAccount Is Nothing AndAlso ObjCategory = StringTableTwo.Message07 Then
                str_SourceAccount = FSPtoSource.RetSourceAdName
            End If
            Return str_SourceAccount
        End Get
    End Property

    ''' <summary>
    ''' DNS domain of the source object, or the not-found text when FSPtoSource cannot resolve a
    ''' domain.
    ''' </summary>
    Private ReadOnly Property SourceDomain() As String
        Get
            If str_SourceDomain Is Nothing AndAlso ObjCategory = StringTableTwo.Message07 Then
                ' RetDomain is read up to twice, once for the Nothing test and again for
                ' DnsDomain.
                If FSPtoSource.RetDomain Is Nothing Then
                    str_SourceDomain = InterfaceStrings.strFrInterfaceNotFoundinyourRootDomainoranyTrustedDomain
                Else
                    str_SourceDomain = FSPtoSource.RetDomain.DnsDomain
                End If
            End If
            Return str_SourceDomain
        End Get
    End Property

    ''' <summary>
    ''' Taken from the list item, so a constructor-supplied item decides this value.
    ''' </summary>
    Private ReadOnly Property CurrentlyLoggedon() As String
        Get
            If str_CurrentlyLoggedon Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                str_CurrentlyLoggedon = lItem.IsCurrentUser.ToString
            End If
            Return str_CurrentlyLoggedon
        End Get
    End Property

    ''' <summary>
    ''' Chooses between the remote-registry and loaded-hive texts according to the list item's
    ''' IsFromReg flag.
    ''' </summary>
    Private ReadOnly Property DataObtainedFrom() As String
        Get
            If str_DataObtainedFrom Is Nothing AndAlso ObjCategory = StringTableTwo.Message02 Then
                If lItem.IsFromReg Then
                    str_DataObtainedFrom = ObjectTypeStrings.strFrFromRemoteRegistry
                Else
                    str_DataObtainedFrom = ObjectTypeStrings.strFrFromLoadedHive
                End If

            End If
            Return str_DataObtainedFrom
        End Get
    End Property


End Class
End Namespace

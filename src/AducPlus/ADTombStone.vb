' Finds one deleted directory object and turns its attributes into list view sub-items, grid rows,
' a joined string or an ArrayList. The search runs from the domain root named in the AdsPath, over
' the whole subtree, with deleted objects included, and matches on a name cut out of the path.
' Each public call fills Info.PropsToLoad, builds the searcher, runs FindOne, converts the values,
' then calls DoClose. Info is a Structure, so the Shared helpers get copies of it. Changes to its
' String, Boolean and Integer fields stay in that copy, but Conn, Searcher, PropsToLoad, lItem and
' Dgrid point at the same objects as in myInfo.
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports Localization

Namespace AducPlus
''' <summary>
''' Looks up one deleted object by the name taken from its AdsPath and shows or returns its
''' attributes; every public method runs one search through myInfo and closes it in Finally,
''' unless the instance was made to keep its connection open until DoCloseConn.
''' </summary>
Public Class ADTombStone
    ''' <summary>
    ''' Holds all per-query state; the public methods use it through With blocks and hand it to the
    ''' Shared helpers by value.
    ''' </summary>
    Private myInfo As Info
    ''' <summary>
    ''' When sIsKeepConnOpen is True, DoClose leaves the connection alone, so several queries can
    ''' reuse it; the caller must then call DoCloseConn.
    ''' </summary>
    Public Sub New(ByVal strAdsPath As String, Optional ByVal sIsKeepConnOpen As Boolean = False)
        myInfo = New Info(strAdsPath)
        myInfo.IsKeepConnOpen = sIsKeepConnOpen
    End Sub

    ''' <summary>
    ''' Scratch state for one lookup; fields marked "only" are read back only by the helper that
    ''' fills them.
    ''' </summary>
    Public Structure Info
        Dim AdsPath As String

        ''' <summary>
        ''' Passed to every myListViewItem this class creates and tested by
        ''' GetStringIdentifier_One_Element for sAMAccountName; it is only set in New.
        ''' </summary>
        Dim ObjCategory As String

        Dim Conn As DirectoryEntry
        Dim Searcher As DirectorySearcher
        Dim Result As System.DirectoryServices.SearchResult

        ''' <summary>
        ''' Target item for AddItemProps; RetItem returns it even after a miss, so it can still hold
        ''' an item from an earlier call.
        ''' </summary>
        Dim lItem As myListViewItem
        Dim Dgrid As myDataGridView
        Dim lView As myListView

        ''' <summary>
        ''' False sends each value through GetStringIdentifier_One_Element for conversion; True uses
        ''' the raw value.
        ''' </summary>
        Dim IsOriginalValue As Boolean
        Dim IsKeepConnOpen As Boolean

        ''' <summary>
        ''' Index of the first PropsToLoad entry that AddItemProps turns into a sub-item; entries
        ''' before it are still requested from the server.
        ''' </summary>
        Dim PropsRetrievalStart As Integer
        ''' <summary>
        ''' Shared by reference between copies and never cleared here, so each call adds to the
        ''' properties that earlier calls on the same instance requested.
        ''' </summary>
        Dim PropsToLoad As ArrayList

        Dim arrMultiValued As ArrayList 'ReturnAttrToArray() only
        Dim objValue As Object 'Return string funcs() only
        Dim Value As String 'Return string funcs() only

        ''' <summary>
        ''' The attribute currently being converted; set before each call to the Shared
        ''' RetAttrToString.
        ''' </summary>
        Dim PropData As AddProp
        Private myName As String

        ''' <summary>
        ''' Binds to the domain root worked out from the path, not to the object itself, because the
        ''' object is later found by name through the subtree search.
        ''' </summary>
        Public Sub New(ByVal strAdsPath As String)
            Conn = GetConn(New ADDomain().GetDomainFromPath(strAdsPath).LdapDom)
            Searcher = New DirectorySearcher(Conn)
            Searcher.SearchRoot = Conn
            Searcher.SearchScope = DirectoryServices.SearchScope.Subtree

            ObjCategory = StringTableTwo.Message30

            AdsPath = strAdsPath

            PropsToLoad = New ArrayList
        End Sub

        ''' <summary>
        ''' Cached lazily in myName; a copy of Info that computes the name keeps the cache only in
        ''' that copy, so helpers that get Info by value may work it out again.
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                If myName Is Nothing Then
                    myName = GetNameFromDistNameOld(New ADDomain().GetDistNameFromAdsPath(AdsPath))
                End If
                Return myName
            End Get
        End Property

        ''' <summary>
        ''' Returns the first name component of a distinguished name with its escaped commas and
        ''' equals signs restored, or an empty string for empty or unparseable input.
        ''' </summary>
        Public Shared Function GetNameFromDistNameOld(ByVal strDisName As String) As String
            Try
                If strDisName = String.Empty Then Return String.Empty

                ' Escaped separators are swapped for markers first, so that the prefix
                ' replacements and the Split below do not treat them as boundaries.
                strDisName = strDisName.Replace(StringResources2.EscapedComma, StringResources2.CommaMarker)
                strDisName = strDisName.Replace(StringResources2.EscapedEquals, StringResources2.EqualsMarker)
                strDisName = strDisName.Replace(Separators.iyv, String.Empty)
                ' Lower-case prefixes are replaced before the upper-case ones; both spellings end
                ' up as the same marker.
                strDisName = strDisName.Replace(StringResources2.CnPrefixLower, StringResources2.TombstoneSplitMarker)
                strDisName = strDisName.Replace(StringResources2.OuPrefixLower, StringResources2.TombstoneSplitMarker)
                strDisName = strDisName.Replace(StringResources2.DcPrefixLower, StringResources2.TombstoneSplitMarker)
                strDisName = strDisName.Replace(StringResources2.CnPrefix, StringResources2.TombstoneSplitMarker)
                strDisName = strDisName.Replace(StringResources2.OuPrefix, StringResources2.TombstoneSplitMarker)
                strDisName = strDisName.Replace(StringResources2.DcPrefix, StringResources2.TombstoneSplitMarker)

                ' Several tokens above were all mapped to the single TombstoneSplitMarker so one Split
                ' can cut on any of them; element 1 is the text between the first and second
                ' marker. With no marker, arrParts(1) throws and the Catch returns an empty
                ' string.
                Dim arrParts() As String = Split(strDisName, StringResources2.TombstoneSplitMarker)
                strDisName = arrParts(1)

                ' After the split, the markers go back to plain separator characters rather than
                ' their escaped forms.
                strDisName = strDisName.Replace(StringResources2.CommaMarker, Separators.iyv)
                strDisName = strDisName.Replace(StringResources2.EqualsMarker, Separators.iyx)

                Return strDisName
            Catch ex As Exception
                ' Parse failures are reported through ErrControl and give an empty name, which
                ' then goes into the search filter.
                Dim ER As New ErrControl(ex) : ER.FormErCon()
                Return String.Empty
            End Try
        End Function
    End Structure


    ''' <summary>
    ''' Adds attribute sub-items to an item the caller already owns; nothing is added to the list
    ''' view, and a miss returns early while Finally still runs DoClose.
    ''' </summary>
    Public Sub AddAttrs(ByVal slItem As myListViewItem, ByVal sListView As myListView)
        With myInfo
            Try
                .lItem = slItem
                .lView = sListView

                ' Copied from the list view so the sub-item indexes line up with that view's
                ' column layout.
                .PropsRetrievalStart = sListView.PropsRetrievalStart

                ' GetColumns appends each column's property to the same list and returns it, so
                ' the assignment keeps the same object.
                .PropsToLoad = GetColumns(myInfo)
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Return

                AddItemProps(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Builds a new item from the search result, adds one sub-item per column from
    ''' PropsRetrievalStart on, and then appends it to the list view.
    ''' </summary>
    Public Sub AddItem(ByVal sListView As myListView)
        With myInfo
            Try
                .lView = sListView

                .PropsRetrievalStart = sListView.PropsRetrievalStart

                .PropsToLoad = GetColumns(myInfo)
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Return

                ' The item is built from the SearchResult and the fixed category before its
                ' sub-items are inserted.
                .lItem = New myListViewItem(.Result, .ObjCategory)
                AddItemProps(myInfo)

                sListView.Items.Add(.lItem)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try
        End With
    End Sub
    ''' <summary>
    ''' Without a list view, only the properties already in PropsToLoad are fetched; on a fresh
    ''' instance that list is empty, so the item gets no extra sub-items.
    ''' </summary>
    Public Function RetItem() As myListViewItem
        With myInfo
            Try
                .Result = GetSearcher(myInfo).FindOne

                ' Exit Try jumps through Finally and then to the Return, which gives Nothing on a
                ' fresh instance that found no match.
                If (.Result Is Nothing) Then Exit Try

                .lItem = New myListViewItem(.Result, .ObjCategory)
                AddItemProps(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try

            Return .lItem
        End With
    End Function
    ''' <summary>
    ''' Same as AddItem, except the item is returned instead of being added to the list view.
    ''' </summary>
    Public Function RetItem(ByVal sListView As myListView) As myListViewItem
        With myInfo
            Try
                .lView = sListView

                .PropsRetrievalStart = sListView.PropsRetrievalStart

                .PropsToLoad = GetColumns(myInfo)
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Exit Try

                .lItem = New myListViewItem(.Result, .ObjCategory)
                AddItemProps(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try

            Return .lItem
        End With
    End Function

    ''' <summary>
    ''' The caller's list replaces PropsToLoad, and AddRows makes one row per entry from index 0.
    ''' </summary>
    Public Sub FillGridView(ByVal sDataGrid As myDataGridView, ByVal sPropsToLoad As ArrayList)
        With myInfo
            Try
                .Dgrid = sDataGrid
                .PropsToLoad = sPropsToLoad
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Return

                ' Rows are cleared only after a match, so a miss leaves the grid's old rows in
                ' place.
                sDataGrid.Rows.Clear()
                sDataGrid.AdsPath = .AdsPath
                AddRows(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Converts values through GetStringIdentifier_One_Element; returns Nothing on a fresh instance
    ''' with no match, because Value is never assigned.
    ''' </summary>
    Public Function RetAttrToString(ByVal strIdentifier As String) As String
        With myInfo
            Try
                ' The property is added to the fetch list, and a separate AddProp with the same
                ' identifier is set as PropData below.
                .PropsToLoad.Add(New AddProp(strIdentifier))
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Exit Try

                .PropData = New AddProp(strIdentifier)
                .IsOriginalValue = False
                .Value = RetAttrToString(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try

            Return .Value
        End With
    End Function
    ''' <summary>
    ''' Same as the one-argument overload, but the caller decides whether the raw values are used.
    ''' </summary>
    Public Function RetAttrToString(ByVal strIdentifier As String, ByVal sBoolOriginalValue As Boolean) As String
        With myInfo
            Try
                .PropsToLoad.Add(New AddProp(strIdentifier))
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Exit Try

                .PropData = New AddProp(strIdentifier)
                .IsOriginalValue = sBoolOriginalValue
                .Value = RetAttrToString(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try

            Return .Value
        End With
    End Function
    ''' <summary>
    ''' Takes a prepared AddProp and uses it both for fetching and as PropData, always with
    ''' conversion.
    ''' </summary>
    Public Function RetAttrToString(ByVal sData As AddProp) As String
        With myInfo
            Try
                .PropsToLoad.Add(sData)
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Exit Try

                .PropData = sData
                .IsOriginalValue = False
                .Value = RetAttrToString(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try

            Return .Value
        End With
    End Function
    ''' <summary>
    ''' Returns one string for the computed identifiers, otherwise one entry per value; gives
    ''' Nothing on a fresh instance with no match.
    ''' </summary>
    Public Function RetAttrToArray(ByVal strIdentifier As String, ByVal sBoolOriginalValue As Boolean) As ArrayList
        With myInfo
            Try
                .PropsToLoad.Add(New AddProp(strIdentifier))
                .Result = GetSearcher(myInfo).FindOne

                If (.Result Is Nothing) Then Exit Try

                .PropData = New AddProp(strIdentifier)
                .IsOriginalValue = sBoolOriginalValue
                .arrMultiValued = RetAttrToArray(myInfo)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            Finally
                DoClose(myInfo)
            End Try

            Return .arrMultiValued
        End With
    End Function

    ''' <summary>
    ''' Closes and disposes whatever IsKeepConnOpen set, and is the only release path when that flag
    ''' is True.
    ''' </summary>
    Public Sub DoCloseConn()
        With myInfo
            Try
                If Not .Conn Is Nothing Then .Conn.Close()
                If Not .Conn Is Nothing Then .Conn.Dispose()
                If Not .Searcher Is Nothing Then .Searcher.Dispose()
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try
        End With
    End Sub

#Region "Friends"
    ''' <summary>
    ''' Adds every PropsToLoad entry to the shared searcher and sets a name filter. Tombstone makes
    ''' the search include deleted objects. The searcher is returned even if a step failed.
    ''' </summary>
    Private Shared Function GetSearcher(ByVal m_s_Common As Info) As DirectorySearcher
        With m_s_Common
            Try
                Dim Prop As AddProp

                .Searcher.Tombstone = True
                For Each Prop In .PropsToLoad
                    ' The searcher object is shared, so names added by earlier calls on the same
                    ' instance are still loaded.
                    .Searcher.PropertiesToLoad.Add(Prop.PropName)
                Next

                .Searcher.Filter = LdapFilterBuilder.strFrFilterName(.Name)
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try

            Return .Searcher
        End With
    End Function

    ''' <summary>
    ''' Chooses between a value worked out from the path or domain and the attribute values in the
    ''' search result, based on PropData.Identifier.
    ''' </summary>
    Private Shared Function RetAttrToString(ByVal m_s_Common As Info) As String
        With m_s_Common
            Try
                ' Reset on this copy so that GetMultiValueAttr, which gets a further copy, starts
                ' joining from an empty string.
                .Value = String.Empty

                If StringIdentifier(.PropData.Identifier) Then
                    .Value = GetStringIdentifier(m_s_Common)
                Else
                    .Value = GetMultiValueAttr(m_s_Common)
                End If
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try

            Return .Value
        End With
    End Function
    ''' <summary>
    ''' The computed identifiers give a one-element list; all other attributes give one element per
    ''' value.
    ''' </summary>
    Private Shared Function RetAttrToArray(ByVal m_s_Common As Info) As ArrayList
        With m_s_Common
            Try
                .Value = String.Empty
                .arrMultiValued = New ArrayList

                If StringIdentifier(.PropData.Identifier) Then
                    .arrMultiValued.Add(GetStringIdentifier(m_s_Common))
                Else
                    .arrMultiValued = RetAttrToArrayMultiValueAttr(m_s_Common)
                End If
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try

            Return .arrMultiValued
        End With
    End Function

#Region "Privates"
    ''' <summary>
    ''' Joins the attribute's values with SettingInstringDelimiter, skipping values that are empty
    ''' after conversion. With delimiter D and values a, empty, b, the loop builds "DaDb", and the
    ''' leading D is then removed to give "aDb".
    ''' </summary>
    Private Shared Function GetMultiValueAttr(ByVal m_s_Common As Info) As String
        With m_s_Common
            Try
                Dim strTemp As String = String.Empty

                ' The loop variable is objValue in this copy, which is passed on so
                ' GetStringIdentifier_One_Element sees the current value.
                For Each .objValue In .Result.Properties(.PropData.PropName)
                    If .IsOriginalValue = True Then
                        strTemp = .objValue.ToString
                    Else
                        strTemp = GetStringIdentifier_One_Element(m_s_Common)
                    End If

                    If strTemp <> String.Empty Then .Value = .Value & Helpers.Delimiters.SettingInstringDelimiter & strTemp
                Next

                If .Value <> String.Empty Then
                    If .Value.StartsWith(Helpers.Delimiters.SettingInstringDelimiter) Then
                        ' Start 1 and Count 1 remove only the first delimiter, so any delimiters
                        ' inside a value stay.
                        .Value = Replace(.Value, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
                    End If
                End If
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try

            Return .Value
        End With
    End Function
    ''' <summary>
    ''' With IsOriginalValue True each raw value is added as is; otherwise each converted string is
    ''' added if it is not empty.
    ''' </summary>
    Private Shared Function RetAttrToArrayMultiValueAttr(ByVal m_s_Common As Info) As ArrayList
        With m_s_Common
            Try
                Dim strTemp As String = String.Empty

                For Each .objValue In .Result.Properties(.PropData.PropName)
                    If .IsOriginalValue = True Then
                        .arrMultiValued.Add(.objValue)
                    Else
                        strTemp = GetStringIdentifier_One_Element(m_s_Common)
                    End If

                    If strTemp <> String.Empty Then .arrMultiValued.Add(strTemp)
                Next
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try

            Return .arrMultiValued
        End With
    End Function

#Region "Determination of the type"
    ''' <summary>
    ''' A Function that ends without Return gives False, so any identifier not in this list is read
    ''' from the search result.
    ''' </summary>
    Private Shared Function StringIdentifier(ByVal strIdentifier As String) As Boolean
        If (strIdentifier = LocalizedStrings.strFrType) Or _
            (strIdentifier = LocalizedStrings.strFrUpdateSequenceNumberCurrent) Or _
            (strIdentifier = LocalizedStrings.strFrUpdateSequenceNumberOriginal) Or _
            (strIdentifier = LocalizedStrings.strFrIPAddress) Or _
            (strIdentifier = LocalizedStrings.strFrSourceAccount) Or _
            (strIdentifier = LocalizedStrings.strFrSourceDomain) Or _
            (strIdentifier = LocalizedStrings.strFrUserLogonNameSuffix) Or _
            (strIdentifier = LocalizedStrings.strFrEffectiveGroupMemberships) Or _
            (strIdentifier = LocalizedStrings.strFrEffectiveGroupMembershipsAsNumber) Or _
            (strIdentifier = LocalizedStrings.strFrEffectiveSecGroupMemberships) Or _
            (strIdentifier = LocalizedStrings.strFrEffectiveSecGroupMembershipsAsNumber) Or _
            (strIdentifier = LocalizedStrings.strFrEffectiveDisGroupMemberships) Or _
            (strIdentifier = LocalizedStrings.strFrEffectiveDisGroupMembershipsAsNumber) Or _
            (strIdentifier = LocalizedStrings.strFrCurrentlyLoggedon) Or _
            (strIdentifier = LocalizedStrings.strFrDataObtainedFrom) Or _
            (strIdentifier = LocalizedStrings.strFrCanonicalName) Or _
            (strIdentifier = LocalizedStrings.strFrADLocation) Or _
            (strIdentifier = LocalizedStrings.strFrDomainNetBiosName) Or _
            (strIdentifier = LocalizedStrings.strFrDomainDNSName) Or _
            (strIdentifier = LocalizedStrings.strFrFromDomain) Or _
            (strIdentifier = LocalizedStrings.strFrDomainName) Or _
            (strIdentifier = LocalizedStrings.strFrDomainState) Or _
            (strIdentifier = LocalizedStrings.strFrForestName) Or _
            (strIdentifier = LocalizedStrings.strFrForestState) Or _
            (strIdentifier = LocalizedStrings.strFrInfrastructureRoleOwner) Or _
            (strIdentifier = LocalizedStrings.strFrRIDRoleOwner) Or _
            (strIdentifier = LocalizedStrings.strFrPDCRoleOwner) Or _
            (strIdentifier = LocalizedStrings.strFrGlobalCatalogs) Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Builds values that are not read from the search result: fixed text for the type, domain and
    ''' forest facts looked up from the path's domain, the canonical name through ADEntry, or the
    ''' path itself. Identifiers accepted by StringIdentifier but with no Case here give an empty
    ''' string.
    ''' </summary>
    Private Shared Function GetStringIdentifier(ByVal m_s_Common As Info) As String
        Dim sType As Object = Nothing

        Try
            Select Case m_s_Common.PropData.Identifier
                Case LocalizedStrings.strFrType : sType = (PopularObjectTypes.strFrPopularObjTypeDelObject)

                Case LocalizedStrings.strFrFromDomain : sType = (New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)

                Case LocalizedStrings.strFrDomainNetBiosName : sType = (New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DomainName)
                Case LocalizedStrings.strFrDomainDNSName : sType = (New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)
                ' Domain.GetDomain contacts the domain named by its DNS name, so each of these
                ' cases makes a network call.
                Case LocalizedStrings.strFrDomainName : sType = (Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)).Name)
                ' Enum values such as DomainMode and ForestMode become their member names through
                ' the final ToString.
                Case LocalizedStrings.strFrDomainState : sType = (Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)).DomainMode)

                Case LocalizedStrings.strFrForestName : sType = (Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)).Forest.Name)
                Case LocalizedStrings.strFrForestState : sType = (Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)).Forest.ForestMode)

                ' Role owners are DomainController objects; the final ToString produces their
                ' text.
                Case LocalizedStrings.strFrInfrastructureRoleOwner : sType = (Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)).InfrastructureRoleOwner)
                Case LocalizedStrings.strFrRIDRoleOwner : sType = (Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)).RidRoleOwner)
                Case LocalizedStrings.strFrPDCRoleOwner : sType = (Domain.GetDomain(New DirectoryContext(DirectoryContextType.Domain, New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).DnsDomain)).PdcRoleOwner)

                Case LocalizedStrings.strFrGlobalCatalogs : sType = (New ADDomain().GetDomainFromPath(m_s_Common.AdsPath).StringGlobalCatalogs)

                Case LocalizedStrings.strFrCanonicalName : sType = (New ADEntry(m_s_Common.AdsPath).RetAttrToString(LocalizedStrings.strFrCanonicalName))
                Case LocalizedStrings.strFrADLocation : sType = (m_s_Common.AdsPath)
            End Select

            If sType Is Nothing Then sType = String.Empty
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : ER.FormErCon()
        End Try

        If sType Is Nothing Then Return String.Empty
        Return sType.ToString
    End Function
    ''' <summary>
    ''' Converts one value: sAMAccountName is blanked unless the category matches one of three
    ''' values, and SID byte arrays become octet strings. Any failure gives an empty string without
    ''' reporting.
    ''' </summary>
    Private Shared Function GetStringIdentifier_One_Element(ByVal m_s_Common As Info) As String
        Try
            Select Case m_s_Common.PropData.Identifier
                Case LocalizedStrings.strFrSamAccountName
                    If Not ((m_s_Common.ObjCategory = StringTableTwo.Message03) _
                        Or (m_s_Common.ObjCategory = StringTableTwo.Message04) _
                        Or (m_s_Common.ObjCategory = StringTableTwo.Message02)) Then m_s_Common.objValue = String.Empty

                Case LocalizedStrings.strFrObjectSID, LocalizedStrings.strFrSIDHistory
                    If Not m_s_Common.objValue Is Nothing Then
                        ' Binary SID values are formatted as text; other attributes pass through
                        ' ToString unchanged.
                        m_s_Common.objValue = Helpers.GuidFormatter.ConvertToOctetString(CType(m_s_Common.objValue, Byte()))
                    End If
            End Select

            If m_s_Common.objValue Is Nothing Then m_s_Common.objValue = String.Empty
            Return (m_s_Common.objValue.ToString)
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function
#End Region

#End Region

    ''' <summary>
    ''' Appends each column's PropData in column order, so list index j matches column j.
    ''' </summary>
    Private Shared Function GetColumns(ByVal m_s_Common As Info) As ArrayList
        With m_s_Common
            Try
                If Not .lView Is Nothing Then
                    For Each Column As myListViewColumnHeader In .lView.Columns
                        .PropsToLoad.Add(Column.PropData)
                    Next
                End If
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try

            Return .PropsToLoad
        End With
    End Function

    Private Shared Function GetGridColumns(ByVal m_s_Common As Info) As ArrayList
        With m_s_Common
            Try
                If Not .Dgrid Is Nothing Then
                    For Each Column As myDataGridViewColumn In .Dgrid.Columns
                        .PropsToLoad.Add(Column.Propdata)
                    Next
                End If
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try

            Return .PropsToLoad
        End With
    End Function

    ''' <summary>
    ''' Example: PropsRetrievalStart 1 with four entries inserts sub-items at positions 1, 2 and 3,
    ''' each from RetAttrToString on this copy with PropData set to that entry.
    ''' </summary>
    Private Shared Sub AddItemProps(ByVal m_s_Common As Info)
        With m_s_Common
            Try
                If Not .PropsToLoad Is Nothing Then
                    For j As Integer = .PropsRetrievalStart To .PropsToLoad.Count - 1
                        .PropData = CType(.PropsToLoad(j), AddProp)
                        .lItem.SubItems.Insert(j, New mySubItem(RetAttrToString(m_s_Common), .PropData))
                    Next
                End If
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Adds one grid row per loaded property, in list order, each holding the converted value and
    ''' its AddProp.
    ''' </summary>
    Private Shared Sub AddRows(ByVal m_s_Common As Info)
        With m_s_Common
            Try
                If Not .PropsToLoad Is Nothing Then
                    For j As Integer = 0 To .PropsToLoad.Count - 1
                        .PropData = CType(.PropsToLoad(j), AddProp)
                        .Dgrid.Rows.Add(New myDataGridViewRow(.Dgrid, RetAttrToString(m_s_Common), .PropData))
                    Next
                End If
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try
        End With
    End Sub

    ''' <summary>
    ''' Uses Secure authentication without a user name or password, so the bind uses the current
    ''' user's credentials; a failure is reported and Nothing is returned.
    ''' </summary>
    Private Shared Function GetConn(ByVal strPath As String) As DirectoryEntry
        Dim objConn As DirectoryEntry = Nothing

        Try
            objConn = New DirectoryEntry(strPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, AuthenticationTypes.Secure)
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : ER.FormErCon()
        End Try

        Return objConn
    End Function

    ''' <summary>
    ''' Runs in the Finally of every public query, including the not-found returns, so the
    ''' connection and searcher are released after each one, unless IsKeepConnOpen is set; then
    ''' DoCloseConn releases them.
    ''' </summary>
    Private Shared Sub DoClose(ByVal m_s_Common As Info)
        With m_s_Common
            Try
                ' The kept-open flag skips all cleanup, leaving Conn and Searcher alive for the
                ' next call on this instance.
                If .IsKeepConnOpen Then Exit Sub
                If Not .Conn Is Nothing Then .Conn.Close()
                If Not .Conn Is Nothing Then .Conn.Dispose()
                If Not .Searcher Is Nothing Then .Searcher.Dispose()
            Catch ex As Exception
                Dim ER As New ErrControl(ex) : ER.FormErCon()
            End Try
        End With
    End Sub
#End Region
End Class
End Namespace

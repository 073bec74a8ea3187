Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
''' <summary>
''' Runs one directory search described by objInfo, then returns or displays the results. Every
''' method catches its own errors, shows them through ErrControl, and returns an empty or default
''' value instead of throwing. FindAll methods get the collection-only settings of Hlp_set_propp;
''' FindOne methods do not.
''' </summary>
Public Class ADFind
    'this is the structure with which all the attributes are kept together
    Private objInfo As Info

    ''' <summary>
    ''' Fills objInfo through the Info constructor; the optional flags mark a tombstone search,
    ''' turn on the not-found messages and send them to the output box, and set the search scope.
    ''' </summary>
    Public Sub New(ByVal strAdsRoot As String, _
                   ByVal strObjCategory As String, _
                   Optional ByVal strIdentifier As String = "", _
                   Optional ByVal strSearchEntry As String = "", _
                   Optional ByVal sIsTombstone As Boolean = False, _
                   Optional ByVal sIsMessage As Boolean = False, _
                   Optional ByVal sIsToOutputbox As Boolean = False, _
                   Optional ByVal sScope As SearchScope = SearchScope.Subtree)
        objInfo = New Info(strAdsRoot, strObjCategory, strIdentifier, strSearchEntry)
        If sIsTombstone Then objInfo.Searcher.Tombstone = True
        objInfo.IsMessage = sIsMessage
        objInfo.IsToOutputbox = sIsToOutputbox
        objInfo.Searcher.SearchScope = sScope
    End Sub

    ''' <summary>
    ''' Adds each match to the list view through Add_Items_One_By_One, which applies the IsInstring
    ''' test.
    ''' </summary>
    Public Sub FindAllAddItems(ByVal sListView As myListView, _
                               ByVal sBoolGeneric As Boolean)
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            ' Ret_ads_collection returns Nothing when the search throws; this Count then raises
            ' and the Catch below reports it. Exit Sub inside Try still runs Finally, so the
            ' sorter is set and the connection closed on the empty path too.
            If objInfo.Results.Count = 0 Then
                'now we check if an objectCategory or objectclass exists
                'because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                'we exit here, because the collection is empty
                Exit Sub
            End If
            ' With a sorter attached, the list view re-sorts on every add. Detaching it during the
            ' fill and setting it again in Finally sorts the items once, by the first column.
            sListView.ListViewItemSorter = Nothing
            sListView.BeginUpdate()
            'here we iterate through the whole collection
            For Each objInfo.Result In objInfo.Results
                ' The loop variable is the structure field itself. objInfo is therefore passed by
                ' value carrying the current Result each time, and after the loop Result holds the
                ' last match.
                Call Add_Items_One_By_One(Info:=objInfo, _
                                          sListView:=sListView)
            Next
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'with that code we sort the items after the first column in ascending order
            sListView.ListViewItemSorter = New ListViewColumnComparer(0, SortOrder.Ascending)
            'that code is needed, else the listview flickers when it's still in update mode
            sListView.EndUpdate()
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
    End Sub

    ''' <summary>
    ''' Adds every result without the IsInstring test, through an item collection wrapped around the
    ''' same list view. Unlike FindAllAddItems, an error on one entry ends the loop in the Catch
    ''' below.
    ''' </summary>
    Public Sub FindAllAddItemsCollection(ByVal sListView As myListView, _
                                         ByVal sBoolGeneric As Boolean)
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            If objInfo.Results.Count = 0 Then
                'now we check if an objectCategory or objectclass exists
                'because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                'we exit here, because the collection is empty
                Exit Sub
            End If
            'we declare the listviewitemcollection
            Dim lv As New ListView.ListViewItemCollection(sListView)
            sListView.ListViewItemSorter = Nothing
            sListView.BeginUpdate()
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                ' Ret_obcat binds each result with GetDirectoryEntry to read its schema class,
                ' which is one binding per item.
                lv.Add(New ADListView(adsresult, _
                                      Ret_obcat(sresult:=adsresult, sTombstone:=objInfo.Searcher.Tombstone), _
                                      sListView).RetItem())
            Next
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'with that code we sort the items after the first column in ascending order
            sListView.ListViewItemSorter = New ListViewColumnComparer(0, SortOrder.Ascending)
            'that code is needed, else the listview flickers when it's still in update mode
            sListView.EndUpdate()
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
    End Sub

    Public Function FindAllRetItems(ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim arrFound As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            If objInfo.Results.Count = 0 Then
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                ' GoTo out of the Try still runs Finally, so the connection is closed before the
                ' label.
                GoTo finish
            End If
            'here we iterate through the whole collection
            For Each dssresult As SearchResult In objInfo.Results
                ' The connection of each entry is closed right after its item has been taken.
                Dim objEntry As New ADEntry(dssresult, _
                                            Ret_obcat(sresult:=dssresult, sTombstone:=objInfo.Searcher.Tombstone), _
                                            True)
                ' With IsInstring set, matching is a case-insensitive substring test under
                ' CurrentCulture against CachedSearchEntry. Example: cached entry "PC01" keeps a
                ' value "ws-pc012" and drops "ws-pc02".
                If objInfo.Searcher.IsInstring Then
                    If objEntry.RetAttrToString(objInfo.Searcher.PropData.Identifier).ToLower(Globalization.CultureInfo.CurrentCulture).Contains _
                        (objInfo.Searcher.CachedSearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                        arrFound.Add(objEntry.RetItem)
                    End If
                Else
                    arrFound.Add(objEntry.RetItem)
                End If
                'finally we dispose again our connection
                objEntry.DoCloseConn()
            Next
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
        Return arrFound
    End Function

    ''' <summary>
    ''' Uses the same matching as the other overload but builds ADListView items. For a kept result,
    ''' Ret_obcat runs twice: once for the test and once for the item.
    ''' </summary>
    Public Function FindAllRetItems(ByVal sListView As myListView, _
                                    ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim arrFound As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            If objInfo.Results.Count = 0 Then
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo finish
            End If
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                If objInfo.Searcher.IsInstring Then
                    ' This ADEntry serves only the Contains test.
                    If New ADEntry(adsresult, _
                                   Ret_obcat(sresult:=adsresult, sTombstone:=objInfo.Searcher.Tombstone)).RetAttrToString _
                        (objInfo.Searcher.PropData.Identifier).ToLower(Globalization.CultureInfo.CurrentCulture).Contains _
                            (objInfo.Searcher.CachedSearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                        arrFound.Add(New ADListView(adsresult, _
                                                Ret_obcat(sresult:=adsresult, sTombstone:=objInfo.Searcher.Tombstone), _
                                                sListView).RetItem)
                    End If
                Else
                    arrFound.Add(New ADListView(adsresult, _
                                            Ret_obcat(sresult:=adsresult, sTombstone:=objInfo.Searcher.Tombstone), _
                                            sListView).RetItem)
                End If
            Next
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
        Return arrFound
    End Function

    ''' <summary>
    ''' Pairs each result path with the string value of strPropOrPopName. The Contains test checks
    ''' this property, not PropData.Identifier.
    ''' </summary>
    Public Function FindAllRetValueSetArray(ByVal strPropOrPopName As String, _
                                            ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim strEx As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            If objInfo.Results.Count = 0 Then
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo cleanup
            End If
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                Dim objentry As New ADEntry(adsresult, _
                                            Ret_obcat(sresult:=adsresult, sTombstone:=objInfo.Searcher.Tombstone))
                Dim strRetrieved As String = objentry.RetAttrToString(strPropOrPopName)
                If objInfo.Searcher.IsInstring Then
                    If strRetrieved.ToLower(Globalization.CultureInfo.CurrentCulture).Contains _
                        (objInfo.Searcher.CachedSearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                        strEx.Add(New AddValueSet(adsresult.Path, _
                                                         strRetrieved))
                    End If
                Else
                    strEx.Add(New AddValueSet(adsresult.Path, _
                                                     strRetrieved))
                End If
            Next
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
cleanup:
        Return strEx
    End Function

    ''' <summary>
    ''' An empty result returns an empty list without a not-found message. The list is sorted for
    ''' display.
    ''' </summary>
    Public Function FindAllRetAttrArray(ByVal strIdentifier As String, _
                                        ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim strEx As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            If objInfo.Results.Count = 0 Then
                GoTo cleanup
            End If
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                strEx.Add(New ADEntry(adsresult, _
                                      Ret_obcat(sresult:=adsresult, sTombstone:=objInfo.Searcher.Tombstone)).RetAttrToString(strIdentifier))
            Next
            'just for the output
            strEx.Sort()
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
cleanup:
        Return strEx
    End Function

    ''' <summary>
    ''' Reads the raw first value straight from the result, without binding each object.
    ''' </summary>
    Public Function FindAllRetDirectToArray(ByVal strIdentifier As String, _
                                            ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim strEx As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            If objInfo.Results.Count = 0 Then
                GoTo cleanup
            End If
            Dim strProp As String = New AddProp(strIdentifier).PropName
            'here we iterate through the whole collection
            For Each sresult As SearchResult In objInfo.Results
                Try
                    ' A result lacking the attribute throws on (0) and is skipped, so the list can
                    ' be shorter than the result count. The values keep the attribute's own type,
                    ' and the Sort below needs them to be comparable with each other; otherwise it
                    ' throws into the outer Catch.
                    strEx.Add(sresult.Properties(strProp)(0))
                Catch ex As Exception
                    'because always it will not find every attribute
                End Try
            Next
            'just for the output
            strEx.Sort()
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
cleanup:
        Return strEx
    End Function

    ''' <summary>
    ''' No empty check and no message. An empty result gives an empty list, and a failed search
    ''' makes For Each throw into the Catch.
    ''' </summary>
    Public Function FindAllRetPathsToArray(ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim strEx As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                strEx.Add(New FilterAdData(adsresult))
            Next
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
        Return strEx
    End Function

    Public Function FindAllRetDirectoryEntries(ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim dirEx As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            If objInfo.Results.Count = 0 Then
                GoTo finish
            End If
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                ' GetDirectoryEntry creates a new entry for each result, separate from Conn, which
                ' Finally closes; the caller owns these entries.
                dirEx.Add(adsresult.GetDirectoryEntry)
            Next
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
        Return dirEx
    End Function

    ''' <summary>
    ''' Without IsInstring every path is kept; with it, only paths whose property value contains the
    ''' cached entry are kept.
    ''' </summary>
    Public Function FindAllRetAdThreadItems(ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim adEx As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                'here we check if we have to search in string
                '//// userworkstations is the only class, which is generic
                'if we search for a computername
                If objInfo.Searcher.IsInstring Then
                    Dim objEntry As New ADEntry(adsresult, _
                                               Ret_obcat(sresult:=adsresult, sTombstone:=objInfo.Searcher.Tombstone), _
                                               True)
                    Dim strRetrieved As String = objEntry.RetAttrToString(objInfo.Searcher.PropData.Identifier)
                    If strRetrieved.ToLower(Globalization.CultureInfo.CurrentCulture).Contains _
                        (objInfo.Searcher.CachedSearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                        adEx.Add(New AddAdThreadItem(adsresult.Path))
                    End If
                Else
                    adEx.Add(New AddAdThreadItem(adsresult.Path))
                End If
            Next
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
        Return adEx
    End Function

    Public Function FindAllRetRemoteThreadItems(ByVal sBoolGeneric As Boolean) As ArrayList
        'we declare the min info for the function
        Dim arrFound As New ArrayList
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we bind the attributes for the search
            'together in our info structure
            objInfo.Searcher.IsGeneric = sBoolGeneric
            'here we start with our search an search all entries
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            'here we iterate through the whole collection
            For Each adsresult As SearchResult In objInfo.Results
                ' Only the first value of userAccountControl is read. A result without that
                ' attribute throws on (0), and the outer Catch then ends the whole loop, returning
                ' only the items collected so far.
                arrFound.Add(New AddRemoteThreadItem _
                (adsresult.Path, _
                 Hlp_check_useraccountcontrol(intUserAccountControl:=adsresult.Properties( _
                                              New AddProp(LocalizedStrings.strFrUserAccountControl).PropName)(0))))
            Next
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
        Return arrFound
    End Function

    ''' <summary>
    ''' Returns String.Empty when the search fails or finds nothing.
    ''' </summary>
    Public Function FindOneRetAdsPath() As String
        Dim adsPath As String = String.Empty
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            adsPath = Ret_ads_object(searcher:=objInfo.Searcher).Path
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
        Return adsPath
    End Function

    ''' <summary>
    ''' Returns Nothing when the search fails or finds nothing. Otherwise it returns a new entry,
    ''' separate from Conn, which Finally closes; the caller owns it.
    ''' </summary>
    Public Function FindOneRetConn() As System.DirectoryServices.DirectoryEntry
        Dim dirMyEntry As DirectoryEntry = Nothing
        Try
            dirMyEntry = Ret_ads_object(searcher:=objInfo.Searcher).GetDirectoryEntry
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        Finally
            Close_conn_searcher(Info:=objInfo)
        End Try
        Return dirMyEntry
    End Function

    Public Sub FindOneAddItem(ByVal sListView As myListView)
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            ' Nothing here covers both no match and a failed search.
            If objInfo.Result Is Nothing Then
                'now we check if an objectCategory or objectclass exists'
                'because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                'we exit here, because the collection is empty
                GoTo finish
            End If
            'there can only be one item
            Dim lvItm As New ADListView(objInfo.Result, _
                                        Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone), _
                                        sListView)
            'so we only have to add one item
            lvItm.AddItem()
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
    End Sub

    ''' <summary>
    ''' Returns the implicit default False when the search or the check throws.
    ''' </summary>
    Public Function FindOneIsMemberOfAdministrators() As Boolean
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            If objInfo.Result Is Nothing Then
                Return False
            End If
            Dim objEntry As New ADEntry(objInfo.Result, _
                                        Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone))
            Return objEntry.RetIsMemberOfAdministrators()
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when an object matches. No match or an error returns False, and no message
    ''' is shown in that case.
    ''' </summary>
    Public Function FindOneAlreadyExists(ByVal strIdentifier As String) As Boolean
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            If Not objInfo.Result Is Nothing Then
                'here we only show which attribute exists
                Msg_Attr_Exists(Info:=objInfo, strIdentifier:=New AddProp(strIdentifier).Identifier)
                Return True
            End If
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
    End Function

    Public Function FindOneCheckExists() As Boolean
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            ' This path leaves through Finally and returns the default False.
            If objInfo.Result Is Nothing Then
                'now we check if an objectCategory or objectclass exists
                'because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                'we exit here, because the collection is empty
                GoTo finish
            Else
                Return True
            End If
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
    End Function

    ''' <summary>
    ''' Returns True whenever the collection holds at most one entry, including none. Returns False
    ''' for two or more entries, or when the search failed and Results is Nothing.
    ''' </summary>
    Public Function FindOneOnlyOneExists() As Boolean
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we searchAll records, because the check should show,
            'if (1) another group object exists with the name or
            '   (2) (in the addusertogroup) two or more users with
            '       the mailnickname exists
            objInfo.Results = Ret_ads_collection(searcher:=objInfo.Searcher)
            'not found
            If objInfo.Results Is Nothing Then
                'now we check if an objectCategory or objectclass exists
                'because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo cleanup
            End If
            'if more than one object were found
            If objInfo.Results.Count > 1 Then
                ' Leaving here returns the default False.
                GoTo cleanup
            End If
            'so the rest is only found once
            Return True
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
cleanup:
    End Function

    Public Function FindOneRetItem() As myListViewItem
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            ' Returns Nothing both when no object matches and after an error.
            If objInfo.Result Is Nothing Then
                'now we check if an objectCategory or objectclass exists'
                'because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                'then we return nothing
                Return Nothing
            Else
                Dim objEntry As New ADEntry(objInfo.Result, _
                                            Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone))
                Return objEntry.RetItem
            End If
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
            Return Nothing
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
    End Function

    Public Function FindOneRetItem(ByVal sListView As myListView) As myListViewItem
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            If objInfo.Result Is Nothing Then
                'now we check if an objectCategory or objectclass exists'
                'because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                'then we return nothing
                Return Nothing
            Else
                'here we also need an object of the listview
                'so we use the ADListview
                Dim objItem As New ADListView(objInfo.Result, _
                                              Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone), _
                                              sListView)
                Return objItem.RetItem
            End If
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
            Return Nothing
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing when no object is found or the search fails.
    ''' </summary>
    Public Function FindOneRetNode() As myTreeNode
        Dim tnNode As myTreeNode = Nothing
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            'now we check if an objectCategory or objectclass exists
            'because an empty collection includes 4 possibilities
            If objInfo.Result Is Nothing Then
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
            Else
                Dim objEntry As New ADEntry(objInfo.Result, _
                                            Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone))
                tnNode = objEntry.RetNode()
            End If
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
        Return tnNode
    End Function

    ''' <summary>
    ''' Returns False when no object is found or on error.
    ''' </summary>
    Public Function FindOneIsLocked() As Boolean
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            'now we check if an objectCategory or objectclass exists
            'because an empty collection includes 4 possibilities
            If objInfo.Result Is Nothing Then
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
            Else
                Dim objEntry As New ADEntry(objInfo.Result, _
                                            Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone))
                Return objEntry.RetLocked()
            End If
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
    End Function

    ''' <summary>
    ''' Returns String.Empty when no object is found or on error.
    ''' </summary>
    Public Function FindOneRetAttrToString(ByVal strIdentifier As String) As String
        Dim strAttr As String = String.Empty
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            If objInfo.Result Is Nothing Then
                'now we check if an objectCategory or objectclass exists
                ''because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo finish
            End If
            Dim objEntry As New ADEntry(objInfo.Result, _
                                        Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone))
            'here we get back a string
            strAttr = objEntry.RetAttrToString(strIdentifier)
        Catch ex As Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
        Return strAttr
    End Function

    ''' <summary>
    ''' Returns String.Empty when no object is found or on error.
    ''' </summary>
    Public Function FindOneRetAttrToString(ByVal strIdentifier As String, _
                                           ByVal sIsRealValue As Boolean) As String
        Dim strAttr As String = String.Empty
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            If objInfo.Result Is Nothing Then
                'now we check if an objectCategory or objectclass exists
                ''because an empty collection includes 4 possibilities
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo finish
            End If
            Dim objEntry As New ADEntry(objInfo.Result, _
                                        Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone))
            'here we get back a string
            strAttr = objEntry.RetAttrToString(strIdentifier, _
                                               sIsRealValue)
        Catch ex As Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
        Return strAttr
    End Function

    Public Function FindOneRetAttrToArray(ByVal strIdentifier As String, _
                                          ByVal sBoolOriginalValue As Boolean) As ArrayList
        Dim strEx As New ArrayList
        Try
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            'no object was found
            If objInfo.Result Is Nothing Then
                ' A missing object stops here for every identifier. For the members identifier
                ' the empty-list check below also reports a group without members as not found.
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo finish
            End If
            Dim objEntry As New ADEntry(objInfo.Result, _
                                        Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone))
            'here we get back an arraylist
            strEx = objEntry.RetAttrToArray(strIdentifier, _
                                            sBoolOriginalValue)
            'only groups have to have members
            If strEx.Count = 0 AndAlso _
                strIdentifier = LocalizedStrings.strFrAdMembers Then
                ' Only for members is an empty list reported; other identifiers return the empty
                ' list silently.
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo finish
            End If
        Catch ex As Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
finish:
        Return strEx
    End Function

    Public Function FindOneRetDacl() As Security.AccessControl.CommonSecurityDescriptor
        Dim acl As Security.AccessControl.CommonSecurityDescriptor = Nothing
        Dim bIsContainer As Boolean
        'here we start then with the creation of the collection
        'of the searcher.
        Try
            ' Set before the search, so the binding made through the searcher's root uses secure
            ' authentication.
            objInfo.Conn.AuthenticationType = AuthenticationTypes.Secure
            ' Asks the server for only the DACL part of the security descriptor.
            objInfo.Searcher.SecurityMasks = SecurityMasks.Dacl
            'here we get back the searchresult
            objInfo.Result = Ret_ads_object(searcher:=objInfo.Searcher)
            If objInfo.Result Is Nothing Then
                Msg_No_Objcat_Objclass_Found(Info:=objInfo)
                GoTo cleanup
            End If
            Dim strObjCat As String = Ret_obcat(sresult:=objInfo.Result, sTombstone:=objInfo.Searcher.Tombstone)
            ' Message06 and Message09 count as containers. Every other category, including
            ' Message30 and the Message58 fallback, does not. The flag is passed to the descriptor
            ' as isContainer.
            If strObjCat = StringTableTwo.Message06 OrElse _
               strObjCat = StringTableTwo.Message09 Then
                bIsContainer = True
            Else
                bIsContainer = False
            End If
            ' True marks a directory-object descriptor, and the binary form is read from offset 0
            ' of the first value. A result without the attribute throws on (0), and acl stays
            ' Nothing.
            acl = New Security.AccessControl.CommonSecurityDescriptor _
                         (bIsContainer, True, CType(objInfo.Result.Properties _
                                     (New AddProp(LocalizedStrings.strFrntSecurityDescriptor).PropName)(0), Byte()), _
                          0)
        Catch ex As Exception
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        Finally
            'finally we dispose our connection and our searcher
            Close_conn_searcher(Info:=objInfo)
        End Try
cleanup:
        Return acl
    End Function
    '//$$ private methods   /////////////////////////////////////////////////////////
    Private Shared Function Hlp_set_filter(ByVal searcher As myDirectorySearcher, _
                                           ByVal sTombstone As Boolean) As myDirectorySearcher
        Try
            ' Hlp_set_propp runs first because it may rewrite PropData, SearchEntry, ObjCategory
            ' and IsGeneric, and the cases below read those rewritten values. Its sMessage
            ' receives this sTombstone argument. That argument is True for every collection search
            ' and False for every single-object search; it is not the searcher's own Tombstone
            ' flag.
            searcher = Hlp_set_propp(searcher:=searcher, sMessage:=sTombstone)
            'first we declare our variables
            Dim strObjCla As String
            Dim strObjCat As String
            Dim strPropName As String
            Dim strSearchEntry As String
            Dim boolIsGe As Boolean
            Dim boolTom As Boolean
            'here the variables are going to be filled
            strObjCla = searcher.ObjClass
            strObjCat = searcher.ObjCategory
            strSearchEntry = searcher.SearchEntry
            strPropName = searcher.PropData.PropName
            boolIsGe = searcher.IsGeneric
            boolTom = searcher.Tombstone
            ' This is the Info flag, not the sTombstone argument. Loading the deleted-state
            ' attribute lets Ret_obcat read it from each result later.
            If boolTom Then
                searcher.PropertiesToLoad.Add(New AddProp(LocalizedStrings.strFrIsDeleted).PropName)
            End If
            '//  here we can start with the different cases/////////////////////////////////////////////////////
            If strObjCla IsNot String.Empty AndAlso _
               strPropName Is String.Empty AndAlso _
               strSearchEntry Is String.Empty Then
                'here we have a constant
                If boolIsGe Then
                    searcher.Filter = LdapFilterBuilder.strFrFilterObjClass(strObjCla)
                    Return searcher
                End If
            End If
            ' The first case whose field tests and IsGeneric flag both match sets the filter and
            ' returns. When no case matches, the searcher keeps whatever Filter it already had.
            ' With no category and a generic search, these two cases return without touching
            ' Filter. Example: category and property name set with entry "pc01" reaches the
            ' wildcard builder at the end when IsGeneric is True, and stops at the exact
            ' category-and-property builder when it is False.
            If strObjCat Is String.Empty AndAlso _
               strPropName Is String.Empty AndAlso _
               strSearchEntry Is String.Empty Then
                'here we have a constant
                If boolIsGe Then
                    'here we already heave a filter
                    Return searcher
                End If
            End If
            If strObjCat Is String.Empty AndAlso _
               strPropName IsNot String.Empty AndAlso _
               strSearchEntry Is String.Empty Then
                'here we have a constant
                If boolIsGe Then
                    'here we already heave a filter
                    Return searcher
                End If
            End If
            'if we already have a stringfilter we don't need to do anything
            If strObjCat Is String.Empty AndAlso _
               strPropName IsNot String.Empty AndAlso _
               strSearchEntry IsNot String.Empty Then
                If Not boolIsGe Then
                    searcher.Filter = LdapFilterBuilder.strFrFilterPropname(strPropName, strSearchEntry)
                    Return searcher
                End If
            End If
            ' Message30 is the category that makes the Info constructors set Tombstone. For such a
            ' search, a non-generic property match filters on the property alone, without the
            ' category.
            If strObjCat = StringTableTwo.Message30 Then
                If strPropName IsNot String.Empty AndAlso _
                       strSearchEntry IsNot String.Empty Then
                    If Not boolIsGe Then
                        searcher.Filter = LdapFilterBuilder.strFrFilterPropname(strPropName, strSearchEntry)
                        Return searcher
                    End If
                End If
            End If
            If strObjCat Is String.Empty AndAlso _
               strPropName IsNot String.Empty AndAlso _
               strSearchEntry IsNot String.Empty Then
                If boolIsGe Then
                    searcher.Filter = LdapFilterBuilder.strFrFilterNameSearchEntry(strPropName, strSearchEntry)
                    Return searcher
                End If
            End If
            If strObjCat IsNot String.Empty AndAlso _
               strPropName Is String.Empty AndAlso _
               strSearchEntry Is String.Empty Then
                If boolIsGe Then
                    searcher.Filter = LdapFilterBuilder.strFrFilterObjCategory(strObjCat)
                    Return searcher
                End If
            End If
            'here we need the  property
            If strObjCat IsNot String.Empty AndAlso _
               strPropName IsNot String.Empty AndAlso _
               strSearchEntry IsNot String.Empty Then
                If Not boolIsGe Then
                    searcher.Filter = LdapFilterBuilder.strFrFilterNameObjCategoryAndPropname(strObjCat, strPropName, strSearchEntry)
                    Return searcher
                End If
            End If
            'here we need the property
            If strObjCat IsNot String.Empty AndAlso _
               strPropName IsNot String.Empty AndAlso _
               strSearchEntry IsNot String.Empty Then
                If boolIsGe Then
                    searcher.Filter = LdapFilterBuilder.strFrFilterNameObjCategoryAndPropnameWildCard(strObjCat, strPropName, strSearchEntry)
                    Return searcher
                End If
            End If
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        End Try
        Return searcher
    End Function
    ''' <summary>
    ''' Passes False, so the collection-only settings of Hlp_set_propp are skipped. Returns Nothing
    ''' both when no object matches and when the search throws.
    ''' </summary>
    Private Shared Function Ret_ads_object(ByVal searcher As myDirectorySearcher) As SearchResult
        Dim sEntry As SearchResult = Nothing
        Try
            sEntry = Hlp_set_filter(searcher:=searcher, sTombstone:=False).FindOne
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
        Return sEntry
    End Function
    ''' <summary>
    ''' Passes True, so the collection-only settings of Hlp_set_propp apply. Returns Nothing when
    ''' the search throws.
    ''' </summary>
    Private Shared Function Ret_ads_collection(ByVal searcher As myDirectorySearcher) As SearchResultCollection
        Dim sEntries As SearchResultCollection = Nothing
        Try
            sEntries = Hlp_set_filter(searcher:=searcher, sTombstone:=True).FindAll
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
        Return sEntries
    End Function
    ''' <summary>
    ''' Catches errors per entry, so one bad entry does not stop the rest of the fill.
    ''' </summary>
    Private Shared Sub Add_Items_One_By_One(ByVal Info As ADFind.Info, _
                                            ByVal sListView As myListView)
        Try
            'here we only add items, if the searchentry is string and it's found
            'or if the searchentry is boolean
            If Info.Searcher.IsInstring Then
                ' The Contains test runs only when IsInstring is set; otherwise every result is
                ' added.
                Dim objEntry As New ADEntry(Info.Result, _
                                            Info.ObjCategory)
                If objEntry.RetAttrToString(Info.Searcher.PropData.Identifier).ToLower(Globalization.CultureInfo.CurrentCulture).Contains _
                    (Info.Searcher.CachedSearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture)) Then
                    Dim objSearch As New ADListView(Info.Result, _
                                                    Info.ObjCategory, _
                                                    sListView)
                    objSearch.AddItem()
                End If
            Else
                Dim objSearch As New ADListView(Info.Result, _
                                                Info.ObjCategory, _
                                                sListView)
                objSearch.AddItem()
            End If
        Catch ex As Exception
            'following code shows an error message
            'when it goes wrong
            Dim objEx As New ErrControl(ex)
            objEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Maps the chosen property to search settings. Clearing SearchEntry and setting IsInstring
    ''' moves matching out of the LDAP filter: the filter is built without a value, and the results
    ''' are compared afterwards against CachedSearchEntry, which keeps the caller's text. All
    ''' changes stay on the searcher, so a second search on the same searcher would see the
    ''' rewritten values.
    ''' </summary>
    Private Shared Function Hlp_set_propp(ByVal searcher As myDirectorySearcher, _
                                          ByVal sMessage As Boolean) As myDirectorySearcher
        Try
            Select Case searcher.PropData.Identifier
                ' These identifiers leave the searcher unchanged.
                Case String.Empty, LocalizedStrings.strFrPrimaryGroup
                Case LocalizedStrings.strFrAdName  'adname and name have the same name
                    searcher = Hlp_set_proptoad(searcher:=searcher)
                ' Only PropData changes; SearchEntry stays as entered.
                Case LocalizedStrings.strFrDeletedObject
                    'in a pdc search we don't want the distinguishedname
                    searcher.PropData = New AddProp(LocalizedStrings.strFrAdName)
                ' In single-object searches the entry stays in the LDAP filter.
                Case LocalizedStrings.strFrMailboxLocation
                    If sMessage Then
                        'in a messagedetection process we don't set the filter
                        searcher.SearchEntry = String.Empty
                        searcher.IsInstring = True
                    End If
                ' Both branches set CachedSearchEntry from the stripped path before clearing
                ' SearchEntry, so the path text survives for the Contains test. Only the
                ' collection branch turns that test on.
                Case LocalizedStrings.strFrADLocation
                    If sMessage Then
                        'the distinguishedname is the only filter,
                        'which can be searched with a wildcard
                        'they don't want the message detection
                        searcher.PropData = New AddProp(LocalizedStrings.strFrDistinguishedName)
                        searcher = Hlp_set_searchentry(searcher:=searcher)
                        searcher.SearchEntry = String.Empty
                        searcher.IsInstring = True
                    Else
                        'the distinguishedname is the only filter,
                        'which can be searched with a wildcard
                        'they don't want the message detection
                        searcher.PropData = New AddProp(LocalizedStrings.strFrDistinguishedName)
                        searcher = Hlp_set_searchentry(searcher:=searcher)
                        searcher.SearchEntry = String.Empty
                    End If
                ' These two are always matched on the client side, in collection and single-object
                ' searches alike.
                Case LocalizedStrings.strFrProfilepath, LocalizedStrings.strFrHomeDirectory
                    'we don't want to load them, when we only wanne get them as string
                    searcher.SearchEntry = String.Empty
                    searcher.IsInstring = True
                Case LocalizedStrings.strFrDistinguishedName
                    If sMessage Then
                        searcher.SearchEntry = String.Empty
                        searcher.IsInstring = True
                    End If
                ' Loaded and matched on the client side only for collection searches;
                ' single-object searches keep the entry in the filter.
                Case LocalizedStrings.strFrObjectSID, LocalizedStrings.strFrSIDHistory
                    'we need to do that, because in the singleobject we don't want to load the properties
                    'in the fierce search we then skip the load species
                    'but still we want to fill the arrays with the properties
                    If sMessage Then
                        searcher.PropertiesToLoad.Add(searcher.PropData.PropName)
                        searcher.SearchEntry = String.Empty
                        searcher.IsInstring = True
                    End If
                ' Every identifier listed here is loaded and matched on the client side, whatever
                ' the kind of search.
                Case LocalizedStrings.strFrAdMembers, LocalizedStrings.strFrAdMemberOf, LocalizedStrings.strFrManager, _
                     LocalizedStrings.strFrManagedBy, LocalizedStrings.strFrSendonbehalf, LocalizedStrings.strFrAcceptmessagesonlyfrom, _
                     LocalizedStrings.strFrAcceptmessagesfromeveryoneexcept, LocalizedStrings.strFrGroupType
                    'in the MultiValueAttr
                    searcher.PropertiesToLoad.Add(searcher.PropData.PropName)
                    searcher.SearchEntry = String.Empty
                    searcher.IsInstring = True
                ' SearchEntry is kept here, so the value goes into the LDAP filter on the user
                ' principal name and is also checked with Contains afterwards.
                Case LocalizedStrings.strFrUserLogonName, LocalizedStrings.strFrUserLogonNameSuffix
                    'they don't want the message detection
                    'if they don't want this, we have to search for the userprinicipalname
                    searcher.PropData = New AddProp(LocalizedStrings.strFrUserPrincipalName)
                    searcher.IsInstring = True
                ' The entered value becomes the object category and the property is reset, so
                ' Hlp_set_filter builds a category-only filter when the search is generic.
                Case LocalizedStrings.strFrType
                    'the type is the only exception, because it's possible to search in adaccounts,
                    'which is automatically an objectCategory entry
                    'so we have to save it here
                    searcher.ObjCategory = searcher.SearchEntry
                    searcher.PropData = New AddProp()
                    searcher.SearchEntry = String.Empty
                ' Directory Boolean values are stored as upper-case TRUE or FALSE, so the entry is
                ' upper-cased and forced to an exact, non-generic match. This overrides the
                ' sBoolGeneric set by the public caller.
                Case LocalizedStrings.strFrIsCriticalSystemObject, LocalizedStrings.strFrIsDeleted
                    'here don't search case sensitive
                    searcher.SearchEntry = searcher.SearchEntry.ToUpper(Globalization.CultureInfo.CurrentCulture)
                    searcher.IsGeneric = False
                Case Else
                    ' Other Boolean, Int32 and Int64 properties are always loaded and compared as
                    ' text with Contains after the search. Example: entry "12" keeps a value of
                    ' 512.
                    If searcher.PropData.Type = TypeCode.Boolean OrElse _
                       searcher.PropData.Type = TypeCode.Int32 OrElse _
                       searcher.PropData.Type = TypeCode.Int64 Then
                        searcher.PropertiesToLoad.Add(searcher.PropData.PropName)
                        searcher.SearchEntry = String.Empty
                        searcher.IsInstring = True
                        Return searcher
                    End If
            End Select
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        End Try
        Return searcher
    End Function
    ''' <summary>
    ''' Strips a leading domain name joined by DomainDelimiter so only the remaining part is
    ''' searched. Entries without the delimiter are returned unchanged; otherwise the result is
    ''' lower-cased. Replace removes every occurrence of the prefix text, not only the leading one.
    ''' The first matching domain wins. The BuiltinDomainPrefix test does not depend on the domain, so it is
    ''' already tried on the first iteration, and with no domains in ArrDomains nothing is removed.
    ''' </summary>
    Private Shared Function Hlp_set_proptoad(ByVal searcher As myDirectorySearcher) As myDirectorySearcher
        Try
            'we need this to check if the search string contains the LDAP or the adname
            '//        like those entries LDAP://server/ou=....dom,dc=...
            If Not searcher.SearchEntry.Contains(Separators.DomainDelimiter) Then
                Return searcher
            End If
            For Each myDomain As AddDomain In Helpers.AppHelper.ArrDomains
                If searcher.SearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(myDomain.DomainName.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.DomainDelimiter) Then
                    'here we really remove the value
                    searcher.SearchEntry = searcher.SearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(myDomain.DomainName.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.DomainDelimiter, String.Empty)
                    Exit For
                ElseIf searcher.SearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture).StartsWith(StringResources2.BuiltinDomainPrefix) Then
                    'here we really remove the value
                    searcher.SearchEntry = searcher.SearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(StringResources2.BuiltinDomainPrefix, String.Empty)
                    Exit For
                End If
            Next
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
        Return searcher
    End Function
    ''' <summary>
    ''' Only CachedSearchEntry is written; SearchEntry stays as given, and the callers clear it
    ''' right after. When the domain is in LDAP form, the prefix with either the DNS domain or the
    ''' domain name is removed; otherwise only the LdapPrefixLower part is removed. The cached value is
    ''' lower-cased, and the Contains tests lower both sides, so case does not matter. If
    ''' GetDomainFromPath throws, CachedSearchEntry keeps its earlier value.
    ''' </summary>
    Private Shared Function Hlp_set_searchentry(ByVal searcher As myDirectorySearcher) As myDirectorySearcher
        Dim strSearchEntry As String = searcher.SearchEntry
        Try
            'here we remove the ldap part
            Dim fdom As AddDomain = New ADDomain().GetDomainFromPath(searcher.SearchRoot.Path)
            If fdom.DomainInLdap Then
                strSearchEntry = searcher.SearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(StringResources2.LdapPrefixLower & fdom.DnsDomain.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.PathDelimiter, String.Empty)
                strSearchEntry = strSearchEntry.Replace(StringResources2.LdapPrefixLower & fdom.DomainName.ToLower(Globalization.CultureInfo.CurrentCulture) & Separators.PathDelimiter, String.Empty)
            Else
                strSearchEntry = searcher.SearchEntry.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(StringResources2.LdapPrefixLower, String.Empty)
            End If
            searcher.CachedSearchEntry = strSearchEntry
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
        Return searcher
    End Function
    ''' <summary>
    ''' Bit value 2 of userAccountControl marks a disabled account. Example: 514 (512 + 2) gives
    ''' True, and 512 gives False. The And yields an Integer that is converted to Boolean, so any
    ''' nonzero result is True.
    ''' </summary>
    Private Shared Function Hlp_check_useraccountcontrol(ByVal intUserAccountControl As Integer) As Boolean
        Try
            'account control is disabled
            If intUserAccountControl And ADS_USER_FLAG_ENUM.ADS_UF_ACCOUNTDISABLE Then
                Return True
            End If
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Returns the lower-cased schema class name, or Message30 for a deleted object when sTombstone
    ''' is True. Message58 is returned only when reading the schema class throws. Exit Try skips the
    ''' GetDirectoryEntry binding for deleted objects.
    ''' </summary>
    Private Shared Function Ret_obcat(ByVal sresult As SearchResult, ByVal sTombstone As Boolean) As String
        '//we need that functionality, because in a search object a lot different dircetyp can come
        Dim strObCat As String = StringTableTwo.Message58
        Try
            'by default results aren't tombstoned
            If sTombstone Then
                If Hlp_check_attr_istombstoned(sresult:=sresult, strAttribute:=LocalizedStrings.strFrIsDeleted) Then
                    strObCat = StringTableTwo.Message30
                    Exit Try
                End If
            End If
            Using dirEntry As DirectoryEntry = sresult.GetDirectoryEntry
                strObCat = dirEntry.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture)
            End Using
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
        Return strObCat
    End Function
    Private Shared Function Hlp_check_attr_istombstoned(ByVal sresult As SearchResult, _
                                                        ByVal strAttribute As String) As Boolean
        ' Boolean = Nothing is False, so a missing attribute reads as not deleted. If several
        ' values came back, the last one wins.
        Dim boolTombstoned As Boolean = Nothing
        Try
            For Each myProp As Object In sresult.Properties(New AddProp(strAttribute).PropName)
                'here we match the entries (only one entry is always possible)
                boolTombstoned = CBool(myProp)
            Next
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
        Return boolTombstoned
    End Function
    'in this exit procedure we show which type exists
    Private Shared Sub Msg_No_Objcat_Objclass_Found(ByVal Info As ADFind.Info)
        Try
            ' Shows nothing unless IsMessage is set. The text uses SearchEntry, which
            ' Hlp_set_propp may have cleared, so client-side searches report NoObjectWasFound
            ' rather than naming the entered text.
            If Info.IsMessage Then
                'this function advises the user, that a specified objCategory or objClass was not found
                If Info.Searcher.Tombstone Then
                    'the situation, that the tombstones can accessed by non admins
                    If Not Helpers.AppHelper.AppUser.IsMemberOfDomainAdmins Then
                        ' For a tombstone search by a user outside Domain Admins, this message
                        ' replaces the not-found message.
                        Exits.NoMemberOfDomainAdmins(Info.IsToOutputbox)
                        Exit Sub
                    End If
                End If
                If Info.Searcher.SearchEntry = String.Empty Then
                    'then there was found no entry
                    Exits.NoObjectWasFound(Info.AdsPath, Info.IsToOutputbox)
                Else
                    Exits.NoSearchEntryWasFound(Info.AdsPath, Info.Searcher.SearchEntry, Info.IsToOutputbox)
                End If
            End If
        Catch ex As Exception
            Dim objerr As New ErrControl(ex)
            objerr.FormErCon()
        End Try
    End Sub
    Private Shared Sub Msg_Attr_Exists(ByVal Info As ADFind.Info, _
                                       ByVal strIdentifier As String)
        ' Shows nothing unless IsMessage is set.
        If Not Info.IsMessage Then Exit Sub
        Exits.PropertyExists(strIdentifier, Info.Searcher.SearchEntry, Info.IsToOutputbox)
    End Sub
    ''' <summary>
    ''' Info is a structure passed by value, but Conn and Searcher are references, so this closes
    ''' and disposes the objects held by objInfo itself. Every public Find method calls this in
    ''' Finally, so one Info serves a single Find; a second Find on the same ADFind would use
    ''' disposed objects.
    ''' </summary>
    Private Shared Sub Close_conn_searcher(ByVal Info As ADFind.Info)
        'finally we dispose our connection and our searcher
        Try
            If Info.Results IsNot Nothing Then
                Info.Results.Dispose()
            End If
            If Info.Conn IsNot Nothing Then
                Info.Conn.Close()
            End If
            If Info.Conn IsNot Nothing Then
                Info.Conn.Dispose()
            End If
            If Info.Searcher IsNot Nothing Then
                Info.Searcher.Dispose()
            End If
        Catch ex As Exception
            Dim errex As New ErrControl(ex)
            errex.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' As a value type, each copy of Info shares Conn, Searcher, Result and Results by reference,
    ''' while the strings and flags are copied. ObjCategory here is a separate field from
    ''' Searcher.ObjCategory; Add_Items_One_By_One passes this field to ADEntry and ADListView.
    ''' </summary>
    Public Structure Info
        ''' <summary>
        ''' identifier
        ''' </summary>
        Public ObjCategory As String
        ''' <summary>
        ''' in this variable we keep the path, under which we search
        ''' </summary>
        Public AdsPath As String
        Public Conn As DirectoryEntry
        Public Searcher As myDirectorySearcher
        Public Result As SearchResult
        Public Results As SearchResultCollection
        Public IsMessage As Boolean
        Public IsToOutputbox As Boolean
        ''' <summary>
        ''' in this constructor we initialize the values
        ''' </summary>
        ''' <param name="strAdsRoot">path, where the searcher search should start</param>
        ''' <param name="strObjCategory">objectCategory which should be found</param>
        ''' <param name="strIdentifier">identifier of the property</param>
        ''' <param name="strSearchEntry">name which is found</param>
        Public Sub New(ByVal strAdsRoot As String, _
                       ByVal strObjCategory As String, _
                       ByVal strIdentifier As String, _
                       ByVal strSearchEntry As String)
            'at the beginning, when we only have one attribute which we search for
            'in a checkmultiple ro addproptolistview,
            AdsPath = strAdsRoot
            ' Nothing for user name and password binds with the current Windows credentials, using
            ' the authentication type from UiControls.
            Conn = New DirectoryEntry(path:=AdsPath, _
                                      username:=Nothing, _
                                      password:=Nothing, _
                                      authenticationType:=UiControls.AuthType)
            Searcher = New myDirectorySearcher(Conn)
            'setting up the base of the searcher
            Searcher.SearchRoot = Conn
            ' A nonzero PageSize turns on paged searching, so FindAll returns results beyond the
            ' server's size limit, 1000 per page.
            Searcher.PageSize = 1000
            ' Searches the root and all of its descendants.
            Searcher.SearchScope = SearchScope.Subtree
            'the objClass is only needed, if we don't know the objCategory
            'the only problem which can come up is that we have to many computer with the same name
            'but that's only the case if we don't add an ou into the advanced searchdialogue
            'in that we put the complete path of the object entry in the searchentry
            Searcher.ObjCategory = strObjCategory
            'searchentry could also be the path of an object {LDAP://...OU=....}
            Searcher.SearchEntry = strSearchEntry
            ' CachedSearchEntry starts equal to SearchEntry. When Hlp_set_propp clears
            ' SearchEntry, the client-side Contains matching uses this copy.
            Searcher.CachedSearchEntry = strSearchEntry
            'the propname we get here for further informations
            Searcher.PropData = New AddProp(strIdentifier)
            'here we save that we find the tombstone
            If Searcher.ObjCategory = StringTableTwo.Message30 Then
                ' Only this category turns on tombstone handling: the deleted-state attribute is
                ' loaded, and Ret_obcat reports deleted results as Message30.
                Searcher.Tombstone = True
            End If
        End Sub
        Public Sub New(ByVal strAdsRoot As String, _
                       ByVal strObjClass As String, _
                       ByVal strObjCategory As String, _
                       ByVal strIdentifier As String, _
                       ByVal strSearchEntry As String)
            'at the beginning, when we only have one attribute which we search for
            'in a checkmultiple ro addproptolistview,
            AdsPath = strAdsRoot
            Conn = New DirectoryEntry(path:=AdsPath, _
                                      username:=Nothing, _
                                      password:=Nothing, _
                                      authenticationType:=UiControls.AuthType)
            Searcher = New myDirectorySearcher(Conn)
            'setting up the base of the searcher
            Searcher.SearchRoot = Conn
            Searcher.PageSize = 1000
            Searcher.SearchScope = SearchScope.Subtree
            'the objClass is only needed, if we don't know the objCategory
            'the only problem which can come up is that we have to many computer with the same name
            'but that's only the case if we don't add an ou into the advanced searchdialogue
            'in that we put the complete path of the object entry in the searchentry
            Searcher.ObjClass = strObjClass
            ' Only this constructor sets ObjClass. Hlp_set_filter uses it solely for a generic
            ' class filter when the property name and entry are empty.
            Searcher.ObjCategory = strObjCategory
            'searchentry could also be the path of an object {LDAP://...OU=....}
            Searcher.SearchEntry = strSearchEntry
            Searcher.CachedSearchEntry = strSearchEntry
            'the propname we get here for further informations
            Searcher.PropData = New AddProp(strIdentifier)
            'here we save that we find the tombstone
            If Searcher.ObjCategory = StringTableTwo.Message30 Then
                ' Same tombstone rule as the other constructor.
                Searcher.Tombstone = True
            End If
        End Sub
    End Structure
End Class
End Namespace

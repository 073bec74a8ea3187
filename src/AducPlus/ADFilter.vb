' Runs a paged subtree LDAP search below a distinguished-name root and turns the hits into either
' one delimited string of domain-qualified names or a list of list-view items. The constructor
' builds the entry and searcher. Either Find method then runs the search, and its Finally block
' calls CleanUp, which disposes them, so an instance serves one Find call. Exceptions go to
' ErrControl instead of reaching the caller, who may then get an empty or partial result.
Imports System.DirectoryServices
Imports System.Globalization


Namespace AducPlus
Public Class ADFilter

    Dim dirEntry As DirectoryEntry
    Dim dirSearcher As myDirectorySearcher
    Dim colRes As SearchResultCollection

    Public Sub New(ByVal strDisNameRoot As String, ByVal strLdapFilter As String)
        ' Passing Nothing for user name and password binds with the current security context,
        ' using the authentication type from UiControls.AuthType.
        dirEntry = New DirectoryEntry(New ADDomain().GetAdsPathFromDistName(strDisNameRoot), Nothing, Nothing, Localization.UiControls.AuthType)
        dirSearcher = New myDirectorySearcher(dirEntry) With {
            .SearchRoot = dirEntry,
            .PageSize = 1000,
            .SearchScope = SearchScope.Subtree,
            .Filter = strLdapFilter
        }
    End Sub



    Public Function FindAllRetString() As String
        Dim res As String = String.Empty

        Try
            Me.colRes = Me.dirSearcher.FindAll
            ' Exit Try still runs Finally, so resources are released and an empty string is
            ' returned.
            If Me.colRes.Count = 0 Then
                Exit Try
            End If

            For Each srX As SearchResult In Me.colRes
                Dim className As String
                Using srEntry As DirectoryEntry = srX.GetDirectoryEntry
                    ' The class name is lower-cased with the current culture before it is compared
                    ' to the StringTableTwo entries.
                    className = srEntry.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
                End Using
                ' Hits of the three matched classes are written as domain name, separator, then
                ' the attribute named by strFrAdName. Other hits use the domain-plus-SAM name
                ' built from the path.
                If className = Localization.StringTableTwo.Message05 Or className = Localization.StringTableTwo.Message06 Or className = Localization.StringTableTwo.Message08 Then
                    Dim srDomain As AddDomain = New ADDomain().GetDomainFromPath(srX.Path)
                    ' A hit whose domain cannot be resolved is left out of the result, and a
                    ' message is written to the output box.
                    If srDomain Is Nothing Then
                        Call New WriteOutput().WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(srX.Path))
                    Else
                        res += Localization.Helpers.Delimiters.SettingInstringDelimiter & srDomain.DomainName & Localization.Separators.DomainSeparator & _
                            New ADEntry(srX.Path).RetAttrToString(Localization.LocalizedStrings.strFrAdName)
                    End If
                Else
                    If New ADDomain().GetDomainFromPath(srX.Path) Is Nothing Then
                        'la Dc non risponde
                        Call New WriteOutput().WriteToOutputBox(Localization.InterfaceStrings.strFrInterfaceDomainOfcouldnotbecontacted(srX.Path))
                    Else
                        res += Localization.Helpers.Delimiters.SettingInstringDelimiter & New ADDomain().GetDomainPlusSamNameFromAdsPath(srX.Path)
                    End If
                End If
            Next
            ' Each item was prefixed with the delimiter, so removing only its first occurrence
            ' drops the leading one: with delimiter D, "DaDb" becomes "aDb".
            res = Replace(res, Localization.Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            ' Cleanup disposes the results, entry and searcher, so each instance supports a single Find
            ' call.
            Call Me.CleanUp()
        End Try
        Return res
    End Function

    Public Function FindAllRetItems(ByVal sListView As myListView) As ArrayList
        Dim arRes As New ArrayList
        Try
            Me.colRes = Me.dirSearcher.FindAll
            If Me.colRes.Count = 0 Then
                Exit Try
            End If

            For Each srX As SearchResult In Me.colRes
                ' Each hit becomes one item, built by ADListView from its path for the given list
                ' view.
                arRes.Add(New ADListView(srX.Path, sListView).RetItem)
            Next
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            Call Me.CleanUp()
        End Try
        Return arRes
    End Function


    Private Sub CleanUp()
        Try
            ' colRes is still Nothing if FindAll threw, so each object is checked before it is
            ' released.
            If Not colRes Is Nothing Then colRes.Dispose()
            If Not dirEntry Is Nothing Then dirEntry.Close()
            If Not dirEntry Is Nothing Then dirEntry.Dispose()
            If Not dirSearcher Is Nothing Then dirSearcher.Dispose()
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            Call myEx.FormErCon()
        End Try
    End Sub

End Class
End Namespace

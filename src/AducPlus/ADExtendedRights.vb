' Lists the extended rights found directly under a directory container as AddRight entries sorted
' ascending by display name. The constructor binds Conn to the given path. The first read of
' RetArray enumerates Conn's children and keeps those whose lowercased schema class equals
' StringTableTwo.Message54, then sorts and caches the list. Conn and each child entry are closed
' and disposed after that single pass.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Public Class ADExtendedRights
    Public AdsPath As String
    Public Conn As DirectoryEntry
    Private arr As ArrayList

    Public Sub New(ByVal strAdsPath As String)
        AdsPath = strAdsPath
        Conn = GetBinded(AdsPath)
    End Sub

    ''' <summary>
    ''' Built only once: later reads return the cached list, which matters because Conn is disposed
    ''' after the first enumeration and could not be enumerated again.
    ''' </summary>
    Public ReadOnly Property RetArray() As ArrayList
        Get
            If arr Is Nothing Then
                arr = New ArrayList
                ReturnArray()
                SortArray()
            End If
            Return arr
        End Get
    End Property

    Private Sub ReturnArray()
        Try
            For Each Child As DirectoryEntry In Conn.Children
                RetSingleExtRight(Child)
            Next
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally : CloseConn(Conn)
        End Try
    End Sub

    Private Sub RetSingleExtRight(ByVal Child As DirectoryEntry)
        Try
            Dim GUIDStr, DisplayN, Name As String
            ' Exit Sub inside the Try still runs the Finally block, so skipped children are
            ' disposed as well.
            If Child.SchemaClassName.ToLower(Globalization.CultureInfo.CurrentCulture) <> StringTableTwo.Message54 Then Exit Sub

            GUIDStr = Child.Properties(New AddProp(LocalizedStrings.strFrRightsGUID).PropName).Value.ToString
            DisplayN = Child.Properties(New AddProp(LocalizedStrings.strFrDisplayName).PropName).Value.ToString
            Name = GetADSValeu(Child)
            arr.Add(New AddRight(Name, GUIDStr, DisplayN))
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally : CloseConn(Child)
        End Try
    End Sub
    Private Shared Function GetADSValeu(ByVal Child As DirectoryEntry) As String
        Dim RetValue As String = Child.Name
        ' Replace removes every occurrence of either prefix form, not only a leading one, so the
        ' result is the child's relative name with those markers stripped.
        RetValue = RetValue.Replace(StringResources2.CnPrefix, String.Empty)
        RetValue = RetValue.Replace(StringResources2.CnPrefixLower, String.Empty)
        Return RetValue
    End Function

    Private Sub SortArray()
        Try
            arr.Sort(New AddRightDisplayNameComparer(SortOrder.Ascending))
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try
    End Sub

    Private Function GetBinded(ByVal strAdsPath As String) As DirectoryEntry
        Dim x As DirectoryEntry = Nothing
        Try
            ' A null user name and password make the entry bind with the current security context.
            ' On failure the error is reported and Nothing is returned, so the later enumeration
            ' fails into its own handler.
            x = New DirectoryEntry(strAdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try
        Return x
    End Function

    Private Sub CloseConn(ByVal Conn As DirectoryEntry)
        If Conn IsNot Nothing Then Conn.Close()
        If Conn IsNot Nothing Then Conn.Dispose()
    End Sub

End Class
End Namespace

' Reads single attributes of one directory object with a base-scope search rooted at that object,
' or tests whether the object exists. Values can be returned as a date string, a plain string, an
' Int64 or an octet string. Each instance wraps an Info structure holding the entry, a searcher
' bound to it and the last result. Every query method calls FindOne and then CloseConnFromInfo,
' which disposes the entry and searcher unless the instance was created with sBoolKeepConnOpen
' True, so without that flag an instance serves one query. With the flag set, DoCloseConn closes
' the entry, and attributes requested by earlier queries stay in PropertiesToLoad.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Public Class ADResult
    ''' <summary>
    ''' Holds the per-object state shared by all query methods. Both constructors set SearchRoot to
    ''' the entry and use Base scope, so FindOne returns at most the entry itself.
    ''' </summary>
    Private Structure Info
        Dim AdsPath As String
        Dim IsKeepConnOpen As Boolean

        Dim Conn As DirectoryEntry
        Dim Searcher As DirectorySearcher
        Dim Result As SearchResult

        Public Sub New(ByVal strAdsPath As String, ByVal sBoolKeepConnOpen As Boolean)
            AdsPath = strAdsPath
            IsKeepConnOpen = sBoolKeepConnOpen

            Conn = GetBindeD(strAdsPath)
            Searcher = New DirectorySearcher(Conn)
            Searcher.SearchRoot = Conn
            Searcher.SearchScope = SearchScope.Base
        End Sub

        ''' <summary>
        ''' Uses an existing entry, so AdsPath comes from its Path rather than from a string
        ''' argument, and sConn must not be Nothing.
        ''' </summary>
        Public Sub New(ByVal sConn As DirectoryEntry, ByVal sBoolKeepConnOpen As Boolean)
            Conn = sConn
            IsKeepConnOpen = sBoolKeepConnOpen
            AdsPath = Conn.Path

            Searcher = New DirectorySearcher(Conn)
            Searcher.SearchRoot = Conn
            Searcher.SearchScope = SearchScope.Base
        End Sub

    End Structure
    Private myInfo As Info
    Public Sub New(ByVal strAdsPath As String, Optional ByVal sBoolKeepConnOpen As Boolean = False)
        myInfo = New Info(strAdsPath, sBoolKeepConnOpen)
    End Sub
    Public Sub New(ByVal sConn As DirectoryEntry, Optional ByVal sBoolKeepConnOpen As Boolean = False)
        myInfo = New Info(sConn, sBoolKeepConnOpen)
    End Sub


#Region "Check Exists() AD Object Function Region"
    ''' <summary>
    ''' Returns the attribute's Int64 value converted by ConversionsHelper.ConvertToDateTime. If the
    ''' object is not found, the attribute is absent or an error is reported,
    ''' ConfigTexts.ConfigTextThirteen is returned instead.
    ''' </summary>
    Public Function RetInt64ToDate(ByVal strIdentifier As String) As String
        Dim CreateDate As String = ConfigTexts.ConfigTextThirteen
        Try
            myInfo.Searcher.PropertiesToLoad.Add(New AddProp(strIdentifier).PropName)
            myInfo.Result = myInfo.Searcher.FindOne()
            If myInfo.Result IsNot Nothing Then
                ' The loop keeps only the last value, so for a multi-valued attribute holding two
                ' values, the second one is converted.
                For Each x In myInfo.Result.Properties(New AddProp(strIdentifier).PropName)
                    CreateDate = Helpers.ConversionsHelper.ConvertToDateTime(CLng(x))
                Next
            End If
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally : CloseConnFromInfo(myInfo)
        End Try
        Return CreateDate
    End Function
    ''' <summary>
    ''' Follows the same flow as RetInt64ToDate but returns the raw value's ToString, or an empty
    ''' string when nothing is found.
    ''' </summary>
    Public Function RetInt64ToString(ByVal strIdentifier As String) As String
        Dim CreateDate As String = String.Empty
        Try
            myInfo.Searcher.PropertiesToLoad.Add(New AddProp(strIdentifier).PropName)
            myInfo.Result = myInfo.Searcher.FindOne()
            If myInfo.Result IsNot Nothing Then
                For Each x In myInfo.Result.Properties(New AddProp(strIdentifier).PropName)
                    CreateDate = x.ToString
                Next
            End If
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally : CloseConnFromInfo(myInfo)
        End Try
        Return CreateDate
    End Function
    ''' <summary>
    ''' Returns 0 when the object or attribute is missing, and otherwise the last value as converted
    ''' by Conversions.ObjToInt64.
    ''' </summary>
    Public Function GetLargeInteger(ByVal strIdentifier As String) As Int64
        Dim CreateDate As Int64 = 0
        Try
            myInfo.Searcher.PropertiesToLoad.Add(New AddProp(strIdentifier).PropName)
            myInfo.Result = myInfo.Searcher.FindOne()
            If myInfo.Result IsNot Nothing Then
                For Each x In myInfo.Result.Properties(New AddProp(strIdentifier).PropName)
                    CreateDate = Conversions.ObjToInt64(x)
                Next
            End If
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally : CloseConnFromInfo(myInfo)
        End Try
        Return CreateDate
    End Function

    Public Function RetAttrToString(ByVal strIdentifier As String) As String
        Dim retValue As String = String.Empty
        Dim StrValue As System.Object
        Try
            myInfo.Searcher.PropertiesToLoad.Add(New AddProp(strIdentifier).PropName)
            myInfo.Result = myInfo.Searcher.FindOne()
            If myInfo.Result IsNot Nothing Then
                For Each StrValue In myInfo.Result.Properties(New AddProp(strIdentifier).PropName)
                    retValue = StrValue.ToString()
                Next
            End If
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally
            CloseConnFromInfo(myInfo)
        End Try
        Return retValue
    End Function
    Public Function RetByteArrayToString(ByVal strIdentifier As String) As String
        Dim retValue As String = String.Empty
        Dim StrValue As System.Object
        Try
            myInfo.Searcher.PropertiesToLoad.Add(New AddProp(strIdentifier).PropName)
            myInfo.Result = myInfo.Searcher.FindOne()
            If myInfo.Result IsNot Nothing Then
                For Each StrValue In myInfo.Result.Properties(New AddProp(strIdentifier).PropName)
                    ' Each value is cast to a byte array before conversion. A value of another
                    ' type throws and is reported through ErrControl, and the empty string is
                    ' returned.
                    retValue = Helpers.ConversionsHelper.ConvertGuidToOctectString(CType(StrValue, Byte()))
                Next
            End If
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        Finally
            CloseConnFromInfo(myInfo)
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' True only when the base search finds the object. Any exception is swallowed silently and
    ''' yields False.
    ''' </summary>
    Public Function CheckExists() As Boolean
        Dim RetM As Boolean
        Try
            myInfo.Result = myInfo.Searcher.FindOne()
            If Not (myInfo.Result Is Nothing) Then RetM = True
        Catch ex As Exception
        Finally : CloseConnFromInfo(myInfo)
        End Try
        Return RetM
    End Function
#End Region

#Region "Other Class Functions"

    ''' <summary>
    ''' Info is a structure passed by value, but its Conn and Searcher fields are references, so
    ''' disposing them here disposes myInfo's objects.
    ''' </summary>
    Private Shared Sub CloseConnFromInfo(ByVal Conn As Info)
        Try
            If Not (Conn.IsKeepConnOpen) Then
                If Conn.Conn IsNot Nothing Then Conn.Conn.Close()
                If Conn.Conn IsNot Nothing Then Conn.Conn.Dispose()
                If Conn.Searcher IsNot Nothing Then Conn.Searcher.Dispose()
            End If
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try
    End Sub

    Private Shared Function GetBindeD(ByVal strAdsPath As String) As DirectoryEntry
        Dim x As DirectoryEntry = Nothing
        Try
            x = New DirectoryEntry(strAdsPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try
        Return x
    End Function

    ''' <summary>
    ''' Closes the entry regardless of IsKeepConnOpen. The searcher is not disposed here.
    ''' </summary>
    Public Sub DoCloseConn()
        Try
            If myInfo.Conn IsNot Nothing Then myInfo.Conn.Close()
            If myInfo.Conn IsNot Nothing Then myInfo.Conn.Dispose()
        Catch ex As Exception
            Dim e As New ErrControl(ex) : e.FormErCon()
        End Try
    End Sub

#End Region
End Class
End Namespace

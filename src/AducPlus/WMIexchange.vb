Namespace AducPlus
''' <summary>
''' Reads a mailbox size through the Exchange scope of the ConnChecker.
''' </summary>
Public Class WMIexchange
    Private myConnChecker As ConnChecker
    Private mySize As ULong
    Private myObjQuery As Management.ObjectQuery
    Private searcher As Management.ManagementObjectSearcher
    Public Sub New(ByVal sChecker As ConnChecker)
        myConnChecker = sChecker
    End Sub
    ''' <summary>
    ''' mySize is reset at each call. When nothing matches or the query fails, 0 is returned,
    ''' and with several matches the last one wins.
    ''' </summary>
    Public Function MailboxSize(ByVal strWin32 As String, _
                                ByVal strIdentifier As String, _
                                ByVal strDisplayName As String) As ULong
        Try
            mySize = 0
            ObjQuery = New Management.ObjectQuery(Localization.WmiQueries.strFrSELECTPropFROMwhereDisplayName( _
                                                  New AddProp(strIdentifier).PropName, strWin32, strDisplayName))
            ' When Exchange is not connected, Query returns Nothing. Get then throws, and the
            ' error is shown by the handler below.
            Using results As Management.ManagementObjectCollection = Query.Get()
                For Each item As Management.ManagementObject In results
                    GetProperty(item, strIdentifier)
                Next
            End Using
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            Me.ClearSearcher()
        End Try
        Return mySize
    End Function
    Private Sub GetProperty(ByVal item As Management.ManagementObject, ByVal strIdentifier As String)
        Try
            ' The value is converted to ULong implicitly. A value that cannot convert shows an
            ' error and leaves mySize unchanged.
            mySize = item.GetPropertyValue(New AddProp(strIdentifier).PropName)
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            CliearItem(item)
        End Try
    End Sub
    Private Sub ClearSearcher()
        If searcher Is Nothing Then Exit Sub
        searcher.Dispose()
        searcher = Nothing
    End Sub
    Private Sub CliearItem(ByVal item As Management.ManagementObject)
        If item Is Nothing Then Exit Sub
        item.Dispose()
        item = Nothing
    End Sub
    Public Property ObjQuery As Management.ObjectQuery
        Get
            Return myObjQuery
        End Get
        Set(ByVal value As Management.ObjectQuery)
            myObjQuery = value
        End Set
    End Property
    ''' <summary>
    ''' Each read creates a new searcher and overwrites the field, so read it only once per query.
    ''' </summary>
    Public ReadOnly Property Query As Management.ManagementObjectSearcher
        Get
            If myConnChecker.IsExchangeWmiConnected Then
                searcher = New Management.ManagementObjectSearcher(myConnChecker.ExchangeScope, ObjQuery)
            End If
            Return searcher
        End Get
    End Property
End Class
End Namespace

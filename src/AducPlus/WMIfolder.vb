Imports AducPlus
Imports System.Globalization
Imports System.Management

Namespace AducPlus
''' <summary>
''' Lists shares and local drives of the computer in myInfo.Checker. myInfo must hold a Checker
''' before any method is called.
''' </summary>
Public Class WMIfolder
    Public myInfo As Info
    Public Sub New(ByVal sChecker As ConnChecker)
        myInfo = New Info(sChecker)
    End Sub
    'возвращает расшаренные папки для пути в NetFolderQuery----------------
    Public Function WmiRetShares() As ArrayList
        Dim arrLst As New ArrayList
        Try
            ' Nodes come from the checker's share list and are then sorted ascending by node text.
            ' On an error, the items added so far are returned unsorted.
            For Each item As AddShareProps In myInfo.Checker.Shares
                arrLst.Add(New myTreeNode(item, Localization.StringTableTwo.Message57, myInfo.Node, True, myInfo.AddDomain))
            Next
            arrLst.Sort(New Localization.TreeNodeTextComparer(SortOrder.Ascending))
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
        Return arrLst
    End Function
    '------------------------------------------------------------------------
    'проверка на существование расшаренной папки для пути в ShareFolderAdd--
    Public Function WmiShareExists(ByVal strShareName As String) As Boolean
        Try
            For Each item As AddShareProps In myInfo.Checker.Shares
                ' Ignores case using the current culture. No match, a Nothing name or an error all
                ' give the default False.
                If strShareName.ToLower(CultureInfo.CurrentCulture) = item.ShareName.ToLower(CultureInfo.CurrentCulture) Then
                    Return True
                End If
            Next
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
    End Function
    '------------------------------------------------------------------------
    'возвращает локальную букву диска для пути в NetFolderLoc---------------
    Public Function GetDriveLetters(ByVal tNode As myTreeNode) As ArrayList
        Dim arrLst As New ArrayList
        Dim searcher As ManagementObjectSearcher = Nothing
        Dim coll As ManagementObjectCollection = Nothing
        Try
            myInfo.Node = tNode
            myInfo.ObjQuery = New ObjectQuery(Localization.WmiQueries.strFrSELECTDeviceIDnameFROMWin32_LogicalDisk)
            ' The loop variable is the ManObj field itself. After the loop it holds only the last
            ' disk object, which is the one Finally disposes.
            searcher = myInfo.Query
            coll = searcher.Get()
            For Each myInfo.ManObj In coll
                arrLst.Add(New myTreeNode(myInfo.ManObj, Localization.StringTableTwo.Message32, myInfo.Node, True, myInfo.AddDomain))
            Next
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        Finally
            If Not coll Is Nothing Then
                coll.Dispose()
            End If
            ClearClassProperty(myInfo.ManObj, searcher)
        End Try
        Return arrLst
    End Function
    ''' <summary>
    ''' Same rule as in WMIcreate: 0 gives False, any nonzero value gives True, and a dialog appears
    ''' only for listed codes.
    ''' </summary>
    Private Shared Function ChekWmiRetVal( _
                              ByVal info As Info, _
                              ByVal retval As Integer, _
                              ByVal oWmiErrCodes As ArrayList) As Boolean
        Try
            If retval = 0 Then Exit Function
            For Each oWithRetVal As AddWmiErrCodes In oWmiErrCodes
                If retval = oWithRetVal.ErrNumber Then
                    Call New MessageAsker(Nothing).AskMessageBox(oWithRetVal.ErrDescription, Localization.InterfaceStrings2.strFrInterfaceAnerrorhasoccurred)
                    Exit For
                Else
                    Continue For
                End If
            Next
            Return True
        Catch ex As Exception
            Call New ErrControl(ex).FormErCon()
        End Try
    End Function
    Private Shared Sub ClearClassProperty(ByVal myManObj As Management.ManagementObject, _
                                            ByVal myQuery As Management.ManagementObjectSearcher)
        If Not myManObj Is Nothing Then
            myManObj.Dispose()
        End If
        If Not myQuery Is Nothing Then
            myQuery.Dispose()
        End If
    End Sub
    Private Shared Sub ClearClassProperty(ByVal inParams As Management.ManagementBaseObject, _
                                            ByVal outParams As Management.ManagementBaseObject)
        If Not inParams Is Nothing Then
            inParams.Dispose()
        End If
        If Not outParams Is Nothing Then
            outParams.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' A value type, so assignments persist only when made through the stored field, not through a
    ''' copy.
    ''' </summary>
    Public Structure Info
        Private myQuery As ManagementObjectSearcher
        Private myAddDomain As AddDomain
        Public Checker As ConnChecker
        Public ListView As myListView
        Public Node As myTreeNode
        Public ManObj As ManagementObject
        Public ObjQuery As ObjectQuery
        Public Sub New(ByVal sChecker As ConnChecker)
            Checker = sChecker
        End Sub
        Public Property Query() As ManagementObjectSearcher
            Get
                ' Each read builds a new searcher from Checker.Scope and ObjQuery. Without a
                ' Checker, the last stored searcher is returned.
                If Not Checker Is Nothing Then
                    myQuery = New ManagementObjectSearcher(Checker.Scope, ObjQuery)
                End If
                Return myQuery
            End Get
            Set(ByVal value As ManagementObjectSearcher)
                myQuery = value
            End Set
        End Property
        Public Property AddDomain As AddDomain
            Get
                ' Cached on first read, but a copy of this structure does not share the cache.
                ' Checker must be set, or this read throws.
                If myAddDomain Is Nothing Then
                    myAddDomain = Checker.AddDomain
                End If
                Return myAddDomain
            End Get
            Set(ByVal value As AddDomain)
                myAddDomain = value
            End Set
        End Property
    End Structure
End Class
End Namespace

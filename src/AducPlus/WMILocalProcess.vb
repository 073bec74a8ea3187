' Runs one fixed WMI object query against the local machine and reads a property from the results,
' picks a value from a matching process, or terminates every returned object. Each public entry
' point stores its argument in a field, calls ReturnList for a fresh result list, and hands each
' object to a per-object handler that writes into a shared result field and then disposes that
' object. The scope is built once and reused. The searcher is rebuilt for each query and disposed
' right after it.
Imports System.Management
Imports Localization

Namespace AducPlus
Public Class WMILocalProcess
    Private sObjQuery As ObjectQuery
    Private sProcessName As String
    Private sCommandLine As String
    Private sManObjInParam As ManagementBaseObject
    Private sManObjOutParam As ManagementBaseObject
    ''' <summary>
    ''' These result fields are written by the per-object handlers. Each property getter clears its
    ''' field first, so a call with no match returns Nothing.
    ''' </summary>
    Private sRetString As String
    Private sRetInt As String
    Private sManSearcher As ManagementObjectSearcher
    Private sScope As ManagementScope

    Sub New(ByVal strObjQuery As String)
        sObjQuery = New ObjectQuery(strObjQuery)
    End Sub

    ''' <summary>
    ''' Returns the property from the last object the query returned, or Nothing with no results.
    ''' </summary>
    Default Public ReadOnly Property WMIgeneric(ByVal strPropname As String) As String
        Get
            sCommandLine = strPropname
            sRetString = Nothing
            ' Every returned object overwrites sRetString, so with several results the last one
            ' read wins. An object whose read throws leaves the earlier value in place.
            DoGetSearchObject()
            Return sRetString
        End Get
    End Property

    Private Sub DoGetSearchObject()
        Dim ManObj As ManagementObject

        For Each ManObj In ReturnList()
            DoGetCommandline(ManObj)
        Next
    End Sub

    Private Sub DoGetCommandline(ByVal sManObj As ManagementObject)
        Try
            sRetString = Conversions.ObjToString(sManObj.GetPropertyValue(sCommandLine))
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            ' ReturnList hands over live objects and nothing else disposes them, so each handler
            ' releases its object here.
            DoDispose(sManObj)
        End Try
    End Sub

    Public ReadOnly Property ProcessID(ByVal strCommandLine As String) As String
        Get
            sProcessName = strCommandLine
            sRetInt = Nothing
            DoGetProcessId()
            Return sRetInt
        End Get
    End Property

    Private Sub DoGetProcessId()
        Dim ManObj As ManagementObject

        For Each ManObj In ReturnList()
            DescendOnCommandLine(ManObj)
        Next
    End Sub

    ''' <summary>
    ''' Filters in two steps. The property named by MessageText001 must equal
    ''' ProcessNames.RemoteClientAgent exactly. Then the property named by MessageText236 must
    ''' contain sProcessName, with both lower-cased in the current culture. Every object is checked,
    ''' so the last match sets sRetInt.
    ''' </summary>
    Public Sub DescendOnCommandLine(ByVal sManObj As ManagementObject)
        Try
            Dim CheckThreadType As String = Conversions.ObjToString(sManObj.GetPropertyValue(MessageStrings.MessageText001))
            If Not (CheckThreadType = ProcessNames.RemoteClientAgent) Then Exit Sub

            Dim sThisName As String = Conversions.ObjToString(sManObj.GetPropertyValue(MessageStrings.MessageText236)).ToLower(System.Globalization.CultureInfo.CurrentCulture)
            If Not sThisName.Contains(sProcessName.ToLower(System.Globalization.CultureInfo.CurrentCulture)) Then Exit Sub
            sRetInt = Conversions.ObjToString(sManObj.GetPropertyValue(MessageStrings.MessageText238))
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            DoDispose(sManObj)
        End Try
    End Sub

    Public Sub ProcessKill()
        DoProcess()
    End Sub

    Private Sub DoProcess()
        Dim ManObj As ManagementObject

        ' Every object the query returns is terminated, so the query given to the constructor
        ' decides how many processes end.
        For Each ManObj In ReturnList()
            DoProcessKill(ManObj)
        Next
    End Sub

    Private Sub DoProcessKill(ByVal ManObj As ManagementObject)
        Try
            DoTerminate(ManObj)
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            DoDispose(ManObj)
        End Try
    End Sub

    Private Sub DoTerminate(ByVal ManObj As ManagementObject)
        Try
            sManObjInParam = ManObj.GetMethodParameters(WmiAdsiNames.TerminateMethod)
            ' The reason parameter is set to 0. The return value in sManObjOutParam is disposed
            ' without being read.
            sManObjInParam(New AddProp(LocalizedStrings.strFrReason).PropName) = 0
            sManObjOutParam = ManObj.InvokeMethod(WmiAdsiNames.TerminateMethod, sManObjInParam, Nothing)
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            DoDispose(sManObjOutParam)
            DoDispose(sManObjInParam)
        End Try
    End Sub

    Private Function ReturnList() As ArrayList
        Dim ReturnArrList As New ArrayList

        Try
            ' Objects are copied into an ArrayList so that Using can dispose the collection while
            ' the objects stay alive for the caller, which disposes each one.
            Using QueryLoacl As ManagementObjectCollection = Query.Get()

                For Each Mobj As ManagementObject In QueryLoacl
                    ReturnArrList.Add(Mobj)
                Next
            End Using
        Catch ex As Exception
            Dim DoEx As New ErrControl(ex)
            DoEx.FormErCon()
        Finally
            ' Dropping the searcher makes the next read of Query build a new one, while the cached
            ' Scope is reused. A failing query returns whatever was collected before the
            ' exception, possibly an empty list.
            DisposeSearcher()
        End Try

        Return ReturnArrList
    End Function

    Private Sub DisposeSearcher()
        If sManSearcher Is Nothing Then Exit Sub
        sManSearcher.Dispose()
        sManSearcher = Nothing
    End Sub

    Private Sub DoDispose(ByVal sManObj As ManagementObject)
        If sManObj Is Nothing Then Exit Sub
        sManObj.Dispose()
        sManObj = Nothing
    End Sub

    Private Sub DoDispose(ByVal sManObj As ManagementBaseObject)
        If sManObj Is Nothing Then Exit Sub
        sManObj.Dispose()
        sManObj = Nothing
    End Sub

    Public ReadOnly Property Query() As ManagementObjectSearcher
        Get
            If sManSearcher Is Nothing Then
                sManSearcher = New ManagementObjectSearcher(Scope, sObjQuery)
            End If
            Return sManSearcher
        End Get
    End Property

    Public ReadOnly Property Scope() As ManagementScope
        Get
            ' Built on first use with the local connection options and kept for the object's
            ' lifetime.
            If sScope Is Nothing Then sScope = New ManagementScope(QuaternaryStrings.QuaternarySlot01,
                                                                   New ConnOptions().ConnOptionsLocal)
            Return sScope
        End Get
    End Property

End Class
End Namespace

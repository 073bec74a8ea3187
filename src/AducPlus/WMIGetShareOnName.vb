' Looks up one share by name over the WMI connection held by a ConnChecker and exposes its
' properties. The first read of Share runs the lookup: a query built from the share name runs
' through a searcher on the checker's scope, and each returned object is turned into share
' properties by WMIshare and then disposed. Failures are reported through ErrControl rather than
' thrown, and the searcher is disposed when the lookup ends, after both success and failure.
Option Explicit On
Option Strict On

Imports System.Management
Imports Localization

Namespace AducPlus
Public Class WMIGetShareOnName

    Private StrShareName As String
    Private WmiConn As ConnChecker
    Private _Shareprops As AddShareProps
    Private _ObjQuery As ObjectQuery
    Private _ManSearch As ManagementObjectSearcher

    Public Sub New(ByVal sChecker As ConnChecker, ByVal strShareName As String)
        Me.WmiConn = sChecker
        Me.StrShareName = strShareName
    End Sub

    ''' <summary>
    ''' Holt die Shareproperty mithilfe des WMI. 
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Share() As AddShareProps
        Get
            ' The WMI lookup runs only while no properties are held; Nothing is returned when no
            ' share matched or the lookup failed.
            If Me._Shareprops Is Nothing Then GetShareProps()
            Return Me._Shareprops
        End Get
    End Property

    Private Sub GetShareProps()
        Try
            GetShareProj()
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            ' Runs after both success and failure, so the searcher is released once the lookup is
            ' over.
            DisposeMan(Me.Query)
        End Try
    End Sub

    Private Sub GetShareProj()


        Using _ManColl As ManagementObjectCollection = Me.Query.Get()
            ' If several shares match, each is converted in turn and the properties of the last
            ' one remain in _Shareprops.
            For Each _ManObj As ManagementObject In _ManColl
                DoShareProj(_ManObj)
            Next
        End Using
    End Sub

    Private Sub DoShareProj(ByVal ObjMan As ManagementObject)
        Try
            ' A failure on one share is reported here and does not stop the loop over the
            ' remaining results.
            Me._Shareprops = New WMIshare(Me.WmiConn, ObjMan).ShareProps
        Catch ex As Exception
            Dim ErrC As New ErrControl(ex)
            ErrC.FormErCon()
        Finally
            'Den Share selbst entfernen.=================================================
            'Die Scope gehört nicht uns deshalb nicht schließen                    
            DisposeMan(ObjMan)
        End Try
    End Sub

    Private ReadOnly Property ObjQuery() As ObjectQuery
        Get
            ' The query text comes from WmiQueries for the stored share name and is built once per
            ' instance.
            If Me._ObjQuery Is Nothing Then Me._ObjQuery = New ObjectQuery(WmiQueries.strFrSELECTFROMWin32_Share_OnShareName(Me.StrShareName))
            Return Me._ObjQuery
        End Get
    End Property

    Private ReadOnly Property Query() As ManagementObjectSearcher
        Get
            If Me._ManSearch Is Nothing Then Me._ManSearch = New ManagementObjectSearcher(Me.WmiConn.Scope, Me.ObjQuery)
            Return Me._ManSearch
        End Get
    End Property

    Private Shared Sub DisposeMan(ByVal Man As ManagementObjectSearcher)
        If Not Man Is Nothing Then Man.Dispose()
    End Sub

    Private Shared Sub DisposeMan(ByVal Man As ManagementObject)
        If Not Man Is Nothing Then Man.Dispose()
    End Sub

End Class
End Namespace

Imports System.Runtime.InteropServices

Namespace AducPlus
''' <summary>
''' Reads one DFS link and reports one of its storage targets through AddLinkProps.
''' </summary>
Public Class ApiDfs

    Private sVDfsLink As String
    Private DfsInfo3 As WindowsApi.DFS_INFO_3 = Nothing
    Private DfsStorageInfo As WindowsApi.DFS_STORAGE_INFO = Nothing
    Private DfsInfoRes As Integer
    Private ptrInfo As IntPtr
    Private ptrStorages As IntPtr

    Private OAddLinkProps As AddLinkProps

    Public Sub New(ByVal sDfsLink As String)
        Me.sVDfsLink = sDfsLink
    End Sub

    ''' <summary>
    ''' Sets information about Dfs link
    ''' </summary>
    Public Function GetData() As AddLinkProps
        ' Errors are reported and not rethrown, so the caller only sees the return value.
        Try
            NetDfsGetInfo()
            ProcessDsfStructs()
        Catch eEx As Exception
            Dim OErr As New ErrControl(eEx)
            OErr.FormErCon()
        Finally
            ' The buffer is freed in Finally so it is released even when marshaling throws.
            FreeMemory()
        End Try
        ' This is Nothing when NetDfsGetInfo returns a non-zero code or an exception occurs before
        ' SetAddLinkProps.
        Return Me.OAddLinkProps
    End Function


    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Passing the Dfs link to the NetDfsGetInfo function and 
    ''' receiving information about its status
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Sub NetDfsGetInfo()
        ' Level 3 must match the DFS_INFO_3 layout marshaled in SetGeneralDfsIngo. ptrInfo
        ' receives a buffer that the call allocates.
        Me.DfsInfoRes = WindowsApi.NetDfsGetInfo(Me.sVDfsLink, Nothing, Nothing, 3, Me.ptrInfo)
    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' If Dfs exists, set general information about it and if
    ''' state of Dsf link is 'available', set information about link's shared folder
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Sub ProcessDsfStructs()
        ' A non-zero result is an error code, so ptrInfo is not read.
        If Me.DfsInfoRes <> 0 Then Exit Sub
        SetGeneralDfsIngo()
        SetSharedFolderInfo()
        SetAddLinkProps()
    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Set information about Dfs link
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Sub SetGeneralDfsIngo()
        Me.DfsInfo3 = Marshal.PtrToStructure(Me.ptrInfo, GetType(WindowsApi.DFS_INFO_3))
        Me.ptrStorages = DfsInfo3.Storages
    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Read list of Dfs link's shared folders and if first shared folder's state
    ''' is 'available' read its props
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Sub SetSharedFolderInfo()
        ' When NumberOfStorages is 0, DfsStorageInfo keeps its default value. When no storage has
        ' state 2, the last value read is kept.
        For Idx As Integer = 1 To Me.DfsInfo3.NumberOfStorages
            Me.DfsStorageInfo = Marshal.PtrToStructure(Me.ptrStorages, GetType(WindowsApi.DFS_STORAGE_INFO))
            If Me.DfsStorageInfo.state = 2 Then Exit For
            Me.ptrStorages = New IntPtr(Me.ptrStorages.ToInt64() + Marshal.SizeOf(GetType(WindowsApi.DFS_STORAGE_INFO)))
        Next
    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Assign information about Dsf link's first shared folder to the structure
    ''' AddLinkProps variable
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Sub SetAddLinkProps()
        ' The state is passed on so the caller can tell whether the reported target was available.
        Me.OAddLinkProps = New AddLinkProps(Me.sVDfsLink, Me.DfsStorageInfo.ServerName, Me.DfsStorageInfo.ShareName, _
                                            Me.DfsStorageInfo.state)
    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Free the memory that was allocated with NetDfsGetInfo function call
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Sub FreeMemory()
        FreeNetDfsGetInfoMemory()
    End Sub

    ''' ----------------------------------------------------------------------------------------
    ''' <summary>
    ''' Free the memory that was allocated with NetDfsGetInfo function call
    ''' </summary>
    ''' ----------------------------------------------------------------------------------------
    Private Sub FreeNetDfsGetInfoMemory()
        ' ptrInfo stays zero when the call produced no buffer.
        If Me.ptrInfo = IntPtr.Zero Then Exit Sub
        NetApiBufferFree(Me.ptrInfo)
    End Sub

    <DllImport("netapi32.dll")> _
    Private Shared Function NetApiBufferFree(ByVal Buffer As IntPtr) As Integer
    End Function

End Class
End Namespace

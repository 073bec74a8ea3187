Imports System.Runtime.InteropServices

Namespace AducPlus
''' <summary>
''' Declarations of the Windows functions and structures used for shares (netapi32), DFS links
''' (netapi32), share security descriptors (advapi32) and starting a process in the console
''' session (wtsapi32, advapi32, kernel32).
''' </summary>
Public Class WindowsApi

#Region " Enums "

    ''' <summary>
    ''' The share rights the program offers, valued as the access masks Windows writes in a
    ''' share's ACEs.
    ''' </summary>
    Public Enum SHARE_PERMISSIONS As Integer
        Read = &H1200A9
        Change = &H1301BF
        FullControl = &H1F01FF
    End Enum

    Public Enum NET_API_STATUS As UInteger
        NERR_Success = 0
        ERROR_ACCESS_DENIED = 5
        NERR_DuplicateShare = 2118
    End Enum

    Public Enum ACCESS_MODE As Integer
        GRANT_ACCESS = 1
        DENY_ACCESS = 3
    End Enum

    Public Enum MULTIPLE_TRUSTEE_OPERATION As Integer
        NO_MULTIPLE_TRUSTEE = 0
    End Enum

    Public Enum TRUSTEE_FORM As Integer
        TRUSTEE_IS_NAME = 1
    End Enum

    Public Enum TRUSTEE_TYPE As Integer
        TRUSTEE_IS_UNKNOWN = 0
    End Enum

#End Region

#Region " Structures "

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure SHARE_INFO_502
        Public shi502_netname As String
        Public shi502_type As Integer
        Public shi502_remark As String
        Public shi502_permissions As Integer
        ' -1 means no limit.
        Public shi502_max_uses As Integer
        Public shi502_current_uses As Integer
        Public shi502_path As String
        Public shi502_passwd As String
        Public shi502_reserved As Integer
        Public shi502_security_descriptor As IntPtr
    End Structure

    ''' <summary>
    ''' Absolute-format security descriptor.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure SECURITY_DESCRIPTOR
        Public Revision As Byte
        Public Sbz1 As Byte
        Public Control As Short
        Public Owner As IntPtr
        Public Group As IntPtr
        Public Sacl As IntPtr
        Public Dacl As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure TRUSTEE
        Public pMultipleTrustee As IntPtr
        Public MultipleTrusteeOperation As MULTIPLE_TRUSTEE_OPERATION
        Public TrusteeForm As TRUSTEE_FORM
        Public TrusteeType As TRUSTEE_TYPE
        Public ptstrName As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure EXPLICIT_ACCESS
        Public grfAccessPermissions As UInteger
        Public grfAccessMode As ACCESS_MODE
        Public grfInheritance As UInteger
        Public Trustee As TRUSTEE
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure DFS_INFO_3
        Public EntryPath As String
        Public Comment As String
        Public State As Integer
        Public NumberOfStorages As Integer
        ' Pointer to the first of NumberOfStorages DFS_STORAGE_INFO structures.
        Public Storages As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure DFS_STORAGE_INFO
        ' 1 offline, 2 online, 4 active.
        Public State As Integer
        Public ServerName As String
        Public ShareName As String
    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Unicode)> _
    Public Structure STARTUPINFOW
        Public cb As Integer
        Public lpReserved As String
        Public lpDesktop As String
        Public lpTitle As String
        Public dwX As Integer
        Public dwY As Integer
        Public dwXSize As Integer
        Public dwYSize As Integer
        Public dwXCountChars As Integer
        Public dwYCountChars As Integer
        Public dwFillAttribute As Integer
        Public dwFlags As Integer
        Public wShowWindow As Short
        Public cbReserved2 As Short
        Public lpReserved2 As IntPtr
        Public hStdInput As IntPtr
        Public hStdOutput As IntPtr
        Public hStdError As IntPtr
    End Structure

    <StructLayout(LayoutKind.Sequential)> _
    Public Structure PROCESS_INFORMATION
        Public hProcess As IntPtr
        Public hThread As IntPtr
        Public dwProcessId As Integer
        Public dwThreadId As Integer
    End Structure

#End Region

#Region " netapi32 "

    <DllImport("netapi32.dll", EntryPoint:="NetShareAdd", CharSet:=CharSet.Unicode)> _
    Public Shared Function NetShareAdd(ByVal servername As String, ByVal level As Integer, _
                                       ByRef buf As SHARE_INFO_502, ByVal parm_err As IntPtr) As NET_API_STATUS
    End Function

    <DllImport("netapi32.dll", EntryPoint:="NetShareDel", CharSet:=CharSet.Unicode)> _
    Public Shared Function NetShareDel(ByVal servername As String, ByVal netname As String, _
                                       ByVal reserved As Integer) As NET_API_STATUS
    End Function

    <DllImport("netapi32.dll", EntryPoint:="NetShareSetInfo", CharSet:=CharSet.Unicode)> _
    Public Shared Function NetShareSetInfo(ByVal servername As String, ByVal netname As String, ByVal level As Integer, _
                                           ByRef buf As SHARE_INFO_502, ByVal parm_err As IntPtr) As NET_API_STATUS
    End Function

    ''' <summary>
    ''' Buffer receives a DFS_INFO_3 for level 3, allocated by the call.
    ''' </summary>
    <DllImport("netapi32.dll", EntryPoint:="NetDfsGetInfo", CharSet:=CharSet.Unicode)> _
    Public Shared Function NetDfsGetInfo(ByVal DfsEntryPath As String, ByVal ServerName As String, ByVal ShareName As String, _
                                         ByVal Level As Integer, ByRef Buffer As IntPtr) As Integer
    End Function

#End Region

#Region " advapi32 "

    ''' <summary>
    ''' SetEntriesInAclW as called in a 32-bit process.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="SetEntriesInAclW", CharSet:=CharSet.Unicode)> _
    Public Shared Function SetEntriesInAclB(ByVal cCountOfExplicitEntries As Integer, ByRef pListOfExplicitEntries As EXPLICIT_ACCESS, _
                                            ByVal OldAcl As IntPtr, ByRef NewAcl As IntPtr) As UInteger
    End Function

    ''' <summary>
    ''' SetEntriesInAclW as called in a 64-bit process.
    ''' </summary>
    <DllImport("advapi32.dll", EntryPoint:="SetEntriesInAclW", CharSet:=CharSet.Unicode)> _
    Public Shared Function SetEntriesInAclA(ByVal cCountOfExplicitEntries As Integer, ByRef pListOfExplicitEntries As EXPLICIT_ACCESS, _
                                            ByVal OldAcl As IntPtr, ByRef NewAcl As IntPtr) As UInteger
    End Function

    <DllImport("advapi32.dll", EntryPoint:="InitializeSecurityDescriptor", SetLastError:=True)> _
    Public Shared Function InitializeSecurityDescriptor(ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR, _
                                                        ByVal dwRevision As Integer) As Integer
    End Function

    <DllImport("advapi32.dll", EntryPoint:="SetSecurityDescriptorDacl", SetLastError:=True)> _
    Public Shared Function SetSecurityDescriptorDacl(ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR, ByVal bDaclPresent As Boolean, _
                                                     ByVal pDacl As IntPtr, ByVal bDaclDefaulted As Boolean) As Integer
    End Function

    <DllImport("advapi32.dll", EntryPoint:="IsValidSecurityDescriptor", SetLastError:=True)> _
    Public Shared Function IsValidSecurityDesctiptor(ByRef pSecurityDescriptor As SECURITY_DESCRIPTOR) As Integer
    End Function

    <DllImport("advapi32.dll", EntryPoint:="CreateProcessAsUserW", CharSet:=CharSet.Unicode, SetLastError:=True)> _
    Public Shared Function CreateProcessAsUser(ByVal hToken As IntPtr, ByVal lpApplicationName As String, ByVal lpCommandLine As String, _
                                               ByVal lpProcessAttributes As IntPtr, ByVal lpThreadAttributes As IntPtr, _
                                               ByVal bInheritHandles As Boolean, ByVal dwCreationFlags As Integer, _
                                               ByVal lpEnvironment As IntPtr, ByVal lpCurrentDirectory As String, _
                                               ByRef lpStartupInfo As STARTUPINFOW, _
                                               ByRef lpProcessInformation As PROCESS_INFORMATION) As Boolean
    End Function

#End Region

#Region " wtsapi32 / kernel32 "

    <DllImport("wtsapi32.dll", EntryPoint:="WTSQueryUserToken", SetLastError:=True)> _
    Public Shared Function WTSQueryUserToken(ByVal SessionId As Integer, ByRef phToken As IntPtr) As Boolean
    End Function

    <DllImport("kernel32.dll", EntryPoint:="WTSGetActiveConsoleSessionId")> _
    Public Shared Function WTSGetActiveConsoleSessionId() As Integer
    End Function

    <DllImport("kernel32.dll", EntryPoint:="CloseHandle", SetLastError:=True)> _
    Public Shared Function CloseHandle(ByVal hObject As IntPtr) As Boolean
    End Function

#End Region

End Class
End Namespace

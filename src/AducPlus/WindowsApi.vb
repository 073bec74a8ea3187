Namespace AducPlus
Public Class WindowsApi
    Public Enum SHARE_PERMISSIONS
        NONE = 0
    End Enum
    Public Enum NET_API_STATUS
        NERR_Success = 0
    End Enum
    Public Structure EXPLICIT_ACCESS
    End Structure
    Public Structure TRUSTEE
    End Structure
    Public Structure SHARE_INFO_502
    End Structure
    Public Structure SECURITY_DESCRIPTOR
    End Structure
    Public Structure DFS_STORAGE_INFO
    End Structure
    Public Structure DFS_INFO_3
    End Structure
End Class
End Namespace

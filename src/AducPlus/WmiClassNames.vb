Namespace AducPlus
Partial Module WmiClassNames
    Friend Const FileSystemDriverClass As String = "win32_systemdriver"
    Friend Const KernelDriverClass As String = "win32_systemdriver"
    Friend Const ServiceClass As String = "win32_service"
End Module

End Namespace

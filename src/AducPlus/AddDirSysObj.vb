' Serializable record pairing a path with a folder flag; FileObjectArray starts as an empty
' ArrayList for each instance, never Nothing.
Namespace AducPlus
<Serializable()> Public Class AddDirSysObj

    Public IsFolder As Boolean
    Public Path As String
    Public FileObjectArray As New ArrayList

    Public Sub New(ByVal sPath As String, ByVal sIsFolder As Boolean)
        Me.Path = sPath
        Me.IsFolder = sIsFolder
    End Sub

End Class
End Namespace

Imports System.IO

Namespace AducPlus
''' <summary>
''' One file to send: the file itself, the folder on the other side it goes into and whether a file
''' of the same name there may be overwritten. SendFiles cuts it into parts.
''' </summary>
<Serializable()> Public Class AddSendFile

    Public InfoCopy As FileInfo
    Public TargetLocation As AddFilSysObj
    Public IsOverwrite As Boolean

    Public Sub New(ByVal sInfoCopy As FileInfo, ByVal sTargetLocation As AddFilSysObj, ByVal sIsOverwrite As Boolean)
        InfoCopy = sInfoCopy
        TargetLocation = sTargetLocation
        IsOverwrite = sIsOverwrite
    End Sub

End Class
End Namespace

' Serializable record for one byte chunk of a file, with its part number, last-part flag, target
' and overwrite flag.
Namespace AducPlus
<Serializable()> Public Class AddSendPart

    Public BytePart() As Byte
    Public FilePath As String
    Public PartNumber As Int32
    Public IsLast As Boolean
    Public IsFile As Boolean
    Public TargetLocation As AddFilSysObj
    Public IsOverwrite As Boolean
    Public HasBeenSent As Boolean
    Public HasBeenReceived As Boolean
    Public TotalCount As Int32
    Public ByteCount As Int32
    Public QueueNumber As Int32
    Public RootTargetPath As String
    Public DontSend As Boolean

    ''' <summary>
    ''' TotalCount, ByteCount, QueueNumber and RootTargetPath stay 0 or Nothing, and the three state
    ''' flags stay False, unless assigned later.
    ''' </summary>
    Public Sub New(ByVal sBytePart() As Byte, ByVal sFilePath As String, ByVal sPartNumber As Int32, ByVal sIsLast As Boolean, ByVal sTargetLocation As AddFilSysObj, ByVal sIsFile As Boolean, ByVal sIsOverwrite As Boolean)

        ' The array itself is kept, not copied, so the caller's later writes to it change this
        ' part.
        BytePart = sBytePart
        FilePath = sFilePath
        PartNumber = sPartNumber
        IsLast = sIsLast
        TargetLocation = sTargetLocation
        IsFile = sIsFile
        IsOverwrite = sIsOverwrite

    End Sub


End Class
End Namespace

' Serializable record built from an AddSendPart by copying its path, part number, last flag,
' target, queue number, root path and counts, leaving out the byte payload and the send-state
' flags.
Namespace AducPlus
<Serializable()> Public Class AddReceivePart

    Public FilePath As String
    Public PartNumber As Int32
    Public IsLast As Boolean
    Public TargetLocation As AddFilSysObj
    Public QueueNumber As Int32
    Public RootTargetPath As String
    Public ByteCount As Int32
    Public TotalCount As Int32

    ''' <summary>
    ''' Passing Nothing throws NullReferenceException on the first field read, before any field is
    ''' set.
    ''' </summary>
    Public Sub New(ByVal sSendPart As AddSendPart)
        Me.FilePath = sSendPart.FilePath
        Me.PartNumber = sSendPart.PartNumber
        Me.IsLast = sSendPart.IsLast
        Me.TargetLocation = sSendPart.TargetLocation
        Me.QueueNumber = sSendPart.QueueNumber
        Me.RootTargetPath = sSendPart.RootTargetPath
        Me.ByteCount = sSendPart.ByteCount
        Me.TotalCount = sSendPart.TotalCount

    End Sub

End Class
End Namespace

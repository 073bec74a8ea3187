Imports System.IO

Namespace AducPlus
''' <summary>
''' Writes one received file into its target folder. Parts may come in another order than they
''' were sent, so a part waits until the parts before it are written. A file that exists already is
''' left as it is unless the transfer may overwrite; its parts are then only counted.
''' </summary>
Public Class HandleFilePart

    Public FilePath As String
    Public QueueNumber As Int32
    Public TargetPath As String
    Public IsHandled As Boolean

    Private IsOverwrite As Boolean
    Private IsRefused As Boolean
    Private intNextPart As Integer
    Private intLastPart As Integer = -1
    Private ArrWaiting As New SortedList

    Public Sub New(ByVal sSendPart As AddSendPart)
        FilePath = sSendPart.FilePath
        QueueNumber = sSendPart.QueueNumber
        TargetPath = Path.Combine(sSendPart.TargetLocation.Path, Path.GetFileName(sSendPart.FilePath))
        IsOverwrite = sSendPart.IsOverwrite
        IsRefused = File.Exists(TargetPath) AndAlso Not IsOverwrite
    End Sub

    Public Function IsOfPart(ByVal sSendPart As AddSendPart) As Boolean
        Return sSendPart.FilePath = FilePath AndAlso sSendPart.QueueNumber = QueueNumber
    End Function

    Public Sub AddPart(ByVal sSendPart As AddSendPart)
        If sSendPart.IsLast Then intLastPart = sSendPart.PartNumber
        ArrWaiting(sSendPart.PartNumber) = sSendPart.BytePart

        Do While ArrWaiting.ContainsKey(intNextPart)
            WritePart(CType(ArrWaiting(intNextPart), Byte()))
            ArrWaiting.Remove(intNextPart)
            intNextPart = intNextPart + 1
        Loop

        IsHandled = intLastPart >= 0 AndAlso intNextPart > intLastPart
    End Sub

    Private Sub WritePart(ByVal bytPart As Byte())
        If IsRefused Then Exit Sub
        ' The first part makes the file anew, the others go on its end.
        Using oStream As New FileStream(TargetPath, If(intNextPart = 0, FileMode.Create, FileMode.Append), FileAccess.Write)
            oStream.Write(bytPart, 0, bytPart.Length)
        End Using
    End Sub

End Class
End Namespace

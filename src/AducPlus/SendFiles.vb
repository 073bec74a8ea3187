Imports System.IO

Namespace AducPlus
''' <summary>
''' Cuts the chosen files and folders into the parts a FileQueue sends. A folder becomes a part of
''' its own, which makes the other side create it, followed by its files and subfolders. Every part
''' carries the queue number, the target path of the transfer, the number of parts and the bytes
''' of all files, so the receiving dialog can match it and show the progress.
''' </summary>
Public Class SendFiles

    Public ArrPartsAsSendData As New ArrayList
    Public ByteCount As Int32

    Private ArrParts As New ArrayList
    Private TargetFileObject As AddFilSysObj
    Private IsOverwrite As Boolean
    Private QueueNumber As Int32

    ' 64 KiB a part: a file of 150000 bytes goes as 3 parts, an empty file as one empty part.
    Private Const intPartSize As Integer = 65536

    Public Sub New(ByVal sArrSourceFileObjects As ArrayList, ByVal sTargetFileObject As AddFilSysObj, ByVal sIsOverwrite As Boolean, ByVal sQueueNumber As Int32)
        TargetFileObject = sTargetFileObject
        IsOverwrite = sIsOverwrite
        QueueNumber = sQueueNumber

        For Each oSource As AddFilSysObj In sArrSourceFileObjects
            If oSource.IsFolder Then
                AddDir(New DirectoryInfo(oSource.Path), TargetFileObject)
            Else
                AddFile(New AddSendFile(New FileInfo(oSource.Path), TargetFileObject, IsOverwrite))
            End If
        Next

        AddCounts()
    End Sub

    Private Sub AddDir(ByVal sInfo As DirectoryInfo, ByVal sTargetLocation As AddFilSysObj)
        Dim oTarget As New AddFilSysObj(sInfo.Name, Path.Combine(sTargetLocation.Path, sInfo.Name), sTargetLocation.Path, True)
        AddPart(New AddSendPart(New Byte() {}, sInfo.FullName, 0, True, oTarget, False, IsOverwrite))

        Dim oDir As New AddSendDir(sInfo, oTarget, IsOverwrite)
        For Each oFile As AddSendFile In oDir.ArrFiles
            AddFile(oFile)
        Next
        For Each oSub As DirectoryInfo In sInfo.GetDirectories
            AddDir(oSub, oTarget)
        Next
    End Sub

    Private Sub AddFile(ByVal sFile As AddSendFile)
        Dim bytFile As Byte() = File.ReadAllBytes(sFile.InfoCopy.FullName)
        Dim intParts As Integer = Math.Max(1, CInt(Math.Ceiling(bytFile.Length / intPartSize)))

        For i As Integer = 0 To intParts - 1
            Dim intStart As Integer = i * intPartSize
            Dim bytPart(Math.Min(intPartSize, bytFile.Length - intStart) - 1) As Byte
            Array.Copy(bytFile, intStart, bytPart, 0, bytPart.Length)
            AddPart(New AddSendPart(bytPart, sFile.InfoCopy.FullName, i, i = intParts - 1, sFile.TargetLocation, True, sFile.IsOverwrite))
        Next

        ByteCount = ByteCount + bytFile.Length
    End Sub

    Private Sub AddPart(ByVal sPart As AddSendPart)
        sPart.QueueNumber = QueueNumber
        sPart.RootTargetPath = TargetFileObject.Path
        ArrParts.Add(sPart)
    End Sub

    Private Sub AddCounts()
        For Each oPart As AddSendPart In ArrParts
            oPart.TotalCount = ArrParts.Count
            oPart.ByteCount = ByteCount
            ArrPartsAsSendData.Add(New SendData(oPart))
        Next
    End Sub

End Class
End Namespace

Namespace AducPlus
''' <summary>
''' The files being received: each arriving part goes to the HandleFilePart of its file, which is
''' made when the file's first part comes in.
''' </summary>
Public Class HandleFileParts

    Public Control As Sender
    Public ArrHandleFileParts As ArrayList = ArrayList.Synchronized(New ArrayList)

    Public Sub New(ByVal sSender As Sender)
        Control = sSender
    End Sub

    Public Sub AddPart(ByVal sSendPart As AddSendPart)
        SyncLock ArrHandleFileParts.SyncRoot
            For Each oFile As HandleFilePart In ArrHandleFileParts
                If oFile.IsOfPart(sSendPart) Then
                    oFile.AddPart(sSendPart)
                    Exit Sub
                End If
            Next
            Dim oNew As New HandleFilePart(sSendPart)
            ArrHandleFileParts.Add(oNew)
            oNew.AddPart(sSendPart)
        End SyncLock
    End Sub

End Class
End Namespace

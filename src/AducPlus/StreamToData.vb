Namespace AducPlus
''' <summary>
''' A text message that came in on a stream, read by StreamMisc against the message names of
''' ProcessNames.
''' </summary>
Public Class StreamToData

    Public InputString As String

    Public Sub New(ByVal sInputString As String)
        InputString = sInputString
    End Sub

End Class
End Namespace

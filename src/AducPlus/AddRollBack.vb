Namespace AducPlus
''' <summary>
''' One change that can be rolled back: the event-log message that describes the change, the
''' message written when it was rolled back (read to undo the rollback), and whether it is rolled
''' back now.
''' </summary>
Public Class AddRollBack
    Private strMessage As String
    Private strRMessage As String = String.Empty

    Public Sub New(ByVal sMessage As String)
        strMessage = sMessage
    End Sub

    Public ReadOnly Property Message() As String
        Get
            Return strMessage
        End Get
    End Property

    Public Property RMessage() As String
        Get
            Return strRMessage
        End Get
        Set(ByVal value As String)
            strRMessage = value
        End Set
    End Property

    Public Property IsDone As Boolean
End Class
End Namespace

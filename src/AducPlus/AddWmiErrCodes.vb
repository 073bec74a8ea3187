Namespace AducPlus
''' <summary>
''' Holds one return code of a WMI method and the text shown when a call returns it.
''' </summary>
Public Class AddWmiErrCodes
    '****************this class holds one return value of a wmi method (service, process, share) with its description
    Private intNumber As Integer
    Private strDescription As String
    Public Sub New(ByVal sErrNumber As Integer, ByVal sErrDescription As String)
        Me.intNumber = sErrNumber
        Me.strDescription = sErrDescription
    End Sub
    Public ReadOnly Property ErrNumber() As Integer
        Get
            Return intNumber
        End Get
    End Property
    Public ReadOnly Property ErrDescription() As String
        Get
            Return strDescription
        End Get
    End Property
End Class
End Namespace

' Picks an extra width from a count on the first read and caches it: below 3 gives 400, 3 or 4
' gives 300, and 5 or more gives 150. Later reads ignore their argument.
Imports System


Namespace AducPlus
Public Class DrawGetExtraWidth
    Private _Count As Integer
    Private _IsDone As Boolean
    Private _ExtraWidth As Integer

    Default Public ReadOnly Property Value(ByVal sCount As Integer) As Integer
        Get
            DoSelect(sCount)
            Return _ExtraWidth
        End Get
    End Property
    Private Sub DoSelect(ByVal sCount As Integer)
        If _IsDone = True Then Exit Sub
        _IsDone = True
        _Count = sCount
        SetBasedOnCount()
    End Sub
    Private Sub SetBasedOnCount()
        Select Case _Count
            Case Is < 3
                _ExtraWidth = 400
            Case Is < 5
                _ExtraWidth = 300
            Case Else
                _ExtraWidth = 150
        End Select
    End Sub
End Class
End Namespace

' Returns the largest DistanceNumber among the given memberships, computed on the first read and
' cached, so later reads ignore their argument.
Imports System
Imports System.Collections

Namespace AducPlus
Public Class DrawGetDistanceNumber
    Private _ArrEffMemberships As ArrayList
    Private _IsDone As Boolean
    Private _HighestNumber As Integer
    '** Main
    Default Public ReadOnly Property Value(ByVal sArrEffMemberships As ArrayList) As Integer
        Get
            DoSelectHighestNumber(sArrEffMemberships)
            Return _HighestNumber
        End Get
    End Property
    Private Sub DoSelectHighestNumber(ByVal sArrEffMemberships As ArrayList)
        If _IsDone = True Then Exit Sub
        _IsDone = True
        _ArrEffMemberships = sArrEffMemberships
        GetHighestNumber()
    End Sub
    Private Sub GetHighestNumber()
        For Each objMyAddMembership As AddMembership In _ArrEffMemberships
            GetValue(objMyAddMembership)
        Next
    End Sub
    Private Sub GetValue(ByVal sMembership As AddMembership)
        ' _HighestNumber starts at 0 and only rises, so an empty list, or one whose values are all
        ' 0 or below, yields 0; for 2, 5 and 3 the result is 5.
        If sMembership.DistanceNumber <= _HighestNumber Then Exit Sub
        _HighestNumber = sMembership.DistanceNumber
    End Sub

End Class
End Namespace

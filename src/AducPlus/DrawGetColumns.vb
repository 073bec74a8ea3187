' Builds the drawing's column list once, on the first AsArray read, with one DrawColumn per number
' from 0 up to and including the given maximum; later reads ignore their arguments and return the
' same list.
Imports System.Collections

Namespace AducPlus
Public Class DrawGetColumns
    Private _MyColumns As ArrayList
    Private _IntMaxAggregateNumber As Integer
    Private _DrawItems As ArrayList

    Default Public ReadOnly Property AsArray(ByVal sIntMaxAggregateNumber As Integer, ByVal sArrDrawItems As ArrayList) As ArrayList
        Get
            If _MyColumns Is Nothing = True Then
                _IntMaxAggregateNumber = sIntMaxAggregateNumber
                _DrawItems = sArrDrawItems
                _MyColumns = New ArrayList
                PopColumns()
            End If
            Return _MyColumns
        End Get
    End Property
    Private Sub PopColumns()
        ' The bound is inclusive, so a maximum of 3 yields four columns.
        For Counter As Integer = 0 To _IntMaxAggregateNumber
            _MyColumns.Add(New DrawColumn(Counter, _DrawItems))
        Next
    End Sub
End Class
End Namespace

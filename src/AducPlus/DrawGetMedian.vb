' Returns the largest Median among a list of columns. It works this out on the first read and
' returns the same number afterwards, whatever list is passed later.
Namespace AducPlus
Public Class DrawGetMedian
    Private aArrColumns As ArrayList
    Private aBolInit As Boolean
    Private aIntMaxCount As Integer
    Default Overloads ReadOnly Property Value(ByVal sArrColumns As ArrayList) As Integer
        Get
            Init(sArrColumns)            
            Return aIntMaxCount
        End Get
    End Property

    Private Sub Init(ByVal a As ArrayList)
        If aBolInit Then Exit Sub
        aBolInit = True

        aArrColumns = a
        Me.Set()
    End Sub

    Private Sub [Set]()


        For Each aItem As DrawColumn In aArrColumns
            SetCount(aItem)
        Next


    End Sub

    ''' <summary>
    ''' The maximum starts at 0, so an empty list or only non-positive medians give 0. Medians 3, 7
    ''' and 5 give 7.
    ''' </summary>
    Private Sub SetCount(ByVal sColumn As DrawColumn)
        If sColumn.Median <= aIntMaxCount Then Exit Sub
        aIntMaxCount = sColumn.Median
    End Sub
End Class
End Namespace

Namespace Localization
''' <summary>
''' Sorts list rows by one column. When both values are numeric they compare as numbers, so "9"
''' comes before "10", where text order would put "10" first.
''' </summary>
Friend Class ListViewColumnComparer
    Implements IComparer

    ' Specifies the column to be sorted
    Private _iColumnNumber As Integer
    ' Specifies the order in which to sort (i.e. 'Ascending').
    Private _iSortOrder As SortOrder
    ' Class constructor.  Initializes various elements

    Public Sub New(ByVal sIntColumnNumber As Integer, ByVal sOrder As SortOrder)
        ' Initialize the column to be sorted.
        _iColumnNumber = sIntColumnNumber
        ' Initialize the sort order.
        _iSortOrder = sOrder
    End Sub
    ' This method is inherited from the IComparer interface.
    ' It compares the two objects passed.
    Public Function Compare(ByVal x As Object, ByVal y As _
       Object) As Integer Implements System.Collections.IComparer.Compare
        Dim itemx As AducPlus.myListViewItem
        Dim itemy As AducPlus.myListViewItem
        Try
            itemx = CType(x, AducPlus.myListViewItem)
            itemy = CType(y, AducPlus.myListViewItem)
            Dim colx As String
            Dim coly As String
            ' Get the sub-item values.
            If itemx.SubItems.Count <= _iColumnNumber Then
                colx = String.Empty
            Else
                colx = itemx.SubItems(_iColumnNumber).Text
            End If
            If itemy.SubItems.Count <= _iColumnNumber Then
                coly = String.Empty
            Else
                coly = itemy.SubItems(_iColumnNumber).Text
            End If
            ' Determine the sort order.
            If _iSortOrder = SortOrder.Ascending Then
                ' Numbers are compared only when both sides are numeric; a number against text
                ' compares as text.
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(colx).CompareTo(Val(coly))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(colx, coly)
                End If
            Else
                If IsNumeric(colx) And IsNumeric(coly) Then
                    ' Descending order swaps the arguments rather than negating the result.
                    Return Val(coly).CompareTo(Val(colx))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(coly, colx)
                End If
            End If
        Catch ex As Exception
            ' On any failure, including an item that is not a myListViewItem, the error is shown
            ' and the function returns 0, so that pair counts as equal.
            Dim erControl As New AducPlus.ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Function
End Class

''' <summary>
''' Sorts tree nodes by their text, using the same rule: numbers when both are numeric, text
''' otherwise.
''' </summary>
Friend Class TreeNodeTextComparer
    Implements System.Collections.IComparer

    ' Specifies the order in which to sort (i.e. 'Ascending').
    Private _iSortOrder As SortOrder

    Public Sub New(ByVal sOrder As SortOrder)
        ' Initialize the sort order.
        _iSortOrder = sOrder
    End Sub

    Public Function Compare(ByVal x As Object, ByVal y As _
                            Object) As Integer _
    Implements System.Collections.IComparer.Compare


        Try
            ' DirectCast fails for any object that is not a myTreeNode; the Catch then shows the
            ' error and returns 0.
            Dim treeX As AducPlus.myTreeNode = DirectCast(x, AducPlus.myTreeNode)
            Dim treeY As AducPlus.myTreeNode = DirectCast(y, AducPlus.myTreeNode)
            Dim colx As String
            Dim coly As String
            ' Get the node texts.
            colx = treeX.Text
            coly = treeY.Text
            ' Determine the sort order.
            If _iSortOrder = SortOrder.Ascending Then
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(colx).CompareTo(Val(coly))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(colx, coly)
                End If
            Else
                If (IsNumeric(colx) And IsNumeric(coly)) Then
                    Return Val(coly).CompareTo(Val(colx))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(coly, colx)
                End If
            End If
        Catch ex As Exception
            Dim erControl As New AducPlus.ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Function

End Class

''' <summary>
''' Typed comparer for share permission entries, keyed on UserOrGroupName.
''' </summary>
Friend Class SharePermissionEntryComparer
    Implements IComparer(Of AducPlus.SharePermissionEntry)

    Private _iSortOrder As SortOrder

    Public Sub New(ByVal sOrder As SortOrder)

        ' Initialize the sort order.
        _iSortOrder = sOrder

    End Sub
    ' This method is inherited from the IComparer interface.
    ' It compares the two objects passed.
    Public Function Compare(ByVal x As AducPlus.SharePermissionEntry, ByVal y As AducPlus.SharePermissionEntry) As Integer Implements IComparer(Of AducPlus.SharePermissionEntry).Compare
        ' A Nothing entry throws, and the Catch returns 0. A Nothing name is not numeric, so it
        ' compares as text and sorts before any name in ascending order.
        Try

            Dim colx As String
            Dim coly As String
            ' Get the values to compare.
            colx = x.UserOrGroupName
            coly = y.UserOrGroupName
            ' Determine the sort order.
            If _iSortOrder = SortOrder.Ascending Then
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(colx).CompareTo(Val(coly))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(colx, coly)
                End If
            Else
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(coly).CompareTo(Val(colx))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(coly, colx)
                End If
            End If
        Catch ex As Exception
            Dim erControl As New AducPlus.ErrControl(ex)
            erControl.FormErCon()
        End Try
    End Function
End Class

''' <summary>
''' Sorts list items by their main text only; sub-items play no part.
''' </summary>
Friend Class ListViewItemTextComparer
    Implements IComparer


    ' Specifies the order in which to sort (i.e. 'Ascending').
    Private _iSortOrder As SortOrder
    ' Class constructor.  Initializes various elements

    Public Sub New(ByVal sOrder As SortOrder)
        ' Initialize the sort order.
        _iSortOrder = sOrder
    End Sub
    ' This method is inherited from the IComparer interface.
    ' It compares the two objects passed.
    Public Function Compare(ByVal x As Object, ByVal y As _
       Object) As Integer Implements System.Collections.IComparer.Compare

        Try


            Dim colx As String
            Dim coly As String
            ' Get the item texts.
            colx = CType(x, AducPlus.myListViewItem).Text
            coly = CType(y, AducPlus.myListViewItem).Text
            ' Determine the sort order.
            If _iSortOrder = SortOrder.Ascending Then
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(colx).CompareTo(Val(coly))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(colx, coly)
                End If
            Else
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(coly).CompareTo(Val(colx))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(coly, colx)
                End If
            End If
        Catch ex As Exception
            Dim erControl As New AducPlus.ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Function
End Class

''' <summary>
''' Sorts rights by DisplayName, using numbers when both are numeric and text otherwise.
''' </summary>
Friend Class AddRightDisplayNameComparer
    Implements IComparer


    ' Specifies the order in which to sort (i.e. 'Ascending').
    Private _iSortOrder As SortOrder
    ' Class constructor.  Initializes various elements

    Public Sub New(ByVal sOrder As SortOrder)
        ' Initialize the sort order.
        _iSortOrder = sOrder
    End Sub
    ' This method is inherited from the IComparer interface.
    ' It compares the two objects passed.
    Public Function Compare(ByVal x As Object, ByVal y As _
       Object) As Integer Implements System.Collections.IComparer.Compare

        Try

            Dim colx As String
            Dim coly As String
            ' Get the display names.
            colx = CType(x, AducPlus.AddRight).DisplayName
            coly = CType(y, AducPlus.AddRight).DisplayName
            ' Determine the sort order.
            If _iSortOrder = SortOrder.Ascending Then
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(colx).CompareTo(Val(coly))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(colx, coly)
                End If
            Else
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(coly).CompareTo(Val(colx))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(coly, colx)
                End If
            End If
        Catch ex As Exception
            Dim erControl As New AducPlus.ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Function
End Class

''' <summary>
''' Sorts home paths by Occurs. The value is turned into text so the shared numeric check applies,
''' so 9 sorts before 12 ascending.
''' </summary>
Friend Class AddHomePathOccursComparer
    Implements IComparer


    ' Specifies the order in which to sort (i.e. 'Ascending').
    Private _iSortOrder As SortOrder
    ' Class constructor.  Initializes various elements

    Public Sub New(ByVal sOrder As SortOrder)
        ' Initialize the sort order.
        _iSortOrder = sOrder
    End Sub
    ' This method is inherited from the IComparer interface.
    ' It compares the two objects passed.
    Public Function Compare(ByVal x As Object, ByVal y As _
       Object) As Integer Implements System.Collections.IComparer.Compare

        Try


            Dim colx As String
            Dim coly As String
            ' Get the occurrence counts.
            colx = CType(x, AducPlus.AddHomePath).Occurs.ToString
            coly = CType(y, AducPlus.AddHomePath).Occurs.ToString
            ' Determine the sort order.
            If _iSortOrder = SortOrder.Ascending Then
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(colx).CompareTo(Val(coly))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(colx, coly)
                End If
            Else
                If IsNumeric(colx) And IsNumeric(coly) Then
                    Return Val(coly).CompareTo(Val(colx))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(coly, colx)
                End If
            End If
        Catch ex As Exception
            Dim erControl As New AducPlus.ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Function
End Class

''' <summary>
''' Sorts domains by the length of DnsDomain, not by its text: "ab.com" (6) comes before
''' "corp.local" (10) in ascending order.
''' </summary>
Friend Class AddDomainDnsLengthComparer
    Implements IComparer


    ' Specifies the order in which to sort (i.e. 'Ascending').
    Private _iSortOrder As SortOrder
    ' Class constructor.  Initializes various elements

    Public Sub New(ByVal sOrder As SortOrder)
        ' Initialize the sort order.
        _iSortOrder = sOrder
    End Sub
    ' This method is inherited from the IComparer interface.
    ' It compares the two objects passed by the length of their DNS domain.
    Public Function Compare(ByVal x As Object, ByVal y As _
       Object) As Integer Implements System.Collections.IComparer.Compare

        Try


            Dim colx As String
            Dim coly As String
            ' Get the DNS domains.
            colx = CType(x, AducPlus.AddDomain).DnsDomain
            coly = CType(y, AducPlus.AddDomain).DnsDomain
            ' Determine the sort order.
            If _iSortOrder = SortOrder.Ascending Then
                ' Names of equal length, such as "a.com" and "b.com" (5 each), return 0, so their
                ' relative order is left to the sort that uses this comparer.
                If IsNumeric(colx.Length) And IsNumeric(coly.Length) Then
                    Return Val(colx.Length).CompareTo(Val(coly.Length))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(colx, coly)
                End If
            Else
                If IsNumeric(colx.Length) And IsNumeric(coly.Length) Then
                    Return Val(coly.Length).CompareTo(Val(colx.Length))
                Else
                    ' Return the result of the string compare.
                    Return String.Compare(coly, colx)
                End If
            End If
        Catch ex As Exception
            Dim erControl As New AducPlus.ErrControl(ex)
            erControl.FormErCon()
        End Try

    End Function
End Class
End Namespace

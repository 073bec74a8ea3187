' Shows one SAM list item in a list view. Before the item is added, its text search and property
' filter may reject it. It is given a subitem for each property column, from the view's retrieval
' start index to its last column. Every method except RemoveItem does nothing when no item was
' given.
Namespace AducPlus

Public Class SAMshow
    Private mySamItem As myListViewItem
    Public Sub New(ByVal sSamItem As myListViewItem)
        mySamItem = sSamItem
    End Sub
    Public Sub AddItem(ByVal sListView As myListView)
        If DebugItem() = True Then Return
        DoSubItems(sListView)
        sListView.Items.Add(mySamItem)
    End Sub
    Public Sub AddItem(ByVal sListView As myListView, ByVal strText As String, ByVal sArrFilter As ArrayList)
        If DebugItem() = True Then Return
        If FilterText(strText) = True Then Return
        If FilterAdProps(sArrFilter) = True Then Return
        ' Only the filtered path strips the item and puts the computer name first, ahead of the
        ' property columns.
        DoPropTexts()
        DoSubItems(sListView)
        sListView.Items.Add(mySamItem)
    End Sub
    Public Sub RemoveItem(ByVal sLview As myListView)
        sLview.Items.Remove(mySamItem)
    End Sub
    Public Sub UpdateItem(ByVal sListView As myListView)
        If DebugItem() = True Then Return
        ' Old subitems are removed before they are rebuilt, so repeated updates do not pile up
        ' columns.
        mySamItem.Strip()
        DoSubItems(sListView)
    End Sub
    Private Sub DoPropTexts()
        mySamItem.Strip()
        mySamItem.SubItems.Add(New mySubItem(mySamItem.Computer))
    End Sub
    Private Sub DoSubItems(ByVal sListView As myListView)
        ' Columns before PropsRetrievalStart are skipped; the loop fills the rest in column order.
        For i As Integer = sListView.PropsRetrievalStart To sListView.Columns.Count - 1
            DoSubItem(CType(sListView.Columns(i), myListViewColumnHeader).PropData)
        Next
    End Sub
    Private Sub DoSubItem(ByVal sProp As AddProp)
        Try
            For Each myNewProp As AddProp In mySamItem.Data.arrAddPropAttrs
                ' Takes the first attribute whose identifier matches the column; when none
                ' matches, this column gets no subitem.
                If sProp.Identifier = myNewProp.Identifier Then
                    mySamItem.SubItems.Add(New mySubItem(myNewProp.NewValue, sProp))
                    Exit Sub
                End If
            Next
        Catch myException As Exception
            Dim myEr As New ErrControl(myException)
            myEr.FormErCon()
        End Try
    End Sub
    Private Function DebugItem() As Boolean
        If mySamItem IsNot Nothing Then Return False Else Return True
    End Function
    Private Function FilterText(ByVal strText As String) As Boolean
        ' When the text equals this fixed value, the search is skipped and the item is shown.
        If strText = [of].qw.M Then Return False
        Dim Sstring() As String = Split(strText, [of].qh.hhh.SettingSearchDelimiter)
        Dim i As Integer
        For i = 0 To Sstring.Length - 1
            ' The item is kept if its text contains any one term, ignoring case; with terms "ab"
            ' and "cd", the text "XCDy" is kept because of "cd".
            If mySamItem.Text.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(Sstring(i).ToLower(Globalization.CultureInfo.CurrentCulture)) Then Return False
        Next
        Return True
    End Function
    Private Function FilterAdProps(ByVal sArrFilter As ArrayList) As Boolean
        Dim myfsr As New SubFilterRemote(mySamItem, sArrFilter)
        myfsr.Filter()
        ' Filter sets IsDontShow on the item; the function returns True only when it is set, and
        ' otherwise returns the default False.
        If mySamItem.IsDontShow = True Then Return True
    End Function
End Class
End Namespace

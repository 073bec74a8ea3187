' Takes a snapshot of a list of controls' states as strings, and later reports whether a new
' snapshot of the same list differs from it.
Namespace AducPlus
Public Class AddCompareStates
    '************ This class is used to compare current values of some controls with original loaded values in order to detemine if there was a change
    Private arrStates As ArrayList
    Private IsChanged As Boolean
    ''' <summary>
    ''' Check boxes and radio buttons each add one entry, their Checked text. Tree nodes add two:
    ''' their Checked text and their property data's new values as text. The type test is exact, so
    ''' other types and subclasses add nothing.
    ''' </summary>
    Public Sub New(ByVal sArrObjects As ArrayList)
        arrStates = New ArrayList
        For Each myObj In sArrObjects
            If myObj.GetType Is GetType(myCheckBox) Then
                arrStates.Add(DirectCast(myObj, myCheckBox).Checked.ToString)
            ElseIf myObj.GetType Is GetType(myRadioButton) Then
                arrStates.Add(DirectCast(myObj, myRadioButton).Checked.ToString)
            ElseIf myObj.GetType Is GetType(myTreeNode) Then
                arrStates.Add(DirectCast(myObj, myTreeNode).Checked.ToString)
                arrStates.Add(DirectCast(myObj, myTreeNode).PropData.ArrNewValuesToString())
            End If
        Next
    End Sub
    Default Public ReadOnly Property Compare(ByVal sArrObjects As ArrayList) As Boolean
        Get
            IsChanged = False
            Dim arrCurrentStates As AddCompareStates = New AddCompareStates(sArrObjects)
            Dim arrs As ArrayList = arrCurrentStates.arrStates
            Dim strOne As String
            Dim strTwo As String
            ' Entries are paired by index, so the list must hold the same controls in the same
            ' order as at construction. The loop stops at the first difference.
            For i As Integer = 0 To arrStates.Count - 1
                strOne = arrStates(i).ToString
                strTwo = arrs(i).ToString
                If strOne <> strTwo Then IsChanged = True : Exit For
            Next
            Return IsChanged
        End Get
    End Property
End Class
End Namespace

' A text box cell that can carry an AddProp describing its property, either built from a name,
' identifier and type or made from a given AddProp. It skips writes of an unchanged value.
Namespace AducPlus
Public Class myDataGridViewTextBoxCell
    Inherits DataGridViewTextBoxCell

    Public PropData As AddProp

    Public Sub New()
        MyBase.New()
        ' Starts as an empty string, so a new cell's value is never Nothing.
        Me.Value = String.Empty
    End Sub
    Public Sub New(ByVal strValue As String)
        MyBase.New()
        Me.Value = strValue
    End Sub
    Public Sub New(ByVal strValue As String, ByVal strPropName As String,
        ByVal strIdentifier As String, ByVal sType As TypeCode)
        MyBase.New()
        Me.Value = strValue
        Me.PropData = New AddProp(strPropName, strIdentifier, sType)
    End Sub
    Public Sub New(ByVal strValue As String, ByVal sPropData As AddProp)
        MyBase.New()
        Me.Value = strValue
        Me.PropData = New AddProp(sPropData)
    End Sub
    ''' <summary>
    ''' Writing the value the cell already holds raises no CellValueChanged, as on Windows.
    ''' </summary>
    Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
        ' Object.Equals compares strings and boxed values by content; returning True reports
        ' success without calling the base.
        If Object.Equals(GetValue(rowIndex), value) Then Return True
        Return MyBase.SetValue(rowIndex, value)
    End Function
End Class
End Namespace

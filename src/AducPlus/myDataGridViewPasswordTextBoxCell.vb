Namespace AducPlus
''' <summary>
''' Text cell for a password. Value keeps the text typed; with IsPassword the cell shows a mask
''' character per letter and the edit box hides what is typed.
''' </summary>
Public Class myDataGridViewPasswordTextBoxCell
    Inherits myDataGridViewTextBoxCell

    Public IsPassword As Boolean

    Public Sub New(ByVal strValue As String, ByVal sIsPassword As Boolean)
        MyBase.New(strValue)
        IsPassword = sIsPassword
    End Sub

    Protected Overrides Function GetFormattedValue(ByVal value As Object, ByVal rowIndex As Integer, ByRef cellStyle As DataGridViewCellStyle,
                                                   ByVal valueTypeConverter As System.ComponentModel.TypeConverter,
                                                   ByVal formattedValueTypeConverter As System.ComponentModel.TypeConverter,
                                                   ByVal context As DataGridViewDataErrorContexts) As Object
        Dim formatted As Object = MyBase.GetFormattedValue(value, rowIndex, cellStyle, valueTypeConverter, formattedValueTypeConverter, context)
        If Not IsPassword OrElse formatted Is Nothing Then Return formatted
        Return New String("*"c, formatted.ToString.Length)
    End Function

    Public Overrides Sub InitializeEditingControl(ByVal rowIndex As Integer, ByVal initialFormattedValue As Object, ByVal dataGridViewCellStyle As DataGridViewCellStyle)
        MyBase.InitializeEditingControl(rowIndex, initialFormattedValue, dataGridViewCellStyle)
        Dim box As TextBox = TryCast(Me.DataGridView.EditingControl, TextBox)
        If box Is Nothing Then Return
        box.UseSystemPasswordChar = IsPassword
        ' The edit box starts from the text itself, not from the mask shown in the cell.
        If IsPassword Then box.Text = CStr(If(Me.Value, String.Empty))
    End Sub

    Public Overrides Sub DetachEditingControl()
        Dim box As TextBox = TryCast(Me.DataGridView.EditingControl, TextBox)
        If box IsNot Nothing Then box.UseSystemPasswordChar = False
        MyBase.DetachEditingControl()
    End Sub
End Class
End Namespace

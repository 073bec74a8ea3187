' A multiline RichTextBox that acts as a DataGridView cell editor, exchanging its plain Text as
' the formatted value. The grid supplies the grid, the row index and the cell style through the
' interface members. This class has no OnValueChanged override, so nothing here sets valueChanged
' or marks the cell dirty. The flag changes only when the grid writes EditingControlValueChanged.
Namespace AducPlus
Public Class RichTextEditingControl
    Inherits RichTextBox
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView

    Private valueChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()
        ' Multiline keeps line breaks in the text and gives Up/Down lines to move through.
        Me.Multiline = True
    End Sub

    ' Implements the 
    ' IDataGridViewEditingControl.GetEditingControlFormattedValue method.
    Public Function GetEditingControlFormattedValue(ByVal sContext As DataGridViewDataErrorContexts) _
        As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue

        ' Text is the plain text, not RTF, so any rich formatting is not passed to the grid.
        Return Me.Text
    End Function

    ' Implements the 
    ' IDataGridViewEditingControl.ApplyCellStyleToEditingControl method.
    Public Sub ApplyCellStyleToEditingControl(ByVal sDataGridViewCellStyle As DataGridViewCellStyle) _
        Implements IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        ' Only the font is taken from the cell style; its colours are not applied.
        Me.Font = sDataGridViewCellStyle.Font
    End Sub

    ' Implements the IDataGridViewEditingControl.EditingControlWantsInputKey 
    ' method.
    Public Function EditingControlWantsInputKey(ByVal sKey As Keys, ByVal sDataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the RichTextBox handle the keys listed.
        Select Case sKey And Keys.KeyCode
            ' Masking with Keys.KeyCode removes modifier bits, so Shift+Right also matches.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp

                Return True
            Case Else
                ' For any other key, the editor claims it only when the grid does not want it, so
                ' keys the grid asks for, such as Tab, stay with the grid.
                Return Not sDataGridViewWantsInputKey
        End Select
    End Function

    ' Implements the IDataGridViewEditingControl.PrepareEditingControlForEdit 
    ' method.
    Public Sub PrepareEditingControlForEdit(ByVal selectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done.
    End Sub

    ' Implements the IDataGridViewEditingControl
    ' .RepositionEditingControlOnValueChange property.
    Public ReadOnly Property RepositionEditingControlOnValueChange() As Boolean _
        Implements IDataGridViewEditingControl.RepositionEditingControlOnValueChange

        Get
            ' The editor keeps its place in the cell when the text changes.
            Return False
        End Get
    End Property

    ' Implements the IDataGridViewEditingControl.EditingControlDataGridView 
    ' property.
    Public Property EditingControlDataGridView() As DataGridView _
        Implements IDataGridViewEditingControl.EditingControlDataGridView
        Get
            Return dataGridViewControl
        End Get
        Set(ByVal value As DataGridView)
            dataGridViewControl = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl.EditingControlFormattedValue 
    ' property.
    Public Property EditingControlFormattedValue() As Object _
        Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            Return Me.Text
        End Get
        Set(ByVal value As Object)
            ' Non-strings, including Nothing, are ignored and leave Text unchanged.
            If TypeOf value Is [String] Then
                Me.Text = CStr(value)
            End If
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl.EditingControlRowIndex 
    ' property.
    Public Property EditingControlRowIndex() As Integer _
        Implements IDataGridViewEditingControl.EditingControlRowIndex
        Get
            Return rowIndexNum
        End Get
        Set(ByVal value As Integer)
            rowIndexNum = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl
    ' .EditingControlValueChanged property.
    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            ' Nothing in this class sets this flag to True; only the grid writes it.
            Return valueChanged
        End Get
        Set(ByVal value As Boolean)
            valueChanged = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl
    ' .EditingPanelCursor property.
    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            ' The editor panel shows the same cursor as the text box itself.
            Return MyBase.Cursor
        End Get
    End Property
End Class
End Namespace

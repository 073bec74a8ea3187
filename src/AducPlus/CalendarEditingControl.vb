' A DateTimePicker that acts as a DataGridView cell editor and passes the cell value back and
' forth as a short-date string. The grid supplies its DataGridView, the row index and the cell
' style through the interface members. When the user picks a date, OnValueChanged sets the changed
' flag and marks the grid's current cell dirty, so EditingControlDataGridView must already be
' assigned by then. Arrow, Home/End and paging keys stay with the picker, and every other key goes
' to the grid.
Namespace AducPlus
Public Class CalendarEditingControl
    Inherits DateTimePicker
    Implements IDataGridViewEditingControl
    Private dataGridViewControl As DataGridView

    ''' <summary>
    ''' Set to True by OnValueChanged; the grid reads it and clears it through
    ''' EditingControlValueChanged.
    ''' </summary>
    Private valueIsChanged As Boolean = False
    Private rowIndexNum As Integer

    Public Sub New()
        ' Short format matches ToShortDateString below, so the shown text and the string handed to
        ' the grid have the same culture-dependent shape.
        Me.Format = DateTimePickerFormat.Short
    End Sub

    ' Implements the IDataGridViewEditingControl.EditingControlFormattedValue 
    ' property.
    Public Property EditingControlFormattedValue() As Object _
        Implements IDataGridViewEditingControl.EditingControlFormattedValue
        Get
            ' The result is the date part only, formatted in the current culture's short pattern,
            ' so any time of day in Value is dropped.
            Return Value.ToShortDateString()
        End Get
        Set(ByVal value As Object)
            ' Values that are not strings, including Nothing, are ignored and leave Value as it
            ' was.
            If TypeOf value Is [String] Then
                ' This will throw an exception of the string is 
                ' null, empty, or not in the format of a date.
                Me.Value = DateTime.Parse(CStr(value))
            End If
        End Set
    End Property

    ' Implements the 
    ' IDataGridViewEditingControl.GetEditingControlFormattedValue method.
    Public Function GetEditingControlFormattedValue(ByVal sContext As _
        DataGridViewDataErrorContexts) As Object _
        Implements IDataGridViewEditingControl.GetEditingControlFormattedValue

        ' The context argument is not used, so commit, display and parsing contexts all receive
        ' the same short-date string.
        Return Value.ToShortDateString()
    End Function

    ' Implements the 
    ' IDataGridViewEditingControl.ApplyCellStyleToEditingControl method.
    Public Sub ApplyCellStyleToEditingControl(ByVal sDataGridViewCellStyle As _
        DataGridViewCellStyle) Implements _
        IDataGridViewEditingControl.ApplyCellStyleToEditingControl
        Me.Font = sDataGridViewCellStyle.Font
        ' These colours apply to the drop-down month calendar; only the font reaches the text part
        ' of the picker.
        CalendarForeColor = sDataGridViewCellStyle.ForeColor
        CalendarMonthBackground = sDataGridViewCellStyle.BackColor
    End Sub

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

    ' Implements the IDataGridViewEditingControl.EditingControlWantsInputKey 
    ' method.
    Public Function EditingControlWantsInputKey(ByVal sKey As Keys, _
        ByVal sDataGridViewWantsInputKey As Boolean) As Boolean _
        Implements IDataGridViewEditingControl.EditingControlWantsInputKey
        ' Let the DateTimePicker handle the keys listed.
        Select Case sKey And Keys.KeyCode
            ' Masking with Keys.KeyCode removes modifier bits, so Shift+Left or Ctrl+End also
            ' match here.
            Case Keys.Left, Keys.Up, Keys.Down, Keys.Right, _
                Keys.Home, Keys.End, Keys.PageDown, Keys.PageUp

                Return True
            Case Else
                ' False for every other key, whatever the grid asked, so keys such as Tab and
                ' Enter stay with the DataGridView.
                Return False
        End Select
    End Function

    ' Implements the IDataGridViewEditingControl.PrepareEditingControlForEdit 
    ' method.
    Public Sub PrepareEditingControlForEdit(ByVal sSelectAll As Boolean) _
        Implements IDataGridViewEditingControl.PrepareEditingControlForEdit
        ' No preparation needs to be done.
    End Sub

    ' Implements the IDataGridViewEditingControl
    ' .RepositionEditingControlOnValueChange property.
    Public ReadOnly Property RepositionEditingControlOnValueChange() _
        As Boolean Implements _
        IDataGridViewEditingControl.RepositionEditingControlOnValueChange

        Get
            ' The editor keeps its place in the cell when the value changes.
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

    ' Implements the IDataGridViewEditingControl
    ' .EditingControlValueChanged property.
    Public Property EditingControlValueChanged() As Boolean _
        Implements IDataGridViewEditingControl.EditingControlValueChanged
        Get
            Return valueIsChanged
        End Get
        Set(ByVal value As Boolean)
            valueIsChanged = value
        End Set
    End Property

    ' Implements the IDataGridViewEditingControl
    ' .EditingPanelCursor property.
    Public ReadOnly Property EditingPanelCursor() As Cursor _
        Implements IDataGridViewEditingControl.EditingPanelCursor
        Get
            ' The editor panel shows the same cursor as the picker itself.
            Return MyBase.Cursor
        End Get
    End Property

    ''' <summary>
    ''' The flag is set and the grid notified before the base call, so ValueChanged subscribers run
    ''' after the grid already treats the cell as dirty.
    ''' </summary>
    Protected Overrides Sub OnValueChanged(ByVal sEventargs As EventArgs)
        ' Notify the DataGridView that the contents of the cell
        ' have changed.
        valueIsChanged = True
        ' Marks the cell as holding an uncommitted edit, so the grid will pull the formatted value
        ' when the edit ends.
        Me.EditingControlDataGridView.NotifyCurrentCellDirty(True)
        MyBase.OnValueChanged(sEventargs)
    End Sub
End Class
End Namespace

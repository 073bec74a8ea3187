' Custom DataGridView cells and a column that carry extra data beside the grid values and draw or
' edit those values their own way. The check box cells turn a localized text into a Boolean when
' built, and can paint a grayed box over the standard one. The column and combo cells hold AddProp
' and related objects. The calendar and rich-text cells name their editing control type through
' EditType, so the grid builds that control and InitializeEditingControl can cast
' DataGridView.EditingControl to it and load the current value.
Imports System.Windows.Forms.DataGridView
Imports System.Windows.Forms.DataGridViewComboBoxCell

Namespace AducPlus
Public Class myDataGridViewCheckBoxCell
Inherits DataGridViewCheckBoxCell
 ''' <summary>
 ''' CellBounds and Checked are refreshed on every paint. IsGray switches the gray overlay on, and
 ''' OffSet moves that overlay left in pixels.
 ''' </summary>
 Public CellBounds As Rectangle
 Public IsGray As Boolean
 Public OffSet As Integer = 1
 Public Checked As Boolean
 Public Sub New(ByVal strValue As String)
  Dim bVal As Boolean
  ' An empty or Nothing string gives False, because VB string equality treats Nothing as empty. A
  ' string that matches ConfigTextSeven, ignoring case in the current culture, also gives False.
  ' Any other text gives True.
  If (strValue = String.Empty) OrElse (strValue.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) = Localization.ConfigTexts.ConfigTextSeven.ToLower(Globalization.CultureInfo.CurrentCulture)) Then bVal = False Else bVal = True
  Me.Value = bVal
 End Sub
 ''' <summary>
 ''' Parses the text the same way as the one-argument constructor, then also stores the gray flag.
 ''' </summary>
 Public Sub New(ByVal strValue As String, ByVal sBoolGray As Boolean)
  Dim bVal As Boolean
  If (strValue = String.Empty) OrElse (strValue.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) = Localization.ConfigTexts.ConfigTextSeven.ToLower(Globalization.CultureInfo.CurrentCulture)) Then bVal = False Else bVal = True
  Me.Value = bVal
  IsGray = sBoolGray
 End Sub
 Public Sub New(ByVal strValue As String, ByVal sBoolGray As Boolean, ByVal sOffSet As Integer)
  Dim bVal As Boolean
  If (strValue = String.Empty) OrElse (strValue.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) = Localization.ConfigTexts.ConfigTextSeven.ToLower(Globalization.CultureInfo.CurrentCulture)) Then bVal = False Else bVal = True
  Me.Value = bVal
  IsGray = sBoolGray
  OffSet = sOffSet
 End Sub
 ''' <summary>A value equal to the one held raises no CellValueChanged, as on Windows.</summary>
 Protected Overrides Function SetValue(ByVal rowIndex As Integer, ByVal value As Object) As Boolean
  ' Object.Equals compares the boxed values, so writing True over True returns True without
  ' reaching the base setter.
  If Object.Equals(GetValue(rowIndex), value) Then Return True
  Return MyBase.SetValue(rowIndex, value)
 End Function
 Protected Overrides Sub Paint(ByVal sGraphics As Graphics, ByVal sClipBounds As Rectangle, ByVal sCellBounds As Rectangle, ByVal sRowIndex As Integer, ByVal sElementState As DataGridViewElementStates, ByVal sValue As Object, ByVal formattedValue As Object, ByVal sErrorText As String, ByVal sCellStyle As DataGridViewCellStyle, ByVal sAdvancedBorderStyle As DataGridViewAdvancedBorderStyle, ByVal sPaintParts As DataGridViewPaintParts)
  ' The base check box is painted first, so the gray box drawn below lands on top of it.
  MyBase.Paint(sGraphics, sClipBounds, sCellBounds, sRowIndex, sElementState, sValue, formattedValue, sErrorText, sCellStyle, sAdvancedBorderStyle, sPaintParts)
  CellBounds = sCellBounds
  Checked = Not CBool(formattedValue)
  If IsGray Then
   ' The 13 by 13 box starts at the content area's corner inside the cell, moved left by OffSet.
   ' For a cell at X 100 with content X 5 and OffSet 1, it starts at X 104.
   Dim Rect As New Rectangle(sCellBounds.X + MyBase.ContentBounds.X - OffSet, sCellBounds.Y + MyBase.ContentBounds.Y, 13, 13)
   sGraphics.FillRectangle(System.Drawing.Brushes.Gray, Rect)
   Dim Style As System.Windows.Forms.ButtonState
   ' Only a value whose text matches ConfigTextSix draws a checked mark. Every other value draws
   ' an unchecked inactive box.
   If MyBase.Value.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) = Localization.ConfigTexts.ConfigTextSix.ToLower(Globalization.CultureInfo.CurrentCulture) Then
    Style = Windows.Forms.ButtonState.Checked Or Windows.Forms.ButtonState.Inactive
   ElseIf MyBase.Value.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) = Localization.ConfigTexts.ConfigTextSeven.ToLower(Globalization.CultureInfo.CurrentCulture) Then
    Style = Windows.Forms.ButtonState.Inactive
   Else
    Style = Windows.Forms.ButtonState.Inactive
   End If
   ControlPaint.DrawCheckBox(sGraphics, Rect, Style)
  End If
 End Sub

End Class
Public Class myDataGridViewButtonCell
Inherits DataGridViewButtonCell
 Public Sub New(ByVal strValue As String)
  MyBase.Value = strValue
 End Sub
End Class
Public Class myDataGridViewComboBoxCell
Inherits DataGridViewComboBoxCell
 ''' <summary>
 ''' These fields only carry data objects along with the cell, and nothing in this class reads them.
 ''' </summary>
 Public Propdata As AddProp
 Public AddCountry As AddCountry
 Public AddExchange As AddExchange
 Public AddRight As AddRight
 Public Sub New()
  MyBase.new()
 End Sub
End Class
Public Class myDataGridViewColumn
Inherits DataGridViewColumn
 Public Propdata As AddProp
 ''' <summary>
 ''' This constructor builds no AddProp, so Propdata stays Nothing and the header is blank.
 ''' </summary>
 Public Sub New(ByVal sIntWidth As Integer)
  Width = sIntWidth
  HeaderText = String.Empty
  ' Every constructor sets myDataGridViewTextBoxCell as the template the grid copies for new cells
  ' in this column.
  CellTemplate = New myDataGridViewTextBoxCell
 End Sub
 Public Sub New(ByVal strIdentifier As String)
  Propdata = New AddProp(strIdentifier)
  ' The header shows the Identifier of the AddProp built from the string, not the raw string
  ' itself.
  HeaderText = Propdata.Identifier
  SortMode = DataGridViewColumnSortMode.Automatic
  Width = 170
  CellTemplate = New myDataGridViewTextBoxCell
 End Sub
 Public Sub New(ByVal strIdentifier As String, ByVal strHeader As String)
  Propdata = New AddProp(strIdentifier)
  HeaderText = strHeader
  SortMode = DataGridViewColumnSortMode.Automatic
  Width = 170
  CellTemplate = New myDataGridViewTextBoxCell
 End Sub
 Public Sub New(ByVal strIdentifier As String, ByVal sIsSortAutomatic As Boolean)
  Propdata = New AddProp(strIdentifier)
  HeaderText = Propdata.Identifier
  Width = 170
  CellTemplate = New myDataGridViewTextBoxCell
  ' When the flag is False, SortMode keeps whatever value the base class gives it.
  If sIsSortAutomatic = True Then
   SortMode = DataGridViewColumnSortMode.Automatic
  End If
 End Sub
 ''' <summary>
 ''' Takes a ready AddProp instead of building one from an identifier, and uses separate header
 ''' text.
 ''' </summary>
 Public Sub New(ByVal sPropData As AddProp, ByVal strText As String, ByVal sIsSortAutomatic As Boolean)
  Propdata = sPropData
  HeaderText = strText
  Width = 170
  CellTemplate = New myDataGridViewTextBoxCell
  If sIsSortAutomatic = True Then
   SortMode = DataGridViewColumnSortMode.Automatic
  End If
 End Sub
 Public Sub New(ByVal strIdentifier As String, ByVal sIsSortAutomatic As Boolean, ByVal sIntWidth As Integer)
  Propdata = New AddProp(strIdentifier)
  HeaderText = Propdata.Identifier
  Width = sIntWidth
  CellTemplate = New myDataGridViewTextBoxCell
  If sIsSortAutomatic = True Then
   SortMode = DataGridViewColumnSortMode.Automatic
  End If
 End Sub
End Class
Public Class myDataGridViewCalendarCell
Inherits DataGridViewTextBoxCell
 Public Propdata As AddProp
 Public Sub New()
  MyBase.new()
  ' The display format comes from a localized label, so dates are shown in the pattern that text
  ' holds.
  Style.Format = Localization.Labels.c
 End Sub
 Public Overrides Sub InitializeEditingControl(ByVal sRowIndex As Integer, ByVal sInitialFormattedValue As Object, ByVal sDataGridViewCellStyle As DataGridViewCellStyle)
  ' Set the value of the editing control to the current cell value.
  MyBase.InitializeEditingControl(sRowIndex, sInitialFormattedValue, sDataGridViewCellStyle)
  ' The cast holds because EditType names CalendarEditingControl, which is the control the grid
  ' creates for this cell.
  Dim calendarEditing As CalendarEditingControl = CType(DataGridView.EditingControl, CalendarEditingControl)
  ' Use the current date if the value is a null reference or empty.
  If Value Is Nothing Then
   calendarEditing.Value = Date.Now
  ElseIf Value.ToString = String.Empty Then
   calendarEditing.Value = Date.Now
  ElseIf Value.ToString.ToLower(Globalization.CultureInfo.CurrentCulture) = Localization.ConfigTexts.ConfigTextThirteen.ToLower(Globalization.CultureInfo.CurrentCulture) Then
   calendarEditing.Value = Date.Now
  Else
   ' Any other value must convert with CDate, and text that does not parse as a date throws an
   ' InvalidCastException.
   calendarEditing.Value = CDate(Value)
  End If
 End Sub
 Public Overrides ReadOnly Property EditType() As Type
  Get
   ' Return the type of the editing control that CalendarCell uses.
   Return GetType(CalendarEditingControl)
  End Get
 End Property
 Public Overrides ReadOnly Property ValueType() As Type
  Get
   Return GetType(Date)
  End Get
 End Property
 Public Overrides ReadOnly Property DefaultNewRowValue() As Object
  Get
   ' Use the current date and time as the default value.
   Return Date.Now
  End Get
 End Property
End Class
Public Class myDataGridViewRichTextCell
Inherits DataGridViewTextBoxCell
 Public Sub New()
  MyBase.new()
 End Sub
 Public Sub New(ByVal strvalue As String)
  MyBase.new()
  MyBase.Value = strvalue
 End Sub
 Public Overrides Sub InitializeEditingControl(ByVal sRowIndex As Integer, ByVal sInitialFormattedValue As Object, ByVal sDataGridViewCellStyle As DataGridViewCellStyle)
  MyBase.InitializeEditingControl(sRowIndex, sInitialFormattedValue, sDataGridViewCellStyle)
  ' The cast relies on EditType below naming RichTextEditingControl. The editor text is loaded
  ' from the stored Value rather than from the formatted value passed in.
  Dim RTEditor As RichTextEditingControl = CType(DataGridView.EditingControl, RichTextEditingControl)
  RTEditor.Text = CStr(MyBase.Value)
 End Sub
 Public Overrides ReadOnly Property EditType() As Type
  Get
   ' Return the type of the editing control that the rich text cell uses.
   Return GetType(RichTextEditingControl)
  End Get
 End Property
 Public Overrides ReadOnly Property ValueType() As Type
  Get
   Return GetType(String)
  End Get
 End Property
 Public Overrides ReadOnly Property DefaultNewRowValue() As Object
  Get
   ' Use an empty string as the default value.
   Return String.Empty
  End Get
 End Property
End Class
End Namespace

Namespace AducPlus
''' <summary>
''' Holds the Control, Shift, Alt and Windows key states held during a mouse action.
''' </summary>
<System.Serializable()> _
Public Class AddMouseData
Public ControlIsDown As Boolean 'Remember If Control Is Down
Public ShiftIsDown As Boolean 'Remember If Shift Is Down
Public AltIsDown As Boolean 'Remember If Alt Is Down
Public WinIsDown As Boolean 'Remember If Window Is Down
 Public Sub New(ByVal sControlIsDown As Boolean, ByVal sShiftIsDown As Boolean, ByVal sAltIsDown As Boolean, ByVal sWinIsDown As Boolean)
       ControlIsDown = sControlIsDown : ShiftIsDown = sShiftIsDown : AltIsDown = sAltIsDown : WinIsDown = sWinIsDown
    End Sub
End Class
End Namespace

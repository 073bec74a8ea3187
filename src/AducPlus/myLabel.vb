' Auto-sizing Label whose ControlBuilder and FScs refer to the same BuildControl.
Namespace AducPlus
Public Class myLabel : Inherits Label
Public ControlBuilder As BuildControl
Public FScs As BuildControl

Public Sub New()
    ControlBuilder = New BuildControl(Me)
    FScs = ControlBuilder
    Me.AutoSize = True
End Sub
End Class
End Namespace

' ProgressBar subclass that wraps itself in a BuildControl and starts hidden, ten pixels tall.
Option Explicit On
Option Strict On

Namespace AducPlus
Public Class myProgressBar
    Inherits ProgressBar

    Public Builder As BuildControl

    Public Sub New()
        Me.Builder = New BuildControl(Me)
        Me.Height = 10
        Me.Visible = False
    End Sub
End Class
End Namespace

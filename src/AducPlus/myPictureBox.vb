' PictureBox subclass that creates a BuildControl around itself, reachable through both Builder
' and FScs.
Option Explicit On
Option Strict On

Namespace AducPlus
Public Class myPictureBox
    Inherits PictureBox

    Public Builder As BuildControl
    Public FScs As BuildControl

    Public Sub New()
        Me.Builder = New BuildControl(Me)
        FScs = Builder
    End Sub

End Class
End Namespace

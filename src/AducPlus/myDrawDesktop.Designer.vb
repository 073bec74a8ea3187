Namespace AducPlus
Partial Class myDrawDesktop
    Inherits System.Windows.Forms.UserControl

    Private Sub InitializeComponent()
        SuspendLayout()
        CursorImage = My.Resources.Resource1.cursor.ToBitmap
        AllowDrop = True
        AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        BackColor = Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
        ResumeLayout(False)
    End Sub
End Class
End Namespace

Namespace AducPlus
Partial Class myDrawBox
    Inherits System.Windows.Forms.UserControl

    Public VScrollBar1 As New myVscrollBar
    Public HscrollBar1 As New myHscrollBar

    Private Sub InitializeComponent()
        Me.SuspendLayout()

        Me.AllowDrop = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SetStyle(System.Windows.Forms.ControlStyles.OptimizedDoubleBuffer Or System.Windows.Forms.ControlStyles.UserPaint Or _
                                System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)


        ' vscrollbar
        Me.VScrollBar1.Builder.SetControl(New System.Drawing.Point(Me.Width - 20, 0), New System.Drawing.Size(20, Me.Height), Localization.AnchorLayouts.AnchorTopBottomRight)

        'Hscrollbar
        Me.HscrollBar1.ControlBuilder.SetControl(New System.Drawing.Point(0, Me.Height - 20), New System.Drawing.Size(Me.Width, 20), Localization.AnchorLayouts.AnchorBottomLeftRight)

        Me.Controls.Add(VScrollBar1)
        Me.Controls.Add(HscrollBar1)
        Me.ResumeLayout(False)
    End Sub
End Class
End Namespace

Namespace AducPlus

    Partial Class myToolStrip
        Inherits System.Windows.Forms.ToolStrip

        'UserControl overrides dispose to clean up the component list.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            Try

                If disposing Then
                    '---- Not required for designer ----
                    If Not (components Is Nothing) Then
                        components.Dispose()
                    End If

                    '---- End ----

                End If
            Finally
                MyBase.Dispose(disposing)
            End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer

        Private ToolStripButton1 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton2 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton3 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton4 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton5 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton6 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton7 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton8 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton9 As System.Windows.Forms.ToolStripButton
        Private ToolStripButton10 As System.Windows.Forms.ToolStripButton

        'NOTE: The following procedure is required by the Windows Form Designer
        'It can be modified using the Windows Form Designer.  
        'Do not modify it using the code editor.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            components = New System.ComponentModel.Container()
        End Sub

    End Class
End Namespace

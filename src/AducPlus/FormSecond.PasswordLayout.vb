' Builds a password-entry dialog with two masked text boxes, their labels, a check box, two
' buttons and an optional progress bar, then adds them to the form. The caller supplies the first
' button's caption and whether the progress bar appears.
Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form
#Region "LayoutControls_Procedure_SetControlProperty"
    Private Sub LayoutControls(ByVal buttonText As String, ByVal showProgress As Boolean)
        ' The caption comes from the caller, so one layout can serve different password actions.
        myButton1.ControlBuilder.SetControl(New Point(153, 95), New Size(75, 23), Localization.AnchorLayouts.AnchorTopLeft, buttonText)
        myButton2.ControlBuilder.SetControl(New Point(234, 95), New Size(75, 23), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceCancel)
        myTextbox1.Builder.SetControl(New Point(16, 29), New Size(293, 20), Localization.AnchorLayouts.AnchorTopLeft)
        myTextbox2.Builder.SetControl(New Point(16, 68), New Size(293, 20), Localization.AnchorLayouts.AnchorTopLeft)
        myLabel1.ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceEnterPasswordDP)
        myLabel2.ControlBuilder.SetControl(New Point(12, 52), New Size(75, 20), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceReEnterPasswordDP)
        myCheckBox1.ControlBuilder.SetControl(New Point(18, 128), New Size(78, 17), Localization.AnchorLayouts.AnchorTopLeft, Localization.InterfaceStrings2.strFrInterfaceUsermustchangepasswordatnextlogon)
        ' The progress bar is anchored bottom-left and is positioned only when it is requested.
        If showProgress = True Then myProgressBar1.Builder.SetControl(New Point(3, 156), New Size(318, 10), Localization.AnchorLayouts.AnchorBottomLeft)
        ' Both boxes are masked, and the second one takes the re-entered password.
        myTextbox1.UseSystemPasswordChar = True
        myTextbox2.UseSystemPasswordChar = True
        ' Tab order runs through both text boxes and then both buttons. The labels and the check
        ' box keep their default indices.
        myTextbox1.TabIndex = 1
        myTextbox2.TabIndex = 2
        myButton1.TabIndex = 3
        myButton2.TabIndex = 4
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myTextbox1)
        Me.Controls.Add(myTextbox2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myLabel2)
        Me.Controls.Add(myCheckBox1)
        ' This uses the same condition as the earlier positioning step, so an unplaced bar is
        ' never added.
        If showProgress = True Then Me.Controls.Add(myProgressBar1)
        Me.PerformLayout()
    End Sub
#End Region
End Class
End Namespace

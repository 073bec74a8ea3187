' Lays out the same form in one of three modes: a scrollable remote desktop view, a session dialog
' that asks for a computer name, or a session dialog without that name entry. Each Fill method
' sizes the form, places the class's shared controls with their Builder or ControlBuilder
' SetControl calls, nests child controls into their containers, adds the containers to the form
' and then calls PerformLayout. The methods reuse the same control fields, so only one of them
' suits a given form instance. Only myDrawDesktop1 and myRadioButton3 get new instances here; the
' other controls are used as they already stand.
Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "FormSecond"

    ''' <summary>
    ''' The panel starts at y 26 and is 474 high, so it fills the 500-pixel client area below the
    ''' tool strip. It is anchored on all sides, so it resizes with the form. The desktop control
    ''' inside it starts at the same 700x474 size. Because AutoScroll is on, the panel shows scroll
    ''' bars whenever the desktop control is larger than the visible area.
    ''' </summary>
    Sub FillRemoteDesktop()
        myDrawDesktop1 = New myDrawDesktop
        With Me
            .ClientSize = New Size(700, 500)
            .MinimumSize = New Size(700, 500)
            ' The title embeds the Text of InheritedItem, so InheritedItem must be set before this
            ' method runs.
            .Text = Localization.InterfaceStrings2.strFrInterfaceSpaceControlDesktopOf(InheritedItem.Text)
            myPanel1.Builder.SetControl(New Point(0, 26), New Size(700, 474), Localization.AnchorLayouts.AnchorAllSides)
            myDrawDesktop1.Builder.SetControl(New Point(0, 0), New Size(700, 474))
            myPanel1.Controls.Add(myDrawDesktop1)
            myPanel1.AutoScroll = True
            .Controls.Add(myToolStrip1)
            .Controls.Add(myPanel1)
            .PerformLayout()
        End With
    End Sub

    ''' <summary>
    ''' The controls are stacked vertically with a 5-pixel gap between them. The name box runs from
    ''' 35 to 85, the client options from 90 to 180 and the list from 185 to 345. The Connect and
    ''' Cancel buttons sit at 361 to 384, which leaves 16 pixels at the bottom of the 400-high
    ''' client area.
    ''' </summary>
    Sub FillRdpConnect()
        ' myRadioButton3 gets a fresh instance before it is positioned and labelled.
        myRadioButton3 = New myRadioButton
        With Me
            .ClientSize = New Size(600, 400)
            .MinimumSize = New Size(500, 350)
            .Text = Localization.InterfaceStrings2.strFrInterfaceSpaceDesktopSession
            myGroupBox1.Builder.SetControl(New Point(4, 35), New Size(592, 50), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceEnterCompNameDP)
            myTextbox1.Builder.SetControl(New Point(16, 20), New Size(490, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
            myButton3.ControlBuilder.SetControl(New Point(512, 19), New Size(72, 22), Localization.AnchorLayouts.AnchorTopRight, Localization.InterfaceStrings2.strFrInterfaceFind)
            myGroupBox2.Builder.SetControl(New Point(4, 90), New Size(592, 90), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceRemoteControlClientDP)
            myRadioButton1.Builder.SetControl(New Point(16, 20), New Size(75, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceRemoteControlClientisinstalledasaService)
            myRadioButton2.Builder.SetControl(New Point(16, 40), New Size(75, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceInstallRemoteControlClientasaService)
            myRadioButton3.Builder.SetControl(New Point(16, 60), New Size(75, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfacePushRemoteControlClientasaDesktopLink)
            myButton4.ControlBuilder.SetControl(New Point(514, 22), New Size(72, 53), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceChangePorts)
            ' Only the list is anchored on all sides, so it absorbs height changes while the
            ' bottom-anchored buttons keep their distance from the bottom edge.
            myListBox1.Builder.SetControl(New Point(4, 185), New Size(592, 160), Localization.AnchorLayouts.AnchorAllSides, Localization.InterfaceStrings2.strFrInterfaceFind)
            myButton1.ControlBuilder.SetControl(New Point(430, 361), New Size(75, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceConnect)
            myButton2.ControlBuilder.SetControl(New Point(514, 361), New Size(75, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
            myRadioButton1.Name = Localization.LabelStrings.LabelText004
            myRadioButton2.Name = Localization.LabelStrings.LabelText005
            myRadioButton3.Name = Localization.LabelStrings.LabelText006
            myButton1.Name = Localization.LabelStrings.LabelText035
            myButton2.Name = Localization.LabelStrings.LabelText036
            myButton3.Name = Localization.LabelStrings.LabelText037
            myButton4.Name = Localization.LabelStrings.LabelText038
            myListBox1.BackColor = Color.LightGray
            myListBox1.BorderStyle = BorderStyle.Fixed3D
            ' Making the first option checked means one option is always selected when the dialog
            ' opens.
            myRadioButton1.Checked = True
            ' The tab order follows the layout from top to bottom: name box, Find, the three
            ' options, Change Ports, Connect, then Cancel.
            myTextbox1.TabIndex = 1
            myButton3.TabIndex = 2
            myRadioButton1.TabIndex = 3
            myRadioButton2.TabIndex = 4
            myRadioButton3.TabIndex = 5
            myButton4.TabIndex = 6
            myButton1.TabIndex = 7
            myButton2.TabIndex = 8
            ' Child controls go into their group boxes before the boxes are added to the form, so
            ' each box brings its contents with it.
            myGroupBox1.Controls.Add(myTextbox1)
            myGroupBox1.Controls.Add(myButton3)
            myGroupBox2.Controls.Add(myRadioButton1)
            myGroupBox2.Controls.Add(myRadioButton2)
            myGroupBox2.Controls.Add(myRadioButton3)
            myGroupBox2.Controls.Add(myButton4)
            .Controls.Add(myMenStrip)
            .Controls.Add(myGroupBox1)
            .Controls.Add(myGroupBox2)
            .Controls.Add(myListBox1)
            .Controls.Add(myButton1)
            .Controls.Add(myButton2)
            .PerformLayout()
        End With
    End Sub

    ''' <summary>
    ''' This mode drops the name group box and the Find button, so the client options move up to y
    ''' 35 and the list to 130. The buttons at 306 again end 16 pixels above the bottom of the
    ''' 345-high client area.
    ''' </summary>
    Sub FillRdpControl()
        myRadioButton3 = New myRadioButton
        With Me
            .ClientSize = New Size(600, 345)
            .MinimumSize = New Size(400, 300)
            .Text = Localization.InterfaceStrings2.strFrInterfaceSpaceDesktopSession
            myTextbox1.Builder.SetControl(New Point(16, 20), New Size(490, 20), Localization.AnchorLayouts.AnchorTopLeftRight)
            myGroupBox2.Builder.SetControl(New Point(4, 35), New Size(592, 90), Localization.AnchorLayouts.AnchorTopLeftRight, Localization.InterfaceStrings2.strFrInterfaceRemoteControlClientDP)
            myRadioButton1.Builder.SetControl(New Point(16, 20), New Size(75, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceRemoteControlClientisinstalledasaService)
            myRadioButton2.Builder.SetControl(New Point(16, 40), New Size(75, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfaceInstallRemoteControlClientasaService)
            myRadioButton3.Builder.SetControl(New Point(16, 60), New Size(75, 20), Localization.AnchorLayouts.AnchorBottomLeft, Localization.InterfaceStrings2.strFrInterfacePushRemoteControlClientasaDesktopLink)
            myButton4.ControlBuilder.SetControl(New Point(514, 22), New Size(72, 53), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceChangePorts)
            myListBox1.Builder.SetControl(New Point(4, 130), New Size(592, 160), Localization.AnchorLayouts.AnchorAllSides, Localization.InterfaceStrings2.strFrInterfaceFind)
            myButton1.ControlBuilder.SetControl(New Point(430, 306), New Size(75, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceConnect)
            myButton2.ControlBuilder.SetControl(New Point(514, 306), New Size(75, 23), Localization.AnchorLayouts.AnchorBottomRight, Localization.InterfaceStrings2.strFrInterfaceCancel)
            myRadioButton1.Name = Localization.LabelStrings.LabelText004
            myRadioButton2.Name = Localization.LabelStrings.LabelText005
            myRadioButton3.Name = Localization.LabelStrings.LabelText006
            myButton1.Name = Localization.LabelStrings.LabelText035
            myButton2.Name = Localization.LabelStrings.LabelText036
            myButton4.Name = Localization.LabelStrings.LabelText038
            myListBox1.BackColor = Color.LightGray
            myListBox1.BorderStyle = BorderStyle.Fixed3D
            myRadioButton1.Checked = True
            ' The text box is still created and added, but it stays hidden. Hidden controls are
            ' skipped in tab navigation, so its TabIndex of 1 has no effect while it is invisible.
            myTextbox1.Visible = False
            myTextbox1.TabIndex = 1
            ' TabIndex 2 is left unused because the Find button is not placed in this mode.
            myRadioButton1.TabIndex = 3
            myRadioButton2.TabIndex = 4
            myRadioButton3.TabIndex = 5
            myButton4.TabIndex = 6
            myButton1.TabIndex = 7
            myButton2.TabIndex = 8
            myGroupBox2.Controls.Add(myRadioButton1)
            myGroupBox2.Controls.Add(myRadioButton2)
            myGroupBox2.Controls.Add(myRadioButton3)
            myGroupBox2.Controls.Add(myButton4)
            .Controls.Add(myMenStrip)
            .Controls.Add(myGroupBox2)
            .Controls.Add(myListBox1)
            .Controls.Add(myButton1)
            .Controls.Add(myButton2)
            ' The text box is added straight to the form, not to a group box, because this mode
            ' has no name group.
            .Controls.Add(myTextbox1)
            .PerformLayout()
        End With
    End Sub

#End Region

End Class
End Namespace

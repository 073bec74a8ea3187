' Lays out the controls of FormSecond for one of several dialogs: a log-size picker, a users and
' groups viewer, WMI service and process lists, a scan window, dependency views, a push-process
' prompt, a process history view, find boxes and a delete-service confirmation. Each Fill method
' works on controls the partial class already holds. It sets the client size and caption, places
' each control through its builder's SetControl with a location, size, optional anchor and text,
' nests children in their containers, adds the rest to the form and ends with PerformLayout. No
' Fill method calls another. Several of them read FormType flags and InheritedItem to pick their
' caption.
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports Localization
Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "All declarations"

#End Region

#Region "Mini data sources Get/Set"


#End Region

#Region "Filling methods"

    ''' <summary>
    ''' Builds the log-size dialog: a list of 2000 sizes inside a group box and three buttons that
    ''' each close the dialog with a different DialogResult.
    ''' </summary>
    Public Sub FillIncreaseSize()

#Region "Form Properties"
        Me.ClientSize = New Size(459, 240)
        Me.MinimumSize = New Size(459, 240)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceChangeEventviewerLogFileSize

#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(20, 21), New Size(400, 30), AnchorLayouts.AnchorTopLeft)
        End With
#End Region

#Region "myGroupBox1"
        With myGroupBox1
            .FScs.SetControl(New Point(12, 70), New Size(435, 70), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceLogFilesize, FontStyle.Bold)
        End With
#End Region

#Region "myListBox1"
        With myListBox1
            .FScs.SetControl(New Point(17, 33), New Size(66, 20), AnchorLayouts.AnchorTopLeft)
        End With
#End Region

#Region "myLabel2"
        With myLabel2
            .ControlBuilder.SetControl(New Point(100, 34), New Size(155, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacesizeinKB)
        End With
#End Region

#Region "myButton1"
        With myButton1
            .ControlBuilder.SetControl(New Point(183, 190), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        End With
#End Region

#Region "myButton2"
        With myButton2
            .ControlBuilder.SetControl(New Point(264, 190), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        End With
#End Region

#Region "myButton3"
        With myButton3
            .ControlBuilder.SetControl(New Point(345, 190), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancelAll)
        End With
#End Region

        ' A button with a DialogResult closes a modal form with that result. Ignore marks the
        ' third button, so a ShowDialog caller can tell it apart from the plain Cancel of
        ' myButton2.
        Me.myButton1.DialogResult = Windows.Forms.DialogResult.OK
        Me.myButton2.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.myButton3.DialogResult = Windows.Forms.DialogResult.Ignore

        ' Hides the title-bar close box and system menu, so the three buttons are the visible ways
        ' out of the dialog.
        Me.ControlBox = False
        ' With AutoSize off, the label keeps the 400x30 box given above and wraps longer text
        ' inside it instead of growing.
        Me.myLabel1.AutoSize = False
        Me.myButton1.TabIndex = 0
        Me.myButton2.TabIndex = 1
        Me.myButton3.TabIndex = 2

        ' Adds the values in descending order. y runs from 2000 down to 1, giving 128000, 127936,
        ' … , 64. The test sits after the body, so the pass with y = 1 still adds 64 and the loop
        ' stops at y = 0, for exactly 2000 integer items. BeginUpdate/EndUpdate hold off redrawing
        ' until all of them are in.
        With Me.myListBox1
            .BeginUpdate()
            Dim y As Integer = 2000
            Do
                .Items.Add(y * 64)
                y -= 1
            Loop Until y < 1
            .EndUpdate()
        End With

#Region "Adding To Collections"
        ' The list box and myLabel2 become children of the group box, so their points (17,33) and
        ' (100,34) are measured from the group box's corner, not the form's.
        Me.myGroupBox1.Controls.Add(myListBox1)
        Me.myGroupBox1.Controls.Add(myLabel2)
        Me.Controls.Add(myLabel1)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)
        Me.Controls.Add(myButton3)
#End Region

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds a two-tab window whose caption names the inherited item. Each tab holds one list
    ''' view, with a status strip and the menu strip on the form.
    ''' </summary>
    Public Sub FillUsersAndGroups()

#Region "Form Properties"
        Me.ClientSize = New Size(465, 570)
        Me.Text = InterfaceStrings2.strFrInterfaceUsersandGroupsof(Me.InheritedItem.Text)
#End Region

#Region "myTabControl1"
        With myTabControl1
            ' The height 542 - 18 = 524 starts at y 24 and so ends at 548. That leaves the lowest
            ' 22 pixels of the 570-high client area free for the status strip.
            .Builder.SetControl(New Point(0, 24), New Size(465, 542 - 18), AnchorLayouts.AnchorAllSides)
        End With
#End Region

#Region "Adding to collections"
        Me.myTabControl1.Controls.Add(Me.myTabPage1)
        Me.myTabControl1.Controls.Add(Me.myTabPage2)
        Me.myTabPage1.Controls.Add(Me.myListView1)
        Me.myTabPage2.Controls.Add(Me.myListView2)
        Me.myTabPage1.Text = InterfaceStrings2.strFrInterfaceDSUsersDS
        Me.myTabPage2.Text = InterfaceStrings2.strFrInterfaceDSGroupsDS
        Me.myTabPage1.Name = LabelStrings.LabelText031
        Me.myTabPage2.Name = LabelStrings.LabelText032

        ' The status label has to be in the strip's items to show. The strip is then added to the
        ' form after it has been filled.
        Me.myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})
        Me.Controls.Add(myStatusStrip1)

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myTabControl1)

#End Region

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds the large WMI list window: a panel holding myListView1, and a label and progress bar
    ''' along the bottom edge, under the menu strip and over the status strip.
    ''' </summary>
    Public Sub FillWmi()

#Region "Form Properties"
        Me.ClientSize = New Size(900, 650)
        ' The flags are tested in the order service, base service, process, and the first true one
        ' picks the caption. If none is true, Text keeps whatever value it already had.
        If FormType.TypeIsRemoteAndWin32_Service = True Then
            Me.Text = InterfaceStrings2.strFrInterfaceServicesof(Me.InheritedItem.Text)
        ElseIf FormType.TypeIsRemoteAndWin32_BaseService Then
            Me.Text = InterfaceStrings2.strFrInterfaceBaseServicesof(Me.InheritedItem.Text)
        ElseIf FormType.TypeIsRemoteAndWin32_Process Then
            Me.Text = InterfaceStrings2.strFrInterfaceProcessesof(Me.InheritedItem.Text)
        End If
#End Region

#Region "myPanel1"
        With myPanel1
            .FScs.SetControl(New Point(0, 24), New Size(900, 605), AnchorLayouts.AnchorAllSides)
        End With
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(82, 633), New Size(324, 16), AnchorLayouts.AnchorBottomLeftRight)
        End With
#End Region

#Region "myProgressBar1"
        ' The label spans x 82–406 and the bar x 432–882, both below the panel's bottom at y 629.
        ' Both are anchored left and right, so both widen as the form widens.
        With myProgressBar1
            .Builder.SetControl(New Point(432, 634), New Size(450, 14), AnchorLayouts.AnchorBottomLeftRight)
        End With
#End Region

#Region "Adding to collections"
        Me.myPanel1.Controls.Add(myListView1)

        Me.myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})

        ' Controls added earlier sit in front in the z-order. Adding the bar and label before the
        ' status strip keeps them drawn over the strip's bottom band, in its default bottom dock,
        ' where their y 633–649 falls.
        Me.Controls.Add(Me.myProgressBar1)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(myStatusStrip1)

        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myPanel1)
#End Region

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds the scan window: a search box with an extend-filter button, two stacked list views, a
    ''' progress bar and Run/Cancel buttons. A "loading" group box shares the search box's spot. The
    ''' scan kind in FormType decides the item type text and which source flags each list view gets.
    ''' </summary>
    Public Sub FillScan()

#Region "Form Properties"
        Me.ClientSize = New Size(400, 400)
        Me.MinimumSize = New Size(400, 400)
#End Region

        ' Both start empty. If no scan branch matches, or a local scan is neither user nor group,
        ' the caption and group-box header are built with an empty item type.
        Dim itemtype As String = String.Empty
        Dim label1 As String = String.Empty

        If FormType.TypeIsThreadedAndScanService Then
            itemtype = WmiObjectTypes.strFrPopularObjTypeService
            label1 = InterfaceStrings2.strFrInterfaceScanforNameorPath

            ' For service and process scans, the first list is marked WMI and the second AD. IsSam
            ' is left untouched here; only the local branch sets it on both lists.
            Me.myListView1.IsWmi = True
            Me.myListView1.IsAd = False

            Me.myListView2.IsAd = True
            Me.myListView2.IsWmi = False

        ElseIf FormType.TypeIsThreadedAndScanProcess Then
            itemtype = WmiObjectTypes.strFrPopularObjTypeProcess
            label1 = InterfaceStrings2.strFrInterfaceScanforNameorPath

            Me.myListView1.IsWmi = True
            Me.myListView1.IsAd = False

            Me.myListView2.IsAd = True
            Me.myListView2.IsWmi = False

        ElseIf FormType.IsScanLocal Then
            If FormType.TypeIsThreadedAndScanLocalUser Then
                itemtype = PopularObjectTypes.strFrPopularObjTypeLocalUser
            ElseIf FormType.TypeIsThreadedAndScanLocalGroup Then
                itemtype = PopularObjectTypes.strFrPopularObjTypeLocalGroup
            End If
            label1 = InterfaceStrings2.strFrInterfaceEnteraname(itemtype)

            ' Local user and group scans switch the first list to the SAM source and clear its WMI
            ' and AD flags. The second list stays on AD.
            Me.myListView1.IsWmi = False
            Me.myListView1.IsAd = False
            Me.myListView1.IsSam = True

            Me.myListView2.IsAd = True
            Me.myListView2.IsWmi = False
            Me.myListView2.IsSam = False
        End If

        ' AndAlso means InheritedItem is only read when exactly one item was inherited. The three
        ' category tests use Or, so once reached all three are evaluated. The caption names the
        ' item only if its category equals one of those three table entries; otherwise it shows
        ' just the item type.
        If Me.InheritedarrLitems.Count = 1 AndAlso (Me.InheritedItem.ObjCategory = StringTableTwo.Message10 _
        Or Me.InheritedItem.ObjCategory = StringTableTwo.Message06 Or Me.InheritedItem.ObjCategory = StringTableTwo.Message09) Then
            Me.Text = InterfaceStrings2.strFrInterfaceScanforin(itemtype, Me.InheritedItem.Text)
        Else
            Me.Text = InterfaceStrings2.strFrInterfaceScanfor(itemtype)
        End If

#Region "myGroupBox1"
        ' myGroupBox2 below gets the same rectangle, (0,26) at 400x57. myGroupBox1 is added to the
        ' form first, so it sits in front of the loading box while both are visible.
        With myGroupBox1
            .FScs.SetControl(New Point(0, 26), New Size(400, 57), AnchorLayouts.AnchorTopLeftRight, label1, FontStyle.Bold)
        End With
#End Region

#Region "myTextbox1"
        With myTextbox1
            .Builder.SetControl(New Point(8, 23), New Size(268, 23), AnchorLayouts.AnchorLeftRight)
        End With
#End Region

#Region "myButton3"
        With myButton3
            .ControlBuilder.SetControl(New Point(282, 22), New Size(110, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceExtendFilter)
        End With
#End Region

#Region "myListView1"
        ' The first list (y 92–125) stretches on all sides while the second (y 127–316) is
        ' anchored to the bottom. When the form grows, the first list takes the extra height and
        ' the second keeps its 189 pixels, sliding down with the bar and buttons.
        With myListView1
            .ControlBuilder.SetControl(New Point(0, 92), New Size(400, 33), AnchorLayouts.AnchorAllSides)
        End With
#End Region

#Region "myListView2"
        With myListView2
            .ControlBuilder.SetControl(New Point(0, 127), New Size(400, 189), AnchorLayouts.AnchorBottomLeftRight)
        End With
#End Region

#Region "myProgressBar1"
        With myProgressBar1
            .Builder.SetControl(New Point(0, 316), New Size(400, 10), AnchorLayouts.AnchorBottomLeftRight)
        End With
#End Region

#Region "myCheckBox2"
        With myCheckBox2
            .ControlBuilder.SetControl(New Point(30, 340), New Size(75, 20), AnchorLayouts.AnchorBottomLeft, InterfaceStrings2.strFrInterfacerefreshonrerun)
        End With
#End Region

#Region "myButton1"
        With myButton1
            .ControlBuilder.SetControl(New Point(210, 340), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)
        End With
#End Region

#Region "myButton2"
        With myButton2
            .ControlBuilder.SetControl(New Point(290, 340), New Size(80, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        End With
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(20, 340), New Size(80, 23), AnchorLayouts.AnchorBottomLeft)
        End With
#End Region

#Region "myGroupBox2"
        With myGroupBox2
            .FScs.SetControl(New Point(0, 26), New Size(400, 57), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceLoading, FontStyle.Bold)
        End With
#End Region

#Region "myLabel2"
        With myLabel2
            .ControlBuilder.SetControl(New Point(13, 27), New Size(230, 14), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceLoadingcomputerdataPleasebepatientTP)
        End With
#End Region

#Region "Adding to collections"
        ' The text box and extend-filter button go inside myGroupBox1, so (8,23) and (282,22) are
        ' measured from that box.
        Me.myGroupBox1.Controls.Add(Me.myTextbox1)
        Me.myGroupBox1.Controls.Add(Me.myButton3)
        Me.myGroupBox2.Controls.Add(Me.myLabel2)

        Me.myStatusStrip1.Items.AddRange(New ToolStripItem() {Me.myToolStripStatusLabel1})

        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(Me.myGroupBox1)
        Me.Controls.Add(Me.myGroupBox2)
        Me.Controls.Add(Me.myListView1)
        Me.Controls.Add(Me.myListView2)
        Me.Controls.Add(Me.myProgressBar1)
        Me.Controls.Add(Me.myCheckBox2)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myStatusStrip1)
#End Region

        ' Set after the 400x400 layout is complete. The outer size then grows to 1000x750, and the
        ' anchors stretch or move each control from its 400-wide position. MinimumSize still
        ' allows shrinking back to 400x400.
        Me.Width = 1000
        Me.Height = 750

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds a small service window where a list view sits inside a white, sunken panel under a
    ''' caption label, with OK and Cancel below.
    ''' </summary>
    Public Sub FillWmiDependencies()

#Region "Form Properties"
        Me.ClientSize = New Size(275, 200)
        Me.MinimumSize = New Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceService(Me.InheritedItem.Text)
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(14, 31), New Size(75, 20), AnchorLayouts.AnchorTopLeft)
        End With
#End Region

#Region "myPanel1"
        With myPanel1
            .FScs.SetControl(New Point(17, 47), New Size(243, 92), AnchorLayouts.AnchorAllSides)
        End With
#End Region

#Region "myButton1"
        With myButton1
            .ControlBuilder.SetControl(New Point(104, 157), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceOk)
        End With
#End Region

#Region "myButton2"
        With myButton2
            .ControlBuilder.SetControl(New Point(184, 157), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        End With
#End Region

#Region "myListView1"
        With myListView1
            .ControlBuilder.SetControl(New Point(17, 29), New Size(243, 110))
        End With
#End Region

#Region "Addtoing to collections"
        ' As a child of myPanel1, the list view's point (17,29) is measured from the panel's
        ' corner, not from the form.
        Me.myPanel1.Controls.Add(Me.myListView1)

        Me.myPanel1.BorderStyle = BorderStyle.Fixed3D
        Me.myPanel1.BackColor = Color.White
        Me.myLabel2.Dock = DockStyle.Fill

        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myPanel1)
#End Region

        ' Replaces the 275x200 client size with a 600x400 outer size. The panel is anchored on all
        ' sides and grows with it, while the buttons follow the bottom-right corner.
        Me.Width = 600
        Me.Height = 400

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds a two-part service window: two white, sunken panels stacked under their own caption
    ''' labels, each filled by a docked label.
    ''' </summary>
    Public Sub FillWmiBothDependencies()

#Region "Form Properties"
        Me.ClientSize = New Size(275, 320)
        Me.MinimumSize = New Size(275, 320)
        Me.Text = InterfaceStrings2.strFrInterfaceService(Me.InheritedItem.Text)
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(4, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft)
        End With
#End Region

#Region "myPanel1"
        ' The upper panel (y 29–99) stretches on all sides and the lower one (y 120–310) is
        ' anchored to the bottom. When the form grows, extra height goes to the upper panel.
        With myPanel1
            .FScs.SetControl(New Point(2, 29), New Size(273, 70), AnchorLayouts.AnchorAllSides)
        End With
#End Region

#Region "myLabel2"
        With myLabel2
            .ControlBuilder.SetControl(New Point(2, 29), New Size(273, 130))
        End With
#End Region

#Region "myLabel3"
        With myLabel3
            .ControlBuilder.SetControl(New Point(4, 104), New Size(75, 20), AnchorLayouts.AnchorBottomLeft)
        End With
#End Region

#Region "myPanel2"
        With myPanel2
            .FScs.SetControl(New Point(2, 120), New Size(273, 190), AnchorLayouts.AnchorBottomLeftRight)
        End With
#End Region

#Region "myLabel4"
        With myLabel4
            .ControlBuilder.SetControl(New Point(2, 180), New Size(273, 130))
        End With
#End Region

        Me.myLabel1.Text = InterfaceStrings2.strFrInterfaceServicesIdependonDP
        Me.myLabel3.Text = InterfaceStrings2.strFrInterfaceServicesthatdependonmeDP

#Region "Adding to collections"
        Me.myPanel1.Controls.Add(myLabel2)
        Me.myPanel2.Controls.Add(myLabel4)

        Me.myPanel1.BorderStyle = BorderStyle.Fixed3D
        Me.myPanel1.BackColor = Color.White
        Me.myPanel2.BorderStyle = BorderStyle.Fixed3D
        Me.myPanel2.BackColor = Color.White
        ' With Dock set to Fill, each label takes its panel's whole client area, so the positions
        ' and sizes given to myLabel2 and myLabel4 above no longer decide where they appear.
        Me.myLabel2.Dock = DockStyle.Fill
        Me.myLabel4.Dock = DockStyle.Fill

        Me.Controls.Add(Me.myPanel1)
        Me.Controls.Add(Me.myPanel2)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myLabel3)
#End Region

        ' Replaces the 275x320 client size with a 300x450 outer size, taller than the minimum, so
        ' the upper panel opens stretched.
        Me.Width = 300
        Me.Height = 450

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds a Yes/No prompt for pushing a process to the inherited item, with three checkable
    ''' options between the prompt text and the buttons.
    ''' </summary>
    Public Sub FillAddProcess()

#Region "Form Properties"
        Me.ClientSize = New Size(275, 230)
        Me.Text = InterfaceStrings2.strFrInterfaceSpacePushProcess
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(13, 33), New Size(260, 50), InterfaceStrings2.strFrInterfacePushprocessto(Me.InheritedItem.Text))
        End With
#End Region

#Region "myCheckedListBox1"
        With myCheckedListBox1
            .ControlBuilder.SetControl(New Point(13, 60), New Size(245, 80))
        End With
#End Region

#Region "myButton1"
        With myButton1
            .ControlBuilder.SetControl(New Point(104, 165), New Size(75, 23), InterfaceStrings2.strFrInterfaceYes)
        End With
#End Region

#Region "myButton2"
        With myButton2
            .ControlBuilder.SetControl(New Point(184, 165), New Size(75, 23), InterfaceStrings2.strFrInterfaceNo)
        End With
#End Region

#Region "Addtoing to collections"
        ' The options are added in a fixed order, so they hold indexes 0, 1 and 2 in the list.
        Me.myCheckedListBox1.Items.Add(InterfaceStrings2.strFrInterfaceShowWindow)
        Me.myCheckedListBox1.Items.Add(InterfaceStrings2.strFrInterfaceExportexeandrunfromthere)
        Me.myCheckedListBox1.Items.Add(InterfaceStrings2.strFrInterfaceChangeCommandLine)
        Me.myCheckedListBox1.FormattingEnabled = True
        ' CheckOnClick makes one click toggle a box. Without it, the first click only selects the
        ' row.
        Me.myCheckedListBox1.CheckOnClick = True
#End Region

        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        Me.Controls.Add(Me.myMenStrip)
        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myLabel1)
        Me.Controls.Add(Me.myCheckedListBox1)

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds a history viewer: a read-only multiline text box that fills the area under the menu
    ''' strip and stretches on all sides.
    ''' </summary>
    Public Sub FillProcessHistory()

#Region "Form Properties"
        Me.ClientSize = New Size(465, 570)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceProcessHistory
#End Region

#Region "myTextbox1"
        With myTextbox1
            .Builder.SetControl(New Point(0, 24), New Size(465, 545), AnchorLayouts.AnchorAllSides)
        End With
#End Region

#Region "Adding to Collections"
        Me.myTextbox1.Multiline = True
        Me.myTextbox1.ReadOnly = True
        ' With wrapping off and both scroll bars on, long lines run past the right edge and are
        ' reached by scrolling sideways instead of being broken.
        Me.myTextbox1.WordWrap = False
        Me.myTextbox1.ScrollBars = ScrollBars.Both
        ' A read-only text box is drawn with a grey background by default. Setting white keeps the
        ' history looking like the form's other content areas.
        Me.myTextbox1.BackColor = Color.White
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(Me.myTextbox1)
#End Region

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds a one-line search prompt whose caption depends on whether the search is in the
    ''' executable path or in the command line. If neither flag is true, the caption keeps whatever
    ''' value it already had.
    ''' </summary>
    Public Sub FillFindInPath()

#Region "Form Properties"
        Me.ClientSize = New Size(275, 125)

        If FormType.TypeIsEnterAndFindPathToExe Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceFindinPathtoExecutable
        ElseIf FormType.TypeIsEnterAndFindInCommandLine Then
            Me.Text = InterfaceStrings2.strFrInterfaceSpaceFindinCommandLine
        End If

        Me.MinimumSize = New Size(275, 125)
#End Region

#Region "myTextbox1"
        With myTextbox1
            .Builder.SetControl(New Point(16, 29), New Size(243, 20), AnchorLayouts.AnchorTopLeft)
        End With
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEnterSearchQuery)
        End With
#End Region

#Region "myButton1"
        With myButton1
            .ControlBuilder.SetControl(New Point(104, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFind)
        End With
#End Region

#Region "myButton2"
        With myButton2
            .ControlBuilder.SetControl(New Point(184, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
        End With
#End Region

#Region "Addtoing to collections"
        ' The text box gets the lowest tab index, so focus moves from the query to Find and then
        ' to Cancel.
        Me.myTextbox1.TabIndex = 1
        Me.myButton1.TabIndex = 2
        Me.myButton2.TabIndex = 3
        Me.myButton3.TabIndex = 4

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myLabel1)
#End Region

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Uses the same geometry and tab order as FillFindInPath (a 275x125 client area, a 243-wide
    ''' text box, Find and Cancel at y 81) but always shows the find-entry caption.
    ''' </summary>
    Public Sub FillFindEntry()

#Region "Form Properties"
        Me.ClientSize = New Size(275, 125)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceFindEntry
#End Region

#Region "myTextbox1"
        With myTextbox1
            .Builder.SetControl(New Point(16, 29), New Size(243, 20), AnchorLayouts.AnchorTopLeft)
        End With
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(13, 13), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFindthefollowingentryDP)
        End With
#End Region

#Region "myButton1"
        With myButton1
            .ControlBuilder.SetControl(New Point(104, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFind)
        End With
#End Region

#Region "myButton2"
        With myButton2
            .ControlBuilder.SetControl(New Point(184, 81), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCancel)
        End With
#End Region

#Region "Addtoing to collections"
        Me.myTextbox1.TabIndex = 1
        Me.myButton1.TabIndex = 2
        Me.myButton2.TabIndex = 3
        Me.myButton3.TabIndex = 4

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myTextbox1)
        Me.Controls.Add(Me.myLabel1)
#End Region

        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Builds the delete-service confirmation: a wrapped question label above Yes and No buttons.
    ''' </summary>
    Public Sub FillDeleteService()

#Region "Form Properties"
        Me.ClientSize = New Size(275, 115)
        Me.Text = InterfaceStrings2.strFrInterfaceSpaceDeleteService
#End Region

#Region "myButton1"
        With myButton1
            .ControlBuilder.SetControl(New Point(104, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceYes)
        End With
#End Region

#Region "myButton2"
        With myButton2
            .ControlBuilder.SetControl(New Point(184, 70), New Size(75, 23), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNo)
        End With
#End Region

#Region "myLabel1"
        With myLabel1
            .ControlBuilder.SetControl(New Point(13, 13), New Size(260, 50), AnchorLayouts.AnchorTopLeft)
        End With
#End Region

        ' With AutoSize off, the question wraps inside the 260x50 box set above, which ends at y
        ' 63, clear of the buttons at y 70.
        Me.myLabel1.AutoSize = False

        Me.myLabel1.Text = InterfaceStrings2.strFrInterfaceAreyousureyouwanttodeletethisservice

#Region "Addtoing to collections"
        Me.myButton1.TabIndex = 1
        Me.myButton2.TabIndex = 2

        Me.Controls.Add(Me.myButton1)
        Me.Controls.Add(Me.myButton2)
        Me.Controls.Add(Me.myLabel1)
#End Region

        Me.PerformLayout()

    End Sub

#End Region


End Class
End Namespace

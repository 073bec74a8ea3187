' Builds the layouts and progress callbacks for one window that hosts several directory and
' file-system tools. Background work reports through the Delegate methods. Each one flushes
' buffered output with WriteOutput, moves myProgressBar1, passes the reported item to the matching
' tool object (FormBulk, FormObsoleteDirectories, FormGetFileSystemAcls,
' FormGetActiveDirectoryAcls, FormHomeDirectory or the access-token lists), and runs that tool's
' closing step once the run is complete. Every callback catches its own exceptions and hands them
' to ErrControl, so one bad report does not stop later ones. The Fill methods lay out the window
' for one tool: they size the form, place the shared control fields with SetControl, nest them in
' containers, add them to Me.Controls and then call PerformLayout.
Imports System.DirectoryServices
Imports System.DirectoryServices.ActiveDirectory
Imports System.Globalization
Imports System.IO
Imports System.Security.Principal
Imports System.Threading
Imports Localization

Namespace AducPlus
Partial Public Class FormSecond
    Inherits Form

#Region "Subforms"

#End Region

#Region "My Controls"

    '' menu

    '' listview

    '' button

    '' textbox

    '' checkbox

    '' label

    '' datagridview

    '' progressbar

    '' groupbox

    '' statusstrip

    '' splitcontainer

    '' statuslabel

    '' datetimepicker

    '' toolstrip

#End Region

#Region "Delegate"

    '' informs on bulk actions
    Public Sub DelegateBulk(sIntPercentComplete As Integer, slItem As myListViewItem)

        ' Completion here depends on a callback count, not on the percentage. Each call counts as
        ' one finished row, whatever percent it reports.
        Try
            Dim tmpFormGetActionBulk As New WriteOutput
            tmpFormGetActionBulk.WriteArrayToBox(Me.FormBulk.myInfo.IsTestRun, Me.FormBulk.myInfo.OutPutBox)

            Dim tmpFinish As New Finish
            tmpFinish.DoImmediateAdjust()

            myProgressBar1.Value = sIntPercentComplete
            ' DoEndRun fires only when the count exactly equals intRowCount. With 5 rows, the
            ' fifth callback ends the run. Any callbacks after that pass the target and do not
            ' fire it again.
            Me.FormBulk.intCounted += 1
            If Me.FormBulk.intCounted = Me.FormBulk.intRowCount Then Me.FormBulk.DoEndRun()

            ' A null item still counts toward completion above. It only skips the row removal.
            If slItem Is Nothing Then Return
            If Not Me.FormBulk.IsRemoveRow Then Return

            ' Rows are matched on the name column against the item text, both lower-cased with the
            ' current culture. RootRow is never removed, and only the first match is removed.
            For Each tmpItem As myDataGridViewRow In myDataGridView1.Rows
                If tmpItem Is Me.FormBulk.RootRow Then Continue For
                If tmpItem.GetValue(LocalizedStrings.strFrAdName).ToString.ToLower(CultureInfo.CurrentCulture) = slItem.Text.ToLower(CultureInfo.CurrentCulture) Then
                    myDataGridView1.Rows.Remove(tmpItem)
                    ' Leaving the loop straight after Remove means it never keeps iterating over a
                    ' collection it has just changed.
                    Exit For
                End If
            Next tmpItem
            Return
        Catch Ex As Exception
            Dim tmpErrControl As New ErrControl(Ex)
            tmpErrControl.FormErCon()
        Finally
            ' Finally also runs after each early Return, so the status label is refreshed on every
            ' callback. It is given one less than the grid's row count.
            Helpers.GridHelpers.ToolStrip(myDataGridView1.Rows.Count - 1, myToolStripStatusLabel1)
        End Try

    End Sub

    '' informs obsolete directories
    Public Sub DelegateObsoleteDirectories(sIntPercentComplete As Integer, slItem As myListViewItem)

        Try
            Dim tmpFormGetObsoleteDirectories As New WriteOutput
            ' Pending output is flushed before the progress and list updates, so messages appear
            ' in the order the worker produced them.
            tmpFormGetObsoleteDirectories.WriteArrayToBox()

            myProgressBar1.Value = sIntPercentComplete

            '' populates listview
            Me.FormObsoleteDirectories.HandleNotify(slItem)
            ' The item goes to HandleNotify on every callback, including the last one. The
            ' end-of-run calculation runs only when the percent is exactly 100; a report of 99 or
            ' 101 never triggers it.
            If sIntPercentComplete <> 100 Then Return

            '' does calculation at end of thread
            Me.FormObsoleteDirectories.AfterThread()
        Catch Ex As Exception
            Dim tmpErrControl As New ErrControl(Ex)
            tmpErrControl.FormErCon()
        Finally
            ' Unlike the file-system and directory callbacks, this one refreshes the status count
            ' from myListView1 after every report, even a failed one.
            Helpers.GridHelpers.ToolStrip(myListView1, myToolStripStatusLabel1)
        End Try

    End Sub

    '' informs on file investigation
    Public Sub DelegateAclFileSystem(sIntPercentComplete As Integer, sIntDirCount As Integer, sTreeNode As myTreeNode)

        Try
            ' The label shows the running directory count on every report. The same count is later
            ' passed to AfterThread as the final total.
            myLabel1.Text = InterfaceStrings2.strFrInterfaceInvestigatingdirectories(sIntDirCount.ToString())

            Dim tmpFormGetAclFileSystem As New WriteOutput
            tmpFormGetAclFileSystem.WriteArrayToBox()

            ' The bar is made visible here on every report, because this callback may be the first
            ' thing to show progress.
            myProgressBar1.Visible = True
            myProgressBar1.Value = sIntPercentComplete

            Me.FormGetFileSystemAcls.HandleNotify(sTreeNode)
            ' Completion needs both conditions: percent 100 and no node. A 100-percent report that
            ' still carries a node is handled only as a node. The final report with a null node
            ' triggers AfterThread.
            If sIntPercentComplete <> 100 Then Return
            If sTreeNode IsNot Nothing Then Return

            '' does calculation at end of thread
            Me.FormGetFileSystemAcls.AfterThread(sIntDirCount)
        Catch Ex As Exception
            Dim tmpErrControl As New ErrControl(Ex)
            tmpErrControl.FormErCon()
        End Try

    End Sub

    '' informs on active directory investigation
    Public Sub DelegateAclActiveDirectory(sIntPercentComplete As Integer, sIntDirCount As Integer, sTreeNode As myTreeNode)

        Try
            myLabel1.Text = InterfaceStrings2.strFrInterfaceInvestigatingObjects(sIntDirCount.ToString())
            ' A node whose Sec is Nothing gets the localized insufficient-rights notice, with the
            ' node text, written to the output box. The node is still passed to HandleNotify
            ' below.
            If Not sTreeNode Is Nothing Then
                If sTreeNode.Sec Is Nothing Then
                    Dim tmpFormGetAclActiveDirectory As New WriteOutput
                    tmpFormGetAclActiveDirectory.WriteToOutputBox(InterfaceStrings.strFrInterfaceYoudonothavesufficientrightstoviewthesecurityon(sTreeNode.Text))
                End If
            End If
            Dim tmpFormGetAclActiveDirectory2 As New WriteOutput
            tmpFormGetAclActiveDirectory2.WriteArrayToBox()

            myProgressBar1.Visible = True
            myProgressBar1.Value = sIntPercentComplete

            Me.FormGetActiveDirectoryAcls.HandleNotify(sTreeNode)
            ' The end rule matches the file-system callback: AfterThread runs only on a report
            ' with percent 100 and a null node.
            If sIntPercentComplete <> 100 Then Return
            If sTreeNode IsNot Nothing Then Return

            '' does calculation at end of thread
            Me.FormGetActiveDirectoryAcls.AfterThread(sIntDirCount)
        Catch Ex As Exception
            Dim tmpErrControl As New ErrControl(Ex)
            tmpErrControl.FormErCon()
        End Try

    End Sub

    '' informs on the homedirectories
    Public Sub DelegateHomePaths(sIntPercentComplete As Integer, sAddHomePath As AddHomePath)

        Try
            Dim tmpFormGetHomePath As New WriteOutput
            tmpFormGetHomePath.WriteArrayToBox()

            myProgressBar1.Value = sIntPercentComplete
            ' Where a path goes depends on the form type: home-directory data or profile-path
            ' data. If the form is neither type, the path is dropped, but progress still advances.
            If Not sAddHomePath Is Nothing Then
                If Me.FormType.TypeIsFolderAndHomeDirectory Then
                    Me.AskingForm.HomeDirData.ArrPaths.Add(sAddHomePath)
                ElseIf Me.FormType.TypeIsFolderAndProfilePath Then
                    Me.AskingForm.ProfileDirData.ArrPaths.Add(sAddHomePath)
                End If
            End If
            ' At 100 percent the gathered paths are loaded and the UI is reset. The button text
            ' goes back to Generate, and the bar is hidden and zeroed so the next run starts
            ' clean.
            If sIntPercentComplete <> 100 Then Return
            Me.FormHomeDirectory.LoadPaths()
            myButton4.Text = InterfaceStrings2.strFrInterfaceGenerate
            myProgressBar1.Visible = False
            myProgressBar1.Value = 0
            Dim tmpFinish As New Finish
            tmpFinish.DoFinish()
        Catch Ex As Exception
            Dim tmpErrControl As New ErrControl(Ex)
            tmpErrControl.FormErCon()
        End Try

    End Sub

    '' informs on access tokens
    Public Sub DelegateAccessToken(slItem As myListViewItem)

        Try
            Dim tmpFormGetAccessToken As New WriteOutput
            tmpFormGetAccessToken.WriteArrayToBox()
            ' A null item is the end-of-run signal. It restores the Run caption and hides and
            ' resets the bar, and it does not touch the lists or the status count.
            If slItem Is Nothing Then
                myButton1.Text = InterfaceStrings2.strFrInterfaceRun

                myProgressBar1.Visible = False
                myProgressBar1.Value = 0
            Else
                ' A local item is listed only if its SID is not already in the SID-history list or
                ' the domain list. An item with none of the three flags is ignored, but the counts
                ' are still refreshed.
                If slItem.IsFromLocal Then
                    If Not myListView2.ContainsItem(slItem, LocalizedStrings.strFrObjectSID) Then
                        If Not myListView3.ContainsItem(slItem, LocalizedStrings.strFrObjectSID) Then
                            myListView1.Items.Add(slItem)
                        End If
                    End If
                ElseIf slItem.IsFromSidHistory Then
                    myListView2.Items.Add(slItem)
                ElseIf slItem.IsFromDomain Then
                    myListView3.Items.Add(slItem)
                End If
                ' Progress is estimated against 1024 listed items, since the real total is not
                ' known. For example, 300 items gives 300 / 1024 * 100 = 29.3, which rounds to 29.
                ' At 1100 items it reaches 107, which is capped to 100 below. Math.Round with no
                ' mode rounds halves to the even number.
                Dim tmpProgress As Integer = CType(Math.Round((myListView1.Items.Count + myListView2.Items.Count + myListView3.Items.Count) / 1024 * 100, 0), Integer)
                If tmpProgress > 100 Then tmpProgress = 100
                myProgressBar1.Value = tmpProgress
                ' The status label shows the combined count of all three lists, not just the list
                ' that changed.
                Helpers.GridHelpers.ToolStrip(myListView1.Items.Count + myListView2.Items.Count + myListView3.Items.Count, myToolStripStatusLabel1)
            End If
        Catch Ex As Exception
            Dim tmpErrControl As New ErrControl(Ex)
            tmpErrControl.FormErCon()
        End Try

    End Sub

#End Region

#Region "General"

    '' fills aduc
    Public Sub FillToolAduc()

        '' ------------------------ def
        Me.ClientSize = New Size(909, 829)
        ' The output box takes 48 to 156 vertically, and the split container starts at 158. A
        ' resize only stretches the output box sideways, while the split container takes all the
        ' extra height.
        Me.Text = Helpers.ToolsGeneralHelper.Title

        '' ------------------------ positions
        Form1.cOutputBox.FScs.SetControl(New Point(0, 48), New Size(909, 108), AnchorLayouts.AnchorTopLeftRight)
        mySplitContainer1.Builder.SetControl(New Point(0, 158), New Size(909, 649), AnchorLayouts.AnchorAllSides)
        ' The label is a fixed-height bold header strip across the top of Panel2, with a gray
        ' background and white text.
        myLabel1.ControlBuilder.SetControl(New Point(1, 1), New Size(601, 24), AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)
        myLabel1.AutoSize = False
        myLabel1.BorderStyle = BorderStyle.Fixed3D
        myLabel1.BackColor = Color.Gray
        myLabel1.ForeColor = Color.White
        myLabel1.TextAlign = ContentAlignment.MiddleLeft
        myProgressBar1.Visible = False

        '' ------------------------ add
        ''splitcontainer
        mySplitContainer1.Panel1.Controls.Add(myTreeView1)
        ' The header label and the list view share Panel2, with the tree view alone in Panel1.
        mySplitContainer1.Panel2.Controls.Add(myLabel1)
        mySplitContainer1.Panel2.Controls.Add(myListView1)

        '' ------------------------ features
        Form1.cOutputBox.BackColor = Color.FromArgb(224, 224, 224)
        mySplitContainer1.SplitterWidth = 2

        '' ------------------------ statusbar
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        '' ------------------------ unsorted
        If Not PublicNode Is Nothing Then
            ' PublicNode is optional. When it is set, its text becomes the header caption.
            myLabel1.Text = PublicNode.Text
        End If

        '' ------------------------ controls
        Me.Controls.Add(myToolStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(Form1.cOutputBox)
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(mySplitContainer1)

        '' ------------------------ other
        Me.PerformLayout()

    End Sub

    '' fills aclforms
    Public Sub FillToolGetAcls()

        '' ------------------------ def
        Me.ClientSize = New Size(460, 322)
        Me.Text = Helpers.ToolsGeneralHelper.Title
        ' Minimum and maximum sizes allow resizing only from 460x328 up to 520x372, which keeps
        ' the fixed-position buttons in range.
        Me.MinimumSize = New Size(460, 328)
        Me.MaximumSize = New Size(520, 372)

        '' ------------------------ positions
        Form1.cOutputBox.FScs.SetControl(New Point(0, 48), New Size(465, 116), AnchorLayouts.AnchorTopLeftRight)
        ' The group box holds the prompt label, the computer-name text box and the Find button.
        ' Their coordinates are relative to the group, not the form.
        myGroupBox1.FScs.SetControl(New Point(0, 168), New Size(465, 80), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceEnter, FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New Point(13, 20), New Size(75, 20), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceEnterComputerNameDP)
        myTextbox1.Builder.SetControl(New Point(16, 36), New Size(343, 20), AnchorLayouts.AnchorTopLeftRight)
        myButton3.ControlBuilder.SetControl(New Point(364, 35), New Size(75, 22), AnchorLayouts.AnchorTopRight, InterfaceStrings2.strFrInterfaceFind)
        myButton1.ControlBuilder.SetControl(New Point(285, 274), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceConnect)
        myButton2.ControlBuilder.SetControl(New Point(365, 274), New Size(75, 23), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)

        '' ------------------------ features
        Form1.cOutputBox.BackColor = Color.FromArgb(224, 224, 224)
        ' Tab order is text box first, then Connect, Cancel and Find, even though Find sits beside
        ' the text box.
        myTextbox1.TabIndex = 1
        myButton1.TabIndex = 2
        myButton2.TabIndex = 3
        myButton3.TabIndex = 4

        '' ------------------------ controls
        Me.Controls.Add(myToolStrip1)
        myGroupBox1.Controls.Add(myTextbox1)
        myGroupBox1.Controls.Add(myLabel1)
        myGroupBox1.Controls.Add(myButton3)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(Form1.cOutputBox)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        '' ------------------------ other
        Me.PerformLayout()

    End Sub

    '' fills treeview
    Public Sub FillToolTreeview()

        '' ------------------------ def
        Me.ClientSize = New Size(600, 568)
        Me.MinimumSize = New Size(600, 568)
        Me.Text = Helpers.ToolsGeneralHelper.Title

        '' ------------------------ positions
        Form1.cOutputBox.FScs.SetControl(New Point(0, 48), New Size(600, 82), AnchorLayouts.AnchorTopLeftRight)
        myLabel2.ControlBuilder.SetControl(New Point(10, 144), New Size(400, 28), InterfaceStrings2.strFrInterfaceRightclickContainerP)
        ' The layout matches the directory browser: output box at the top, a hint label under it,
        ' then a split container with the tree view on the left and the header label and list on
        ' the right.
        myLabel1.ControlBuilder.SetControl(New Point(0, 1), New Size(396, 24), AnchorLayouts.AnchorTopLeftRight, FontStyle.Bold)
        mySplitContainer1.Builder.SetControl(New Point(1, 176), New Size(599, 370), AnchorLayouts.AnchorAllSides)
        myLabel1.AutoSize = False
        myLabel1.BorderStyle = BorderStyle.Fixed3D
        myLabel1.BackColor = Color.Gray
        myLabel1.ForeColor = Color.White
        myLabel1.TextAlign = ContentAlignment.MiddleLeft

        '' ------------------------ add
        Me.mySplitContainer1.Panel2.Controls.Add(myLabel1)
        mySplitContainer1.Panel1.Controls.Add(myTreeView1)
        mySplitContainer1.Panel2.Controls.Add(myListView1)

        '' ------------------------ features
        Form1.cOutputBox.BackColor = Color.FromArgb(224, 224, 224)
        mySplitContainer1.SplitterWidth = 2

        '' ------------------------ statusbar
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        '' ------------------------ controls
        Me.Controls.Add(myToolStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(Form1.cOutputBox)
        Me.Controls.Add(myLabel2)
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(mySplitContainer1)

        '' ------------------------ unsorted
        Me.ClientSize = New Size(740, 642)

        '' ------------------------ other
        Me.PerformLayout()

    End Sub

    ''' <summary>
    ''' Lays out the obsolete-directories tool: an options group, a group of filter conditions, the
    ''' result list, a progress bar, and a summary group with caption and value labels plus Run and
    ''' Cancel.
    ''' </summary>
    Public Sub FillObsoleteDirectories()

        '' def
        myCheckBox3 = New myCheckBox
        ' Checkboxes 3 to 8 are created as new objects each time this runs. Checkboxes 1 and 2
        ' keep their existing instances.
        myCheckBox4 = New myCheckBox
        myCheckBox5 = New myCheckBox
        myCheckBox6 = New myCheckBox
        myCheckBox7 = New myCheckBox
        myCheckBox8 = New myCheckBox

        '' def
        Me.ClientSize = New Size(725, 700)
        Dim strTopIsOnStatusBar As String = String.Empty
        Me.MinimumSize = New Size(733, 700)

        '' ------------------------ positions
        myGroupBox1.FScs.SetControl(New Point(0, 26), New Size(725, 50), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceOptions, FontStyle.Bold)
        myCheckBox1.ControlBuilder.SetControl(New Point(42, 20), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceShowObsolete)
        ' Checkbox 8 sits in the options group beside checkbox 1, in the right-hand column at x
        ' 432.
        myCheckBox8.ControlBuilder.SetControl(New Point(432, 20), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceDoNotCalculate)
        myGroupBox2.FScs.SetControl(New Point(0, 82), New Size(725, 113), AnchorLayouts.AnchorTopLeftRight, InterfaceStrings2.strFrInterfaceOnlyListDP, FontStyle.Bold)
        myCheckBox2.ControlBuilder.SetControl(New Point(42, 20), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNotExistInAnyDomain)
        myCheckBox3.ControlBuilder.SetControl(New Point(42, 40), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceNotExistAsUsername)
        myCheckBox4.ControlBuilder.SetControl(New Point(42, 60), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceUsernameIsNotOwner)
        myCheckBox5.ControlBuilder.SetControl(New Point(42, 80), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceUsernameIsNotEnabled)
        ' The second filter column starts at x 432. The date picker below it, at y 70, goes with
        ' the not-written-since condition.
        myCheckBox6.ControlBuilder.SetControl(New Point(432, 20), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceUsernameIsNotActive)
        myCheckBox7.ControlBuilder.SetControl(New Point(432, 40), New Size(100, 24), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceFolderNotWrittenToSinceDP)
        myDateTimePicker1.FScs.SetControl(New Point(432, 70), New Size(200, 21), AnchorStyles.Left)
        ' The list runs from 202 to 572, the progress bar takes 573 to 583, and the summary group
        ' starts at 588. Together they fill the vertical gaps with no overlap.
        myListView1.ControlBuilder.SetControl(New Point(0, 202), New Size(725, 370), AnchorLayouts.AnchorAllSides)
        myProgressBar1.Builder.SetControl(New Point(0, 573), New Size(725, 10), AnchorLayouts.AnchorBottomLeftRight)
        myButton1.ControlBuilder.SetControl(New Point(520, 630), New Size(75, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceRun)
        myButton2.ControlBuilder.SetControl(New Point(602, 630), New Size(75, 22), AnchorLayouts.AnchorBottomRight, InterfaceStrings2.strFrInterfaceCancel)
        myGroupBox3.FScs.SetControl(New Point(0, 588), New Size(425, 80), AnchorLayouts.AnchorBottomLeftRight, InterfaceStrings2.strFrInterfaceGain, FontStyle.Bold)
        myLabel1.ControlBuilder.SetControl(New Point(30, 16), New Size(70, 28), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceCanbeDeletedDP)
        myLabel2.ControlBuilder.SetControl(New Point(30, 36), New Size(70, 28), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfaceTotalCheckedDP)
        myLabel3.ControlBuilder.SetControl(New Point(30, 56), New Size(70, 28), AnchorLayouts.AnchorTopLeft, InterfaceStrings2.strFrInterfacePercentageDP)
        ' Labels 4 to 6 are placed without text at x 170, each in line with caption labels 1 to 3
        ' at x 30.
        myLabel4.ControlBuilder.SetControl(New Point(170, 16), New Size(70, 28), AnchorLayouts.AnchorTopLeft)
        myLabel5.ControlBuilder.SetControl(New Point(170, 36), New Size(70, 28), AnchorLayouts.AnchorTopLeft)
        myLabel6.ControlBuilder.SetControl(New Point(170, 56), New Size(70, 28), AnchorLayouts.AnchorTopLeft)

        '' ------------------------ add
        myGroupBox1.Controls.Add(myCheckBox1)
        myGroupBox1.Controls.Add(myCheckBox8)
        myGroupBox2.Controls.Add(myCheckBox2)
        myGroupBox2.Controls.Add(myCheckBox3)
        myGroupBox2.Controls.Add(myCheckBox4)
        myGroupBox2.Controls.Add(myCheckBox5)
        myGroupBox2.Controls.Add(myCheckBox6)
        myGroupBox2.Controls.Add(myCheckBox7)
        myGroupBox2.Controls.Add(myDateTimePicker1)
        myGroupBox3.Controls.Add(myLabel1)
        myGroupBox3.Controls.Add(myLabel2)
        myGroupBox3.Controls.Add(myLabel3)
        myGroupBox3.Controls.Add(myLabel4)
        myGroupBox3.Controls.Add(myLabel5)
        myGroupBox3.Controls.Add(myLabel6)

        '' ------------------------ statusbar
        myStatusStrip1.Items.AddRange(New ToolStripItem() {myToolStripStatusLabel1})

        '' ------------------------ features
        myButton1.TabIndex = 1
        myButton2.TabIndex = 2
        ' Each checkbox gets its Name from LabelStrings. Any lookup of these boxes by name depends
        ' on those strings.
        myCheckBox1.Name = LabelStrings.LabelText011
        myCheckBox2.Name = LabelStrings.LabelText012
        myCheckBox3.Name = LabelStrings.LabelText013
        myCheckBox4.Name = LabelStrings.LabelText014
        myCheckBox5.Name = LabelStrings.LabelText015
        myCheckBox6.Name = LabelStrings.LabelText016
        myCheckBox7.Name = LabelStrings.LabelText017
        myCheckBox8.Name = LabelStrings.LabelText018

        '' ------------------------ controls
        Me.Controls.Add(myStatusStrip1)
        Me.Controls.Add(myMenStrip)
        Me.Controls.Add(myGroupBox1)
        Me.Controls.Add(myGroupBox2)
        Me.Controls.Add(myGroupBox3)
        Me.Controls.Add(myListView1)
        Me.Controls.Add(myProgressBar1)
        Me.Controls.Add(myButton1)
        Me.Controls.Add(myButton2)

        '' ------------------------ unsorted
        Me.Width = 850

        '' ------------------------ other
        Me.PerformLayout()

    End Sub

#End Region

End Class
End Namespace

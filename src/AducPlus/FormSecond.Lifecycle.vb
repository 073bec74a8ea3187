' Runs the lifecycle of the FormSecond form: it exposes lazily created lists, lays out two
' property grids, sets up buttons when the form is shown, keeps a remote-desktop view in
' proportion while resizing, and tears everything down on close. Almost every step is gated by a
' flag on FormType, so one form class serves many roles and only the matching branches run.
' Closing happens in two phases: FormClosing stops running filter scans, the timer and the remote
' desktop, then FormClosed releases references in global caches and restores the asking form. Tool
' forms instead shut the whole application down and skip the rest of the cleanup.
Option Explicit On
Option Strict On
Option Infer Off

Namespace AducPlus
Partial Public Class FormSecond
    Inherits System.Windows.Forms.Form

#Region "dosyldlar"

#Region "running"
    ''' <summary>
    ''' The getter creates an empty list on first read, so callers never receive Nothing. Assigning
    ''' Nothing through the setter only lasts until the next read, which puts a fresh empty list
    ''' back. The other list properties below follow the same rule.
    ''' </summary>
    Public Property ArrItems() As ArrayList
        Get
            If FirstList Is Nothing Then FirstList = New ArrayList
            Return FirstList
        End Get
        Set(ByVal value As ArrayList)
            FirstList = value
        End Set
    End Property
    ''' <summary>
    ''' Plain accessor over myIsHasRun, with no side effects or checks.
    ''' </summary>
    Public Property IsHasRun() As Boolean
        Get
            Return myIsHasRun
        End Get
        Set(ByVal value As Boolean)
            myIsHasRun = value
        End Set
    End Property
    Public Property IsCanRun() As Boolean
        Get
            Return myIsCanRun
        End Get
        Set(ByVal value As Boolean)
            myIsCanRun = value
        End Set
    End Property
#End Region


    ''' <summary>
    ''' Lazily backed by SecondList, so it is empty rather than Nothing if read before any
    ''' assignment.
    ''' </summary>
    Public Property InheritedarrLitems() As ArrayList
        Get
            If SecondList Is Nothing Then SecondList = New ArrayList
            Return SecondList
        End Get
        Set(ByVal value As ArrayList)
            SecondList = value
        End Set
    End Property

    Public Property ArrFSAllThreads() As ArrayList
        Get
            If ThirdList Is Nothing Then ThirdList = New ArrayList
            Return ThirdList
        End Get
        Set(ByVal value As ArrayList)
            ThirdList = value
        End Set
    End Property

    Public Property ArrEventMessage() As ArrayList
        Get
            If FourthList Is Nothing Then FourthList = New ArrayList
            Return FourthList
        End Get
        Set(ByVal value As ArrayList)
            FourthList = value
        End Set
    End Property


    Public Property ArrEvents() As ArrayList
        Get
            If FifthList Is Nothing Then FifthList = New ArrayList
            Return FifthList
        End Get
        Set(ByVal value As ArrayList)
            FifthList = value
        End Set
    End Property


#Region "props"
    ''' <summary>
    ''' Computes the ratio once and reuses it, recomputing only while the cached value is still 0;
    ''' before an image exists it stays 0. Example: image height 535 and control width 784 give (535
    ''' + 65) / (784 + 16) = 600 / 800 = 0.75. Note that it pairs the image's height with the
    ''' control's width.
    ''' </summary>
    Public ReadOnly Property Compare() As Double
        Get
            If CachedDelay = 0 AndAlso myDrawDesktop1.Image IsNot Nothing Then
                CachedDelay = (myDrawDesktop1.Image.Height + 65) / (myDrawDesktop1.Width + 16)
            End If
            Return CachedDelay
        End Get
    End Property

#End Region

#Region "Form zone"

    ''' <summary>
    ''' The top grid is anchored on all sides, so it takes up any extra space, while the lower label
    ''' and grid are anchored to the bottom and move with the form's lower edge. Only the second
    ''' grid is read-only. Column reordering is turned off for both grids.
    ''' </summary>
    Private Sub InitializeLayout()
        myLabel11.ControlBuilder.SetControl(New Point(9, 33), New Size(75, 22), AppGlobals.AnchorLayouts.AnchorTopLeft,
                                            AppGlobals.InterfaceStrings2.strFrInterfaceConfigurableproperties, Drawing.FontStyle.Bold)

        myDataGridView1.ControlBuilder.SetControl(New Point(4, 52), New Size(413, 265), AppGlobals.AnchorLayouts.AnchorAllSides)

        myLabel12.ControlBuilder.SetControl(New Point(9, 349), New Size(75, 22), AppGlobals.AnchorLayouts.AnchorBottomLeft,
                                            AppGlobals.InterfaceStrings2.strFrInterfaceReadOnlyproperties, Drawing.FontStyle.Bold)

        myDataGridView2.ControlBuilder.SetControl(New Point(4, 368), New Size(413, 240), AppGlobals.AnchorLayouts.AnchorBottomLeftRight)

        myDataGridView1.Name = AppGlobals.LabelStrings.LabelText050
        myDataGridView2.Name = AppGlobals.LabelStrings.LabelText051
        myDataGridView2.ReadOnly = True

        myDataGridView1.AllowUserToOrderColumns = False
        myDataGridView2.AllowUserToOrderColumns = False


    End Sub

#End Region

#End Region

#Region "ust uca dispose islemi"
    ''' <summary>
    ''' Standard dispose pattern: designer components are released only when disposing explicitly,
    ''' and the base Dispose runs in Finally, so it happens even if releasing the components throws.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal sDisposing As Boolean)
        Try
            If sDisposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(sDisposing)
        End Try
    End Sub
#End Region

#Region "show all"

    ''' <summary>
    ''' Hooked to Shown rather than Load, so this runs after the form is first displayed.
    ''' CurSet(False) sits in Finally and therefore runs whether or not the setup fails. Errors are
    ''' shown through ErrControl and are not rethrown.
    ''' </summary>
    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Try
            HideFsButtons()
            ApplyEnableState()
        Catch ex As Exception
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
        Finally
            CurSet(False)
        End Try
    End Sub

#Region "FwzErZero"

    ''' <summary>
    ''' Only file-system security forms get this. It passes the OK and Cancel captions together with
    ''' the myButton type to BuildVisible, which hides the matching buttons on this form.
    ''' </summary>
    Private Sub HideFsButtons()

        If FormType.IsFsSecurity = False Then Exit Sub

        Dim strArr(1) As String
        strArr(0) = AppGlobals.InterfaceStrings2.strFrInterfaceOk
        strArr(1) = AppGlobals.InterfaceStrings2.strFrInterfaceCancel

        Dim visibility As New BuildVisible(strArr)
        visibility.MakeInvisible(Me, GetType(myButton))
    End Sub

    ''' <summary>
    ''' Controls are disabled only when the app is not enabled, the form type does not keep its
    ''' buttons, and CanSkipAdCheck is False. On that path IsEnableApp is False, so the two Update
    ''' calls set their buttons to disabled as well.
    ''' </summary>
    Private Sub ApplyEnableState()

        If AppGlobals.Helpers.AppHelper.IsEnableApp Then Exit Sub

        If FormType.IsKeepButtons = True Then Exit Sub

        If CanSkipAdCheck() = True Then Exit Sub

        AppGlobals.Helpers.ToolsGeneralHelper.DisableControls(Me)

        UpdateAdButtons()
        UpdateCurUserButton()

    End Sub

    ''' <summary>
    ''' Falls through to the default False when there is no asking form. It returns True only when
    ''' the asking form is a profile form and this form is an AD membership form.
    ''' </summary>
    Private Function CanSkipAdCheck() As Boolean

        If AskingForm Is Nothing Then Exit Function

        If AskingForm.FormType.IsProfile Then
            If FormType.IsMembershipAD Then Return True
        End If

    End Function

    Private Sub UpdateAdButtons()
        ' Applies only to AD or file-system security-change forms. Every button listed is set to
        ' the same IsEnableApp value.
        If (FormType.IsAdSecurityChange = False) And (FormType.IsFsSecurityChange = False) Then Exit Sub

        myButton4.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton5.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton6.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton8.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton9.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton11.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton14.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton12.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton13.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
        myButton15.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
    End Sub
    Private Sub UpdateCurUserButton()
        If FormType.IsCurUser = False Then Exit Sub
        myButton1.Enabled = AppGlobals.Helpers.AppHelper.IsEnableApp
    End Sub
#End Region

#End Region

#Region "Pc Capturer rezice"

    ''' <summary>
    ''' ResizeEnd fires once when the user finishes a drag, so the aspect correction runs after the
    ''' user finishes resizing rather than on every intermediate step.
    ''' </summary>
    Private Sub OnRemoteDesktopResize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd

        CropRemoteDesktop()

    End Sub

    Private Sub CropRemoteDesktop()

        If FormType.TypeIsRemoteAndRemoteDesktop = False Then Exit Sub
        If FormRemoteDesktop Is Nothing Then Exit Sub
        If myDrawDesktop1.Image Is Nothing Then Exit Sub
        If myDrawDesktop1.IsCropToSize = False Then Exit Sub

        ' The proportions are corrected first so that CropToSize then works with the final form
        ' size.
        KeepAspectRatio()

        myDrawDesktop1.CropToSize()

    End Sub
    ''' <summary>
    ''' Only the first matching branch runs, and a grown height takes priority. Example with Compare
    ''' 0.75 and a cached size of 800 by 600: dragging the height to 660 sets the width to CInt(660
    ''' / 0.75) = 880. The new size is then cached, so the next drag is compared against it.
    ''' </summary>
    Private Sub KeepAspectRatio()

        If Me.Height > IntCachedHeight Then

            Me.Width = CInt(Me.Height * (1 / Compare))

        ElseIf Me.Width < IntCachedWidth Then

            Me.Height = CInt(Me.Width * Compare)

        ElseIf Me.Height < IntCachedHeight Then

            Me.Width = CInt(Me.Height * (1 / Compare))

        ElseIf Me.Width > IntCachedWidth Then

            Me.Height = CInt(Me.Width * Compare)

        End If

        IntCachedHeight = Me.Height
        IntCachedWidth = Me.Width

    End Sub

#End Region

#Region " Pc capturer zone "

    ''' <summary>
    ''' Resize fires repeatedly during a drag and also when the size changes from code, including
    ''' the changes KeepAspectRatio makes.
    ''' </summary>
    Private Sub OnRemoteDesktopRefresh(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize

        RefreshRemoteDesktop()

    End Sub

    Private Sub RefreshRemoteDesktop()

        ' FormType is tested for Nothing here before any of its flags are read.
        If FormType Is Nothing Then Exit Sub
        If FormType.TypeIsRemoteAndRemoteDesktop = False Then Exit Sub
        If FormRemoteDesktop Is Nothing Then Exit Sub
        If myDrawDesktop1.Image Is Nothing Then Exit Sub

        ' IsCropToSize decides which of the two calls does anything: CropIfNeeded acts when it is
        ' True, and ShowFullScreen acts when it is False.
        CropIfNeeded()
        ShowFullScreen()

    End Sub

    Private Sub CropIfNeeded()
        If myDrawDesktop1.IsCropToSize = False Then Exit Sub
        myDrawDesktop1.CropToSize()
    End Sub

    Private Sub ShowFullScreen()

        If myDrawDesktop1.IsCropToSize = True Then Exit Sub

        myDrawDesktop1.FullScreen()
        UpdatePanelHorizontal()
        UpdatePanelVertical()


    End Sub

    ''' <summary>
    ''' A scroll bar is shown only while the form is narrower than its MaximumSize. A MaximumSize
    ''' width of 0 makes the test False, so the bar stays hidden.
    ''' </summary>
    Private Sub UpdatePanelHorizontal()
        If (Me.Width < Me.MaximumSize.Width) Then
            myPanel1.ShowHorizontalScrollBar(True)
        Else
            myPanel1.ShowHorizontalScrollBar(False)
        End If
    End Sub
    Private Sub UpdatePanelVertical()
        If (Me.Height < Me.MaximumSize.Height) Then
            myPanel1.ShowVerticalScrollBar(True)
        Else
            myPanel1.ShowVerticalScrollBar(False)
        End If
    End Sub

#End Region

#Region "Form kapandi"

    ''' <summary>
    ''' Running scans are stopped before IsInterrupted is set and before the asker is consulted.
    ''' Each Abort call is guarded by its own form-type flags.
    ''' </summary>
    Private Overloads Sub OnFormClosing(ByVal sender As System.Object,
                    ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Try

            CloseRemoteDesktop()
            AbortObsoleteFilter()
            AbortDisabledFilter()
            AbortLastLogonFilter()
            AbortEmptyGroupsFilter()
            AbortAllFilter()
            AbortCrissCrossFilter()

            IsInterrupted = True

            Dim asker As New MessageAsker(AskingForm)
            ' NoSelect receives the closing event arguments along with this form and the asking
            ' form.
            asker.NoSelect(Me, e)

            If myTimer1 IsNot Nothing Then myTimer1.Dispose()

            ' The shared rollback flag is raised only when the form closing is the global
            ' SecondForm instance.
            If Me Is AppGlobals.UiControls.SecondForm Then AppGlobals.RollbackFlags.a = True

        Catch ex As Exception
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
        End Try

    End Sub


    Private Sub CloseRemoteDesktop()
        If FormType.TypeIsRemoteAndRemoteDesktop = False Then Exit Sub
        If FormRemoteDesktop Is Nothing Then Exit Sub
        FormRemoteDesktop.Control.Close()
    End Sub

    Private Sub AbortObsoleteFilter()
        If FormType.IsFilterOnObsolete = False Then Exit Sub
        FormFilterOnObsolete.Abort()
    End Sub

    Private Sub AbortDisabledFilter()

        ' Uses non-short-circuit And, so both flags are always read. The disabled filter is
        ' aborted if either of them is set.
        If (FormType.IsDisabled = False) And (FormType.IsScanDisabled = False) Then Exit Sub
        FormFilterDisabled.Abort()

    End Sub

    Private Sub AbortLastLogonFilter()
        If (FormType.IsLastLogon = False) And (FormType.IsScanLastLogon = False) Then Exit Sub
        FormFilterAdLastLogons.Abort()
    End Sub

    Private Sub AbortEmptyGroupsFilter()
        If FormType.IsEmpty = False Then Exit Sub
        FormFilterAdEmptyGroups.Abort()
    End Sub

    Private Sub AbortAllFilter()
        If (FormType.IsAll = False) And (FormType.IsScanAll = False) Then Exit Sub
        FormFilterAdAll.Abort()
    End Sub

    Private Sub AbortCrissCrossFilter()
        If FormType.IsCrissCross = False Then Exit Sub
        FormFilterAdCrissCross.Abort()
    End Sub
#End Region

#Region "Form kapanines larko"

    Private Overloads Sub OnFormClosed(ByVal sender As System.Object,
                    ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Try

            ' Tool forms finish, close the RDP helper and close the application, then skip every
            ' remaining step. Note that exceptions from any later step stop the steps that follow
            ' it.
            If ShouldExitTool() = True Then Exit Sub
            ReleaseLists()
            RestoreItemColors()
            CloseAdConnection()
            FinishRun()
            KillThreads()
            ResetDragDropFlag()
            ReenableAskingForm()
            EndBulkRun()
            ClearWmiCredentials()

        Catch ex As Exception
            Dim errCon As New ErrControl(ex)
            errCon.FormErCon()
        End Try

    End Sub

    Private Function ShouldExitTool() As Boolean
        ' Returns the default False for forms that are not tools.
        If FormType.IsTool = False Then Exit Function
        Dim toolFinish As New Finish()
        toolFinish.DoFinish()
        AppGlobals.Helpers.CloseRdpHelper.Close()
        AppGlobals.Helpers.ToolsGeneralHelper.CloseApp(Me)
        Return True
    End Function
#Region "Kapaniste arrayler den iptal"
    Private Sub ReleaseLists()

        ClearListViewRefs()
        RemoveOutputBoxRef()
        RemoveTreeViewRef()
        RemoveGridRefs()

    End Sub
    Private Sub ClearListViewRefs()
        ' ListView entries are replaced with Nothing instead of being removed, so the positions of
        ' the other entries in Cache5 stay the same. The other caches below use Remove, which
        ' shifts the later items. Both IndexOf and Remove act only on the first occurrence.
        If AppGlobals.ListCaches.Cache5.Contains(myListView1) = True Then AppGlobals.ListCaches.Cache5(AppGlobals.ListCaches.Cache5.IndexOf(myListView1)) = Nothing
        If AppGlobals.ListCaches.Cache5.Contains(myListView2) = True Then AppGlobals.ListCaches.Cache5(AppGlobals.ListCaches.Cache5.IndexOf(myListView2)) = Nothing
    End Sub
    Private Sub RemoveOutputBoxRef()
        If AppGlobals.ListCaches.Cache8.Contains(myOutputBox2) = True Then AppGlobals.ListCaches.Cache8.Remove(myOutputBox2)
    End Sub

    Private Sub RemoveTreeViewRef()
        If AppGlobals.ListCaches.Cache6.Contains(myTreeView1) = True Then AppGlobals.ListCaches.Cache6.Remove(myTreeView1)
    End Sub

    Private Sub RemoveGridRefs()
        If AppGlobals.ListCaches.Cache7.Contains(myDataGridView1) = True Then AppGlobals.ListCaches.Cache7.Remove(myDataGridView1)
        If AppGlobals.ListCaches.Cache7.Contains(myDataGridView2) = True Then AppGlobals.ListCaches.Cache7.Remove(myDataGridView2)
    End Sub
#End Region

    Private Sub RestoreItemColors()

        ' Reverts LightGray items in the asking form's list to White, and leaves items of any
        ' other colour untouched.
        If FormType.TypeIsEventViewerAndOpenEvent = False Then Exit Sub
        If AskingForm.myListView1 Is Nothing Then Exit Sub

        For Each litem As myListViewItem In AskingForm.myListView1.Items
            If litem.BackColor = Color.LightGray Then litem.BackColor = Color.White
        Next

    End Sub

    Private Sub CloseAdConnection()
        If FormType.IsAdSecurityChange = False Then Exit Sub
        FormAdSecurity.myActDirSec.DoCloseConn()

    End Sub

    ''' <summary>
    ''' Runs a separate Finish instance for forms flagged DoFinish. Tool forms never reach this
    ''' point, because they already finished in ShouldExitTool.
    ''' </summary>
    Private Sub FinishRun()
        If FormType.DoFinish = False Then Exit Sub
        Dim nFinish As New Finish
        nFinish.DoFinish()
    End Sub

    Private Sub KillThreads()

        If FormType.IsKillThreads = False Then Exit Sub
        FinishKillThreads(True)

    End Sub

    ''' <summary>
    ''' HasRunOnce is shared state on DragDropObjects, and it is reset only when an enter-and-add or
    ''' enter-and-drop form closes.
    ''' </summary>
    Private Sub ResetDragDropFlag()
        If (FormType.TypeIsEnterAndAddObjects = False) And (FormType.TypeIsEnterAndDropOnLitem = False) Then Exit Sub
        DragDropObjects.HasRunOnce = False
    End Sub

    ''' <summary>
    ''' IsKeepDisabled leaves the parent form locked. Otherwise the parent is enabled again and both
    ''' of its list views are reset through whiteItems.
    ''' </summary>
    Private Sub ReenableAskingForm()

        If IsKeepDisabled = True Then Exit Sub
        If AskingForm Is Nothing Then Exit Sub

        AskingForm.Enabled = True
        AppGlobals.Helpers.ToPageHelper.whiteItems(AskingForm.myListView1)
        AppGlobals.Helpers.ToPageHelper.whiteItems(AskingForm.myListView2)

    End Sub

    Private Sub EndBulkRun()

        If FormType.IsOutPutBox = False Then Exit Sub
        If FormBulk Is Nothing Then Exit Sub

        ' The stop caption makes EndRun stop the running job instead of starting one; afterwards the
        ' button gets its test-run caption back, so it no longer shows the running state.
        FormBulk.myInfo.Form.myButton7.Text = AppGlobals.InterfaceStrings2.strFrInterfaceStop
        FormBulk.EndRun()
        FormBulk.myInfo.Form.myButton7.Text = AppGlobals.InterfaceStrings2.strFrInterfaceTestRun

    End Sub

    ''' <summary>
    ''' Credentials survive when this form is itself the WMI-credentials entry form or when the
    ''' connection options ask to keep them. In every other case both values are set to Nothing.
    ''' </summary>
    Private Sub ClearWmiCredentials()

        If FormType.TypeIsEnterAndWmiCreds Then Exit Sub
        If ConnOptions.IsKeepWmiCreds Then Exit Sub

        ConnOptions.WmiAdmin = Nothing
        ConnOptions.WmiPassword = Nothing

    End Sub
#End Region

End Class
End Namespace

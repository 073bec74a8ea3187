Namespace AducPlus
Public Class ToolsGeneral
    Inherits System.Configuration.ApplicationSettingsBase

#Region " Tool Settings "
    ''' <summary>
    ''' Sets the information for the AducPlus Tool
    ''' </summary>
    Private Sub Tool1()
        AdProductName = xProductTool1
        AdShortName = xShortTool1
        ' Settings root and settings base are the same constants for every tool; only the settings
        ' key and tool key change from one tool to the next.
        AdSettingsRoot = xSettingsRoot
        AdSettingsKey = xSettingsKeyTool1
        AdSettingsBase = xSettingsBase
        AdToolKey = xToolKeyTool1
        ' Tool 1 takes its version from the running assembly and, unlike tools 2 to 7, sets no
        ' HelpStart, so HelpStart stays Nothing while tool 1 runs.
        AppVersion = My.Application.Info.Version.ToString
    End Sub

    ''' <summary>
    ''' Sets the information for the GetACLs Tool
    ''' </summary>
    Private Sub Tool2()
        AdProductName = xProductTool2
        AdShortName = xShortTool2
        AdSettingsRoot = xSettingsRoot
        AdSettingsKey = xSettingsKeyTool2
        AdSettingsBase = xSettingsBase
        AdToolKey = xToolKeyTool2
        ' Only tool 2 has its own version value; tools 3 to 7 all read
        ' ToolsStartInfo.ToolsVersion.
        AppVersion = ToolsStartInfo.Tool2Version
        ' Each of tools 2 to 7 points HelpStart at its own resource string, while HelpResource is
        ' the same for all of them.
        HelpStart = My.Resources.Resource1.xHelpStartGetAcls
    End Sub

    ''' <summary>
    ''' Sets the information for the AD_Bulk Tool
    ''' </summary>
    Private Sub Tool3()
        AdProductName = xProductTool3
        AdShortName = xShortTool3
        AdSettingsRoot = xSettingsRoot
        AdSettingsKey = xSettingsKeyTool3
        AdSettingsBase = xSettingsBase
        AdToolKey = xToolKeyTool3
        AppVersion = ToolsStartInfo.ToolsVersion
        HelpStart = My.Resources.Resource1.xHelpStartAdBulk
    End Sub

    ''' <summary>
    ''' Sets the information for the Find_Current_User
    ''' </summary>
    Private Sub Tool4()
        AdProductName = xProductTool4
        AdShortName = xShortTool4
        AdSettingsRoot = xSettingsRoot
        AdSettingsKey = xSettingsKeyTool4
        AdSettingsBase = xSettingsBase
        AdToolKey = xToolKeyTool4
        AppVersion = ToolsStartInfo.ToolsVersion
        HelpStart = My.Resources.Resource1.xHelpStartFindUser
    End Sub

    ''' <summary>
    ''' Sets the information for the Networkscanner
    ''' </summary>
    Private Sub Tool5()
        AdProductName = xProductTool5
        AdShortName = xShortTool5
        AdSettingsRoot = xSettingsRoot
        AdSettingsKey = xSettingsKeyTool5
        AdSettingsBase = xSettingsBase
        AdToolKey = xToolKeyTool5
        AppVersion = ToolsStartInfo.ToolsVersion
        HelpStart = My.Resources.Resource1.xHelpStartScanner
    End Sub

    ''' <summary>
    ''' Sets the information for the Helpdesk
    ''' </summary>
    Private Sub Tool6()
        AdProductName = xProductTool6
        AdShortName = xShortTool6
        AdSettingsRoot = xSettingsRoot
        AdSettingsKey = xSettingsKeyTool6
        AdSettingsBase = xSettingsBase
        AdToolKey = xToolKeyTool6
        AppVersion = ToolsStartInfo.ToolsVersion
        HelpStart = My.Resources.Resource1.xHelpStartHelpdesk
    End Sub

    ''' <summary>
    ''' Sets the information for the Print
    ''' </summary>
    Private Sub Tool7()
        AdProductName = xProductTool7
        AdShortName = xShortTool7
        AdSettingsRoot = xSettingsRoot
        AdSettingsKey = xSettingsKeyTool7
        AdSettingsBase = xSettingsBase
        AdToolKey = xToolKeyTool7
        AppVersion = ToolsStartInfo.ToolsVersion
        HelpStart = My.Resources.Resource1.xHelpStartPrint
    End Sub
#End Region

    Public Sub New()
        Try
            ' Must run before LoadToolSettings, which copies AdProductName set here. The ReadOnly
            ' tool key fields are already filled at this point because field initialisers run
            ' before the constructor body.
            ToolsGetSetting()
            LoadToolSettings()
        Catch ex As Exception
            ' The error is only reported, so the instance is still created and may hold partly
            ' assigned settings.
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Sub


#Region "Tools Settings"
    ''' <summary>
    ''' The first true flag wins, so if several IsToolN flags are set the lowest number is used. If
    ''' none is set nothing is assigned, and AdProductName stays Nothing when LoadToolSettings
    ''' copies it.
    ''' </summary>
    Private Sub ToolsGetSetting()
        If ToolsStartInfo.IsTool1 Then
            Tool1()
        ElseIf ToolsStartInfo.IsTool2 Then
            Tool2()
        ElseIf ToolsStartInfo.IsTool3 Then
            Tool3()
        ElseIf ToolsStartInfo.IsTool4 Then
            Tool4()
        ElseIf ToolsStartInfo.IsTool5 Then
            Tool5()
        ElseIf ToolsStartInfo.IsTool6 Then
            Tool6()
        ElseIf ToolsStartInfo.IsTool7 Then
            Tool7()
        End If
    End Sub

    Private Sub LoadToolSettings()
        ' ProductName and Title both receive the long product name, for example ADManage Scanner
        ' for tool 5; Title's getter adds the xAducPlus prefix only when it is read.
        ProductName = AdProductName
        Title = AdProductName
        ReleaseDate = ToolsStartInfo.ToolsReleaseDate
        Copyright = My.Application.Info.Copyright
        HelpResource = My.Resources.Resource1.xHelp
    End Sub

    ''' <summary>
    ''' Copy Node Settings to another Node
    ''' </summary>
    Public Sub CloneNodeToNode(ByVal sNewNode As myTreeNode, ByVal sCNode As myTreeNode)
        ' All eight flags are copied, IsExternal included, so the target ends with exactly the
        ' source's tool set. All three Clone methods take the target first and the source second
        ' and differ only in the node and list item types.
        sNewNode.IsExternal = sCNode.IsExternal
        sNewNode.IsAducPlus = sCNode.IsAducPlus
        sNewNode.IsGetAcls = sCNode.IsGetAcls
        sNewNode.IsAdBulk = sCNode.IsAdBulk
        sNewNode.IsFindCurrentUser = sCNode.IsFindCurrentUser
        sNewNode.IsScanner = sCNode.IsScanner
        sNewNode.IsHelpdesk = sCNode.IsHelpdesk
        sNewNode.IsPrint = sCNode.IsPrint
    End Sub

    ''' <summary>
    ''' Copy Node Settings to ListItem
    ''' </summary>
    Public Sub CloneNodeToLitem(ByVal sNewlItem As myListViewItem, ByVal sCNode As myTreeNode)
        sNewlItem.IsExternal = sCNode.IsExternal
        sNewlItem.IsAducPlus = sCNode.IsAducPlus
        sNewlItem.IsGetAcls = sCNode.IsGetAcls
        sNewlItem.IsAdBulk = sCNode.IsAdBulk
        sNewlItem.IsFindCurrentUser = sCNode.IsFindCurrentUser
        sNewlItem.IsScanner = sCNode.IsScanner
        sNewlItem.IsHelpdesk = sCNode.IsHelpdesk
        sNewlItem.IsPrint = sCNode.IsPrint
    End Sub

    ''' <summary>
    ''' Copy ListItem Setting to another Node
    ''' </summary>
    Public Sub CloneLitemToNode(ByVal sNewNode As myTreeNode, ByVal slItem As myListViewItem)
        sNewNode.IsExternal = slItem.IsExternal
        sNewNode.IsAducPlus = slItem.IsAducPlus
        sNewNode.IsGetAcls = slItem.IsGetAcls
        sNewNode.IsAdBulk = slItem.IsAdBulk
        sNewNode.IsFindCurrentUser = slItem.IsFindCurrentUser
        sNewNode.IsScanner = slItem.IsScanner
        sNewNode.IsHelpdesk = slItem.IsHelpdesk
        sNewNode.IsPrint = slItem.IsPrint
    End Sub

    ''' <summary>
    ''' Sets thee Form Settings
    ''' </summary>
    Public Sub SetSettings(ByVal sForm As FormSecond)
        Try
            ' Tool 2 removes the second tab page and hides the group box; tools 3, 4 and 7 only
            ' hide the group box. Tools 1, 5 and 6, or no flag at all, reach Exit Sub and leave
            ' the form unchanged.
            If ToolsStartInfo.IsTool2 Then
                sForm.myTabControl1.Controls.Remove(sForm.myTabPage2)
                sForm.myGroupBox12.Visible = False
            ElseIf ToolsStartInfo.IsTool3 Then
                sForm.myGroupBox12.Visible = False
            ElseIf ToolsStartInfo.IsTool4 Then
                sForm.myGroupBox12.Visible = False
            ElseIf ToolsStartInfo.IsTool7 Then
                sForm.myGroupBox12.Visible = False
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Disable/Enable Buttons based on License
    ''' </summary>
    Public Sub DisableControls(ByVal sForm As FormSecond)
        Try
            ' Only the form's direct children are walked, so buttons nested in panels, group boxes
            ' or tab pages are not touched.
            For Each child As Control In sForm.Controls
                ' This is an exact type test, so a class derived from myButton does not match.
                If child.GetType Is GetType(myButton) Then
                    ' Buttons whose text equals the localised Cancel or No string are skipped and
                    ' keep their current state; every other matching button follows IsEnableApp.
                    If Not (child.Text = Localization.InterfaceStrings2.strFrInterfaceCancel Or child.Text = Localization.InterfaceStrings2.strFrInterfaceNo) Then
                        If Localization.Helpers.AppHelper.IsEnableApp Then
                            child.Enabled = True
                        Else
                            child.Enabled = False
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Close the Tool
    ''' </summary>
    Public Sub CloseApp(ByVal sForm As FormSecond)
        ' Nothing is closed unless the form's FormType marks it as a tool.
        If Not sForm.FormType.IsTool Then Exit Sub
        ' Every open domain in the array gets CloseMe before the main form closes; when the array
        ' is Nothing the code goes straight to closing.
        If Localization.Helpers.MustHaveHelper.myArrDomains IsNot Nothing Then
            For Each dRow As AddDomain In Localization.Helpers.MustHaveHelper.myArrDomains
                dRow.CloseMe()
            Next
        End If
        Form1.Close()
    End Sub

    Public Sub FillCheckedListbox(ByVal sForm As FormSecond)
        Try
            ' The order of these items fixes indexes 0 to 6 used by LoadCheckedListbox and
            ' SaveToolsToNode: 0 ADManage, 1 ACLScans, 2 AdBulk, 3 FindCurrentUser, 4 Scanner, 5
            ' Helpdesk, 6 Print. Calling this again appends a second copy after the first.
            sForm.myCheckedListBox1.Items.Add(xToolName)
            sForm.myCheckedListBox1.Items.Add(xToolName2)
            sForm.myCheckedListBox1.Items.Add(xToolName3)
            sForm.myCheckedListBox1.Items.Add(xToolName4)
            sForm.myCheckedListBox1.Items.Add(xToolName5)
            sForm.myCheckedListBox1.Items.Add(xToolName6)
            sForm.myCheckedListBox1.Items.Add(xToolName7)
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Sub

    Public Sub LoadCheckedListbox(ByVal sForm As FormSecond,
                                  ByVal sTreeNode As myTreeNode)
        Try
            ' Items are only ever set to Checked and never cleared, so earlier checks survive; use
            ' it on a freshly filled list. If FillCheckedListbox has not run, the index is out of
            ' range and the error goes to ErrControl.
            If (sTreeNode.IsAducPlus) Then
                sForm.myCheckedListBox1.SetItemCheckState(0, CheckState.Checked)
            End If
            If (sTreeNode.IsGetAcls) Then
                sForm.myCheckedListBox1.SetItemCheckState(1, CheckState.Checked)
            End If
            If (sTreeNode.IsAdBulk) Then
                sForm.myCheckedListBox1.SetItemCheckState(2, CheckState.Checked)
            End If
            If (sTreeNode.IsFindCurrentUser) Then
                sForm.myCheckedListBox1.SetItemCheckState(3, CheckState.Checked)
            End If
            If (sTreeNode.IsScanner) Then
                sForm.myCheckedListBox1.SetItemCheckState(4, CheckState.Checked)
            End If
            If (sTreeNode.IsHelpdesk) Then
                sForm.myCheckedListBox1.SetItemCheckState(5, CheckState.Checked)
            End If
            If (sTreeNode.IsPrint) Then
                sForm.myCheckedListBox1.SetItemCheckState(6, CheckState.Checked)
            End If
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Sub

    Public Function CheckHelpChild(ByVal sTreeNode As myTreeNode) As Boolean
        Try
            ' Returns False, the Boolean default, for Nothing, for a node that IsRightTool
            ' rejects, or after a caught error.
            If sTreeNode Is Nothing Then Exit Function
            ' Example: with only IsTool2 set, a node with IsGetAcls True passes and its text is
            ' rewritten for ADManage ACLScans, while a node with only IsAducPlus returns False
            ' untouched.
            If IsRightTool(sTreeNode) Then Exit Function
            sTreeNode.Text = Me.SetHelpText(sTreeNode.Text, False)
            CheckHelpChild = True
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Function

    Public Function CheckTutorialChild(ByVal sTreeNode As myTreeNode) As Boolean
        Try
            If sTreeNode Is Nothing Then Exit Function
            ' Applies the same test as CheckHelpChild but leaves the node text as it is.
            If IsRightTool(sTreeNode) Then Exit Function

            CheckTutorialChild = True
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Function

    ''' <summary>
    ''' Save entries to Node
    ''' </summary>
    Public Sub SaveToolsToNode(ByVal sForm As FormSecond,
                               ByVal sTreeNode As myTreeNode)
        Try
            ' All seven flags are cleared first so that every unchecked item ends up False;
            ' IsExternal is not changed here.
            sTreeNode.IsAducPlus = False
            sTreeNode.IsGetAcls = False
            sTreeNode.IsAdBulk = False
            sTreeNode.IsFindCurrentUser = False
            sTreeNode.IsScanner = False
            sTreeNode.IsHelpdesk = False
            sTreeNode.IsPrint = False

            ' Only CheckState.Checked sets a flag, so an Indeterminate item leaves it False; the
            ' indexes follow the FillCheckedListbox order.
            If sForm.myCheckedListBox1.GetItemCheckState(0) = CheckState.Checked Then
                sTreeNode.IsAducPlus = True
            End If
            If sForm.myCheckedListBox1.GetItemCheckState(1) = CheckState.Checked Then
                sTreeNode.IsGetAcls = True
            End If
            If sForm.myCheckedListBox1.GetItemCheckState(2) = CheckState.Checked Then
                sTreeNode.IsAdBulk = True
            End If
            If sForm.myCheckedListBox1.GetItemCheckState(3) = CheckState.Checked Then
                sTreeNode.IsFindCurrentUser = True
            End If
            If sForm.myCheckedListBox1.GetItemCheckState(4) = CheckState.Checked Then
                sTreeNode.IsScanner = True
            End If
            If sForm.myCheckedListBox1.GetItemCheckState(5) = CheckState.Checked Then
                sTreeNode.IsHelpdesk = True
            End If
            If sForm.myCheckedListBox1.GetItemCheckState(6) = CheckState.Checked Then
                sTreeNode.IsPrint = True
            End If
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when IsAllTools is off and the node lacks the running tool's flag. Every
    ''' Exit Function, including the path after a caught error, returns False. Example: with IsTool5
    ''' set, a node with IsScanner gives False and a node with only IsPrint gives True.
    ''' </summary>
    Private Shared Function IsRightTool(ByVal sTreeNode As myTreeNode) As Boolean
        Try
            If ToolsStartInfo.IsAllTools Then Exit Function

            If ToolsStartInfo.IsTool1 AndAlso sTreeNode.IsAducPlus Then Exit Function
            If ToolsStartInfo.IsTool2 AndAlso sTreeNode.IsGetAcls Then Exit Function
            If ToolsStartInfo.IsTool3 AndAlso sTreeNode.IsAdBulk Then Exit Function
            If ToolsStartInfo.IsTool4 AndAlso sTreeNode.IsFindCurrentUser Then Exit Function
            If ToolsStartInfo.IsTool5 AndAlso sTreeNode.IsScanner Then Exit Function
            If ToolsStartInfo.IsTool6 AndAlso sTreeNode.IsHelpdesk Then Exit Function
            If ToolsStartInfo.IsTool7 AndAlso sTreeNode.IsPrint Then Exit Function
            Return True
        Catch ex As Exception
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try
    End Function
#End Region

#Region " Set Text for Help File"
    ''' <summary>
    ''' sets the Help Text 
    ''' </summary>
    Public Function SetHelpText(ByVal strText As String, ByVal sBoolIsUpper As Boolean) As String
        Try
            ' When tool 1 runs with IsAllTools set, the text comes back unchanged and is not
            ' upper-cased either.
            If ToolsStartInfo.IsTool1 AndAlso ToolsStartInfo.IsAllTools Then Return strText

            ' The first pass strips known names that follow an at sign and leaves the bare sign as
            ' a marker, so the second pass cannot rewrite those names.
            strText = strText.Replace(AtSign & xProductTool1, AtSign)
            strText = strText.Replace(AtSign & xToolHelpAducUsers, AtSign)
            strText = strText.Replace(AtSign & xToolName, AtSign)
            strText = strText.Replace(AtSign & xToolNameUser, AtSign)
            strText = strText.Replace(AtSign & xToolName3Ad, AtSign)

            ' The second pass swaps the remaining bare names for the running product name. For
            ' example, with tool 2 running, Run AD Bulk becomes Run ADManage ACLScans.
            strText = strText.Replace(xToolName, AdProductName)
            strText = strText.Replace(xToolHelpAducUsers, AdProductName)
            strText = strText.Replace(xToolNameUser, AdProductName)
            strText = strText.Replace(xToolName3Ad, AdProductName)

            ' The third pass turns every marker into ADManage user, so with tool 2 running @AD
            ' Bulk ends as ADManage user.
            strText = strText.Replace(AtSign, xToolNameUser)
            ' Upper-casing uses the current culture, so the result can differ between locales.
            If sBoolIsUpper Then strText = strText.ToUpper(System.Globalization.CultureInfo.CurrentCulture)
        Catch ex As Exception
            ' If strText is Nothing, Replace throws, the error goes to ErrControl and Nothing is
            ' returned; a failure part way through returns the text as far as it was rewritten.
            Dim erC As New ErrControl(ex)
            erC.FormErCon()
        End Try

        Return strText
    End Function
#End Region

#Region " Settings Properties "

    <Global.System.Configuration.ApplicationScopedSettingAttribute(),
     Global.System.Configuration.DefaultSettingValueAttribute("My Application"),
     Global.System.Configuration.SettingsDescriptionAttribute("The applications title."),
     Global.System.Configuration.SettingsSerializeAsAttribute(Global.System.Configuration.SettingsSerializeAs.String)>
    Public Property Title() As String
        Get
            ' Reads go through the settings indexer under xRegTitle, whose value matches the
            ' property name, and add the xAducPlus prefix. The setter stores the value without the
            ' prefix.
            Return xAducPlus & Me(xRegTitle).ToString
        End Get
        Set(ByVal value As String)
            Me(xRegTitle) = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(),
     Global.System.Configuration.DefaultSettingValueAttribute("My Application"),
     Global.System.Configuration.SettingsDescriptionAttribute("The applications name."),
     Global.System.Configuration.SettingsSerializeAsAttribute(Global.System.Configuration.SettingsSerializeAs.String)>
    Public Property ProductName() As String
        Get
            ' Read and written through the same indexer under the ProductName key;
            ' LoadToolSettings fills it during construction.
            Return Me(xRegProductName).ToString
        End Get
        Set(ByVal value As String)
            Me(xRegProductName) = value
        End Set
    End Property

    <Global.System.Configuration.ApplicationScopedSettingAttribute(),
     Global.System.Configuration.DefaultSettingValueAttribute("My Application"),
     Global.System.Configuration.SettingsDescriptionAttribute("The applications copyright."),
     Global.System.Configuration.SettingsSerializeAsAttribute(Global.System.Configuration.SettingsSerializeAs.String)>
    Public Property Copyright() As String
        Get
            Return Me(xRegCopyright).ToString
        End Get
        Set(ByVal value As String)
            Me(xRegCopyright) = value
        End Set
    End Property

    ''' <summary>
    ''' These four are plain auto-properties with no settings attributes, so they live only on this
    ''' instance and are filled by the constructor.
    ''' </summary>
    Public Property AppVersion() As String

    Public Property HelpResource() As String

    Public Property HelpStart() As String

    Public Property ReleaseDate() As String
#End Region

#Region " Tool Names "
    ' Names of the running tool, set by Tool1 to Tool7.
    Public AdProductName As String
    ''' <summary>
    ''' The bare tool name, for example Scanner for tool 5, without the ADManage prefix.
    ''' </summary>
    Public AdShortName As String
    Public AdSettingsRoot As String
    ''' <summary>
    ''' Same text as AdShortName for every tool, because each xSettingsKeyToolN is defined as
    ''' xShortToolN.
    ''' </summary>
    Public AdSettingsKey As String
    Public AdSettingsBase As String
    Public AdToolKey As String

    ''' <summary>
    ''' SetHelpText uses this as a temporary marker for names that directly follow it.
    ''' </summary>
    Private Const AtSign As String = "@"
    Private Const xAducPlus As String = ""
    Private Const xSettingsRoot As String = "Software"
    Private Const xSettingsBase As String = "ADManage"
    Private Const xRegTitle As String = "Title"
    Private Const xRegProductName As String = "ProductName"
    Private Const xRegCopyright As String = "Copyright"
    Private Const xToolHelpAducUsers As String = "ADManage users"
    Private Const xToolNameUser As String = "ADManage user"
    Private Const xToolName3Ad As String = "AD Bulk"
    ''' <summary>
    ''' xToolName to xToolName7 are added to the checked list in this order, which gives list
    ''' indexes 0 to 6.
    ''' </summary>
    Private Const xToolName As String = "ADManage"
    Private Const xToolName2 As String = "ACLScans"
    Private Const xToolName3 As String = "AdBulk"
    Private Const xToolName4 As String = "FindCurrentUser"
    Private Const xToolName5 As String = "Scanner"
    Private Const xToolName6 As String = "Helpdesk"
    Private Const xToolName7 As String = "Print"
    ''' <summary>
    ''' Tool 1's product name is just ADManage; tools 2 to 7 combine ADManage, a space and the short
    ''' name, for example ADManage Print.
    ''' </summary>
    Private Const xProductTool1 As String = xToolName
    Private Const xProductTool2 As String = xToolName & " " & xToolName2
    Private Const xProductTool3 As String = xToolName & " " & xToolName3
    Private Const xProductTool4 As String = xToolName & " " & xToolName4
    Private Const xProductTool5 As String = xToolName & " " & xToolName5
    Private Const xProductTool6 As String = xToolName & " " & xToolName6
    Private Const xProductTool7 As String = xToolName & " " & xToolName7
    Private Const xShortTool1 As String = xToolName
    Private Const xShortTool2 As String = xToolName2
    Private Const xShortTool3 As String = xToolName3
    Private Const xShortTool4 As String = xToolName4
    Private Const xShortTool5 As String = xToolName5
    Private Const xShortTool6 As String = xToolName6
    Private Const xShortTool7 As String = xToolName7
    Private Const xSettingsKeyTool1 As String = xShortTool1
    Private Const xSettingsKeyTool2 As String = xShortTool2
    Private Const xSettingsKeyTool3 As String = xShortTool3
    Private Const xSettingsKeyTool4 As String = xShortTool4
    Private Const xSettingsKeyTool5 As String = xShortTool5
    Private Const xSettingsKeyTool6 As String = xShortTool6
    Private Const xSettingsKeyTool7 As String = xShortTool7
    ''' <summary>
    ''' Tool keys come from localised strings rather than constants, so they are ReadOnly instance
    ''' fields filled when each instance is created.
    ''' </summary>
    Private ReadOnly xToolKeyTool1 As String = Localization.PrimaryStrings.Text001
    Private ReadOnly xToolKeyTool2 As String = Localization.PrimaryStrings.Text002
    Private ReadOnly xToolKeyTool3 As String = Localization.PrimaryStrings.Text003
    Private ReadOnly xToolKeyTool4 As String = Localization.PrimaryStrings.Text004
    Private ReadOnly xToolKeyTool5 As String = Localization.PrimaryStrings.Text005
    Private ReadOnly xToolKeyTool6 As String = Localization.PrimaryStrings.Text006
    Private ReadOnly xToolKeyTool7 As String = Localization.PrimaryStrings.Text007
#End Region

End Class

End Namespace

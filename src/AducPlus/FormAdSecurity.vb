' Drives a security editor for one directory object. The root window lists principals in list 1
' and the selected principal's access rules in list 2; secondary windows edit, add, copy or
' replace rules. The object's rules are read once into the ADSec object's arrItems, and every add,
' edit, removal or inheritance change edits that in-memory list, after which the list views are
' rebuilt from it. Nothing reaches the directory until DoApply passes the list, the inheritance
' flags set by SetBooleans and the owner text to DoAllFromForm, and then ReloadAll reads the
' object again. The edit window has four grids with an Allow column (1) and a Deny column (2): the
' GridReact handlers keep grid 1's generic rows consistent with the class, extended and property
' grids, and GetRules turns checked cells back into rules. Copying to another object uses a second
' ADSec held in myCopy.
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Partial Public Class FormAdSecurity
    ''' <summary>
    ''' Per-window state of the root window: the form, the object being edited, and the flags that
    ''' steer loading and applying. SetBooleans sets IsInheritanceRestore, IsinheritanceCopy or
    ''' IsinheritanceRemove, SetAll passes them to DoAllFromForm, and ResetMe clears them after the
    ''' reload.
    ''' </summary>
    Public Structure Info
        Public Form As FormSecond
        Public InheritedLitem As myListViewItem
        Public SelectedItem As myListViewItem
        Public AddDomain As AddDomain
        Public IsMessage As Boolean
        ''' <summary>
        ''' Mirrors the loaded descriptor: True when its access rules are not protected. SetBooleans
        ''' compares it with checkbox 1 to tell whether the user changed inheritance.
        ''' </summary>
        Public IsInheritFromParent As Boolean
        ''' <summary>
        ''' Set to True by CopyInheritance and to False by RemoveInheritance. When inheritance is
        ''' switched off, SetBooleans uses it to choose between copying and removing the inherited
        ''' rules.
        ''' </summary>
        Public IsinheritancePreserve As Boolean
        ''' <summary>
        ''' Read by HideShowGenericChecks to show or hide six of grid 1's rows; the add and edit
        ''' loaders reset it to False.
        ''' </summary>
        Public IsShowAllGenericRights As Boolean
        ''' <summary>
        ''' When True, AskRemoveInheritance returns without asking. ReloadAll sets it from its
        ''' argument and ResetMe clears it at the end of the same reload, so it holds only while
        ''' ReloadAll runs.
        ''' </summary>
        Public IsFromAdjust As Boolean
        ''' <summary>
        ''' True only while InheritanceCheckBox sets checkbox 1 from the loaded state, which lets
        ''' that programmatic change be told apart from a click.
        ''' </summary>
        Public IsDontDoInheritanceCheck As Boolean
        ''' <summary>
        ''' Set only by CheckRestricted, together with disabling the apply-related buttons.
        ''' </summary>
        Public IsRestricted As Boolean
        ''' <summary>
        ''' Set by SetAll when DoAllFromForm reports success; RefreshMe reloads only in that case
        ''' and ResetMe clears it again.
        ''' </summary>
        Public IsRefreshMe As Boolean
        Public IsInheritanceRestore As Boolean
        Public IsinheritanceCopy As Boolean
        Public IsinheritanceRemove As Boolean

        ''' <summary>
        ''' sForm.InheritedItem must already hold the object, because both InheritedLitem and
        ''' AddDomain are read from it here.
        ''' </summary>
        Public Sub New(sForm As FormSecond)
            Form = sForm
            InheritedLitem = Form.InheritedItem
            AddDomain = InheritedLitem.AddDomain
        End Sub
    End Structure

    ''' <summary>
    ''' Snapshot of the add or edit window that AddRuleToArray reads for every rule it builds: the
    ''' principal's identity, its row, the object class the rule applies to and the inheritance
    ''' type. DoEditRight and DoAddRight rebuild it before any grid is read.
    ''' </summary>
    Public Structure Apply
        Public Ref As System.Security.Principal.IdentityReference
        Public InheritedLItem As myListViewItem
        Public ApplyTo As AddRight
        Public IsLimitToContainer As Boolean
        Public sInheritanceFlags As System.Security.AccessControl.InheritanceFlags
        Public sInheritanceType As ActiveDirectorySecurityInheritance

        Public Sub New(arrItems As ArrayList, sForm As FormSecond)
            ' The principal's row is found in arrItems by the window's SID, and the identity on
            ' the next line comes from that row, so the lookup has to run first.
            InheritedLItem = GetLitem.DoGet(arrItems, sForm.SID)
            Ref = SecShared.GetIdentifier(InheritedLItem)
            sInheritanceFlags = SecShared.GetInheritanceFlags(sForm)
            sInheritanceType = SecShared.GetInheritanceType(sForm)
            ' The combo box holds AddRight entries; the Guid of the chosen one becomes the
            ' inherited object type of every rule AddRuleToArray creates.
            ApplyTo = CType(sForm.myComboBox1.SelectedItem, AddRight)
            IsLimitToContainer = sForm.myCheckBox1.Checked
        End Sub
    End Structure

    ''' <summary>
    ''' State for copying principals or rules onto another object: the root window's list
    ''' selections, the copy window, and, after InstCopy, the target's row and its own ADSec.
    ''' </summary>
    Public Structure Copy
        Public Form As FormSecond
        ''' <summary>
        ''' A SelectedListViewItemCollection is a live view of its ListView's selection, so these
        ''' two follow the root window's lists rather than freezing the selection made at load time.
        ''' </summary>
        Public Lview1SelItems As ListView.SelectedListViewItemCollection
        Public Lview2SelItems As ListView.SelectedListViewItemCollection
        Public InheritedLitem As myListViewItem
        Public AddDomain As AddDomain
        Public ActDirSec As ADSec
        ''' <summary>
        ''' A change tracker of its own for the target object, kept apart from myRuleChanges, which
        ''' tracks the root object.
        ''' </summary>
        Public ArrCheck As GetRuleChanges

        Public Sub New(sInfo As Info, CopyForm As FormSecond)
            Form = CopyForm
            AddDomain = sInfo.AddDomain
            Lview1SelItems = sInfo.Form.myListView1.SelectedItems
            Lview2SelItems = sInfo.Form.myListView2.SelectedItems
            ArrCheck = New GetRuleChanges
        End Sub
    End Structure

    Public myInfo As Info
    ''' <summary>
    ''' Builds Info from the window, reads the object's security into an ADSec bound to list 1, and
    ''' creates the tracker used after every add or copy.
    ''' </summary>
    Public Sub New(ByVal sForm As FormSecond)
        myInfo = New Info(sForm)
        ' The object's security is read at once; LoadToForm first checks whether it was denied.
        myActDirSec = New ADSec(myInfo.InheritedLitem, True, myInfo.Form.myListView1)
        myRuleChanges = New GetRuleChanges
    End Sub
    ''' <summary>
    ''' Rebuilt from the add or edit window before each add or edit; AddRuleToArray depends on it
    ''' being current.
    ''' </summary>
    Private myApply As Apply
    ''' <summary>
    ''' Set by LoadCopy; InstCopy, GetObjectRules, GetObjectRule and DoRules all read it, so
    ''' LoadCopy has to run before any of them.
    ''' </summary>
    Private myCopy As Copy
    ''' <summary>
    ''' The object's security and its working rule list arrItems. ReloadAll replaces it with a fresh
    ''' read, which drops any change not yet written.
    ''' </summary>
    Public myActDirSec As ADSec
    Private myRuleChanges As GetRuleChanges

    '::::::::::::::::::::::::LOAD ROOT::::::::::::::::::::::::

    Public Sub LoadToForm()
        ' A denied read closes the window, so nothing below runs.
        If IsAccessDenied() Then Exit Sub
        ' SetProps must run before InheritanceCheckBox, which sets checkbox 1 from the flag it
        ' computes.
        SetProps()
        InheritanceCheckBox()
        Owner()
        FillListView1()
        ' The denial flags are tested a second time after list 1 is filled and before the window
        ' is shown.
        If IsAccessDenied() Then Exit Sub
        myInfo.Form.Show()
        ' Starts with the first principal selected; an empty list is left without a selection.
        SelectListviewItem(myInfo.Form.myListView1)
        ' Runs last, after the window is shown, and only ever disables buttons.
        CheckRestricted()
    End Sub

    ''' <summary>
    ''' AreAccessRulesProtected is True when the descriptor blocks inherited rules, so inheriting
    ''' from the parent is its negation.
    ''' </summary>
    Public Sub SetProps()
        myInfo.IsInheritFromParent = Not myActDirSec.myInfo.Sec.AreAccessRulesProtected
    End Sub

    ''' <summary>
    ''' The guard flag brackets the checkbox change so that this assignment is marked as coming from
    ''' loading rather than from the user.
    ''' </summary>
    Public Sub InheritanceCheckBox()
        myInfo.IsDontDoInheritanceCheck = True
        myInfo.Form.myCheckBox1.Checked = myInfo.IsInheritFromParent
        myInfo.IsDontDoInheritanceCheck = False
        myInfo.Form.CurSet(True)
    End Sub

    ''' <summary>
    ''' SetAll later writes textbox 1's text as the owner, so whatever is shown here is what apply
    ''' sends unless the user changes it.
    ''' </summary>
    Public Sub Owner()
        myInfo.Form.myTextbox1.Text = myActDirSec.OwnerItem.Text
    End Sub

    ''' <summary>
    ''' arrItems holds one item per rule, while list 1 shows one row per principal: the Contains
    ''' test on the text skips every later rule of a principal already listed. Example: three rules
    ''' for one group and one rule for a user give two rows, each being the first item met with that
    ''' text.
    ''' </summary>
    Public Sub FillListView1()
        Try
            myInfo.Form.myListView1.Items.Clear()
            For Each lItem As myListViewItem In myActDirSec.arrItems
                If Not myInfo.Form.myListView1.Contains(lItem.Text) Then _
                    myInfo.Form.myListView1.Items.Add(lItem)
            Next
            myInfo.Form.myListView1.ChangeAdNameColumn()
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Selects the first item; an empty list is left unselected.
    ''' </summary>
    Public Sub SelectListviewItem(sListView As myListView)
        If sListView.Items.Count = 0 Then Exit Sub
        sListView.Items(0).Selected = True
    End Sub

    '::::::::::::::::::::::::LIST1, LIST2::::::::::::::::::::::::

    Public Sub List1ItemClicked()
        ' The group box title is set first, then list 2 is rebuilt for the same selected
        ' principal.
        FillGroupBox3()
        FillListView2()
    End Sub

    Public Sub List2ItemClicked()
        ' Nothing changes when no rule is selected or IsEnableApp is False.
        If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
        If Not Helpers.AppHelper.IsEnableApp Then Exit Sub
        ' Buttons 8 and 13 are enabled only for a rule set on this object; an inherited rule
        ' leaves them disabled.
        myInfo.Form.myButton8.Enabled = Not myInfo.Form.myListView2.SelectedItem.ActiveDirectoryRule.IsInherited
        myInfo.Form.myButton13.Enabled = Not myInfo.Form.myListView2.SelectedItem.ActiveDirectoryRule.IsInherited
    End Sub

    Public Sub FillGroupBox3()
        ' Titles group box 3 with the selected principal's name; nothing happens when no principal
        ' is selected.
        If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim lItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
        myInfo.Form.myGroupBox3.Text = lItem.Text
    End Sub

    ''' <summary>
    ''' Lists every rule in arrItems whose text equals the selected principal's text, each with six
    ''' added columns: control type, rights, rights type, inherited from, applies to, and the
    ''' negation of IsFlowOn.
    ''' </summary>
    Public Sub FillListView2()
        Try
            If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
            myInfo.Form.CurSet(True)
            ' Clearing the sorter keeps the rows in arrItems order while they are added.
            myInfo.Form.myListView2.ListViewItemSorter = Nothing
            myInfo.Form.myListView2.BeginUpdate()
            myInfo.Form.myListView2.Items.Clear()
            ' Buttons 5 and 11 start enabled and are switched off as soon as any rule of the
            ' principal turns out inherited, so a single inherited rule disables them for the
            ' whole principal.
            If Helpers.AppHelper.IsEnableApp Then
                myInfo.Form.myButton5.Enabled = True
                myInfo.Form.myButton11.Enabled = True
            End If
            Dim lItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
            For Each lAccessRule_item As myListViewItem In myActDirSec.arrItems
                If lAccessRule_item.Text = lItem.Text Then
                    Dim lNewLvItem As myListViewItem = lAccessRule_item.CloneAndStrip
                    If lNewLvItem.ActiveDirectoryRule.IsInherited Then
                        myInfo.Form.myButton5.Enabled = False
                        myInfo.Form.myButton11.Enabled = False
                    End If
                    lNewLvItem.ObjCategory = StringTableTwo.Message62
                    lNewLvItem.SubItems.Add(New mySubItem(lNewLvItem.ActiveDirectoryRule.AccessControlType.ToString))
                    lNewLvItem.SubItems.Add(New mySubItem(lNewLvItem.ActiveDirectoryRule.RightsDisplayName))
                    lNewLvItem.SubItems.Add(New mySubItem(lNewLvItem.ActiveDirectoryRule.RightsType))
                    lNewLvItem.SubItems.Add(New mySubItem(lNewLvItem.ActiveDirectoryRule.InheritedFrom))
                    lNewLvItem.SubItems.Add(New mySubItem(lNewLvItem.ActiveDirectoryRule.ApplyTo))
                    ' Shows the negation of IsFlowOn as text: a rule whose IsFlowOn is False
                    ' displays True here.
                    lNewLvItem.SubItems.Add(New mySubItem((Not lNewLvItem.ActiveDirectoryRule.IsFlowOn).ToString))
                    myInfo.Form.myListView2.Items.Add(lNewLvItem)
                End If
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            myInfo.Form.CurSet(False)
            myInfo.Form.myListView2.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds list 1, restores the previous selection by text or falls back to the first row,
    ''' then rebuilds list 2 for it.
    ''' </summary>
    Public Sub RefillListViews()
        Try
            ' The selected item is captured before FillListView1 clears the list; after the
            ' rebuild it can only be matched by text.
            Dim sItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
            FillListView1()
            ' With no principal left nothing can be selected, so list 2 is emptied directly.
            If myInfo.Form.myListView1.Items.Count = 0 Then
                myInfo.Form.myListView2.Items.Clear()
                Exit Sub
            End If
            For Each lItem As myListViewItem In myInfo.Form.myListView1.Items
                If sItem IsNot Nothing AndAlso lItem.Text = sItem.Text Then
                    lItem.Selected = True
                    Exit For
                End If
            Next
            ' When the old principal is gone, for example after its last rule was removed, the
            ' first row is selected instead.
            If myInfo.Form.myListView1.SelectedItems.Count = 0 Then _
                myInfo.Form.myListView1.Items(0).Selected = True
            ' Called directly so the group box and list 2 follow the selection set above.
            List1ItemClicked()
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::APPLY ROOT::::::::::::::::::::::::

    Private Sub CheckRestricted()
        ' AppIsRestricted decides from the object's ADs path; when it reports a restriction,
        ' buttons 1, 3, 10, 14 and 15 are disabled and nothing in this code enables them again.
        Dim sAppIsRestricted As New AppIsRestricted(myInfo.Form.InheritedItem.AdsPath)
        Dim sBoolIsRestricted As Boolean = sAppIsRestricted.GetIsRestricted
        If sBoolIsRestricted Then
            myInfo.Form.myButton1.Enabled = False
            myInfo.Form.myButton3.Enabled = False
            myInfo.Form.myButton10.Enabled = False
            myInfo.Form.myButton14.Enabled = False
            myInfo.Form.myButton15.Enabled = False
            myInfo.IsRestricted = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the changes and keeps the window open.
    ''' </summary>
    Public Sub ApplyRoot()
        DoRoot()
    End Sub

    ''' <summary>
    ''' Writes the changes, then closes the window.
    ''' </summary>
    Public Sub OkRoot()
        DoRoot()
        myInfo.Form.Close()
    End Sub

    ''' <summary>
    ''' Writes the changes, then runs Finish.
    ''' </summary>
    Public Sub DoRoot()
        DoApply()
        Dim sFinish As New Finish
        sFinish.DoFinish()
    End Sub

    ''' <summary>
    ''' The order matters: the selection is captured before a possible reload so it can be restored,
    ''' SetBooleans runs before SetAll because SetAll passes the three inheritance flags, and
    ''' RefreshMe comes last because only a successful write sets IsRefreshMe.
    ''' </summary>
    Public Sub DoApply()
        myInfo.Form.CurSet(True)
        CatchSelectedItem()
        SetBooleans()
        SetAll()
        RefreshMe()
        myInfo.Form.CurSet(False)
    End Sub

    ''' <summary>
    ''' Stores a clone of the selected principal, or Nothing, so ReloadAll and SelectItem can
    ''' reselect it by text after list 1 is rebuilt.
    ''' </summary>
    Public Sub CatchSelectedItem()
        myInfo.SelectedItem = Nothing
        If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
        myInfo.SelectedItem = myInfo.Form.myListView1.SelectedItem.Clone
    End Sub

    ''' <summary>
    ''' Sets at most one inheritance flag, and only when checkbox 1 differs from the loaded state.
    ''' Example: the object inherited when loaded, the user unchecked the box and chose to copy, so
    ''' CopyInheritance set IsinheritancePreserve and the result is IsinheritanceCopy; after
    ''' RemoveInheritance it is IsinheritanceRemove. Checking the box on an object loaded as
    ''' protected gives IsInheritanceRestore.
    ''' </summary>
    Public Sub SetBooleans()
        Try
            Dim lBool_CheckBox1 As Boolean = myInfo.Form.myCheckBox1.Checked
            Dim lBool_prop As Boolean = myInfo.IsInheritFromParent
            If lBool_CheckBox1 = lBool_prop Then Exit Sub
            If lBool_CheckBox1 Then
                myInfo.IsInheritanceRestore = True
            ElseIf myInfo.IsinheritancePreserve Then
                myInfo.IsinheritanceCopy = True
            Else
                myInfo.IsinheritanceRemove = True
            End If
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Sends the working list, the three inheritance flags and textbox 1's owner text to
    ''' DoAllFromForm; its True result is what marks the window for reloading.
    ''' </summary>
    Public Sub SetAll()
        If myActDirSec.DoAllFromForm(myInfo.IsinheritanceCopy, myInfo.IsinheritanceRemove, myInfo.IsInheritanceRestore, myInfo.Form.myTextbox1.Text) Then myInfo.IsRefreshMe = True
    End Sub

    ''' <summary>
    ''' Reloads from the directory only after a successful write; list 1's IsSecurity is switched
    ''' off around Finish and on again afterwards.
    ''' </summary>
    Public Sub RefreshMe()
        If Not myInfo.IsRefreshMe Then Exit Sub
        ReloadAll(False)
        myInfo.Form.myListView1.IsSecurity = False
        Dim sFinish As New Finish
        sFinish.DoFinish()
        myInfo.Form.myListView1.IsSecurity = True
    End Sub

    ''' <summary>
    ''' Closes the old ADSec connection before a new ADSec reads the object again, then repeats the
    ''' LoadToForm steps without the denial checks and restores the captured selection. ResetMe at
    ''' the end clears the one-shot flags so the next apply starts from none set.
    ''' </summary>
    Public Sub ReloadAll(sIsFromAdjust As Boolean)
        Try
            myInfo.IsFromAdjust = sIsFromAdjust
            myActDirSec.DoCloseConn()
            myActDirSec = New ADSec(myInfo.InheritedLitem, True, myInfo.Form.myListView1)
            FillListView1()
            SetProps()
            InheritanceCheckBox()
            Owner()
            myInfo.Form.Show()
            ' Reselects the principal captured by CatchSelectedItem; when it is gone the next line
            ' falls back to the first row.
            SelectItem(myInfo.SelectedItem)
            If myInfo.Form.myListView1.SelectedItems.Count = 0 Then SelectListviewItem(myInfo.Form.myListView1)
            ResetMe()
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Clears the flags set by SetBooleans, SetAll and ReloadAll; IsinheritancePreserve and
    ''' IsRestricted are left as they are.
    ''' </summary>
    Public Sub ResetMe()
        myInfo.IsRefreshMe = False
        myInfo.IsInheritanceRestore = False
        myInfo.IsinheritanceCopy = False
        myInfo.IsinheritanceRemove = False
        myInfo.IsFromAdjust = False
    End Sub

    ''' <summary>
    ''' Selects the first row whose text equals slItem's text. If none matches and nothing is
    ''' selected, the first row is chosen; a Nothing item or an empty list changes nothing.
    ''' </summary>
    Public Sub SelectItem(slItem As myListViewItem)
        Try
            If slItem Is Nothing Then Exit Sub
            If myInfo.Form.myListView1.Items.Count = 0 Then Exit Sub
            For Each lItem As myListViewItem In myInfo.Form.myListView1.Items
                If lItem.Text = slItem.Text Then
                    lItem.Selected = True
                    Exit Sub
                End If
            Next
            If myInfo.Form.myListView1.SelectedItems.Count <> 0 Then Exit Sub
            myInfo.Form.myListView1.Items(0).Selected = True
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::CHANGE RIGHT::::::::::::::::::::::::
    Public Sub LoadToEditRight(sForm As FormSecond)
        ' The edit window receives a clone of the selected rule's item. The grids are built and
        ' filled before the form fields, and SetTab runs after Show to open the tab for the rule's
        ' kind.
        If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
        sForm.InheritedItem = myInfo.Form.myListView2.CloneSelectedItem()
        LoadEditItem(sForm)
        LoadEditForm(sForm)
        sForm.Show()
        SetTab(sForm)
    End Sub

    Public Sub LoadEditForm(sForm As FormSecond)
        Try
            Dim lAccessRule As myActiveDirectoryAccessRule = sForm.InheritedItem.ActiveDirectoryRule
            ' Apply-to names are compared lower-cased in the current culture; the first combo box
            ' entry that matches is chosen, and no match leaves the combo box as it was.
            Dim sStringApplyTo As String = lAccessRule.ApplyTo.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            sForm.Text = InterfaceStrings2.strFrInterfaceEdit(lAccessRule.RightsDisplayName)
            sForm.myTextbox1.Text = sForm.InheritedItem.Text
            sForm.SID = sForm.InheritedItem.SID
            For Each sRight As AddRight In Helpers.MustHaveHelper.ArrListboxClasses
                If sRight.StringApplyTo.ToLower(System.Globalization.CultureInfo.CurrentCulture) = sStringApplyTo Then
                    sForm.myComboBox1.SelectedItem = sRight
                    Exit For
                End If
            Next
            ' A rule limited to containers gets checkbox 1 checked, except when it applies to ier,
            ' where the box is cleared and disabled as ComboBox does. The integers 0 and 1 convert
            ' to False and True.
            If lAccessRule.IsLimitToContainer Then
                If sStringApplyTo = ApplyToNames.ier.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                    sForm.myCheckBox1.Checked = 0
                    sForm.myCheckBox1.Enabled = 0
                Else
                    sForm.myCheckBox1.Checked = 1
                End If
            End If
            ' An inherited rule cannot change its object class, button 6 or checkbox 1.
            If lAccessRule.IsInherited Then
                sForm.myComboBox1.Enabled = False
                sForm.myButton6.Enabled = False
                sForm.myCheckBox1.Enabled = False
            End If
            ' The edit window opens with the six optional generic rows hidden.
            myInfo.IsShowAllGenericRights = False
            HideShowGenericChecks(sForm)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Grid 1 gets the rule's generic rights first; each DoGenericOther call then marks rows of
    ''' grids 2 to 4 when the rule's mask holds every bit of the listed right.
    ''' </summary>
    Public Sub FillGridView1(sForm As FormSecond)
        Try
            DoGeneric(sForm.InheritedItem, sForm.myDataGridView1)
            ' With rows that are each either upper or lower, the flags (True, False) select upper
            ' rows, (False, True) lower rows, and (True, True) both, as on the ExtendedRight call
            ' below.
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView2, Directoryservices.ActiveDirectoryRights.CreateChild, True, False)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView2, Directoryservices.ActiveDirectoryRights.DeleteChild, False, True)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView3, Directoryservices.ActiveDirectoryRights.GenericRead, True, False)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView3, Directoryservices.ActiveDirectoryRights.GenericWrite, False, True)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView3, Directoryservices.ActiveDirectoryRights.ExtendedRight, True, True)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView4, Directoryservices.ActiveDirectoryRights.GenericRead, True, False)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView4, Directoryservices.ActiveDirectoryRights.GenericWrite, False, True)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView4, Directoryservices.ActiveDirectoryRights.ReadProperty, True, False)
            DoGenericOther(sForm.InheritedItem, sForm.myDataGridView4, Directoryservices.ActiveDirectoryRights.WriteProperty, False, True)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' For each entry of ArrADGenericRights whose bits are all inside the rule's mask, the grid 1
    ''' row with the same name, compared case-insensitively, is set through SetRow with the rule's
    ''' control type and inherited state. Example: an entry needing two bits is marked only when the
    ''' rule holds both.
    ''' </summary>
    Public Sub DoGeneric(sItem As myListViewItem, sDataGrid As myDataGridView)
        Try
            ' Only rules of the generic kind fill grid 1.
            If Not sItem.ActiveDirectoryRule.Right.IsGenericRight Then Exit Sub
            sDataGrid.SuspendLayout()
            For Each sRight As AddRight In Arrs.ArrADGenericRights()
                If (sItem.ActiveDirectoryRule.ActiveDirectoryRights And sRight.ActiveDirectoryRights) = sRight.ActiveDirectoryRights Then
                    For Each rowNode As myDataGridViewRow In sDataGrid.Rows
                        If rowNode.Right.RightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = sRight.RightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                            SetRow(rowNode, sItem.ActiveDirectoryRule.AccessControlType, sItem.ActiveDirectoryRule.IsInherited)
                        End If
                    Next
                End If
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            sDataGrid.ResumeLayout()
        End Try
    End Sub

    Public Sub DoGenericOther(sItem As myListViewItem, sDataGrid As myDataGridView, sActiveDirectoryRights As ActiveDirectoryRights, sBoolIsRead As Boolean, sBoolIsWrite As Boolean)
        Try
            If Not sItem.ActiveDirectoryRule.Right.IsGenericRight Then Exit Sub
            ' The whole mask of the listed right must be present; a rule holding only part of it
            ' leaves the grid alone.
            If (sItem.ActiveDirectoryRule.ActiveDirectoryRights And sActiveDirectoryRights) <> sActiveDirectoryRights Then Exit Sub
            sDataGrid.SuspendLayout()
            For Each myRow As myDataGridViewRow In sDataGrid.Rows
                If myRow.IsUpperRow = sBoolIsRead Or myRow.IsLowerRow = sBoolIsWrite Then _
                    SetRow(myRow, sItem.ActiveDirectoryRule.AccessControlType, sItem.ActiveDirectoryRule.IsInherited)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            sDataGrid.ResumeLayout()
        End Try
    End Sub

    Public Sub FillGridView2(sForm As FormSecond)
        Try
            If Not sForm.InheritedItem.ActiveDirectoryRule.Right.IsClassRight Then Exit Sub
            DoOther(sForm, sForm.InheritedItem, sForm.myDataGridView2)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Public Sub FillGridView3(sForm As FormSecond)
        Try
            If Not sForm.InheritedItem.ActiveDirectoryRule.Right.IsExtendedRight Then Exit Sub
            DoOther(sForm, sForm.InheritedItem, sForm.myDataGridView3)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Public Sub FillGridView4(sForm As FormSecond)
        Try
            If Not sForm.InheritedItem.ActiveDirectoryRule.Right.IsPropertyRight Then Exit Sub
            DoOther(sForm, sForm.InheritedItem, sForm.myDataGridView4)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Marks the rows carrying the rule's own right name: the upper row when the rule reads, the
    ''' lower row when it writes, both when it does both.
    ''' </summary>
    Public Sub DoOther(sForm As FormSecond, sItem As myListViewItem, sDataGrid As myDataGridView)
        Try
            Dim strRight As String = sItem.ActiveDirectoryRule.Right.RightName.ToLower(System.Globalization.CultureInfo.CurrentCulture)
            Dim Bool_IsRead As Boolean = sItem.ActiveDirectoryRule.IsRead
            Dim Bool_IsWrite As Boolean = sItem.ActiveDirectoryRule.IsWrite
            sDataGrid.SuspendLayout()
            For Each myRow As myDataGridViewRow In sDataGrid.Rows
                If myRow.Right.RightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = strRight Then
                    If (myRow.IsUpperRow AndAlso Bool_IsRead) Or (myRow.IsLowerRow AndAlso Bool_IsWrite) Then
                        SetRow(myRow, sItem.ActiveDirectoryRule.AccessControlType, sItem.ActiveDirectoryRule.IsInherited)
                    End If
                End If
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            sDataGrid.ResumeLayout()
        End Try
    End Sub

    '::::::::::::::::::::::::APPLY CHANGE RIGHT::::::::::::::::::::::::

    Public Sub OkEditRight(sForm As FormSecond)
        ' Only the working list changes; the directory is written when the root window applies.
        DoEditRight(sForm)
        sForm.Close()
    End Sub

    '::::::::::::::::::::::::ADD RIGHT::::::::::::::::::::::::

    Public Sub LoadAddRight(sForm As FormSecond)
        ' The add window starts from a clone of the selected principal with its rule cleared, so
        ' the grids are built but not filled, and no tab is chosen.
        If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
        sForm.InheritedItem = myInfo.Form.myListView1.CloneSelectedItem
        sForm.InheritedItem.ActiveDirectoryRule = Nothing
        LoadGridView1(sForm)
        LoadGridView2(sForm)
        LoadGridView3(sForm)
        LoadGridView4(sForm)
        LoadAddForm(sForm)
        sForm.Show()
    End Sub

    ''' <summary>
    ''' Button 5 is hidden and checkbox 1 disabled; ComboBox enables the box again once an apply-to
    ''' entry other than ier is picked.
    ''' </summary>
    Public Sub LoadAddForm(sForm As FormSecond)
        Try
            sForm.Text = InterfaceStrings2.strFrInterfaceAddEntryto(sForm.InheritedItem.Text)
            sForm.myTextbox1.Text = sForm.InheritedItem.Text
            sForm.SID = sForm.InheritedItem.SID
            sForm.myButton5.Visible = False
            sForm.myCheckBox1.Enabled = False
            myInfo.IsShowAllGenericRights = False
            HideShowGenericChecks(sForm)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Public Sub AddChangeObject(sform As FormSecond)
        ' Opens a child window built with Text278 and does nothing else.
        Dim newForm As New FormSecond(sform)
        newForm.BuildForm(PrimaryStrings.Text278)
    End Sub

    Public Sub OkAddRight(sForm As FormSecond)
        ' Only the working list changes; the directory is written when the root window applies.
        DoAddRight(sForm)
        sForm.Close()
    End Sub

    ''' <summary>
    ''' The first kind that matches wins, tested generic, class, extended, property; a rule of no
    ''' listed kind leaves the tab unchanged.
    ''' </summary>
    Private Sub SetTab(sForm As FormSecond)
        Dim sRight As myActiveDirectoryAccessRule = sForm.InheritedItem.ActiveDirectoryRule
        If sRight.Right.IsGenericRight Then
            sForm.myTabControl1.SelectedTab = sForm.myTabPage1
        ElseIf sRight.Right.IsClassRight Then
            sForm.myTabControl1.SelectedTab = sForm.myTabPage2
        ElseIf sRight.Right.IsExtendedRight Then
            sForm.myTabControl1.SelectedTab = sForm.myTabPage3
        ElseIf sRight.Right.IsPropertyRight Then
            sForm.myTabControl1.SelectedTab = sForm.myTabPage4
        End If
    End Sub

    '::::::::::::::::::::::::COPY RIGHT TO OBJECT::::::::::::::::::::::::

    Public Sub CopyInheritance()
        Try
            ' Turns every inherited rule in arrItems into an own rule in memory: it loses its
            ' inherited mark and shows Labels.R as its source. IsinheritancePreserve then records
            ' the choice for SetBooleans.
            myInfo.Form.CurSet(True)
            CatchSelectedItem()
            For Each lItem As myListViewItem In myActDirSec.arrItems
                If lItem.ActiveDirectoryRule.IsInherited Then
                    lItem.ActiveDirectoryRule.IsInherited = False
                    lItem.ActiveDirectoryRule.InheritedFrom = Labels.R
                End If
            Next
            myInfo.IsinheritancePreserve = True
            FillListView1()
            SelectItem(myInfo.SelectedItem)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            myInfo.Form.CurSet(False)
        End Try
    End Sub

    '::::::::::::::::::::::::REMOVE RIGHT::::::::::::::::::::::::

    Public Sub AskRemoveInheritance()
        ' Skipped while ReloadAll runs; otherwise MessageAsker asks about clearing the inherited
        ' rules.
        If myInfo.IsFromAdjust Then Exit Sub
        Dim sAsk As New MessageAsker(myInfo.Form)
        sAsk.AskClearProhibit()
    End Sub

    Public Sub RemoveInheritance()
        Try
            ' Drops every inherited rule from arrItems and records with IsinheritancePreserve that
            ' they were removed rather than copied.
            myInfo.Form.CurSet(True)
            CatchSelectedItem()
            ' The loop runs backwards so RemoveAt does not shift items still to be visited.
            ' Example: with three items where indexes 1 and 2 are inherited, 2 goes first, then 1,
            ' and index 0 is left.
            For lInt_index As Integer = myActDirSec.arrItems.Count - 1 To 0 Step -1
                Dim sItem As myListViewItem = myActDirSec.arrItems(lInt_index)
                If sItem.ActiveDirectoryRule.IsInherited Then
                    myActDirSec.arrItems.RemoveAt(lInt_index)
                End If
            Next
            myInfo.IsinheritancePreserve = False
            FillListView1()
            SelectItem(myInfo.SelectedItem)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            myInfo.Form.CurSet(False)
        End Try
    End Sub

    Public Sub DoResetCheckbox()
        ' Setting the box back to checked makes SetBooleans see inheritance as unchanged for an
        ' object loaded as inheriting.
        myInfo.Form.myCheckBox1.Checked = True
    End Sub

    Public Sub RestoreInheritance()
        ' Re-links the working list with the parent's rules, then rebuilds list 1 and restores the
        ' selection.
        myInfo.Form.CurSet(True)
        CatchSelectedItem()
        CheckAgainstInheritance()
        FillListView1()
        SelectItem(myInfo.SelectedItem)
        myInfo.Form.CurSet(False)
    End Sub

    ''' <summary>
    ''' For each parent rule, the first item in arrItems that compares equal is turned back into an
    ''' inherited rule naming that parent; when none matches, AddInheritedRule appends one. Example:
    ''' a parent rule already copied onto the object as an own rule is converted in place, not added
    ''' a second time.
    ''' </summary>
    Public Sub CheckAgainstInheritance()
        Try
            For Each sParentInfo As AddAdParent In myActDirSec.arrInheritedRules
                Dim lBool_HasEquivalent As Boolean = False
                For Each sitem As myListViewItem In myActDirSec.arrItems
                    If sitem.ActiveDirectoryRule.CompareTo(sParentInfo.Rule, True) Then
                        sitem.ActiveDirectoryRule.ConvertToInherited(sParentInfo.DisName)
                        lBool_HasEquivalent = True
                        Exit For
                    End If
                Next
                If Not lBool_HasEquivalent Then AddInheritedRule(sParentInfo)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Private Sub AddInheritedRule(sParentInfo As AddAdParent)
        ' Builds a fresh row for the parent rule's identity, gives it a rule made from the
        ' parent's rule marked as inherited from that parent, adds the list-view attributes and
        ' appends it to arrItems.
        Dim lItem As myListViewItem = GetLitem.DoGet(sParentInfo.Rule.IdentityReference.Value)
        Dim lRight As New myActiveDirectoryAccessRule(sParentInfo.Rule, sParentInfo.Rule.arrInheritedRules)
        lRight.ConvertToInherited(sParentInfo.DisName)
        lRight.SetPropsAndBind(lItem)
        Dim sADListView As New ADListView(lItem, myInfo.Form.myListView1)
        sADListView.AddAttrs()
        myActDirSec.arrItems.Add(lItem)
    End Sub

    '::::::::::::::::::::::::GRID REACT::::::::::::::::::::::::

    Public Sub GridReact(sForm As FormSecond)
        ' Only one handler runs: the grids are tested in order 1 to 4 and the first visible one
        ' receives the click.
        If sForm.myDataGridView1.Visible Then
            GridReact1(sForm)
        ElseIf sForm.myDataGridView2.Visible Then
            GridReact2(sForm)
        ElseIf sForm.myDataGridView3.Visible Then
            GridReact3(sForm)
        ElseIf sForm.myDataGridView4.Visible Then
            GridReact4(sForm)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the mouse pointer, in grid client coordinates, lies inside a 13 by 13
    ''' box at the cell's content origin shifted one pixel left. Example: cell at X 100 with content
    ''' at X 4 gives a box covering X 103 to 115. Any other position returns False, and the
    ''' GridReact handlers then stop, so clicks beside the box change nothing.
    ''' </summary>
    Public Function CheckCursor(sDataGrid As myDataGridView, sCell As myDataGridViewCheckBoxCell) As Boolean
        Try
            Dim lPoint As Point = sDataGrid.PointToClient(Cursor.Position)
            Dim lrectangle As New Rectangle(sCell.CellBounds.X + sCell.ContentBounds.X - 1, sCell.CellBounds.Y + sCell.ContentBounds.Y, 13, 13)
            If Not lrectangle.Contains(lPoint) Then Exit Function
            Return True
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Function

    Public Sub SetCheckBoxes(sform As FormSecond, sIsChecked As Boolean)
        ' Stores the choice and shows or hides the six optional generic rows to match.
        myInfo.IsShowAllGenericRights = sIsChecked
        HideShowGenericChecks(sform)
    End Sub

    '::::::::::::::::::::::::EDIT RIGHT::::::::::::::::::::::::
    Public Sub EditChangeObject(sform As FormSecond)
        ' Opens a child window built with Text257 and does nothing else.
        Dim newForm As New FormSecond(sform)
        newForm.BuildForm(PrimaryStrings.Text257)
    End Sub

    '::::::::::::::::::::::::LOAD FORMS::::::::::::::::::::::::

    Public Sub LoadEditItem(sForm As FormSecond)
        ' The four grids are built from the catalogues first, because each fill step looks for
        ' rows already in them; the generic row visibility is applied last.
        LoadGridView1(sForm)
        LoadGridView2(sForm)
        LoadGridView3(sForm)
        LoadGridView4(sForm)
        FillGridView1(sForm)
        FillGridView2(sForm)
        FillGridView3(sForm)
        FillGridView4(sForm)
        HideShowGenericChecks(sForm)
    End Sub

    Public Sub DoButton(sButton As myButton)
        ' Apply and OK are recognised by the button's text, every other button by its Name; the
        ' first match wins and an unknown button does nothing. Any error is reported through
        ' ErrControl.
        Try
            If sButton.Text = InterfaceStrings2.strFrInterfaceApply Then
                ApplyRoot()
            ElseIf sButton.Text = InterfaceStrings2.strFrInterfaceOk Then
                OkRoot()
            ElseIf sButton.Name = LabelStrings.LabelText038 Then
                Dim newForm As New FormSecond(myInfo.Form)
                newForm.BuildForm(PrimaryStrings.Text242)
            ElseIf sButton.Name = LabelStrings.LabelText039 Then           'RemoveObject
                RemoveObject()
            ElseIf sButton.Name = LabelStrings.LabelText042 Then           'CopyObject
                CopyObject()
            ElseIf sButton.Name = LabelStrings.LabelText044 Then           'ReplaceObject
                ReplaceObject()
            ElseIf sButton.Name = LabelStrings.LabelText045 Then           'CopyRule
                CopyRule()
            ElseIf sButton.Name = LabelStrings.LabelText046 Then           'ReplaceRule
                ReplaceRule()
            ElseIf sButton.Name = LabelStrings.LabelText001 Then
                Dim newForm As New FormSecond(myInfo.Form)
                newForm.BuildForm(PrimaryStrings.Text258)
            ElseIf sButton.Name = LabelStrings.LabelText040 Then
                Dim newForm As New FormSecond(myInfo.Form)
                newForm.BuildForm(PrimaryStrings.Text262)
            ElseIf sButton.Name = LabelStrings.LabelText041 Then           'RemoveRule
                RemoveRight()
            ElseIf sButton.Name = LabelStrings.LabelText043 Then           'Change owner
                ChangeOwner()
            ElseIf sButton.Name = LabelStrings.LabelText047 Then           'CopyObject to remote
                CopyObjectToRemote()
            ElseIf sButton.Name = LabelStrings.LabelText048 Then           'CopyRule to remote
                CopyRuleToRemote()
            ElseIf sButton.Name = LabelStrings.LabelText049 Then           'Reload
                ReloadAll(False)
            End If
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::COPY OBJECT::::::::::::::::::::::::

    Public Sub CopyObject()
        ' Opens the copy-object window only when a principal is selected in list 1.
        If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim newForm As New FormSecond(myInfo.Form)
        newForm.BuildForm(PrimaryStrings.Text243)
    End Sub

    Public Sub ReplaceObject()
        ' Opens the replace-object window only when a principal is selected in list 1.
        If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim newForm As New FormSecond(myInfo.Form)
        newForm.BuildForm(PrimaryStrings.Text244)
    End Sub

    '::::::::::::::::::::::::COPY RULE::::::::::::::::::::::::

    Public Sub CopyRule()
        ' Opens the copy-rule window only when a rule is selected in list 2.
        If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
        Dim newForm As New FormSecond(myInfo.Form)
        newForm.BuildForm(PrimaryStrings.Text245)
    End Sub

    '::::::::::::::::::::::::REPLACE RULE::::::::::::::::::::::::

    Public Sub ReplaceRule()
        ' Opens the replace-rule window only when a rule is selected in list 2.
        If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
        Dim newForm As New FormSecond(myInfo.Form)
        newForm.BuildForm(PrimaryStrings.Text246)
    End Sub

    '::::::::::::::::::::::::COPY OBJECT TO REMOTE::::::::::::::::::::::::

    Public Sub CopyObjectToRemote()
        ' Opens the remote copy window for principals only when one is selected in list 1.
        If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim newForm As New FormSecond(myInfo.Form)
        newForm.BuildForm(PrimaryStrings.Text260)
    End Sub

    '::::::::::::::::::::::::COPY RULE TO REMOTE::::::::::::::::::::::::

    Public Sub CopyRuleToRemote()
        ' Opens the remote copy window for rules only when one is selected in list 2.
        If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
        Dim newForm As New FormSecond(myInfo.Form)
        newForm.BuildForm(PrimaryStrings.Text261)
    End Sub

    '::::::::::::::::::::::::ADD TO LISTVIEW::::::::::::::::::::::::

    Public Sub AddToListView(slItem As myListViewItem)
        Try
            ' Adds a principal picked elsewhere. Its SID is read from the attribute named by
            ' strFrObjectSID; text that cannot be parsed as a SID throws and is reported, and
            ' nothing is added.
            Dim sADEntry As New ADEntry(slItem)
            Dim sSID As New System.Security.Principal.SecurityIdentifier(sADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID))
            ' The new principal starts with one Allow GenericRead rule with no object type and no
            ' inheritance, so it has a rule through which it appears in list 1.
            Dim sRule As New myActiveDirectoryAccessRule(sSID, System.DirectoryServices.ActiveDirectoryRights.GenericRead,
                                                         System.Security.AccessControl.AccessControlType.Allow, System.Guid.Empty,
                                                         System.DirectoryServices.ActiveDirectorySecurityInheritance.None, System.Guid.Empty)
            sRule.SetPropsAndBind(slItem)
            Helpers.ToPageHelper.RegenerateItem(slItem, myInfo.Form.myListView1)
            slItem.ActiveDirectoryRule.IsAdded = True
            myActDirSec.arrItems.Add(slItem)
            ' The tracker is run right after the append and before the views are rebuilt.
            myRuleChanges.CheckArrItems(myActDirSec, slItem)
            RefillListViews()
            slItem.Selected = True
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::REMOVE ITEMS::::::::::::::::::::::::

    Public Sub RemoveObject()
        Try
            ' Refuses to remove a principal that has any inherited rule, showing a message
            ' instead; otherwise every item with that text is removed from arrItems.
            If myInfo.Form.myListView1.SelectedItems.Count = 0 Then Exit Sub
            Dim slItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
            For Each lItem As myListViewItem In myActDirSec.arrItems
                If lItem.Text = slItem.Text AndAlso lItem.ActiveDirectoryRule.IsInherited Then
                    Dim sAsk As New MessageAsker(myInfo.Form)
                    sAsk.AskMessageBox(InterfaceStrings.strFrInterfacecannotberemovedbecausetheobjecthasinheritedrights(lItem.Text), InterfaceStrings2.strFrInterfaceInformation)
                    Exit Sub
                End If
            Next
            ' Backwards, so RemoveAt does not skip the item after each one removed. Example: a
            ' principal with rules at indexes 0 and 1 loses 1 first, then 0.
            For lInt_index As Integer = myActDirSec.arrItems.Count - 1 To 0 Step -1
                Dim lItem As myListViewItem = myActDirSec.arrItems(lInt_index)
                If lItem.Text = slItem.Text Then myActDirSec.arrItems.RemoveAt(lInt_index)
            Next
            RefillListViews()
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Public Sub RemoveRight()
        Try
            ' Each selected rule is handled on its own: an inherited rule only shows a message,
            ' any other removes the first arrItems item that compares equal to it.
            If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
            For Each lListViewItem As myListViewItem In myInfo.Form.myListView2.SelectedItems
                If lListViewItem.ActiveDirectoryRule.IsInherited Then
                    Dim sAsk As New MessageAsker(myInfo.Form)
                    sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceTherightcannotberemovedbecauseitisinherited, InterfaceStrings2.strFrInterfaceInformation)
                Else
                    For lInt_Index As Integer = myActDirSec.arrItems.Count - 1 To 0 Step -1
                        Dim sListViewItem As myListViewItem = myActDirSec.arrItems(lInt_Index)
                        ' Only the first match is removed, so two identical rules need two
                        ' removals.
                        If sListViewItem.ActiveDirectoryRule.CompareTo(lListViewItem.ActiveDirectoryRule, True) Then
                            myActDirSec.arrItems.RemoveAt(lInt_Index)
                            Exit For
                        End If
                    Next
                    RefillListViews()
                End If
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::CHANGE OWNER::::::::::::::::::::::::

    Public Sub ChangeOwner()
        ' Opens a child window built with Text241; the owner reaches textbox 1 through
        ' AddToRootForm and is written on apply.
        Dim newForm As New FormSecond(myInfo.Form)
        newForm.BuildForm(PrimaryStrings.Text241)
    End Sub

    '::::::::::::::::::::::::BUTTONS FROM SEARCHAD::::::::::::::::::::::::

    Public Sub FromSearchAd(sFormType As BuildType, slItem As myListViewItem)
        ' Routes the object picked in the search window by the window's type; any other type does
        ' nothing.
        If sFormType.TypeIsSearchAdAndSecurityAddObject Then
            AddToListView(slItem)
        ElseIf sFormType.TypeIsSearchAdAndSecurityCopyObject Then
            DoCopyObject(slItem)
        ElseIf sFormType.TypeIsSearchAdAndSecurityReplaceObject Then
            DoReplaceObject(slItem)
        ElseIf sFormType.TypeIsSearchAdAndSecurityCopyRule Then
            DoCopyRules(slItem)
        ElseIf sFormType.TypeIsSearchAdAndSecurityReplaceRule Then
            DoReplaceRules(slItem)
        End If
    End Sub

    '::::::::::::::::::::::::COPY OBJECT TO OBJECT::::::::::::::::::::::::

    Public Sub DoCopyObject(slItem As myListViewItem)
        ' Gives slItem a copy of every rule of the principal selected in list 1, rebound to
        ' slItem's SID, then runs the tracker, rebuilds list 1 and selects slItem.
        Dim sSelItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
        CreateItems(slItem, CopyRulesToArray(slItem, sSelItem))
        myRuleChanges.CheckArrItems(myActDirSec, slItem)
        FillListView1()
        SelectItem(slItem)
    End Sub

    '::::::::::::::::::::::::REPLACE OBJECT TO OBJECT::::::::::::::::::::::::

    Public Sub DoReplaceObject(slItem As myListViewItem)
        ' The same copy as DoCopyObject, after which RemoveObject removes the principal still
        ' selected in list 1. When that principal has an inherited rule, RemoveObject only shows
        ' its message, so the copies stay and the source stays as well.
        Dim sSelItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
        CreateItems(slItem, CopyRulesToArray(slItem, sSelItem))
        RemoveObject()
        myRuleChanges.CheckArrItems(myActDirSec, slItem)
        FillListView1()
        SelectItem(slItem)
    End Sub

    '::::::::::::::::::::::::COPY RULE TO OBJECT::::::::::::::::::::::::

    Public Sub DoCopyRules(slItem As myListViewItem)
        Try
            ' Each rule selected in list 2 is copied onto slItem with slItem's SID and the same
            ' rights, type, object type and inheritance.
            If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
            For Each sSelItem As myListViewItem In myInfo.Form.myListView2.SelectedItems
                CreateItem(slItem, CopyRuleToRule(slItem, sSelItem))
            Next
            myRuleChanges.CheckArrItems(myActDirSec, slItem)
            FillListView1()
            SelectItem(slItem)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::REPLACE RULE TO OBJECT::::::::::::::::::::::::

    Public Sub DoReplaceRules(slItem As myListViewItem)
        Try
            ' Each selected rule is copied onto slItem, and RemoveRight then acts on the rules
            ' still selected in list 2.
            If myInfo.Form.myListView2.SelectedItems.Count = 0 Then Exit Sub
            For Each sSelItem As myListViewItem In myInfo.Form.myListView2.SelectedItems
                CreateItem(slItem, CopyRuleToRule(slItem, sSelItem))
                RemoveRight()
            Next
            myRuleChanges.CheckArrItems(myActDirSec, slItem)
            FillListView1()
            SelectItem(slItem)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::CREATE ITEMS::::::::::::::::::::::::

    Public Function CopyRulesToArray(slItem As myListViewItem, sSelItem As myListViewItem) As ArrayList
        ' Walks arrItems backwards, so the new rules come out in reverse of their list order. Each
        ' rule of the source principal becomes a new rule for slItem's SID through CopyRuleToRule.
        Dim lArrRules As New ArrayList
        Try
            For lInt_index As Integer = myActDirSec.arrItems.Count - 1 To 0 Step -1
                Dim selItem As myListViewItem = myActDirSec.arrItems(lInt_index)
                If selItem.Text = sSelItem.Text Then
                    Dim lRule As myActiveDirectoryAccessRule = CopyRuleToRule(slItem, selItem)
                    lArrRules.Add(lRule)
                End If
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
        Return lArrRules
    End Function

    Public Function CopyRuleToRule(slItem As myListViewItem, sSelItem As myListViewItem) As myActiveDirectoryAccessRule
        ' Stays Nothing when the SID cannot be read or the rule cannot be built; the error is
        ' reported.
        Dim lRule As myActiveDirectoryAccessRule = Nothing
        Try
            ' The target's SID is read from the attribute named by strFrObjectSID; everything else
            ' is taken from the source rule.
            Dim lADEntry As New ADEntry(slItem)
            Dim lSID As New System.Security.Principal.SecurityIdentifier(lADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID))
            Dim lAddDomain As AddDomain = sSelItem.AddDomain
            Dim lActiveDirectoryRule As myActiveDirectoryAccessRule = sSelItem.ActiveDirectoryRule
            lRule = New myActiveDirectoryAccessRule(lSID, lActiveDirectoryRule.ActiveDirectoryRights,
                                                               lActiveDirectoryRule.AccessControlType, lActiveDirectoryRule.ObjectType,
                                                               lActiveDirectoryRule.InheritanceType, lActiveDirectoryRule.InheritedObjectType)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
        Return lRule
    End Function

    Public Sub CreateItems(slItem As myListViewItem, sArrRules As ArrayList)
        Try
            ' Each rule is added through CreateItem, which reports its own errors.
            For Each sRule As myActiveDirectoryAccessRule In sArrRules
                CreateItem(slItem, sRule)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Public Sub CreateItem(slItem As myListViewItem, sRule As myActiveDirectoryAccessRule)
        Try
            ' A stripped clone of the target row is regenerated for list 1, bound to the rule,
            ' marked as added and appended to arrItems.
            Dim lNewItem As myListViewItem = slItem.CloneAndStrip
            Helpers.ToPageHelper.RegenerateItem(lNewItem, myInfo.Form.myListView1)
            sRule.SetPropsAndBind(lNewItem)
            lNewItem.ActiveDirectoryRule.IsAdded = True
            myActDirSec.arrItems.Add(lNewItem)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::COPY OBJECT TO REMOTE::::::::::::::::::::::::

    Public Sub ApplyCopyObjectToObject()
        ' The copy path: InstCopy opens the target object, the chosen rules are gathered into the
        ' target's list, and DoRules writes them.
        If Not InstCopy() Then Exit Sub
        GetObjectRules()
        DoRules()
    End Sub

    Public Sub ApplyCopyRuleToObject()
        ' As ApplyCopyObjectToObject, but only the rules selected in list 2 are gathered.
        If Not InstCopy() Then Exit Sub
        GetObjectRule()
        DoRules()
    End Sub

    Public Sub OkCopyObjectToObject()
        ' As ApplyCopyObjectToObject, then the copy window is closed.
        If Not InstCopy() Then Exit Sub
        GetObjectRules()
        DoRules()
        myCopy.Form.Close()
    End Sub

    Public Sub OkCopyRuleToObject()
        ' As ApplyCopyRuleToObject, then the copy window is closed.
        If Not InstCopy() Then Exit Sub
        GetObjectRule()
        DoRules()
        myCopy.Form.Close()
    End Sub

    Public Function InstCopy() As Boolean
        ' Needs a non-empty label 1, which holds the picked target, and a selected item in the
        ' copy window's list 1; otherwise it returns False and nothing is copied.
        If myCopy.Form.myLabel1.Text = String.Empty Then Exit Function
        If myCopy.Form.myListView1.SelectedItems.Count = 0 Then Exit Function
        myCopy.InheritedLitem = myCopy.Form.myListView1.SelectedItem
        ' The target's security is read into an ADSec of its own, not bound to any list view.
        myCopy.ActDirSec = New ADSec(myCopy.InheritedLitem, True)
        Return True
    End Function

    Public Sub GetObjectRules()
        ' Every rule in arrItems whose principal is among the root window's selected principals is
        ' added to the target.
        If myCopy.InheritedLitem Is Nothing Then Exit Sub
        If myCopy.Lview1SelItems.Count = 0 Then Exit Sub
        For Each lViewItemSelected1 As myListViewItem In myActDirSec.arrItems
            For Each lViewItemSelected2 As myListViewItem In myCopy.Lview1SelItems
                If lViewItemSelected1.Text = lViewItemSelected2.Text Then
                    AddRule(lViewItemSelected1)
                End If
            Next
        Next
    End Sub

    Public Sub GetObjectRule()
        ' Adds the rules selected in the root window's list 2.
        If myCopy.InheritedLitem Is Nothing Then Exit Sub
        If myCopy.Lview2SelItems.Count = 0 Then Exit Sub
        For Each lViewItemSelected As myListViewItem In myCopy.Lview2SelItems
            AddRule(lViewItemSelected)
        Next
    End Sub

    Public Sub AddRule(slItem As myListViewItem)
        If slItem Is Nothing Then Exit Sub
        ' The rule is rebound to the clone and marked as an own, added rule, so a rule inherited
        ' on the source becomes an explicit rule on the target.
        Dim lViewItemSelected1a As myListViewItem = slItem.CloneAndStrip
        lViewItemSelected1a.ActiveDirectoryRule.SetPropsAndBind(lViewItemSelected1a)
        lViewItemSelected1a.ActiveDirectoryRule.IsInherited = False
        lViewItemSelected1a.ActiveDirectoryRule.IsAdded = True
        myCopy.ActDirSec.arrItems.Add(lViewItemSelected1a)
    End Sub

    Public Sub DoRules()
        Try
            ' DoAllFromForm runs once for each principal selected in the root window's list 1,
            ' with no inheritance change and the target's own owner. Example: two selected
            ' principals give two writes; none selected gives none.
            If myCopy.InheritedLitem Is Nothing Then Exit Sub
            If myCopy.Lview1SelItems Is Nothing Then Exit Sub
            For Each lViewitemSelected As myListViewItem In myCopy.Lview1SelItems
                myCopy.ArrCheck.CheckArrItems(myCopy.ActDirSec, lViewitemSelected)
                myCopy.ActDirSec.DoAllFromForm(False, False, False, myCopy.ActDirSec.OwnerItem.Text)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            ' The target's connection is closed and Finish runs even after an error.
            myCopy.ActDirSec.DoCloseConn()
            Dim lFinish As New Finish
            lFinish.DoFinish()
        End Try
    End Sub

    '::::::::::::::::::::::::ADD TO FORM TEXTBOX::::::::::::::::::::::::

    Public Sub AddToRootForm(strText As String)
        ' SetAll writes this text as the owner on the next apply.
        myInfo.Form.myTextbox1.Text = strText
    End Sub

    Public Sub AddToSecondForm(sForm As FormSecond, slItem As myListViewItem, strText As String)
        ' The SID stored here is what the Apply structure later uses to find the principal's row
        ' in arrItems.
        sForm.myTextbox1.Text = strText
        sForm.SID = New ADEntry(slItem).RetAttrToString(LocalizedStrings.strFrObjectSID)
    End Sub

    '::::::::::::::::::::::::DOES COMBOBOX::::::::::::::::::::::::

    Public Sub ComboBox(sForm As FormSecond)
        ' For ier the checkbox is cleared and disabled; for any other entry it is enabled with its
        ' check state left as it was.
        If CType(sForm.myComboBox1.SelectedItem, AddRight).StringApplyTo.ToLower(System.Globalization.CultureInfo.CurrentCulture) = ApplyToNames.ier.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
            sForm.myCheckBox1.Checked = 0
            sForm.myCheckBox1.Enabled = 0
        Else
            sForm.myCheckBox1.Enabled = 1
        End If
    End Sub

    '::::::::::::::::::::::::SETS CELLS::::::::::::::::::::::::

    Public Sub ClearAllItem(sForm As FormSecond)
        ' Clears all four grids.
        ClearAll(sForm.myDataGridView1)
        ClearAll(sForm.myDataGridView2)
        ClearAll(sForm.myDataGridView3)
        ClearAll(sForm.myDataGridView4)
    End Sub

    ''' <summary>
    ''' Sets a pair of cells after a click in column 1 or 2, skipping gray cells. Example: column 1
    ''' with sBoolTrue False makes cell 1 True and cell 2 False; column 1 with sBoolTrue True only
    ''' clears cell 1. Column 2 mirrors this: False sets cell 2 and clears cell 1, True clears cell
    ''' 2.
    ''' </summary>
    Public Sub SetCells(sIntColumn As Integer, sBoolTrue As Boolean, sCell1 As myDataGridViewCheckBoxCell, sCell2 As myDataGridViewCheckBoxCell)
        Try
            If sIntColumn = 1 Then
                If Not sBoolTrue Then
                    If Not sCell1.IsGray Then sCell1.Value = True
                    If Not sCell2.IsGray Then sCell2.Value = False
                ElseIf Not sCell1.IsGray Then
                    sCell1.Value = False
                End If
            Else
                If Not sBoolTrue Then
                    If Not sCell1.IsGray Then sCell1.Value = False
                    If Not sCell2.IsGray Then sCell2.Value = True
                ElseIf Not sCell2.IsGray Then
                    sCell2.Value = False
                End If
            End If
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub
    '::::::::::::::::::::::::RELOADS ITEMS::::::::::::::::::::::::

    Public Sub Reload(sForm As FormSecond)
        ' Rebuilds list 1 from arrItems and selects the principal of the add or edit window by
        ' text; list 2 is not rebuilt here.
        Try
            FillListView1()
            Dim sListItem As myListViewItem = Nothing
            For Each lListViewItem As myListViewItem In myInfo.Form.myListView1.Items
                If lListViewItem.Text = sForm.InheritedItem.Text Then
                    sListItem = lListViewItem
                    Exit For
                End If
            Next
            If sListItem Is Nothing Then Exit Sub
            sListItem.Selected = True
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::LOADS GRID :::::::::::::::::::::::::::

    Public Sub LoadGridView1(sForm As FormSecond)
        Try
            ' One row per entry of ArrADGenericRights, in the catalogue's order.
            sForm.myDataGridView1.SuspendLayout()
            sForm.myDataGridView1.Rows.Clear()
            For lInt_index As Integer = 0 To Arrs.ArrADGenericRights().Count - 1
                sForm.myDataGridView1.Rows.Add(GenericRow(CType(Arrs.ArrADGenericRights()(lInt_index), AddRight)))
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            sForm.myDataGridView1.ResumeLayout()
        End Try
    End Sub

    Public Sub LoadGridView2(sForm As FormSecond)
        Try
            ' Two rows per class right, built with True and then False, skipping the entry whose
            ' display name is ieu. Example: five class rights, one of them ieu, give eight rows.
            sForm.myDataGridView2.SuspendLayout()
            sForm.myDataGridView2.Rows.Clear()
            For Each sArr As AddRight In Helpers.MustHaveHelper.ArrClassRights
                If sArr.DisplayName <> ApplyToNames.ieu Then
                    sForm.myDataGridView2.Rows.Add(ClassRow(sArr, True))
                    sForm.myDataGridView2.Rows.Add(ClassRow(sArr, False))
                End If
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            sForm.myDataGridView2.ResumeLayout()
        End Try
    End Sub

    Public Sub LoadGridView3(sForm As FormSecond)
        Try
            ' Two rows per extended right, built with True and then False.
            sForm.myDataGridView3.SuspendLayout()
            sForm.myDataGridView3.Rows.Clear()
            For Each sArr As AddRight In Helpers.MustHaveHelper.ArrExtendedRights
                sForm.myDataGridView3.Rows.Add(RightsRow(sArr, True))
                sForm.myDataGridView3.Rows.Add(RightsRow(sArr, False))
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            sForm.myDataGridView3.ResumeLayout()
        End Try
    End Sub

    Public Sub LoadGridView4(sForm As FormSecond)
        Try
            ' Two rows per property right, built with True and then False.
            sForm.myDataGridView4.SuspendLayout()
            sForm.myDataGridView4.Rows.Clear()
            For Each sArr As AddRight In Helpers.MustHaveHelper.ArrPropertyRights
                sForm.myDataGridView4.Rows.Add(RightsRow(sArr, True))
                sForm.myDataGridView4.Rows.Add(RightsRow(sArr, False))
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        Finally
            sForm.myDataGridView4.ResumeLayout()
        End Try
    End Sub

    '::::::::::::::::::::::::GRID REACT 1::::::::::::::::::::::::

    Public Sub GridReact1(sForm As FormSecond)
        Try
            ' Handles a click in grid 1: only the first selected cell from column 1 onward is
            ' processed, and a click outside the checkbox stops at once.
            Dim sProp_DataGrid1 As myDataGridView = sForm.myDataGridView1
            Dim lRow As myDataGridViewRow = sProp_DataGrid1.CurrentRow
            Dim strRightName As String = lRow.Right.RightName
            sForm.myLabel1.Text = lRow.Right.Description
            For lInt_Column As Integer = 1 To lRow.Cells.Count - 1
                If Not lRow.Cells(lInt_Column).Selected Then Continue For
                Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(lInt_Column)
                If Not CheckCursor(sProp_DataGrid1, lCell) Then Exit Sub
                ' The new state is taken as the negation of the cell's current editing value, the
                ' value before this click applies.
                Dim Bool_Checked As Boolean = Not CBool(lCell.EditingCellFormattedValue)
                ' Allow and Deny exclude each other on a row, so the cell in the other column is
                ' cleared unless gray. Example: a click in column 2 clears column 1.
                Dim lIntOtherColumn As Integer = 2
                If lInt_Column = 2 Then lIntOtherColumn = 1
                If Not CType(lRow.Cells(lIntOtherColumn), myDataGridViewCheckBoxCell).IsGray Then lRow.Cells(lIntOtherColumn).Value = False
                'GenericRules
                GenericAll(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                ' Each of these helpers returns at once unless strRightName is its own row, so at
                ' most one of them acts; DoAllExceptFull instead acts for every row except ixn.
                GenericRead(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                GenericWrite(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                GenericExecute(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                ListChildren(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                ReadProperty(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                WriteProperty(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                ReadControl(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                AllValidatedRightsPropSet(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                ExtendedRight(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                DoAllExceptFull(sForm, strRightName, lInt_Column, lIntOtherColumn, Bool_Checked)
                'Other grid changes in case of generic changes
                OtherGridsFromGeneric(sForm, strRightName, lInt_Column, Bool_Checked)
                ' Runs after the other grids have been updated and, on an uncheck, clears ixn in
                ' the clicked column.
                OtherGenericGrid(sForm, strRightName, lInt_Column, Bool_Checked)
                'End of changes to other grids
                Exit Sub
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::GRID REACT 1 HELPERS ::::::::::::::::::::::::

    Public Sub GenericAll(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Nothing in the other column is touched here; GridReact1 already cleared the same row
        ' there.
        If strRightName <> HomeRightsSets.ixn Then Exit Sub
        ' Checking sets every row of the column and unchecking clears every row, then ixo and ixp
        ' are cleared in it.
        If sBoolCheck Then
            SetAllChecked(sForm.myDataGridView1, sIntColumn)
        Else
            SetAllUnChecked(sForm.myDataGridView1, sIntColumn)
        End If
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixo, sIntColumn)
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixp, sIntColumn)
    End Sub

    Public Sub GenericRead(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        If strRightName <> HomeRightsSets.ixq Then Exit Sub
        ' Checking ixq checks its parts ixr, ixs, ixt and ixu, and ixw follows only when ixv is
        ' also checked in this column. Unchecking ixq clears the same parts.
        If sBoolCheck Then
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntColumn)
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn)
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn)
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn)
        End If
        ' ixw in the other column is cleared on both check and uncheck.
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntOther)
    End Sub

    Public Sub GenericWrite(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        If strRightName <> HomeRightsSets.ixv Then Exit Sub
        ' Checking ixv checks a, ixu and A, and ixw follows only when ixq is also checked.
        ' Unchecking ixv clears a, ixu and A.
        If sBoolCheck Then
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn)
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn)
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.A, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.A, sIntColumn)
        End If
        ' ixw in the other column is cleared on both check and uncheck.
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntOther)
    End Sub

    Public Sub GenericExecute(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Checking ixr checks ixs and ixu, then ixq when ixt is also checked and ixv when a and A
        ' are both checked. Unchecking clears ixs, ixu, ixq and ixv. Example: with ixt already in
        ' column 1, checking ixr there sets ixs, ixu and ixq.
        If strRightName <> HomeRightsSets.ixr Then Exit Sub
        If sBoolCheck Then
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn)
            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.A, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
        End If
        ' ixq and ixv are cleared in the other column whatever the click.
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntOther)
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntOther)
    End Sub

    Public Sub ListChildren(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Checking ixs checks ixq when ixt and ixu are both checked and ixr when ixu is;
        ' unchecking clears ixq and ixr, which are cleared in the other column either way.
        If strRightName <> HomeRightsSets.ixs Then Exit Sub
        If sBoolCheck Then
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntColumn)
        End If
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntOther)
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntOther)
    End Sub

    Public Sub ReadProperty(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Checking ixt completes ixq when ixu and ixs are both checked; unchecking clears ixq, and
        ' ixq is cleared in the other column either way.
        If strRightName <> HomeRightsSets.ixt Then Exit Sub
        If sBoolCheck Then
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
        End If
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntOther)
    End Sub

    Public Sub WriteProperty(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Checking a completes ixv when ixu and A are both checked; unchecking clears ixv, and ixv
        ' is cleared in the other column either way.
        If strRightName <> HomeRightsSets.a Then Exit Sub
        If sBoolCheck Then
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.A, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
        End If
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntOther)
    End Sub

    Public Sub ReadControl(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Checking ixu can complete three rows: ixq with ixt and ixs, ixv with a and A, and ixr
        ' with ixs. Unchecking clears all three, and all three are cleared in the other column
        ' either way.
        If strRightName <> HomeRightsSets.ixu Then Exit Sub
        If sBoolCheck Then
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.A, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntColumn)
        End If
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntOther)
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntOther)
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixr, sIntOther)
    End Sub

    Public Sub AllValidatedRightsPropSet(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Checking A completes ixv when a and ixu are both checked; unchecking clears ixv, and ixv
        ' is cleared in the other column either way.
        If strRightName <> HomeRightsSets.A Then Exit Sub
        If sBoolCheck Then
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
        Else
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
        End If
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntOther)
    End Sub

    Public Sub ExtendedRight(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Checking ixw completes ixv when a, ixu and A are checked and ixq when ixs, ixt and ixu
        ' are. Unchecking clears nothing in this column, while ixv and ixq are cleared in the
        ' other column either way.
        If strRightName <> HomeRightsSets.ixw Then Exit Sub
        If sBoolCheck Then
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.A, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
            If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixs, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn) AndAlso
            IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixu, sIntColumn) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
        End If
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntOther)
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntOther)
    End Sub

    Public Sub DoAllExceptFull(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        If strRightName = HomeRightsSets.ixn Then Exit Sub
        If sBoolCheck Then
            ' The flag turns True as soon as one catalogue row is found unchecked in this column;
            ' ixn is checked only when the loop finds none.
            Dim Bool_IsAllChecked As Boolean = False
            For Each lArr As AddRight In Arrs.ArrADGenericRights()
                If Not IsGenericChecked(sForm.myDataGridView1, lArr.RightName, sIntColumn) Then
                    Bool_IsAllChecked = True
                    Exit For
                End If
            Next
            If Not Bool_IsAllChecked Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
        End If
        ' ixn in the other column is cleared after any click except on ixo or ixp.
        If strRightName <> HomeRightsSets.ixo AndAlso strRightName <> HomeRightsSets.ixp Then _
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntOther)
    End Sub

    Public Sub OtherGridsFromGeneric(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sBoolCheck As Boolean)
        ' The five-argument IsGenericChecked is given the clicked right and its new state; the
        ' three-argument form used below for the other column reads the grid alone.
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn, strRightName, sBoolCheck) Then
            SetAllChecked(sForm.myDataGridView2, sIntColumn)
            SetAllChecked(sForm.myDataGridView3, sIntColumn)
            SetAllChecked(sForm.myDataGridView4, sIntColumn)
        End If
        ' Upper rows of grid 4 follow ixq or ixt, lower rows follow ixv or a; grid 3 upper rows
        ' follow ixq or ixw, lower rows ixv or ixw; grid 2 upper rows follow b and lower rows B.
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn, strRightName, sBoolCheck) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn, strRightName, sBoolCheck) Then
            SetAllChecked(sForm.myDataGridView4, sIntColumn, True)
        Else
            SetAllUnChecked(sForm.myDataGridView4, sIntColumn, True)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn, strRightName, sBoolCheck) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn, strRightName, sBoolCheck) Then
            SetAllChecked(sForm.myDataGridView4, sIntColumn, False)
        Else
            SetAllUnChecked(sForm.myDataGridView4, sIntColumn, False)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn, strRightName, sBoolCheck) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn, strRightName, sBoolCheck) Then
            SetAllChecked(sForm.myDataGridView3, sIntColumn, True)
        Else
            SetAllUnChecked(sForm.myDataGridView3, sIntColumn, True)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn, strRightName, sBoolCheck) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn, strRightName, sBoolCheck) Then
            SetAllChecked(sForm.myDataGridView3, sIntColumn, False)
        Else
            SetAllUnChecked(sForm.myDataGridView3, sIntColumn, False)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.b, sIntColumn, strRightName, sBoolCheck) Then
            SetAllChecked(sForm.myDataGridView2, sIntColumn, True)
        Else
            SetAllUnChecked(sForm.myDataGridView2, sIntColumn, True)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.B, sIntColumn, strRightName, sBoolCheck) Then
            SetAllChecked(sForm.myDataGridView2, sIntColumn, False)
        Else
            SetAllUnChecked(sForm.myDataGridView2, sIntColumn, False)
        End If
        ' The same rules are applied again to the other column from grid 1's current state,
        ' because the click may have cleared cells there. Example: allowing ixt after it was
        ' denied clears it in column 2, so grid 4's upper rows in column 2 are cleared unless ixq
        ' is still checked there.
        Dim Other As Integer = 2
        If sIntColumn = 2 Then Other = 1
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, Other) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, Other) Then
            SetAllChecked(sForm.myDataGridView4, Other, True)
        Else
            SetAllUnChecked(sForm.myDataGridView4, Other, True)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, Other) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, Other) Then
            SetAllChecked(sForm.myDataGridView4, Other, False)
        Else
            SetAllUnChecked(sForm.myDataGridView4, Other, False)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, Other) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, Other) Then
            SetAllChecked(sForm.myDataGridView3, Other, True)
        Else
            SetAllUnChecked(sForm.myDataGridView3, Other, True)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, Other) Or
        IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, Other) Then
            SetAllChecked(sForm.myDataGridView3, Other, False)
        Else
            SetAllUnChecked(sForm.myDataGridView3, Other, False)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.b, Other) Then
            SetAllChecked(sForm.myDataGridView2, Other, True)
        Else
            SetAllUnChecked(sForm.myDataGridView2, Other, True)
        End If
        If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.B, Other) Then
            SetAllChecked(sForm.myDataGridView2, Other, False)
        Else
            SetAllUnChecked(sForm.myDataGridView2, Other, False)
        End If
    End Sub

    Public Sub OtherGenericGrid(sForm As FormSecond, strRightName As String, sIntColumn As Integer, sBoolCheck As Boolean)
        ' Only an uncheck acts, and never on ixn, ixo or ixp; any other unchecked row clears ixn
        ' in that column.
        If sBoolCheck Then Exit Sub
        If strRightName = HomeRightsSets.ixn Then Exit Sub
        If strRightName = HomeRightsSets.ixo Then Exit Sub
        If strRightName = HomeRightsSets.ixp Then Exit Sub
        SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
    End Sub

    '::::::::::::::::::::::::GRID REACT 2::::::::::::::::::::::::

    Public Sub GridReact2(sForm As FormSecond)
        Try
            ' Handles a click in grid 2 the same way GridReact1 does, without the description
            ' label, then lets GenericSetFromClass update grid 1.
            Dim sProp_DataGrid2 As myDataGridView = sForm.myDataGridView2
            Dim lRow As myDataGridViewRow = sProp_DataGrid2.CurrentRow
            Dim strRightName As String = lRow.Right.RightName
            For lInt_Column As Integer = 1 To lRow.Cells.Count - 1
                If Not lRow.Cells(lInt_Column).Selected Then Continue For
                Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(lInt_Column)
                If Not CheckCursor(sProp_DataGrid2, lCell) Then Exit Sub
                Dim Bool_Checked As Boolean = Not CBool(lCell.EditingCellFormattedValue)
                Dim lIntOtherColumn As Integer = 2
                If lInt_Column = 2 Then lIntOtherColumn = 1
                If Not CType(lRow.Cells(lIntOtherColumn), myDataGridViewCheckBoxCell).IsGray Then lRow.Cells(lIntOtherColumn).Value = False
                GenericSetFromClass(sForm, lRow, lCell, lInt_Column, lIntOtherColumn, Bool_Checked)
                Exit Sub
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::GRID REACT 2 HELPERS ::::::::::::::::::::::::

    Public Sub GenericSetFromClass(sForm As FormSecond, sRow As myDataGridViewRow, sCell As myDataGridViewCheckBoxCell, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' The clicked row is treated as still unchecked: when the only unchecked upper row is the
        ' clicked right, the click completes the upper half and b is checked. ixn follows when no
        ' lower row is unchecked and grids 3 and 4 are fully checked in the column. Example: four
        ' upper rows, three checked, clicking the fourth leaves a count of one naming it, so b is
        ' set.
        Try
            If sBoolCheck Then
                Dim sArrBool_TrueRights As ArrayList = FillUncheckedRightsArray(sForm.myDataGridView2, sIntColumn, True)
                Dim sArrBool_FalseRights As ArrayList = FillUncheckedRightsArray(sForm.myDataGridView2, sIntColumn, False)
                If sRow.IsUpperRow Then
                    If sArrBool_TrueRights.Count = 1 Then
                        If CType(sArrBool_TrueRights(0), AddRight).RightName = sRow.Right.RightName Then
                            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.b, sIntColumn)
                            If sArrBool_FalseRights.Count = 0 Then
                                If IsAllChecked(sForm.myDataGridView3, sIntColumn) AndAlso
                                    IsAllChecked(sForm.myDataGridView4, sIntColumn) Then _
                                    SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                            End If
                        End If
                    End If
                Else
                    If sArrBool_FalseRights.Count = 1 Then
                        If CType(sArrBool_FalseRights(0), AddRight).RightName = sRow.Right.RightName Then
                            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.B, sIntColumn)
                            If sArrBool_TrueRights.Count = 0 Then
                                If IsAllChecked(sForm.myDataGridView3, sIntColumn) AndAlso
                                    IsAllChecked(sForm.myDataGridView4, sIntColumn) Then _
                                    SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                            End If
                        End If
                    End If
                End If
            Else
                ' Unchecking any row clears ixn and the half's generic row, b for upper and B for
                ' lower, in this column.
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                If sRow.IsUpperRow Then
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.b, sIntColumn)
                Else
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.B, sIntColumn)
                End If
            End If
            ' The other column always loses ixn and the half's generic row.
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntOther)
            If sRow.IsUpperRow Then
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.b, sIntOther)
            Else
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.B, sIntOther)
            End If
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::GRID REACT 3::::::::::::::::::::::::

    Public Sub GridReact3(sForm As FormSecond)
        Try
            ' Handles a click in grid 3 the same way, then lets GenericSetFromExtended update grid
            ' 1.
            Dim sProp_DataGrid3 As myDataGridView = sForm.myDataGridView3
            Dim lRow As myDataGridViewRow = sProp_DataGrid3.CurrentRow
            Dim strRightName As String = lRow.Right.RightName
            For lInt_Column As Integer = 1 To lRow.Cells.Count - 1
                If Not lRow.Cells(lInt_Column).Selected Then Continue For
                Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(lInt_Column)
                If Not CheckCursor(sProp_DataGrid3, lCell) Then Exit Sub
                Dim Bool_Checked As Boolean = Not CBool(lCell.EditingCellFormattedValue)
                Dim lIntOtherColumn As Integer = 2
                If lInt_Column = 2 Then lIntOtherColumn = 1
                If Not CType(lRow.Cells(lIntOtherColumn), myDataGridViewCheckBoxCell).IsGray Then lRow.Cells(lIntOtherColumn).Value = False
                GenericSetFromExtended(sForm, lRow, lCell, lInt_Column, lIntOtherColumn, Bool_Checked)
                Exit Sub
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try

    End Sub

    '::::::::::::::::::::::::GRID REACT 3 HELPERS ::::::::::::::::::::::::

    Public Sub GenericSetFromExtended(sForm As FormSecond, sRow As myDataGridViewRow, sCell As myDataGridViewCheckBoxCell, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Completing the upper half checks ixq when grids 2 and 4 have all upper rows checked;
        ' when no lower row is left unchecked it also checks ixw, and ixn when grids 2 and 4 are
        ' fully checked. The lower half does the same with ixv.
        Try
            If sBoolCheck Then
                Dim sArrBool_TrueRights As ArrayList = FillUncheckedRightsArray(sForm.myDataGridView3, sIntColumn, True)
                Dim sArrBool_FalseRights As ArrayList = FillUncheckedRightsArray(sForm.myDataGridView3, sIntColumn, False)
                If sRow.IsUpperRow Then
                    If sArrBool_TrueRights.Count = 1 Then
                        If CType(sArrBool_TrueRights(0), AddRight).RightName = sRow.Right.RightName Then
                            If IsAllChecked(sForm.myDataGridView2, sIntColumn, True) AndAlso
                                IsAllChecked(sForm.myDataGridView4, sIntColumn, True) Then _
                                SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
                            If sArrBool_FalseRights.Count = 0 Then
                                SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn)
                                If IsAllChecked(sForm.myDataGridView2, sIntColumn) AndAlso
                                    IsAllChecked(sForm.myDataGridView4, sIntColumn) Then _
                                    SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                            End If
                        End If
                    End If
                Else
                    If sArrBool_FalseRights.Count = 1 Then
                        If CType(sArrBool_FalseRights(0), AddRight).RightName = sRow.Right.RightName Then
                            If IsAllChecked(sForm.myDataGridView2, sIntColumn, False) AndAlso
                                IsAllChecked(sForm.myDataGridView4, sIntColumn, False) Then _
                                SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
                            If sArrBool_TrueRights.Count = 0 Then
                                SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn)
                                If IsAllChecked(sForm.myDataGridView2, sIntColumn) AndAlso
                                    IsAllChecked(sForm.myDataGridView4, sIntColumn) Then _
                                    SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                            End If
                        End If
                    End If
                End If
            Else
                ' Unchecking clears ixn and ixw, plus ixq for an upper row or ixv for a lower row.
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn)
                If sRow.IsUpperRow Then
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
                Else
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
                End If
            End If
            ' The other column always loses ixn, ixw and the half's generic row.
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntOther)
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntOther)
            If sRow.IsUpperRow Then
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntOther)
            Else
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntOther)
            End If
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::GRID REACT 4::::::::::::::::::::::::

    Public Sub GridReact4(sForm As FormSecond)
        Try
            ' Handles a click in grid 4 the same way, then lets GenericSetFromProps update grid 1.
            Dim sProp_DataGrid4 As myDataGridView = sForm.myDataGridView4
            Dim lRow As myDataGridViewRow = sProp_DataGrid4.CurrentRow
            Dim strRightName As String = lRow.Right.RightName
            For lInt_Column As Integer = 1 To lRow.Cells.Count - 1
                If Not lRow.Cells(lInt_Column).Selected Then Continue For
                Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(lInt_Column)
                If Not CheckCursor(sProp_DataGrid4, lCell) Then Exit Sub
                Dim Bool_Checked As Boolean = Not CBool(lCell.EditingCellFormattedValue)
                Dim lIntOtherColumn As Integer = 2
                If lInt_Column = 2 Then lIntOtherColumn = 1
                If Not CType(lRow.Cells(lIntOtherColumn), myDataGridViewCheckBoxCell).IsGray Then lRow.Cells(lIntOtherColumn).Value = False
                GenericSetFromProps(sForm, lRow, lCell, lInt_Column, lIntOtherColumn, Bool_Checked)
                Exit Sub
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::GRID REACT 4 HELPERS ::::::::::::::::::::::::

    Public Sub GenericSetFromProps(sForm As FormSecond, sRow As myDataGridViewRow, sCell As myDataGridViewCheckBoxCell, sIntColumn As Integer, sIntOther As Integer, sBoolCheck As Boolean)
        ' Completing the upper half checks ixt, then ixq when grids 2 and 3 have all upper rows
        ' checked, and ixn when no lower row is unchecked and grids 2 and 3 are fully checked. The
        ' lower half does the same with a, ixv and ixn.
        Try
            If sBoolCheck Then
                Dim sArrBool_TrueRights As ArrayList = FillUncheckedRightsArray(sForm.myDataGridView4, sIntColumn, True)
                Dim sArrBool_FalseRights As ArrayList = FillUncheckedRightsArray(sForm.myDataGridView4, sIntColumn, False)
                If sRow.IsUpperRow Then
                    If sArrBool_TrueRights.Count = 1 Then
                        If CType(sArrBool_TrueRights(0), AddRight).RightName = sRow.Right.RightName Then
                            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn)
                            If IsAllChecked(sForm.myDataGridView2, sIntColumn, True) AndAlso
                            IsAllChecked(sForm.myDataGridView3, sIntColumn, True) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
                            If sArrBool_FalseRights.Count = 0 AndAlso
                            IsAllChecked(sForm.myDataGridView2, sIntColumn) AndAlso
                            IsAllChecked(sForm.myDataGridView3, sIntColumn) Then _
                                SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)

                        End If
                    End If
                Else
                    If sArrBool_FalseRights.Count = 1 Then
                        If CType(sArrBool_FalseRights(0), AddRight).RightName = sRow.Right.RightName Then
                            SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn)
                            If IsAllChecked(sForm.myDataGridView2, sIntColumn, False) AndAlso
                            IsAllChecked(sForm.myDataGridView3, sIntColumn, False) Then SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
                            If sArrBool_TrueRights.Count = 0 AndAlso
                            IsAllChecked(sForm.myDataGridView2, sIntColumn) AndAlso
                            IsAllChecked(sForm.myDataGridView3, sIntColumn) Then _
                                SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                        End If
                    End If
                End If
            Else
                ' Unchecking clears ixn plus ixt and ixq for an upper row, or a and ixv for a
                ' lower row.
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntColumn)
                If sRow.IsUpperRow Then
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntColumn)
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntColumn)
                Else
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntColumn)
                    SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntColumn)
                End If
            End If
            ' The other column always loses ixn and the half's generic rows.
            SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixn, sIntOther)
            If sRow.IsUpperRow Then
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixt, sIntOther)
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixq, sIntOther)
            Else
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.a, sIntOther)
                SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.ixv, sIntOther)
            End If
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::FILLS RULES FROM FORM TO ARRAY::::::::::::::::::::::::

    Public Sub GenericRules(sForm As FormSecond)
        Try
            ' A new enum value is zero, so each mask starts with no bits.
            Dim GenericAllowRights As New Directoryservices.ActiveDirectoryRights
            Dim GenericDenyRights As New Directoryservices.ActiveDirectoryRights
            ' The masks of every checked, non-gray row are ORed together, column 1 into the Allow
            ' mask and column 2 into the Deny mask. Example: two rows checked in column 1 give one
            ' Allow rule carrying both rows' bits.
            For Each lRow As myDataGridViewRow In sForm.myDataGridView1.Rows
                For lInt_Column As Integer = 1 To 2
                    Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(lInt_Column)
                    If lInt_Column = 1 Then
                        If CBool(lCell.Value) AndAlso Not lCell.IsGray Then GenericAllowRights = (lRow.Right.ActiveDirectoryRights Or GenericAllowRights)
                    Else
                        If CBool(lCell.Value) AndAlso Not lCell.IsGray Then GenericDenyRights = (lRow.Right.ActiveDirectoryRights Or GenericDenyRights)
                    End If
                Next
            Next
            ' An unset Guid is passed as the object type; a column with nothing checked leaves a
            ' zero mask, which AddRuleToArray drops.
            Dim Guid_Null As Guid
            AddRuleToArray(Guid_Null, GenericAllowRights, Security.AccessControl.AccessControlType.Allow)
            AddRuleToArray(Guid_Null, GenericDenyRights, Security.AccessControl.AccessControlType.Deny)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Public Sub ClassRules(sForm As FormSecond)
        ' Grid 2 is read in four passes, upper rows against b and lower rows against B, each in
        ' the Allow and the Deny column, using the create-and-delete rights.
        GetRules(sForm, 1, Security.AccessControl.AccessControlType.Allow, sForm.myDataGridView2, HomeRightsSets.b, True, True, False, False)
        GetRules(sForm, 2, Security.AccessControl.AccessControlType.Deny, sForm.myDataGridView2, HomeRightsSets.b, True, True, False, False)
        GetRules(sForm, 1, Security.AccessControl.AccessControlType.Allow, sForm.myDataGridView2, HomeRightsSets.B, False, True, False, False)
        GetRules(sForm, 2, Security.AccessControl.AccessControlType.Deny, sForm.myDataGridView2, HomeRightsSets.B, False, True, False, False)
    End Sub

    Public Sub ExtendedRules(sForm As FormSecond)
        ' Grid 3 is read in four passes against ixq and ixv, with the extended rights and the
        ' extra test on ixw.
        GetRules(sForm, 1, Security.AccessControl.AccessControlType.Allow, sForm.myDataGridView3, HomeRightsSets.ixq, True, False, True, True)
        GetRules(sForm, 2, Security.AccessControl.AccessControlType.Deny, sForm.myDataGridView3, HomeRightsSets.ixq, True, False, True, True)
        GetRules(sForm, 1, Security.AccessControl.AccessControlType.Allow, sForm.myDataGridView3, HomeRightsSets.ixv, False, False, True, True)
        GetRules(sForm, 2, Security.AccessControl.AccessControlType.Deny, sForm.myDataGridView3, HomeRightsSets.ixv, False, False, True, True)
    End Sub

    Public Sub PropertyRules(sForm As FormSecond)
        ' Grid 4 is read in four passes against ixt and a, using the property rights.
        GetRules(sForm, 1, Security.AccessControl.AccessControlType.Allow, sForm.myDataGridView4, HomeRightsSets.ixt, True, False, False, False)
        GetRules(sForm, 2, Security.AccessControl.AccessControlType.Deny, sForm.myDataGridView4, HomeRightsSets.ixt, True, False, False, False)
        GetRules(sForm, 1, Security.AccessControl.AccessControlType.Allow, sForm.myDataGridView4, HomeRightsSets.a, False, False, False, False)
        GetRules(sForm, 2, Security.AccessControl.AccessControlType.Deny, sForm.myDataGridView4, HomeRightsSets.a, False, False, False, False)
    End Sub

    '::::::::::::::::::::::::GET RULES::::::::::::::::::::::::

    Public Sub GetRules(sForm As FormSecond, sIntColumn As Integer, sAccessControlType As Security.AccessControl.AccessControlType, _
                        sDataGrid As myDataGridView, strGenericCheck As String, sBoolIsUpper As Boolean, sBoolIsCreateOrDelete As Boolean, _
                         sBoolIsExtended As Boolean, sBoolCheckExtended As Boolean)
        ' A half is skipped when its covering row in grid 1 is checked in the same column, since
        ' the generic rule already carries those rights; extended passes also skip when ixw is
        ' checked. Otherwise each checked right becomes one rule with its own Guid as object type.
        Try
            If sBoolCheckExtended Then
                If IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.ixw, sIntColumn) Then Exit Sub
            End If
            If IsGenericChecked(sForm.myDataGridView1, strGenericCheck, sIntColumn) Then Exit Sub
            If IsAllUnChecked(sDataGrid, sIntColumn, sBoolIsUpper) Then Exit Sub
            For Each lArr As AddRight In FillRightsArray(sDataGrid, sIntColumn, sBoolIsUpper)
                Dim lActiveDirectoryRight As ActiveDirectoryRights = RightsFromUpperOrLower(sForm, sDataGrid, lArr, sIntColumn, sBoolIsUpper, sBoolIsCreateOrDelete, sBoolIsExtended)
                AddRuleToArray(lArr.Guid, lActiveDirectoryRight, sAccessControlType)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Public Function RightsFromUpperOrLower(sForm As FormSecond, sDataGrid As myDataGridView, sArr As AddRight, sIntColumn As Integer, sBoolIsUpper As Boolean, sBoolIsCreateOrDelete As Boolean, sBoolIsExtended As Boolean) As ActiveDirectoryRights
        ' When the opposite row of the same right is also checked in this column, both halves are
        ' returned together: CreateChild with DeleteChild, ExtendedRight, or ReadProperty with
        ' WriteProperty. Otherwise an upper row gives CreateChild or ReadProperty and a lower row
        ' DeleteChild or WriteProperty; a single extended row returns the same value as a property
        ' row.
        Try
            If IsRightChecked(sDataGrid, sArr.RightName, sIntColumn, Not sBoolIsUpper) Then
                If sBoolIsCreateOrDelete Then
                    Return ActiveDirectoryRights.CreateChild Or ActiveDirectoryRights.DeleteChild
                ElseIf sBoolIsExtended Then
                    Return ActiveDirectoryRights.ExtendedRight
                Else
                    Return ActiveDirectoryRights.ReadProperty Or ActiveDirectoryRights.WriteProperty
                End If
            Else
                If sBoolIsUpper Then
                    If sBoolIsCreateOrDelete Then
                        Return ActiveDirectoryRights.CreateChild
                    ElseIf sBoolIsExtended Then
                        Return ActiveDirectoryRights.ReadProperty
                    Else
                        Return ActiveDirectoryRights.ReadProperty
                    End If
                Else
                    If sBoolIsCreateOrDelete Then
                        Return ActiveDirectoryRights.DeleteChild
                    ElseIf sBoolIsExtended Then
                        Return ActiveDirectoryRights.WriteProperty
                    Else
                        Return ActiveDirectoryRights.WriteProperty
                    End If
                End If
            End If
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Function

    '::::::::::::::::::::::::ADD RULE TO ARRAY::::::::::::::::::::::::

    Public Sub AddRuleToArray(sGuid As Guid, sActiveDirectoryRights As ActiveDirectoryRights, sAccessControlType As System.Security.AccessControl.AccessControlType)
        Try
            ' A zero mask is dropped here, so empty passes add no rule.
            If sActiveDirectoryRights = 0 Then Exit Sub
            ' Every rule is built on a stripped clone of the principal's row with the principal's
            ' identity, the given object type, the window's inheritance type and the apply-to Guid
            ' as inherited object type; myApply must already be built for this window.
            Dim lListViewItem As myListViewItem = myApply.InheritedLItem.CloneAndStrip
            Dim sRule As New myActiveDirectoryAccessRule(myApply.Ref, sActiveDirectoryRights,
                                                         sAccessControlType, sGuid,
                                                         myApply.sInheritanceType, myApply.ApplyTo.Guid)
            sRule.SetPropsAndBind(lListViewItem)
            AddRuleToArrItems(lListViewItem)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::ADD RULE TO ARR ITEMS::::::::::::::::::::::::

    Public Sub AddRuleToArrItems(slItem As myListViewItem)
        Try
            ' The item is regenerated for list 1, marked as added so later steps can tell it from
            ' loaded rules, and appended to arrItems.
            Helpers.ToPageHelper.RegenerateItem(slItem, myInfo.Form.myListView1)
            slItem.ActiveDirectoryRule.IsAdded = True
            myActDirSec.arrItems.Add(slItem)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    '::::::::::::::::::::::::PRIVATE::::::::::::::::::::::::

    Private Function IsRightChecked(sDataGrid As myDataGridView, strRightName As String, sIntColumn As Integer, sBoolIsUpper As Boolean) As Boolean
        ' A column other than 1 or 2 returns False; gray cells are ignored and names are compared
        ' lower-cased in the current culture. The first checked row of the wanted half with that
        ' name returns True.
        Try
            If sIntColumn <> 1 AndAlso sIntColumn <> 2 Then Exit Try
            For Each lRow As myDataGridViewRow In sDataGrid.Rows
                Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(sIntColumn)
                If lCell.IsGray Then Continue For
                If Not CBool(lCell.Value) Then Continue For
                If lRow.Right.RightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) <> strRightName.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Continue For
                If (lRow.IsUpperRow AndAlso sBoolIsUpper) Or (lRow.IsLowerRow AndAlso Not sBoolIsUpper) Then Return True
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
        Return False
    End Function

    Private Function FillRightsArray(sDataGrid As myDataGridView, sIntColumn As Integer, sBoolIsUpper As Boolean) As ArrayList
        ' Collects the Right of every checked, non-gray row of the chosen half; a column other
        ' than 1 or 2 gives an empty list.
        Dim lArrRights As New ArrayList
        Try
            If sIntColumn <> 1 AndAlso sIntColumn <> 2 Then Exit Try
            For Each lRow As myDataGridViewRow In sDataGrid.Rows
                Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(sIntColumn)
                If lCell.IsGray Then Continue For
                If Not CBool(lCell.Value) Then Continue For
                If (lRow.IsUpperRow AndAlso sBoolIsUpper) Or (lRow.IsLowerRow AndAlso Not sBoolIsUpper) Then lArrRights.Add(lRow.Right)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
        Return lArrRights
    End Function

    Private Function FillUncheckedRightsArray(sDataGrid As myDataGridView, sIntColumn As Integer, sBoolIsUpper As Boolean) As ArrayList
        ' The mirror of FillRightsArray: collects the rights of rows that are not checked and not
        ' gray.
        Dim lArrRights As New ArrayList
        Try
            If sIntColumn <> 1 AndAlso sIntColumn <> 2 Then Exit Try
            For Each lRow As myDataGridViewRow In sDataGrid.Rows
                Dim lCell As myDataGridViewCheckBoxCell = lRow.Cells(sIntColumn)
                If lCell.IsGray Then Continue For
                If CBool(lCell.Value) Then Continue For
                If (lRow.IsUpperRow AndAlso sBoolIsUpper) Or (lRow.IsLowerRow AndAlso Not sBoolIsUpper) Then lArrRights.Add(lRow.Right)
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
        Return lArrRights
    End Function

    Private Sub RemoveMatchingRule(sRule As myActiveDirectoryAccessRule)
        Try
            ' An inherited rule is never removed here; otherwise only the first item that compares
            ' equal is taken out.
            If sRule.IsInherited Then Exit Sub
            For lInt_index As Integer = myActDirSec.arrItems.Count - 1 To 0 Step -1
                Dim lItem As myListViewItem = myActDirSec.arrItems(lInt_index)
                If lItem.ActiveDirectoryRule.CompareTo(sRule, True) Then
                    myActDirSec.arrItems.RemoveAt(lInt_index)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Private Sub HideShowGenericChecks(sForm As FormSecond)
        Try
            ' Six named rows follow IsShowAllGenericRights; every other row keeps its visibility.
            For Each lRow As myDataGridViewRow In sForm.myDataGridView1.Rows
                If lRow.Right.RightName = HomeRightsSets.ixq Then lRow.Visible = myInfo.IsShowAllGenericRights
                If lRow.Right.RightName = HomeRightsSets.ixv Then lRow.Visible = myInfo.IsShowAllGenericRights
                If lRow.Right.RightName = HomeRightsSets.ixr Then lRow.Visible = myInfo.IsShowAllGenericRights
                If lRow.Right.RightName = HomeRightsSets.e Then lRow.Visible = myInfo.IsShowAllGenericRights
                If lRow.Right.RightName = HomeRightsSets.ixo Then lRow.Visible = myInfo.IsShowAllGenericRights
                If lRow.Right.RightName = HomeRightsSets.ixp Then lRow.Visible = myInfo.IsShowAllGenericRights
            Next
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Private Shared Function GetDirectoryEntry(strPath As String) As System.DirectoryServices.DirectoryEntry
        ' The path's lowercase prefix is replaced by StringResources2.LdapPrefix, and the entry is
        ' opened with no user name or password and the application's AuthType.
        Return New System.DirectoryServices.DirectoryEntry(strPath.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix), Nothing, Nothing, UiControls.AuthType)
    End Function

    Private Shared Sub CloseEntry(sEntry As System.DirectoryServices.DirectoryEntry)
        ' A Nothing entry is ignored; otherwise it is closed and disposed.
        If Not sEntry Is Nothing Then sEntry.Close()
        If Not sEntry Is Nothing Then sEntry.Dispose()
    End Sub

    Private Function IsAccessDenied() As Boolean
        ' A denial on the object itself is reported first; a denial on the parent gets a different
        ' message. Either way the window closes and True stops the caller.
        If myActDirSec.IsDenied OrElse myActDirSec.IsParentDenied Then
            If myActDirSec.IsDenied Then
                Dim sAsk As New MessageAsker(myInfo.Form)
                sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceYoudonothavesufficientrightstoviewthesecurityon(myInfo.InheritedLitem.Text), InterfaceStrings2.strFrInterfaceInformation)
            ElseIf myActDirSec.IsParentDenied Then
                Dim sAsk As New MessageAsker(myInfo.Form)
                sAsk.AskMessageBox(InterfaceStrings.strFrInterfaceYoudonothavesufficientrightstoviewthesecurity(myInfo.InheritedLitem.Text), InterfaceStrings2.strFrInterfaceInformation)
            End If
            myInfo.Form.Close()
            Return True
        End If
        Return False
    End Function

    '::::::::::::::::::::::::APPLY ADD / EDIT RIGHT::::::::::::::::::::::::

    ''' <summary>
    ''' The rule being edited is replaced by the rules the four grids now hold. Apply is built
    ''' first, because it finds the principal's row in arrItems by SID.
    ''' </summary>
    Private Sub DoEditRight(sForm As FormSecond)
        Try
            myApply = New Apply(myActDirSec.arrItems, sForm)
            ' The old rule goes before the new ones are added, so the grids' contents replace it.
            ' Example: unchecking every cell removes the rule and adds nothing, because all masks
            ' are zero. An inherited rule is kept, and the new rules are added beside it.
            RemoveMatchingRule(sForm.InheritedItem.ActiveDirectoryRule)
            AddRulesFromGrids(sForm)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    Private Sub DoAddRight(sForm As FormSecond)
        Try
            ' Builds Apply from the add window, then adds the grids' rules without removing any
            ' existing rule.
            myApply = New Apply(myActDirSec.arrItems, sForm)
            AddRulesFromGrids(sForm)
        Catch ex As Exception
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Adds the checked rows of the four grids as pending rules of the principal and shows them
    ''' in the root window. Nothing is written until apply.
    ''' </summary>
    Private Sub AddRulesFromGrids(sForm As FormSecond)
        ' Generic rules come first, and GetRules skips any grid half whose covering row in grid 1
        ' is checked, so the same rights are not added twice.
        GenericRules(sForm)
        ClassRules(sForm)
        ExtendedRules(sForm)
        PropertyRules(sForm)
        ' The tracker runs once for the principal after all four grids are read, then Reload
        ' selects that principal in list 1.
        myRuleChanges.CheckArrItems(myActDirSec, myApply.InheritedLItem)
        Reload(sForm)
    End Sub

    '::::::::::::::::::::::::LOAD COPY WINDOW::::::::::::::::::::::::

    ''' <summary>
    ''' The copy window browses to the target object; the selections of the root window say
    ''' which principals or rules are copied when OK or Apply is pressed.
    ''' </summary>
    Public Sub LoadCopy(sForm As FormSecond)
        ' The Copy structure takes its view of the root window's list selections now; the path
        ' picker then fills the copy window's tree and list.
        myCopy = New Copy(myInfo, sForm)
        sForm.FormPickLdapPath = New FormPickLdapPath(sForm)
        sForm.FormPickLdapPath.LoadTreeAndList(sForm)
        sForm.Show()
    End Sub

End Class
End Namespace

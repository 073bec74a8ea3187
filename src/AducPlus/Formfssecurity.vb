' Runs a file-system permissions dialog. FsSec loads the item's security, and its arrItems list
' holds one item per rule. The first list shows each account once; the second list shows the rules
' of the selected account. Add, remove, copy, replace, rights-edit and inheritance steps change
' only arrItems and the flags in myInfo, and nothing is written until DoApply passes those flags
' and the owner text to FsSec.DoAllFromForm. A successful write triggers ReloadAll, which builds a
' fresh FsSec and clears the flags through ResetMe. Secondary FormSecond windows are used to pick
' accounts, edit rights and copy rules to another object, and their results come back through
' FromSearchAd, OkAddRight, OkEditRight and the Copy methods.
Imports System.Security.Principal
Imports System.Security.AccessControl
Imports System.DirectoryServices
Imports System.Globalization
Imports Localization

Namespace AducPlus
	Partial Public Class FormFsSecurity
		''' <summary>
		''' Shared dialog state read by nearly every step. Info is a structure, so it is always
		''' changed in place through myInfo.Field; assigning it to a local and changing the local
		''' would leave this field untouched.
		''' </summary>
		Public myInfo As Info
		''' <summary>
		''' Info is built first because FsSec needs myInfo.Form and myInfo.InheritedLitem. The
		''' form's InheritedItem must already be set, since Info.New reads its AddDomain.
		''' </summary>
		Public Sub New(ByVal sForm As FormSecond)
			myInfo = New Info(sForm)
			myFsSec = New FsSec(myInfo.Form, myInfo.InheritedLitem, True)
			myArrCheck = New GetRuleChanges
		End Sub
		''' <summary>
		''' Created anew by DoEditRight and DoAddRight from the rights window when OK is pressed.
		''' DoAddItem takes the account, identity and inheritance flags from it, so its values only
		''' matter during those calls.
		''' </summary>
		Public myApply As Apply
		''' <summary>
		''' Filled by LoadCopy. DoGets and the copy-to-object steps read and fill it further.
		''' </summary>
		Public myCopy As Copy

		''' <summary>
		''' The loaded security of the item. Its arrItems list is the working set that both list
		''' views are drawn from and that the add, remove and replace steps edit. ReloadAll closes
		''' it and replaces it.
		''' </summary>
		Public myFsSec As FsSec
		''' <summary>
		''' CheckArrItems is run with the affected account after items are added to arrItems, before
		''' the lists are redrawn.
		''' </summary>
		Public myArrCheck As GetRuleChanges
		''' <summary>
		''' The order matters. SetProps computes IsInheritFromParent before InheritanceCheckBox
		''' shows it, the first list is filled before its first row is selected, and the form is
		''' shown last.
		''' </summary>
		Sub LoadToForm()
			Try
				SetProps()
				InheritanceCheckBox()
				Owner()
				FillListView1()
				SelectListviewItem(myInfo.Form.myListView1)
				myInfo.Form.Show()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub SetProps()
			Try
				' Protected access rules block inheritance from the parent, so the flag is the
				' negation: protected True gives IsInheritFromParent False.
				myInfo.IsInheritFromParent = Not myFsSec.myInfo.Sec.AreAccessRulesProtected
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub InheritanceCheckBox()
			Try
				' IsDontDoInheritanceCheck is True only while the checkbox is set from code. If
				' the assignment throws, the reset below is skipped and the flag stays True.
				myInfo.IsDontDoInheritanceCheck = True
				myInfo.Form.myCheckBox1.Checked = myInfo.IsInheritFromParent
				myInfo.IsDontDoInheritanceCheck = False
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub Owner()
			Try
				' The owner box starts with the owner loaded by FsSec. SetAll later passes
				' whatever text the box holds to DoAllFromForm.
				myInfo.Form.myTextbox1.Text = myFsSec.OwnerItem.Text
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' arrItems holds one item per rule, so an account with several rules would appear several
		''' times. The first list keeps only the first item for each display text; for example,
		''' three rules of one account give one row.
		''' </summary>
		Sub FillListView1()
			Try
				Dim mySubItem As myListViewItem
				myInfo.Form.myListView1.Items.Clear()
				For Each mySubItem In myFsSec.arrItems
					If Not (myInfo.Form.myListView1.Contains(mySubItem.Text)) Then
						myInfo.Form.myListView1.Items.Add(mySubItem)
					End If
				Next
				myInfo.Form.myListView1.ChangeAdNameColumn()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub SelectListviewItem(ByVal sListView As myListView)
			Try
				' Returning early on an empty list keeps Items(0) from throwing. Otherwise the
				' first row becomes the selection.
				If (sListView.Items.Count = 0) Then Exit Sub
				sListView.Items(0).Selected = True
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Called when the account selection changes. The group box caption and the rule list both
		''' follow the selected account.
		''' </summary>
		Sub List1ItemClicked()
			Try
				FillGroupBox3()
				FillListView2()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub List2ItemClicked()
			Try
				' Does nothing without a selected rule or while the app is not enabled. Otherwise
				' myButton13 is enabled only for a rule that is not inherited.
				If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
				If Not (Helpers.AppHelper.IsEnableApp) Then Exit Sub
				myInfo.Form.myButton13.Enabled = Not myInfo.Form.myListView2.SelectedItem.FileSystemRule.IsInherited
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub FillGroupBox3()
			Try
				If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
				Dim mySelItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
				myInfo.Form.myGroupBox3.Text = mySelItem.Text
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Rebuilds the rule list for the selected account. Each arrItems item with the same text
		''' is cloned and stripped, so the second list gets its own items, and its columns are added
		''' in this order: access type, rights name, rights type, inherited from, apply-to, and the
		''' negated IsFlowOn. The sorter is removed first, so rows keep the order they have in
		''' arrItems.
		''' </summary>
		Sub FillListView2()
			Try
				If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
				myInfo.Form.CurSet(True)
				myInfo.Form.myListView2.ListViewItemSorter = Nothing
				myInfo.Form.myListView2.BeginUpdate()
				myInfo.Form.myListView2.Items.Clear()
				' myButton11 starts enabled when the app is enabled, and it is turned off as soon
				' as one inherited rule is found for the account.
				If (Helpers.AppHelper.IsEnableApp) Then myInfo.Form.myButton11.Enabled = True
				Dim mySelItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
				For Each myFsItem As myListViewItem In myFsSec.arrItems
					If (myFsItem.Text = mySelItem.Text) Then
						Dim myFsItemStrip As myListViewItem = myFsItem.CloneAndStrip
						If (myFsItemStrip.FileSystemRule.IsInherited) Then myInfo.Form.myButton11.Enabled = False
						myFsItemStrip.ObjCategory = StringTableTwo.Message62
						myFsItemStrip.SubItems.Add(New mySubItem(myFsItemStrip.FileSystemRule.AccessControlType.ToString))
						myFsItemStrip.SubItems.Add(New mySubItem(myFsItemStrip.FileSystemRule.RightsDisplayName))
						myFsItemStrip.SubItems.Add(New mySubItem(myFsItemStrip.FileSystemRule.RightsType))
						myFsItemStrip.SubItems.Add(New mySubItem(myFsItemStrip.FileSystemRule.InheritedFrom))
						myFsItemStrip.SubItems.Add(New mySubItem(myFsItemStrip.FileSystemRule.ApplyTo))
						' The column shows the opposite of IsFlowOn: a rule with IsFlowOn True
						' shows False here.
						myFsItemStrip.SubItems.Add(New mySubItem((Not (myFsItemStrip.FileSystemRule.IsFlowOn)).ToString))
						myInfo.Form.myListView2.Items.Add(myFsItemStrip)
					End If
				Next myFsItem
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				' The cursor and EndUpdate are restored even when building a row throws.
				myInfo.Form.CurSet(False)
				myInfo.Form.myListView2.EndUpdate()
			End Try
		End Sub
		''' <summary>
		''' The selected account is captured before FillListView1 clears the list. The same account
		''' can then be selected again by its text, with the first row as the fallback.
		''' </summary>
		Sub RefillListViews()
			Try
				Dim myLSubItem As myListViewItem = myInfo.Form.myListView1.SelectedItem
				FillListView1()
				' With no accounts left, there is nothing to show rules for, so the rule list is
				' emptied and the method returns.
				If (myInfo.Form.myListView1.Items.Count = 0) Then
					myInfo.Form.myListView2.Items.Clear()
					Exit Sub
				End If
				For Each myLSubItem2 As myListViewItem In myInfo.Form.myListView1.Items
					If (myLSubItem IsNot Nothing) AndAlso (myLSubItem2.Text = myLSubItem.Text) Then
						myLSubItem2.Selected = True
						Exit For
					End If
				Next myLSubItem2
				If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then myInfo.Form.myListView1.Items(0).Selected = True
				' Redraws the group box and the rule list for the selection just made.
				List1ItemClicked()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub ApplyRoot()
			DoRoot()
		End Sub
		''' <summary>
		''' Closes the root form after applying, even when applying reported an error, because
		''' DoRoot catches its own exceptions.
		''' </summary>
		Sub OkRoot()
			DoRoot()
			myInfo.Form.Close()
		End Sub
		''' <summary>
		''' Finish.DoFinish runs whether DoApply succeeds or throws.
		''' </summary>
		Sub DoRoot()
			Try
				DoApply()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				Dim myfinish As New Finish
				myfinish.DoFinish()
			End Try
		End Sub
		''' <summary>
		''' The order matters. The selection is saved before anything is rebuilt, SetBooleans turns
		''' the checkbox into at most one inheritance action, SetAll writes through FsSec, and
		''' RefreshMe reloads only if SetAll reported success. There is no Try here, so an exception
		''' skips CurSet(False) and reaches DoRoot's handler.
		''' </summary>
		Sub DoApply()
			myInfo.Form.CurSet(True)
			CatchSelectedItem()
			SetBooleans()
			SetAll()
			RefreshMe()
			myInfo.Form.CurSet(False)
		End Sub
		Sub CatchSelectedItem()
			Try
				' The old value is cleared first, so a selection saved by an earlier step is not
				' restored when nothing is selected now. A clone is kept because FillListView1
				' clears the list it came from.
				myInfo.SelectedItem = Nothing
				If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
				myInfo.SelectedItem = myInfo.Form.myListView1.SelectedItem.Clone
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Turns a change of the inheritance checkbox into one flag. A box checked that was off
		''' gives restore; an unchecked box gives copy when CopyInheritance was chosen
		''' (IsinheritancePreserve), and remove otherwise. For example, IsInheritFromParent True,
		''' the box now False and preserve True set IsinheritanceCopy. An unchanged box sets
		''' nothing, and no flag is ever set back to False here.
		''' </summary>
		Sub SetBooleans()
			Try
				Dim CheckboxChecked As Boolean = myInfo.Form.myCheckBox1.Checked
				Dim IsInheritFromParent As Boolean = myInfo.IsInheritFromParent
				If (CheckboxChecked = IsInheritFromParent) Then Exit Sub
				If (CheckboxChecked = True) Then
					myInfo.IsInheritanceRestore = True
				Else
					If (myInfo.IsinheritancePreserve) Then
						myInfo.IsinheritanceCopy = True
					Else
						myInfo.IsinheritanceRemove = True
					End If
				End If
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub SetAll()
			Try
				' The three flags and the owner text go to DoAllFromForm. IsRefreshMe is raised
				' only when it returns True, so a False result leaves the form and the pending
				' flags as they are.
				If (myFsSec.DoAllFromForm(myInfo.IsinheritanceCopy, myInfo.IsinheritanceRemove, myInfo.IsInheritanceRestore, myInfo.Form.myTextbox1.Text)) Then
					myInfo.IsRefreshMe = True
				End If
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub RefreshMe()
			' Without a successful write there is no reload, and so ResetMe does not clear the
			' inheritance flags.
			If Not (myInfo.IsRefreshMe) Then Exit Sub
			ReloadAll(False)
			' IsSecurity is False only while DoFinish runs. There is no Try here, so an exception
			' in DoFinish leaves it False.
			myInfo.Form.myListView1.IsSecurity = False
			Dim myfinish As New Finish
			myfinish.DoFinish()
			myInfo.Form.myListView1.IsSecurity = True
		End Sub
		''' <summary>
		''' Rebuilds everything from the stored security. The old FsSec is closed and a new one
		''' reads the item again, so changes still pending in the old arrItems are dropped. The
		''' first list is filled before SetProps, the saved selection is matched by text with the
		''' first row as the fallback, and the one-shot flags are cleared last.
		''' </summary>
		Sub ReloadAll(ByVal sIsFromAdjust As Boolean)
			Try
				' AskRemoveInheritance skips its question while this is True. ResetMe sets it back
				' to False at the end of the reload.
				myInfo.IsFromAdjust = sIsFromAdjust
				myFsSec.DoCloseConn()
				myFsSec = New FsSec(myInfo.Form, myInfo.InheritedLitem, True)
				FillListView1()
				SetProps()
				InheritanceCheckBox()
				Owner()
				myInfo.Form.Show()
				SelectItem(myInfo.SelectedItem)
				If myInfo.Form.myListView1.SelectedItems.Count = 0 Then SelectListviewItem(myInfo.Form.myListView1)
				ResetMe()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Clears the one-shot flags, so the next apply starts with no inheritance action pending.
		''' IsinheritancePreserve is not touched, and SetProps recomputes IsInheritFromParent.
		''' </summary>
		Sub ResetMe()
			Try
				myInfo.IsRefreshMe = False
				myInfo.IsInheritanceRestore = False
				myInfo.IsinheritanceCopy = False
				myInfo.IsinheritanceRemove = False
				myInfo.IsFromAdjust = False
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Matches by display text, because the saved item is a clone and not an element of the
		''' list. A Nothing argument or an empty list leaves the selection as it is; no match with
		''' nothing selected picks the first row.
		''' </summary>
		Sub SelectItem(ByVal slItem As myListViewItem)
			Try
				If (slItem Is Nothing) Then Exit Sub
				If (myInfo.Form.myListView1.Items.Count = 0) Then Exit Sub
				For Each myListItem As myListViewItem In myInfo.Form.myListView1.Items
					If (myListItem.Text = slItem.Text) Then
						myListItem.Selected = True
						Exit Sub
					End If
				Next myListItem
				If (myInfo.Form.myListView1.SelectedItems.Count <> 0) Then Exit Sub
				myInfo.Form.myListView1.Items(0).Selected = True
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Opens the edit window for the selected rule. The rule is cloned so the window does not
		''' change the list item, the grid is built and ticked (LoadEditItem) before the form fields
		''' are filled, and the tab is chosen after Show.
		''' </summary>
		Sub LoadToEditRight(ByVal sForm As FormSecond)
			Try
				If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
				sForm.InheritedItem = myInfo.Form.myListView2.CloneSelectedItem
				LoadEditItem(sForm)
				LoadEditForm(sForm)
				sForm.Show()
				SelectTab(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub LoadEditForm(ByVal sForm As FormSecond)
			Try
				Dim MySelItem As myListViewItem = sForm.InheritedItem
				Dim myFsItem As myFileSystemAccessRule = MySelItem.FileSystemRule
				' Lower-cased in the current culture, so the comparisons with the combo entries
				' and the folder name ignore case.
				Dim sAppliedToString As String = myFsItem.ApplyTo.ToLower(CultureInfo.CurrentCulture)
				sForm.Text = InterfaceStrings2.strFrInterfaceEdit(myFsItem.RightsDisplayName)
				sForm.myTextbox1.Text = sForm.InheritedItem.Text
				sForm.SID = sForm.InheritedItem.SID
				' Selects the first combo entry whose apply-to text matches the rule. If none
				' matches, the combo keeps its selection.
				For Each myRightItem As AddRight In Helpers.MustHaveHelper.ArrListboxClasses
					If (myRightItem.StringApplyTo.ToLower(CultureInfo.CurrentCulture) = sAppliedToString) Then
						sForm.myComboBox1.SelectedItem = myRightItem
						Exit For
					End If
				Next myRightItem
				' For a rule limited to its container, the checkbox is ticked unless the rule
				' applies to the folder only; in that case the box is cleared and locked. For
				' other rules the box keeps the state the form gave it.
				If (myFsItem.IsLimitToContainer) Then
					If (sAppliedToString = ApplyToNames.strFrComboFolder.ToLower(CultureInfo.CurrentCulture)) Then
						sForm.myCheckBox1.Checked = False
						sForm.myCheckBox1.Enabled = False
					Else
						sForm.myCheckBox1.Checked = True
					End If
				End If
				' An inherited rule can be viewed, but its apply-to combo, myButton6 and checkbox
				' are locked.
				If (myFsItem.IsInherited) Then
					sForm.myComboBox1.Enabled = False
					sForm.myButton6.Enabled = False
					sForm.myCheckBox1.Enabled = False
				End If
				myInfo.IsShowAllGenericRights = False
				SetGenericRights(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub FillGridView1(ByVal sForm As FormSecond)
			Try
				DoGeneric(sForm.InheritedItem, sForm.myDataGridView1)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Ticks a grid row for each generic right that is fully contained in the rule's mask: mask
		''' = mask Or right holds only when every bit of the right is already set. For example, a
		''' rule of 0x1F with a right of 0x3 gives 0x1F, a match, while a right of 0x20 gives 0x3F,
		''' no match. SetRow receives the rule's access type and inherited flag.
		''' </summary>
		Sub DoGeneric(ByVal sItem As myListViewItem, ByVal sDataGrid As myDataGridView)
			Try
				If (Not (sItem.FileSystemRule.Right.IsGenericRight)) Then Exit Sub
				sDataGrid.SuspendLayout()
				For Each myRightItem As AddRight In Arrs.ArrFSGenericRights
					If ((sItem.FileSystemRule.FileSystemRights) = (sItem.FileSystemRule.FileSystemRights Or myRightItem.FileSystemRights)) Then
						For Each myrow As myDataGridViewRow In sDataGrid.Rows
							' Grid rows are found by right name, compared case-insensitively in
							' the current culture.
							If (myrow.Right.RightName.ToLower(CultureInfo.CurrentCulture) = myRightItem.RightName.ToLower(CultureInfo.CurrentCulture)) Then
								SecShared.SetRow(myrow, sItem.FileSystemRule.AccessControlType, sItem.FileSystemRule.IsInherited)
							End If
						Next myrow
					End If
				Next myRightItem
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				sDataGrid.ResumeLayout()
			End Try
		End Sub
		''' <summary>
		''' The window closes after the edit is staged. DoEditRight catches its own errors, so the
		''' close happens even when staging fails.
		''' </summary>
		Sub OkEditRight(ByVal sForm As FormSecond)
			Try
				DoEditRight(sForm)
				sForm.Close()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Starts from a clone of the selected account with its rule set to Nothing, so the new
		''' entry comes only from the grid. The grid rows are created before the form text and
		''' fields are filled.
		''' </summary>
		Sub LoadAddRight(ByVal sForm As FormSecond)
			Try
				If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
				sForm.InheritedItem = myInfo.Form.myListView1.CloneSelectedItem()
				sForm.InheritedItem.FileSystemRule = Nothing
				SetGenericRightsNew(sForm)
				LoadAddForm(sForm)
				sForm.Show()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub LoadAddForm(ByVal sForm As FormSecond)
			Try
				sForm.Text = InterfaceStrings2.strFrInterfaceAddEntryto(sForm.InheritedItem.Text)
				sForm.myTextbox1.Text = sForm.InheritedItem.Text
				sForm.SID = sForm.InheritedItem.SID
				' Add mode hides myButton5 and locks the limit checkbox.
				sForm.myButton5.Visible = False
				sForm.myCheckBox1.Enabled = False
				myInfo.IsShowAllGenericRights = False
				SetGenericRights(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Opens a picker window built from sform in the Text278 mode.
		''' </summary>
		Sub AddChangeObject(ByVal sform As FormSecond)
			Try
				Dim sPickForm As New FormSecond(sform)
				sPickForm.BuildForm(PrimaryStrings.Text278)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub OkAddRight(ByVal sForm As FormSecond)
			Try
				DoAddRight(sForm)
				sForm.Close()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The rule's flags are tested in this order: generic, class, extended, property, and the
		''' first true one picks the tab. A rule with none of them leaves the tab unchanged.
		''' </summary>
		Sub SelectTab(ByVal sForm As FormSecond)
			Try
				Dim myItemRight As myFileSystemAccessRule = sForm.InheritedItem.FileSystemRule
				If (myItemRight.Right.IsGenericRight) Then
					sForm.myTabControl1.SelectedTab = sForm.myTabPage1
					Exit Sub
				ElseIf (myItemRight.Right.IsClassRight) Then
					sForm.myTabControl1.SelectedTab = sForm.myTabPage2
					Exit Sub
				ElseIf (myItemRight.Right.IsExtendedRight) Then
					sForm.myTabControl1.SelectedTab = sForm.myTabPage3
					Exit Sub
				ElseIf (myItemRight.Right.IsPropertyRight) Then
					sForm.myTabControl1.SelectedTab = sForm.myTabPage4
					Exit Sub
				End If
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Keeps the inherited rules as explicit ones. Each inherited item is marked not inherited,
		''' with InheritedFrom set to the none label, and IsinheritancePreserve makes SetBooleans
		''' choose the copy action on apply. The selection is saved first because FillListView1
		''' clears the list.
		''' </summary>
		Sub CopyInheritance()
			Try
				myInfo.Form.CurSet(True)
				CatchSelectedItem()
				Dim myAdIt As myListViewItem
				For Each myAdIt In myFsSec.arrItems
					If (myAdIt.FileSystemRule.IsInherited) Then
						myAdIt.FileSystemRule.IsInherited = False
						myAdIt.FileSystemRule.InheritedFrom = Labels.strFrNone
					End If
				Next myAdIt
				myInfo.IsinheritancePreserve = True
				FillListView1()
				SelectItem(myInfo.SelectedItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				myInfo.Form.CurSet(False)
			End Try
		End Sub
		Sub AskRemoveInheritance()
			Try
				' Skipped while IsFromAdjust is set, which ReloadAll does only when called with
				' True.
				If (myInfo.IsFromAdjust) Then Exit Sub
				Dim myAsk As New MessageAsker(myInfo.Form)
				myAsk.AskClearProhibit()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Drops the inherited items and sets IsinheritancePreserve to False, so SetBooleans
		''' chooses the remove action on apply.
		''' </summary>
		Sub RemoveInheritance()
			Try
				myInfo.Form.CurSet(True)
				CatchSelectedItem()
				' Walks backwards so that RemoveAt does not shift items not yet visited. For
				' example, with items 0 to 3 and items 1 and 2 inherited, i = 2 and then i = 1
				' remove both; walking forwards would skip the item that moves into a freed slot.
				For i As Integer = myFsSec.arrItems.Count - 1 To 0 Step -1
					Dim myAdIt As myListViewItem = myFsSec.arrItems(i)
					If (myAdIt.FileSystemRule.IsInherited) Then
						myFsSec.arrItems.RemoveAt(i)
					End If
				Next
				myInfo.IsinheritancePreserve = False
				FillListView1()
				SelectItem(myInfo.SelectedItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				myInfo.Form.CurSet(False)
			End Try
		End Sub
		Sub DoResetCheckbox()
			Try
				' Re-checks the inheritance box. With the box checked, SetBooleans either does
				' nothing or chooses restore.
				myInfo.Form.myCheckBox1.Checked = True
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Marks the matching items as inherited again and adds parent rules that are missing, then
		''' redraws with the saved selection.
		''' </summary>
		Sub RestoreInheritance()
			Try
				myInfo.Form.CurSet(True)
				CatchSelectedItem()
				CheckAgainstInheritance()
				FillListView1()
				SelectItem(myInfo.SelectedItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				myInfo.Form.CurSet(False)
			End Try
		End Sub
		'This checks to see if the original inherited rule matches up with an existing rule in the listview
		'Also, if it does not currently exist, it is added
		Sub CheckAgainstInheritance()
			Try
				For Each myParent As AddAdParent In myFsSec.arrInheritedRules
					Dim IsExists As Boolean = False
					For Each myLlvItem As myListViewItem In myFsSec.arrItems
						' Only the first item whose rule compares equal to the parent rule is
						' converted; later equal items are left as they are.
						If (myLlvItem.ActiveDirectoryRule.CompareTo(myParent.Rule, True)) Then
							myLlvItem.ActiveDirectoryRule.ConvertToInherited(myParent.DisName)
							IsExists = True
							Exit For
						End If
					Next myLlvItem
					If (Not (IsExists)) Then
						DoAddMissing(myParent)
					End If
				Next myParent
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Builds a list item for the parent rule's account and a new rule from the parent's rule,
		''' converts that rule to inherited under the parent's name, and binds it to the item.
		''' ADListView then adds the item's attributes for the first list before the item joins
		''' arrItems.
		''' </summary>
		Private Sub DoAddMissing(ByVal myParent As AddAdParent)
			Try
				Dim myActNewItem As myListViewItem = GetLitem.DoGet(myInfo.Form, myParent.Rule.IdentityReference.Value)
				Dim myAdNewAr As New myActiveDirectoryAccessRule(myParent.Rule, myParent.Rule.arrInheritedRules)
				myAdNewAr.ConvertToInherited(myParent.DisName)
				myAdNewAr.SetPropsAndBind(myActNewItem)
				Dim ADListView As New ADListView(myActNewItem, myInfo.Form.myListView1)
				ADListView.AddAttrs()
				myFsSec.arrItems.Add(myActNewItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub

		''' <summary>
		''' Grid clicks are handled only while the generic-rights grid is visible.
		''' </summary>
		Sub GridReact(ByVal sForm As FormSecond)
			Try
				If Not (sForm.myDataGridView1.Visible) Then Exit Sub
				MouseDown(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Tests whether the mouse, in grid coordinates, lies in the 13 by 13 tick box of the cell.
		''' For example, a cell at X 100 with content at X 20 gives a box covering X 119 to 131. A
		''' miss exits the function, which returns False, the Boolean default; a caught exception
		''' also returns False.
		''' </summary>
		Function CheckCursor(ByVal sDataGrid As myDataGridView, ByVal sCell As myDataGridViewCheckBoxCell) As Boolean
			Try
				Dim ptMouseClick As Point = sDataGrid.PointToClient(Cursor.Position)
				Dim rTickBox As New Rectangle(sCell.CellBounds.X + sCell.ContentBounds.X - 1, sCell.CellBounds.Y + sCell.ContentBounds.Y, 13, 13)
				If Not (rTickBox.Contains(ptMouseClick)) Then Exit Function
				Return (True)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Function
		Sub SetCheckBoxes(ByVal sForm As FormSecond, ByVal sIsChecked As Boolean)
			Try
				' Stores the show-all choice before SetGenericRights runs over the grid rows.
				myInfo.IsShowAllGenericRights = sIsChecked
				SetGenericRights(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub EditChangeObject(ByVal sForm As FormSecond)
			' Opens a picker window built from sForm in the Text257 mode. There is no Try here, so
			' errors reach the caller.
			Dim sPickForm As New FormSecond(sForm)
			sPickForm.BuildForm(PrimaryStrings.Text257)
		End Sub
		''' <summary>
		''' The rows are created first, then FillGridView1 ticks those the rule holds, because
		''' DoGeneric finds rows by name.
		''' </summary>
		Sub LoadEditItem(ByVal sForm As FormSecond)
			Try
				SetGenericRightsNew(sForm)
				FillGridView1(sForm)
				SetGenericRights(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Apply and OK are recognised by the button's text, and the other buttons by their Name
		''' compared with LabelStrings values. The first match wins, and an unknown button does
		''' nothing.
		''' </summary>
		Sub DoButton(ByVal sButton As myButton)
			Try
				If (sButton.Text = InterfaceStrings2.strFrInterfaceApply) Then
					ApplyRoot()
				ElseIf (sButton.Text = InterfaceStrings2.strFrInterfaceOk) Then
					OkRoot()
				ElseIf (sButton.Name = LabelStrings.LabelText038) Then
					' These three buttons open a picker window built from the root form in their
					' mode (Text242, Text264, Text263).
					Dim sPickForm As New FormSecond(myInfo.Form)
					sPickForm.BuildForm(PrimaryStrings.Text242)
				ElseIf (sButton.Name = LabelStrings.LabelText039) Then
					RemoveObject()
				ElseIf (sButton.Name = LabelStrings.LabelText042) Then
					CopyObject()
				ElseIf (sButton.Name = LabelStrings.LabelText044) Then
					ReplaceObject()
				ElseIf (sButton.Name = LabelStrings.LabelText045) Then
					CopyRule()
				ElseIf (sButton.Name = LabelStrings.LabelText046) Then
					ReplaceRule()
				ElseIf (sButton.Name = LabelStrings.LabelText001) Then
					Dim sPickForm As New FormSecond(myInfo.Form)
					sPickForm.BuildForm(PrimaryStrings.Text264)
				ElseIf (sButton.Name = LabelStrings.LabelText040) Then
					Dim sPickForm As New FormSecond(myInfo.Form)
					sPickForm.BuildForm(PrimaryStrings.Text263)
				ElseIf (sButton.Name = LabelStrings.LabelText041) Then
					RemoveRight()
				ElseIf (sButton.Name = LabelStrings.LabelText043) Then
					ChangeOwner()
				ElseIf (sButton.Name = LabelStrings.LabelText047) Then
					CopyObjectToRemote()
				ElseIf (sButton.Name = LabelStrings.LabelText048) Then
					CopyRuleToRemote()
				ElseIf (sButton.Name = LabelStrings.LabelText049) Then
					ReloadAll(False)
				End If
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The object actions need a selection in the first list and the rule actions a selection
		''' in the second list. Without one, no picker opens.
		''' </summary>
		Sub CopyObject()
			If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
			Dim sPickForm As New FormSecond(myInfo.Form)
			sPickForm.BuildForm(PrimaryStrings.Text243)
		End Sub
		Sub ReplaceObject()
			If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
			Dim sPickForm As New FormSecond(myInfo.Form)
			sPickForm.BuildForm(PrimaryStrings.Text244)
		End Sub
		Sub CopyRule()
			If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
			Dim sPickForm As New FormSecond(myInfo.Form)
			sPickForm.BuildForm(PrimaryStrings.Text245)
		End Sub
		Sub ReplaceRule()
			If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
			Dim sPickForm As New FormSecond(myInfo.Form)
			sPickForm.BuildForm(PrimaryStrings.Text246)
		End Sub
		Sub CopyObjectToRemote()
			If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
			Dim sPickForm As New FormSecond(myInfo.Form)
			sPickForm.BuildForm(PrimaryStrings.Text265)
		End Sub
		Sub CopyRuleToRemote()
			If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
			Dim sPickForm As New FormSecond(myInfo.Form)
			sPickForm.BuildForm(PrimaryStrings.Text266)
		End Sub
		Sub AddToListView(ByVal slItem As myListViewItem)
			Try
				Dim myADEntry As New ADEntry(slItem)
				' The SID is read from the picked object's objectSID attribute. A missing or
				' malformed value makes SecurityIdentifier throw, and then nothing is added.
				Dim mySID As New SecurityIdentifier(myADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID))
				' A new account starts with a single Read Allow entry with no inheritance.
				' The user edits it from there.
				Dim myFileSystemAccessRule As New myFileSystemAccessRule(mySID, FileSystemRights.Read, AccessControlType.Allow, InheritanceFlags.None, PropagationFlags.None, False)
				myFileSystemAccessRule.SetPropsAndBind(slItem)
				Helpers.ToPageHelper.RegenerateItem(slItem, myInfo.Form.myListView1)
				' The starter rule is flagged IsAdded, put into arrItems and checked by myArrCheck
				' before both lists are rebuilt and the item is selected.
				slItem.FileSystemRule.IsAdded = True
				myFsSec.arrItems.Add(slItem)
				myArrCheck.CheckArrItems(myFsSec, slItem)
				RefillListViews()
				slItem.Selected = True
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Removes every rule of the selected account, but only when none of them is inherited. One
		''' inherited rule stops the whole removal with a message and leaves arrItems unchanged.
		''' </summary>
		Sub RemoveObject()
			Try
				If (myInfo.Form.myListView1.SelectedItems.Count = 0) Then Exit Sub
				Dim mySel As myListViewItem = myInfo.Form.myListView1.SelectedItem
				For Each myFsEntry As myListViewItem In myFsSec.arrItems
					If (myFsEntry.Text = mySel.Text) Then
						If (myFsEntry.FileSystemRule.IsInherited) Then
							Dim myAsk As New MessageAsker(myInfo.Form)
							myAsk.AskMessageBox(InterfaceStrings.strFrInterfacecannotberemovedbecausetheobjecthasinheritedrights(myFsEntry.Text), InterfaceStrings2.strFrInterfaceInformation)
							Exit Sub
						End If
					End If
				Next myFsEntry
				' The second pass walks backwards, so RemoveAt does not skip the next item of the
				' same account.
				For i As Int32 = myFsSec.arrItems.Count - 1 To 0 Step -1
					Dim mySub As myListViewItem = myFsSec.arrItems(i)
					If (mySub.Text = mySel.Text) Then
						myFsSec.arrItems.RemoveAt(i)
					End If
				Next
				RefillListViews()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Each selected rule that is not inherited is removed by CompareTo(..., True). Only the
		''' last equal item in arrItems is removed, because the scan runs backwards and stops at the
		''' first match. Inherited rules produce a message instead.
		''' </summary>
		Sub RemoveRight()
			Try
				If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
				For Each myLSubitem As myListViewItem In myInfo.Form.myListView2.SelectedItems
					If (myLSubitem.FileSystemRule.IsInherited) Then
						Dim myAsk As New MessageAsker(myInfo.Form)
						myAsk.AskMessageBox(InterfaceStrings.strFrInterfaceTherightcannotberemovedbecauseitisinherited, InterfaceStrings2.strFrInterfaceInformation)
					Else
						For i As Int32 = myFsSec.arrItems.Count - 1 To 0 Step -1
							Dim myLsub As myListViewItem = myFsSec.arrItems(i)
							If (myLsub.FileSystemRule.CompareTo(myLSubitem.FileSystemRule, True)) Then
								myFsSec.arrItems.RemoveAt(i)
								Exit For
							End If
						Next
						RefillListViews()
					End If
				Next myLSubitem
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub ChangeOwner()
			Dim sPickForm As New FormSecond(myInfo.Form)
			sPickForm.BuildForm(PrimaryStrings.Text241)
		End Sub
		''' <summary>
		''' Dispatches the account picked in the search window by build type. For an add, when the
		''' form's FormFsSecurity is a different instance, that instance receives the account too
		''' before this one adds it.
		''' </summary>
		Sub FromSearchAd(ByVal sFormType As BuildType, ByVal slItem As myListViewItem)
			If (sFormType.TypeIsSearchAdAndSecurityAddObject) Then
				If Not (myInfo.Form.FormFsSecurity Is Me) Then myInfo.Form.FormFsSecurity.AddToListView(slItem)
				AddToListView(slItem)
			ElseIf (sFormType.TypeIsSearchAdAndSecurityCopyObject) Then
				DoCopy(slItem)
			ElseIf (sFormType.TypeIsSearchAdAndSecurityReplaceObject) Then
				DoReplace(slItem)
			ElseIf (sFormType.TypeIsSearchAdAndSecurityCopyRule) Then
				DoCopyRule(slItem)
			ElseIf (sFormType.TypeIsSearchAdAndSecurityReplaceRule) Then
				DoReplaceRule(slItem)
			End If
		End Sub
		''' <summary>
		''' Gives the picked account a copy of every rule of the selected account. GetArrRules
		''' builds the rules with the picked SID, AddRules adds them, and the first list is redrawn
		''' with the picked account selected by text.
		''' </summary>
		Private Sub DoCopy(ByVal slItem As myListViewItem)
			Try
				Dim mySelItem As myListViewItem
				mySelItem = myInfo.Form.myListView1.SelectedItem
				Dim myArr As ArrayList = GetArrRules(slItem, mySelItem)
				AddRules(slItem, myArr)
				myArrCheck.CheckArrItems(myFsSec, slItem)
				FillListView1()
				SelectItem(slItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Like DoCopy, then RemoveObject removes the rules of the account still selected in the
		''' first list. If that account has an inherited rule, RemoveObject refuses, and the copies
		''' stay beside the old rules.
		''' </summary>
		Private Sub DoReplace(ByVal slItem As myListViewItem)
			Try
				Dim mySelItem As myListViewItem
				mySelItem = myInfo.Form.myListView1.SelectedItem
				Dim myArr As ArrayList = GetArrRules(slItem, mySelItem)
				AddRules(slItem, myArr)
				RemoveObject()
				myArrCheck.CheckArrItems(myFsSec, slItem)
				FillListView1()
				SelectItem(slItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Copies only the rules selected in the second list to the picked account.
		''' </summary>
		Private Sub DoCopyRule(ByVal slItem As myListViewItem)
			Try
				If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
				For Each mySubItem As myListViewItem In myInfo.Form.myListView2.SelectedItems
					Dim myld As myFileSystemAccessRule = GetRule(slItem, mySubItem)
					AddRules(slItem, myld)
				Next mySubItem
				myArrCheck.CheckArrItems(myFsSec, slItem)
				FillListView1()
				SelectItem(slItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoReplaceRule(ByVal slItem As myListViewItem)
			Try
				If (myInfo.Form.myListView2.SelectedItems.Count = 0) Then Exit Sub
				For Each mySubItem As myListViewItem In myInfo.Form.myListView2.SelectedItems
					Dim myld As myFileSystemAccessRule = GetRule(slItem, mySubItem)
					AddRules(slItem, myld)
					' After each copied rule, RemoveRight acts on the rules currently selected in
					' the second list.
					RemoveRight()
				Next mySubItem
				myArrCheck.CheckArrItems(myFsSec, slItem)
				FillListView1()
				SelectItem(slItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Walks arrItems backwards and builds one new rule for each item of the selected account,
		''' so the result is in reverse list order. An entry is Nothing where GetRule failed.
		''' </summary>
		Private Function GetArrRules(ByVal slItem As myListViewItem, ByVal lsSelItem As myListViewItem) As ArrayList
			Dim MyArr As New ArrayList
			Try
				For i As Int32 = myFsSec.arrItems.Count - 1 To 0 Step -1
					Dim mySub As myListViewItem = myFsSec.arrItems(i)
					If (mySub.Text = lsSelItem.Text) Then
						MyArr.Add(GetRule(slItem, mySub))
					End If
				Next
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
			Return (MyArr)
		End Function
		Private Function GetRule(ByVal slItem As myListViewItem, ByVal lsSelItem As myListViewItem) As myFileSystemAccessRule
			Dim myac As myFileSystemAccessRule = Nothing
			Try
				' The SID of the picked account comes from its objectSID attribute, read through
				' ADEntry.
				Dim myADEntry As New ADEntry(slItem)
				Dim mySID As New SecurityIdentifier(myADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID))
				Dim mySInfo As AddDomain = lsSelItem.AddDomain
				Dim myFsAccessRule As myFileSystemAccessRule = lsSelItem.FileSystemRule
				' Only the SID changes. Rights, access type and inheritance and propagation flags
				' come from the source rule, so the copy grants the same thing to another account.
				' The result is Nothing if the SID cannot be read.
				myac = New myFileSystemAccessRule(mySID, myFsAccessRule.FileSystemRights, myFsAccessRule.AccessControlType, myFsAccessRule.InheritanceFlags, myFsAccessRule.PropagationFlags, False)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
			Return (myac)
		End Function
		''' <summary>
		''' Each rule goes through the single-rule overload. That overload catches its own errors,
		''' so one failing rule is reported and the rest are still added.
		''' </summary>
		Private Sub AddRules(ByVal slItem As myListViewItem, ByVal sArr As ArrayList)
			Try
				For Each mySubItem As myFileSystemAccessRule In sArr
					AddRules(slItem, mySubItem)
				Next mySubItem
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Each rule gets its own stripped clone of the account item, regenerated for the first
		''' list and bound to the rule. The clone is flagged IsAdded before it joins arrItems.
		''' </summary>
		Private Sub AddRules(ByVal slItem As myListViewItem, ByVal sAd As myFileSystemAccessRule)
			Try
				Dim myToAddItem As myListViewItem = slItem.CloneAndStrip
				Helpers.ToPageHelper.RegenerateItem(myToAddItem, myInfo.Form.myListView1)
				sAd.SetPropsAndBind(myToAddItem)
				myToAddItem.FileSystemRule.IsAdded = True
				myFsSec.arrItems.Add(myToAddItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The copy methods take the target from the copy window (DoGets), stage items into the
		''' target's ADSec and write it. The Ok variants then close the window, and the Apply
		''' variants leave it open. When DoGets fails, nothing happens.
		''' </summary>
		Sub ApplyCopyObjectToObject(ByVal sForm As FormSecond)
			If Not (DoGets) Then Exit Sub
			DoCopyObjectToObject()
			DoApplyWithNoAttributes()
		End Sub
		Sub ApplyCopyRuleToObject(ByVal sForm As FormSecond)
			If Not (DoGets) Then Exit Sub
			DoCopyRuleToObject()
			DoApplyWithNoAttributes()
		End Sub
		Sub OkCopyObjectToObject(ByVal sForm As FormSecond)
			If Not (DoGets) Then Exit Sub
			DoCopyObjectToObject()
			DoApplyWithNoAttributes()
			sForm.Close()
		End Sub
		Sub OkCopyRuleToObject(ByVal sForm As FormSecond)
			If Not (DoGets) Then Exit Sub
			DoCopyRuleToObject()
			DoApplyWithNoAttributes()
			sForm.Close()
		End Sub
		''' <summary>
		''' Returns True only when the copy window's label has text and an item is selected there.
		''' That item becomes the target and its ADSec is loaded. Exit Function and a caught
		''' exception both return False.
		''' </summary>
		Private Function DoGets() As Boolean
			Try
				If (myCopy.Form.myLabel1.Text = String.Empty) Then Exit Function
				If (myCopy.Form.myListView1.SelectedItems.Count = 0) Then Exit Function
				myCopy.InheritedLitem = myCopy.Form.myListView1.SelectedItem
				myCopy.ActDirSec = New ADSec(myCopy.InheritedLitem, True)
				Return True
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Function
		''' <summary>
		''' An arrItems item is copied for each selected account of the root window with the same
		''' text, so an account with three rules sends three items. Lview1SelItems is the root
		''' list's live SelectedItems collection, so it reflects the selection when this runs.
		''' </summary>
		Private Sub DoCopyObjectToObject()
			Try
				If (myCopy.InheritedLitem Is Nothing) Then Exit Sub
				If (myCopy.Lview1SelItems.Count = 0) Then Exit Sub
				For Each myActItem As myListViewItem In myFsSec.arrItems
					For Each mySelItem As myListViewItem In myCopy.Lview1SelItems
						If (myActItem.Text = mySelItem.Text) Then
							CopyItemToTarget(myActItem)
						End If
					Next mySelItem
				Next myActItem
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The rules selected in the root window's second list are copied as they are.
		''' </summary>
		Private Sub DoCopyRuleToObject()
			Try
				If (myCopy.InheritedLitem Is Nothing) Then Exit Sub
				If (myCopy.Lview2SelItems.Count = 0) Then Exit Sub
				For Each mySelItem As myListViewItem In myCopy.Lview2SelItems
					CopyItemToTarget(mySelItem)
				Next mySelItem
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The copy is stripped, bound to its own rule, and marked added and not inherited, so the
		''' target receives it as a new explicit entry.
		''' </summary>
		Private Sub CopyItemToTarget(ByVal slItem As myListViewItem)
			Try
				If (slItem Is Nothing) Then Exit Sub
				Dim myItem As myListViewItem = slItem.CloneAndStrip
				myItem.ActiveDirectoryRule.SetPropsAndBind(myItem)
				myItem.ActiveDirectoryRule.IsInherited = False
				myItem.ActiveDirectoryRule.IsAdded = True
				myCopy.ActDirSec.arrItems.Add(myItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' For each selected account, CheckArrItems runs on the target, and DoAllFromForm writes it
		''' with no inheritance change and the target's current owner. The target connection is
		''' closed and DoFinish runs even after an error.
		''' </summary>
		Private Sub DoApplyWithNoAttributes()
			Try
				If (myCopy.InheritedLitem Is Nothing) Then Exit Sub
				If (myCopy.Lview1SelItems Is Nothing) Then Exit Sub
				For Each myItem As myListViewItem In myCopy.Lview1SelItems
					myCopy.ArrCheck.CheckArrItems(myCopy.ActDirSec, myItem)
					myCopy.ActDirSec.DoAllFromForm(False, False, False, myCopy.ActDirSec.OwnerItem.Text)
				Next myItem
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				myCopy.ActDirSec.DoCloseConn()
				Dim myfinish As New Finish
				myfinish.DoFinish()
			End Try
		End Sub
		Sub AddToRootForm(ByVal slItem As myListViewItem)
			Try
				' The picked owner's text goes into the owner box, which SetAll passes on at
				' apply.
				myInfo.Form.myTextbox1.Text = slItem.Text
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Fills the account box and the form's SID from the picked object's objectSID. Apply later
		''' finds the account item through this SID.
		''' </summary>
		Sub AddToSecondForm(ByVal sForm As FormSecond, ByVal slItem As myListViewItem, ByVal strText As String)
			Try
				sForm.myTextbox1.Text = strText
				Dim myADEntry As New ADEntry(slItem)
				sForm.SID = myADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' A folder-only apply-to clears and locks the limit checkbox; any other choice unlocks the
		''' box but keeps its state.
		''' </summary>
		Sub ComboBox(ByVal sForm As FormSecond)
			Try
				Dim myselitem As AddRight = sForm.myComboBox1.SelectedItem
				If (myselitem.StringApplyTo.ToLower(CultureInfo.CurrentCulture) = ApplyToNames.strFrComboFolder.ToLower(CultureInfo.CurrentCulture)) Then
					sForm.myCheckBox1.Checked = False
					sForm.myCheckBox1.Enabled = False
				Else
					sForm.myCheckBox1.Enabled = True
				End If
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Sub ClearAllItem(ByVal sForm As FormSecond)
			Try
				' SecShared.ClearAll receives the rights grid of the window.
				SecShared.ClearAll(sForm.myDataGridView1)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' With sIntColumn 1 and sBoolTrue False, cell1 is ticked and cell2 cleared; with sBoolTrue
		''' True, only cell1 is cleared. Column 2 mirrors this with the cells swapped; for example,
		''' column 2 with False gives cell1 False and cell2 True. Gray cells are never changed.
		''' </summary>
		Sub SetCells(ByVal sIntColumn As Int32, ByVal sBoolTrue As Boolean, ByVal sCell1 As myDataGridViewCheckBoxCell, ByVal sCell2 As myDataGridViewCheckBoxCell)
			Try
				If (sIntColumn = 1) Then
					If (sBoolTrue = False) Then
						If Not (sCell1.IsGray) Then sCell1.Value = True
						If Not (sCell2.IsGray) Then sCell2.Value = False
					Else
						If Not (sCell1.IsGray) Then sCell1.Value = False
					End If
				Else
					If (sBoolTrue = False) Then
						If Not (sCell1.IsGray) Then sCell1.Value = False
						If Not (sCell2.IsGray) Then sCell2.Value = True
					Else
						If Not (sCell2.IsGray) Then sCell2.Value = False
					End If
				End If
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Redraws the first list and reselects the rights window's account by text. With no match,
		''' nothing is selected here.
		''' </summary>
		Sub Reload(ByVal sForm As FormSecond)
			Try
				FillListView1()
				Dim myAttrItem As myListViewItem = Nothing
				For Each mySubItem As myListViewItem In myInfo.Form.myListView1.Items
					If (mySubItem.Text = sForm.InheritedItem.Text) Then
						myAttrItem = mySubItem
						Exit For
					End If
				Next mySubItem
				If (myAttrItem Is Nothing) Then Exit Sub
				myAttrItem.Selected = True
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Rebuilds the grid with one row for each entry of Arrs.ArrFSGenericRights, in that order.
		''' Clearing first keeps a reused window from stacking rows.
		''' </summary>
		Private Sub SetGenericRightsNew(ByVal sForm As FormSecond)
			Try
				sForm.myDataGridView1.SuspendLayout()
				sForm.myDataGridView1.Rows.Clear()
				For i As Integer = 0 To Arrs.ArrFSGenericRights.Count - 1
					sForm.myDataGridView1.Rows.Add(SecShared.GenericRow(CType(Arrs.ArrFSGenericRights(i), AddRight)))
				Next
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			Finally
				sForm.myDataGridView1.ResumeLayout()
			End Try
		End Sub
		''' <summary>
		''' The description label follows the current row. Only a click inside the tick box of a
		''' selected cell in column 1 or 2 goes on. Bool is the inverse of that cell's editing
		''' value, and the opposite column's cell is cleared unless it is gray. Each helper then
		''' applies the rules for its own right.
		''' </summary>
		Private Sub MouseDown(ByVal sForm As FormSecond)
			Try
				Dim myDataGridView As myDataGridView = sForm.myDataGridView1
				Dim Row As myDataGridViewRow = myDataGridView.CurrentRow
				Dim RightName As String = Row.Right.RightName
				sForm.myLabel1.Text = Row.Right.Description
				' Column 0 is skipped, because the check boxes are in columns 1 and 2. For
				' example, a click in column 2 gives OppColumn 1, and a click in column 1 gives 2.
				For i As Int32 = 1 To Row.Cells.Count - 1
					If (Row.Cells(i).Selected) Then
						Dim CheckBoxes As myDataGridViewCheckBoxCell = DirectCast(Row.Cells(i), myDataGridViewCheckBoxCell)
						If (CheckCursor(myDataGridView, CheckBoxes) = False) Then Exit Sub
						Dim Bool As Boolean = Not (CBool(CheckBoxes.EditingCellFormattedValue))
						Dim OppColumn As Int32 = 2
						If (i = 2) Then OppColumn = 1
						If Not (DirectCast(Row.Cells(OppColumn), myDataGridViewCheckBoxCell).IsGray) Then
							Row.Cells(OppColumn).Value = False
						End If
						' Each of the next ten helpers returns at once unless RightName equals its
						' own right. SetOtherGenerics and SetFullControlGeneric then adjust the
						' full-control row.
						DoScriptSupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoAdminSupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoListObjectSupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoListOwnerObjectSupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoDeleteObjectSupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoDeleteChildSupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoDeleteTreeSupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoDeleteObjectAllowDenySupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoDeleteChildAllowDenySupportGeneric(sForm, RightName, i, OppColumn, Bool)
						DoDeleteTreeAllowDenySupportGeneric(sForm, RightName, i, OppColumn, Bool)
						SetOtherGenerics(sForm, RightName, i, OppColumn, Bool)
						SetFullControlGeneric(sForm, RightName, i, Bool)
						Exit Sub
					End If
				Next i
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoScriptSupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Full control ticks every row in the clicked column, then unticks Right02 and
				' Right03 there.
				If (sRightName <> HomeRightsSets.RightFullControl) Then Exit Sub
				SecShared.SetAllChecked(sForm.myDataGridView1, sApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right02, sApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right03, sApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoAdminSupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right04 ticks Right05 to Right08 in the clicked column, and also Right10 when
				' Right09 is already ticked there. Right10 is then cleared in the other column.
				If (sRightName <> HomeRightsSets.Right04) Then Exit Sub
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right05, sApplyColumn)
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right06, sApplyColumn)
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right07, sApplyColumn)
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)
				If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)) Then SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right10, sApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right10, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoListObjectSupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right09 ticks Right11, Right08 and Right12 in the clicked column, and also
				' Right10 when Right04 is ticked. Right10 is cleared in the other column.
				If (sRightName <> HomeRightsSets.Right09) Then Exit Sub
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right11, sApplyColumn)
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right12, sApplyColumn)
				If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)) Then SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right10, sApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right10, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoListOwnerObjectSupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right05 always ticks Right06 and Right08. Ticking also ticks Right04 when
				' Right07 is on, and Right09 when Right11 and Right12 are both on; unticking
				' clears Right04 and Right09. Both are cleared in the other column in every case.
				If (sRightName <> HomeRightsSets.Right05) Then Exit Sub
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right06, sApplyColumn)
				SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)
				If (sBool = True) Then
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right07, sApplyColumn)) Then SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right11, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right12, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
					End If
				Else
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
				End If
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sNoApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoDeleteObjectSupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right06 on ticks Right04 when Right07 and Right08 are on, and Right05 when
				' Right08 is on. Right06 off clears Right04 and Right05. The other column loses
				' both either way.
				If (sRightName <> HomeRightsSets.Right06) Then Exit Sub
				If (sBool = True) Then
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right07, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					End If
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)) Then SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right05, sApplyColumn)
				Else
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right05, sApplyColumn)
				End If
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sNoApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right05, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub

		Private Sub DoDeleteChildSupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right07 on ticks Right04 when Right08 and Right06 are on; Right07 off clears
				' Right04. The other column loses Right04 either way.
				If (sRightName <> HomeRightsSets.Right07) Then Exit Sub
				If (sBool = True) Then
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right06, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					End If
				Else
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
				End If
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub

		Private Sub DoDeleteTreeSupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right11 on ticks Right09 when Right08 and Right12 are on; Right11 off clears
				' Right09. The other column loses Right09 either way.
				If (sRightName <> HomeRightsSets.Right11) Then Exit Sub
				If (sBool = True) Then
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right12, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
					End If
				Else
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
				End If
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoDeleteObjectAllowDenySupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right08 on may tick Right04 (needs Right07 and Right06), Right09 (needs Right11
				' and Right12) and Right05 (needs Right06). Right08 off clears all three. The
				' other column loses all three either way.
				If (sRightName <> HomeRightsSets.Right08) Then Exit Sub
				If (sBool = True) Then
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right07, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right06, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					End If
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right11, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right12, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
					End If
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right06, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right05, sApplyColumn)
					End If
				Else
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right05, sApplyColumn)
				End If
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sNoApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sNoApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right05, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub

		Private Sub DoDeleteChildAllowDenySupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Right12 on ticks Right09 when Right11 and Right08 are on; Right12 off clears
				' Right09. The other column loses Right09 either way.
				If (sRightName <> HomeRightsSets.Right12) Then Exit Sub
				If (sBool = True) Then
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right11, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
					End If
				Else
					SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
				End If
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoDeleteTreeAllowDenySupportGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Only ticking changes the clicked column. Right09 needs Right11, Right08 and
				' Right12, and Right04 needs Right06, Right07 and Right08. The other column loses
				' Right09 and Right04 either way.
				If (sRightName <> HomeRightsSets.Right10) Then Exit Sub
				If (sBool = True) Then
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right11, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right12, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sApplyColumn)
					End If
					If (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right06, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right07, sApplyColumn)) AndAlso (SecShared.IsGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right08, sApplyColumn)) Then
						SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sApplyColumn)
					End If
				End If
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right09, sNoApplyColumn)
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.Right04, sNoApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub SetOtherGenerics(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sNoApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' After a right other than full control is ticked, full control is ticked in that
				' column once every entry of Arrs.ArrADGenericRights is ticked there; IsAdAll
				' turns True at the first unticked entry. Any click except on Right02 or Right03
				' also clears full control in the other column.
				If (sRightName = HomeRightsSets.RightFullControl) Then Exit Sub
				If (sBool = True) Then
					Dim IsAdAll As Boolean = False
					For Each myRightItem As AddRight In Arrs.ArrADGenericRights
						If Not (SecShared.IsGenericChecked(sForm.myDataGridView1, myRightItem.RightName, sApplyColumn)) Then
							IsAdAll = True
							Exit For
						End If
					Next myRightItem
					If (IsAdAll = False) Then SecShared.SetOneGenericChecked(sForm.myDataGridView1, HomeRightsSets.RightFullControl, sApplyColumn)
				End If
				If (sRightName <> HomeRightsSets.Right02) Then
					If (sRightName <> HomeRightsSets.Right03) Then
						SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.RightFullControl, sNoApplyColumn)
					End If
				End If
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub SetFullControlGeneric(ByVal sForm As FormSecond, ByVal sRightName As String, ByVal sApplyColumn As Int32, ByVal sBool As Boolean)
			Try
				' Unticking any right other than full control or Right02 clears full control in
				' the same column.
				If (sBool = True) Then Exit Sub
				If (sRightName = HomeRightsSets.RightFullControl) Then Exit Sub
				If (sRightName = HomeRightsSets.Right02) Then Exit Sub
				SecShared.SetOneGenericUnChecked(sForm.myDataGridView1, HomeRightsSets.RightFullControl, sApplyColumn)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub DoEditRight(ByVal sForm As FormSecond)
			Try
				' The edited rule gives way to the rules built from the checked rows.
				myApply = New Apply(myFsSec.arrItems, sForm)
				' CheckRemove removes one item equal to the edited rule, unless the rule is
				' inherited. An inherited rule stays, and the new entries are added beside it.
				CheckRemove(sForm.InheritedItem.FileSystemRule)
				' Nothing for FileSystemRights is 0, so each mask starts empty and collects
				' the rights of every checked row. Example: Allow checked on rows 0x10 and 0x4
				' gives 0x14.
				Dim sAllowRight As FileSystemRights = Nothing
				Dim sDenyRight As FileSystemRights = Nothing
				For Each row As myDataGridViewRow In sForm.myDataGridView1.Rows
					' Column 1 feeds the Allow mask and column 2 the Deny mask. Gray cells are
					' skipped even when ticked.
					For y As Integer = 1 To 2
						Dim CheckBoxes As myDataGridViewCheckBoxCell = DirectCast(row.Cells(y), myDataGridViewCheckBoxCell)
						If (y = 1) Then
							If (CBool(CheckBoxes.Value) = True) Then
								If Not (CheckBoxes.IsGray) Then sAllowRight = row.Right.FileSystemRights Or sAllowRight
							End If
						Else
							If (CBool(CheckBoxes.Value) = True) Then
								If Not (CheckBoxes.IsGray) Then sDenyRight = row.Right.FileSystemRights Or sDenyRight
							End If
						End If
					Next y
				Next row
				' A mask with no bits adds nothing, so a grid with only Allow ticks yields a
				' single Allow entry.
				DoAddItem(Nothing, sAllowRight, AccessControlType.Allow)
				DoAddItem(Nothing, sDenyRight, AccessControlType.Deny)
				myArrCheck.CheckArrItems(myFsSec, myApply.InheritedLItem)
				Reload(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Builds one rule for myApply's identity with the rights window's inheritance and
		''' propagation flags. The rule is bound to a stripped clone of myApply's item, so each
		''' entry is a separate list item. An empty mask returns without adding anything.
		''' </summary>
		Private Sub DoAddItem(ByVal sGuid As Guid, ByVal sRightType As FileSystemRights, ByVal sControlType As AccessControlType)
			Try
				If (sRightType = Nothing) Then Exit Sub
				Dim myItemStrip As myListViewItem = myApply.InheritedLItem.CloneAndStrip
				Dim myRule As New myFileSystemAccessRule(myApply.Ref, sRightType, sControlType, myApply.sInheritanceFlags, myApply.sPropagationFlags, False)
				myRule.SetPropsAndBind(myItemStrip)
				DoAddToList(myItemStrip)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The item is regenerated for the first list and flagged IsAdded before it is appended to
		''' arrItems.
		''' </summary>
		Private Sub DoAddToList(ByVal sItem As myListViewItem)
			Try
				Helpers.ToPageHelper.RegenerateItem(sItem, myInfo.Form.myListView1)
				sItem.FileSystemRule.IsAdded = True
				myFsSec.arrItems.Add(sItem)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' Removes at most one item: the last one in arrItems whose rule equals sAd, because the
		''' scan runs backwards and stops at the first match. Inherited rules are never removed
		''' here.
		''' </summary>
		Private Sub CheckRemove(ByVal sAd As myFileSystemAccessRule)
			Try
				If (sAd.IsInherited) Then Exit Sub
				For i As Int32 = myFsSec.arrItems.Count - 1 To 0 Step -1
					Dim myRemoveItem As myListViewItem = CType(myFsSec.arrItems(i), myListViewItem)
					If (myRemoveItem.FileSystemRule.CompareTo(sAd, True)) Then
						myFsSec.arrItems.RemoveAt(i)
						Exit Sub
					End If
				Next
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The checked rows of the grid become at most one Allow and one Deny entry of the
		''' account shown on the form, with the inheritance chosen there. Gray cells are left out.
		''' Nothing is written until apply.
		''' </summary>
		Private Sub DoAddRight(ByVal sForm As FormSecond)
			Try
				myApply = New Apply(myFsSec.arrItems, sForm)
				' Both masks start at 0 and collect each qualifying row by Or, so ticked Allow
				' rows of 0x1 and 0x8 give 0x9.
				Dim myAllowRights As FileSystemRights = CType(0, FileSystemRights)
				Dim myDenyRights As FileSystemRights = CType(0, FileSystemRights)
				For Each myrow As myDataGridViewRow In sForm.myDataGridView1.Rows
					Dim myAllowCell As myDataGridViewCheckBoxCell = DirectCast(myrow.Cells(1), myDataGridViewCheckBoxCell)
					Dim myDenyCell As myDataGridViewCheckBoxCell = DirectCast(myrow.Cells(2), myDataGridViewCheckBoxCell)
					If CBool(myAllowCell.Value) AndAlso Not myAllowCell.IsGray Then myAllowRights = myAllowRights Or myrow.Right.FileSystemRights
					If CBool(myDenyCell.Value) AndAlso Not myDenyCell.IsGray Then myDenyRights = myDenyRights Or myrow.Right.FileSystemRights
				Next myrow
				DoAddItem(Nothing, myAllowRights, AccessControlType.Allow)
				DoAddItem(Nothing, myDenyRights, AccessControlType.Deny)
				' CheckArrItems runs with the account's item after both entries are in arrItems.
				' Reload then reselects the window's account.
				myArrCheck.CheckArrItems(myFsSec, myApply.InheritedLItem)
				Reload(sForm)
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' The copy window browses to the target; the selections of the root window say what is
		''' copied when OK or Apply is pressed.
		''' </summary>
		Sub LoadCopy(ByVal sForm As FormSecond)
			Try
				' Copy takes the root window's selection collections and the domain from myInfo.
				' The target's ADSec is loaded later, in DoGets.
				myCopy = New Copy(myInfo, sForm)
				sForm.Show()
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		Private Sub SetGenericRights(ByVal sForm As FormSecond)
			Try
				For Each myrow As myDataGridViewRow In sForm.myDataGridView1.Rows
				Next myrow
			Catch ex As Exception
				Dim myErrorHandler = New ErrControl(ex)
				myErrorHandler.FormErCon()
			End Try
		End Sub
		''' <summary>
		''' A value type whose fields are always changed through myInfo in place. ResetMe clears
		''' IsRefreshMe, IsFromAdjust and the three one-shot inheritance flags after each reload.
		''' </summary>
		Public Structure Info
			Dim Form As FormSecond
			Dim InheritedLitem As myListViewItem
			Dim SelectedItem As myListViewItem
			Dim AddDomain As AddDomain
			Dim IsMessage As Boolean
			Dim IsInheritFromParent As Boolean
			Dim IsinheritancePreserve As Boolean
			Dim IsShowAllGenericRights As Boolean
			Dim IsFromAdjust As Boolean
			Dim IsDontDoInheritanceCheck As Boolean
			Dim IsRefreshMe As Boolean
			Dim IsInheritanceRestore As Boolean
			Dim IsinheritanceCopy As Boolean
			Dim IsinheritanceRemove As Boolean
			''' <summary>
			''' InheritedLitem must not be Nothing, because its AddDomain is read here.
			''' </summary>
			Public Sub New(ByVal sForm As FormSecond)
				Form = sForm
				InheritedLitem = Form.InheritedItem
				AddDomain = InheritedLitem.AddDomain
			End Sub
		End Structure
		''' <summary>
		''' Read once from the rights window when OK is pressed. It holds the account item found by
		''' GetLitem through the form's SID among arrItems, that item's identity, the inheritance
		''' and propagation flags from the form, the chosen apply-to and the limit checkbox.
		''' </summary>
		Public Structure Apply
			Dim Ref As IdentityReference
			Dim InheritedLItem As myListViewItem
			Dim ApplyTo As AddRight
			Dim IsLimitToContainer As Boolean
			Dim sInheritanceFlags As InheritanceFlags
			Dim sPropagationFlags As PropagationFlags
			Public Sub New(ByVal sArrItems As ArrayList, ByVal sForm As FormSecond)
				InheritedLItem = GetLitem.DoGet(sForm, sArrItems, sForm.SID)
				Ref = SecShared.GetIdentifier(InheritedLItem)
				sInheritanceFlags = SecShared.GetInheritanceFlags(sForm)
				sPropagationFlags = SecShared.GetPropagationFlags(sForm)
				ApplyTo = sForm.myComboBox1.SelectedItem
				IsLimitToContainer = sForm.myCheckBox1.Checked
			End Sub
		End Structure
		''' <summary>
		''' Lview1SelItems and Lview2SelItems are the root lists' SelectedItems collections, which
		''' ListView keeps live. InheritedLitem and ActDirSec stay empty until DoGets fills them.
		''' </summary>
		Public Structure Copy
			Dim Form As FormSecond
			Dim Lview1SelItems As ListView.SelectedListViewItemCollection
			Dim Lview2SelItems As ListView.SelectedListViewItemCollection
			Dim InheritedLitem As myListViewItem
			Dim AddDomain As AddDomain
			Dim ActDirSec As ADSec
			Dim ArrCheck As GetRuleChanges
			Public Sub New(ByVal sInfo As FormFsSecurity.Info, ByVal sCopyForm As FormSecond)
				Form = sCopyForm
				AddDomain = sInfo.AddDomain
				Lview1SelItems = sInfo.Form.myListView1.SelectedItems
				Lview2SelItems = sInfo.Form.myListView2.SelectedItems
				ArrCheck = New GetRuleChanges
			End Sub
		End Structure
	End Class
End Namespace

' Builds a list of filters for remote WMI or SAM scan results and applies it. LoadToForm takes the
' parent's thread items and picks the selectable properties for the scan type. LoadControls then
' binds the dialog and restores filters kept in arrFilter from an earlier use. Selecting a
' property switches between free text and a fixed choice list, AddToListview turns the input into
' a filter row, and ShowFilterSummary rewrites the readable summary after each change. DoApply
' copies the rows into arrFilter, runs SubFilterRemote over each scanned item, then calls the scan
' form's Buttons with the parent's first button.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections
Imports System.Globalization

Namespace AducPlus
Public Class FormFilterRemote
	''' <summary>
	''' Holds AddProp filters between dialog uses: LoadFilters copies them into the list view, and
	''' CollectFilters rebuilds the list from the list view on apply.
	''' </summary>
	Public arrFilter As ArrayList = New ArrayList()
	Private  parentForm As FormSecond
	''' <summary>
	''' Set by LoadToForm; while it is Nothing, ApplyFilters does nothing.
	''' </summary>
	Private  threadItems As ArrayList
	Private  scanTitle As String
	''' <summary>
	''' Starts empty, so if no scan-type case matches in LoadProperties the property list box binds
	''' to an empty list.
	''' </summary>
	Private  arrProperties As ArrayList = New ArrayList()
	
	Public Sub New(ByVal sForm As FormSecond)
		MyBase.New()
		parentForm = sForm
	End Sub
	
	Public Sub LoadToForm()
		 LoadThreadItems()
		 LoadProperties()
	End Sub
	
	Private Sub LoadThreadItems()
		threadItems = parentForm.FormScanRemote.ArrThreadItems
	End Sub
	
	Private Sub LoadProperties()
		Try
			' Select Case True takes the first case whose condition holds; if none holds,
			' scanTitle and arrProperties keep their previous values. Each case then drops the
			' named properties from the selectable list.
			Select Case True
				Case parentForm.FormType.TypeIsThreadedAndScanService
					scanTitle = Localization.WmiMessages.strFrWmiservices
					arrProperties = Arrs.ArrWmiServiceView()
					
					RemoveProperty(Localization.WmiLabels.strFrServiceName)
				Case parentForm.FormType.TypeIsThreadedAndScanProcess
					scanTitle = Localization.WmiMessages.strFrWmiprocesses
					arrProperties = Arrs.ArrWmiProcessView()
					
					RemoveProperty(Localization.WmiLabels.strFrProcessName)
					RemoveProperty(Localization.WmiLabels.strFrCPU)
					RemoveProperty(Localization.WmiLabels.strFrMemoryUsage)
				Case parentForm.FormType.TypeIsThreadedAndScanLocalUser
					scanTitle = Localization.WmiMessages.strFrWmilocalusers
					arrProperties = Arrs.ArrSamFilterToLoad()
					RemoveProperty(Localization.LocalizedStrings.strFrSamName)
					RemoveProperty(Localization.LocalizedStrings.strFrType)
				Case parentForm.FormType.TypeIsThreadedAndScanLocalGroup
					scanTitle = Localization.WmiMessages.strFrWmilocalgroups
					arrProperties = Arrs.ArrSamFilterToLoad()
					
					RemoveProperty(Localization.LocalizedStrings.strFrSamName)
					RemoveProperty(Localization.LocalizedStrings.strFrType)
			End Select
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Private Sub RemoveProperty(ByVal identifier As String)
		Try
			Dim index As Integer
			Dim prop As AddProp
			' Walks from the end and stops at the first match, so at most one entry is removed; an
			' identifier that is not present leaves the list unchanged.
			For index = arrProperties.Count -1 To 0 Step -1
				prop = CType(arrProperties.Item(index),AddProp)
				If prop.Identifier = identifier Then
					arrProperties.Remove(prop)
					Exit Sub
				End If
			Next index
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Public Sub LoadControls(ByVal sForm As FormSecond)
		BindPropertyList(sForm)
		SetFilterLabel(sForm)
		' Runs after binding and ends with ShowFilterSummary, so restored filters appear in both
		' the list view and the summary.
		LoadFilters(sForm)
	End Sub

	Public Sub ListboxClick(ByVal sForm As FormSecond)
		If sForm.myListBox1.SelectedItems.Count = 0 Then
			Exit Sub
		End If
		PropertySelected(sForm)
	End Sub
	
	Public Sub RemoveAll(ByVal sForm As FormSecond)
		If sForm.myListView1.Items.Count = 0 Then
			Exit Sub
		End If
		Dim item As myListViewItem
		For Each item In sForm.myListView1.Items
			item.Remove()
		Next item
		ShowFilterSummary(sForm)
	End Sub
	
	Public Sub RemoveOne(ByVal sForm As FormSecond)
		If sForm.myListView1.SelectedItems.Count = 0 Then
			Exit Sub
		End If
		sForm.myListView1.Items.Remove(CType(sForm.myListView1.SelectedItem(),System.Windows.Forms.ListViewItem))
		ShowFilterSummary(sForm)
	End Sub
	
	Public Sub ApplyRoot(ByVal sForm as FormSecond)
		DoApply(sForm)
	End Sub
	
	Public Sub OkRoot(ByVal sForm as FormSecond)
		DoApply(sForm)
		sForm.Close
	End Sub
	
	''' <summary>
	''' CollectFilters must run first, because ApplyFilters hands arrFilter to each SubFilterRemote;
	''' applying before collecting would use the filters from the previous apply.
	''' </summary>
	Public Sub DoApply(ByVal sForm As FormSecond)
		 CollectFilters(sForm)
		 ApplyFilters()
		 parentForm.FormScanRemote.Buttons(parentForm.myButton1)
	End Sub
	
	Private Sub CollectFilters(ByVal dialog As FormSecond)
		' Rebuilds arrFilter from the current rows in list-view order, so rows removed in the
		' dialog drop out of it.
		arrFilter.Clear()
		Dim item As myListViewItem
		For Each item In dialog.myListView1.Items
			arrFilter.Add(item.Filter)
		Next item
	End Sub
	
	Private Sub ApplyFilters()
		If threadItems Is Nothing Then
			Exit Sub
		End If
		Dim threadItem As AddRemoteThreadItem
		
		' Both filter methods are called for every thread item, but each returns early unless the
		' form's IsScanLocal setting matches it, so only one of them does work.
		For Each threadItem In threadItems
			FilterWmiItems(threadItem)
			FilterSamItems(threadItem)
		Next threadItem
	End Sub
	
	Private Sub FilterWmiItems(ByVal threadItem As AddRemoteThreadItem)
		If parentForm.FormType.IsScanLocal Then
			Exit Sub
		End If
		If threadItem.arrScanItems Is Nothing Then
			Exit Sub
		End If
		Dim process As AddWmiProcess
		' The loop variable converts each scan item to AddWmiProcess, so a scan item of another
		' type would throw here. Each item gets its own SubFilterRemote over its WmiItem and the
		' shared filter list.
		For Each process In threadItem.arrScanItems
			Dim subFilter As New SubFilterRemote(process.WmiItem,arrFilter)
			subFilter.Filter()
		Next process
	End Sub
	
	Private Sub FilterSamItems(ByVal threadItem As AddRemoteThreadItem)
		If parentForm.FormType.IsScanLocal = False Then
			Exit Sub
		End If
		If threadItem.arrScanItems Is Nothing Then
			Exit Sub
		End If
		Dim samItem As AddSamItem
		' Same pattern for local scans: each scan item is converted to AddSamItem, and its
		' ScanItem is filtered against the shared list.
		For Each samItem In threadItem.arrScanItems
			Dim subFilter As New SubFilterRemote(samItem.ScanItem,arrFilter)
			subFilter.Filter()
		Next samItem
	End Sub
	
	Public Sub AddToListview(ByVal sForm As FormSecond)
		Try
			' Adding needs a selected property and usable input; an empty text box or the blank
			' first combo entry, whose Identifier is empty, stops here. Only the visible control
			' is tested, since ShowTextInput leaves exactly one of the two visible.
			If sForm.myListBox1.SelectedItems.Count = 0 Then
				Exit Sub
			ElseIf sForm.myTextbox1.Visible = True AndAlso sForm.myTextbox1.Text = System.String.Empty Then
				Exit Sub
			ElseIf sForm.myComboBox1.Visible = True AndAlso  _
			CType(sForm.myComboBox1.SelectedItem,AddFilterSet).Identifier = System.String.Empty Then
				Exit Sub
			End If
			' The filter row is built from the object RetArray returns for the selected property,
			' and SetNewValue writes the input into that object.
			Dim prop As AddProp = CType(sForm.myListBox1.SelectedItem,AddProp).RetArray()
			 SetNewValue(sForm,prop)
			 AddFilterItem(sForm,prop)
			ShowFilterSummary(sForm)
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Private Sub SetNewValue(ByVal dialog As FormSecond, ByVal prop As AddProp)
		Try
			' The text box takes precedence when visible; otherwise the combo entry's Value is
			' used. An empty Value leaves prop.NewValue as it was.
			If dialog.myTextbox1.Visible = True Then
				prop.NewValue = dialog.myTextbox1.Text
			ElseIf dialog.myComboBox1.Visible = True Then
				Dim value As String = CType(dialog.myComboBox1.SelectedItem,AddFilterSet).Value
				If value = System.String.Empty Then
					Exit Sub
				End If
				prop.NewValue = value
			End If
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Private Sub AddFilterItem(ByVal dialog As FormSecond, ByVal prop As AddProp)
		Try
			' A filter with the same identifier and the same value, ignoring case under the
			' current culture, is not added a second time.
			If FilterExists(prop,dialog.myListView1) Then
				Exit Sub
			End If
			Dim item As New myListViewItem(prop)
			dialog.myListView1.Items.Add(CType(item,System.Windows.Forms.ListViewItem))
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Private Sub ShowFilterSummary(ByVal dialog As FormSecond)
		Try
			dialog.myListBox2.Items.Clear()
			If dialog.myListView1.Items.Count = 0 Then
				Exit Sub
			End If
			Dim lastProp As AddProp = Nothing
			Dim item As myListViewItem
			For Each item In dialog.myListView1.Items
				If lastProp Is Nothing = False Then
					If lastProp.Identifier = item.Filter.Identifier Then
						Dim index As Integer = dialog.myListBox2.Items.Count -1
						dialog.myListBox2.Items.RemoveAt(index)
						dialog.myListBox2.Items.Insert(index,CType(lastProp(item.Filter.NewValue),System.Object))
					Else
						'next different property
						Dim index As Integer = dialog.myListBox2.Items.Count -1
						' The stored line's text is read before removal so the AND text can be
						' appended and the line reinserted at the same position.
						Dim lastText As String = dialog.myListBox2.Items.Item(index).ToString	
						dialog.myListBox2.Items.RemoveAt(index)
						dialog.myListBox2.Items.Insert(index, lastText & Localization.WmiMessages.strFrWmiValueSpaceAND)
						'show new item
						lastProp = item.Filter
						dialog.myListBox2.Items.Add(lastProp(System.String.Empty))
					End If
				Else
					lastProp = item.Filter
					dialog.myListBox2.Items.Add(lastProp(System.String.Empty))
				End If
			Next item
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub

	Private Sub PropertySelected(ByVal dialog As FormSecond)
		Try
			Dim prop As AddProp = CType(dialog.myListBox1.SelectedItem,AddProp)
			 SelectInputControl(dialog,prop)
			 FillComboBox(dialog,prop)
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Private Sub SelectInputControl(ByVal dialog As FormSecond, ByVal prop As AddProp)
		Try
			If dialog Is Nothing Then
				Exit Sub
			End If
			' These identifiers get the combo box; every other property gets the text box.
			Select Case prop.Identifier
				Case Localization.WmiLabels.strFrServiceState, _
					Localization.WmiLabels.strFrStartMode, _
					Localization.WmiLabels.strFrStarted, _
					Localization.WmiLabels.strFrAcceptPause, _
					Localization.WmiLabels.strFrAcceptStop, _
					Localization.WmiLabels.strFrDesktopInteract, _
					Localization.WmiLabels.strFrServiceType, _
					Localization.WmiLabels.strFrBasePriority, _
					Localization.LocalizedStrings.strFrSamUserMustchangepasswordatnextlogon, _
					Localization.LocalizedStrings.strFrPasswordRequired, _
					Localization.LocalizedStrings.strFrSamAccountisdisabled, _
					Localization.LocalizedStrings.strFrLockedout
					 ShowTextInput(dialog, False)
					Exit Sub
			End Select
			 ShowTextInput(dialog, True)				
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Private Sub ShowTextInput(ByVal dialog As FormSecond, ByVal showText As Boolean)
		Try
			If dialog Is Nothing Then
				Exit Sub
			End If
			' Afterwards exactly one input control is visible. The text is cleared and the combo
			' unbound on each selection, so a previous property's input or choices do not carry
			' over.
			dialog.myTextbox1.Visible = showText
			dialog.myComboBox1.Visible = Not showText
			dialog.myTextbox1.Text = System.String.Empty
			dialog.myComboBox1.BindingContext = Nothing
			dialog.myComboBox1.DataSource = Nothing
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub
	
	Private Sub FillComboBox(ByVal dialog As FormSecond, ByVal prop As AddProp)
		Try
			If dialog Is Nothing Then
				Exit Sub
			ElseIf dialog.myComboBox1.Visible = False Then
				Exit Sub
			End If
			Dim values As ArrayList = Nothing
			' Four identifiers have their own value lists. The Boolean check runs afterwards and
			' replaces any list chosen here, so a Boolean-typed property always gets the Boolean
			' choices. A combo property matching neither leaves values as Nothing, and
			' BindComboBox then leaves the combo unbound.
			Select Case prop.Identifier
				Case Localization.WmiLabels.strFrServiceState
					values = ServiceStateValues(dialog,prop)
				Case Localization.WmiLabels.strFrStartMode
					values = StartModeValues(dialog,prop)
				Case Localization.WmiLabels.strFrServiceType
					values = ServiceTypeValues(dialog,prop)
				Case Localization.WmiLabels.strFrBasePriority
					values = BasePriorityValues(dialog,prop)
			End Select
			Select Case prop.Type
				Case TypeCode.Boolean
					values = BooleanValues(dialog,prop)
			End Select
			 BindComboBox(dialog.myComboBox1,values)
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub

	Private Sub BindComboBox(ByVal comboBox As myComboBox, ByVal values As ArrayList)
		Try
			If values Is Nothing Then
				Exit Sub
			ElseIf values.Count = 0 Then
				Exit Sub
			End If
			' A fresh BindingContext keeps this combo box's current position separate from other
			' controls bound through the form's context.
			comboBox.BindingContext = New System.Windows.Forms.BindingContext()
			comboBox.DataSource = values
			comboBox.DisplayMember = Localization.ResourceStrings.ResourceStringUpperA
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Sub

	''' <summary>
	''' Returns an empty list when there is no dialog or the combo box is hidden, and BindComboBox
	''' skips empty lists. The first entry has an empty identifier and value; it is the blank choice
	''' that AddToListview refuses.
	''' </summary>
	Private Function ServiceStateValues(ByVal dialog As FormSecond, ByVal prop As AddProp) As ArrayList
		Dim values As New ArrayList()
		Try
			If dialog Is Nothing Then

			ElseIf dialog.myComboBox1.Visible = False Then

			Else
				values.Add(New AddFilterSet(System.String.Empty,System.String.Empty)) 'empty
				values.Add(New AddFilterSet(prop.Identifier,Localization.WmiMessages.strFrWmiServiceStateStarted))
				values.Add(New AddFilterSet(prop.Identifier,Localization.WmiMessages.strFrWmiServiceEventViewerStateStopped))
				values.Add(New AddFilterSet(prop.Identifier,Localization.WmiMessages.strFrWmiServiceStatePaused))
				values.Add(New AddFilterSet(prop.Identifier,Localization.WmiMessages.strFrWmiServiceStateStopPending))
				values.Add(New AddFilterSet(prop.Identifier,Localization.WmiMessages.strFrWmiServiceStateStartPending))
				values.Add(New AddFilterSet(prop.Identifier,Localization.WmiMessages.strFrWmiServiceStatePending))
			End If
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
		Return values
	End Function
	
	''' <summary>
	''' Same structure as ServiceStateValues: a blank first entry, then the start mode choices
	''' tagged with the property's identifier.
	''' </summary>
	Private Function StartModeValues(ByVal dialog As FormSecond, ByVal prop As AddProp) As ArrayList
		Dim values As New ArrayList()
		Try
			If dialog Is Nothing Then

			ElseIf dialog.myComboBox1.Visible = False Then

			Else
				values.Add(New AddFilterSet(System.String.Empty,System.String.Empty)) 'empty
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuServiceStartModeAutomatic))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuServiceStartModeDisabled))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuServiceStartModeManual))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuServiceStartModeSystem))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuServiceStartModeBoot))
			End If
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
		Return values
	End Function
	
	''' <summary>
	''' Same structure, with two service type choices after the blank entry.
	''' </summary>
	Private Function ServiceTypeValues(ByVal dialog As FormSecond, ByVal prop As AddProp) As ArrayList
		Dim values As New ArrayList()
		Try
			If dialog Is Nothing Then

			ElseIf dialog.myComboBox1.Visible = False Then

			Else
				values.Add(New AddFilterSet(System.String.Empty,System.String.Empty)) 'empty
				values.Add(New AddFilterSet(prop.Identifier,Localization.QuaternaryStrings.QuaternaryUpperD))
				values.Add(New AddFilterSet(prop.Identifier,Localization.QuaternaryStrings.QuaternaryLowerE))
			End If
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
		Return values
	End Function
	
	''' <summary>
	''' Same structure, with the process priority choices after the blank entry.
	''' </summary>
	Private Function BasePriorityValues(ByVal dialog As FormSecond, ByVal prop As AddProp) As ArrayList
		Dim values As New ArrayList()
		Try
			If dialog Is Nothing Then

			ElseIf dialog.myComboBox1.Visible = False Then

			Else
				values.Add(New AddFilterSet(System.String.Empty,System.String.Empty)) 'empty
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuProcessbasePriorityRealTime))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuProcessbasePriorityHigh))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuProcessbasePriorityAboveNormal))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuProcessbasePriorityNormal))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuProcessbasePriorityBelowNormal))
				values.Add(New AddFilterSet(prop.Identifier,Localization.MenuStrings.strFrMenuProcessbasePriorityLow))
			End If
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
		Return values
	End Function
	
	''' <summary>
	''' Used for every Boolean-typed property that shows the combo box; the blank entry is followed
	''' by two choices.
	''' </summary>
	Private Function BooleanValues(ByVal dialog As FormSecond, ByVal prop As AddProp) As ArrayList
		Dim values As New ArrayList()
		Try
			If dialog Is Nothing Then

			ElseIf dialog.myComboBox1.Visible = False Then

			Else
				values.Add(New AddFilterSet(System.String.Empty,System.String.Empty)) 'empty
				values.Add(New AddFilterSet(prop.Identifier,Localization.ConfigTexts.ConfigTextSix))
				values.Add(New AddFilterSet(prop.Identifier,Localization.ConfigTexts.ConfigTextSeven))
			End If
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
		Return values
	End Function
	
	Private Sub BindPropertyList(ByVal dialog As FormSecond)
		dialog.myListBox1.DataSource = arrProperties
		dialog.myListBox1.DisplayMember = Localization.ResourceStrings.ResourceString08
	End Sub
	
	Private Sub SetFilterLabel(ByVal dialog As FormSecond)
		' The label text is built from scanTitle, so LoadToForm has to run before LoadControls or
		' scanTitle is still unset.
		CType(dialog.myLabel3,myLabel).Text = Localization.InterfaceStrings2.strFrInterfaceFilteroutallthat(scanTitle)
	End Sub
	
	Private Sub LoadFilters(ByVal dialog As FormSecond)
		' Each stored filter is re-added through AddFilterItem, so duplicate stored filters appear
		' only once.
		If arrFilter.Count = 0 Then
			Exit Sub
		End If
		Dim prop As AddProp
		For Each prop In arrFilter
			AddFilterItem(dialog,prop)
		Next prop
		ShowFilterSummary(dialog)
	End Sub
	
	''' <summary>
	''' Returns the Boolean default False when no row matches, and also after a caught exception has
	''' been handed to ErrControl.
	''' </summary>
	Private Function FilterExists(ByVal prop As AddProp, ByVal listView As myListView) As Boolean
		Try
			Dim item As myListViewItem
			For Each item In listView.Items
				If item.Filter.Identifier = prop.Identifier Then
					If item.Filter.NewValue.ToLower(CultureInfo.CurrentCulture) = prop.NewValue.ToLower(CultureInfo.CurrentCulture) Then
						Return True
					End If
				End If
			Next
		Catch ex As Exception
			Dim er As New ErrControl(ex)
			er.FormErCon()
		End Try
	End Function
End Class
End Namespace

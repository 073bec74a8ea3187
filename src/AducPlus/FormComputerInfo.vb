' Lets the user pick WMI classes and properties from a tree, then queries a list of remote
' computers on background threads and shows one grid row per computer. LoadToForm builds the tree
' from Arrs.ArrWmiInfo and precomputes each class's property list. A run resets the grid columns
' to the checked properties, loads the item list once, and starts a timer whose ticks hand the
' next item to an AllThreads worker. RunThread reads one item's WMI data into its row;
' ProcessDelegate shows the row and advances progress until countDone reaches the item count.
' arrItems, lastItem, currentItem and countDone are shared between these steps.
Imports Localization

Namespace AducPlus
	Public Class FormComputerInfo
		Private ownerForm As FormSecond
		''' <summary>
		''' Loaded on the first run only and reused by later runs, since LoadItems returns early
		''' once it is set.
		''' </summary>
		Dim arrItems As ArrayList
		''' <summary>
		''' Rows shown since PrepareRun; the run finishes when this equals arrItems.Count.
		''' </summary>
		Dim countDone As Integer

		''' <summary>
		''' Keeps a tick from starting a second item while StartNextItem is still running.
		''' </summary>
		Dim isTicking As Boolean
		''' <summary>
		''' Item most recently handed out, passed to ThreadNextItem to choose the next one; Nothing
		''' at the start of a cleared run.
		''' </summary>
		Dim lastItem As AddRemoteThreadItem
		Dim currentItem As AddRemoteThreadItem


		Public Sub New(ByVal sForm As FormSecond)
			Me.ownerForm = sForm
		End Sub

		Public Sub LoadToForm()
			Dim rootNode As New myTreeNode(InterfaceStrings2.strFrInterfaceChoose)
			ownerForm.myTreeView1.Nodes.Add(rootNode)
			AddRootNodes(rootNode)
			rootNode.Expand()

			BuildWmiStrings()
		End Sub

		''' <summary>
		''' Only IsWIN32 entries become class nodes, and each class scans the whole array again for
		''' its properties.
		''' </summary>
		Private Sub AddRootNodes(ByVal sRoot As TreeNode)
			Try
				For Each item As AddProp In Arrs.ArrWmiInfo
					If item.IsWIN32 Then
						Dim newNode As New myTreeNode(item)
						AddChildNodes(newNode)
						sRoot.Nodes.Add(newNode)
					End If
				Next
			Catch ex As Exception
				Dim erC As New ErrControl(ex)
				erC.FormErCon()
			End Try
		End Sub

		Private Sub AddChildNodes(ByVal sNodeParent As myTreeNode)
			For Each item As AddProp In Arrs.ArrWmiInfo
				' A property belongs to a class when its WIN32Name equals the class's WIN32Name.
				If Not item.IsWIN32 AndAlso item.WIN32Name = sNodeParent.PropData.WIN32Name Then
					Dim newNode As New myTreeNode(item)
					sNodeParent.Nodes.Add(newNode)
				End If
			Next
		End Sub

		''' <summary>
		''' Joins each class's child PropNames into WmiString, e.g. children A and B give sep A sep
		''' B, and the Replace with start 1 and count 1 drops only the leading separator to give A
		''' sep B. A class with no children keeps an empty string and is skipped by ReadWmiClass.
		''' </summary>
		Private Sub BuildWmiStrings()
			Try
				For Each node As myTreeNode In ownerForm.myTreeView1.RootNode.Nodes
					If node.PropData.IsWIN32 Then
						node.PropData.WmiString = String.Empty

						For Each subNode As myTreeNode In node.Nodes
							node.PropData.WmiString = node.PropData.WmiString & Separators.iyv & subNode.PropData.PropName
						Next

						node.PropData.WmiString = Replace(node.PropData.WmiString, Separators.iyv, String.Empty, 1, 1)
					End If
				Next
			Catch ex As Exception
				Dim erC As New ErrControl(ex)
				erC.FormErCon()
			End Try
		End Sub

		Public Sub ArrayInfNodes()
			Try
				ClearGrid()

				AddColumns()
			Catch ex As Exception
				Dim erC As New ErrControl(ex)
				erC.FormErCon()
			End Try
		End Sub

		Private Sub ClearGrid()
			ownerForm.myDataGridView1.Rows.Clear()
			ownerForm.myDataGridView1.Columns.Clear()
		End Sub

		Private Sub AddColumns()
			Try
				' The computer and connection columns always come first; SetComputerCells fills
				' them by these same localized names.
				ownerForm.myDataGridView1.Columns.Add(New myDataGridViewColumn(LocalizedStrings.strFrComputer))
				ownerForm.myDataGridView1.Columns.Add(New myDataGridViewColumn(LocalizedStrings.strFrConnection))

				For Each RootNode As myTreeNode In ownerForm.myTreeView1.RootNode.Nodes
					For Each Node As myTreeNode In RootNode.Nodes
						If Node.Checked Then
							' Header is the upper-cased class text plus the property text, one
							' column per checked property.
							ownerForm.myDataGridView1.Columns.Add(New myDataGridViewColumn(Node.PropData,
								RootNode.Text.ToUpper(Globalization.CultureInfo.CurrentCulture) & " " & Node.Text, True))
						End If
					Next
				Next

			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			End Try
		End Sub

		''' <summary>
		''' The button's text toggles between Run and Stop, and IsStopped also reads it as the run
		''' state.
		''' </summary>
		Public Sub Buttons(sButton As myButton)
			Select Case sButton.Text
				Case InterfaceStrings2.strFrInterfaceStop
					StopClick()
				Case InterfaceStrings2.strFrInterfaceRun
					RunClick()
			End Select
		End Sub

		Private Sub StopClick()
			FinishRun()
		End Sub

		Private Sub RunClick()
			PrepareRun()
			LoadItems()
			StartProcessing()
		End Sub

		Private Sub LoadItems()
			If Not arrItems Is Nothing Then Exit Sub

			arrItems = New ThreadGetArray(ownerForm).GetArray
		End Sub

		Private Sub StartProcessing()
			If IsEmptyList() Then Exit Sub

			ClearItems()

			RefreshHandledItems()

			BeginTimer()
		End Sub

		''' <summary>
		''' With myCheckBox2 checked, every item is cleared and lastItem reset, so all computers are
		''' queried again. Otherwise handled items keep their data and are only redisplayed.
		''' </summary>
		Private Sub ClearItems()
			If Not ownerForm.myCheckBox2.Checked Then
				Exit Sub
			End If

			lastItem = Nothing

			For Each item As AddRemoteThreadItem In arrItems
				item.Clear()
			Next
		End Sub

		Private Sub RefreshHandledItems()
			For Each item As AddRemoteThreadItem In arrItems
				RefreshItem(item)
			Next
		End Sub

		''' <summary>
		''' Redisplays a handled item against the current columns; ShowItem counts it toward
		''' countDone, so a rerun can finish without querying it again.
		''' </summary>
		Private Sub RefreshItem(ByVal sitem As AddRemoteThreadItem)
			Try
				If Not sitem.IsHandled Then Exit Sub

				If sitem.IsInThread Then Exit Sub

				CreateRow(sitem)
				FillRowValues(sitem)
				SetComputerCells(sitem)
				ShowItem(sitem)
			Catch ex As Exception
				Dim OEx As New ErrControl(ex)
				OEx.FormErCon()
			End Try
		End Sub

		Private Sub BeginTimer()
			StartTimer()

		End Sub

		Private Sub PrepareRun()
			countDone = 0

			ownerForm.myProgressBar1.Value = 0
			ownerForm.myProgressBar1.Visible = True
			ownerForm.myButton1.Text = InterfaceStrings2.strFrInterfaceStop

			ArrayInfNodes()

			ownerForm.Refresh()
		End Sub

		Private Sub UpdateStatus()
			Helpers.GridHelpers.ToolStrip(ownerForm.myDataGridView1, ownerForm.myToolStripStatusLabel1)
		End Sub

		Private Sub FinishRun()
			ownerForm.myProgressBar1.Value = 0
			ownerForm.myProgressBar1.Visible = False
			ownerForm.myButton1.Text = InterfaceStrings2.strFrInterfaceRun

			StopTimer()

			ownerForm.Refresh()
		End Sub

		Private Sub StopTimer()
			If ownerForm.myTimer1 Is Nothing Then Exit Sub
			ownerForm.myTimer1.StopNow()
		End Sub

		''' <summary>
		''' A new timer is built on every run, with its interval taken from the thread fire-time
		''' setting.
		''' </summary>
		Sub StartTimer()
			ownerForm.TimerInterval = Helpers.Delimiters.SettingThreadFireTime

			ownerForm.myTimer1 = New myTimer(ownerForm)
			ownerForm.myTimer1.Start()
		End Sub


		Public Sub TimerTick()
			' The checks run in this order: the thread cap, then the end of the list, then the
			' reentry guard.
			If IsThreadLimitReached() Then Exit Sub
			If IsLastItemReached() = True Then Exit Sub

			If isTicking = True Then Exit Sub
			isTicking = True

			StartNextItem()

			isTicking = False
		End Sub

		Private Function IsLastItemReached() As Boolean
			' Returns the default False while no item has been handed out yet.
			If lastItem Is Nothing Then Exit Function

			If lastItem.IsLastItem = True Then
				Return True
			End If
		End Function

		Private Sub StartNextItem()
			Try
				currentItem = New ThreadNextItem().GetItem(lastItem, arrItems)

				' Items that are Nothing, already handled or already in a thread are skipped, but
				' lastItem still moves past them in Finally.
				If Not CanStartItem() Then Exit Sub

				Dim itemThread As New AllThreads(ownerForm, AddressOf ProcessDelegate, currentItem)
				itemThread.Start()
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			Finally
				lastItem = currentItem
			End Try
		End Sub

		Private Function CanStartItem() As Boolean
			If currentItem Is Nothing Then Exit Function

			If currentItem.IsHandled = True Then Exit Function

			If currentItem.IsInThread = True Then Exit Function

			' Marked before the thread starts, so later ticks and RefreshItem skip it.
			currentItem.IsInThread = True
			Return True
		End Function


		Public Sub RunThread(ByVal sThreadItem As AddRemoteThreadItem, ByVal FSAllThreads As AllThreads)
			Try
				If sThreadItem Is Nothing Then Exit Sub

				LoadItemData(sThreadItem)
				CreateRow(sThreadItem)
				SetComputerCells(sThreadItem)
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			Finally
				' Runs even after a failure, so the item is still reported back to its AllThreads.
				FSAllThreads.NotifyUIRemoteThreadItem(sThreadItem)
			End Try
		End Sub

		Private Sub LoadItemData(ByVal sThreadItem As AddRemoteThreadItem)
			' An unconnected computer gets no WMI values, but RunThread still builds its row with
			' the computer and connection cells.
			If IsNotConnected(sThreadItem) Then Exit Sub

			ReadWmiData(sThreadItem)

			FillRowValues(sThreadItem)

		End Sub

		Private Sub ReadWmiData(ByVal sThreadItem As AddRemoteThreadItem)
			For Each RootNode As myTreeNode In ownerForm.myTreeView1.RootNode.Nodes
				ReadWmiClass(sThreadItem, RootNode)
			Next
		End Sub

		Private Sub ReadWmiClass(ByVal sThreadItem As AddRemoteThreadItem, ByVal sRootNode As myTreeNode)
			Try
				If Not sRootNode.PropData.IsWIN32 Then Exit Sub
				If sRootNode.PropData.WmiString = String.Empty Then Exit Sub

				sThreadItem.WMIget.WMIgenericToArray(sRootNode, sThreadItem)
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			End Try
		End Sub

		''' <summary>
		''' One empty cell per current column, each tagged with that column's Propdata so values can
		''' be set by identifier.
		''' </summary>
		Private Sub CreateRow(ByVal sThreadItem As AddRemoteThreadItem)
			Try
				sThreadItem.Row = Nothing

				For Each item As myDataGridViewColumn In ownerForm.myDataGridView1.Columns
					sThreadItem.Row.Cells.Add(New myDataGridViewTextBoxCell(String.Empty, item.Propdata))
				Next
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			End Try
		End Sub

		Private Sub FillRowValues(ByVal sThreadItem As AddRemoteThreadItem)
			Try
				For Each item As myDataGridViewColumn In ownerForm.myDataGridView1.Columns
					sThreadItem.Row.SetValue(item.Propdata.Identifier, GetPropValue(sThreadItem, item.Propdata))

				Next
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			End Try
		End Sub

		''' <summary>
		''' Returns the NewValue of the first scanned property with the same PropName, or an empty
		''' string if none matches.
		''' </summary>
		Private Function GetPropValue(ByVal item As AddRemoteThreadItem, ByVal sWmiProp As AddProp) As String
			GetPropValue = String.Empty

			For Each item2 As AddProp In item.arrScanItems
				If item2.PropName = sWmiProp.PropName Then
					GetPropValue = item2.NewValue
					Exit Function
				End If
			Next

		End Function


		Private Sub SetComputerCells(ByVal sThreadItem As AddRemoteThreadItem)
			sThreadItem.Row.SetValue(LocalizedStrings.strFrComputer, sThreadItem.ComputerName)
			sThreadItem.Row.SetValue(LocalizedStrings.strFrConnection, sThreadItem.Connection)
		End Sub

		Sub ProcessDelegate(ByVal sThreadItem As AddRemoteThreadItem)
			Try
				If sThreadItem Is Nothing Then Exit Sub

				ShowItem(sThreadItem)
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			Finally
				Dim oWriter As New WriteOutput()
				oWriter.WriteArrayToBox()
			End Try
		End Sub

		Private Sub ShowItem(ByVal item As AddRemoteThreadItem)
			Try
				' Once the form is gone or the run is stopped, no row is added, but Finally still
				' marks the item.
				If FromDisposedState() Then Exit Sub

				If IsStopped() Then Exit Sub

				AddRowToGrid(item)
				StepProgress()
				UpdateStatus()
				FinishIfDone()
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			Finally
				' Marking the item handled here, even on failure, keeps later ticks and refreshes
				' from restarting it until ClearItems runs.
				item.IsInThread = False
				item.IsHandled = True
			End Try
		End Sub

		Private Sub AddRowToGrid(ByVal item As AddRemoteThreadItem)
			Try
				ownerForm.myDataGridView1.Rows.Add(item.Row)
			Catch ex As Exception
				Dim oEx As New ErrControl(ex)
				oEx.FormErCon()
			End Try
		End Sub

		Private Sub StepProgress()
			countDone = countDone + 1
			' Progress is a percentage, e.g. 3 of 8 items gives 37.5, which CInt rounds to 38.
			ownerForm.myProgressBar1.Value = CInt((countDone / arrItems.Count) * 100)
			ownerForm.myProgressBar1.Refresh()
		End Sub

		Private Sub FinishIfDone()
			If countDone = arrItems.Count Then
				FinishRun()
			End If
		End Sub


		Private Function IsEmptyList() As Boolean
			' With no computers, the status is updated and the run ends at once, without starting
			' the timer.
			If arrItems.Count = 0 Then
				UpdateStatus()
				FinishRun()
				Return True
			End If
		End Function

		Private Function IsThreadLimitReached() As Boolean
			' Counts every thread in the process, not just the workers, against the configured
			' maximum.
			If Process.GetCurrentProcess.Threads.Count >= (Helpers.Delimiters.SettingThreadMax) Then
				Return True
			End If
		End Function

		Private Function StopIfNoItem(ByVal item As AddRemoteThreadItem) As Boolean
			If item Is Nothing Then
				ownerForm.myTimer1.StopNow()
				Return True
			End If
		End Function

		Private Function IsStopped() As Boolean
			' Any button text other than Stop, as set by FinishRun, counts as stopped.
			If ownerForm.myButton1.Text = InterfaceStrings2.strFrInterfaceStop Then
			Else
				Return True
			End If
		End Function

		Private Function IsNotConnected(ByVal sThreadItem As AddRemoteThreadItem) As Boolean
			If Not sThreadItem.Checker.IsWmiConnected Then
				Return True
			End If
		End Function

		''' <summary>
		''' A missing, disposed or interrupted form means a finished thread must not touch the grid.
		''' </summary>
		Private Function FromDisposedState() As Boolean
			If ownerForm Is Nothing Then
				Return True
			ElseIf ownerForm.IsDisposed Then
				Return True
			ElseIf ownerForm.IsInterrupted Then
				Return True
			End If
		End Function
	End Class
End Namespace

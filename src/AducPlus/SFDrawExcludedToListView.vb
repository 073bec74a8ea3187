Imports Localization

Namespace AducPlus
	''' <summary>
	''' Replaces the list view's contents with the given items and updates the status strip.
	''' </summary>
	Public Class SFDrawExcludedToListView
		'the calling form
		Dim frm As FormSecond

		''' <param name = "sForm">Form</param>
		Sub New(ByVal sForm As FormSecond)
			frm = sForm
		End Sub

		''' <summary>
		''' Add items to Listview and handel the toolstrip
		''' </summary>
		''' <param name = "arrItems">ArrayList of Items</param>
		Public Sub AddItemsToListview(ByVal arrItems As ArrayList)
			' BeginUpdate is paired with EndUpdate in Finally, so painting resumes even if adding
			' fails.
			Try
				'show in listview
				frm.myListView1.BeginUpdate()
				'clear
				frm.myListView1.Items.Clear()
				GetItemsToListview(arrItems)
				' Runs after the items are added, so the status label sees the new contents.
				SetToolStrip()
			Catch ex As Exception
				'write to error file and create message to user
				Dim ErBlock As New ErrControl(ex)
				ErBlock.FormErCon()
			Finally
				frm.myListView1.EndUpdate()
			End Try
		End Sub

		Private Sub GetItemsToListview(ByVal items As ArrayList)
			For Each item As myListViewItem In items
				frm.myListView1.Items.Add(item)
			Next
		End Sub

		''' <summary>
		''' Set the toolstrip
		''' </summary>
		Private Sub SetToolStrip()
			'tool strip
			Helpers.GridHelpers.ToolStrip(frm.myListView1, frm.myToolStripStatusLabel1)
		End Sub
	End Class
End Namespace

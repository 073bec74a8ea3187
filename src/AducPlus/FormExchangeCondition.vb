' Edits, in a separate dialog, the value list of the property at the parent rich text box's
' current selection, then rebuilds that rich text from the parent tree. The constructor ties the
' instance to the parent form. LoadCondition fills the dialog's tree from the selection's
' ArrNewValues, and ButtonAdd and ButtonRemove edit that tree. ButtonOk copies the nodes back into
' ArrNewValues before regenerating the text through WriteNodes.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Globalization

Namespace AducPlus
Public Class FormExchangeCondition
	Private  parentForm As FormSecond
	Private  parentTreeView As myTreeView
	Private  parentRichTextBox As myRichTextBox
	
	Public Sub New(ByVal sForm As FormSecond)
		MyBase.New()
		parentForm = sForm
		parentTreeView = sForm.myTreeView1
		parentRichTextBox = sForm.myRichTextBox1
	End Sub
	
	''' <summary>
	''' Closes the dialog and stops when the parent has no selected location, because both the
	''' caption and the values are read from it.
	''' </summary>
	Public Sub LoadCondition(ByVal sForm As FormSecond)
		If  CloseWithoutSelection(sForm) Then
			Exit Sub
		End If
		 SetCaption(sForm)
		 LoadValues(sForm)
	End Sub
	
	Private Sub SetCaption(ByVal dialog As FormSecond)
		CType(dialog,System.Windows.Forms.Form).Text = Localization.InterfaceStrings2.strFrInterfaceSpecify(parentForm.myRichTextBox1.SelectedLocationData.PropData.Identifier)
	End Sub
	
	Private Sub LoadValues(ByVal dialog As FormSecond)
		Dim value As String
		For Each value In parentForm.myRichTextBox1.SelectedLocationData.PropData.ArrNewValues
			dialog.myTreeView1.Nodes.Add(New myTreeNode(value))
		Next value
	End Sub
	
	Public Sub ButtonAdd(ByVal sForm As FormSecond)
		If sForm.myTextbox1.Text = System.String.Empty Then
			Exit Sub
		End If
		Dim node As myTreeNode
		For Each node In sForm.myTreeView1.Nodes
			' The comparison ignores case under the current culture, so typing "Abc" when "abc" is
			' listed adds nothing and leaves the text in the box.
			If node.Text.ToLower(CultureInfo.CurrentCulture) = sForm.myTextbox1.Text.ToLower(CultureInfo.CurrentCulture) Then
				Exit Sub
			End If
		Next node
		sForm.myTreeView1.Nodes.Add(New myTreeNode(sForm.myTextbox1.Text))
		sForm.myTextbox1.Text = System.String.Empty
	End Sub
	
	Public Sub ButtonRemove(ByVal sForm As FormSecond)
		If sForm.myTreeView1.SelectedNode Is Nothing Then
			Exit Sub
		End If
		sForm.myTreeView1.SelectedNode.Remove()
	End Sub
	
	Public Sub ButtonOk(ByVal sForm As FormSecond)
		' ArrNewValues is replaced entirely, in the dialog's node order, so nodes removed in the
		' dialog disappear from it.
		parentForm.myRichTextBox1.SelectedLocationData.PropData.ArrNewValues.Clear()
		Dim node As myTreeNode
		For Each node In sForm.myTreeView1.Nodes
			parentForm.myRichTextBox1.SelectedLocationData.PropData.ArrNewValues.Add(node.Text)
		Next node
		WriteNodes()
		sForm.Close
	End Sub
	
	Public Sub WriteNodes()
		' Text and location list are cleared together so that only what the loop writes remains;
		' only top-level nodes of the parent tree are visited.
		parentRichTextBox.Clear	
		parentRichTextBox.arrLocationData.Clear
		Dim node As myTreeNode
		For Each node In parentTreeView.Nodes
			WriteValue(node)
		Next node
	End Sub
	
	Public Sub WriteValue(ByVal sTreeNode As myTreeNode)
		' Unchecked nodes and nodes without a value list produce no text.
		If sTreeNode.Checked = False Then
			Exit Sub
		End If
		If sTreeNode.PropData.ArrNewValues Is Nothing Then
			Exit Sub
		End If
		parentRichTextBox.AppendText(sTreeNode.PropData.Identifier & Localization.StringResources2.SpacedEquals & _
		sTreeNode.PropData.ArrNewValuesToString	 & Localization.StringTable.EntrySeparator())
		parentRichTextBox.MakeBlue(sTreeNode.PropData.Identifier,sTreeNode.PropData,15)
	End Sub
	
	Private Function CloseWithoutSelection(ByVal dialog As FormSecond) As Boolean
		' When a selection exists the function falls through and returns the Boolean default,
		' False.
		If parentForm.myRichTextBox1.SelectedLocationData IsNot Nothing Then
		Else
			dialog.Close()
			Return True
		End If
	End Function
End Class
End Namespace

' Searches the asking form's column tree for nodes whose text contains the typed text, lists their
' property data, and then checks the chosen property in that tree. ClickFind runs clearing,
' reading, name mapping, recursive search and binding in that order. A double click on a result
' reads it, checks every node with the same identifier, and closes the search form.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Collections
Imports System.Globalization

Namespace AducPlus
Public Class FormFindAdColumn
	Private  searchForm As FormSecond
	Private  columnTreeView As myTreeView
	Private  resultListBox As myListBox
	Private  searchText As String
	Private  arrResults As ArrayList = New ArrayList()
	Private  selectedProp As AddProp
	
	Public Sub New(ByVal sForm As FormSecond)
		MyBase.New()
		searchForm = sForm
		columnTreeView = searchForm.AskingForm.myTreeView1
		resultListBox = searchForm.myListBox1
	End Sub
	
	Public Sub LoadForm()
		searchForm.Show()
	End Sub
	
	Public Sub ClickFind()
		 ClearResults()
		 ReadSearchText()
		 MapSamAccountName()
		 SearchTree()
		 BindResults()
	End Sub
	
	Private Sub ClearResults()
		arrResults.Clear()
		' DataSource is set to Nothing first because a list box's Items cannot be changed while it
		' is data-bound.
		resultListBox.DataSource = Nothing
		resultListBox.Items.Clear()
	End Sub
	
	Private Sub ReadSearchText()
		searchText = searchForm.myTextbox1.Text
	End Sub
	
	Private Sub MapSamAccountName()
		' Typing the display name of the SAM account name property, in any case, searches by its
		' identifier instead.
		If searchText.ToLower(CultureInfo.CurrentCulture) = New AddProp(Localization.LocalizedStrings.strFrSamAccountName).PropName.ToLower(CultureInfo.CurrentCulture) Then
			searchText = New AddProp(Localization.LocalizedStrings.strFrSamAccountName).Identifier
		End If
	End Sub
	
	Private Sub SearchTree()
		 ' The search starts from the children of the first root node, so the root itself is never
		 ' tested. Matching is a case-insensitive substring test, so empty search text matches
		 ' every node.
		 SearchNodes(CType(columnTreeView.Nodes.Item(0),myTreeNode))
	End Sub
	
	Private Sub SearchNodes(ByVal parentNode As myTreeNode)
		Dim node As myTreeNode
		For Each node In CType(parentNode.Nodes,TreeNodeCollection)
			If node.Text.ToLower(CultureInfo.CurrentCulture).Contains(searchText.ToLower(CultureInfo.CurrentCulture)) Then
				If IsAlreadyListed(node) = False Then
					arrResults.Add(node.PropData)
				End If
			End If
			 SearchNodes(node)
		Next node
	End Sub
	
	Private Function IsAlreadyListed(ByVal node As myTreeNode) As Boolean
		Dim prop As AddProp
		For Each prop In arrResults
			' Duplicates are detected by comparing node text with stored identifiers,
			' case-sensitively; the function returns False when nothing matches.
			If node.Text = prop.Identifier Then
				Return True
			End If
		Next prop
	End Function
	
	Private Sub BindResults()
		resultListBox.BindingContext = New System.Windows.Forms.BindingContext()
		resultListBox.DataSource = arrResults
		resultListBox.DisplayMember = Localization.ResourceStrings.ResourceString08
	End Sub
	
	Public Sub lBoxDoubleClick()
		 ReadSelection()
		 If selectedProp Is Nothing Then Return
		 CheckSelected()
		 CloseForm()
	End Sub
	
	Private Sub ReadSelection()
		selectedProp = CType(resultListBox.SelectedItem,AddProp)
	End Sub
	
	Private Sub CheckSelected()
		 CheckNodes(CType(columnTreeView.Nodes.Item(0),myTreeNode))
	End Sub
	
	Private Sub CheckNodes(ByVal parentNode As myTreeNode)
		Dim node As myTreeNode
		For Each node In CType(parentNode.Nodes,TreeNodeCollection)
			' Every node with the selected identifier is checked, and its parent is expanded so
			' the node becomes visible.
			If node.PropData.Identifier = selectedProp.Identifier Then
				node.Checked =True
				node.Parent.Expand
			End If
			 CheckNodes(node)
		Next node
	End Sub
	
	Private Sub CloseForm()
		searchForm.Close()
	End Sub
End Class
End Namespace

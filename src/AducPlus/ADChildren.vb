' Lists the children of one directory entry into a tree node, list view, data grid or an item
' list. A constructor wraps the path or tree node in an Info value that opens the DirectoryEntry
' right away and records its lowercased schema class name. Each public method then enumerates that
' entry's Children and hands each child to a grid, list or tree helper. It closes and disposes the
' connection in its Finally block, whatever the outcome.
Option Explicit On
Option Strict On

Imports System.Globalization
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
	Public Class ADChildren
#Region "Private Structures"
		''' <summary>
		''' Holds the path, lowercased schema class, open connection and, only when built from a
		''' tree node, the node that tree-filling methods add children under.
		''' </summary>
		Private Structure Info
			Dim AdsPath, ObjCategory As String
			Dim Conn As DirectoryEntry
			Dim Node As myTreeNode

			''' <summary>
			''' Node stays Nothing here, so the methods that clear or fill CurrentInfo.Node expect
			''' the myTreeNode constructor.
			''' </summary>
			Public Sub New(ByVal strAdsPath As String)
				AdsPath = strAdsPath
				Conn = ADChildren.GetConnection(AdsPath)
				ObjCategory = Conn.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
			End Sub

			Public Sub New(ByVal sNode As myTreeNode)
				Node = sNode
				AdsPath = sNode.AdsPath
				Conn = ADChildren.GetConnection(AdsPath)
				ObjCategory = Conn.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
			End Sub
		End Structure
#End Region
#Region " Private Shared Members "
#Region "Functions"
		''' <summary>
		''' Returns True when the class matches one of the listed table entries, and the default
		''' False otherwise. Callers use it to decide which children become tree nodes. Because it
		''' uses Or rather than OrElse, every comparison is evaluated.
		''' </summary>
		Private Shared Function FilterCategory(ByVal ObjCategory As String) As Boolean

			If ObjCategory = StringTableTwo.Message06 Or ObjCategory = StringTableTwo.Message10 Or ObjCategory = StringTableTwo.Message14 Or _
			   ObjCategory = StringTableTwo.Message12 Or ObjCategory = StringTableTwo.Message40 Or _
			   ObjCategory = StringTableTwo.Message15 Or ObjCategory = StringTableTwo.Message13 Or ObjCategory = StringTableTwo.Message17 Or ObjCategory = StringTableTwo.Message24 Or _
			   ObjCategory = StringTableTwo.Message43 Or ObjCategory = StringTableTwo.Message41 Or ObjCategory = StringTableTwo.Message48 Or _
			   ObjCategory = StringTableTwo.Message44 Or ObjCategory = StringTableTwo.Message19 Or ObjCategory = StringTableTwo.Message51 _
			Then Return True

		End Function

		''' <summary>
		''' Swaps the lowercase LDAP prefix for the StringResources2 form, then binds with Nothing
		''' for user and password and the auth type from UiControls. On any exception the error is
		''' reported and Nothing is returned.
		''' </summary>
		Private Shared Function GetConnection(ByVal Ads_Path As String) As DirectoryEntry
			Dim Connect As DirectoryEntry = Nothing
			Try
				Dim Path As String = Ads_Path.Replace(StringResources2.LdapPrefixLower, StringResources2.LdapPrefix)
				Connect = New DirectoryEntry(Path, Nothing, Nothing, UiControls.AuthType)
			Catch ex As Exception
				Dim New_Err As New ErrControl(ex)
				New_Err.FormErCon()
			End Try
			Return Connect
		End Function
#End Region
#Region "Subs"
		''' <summary>
		''' Info is passed by value, but Conn is a reference, so this closes the same entry the
		''' instance holds.
		''' </summary>
		Private Shared Sub CloseConnection(ByVal Arg As Info)
			If Arg.Conn IsNot Nothing Then Arg.Conn.Close()
			If Arg.Conn IsNot Nothing Then Arg.Conn.Dispose()
		End Sub
#End Region
#End Region
#Region " Public Shared Members "
#Region "Subs"
		Private CurrentInfo As Info
		Public Sub New(ByVal strAdsPath As String)
			CurrentInfo = New Info(strAdsPath)
		End Sub
		Public Sub New(ByVal sNode As myTreeNode)
			CurrentInfo = New Info(sNode)
		End Sub
#Region "Public"
		''' <summary>
		''' Fills both views in one pass. Every child gets a list item, and children whose class
		''' passes FilterCategory also get a tree node under CurrentInfo.Node.
		''' </summary>
		Public Sub AllChildren(ByVal sListView As myListView, ByVal sToolLabel As ToolStripStatusLabel)
			Try
				' The sorter is cleared before filling so items are not re-sorted on each add, and
				' BeginUpdate is paired with the EndUpdate in Finally.
				sListView.ListViewItemSorter = Nothing
				sListView.BeginUpdate()
				sListView.Items.Clear()
				Dim StepControl As Integer
				Dim ObjectLimit As Integer = Helpers.Delimiters.SettingObjectLimit
				For Each sChild As DirectoryEntry In CurrentInfo.Conn.Children
					Dim objCategory As String = sChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
					If FilterCategory(objCategory) Then
						Helpers.GridHelpers.CreateNode(CurrentInfo.Node, New myTreeNode(sChild, objCategory))
					End If
					Dim ssLstVw As New ADListView(sChild, objCategory, sListView)
					ssLstVw.AddItem()
					StepControl = StepControl + 1
					' The limit is checked only after a child is added. With a limit of 500, the
					' 500th child is added and then the loop exits. A limit of 0 or below never
					' equals the count, which starts at 1, so every child is listed.
					If StepControl = ObjectLimit Then Exit For
				Next
				Helpers.GridHelpers.ToolStrip(sListView, sToolLabel)
				sListView.ChangeAdNameColumn()
			Catch ex As Exception
				Dim New_Err As New ErrControl(ex)
				New_Err.FormErCon()
			Finally
				sListView.EndUpdate()
				CloseConnection(CurrentInfo)
			End Try
		End Sub

		''' <summary>
		''' Adds one grid row per child with no object limit, disposing each child once its row is
		''' built.
		''' </summary>
		Public Sub DgridChildren(ByVal sDataGrid As myDataGridView)
			Try
				sDataGrid.Rows.Clear()
				Dim sChild As DirectoryEntry
				For Each sChild In CurrentInfo.Conn.Children
					Dim ssDtGrd As New ADDataGrid(sChild, sDataGrid)
					ssDtGrd.AddRow()
					sChild.Dispose()
				Next
			Catch ex As Exception
				Dim New_Err As New ErrControl(ex)
				New_Err.FormErCon()
			Finally
				CloseConnection(CurrentInfo)
			End Try
		End Sub

		''' <summary>
		''' Same as AllChildren but list-only: no class filtering and no tree nodes.
		''' </summary>
		Public Sub LviewChildren(ByVal sListView As myListView, ByVal sToolLabel As ToolStripStatusLabel)
			Try
				sListView.ListViewItemSorter = Nothing
				sListView.BeginUpdate()
				sListView.Items.Clear()
				Dim StepControl As Integer
				Dim ObjectLimit As Integer = Helpers.Delimiters.SettingObjectLimit
				For Each sChild As DirectoryEntry In CurrentInfo.Conn.Children
					Dim ssLstVw As New ADListView(sChild, sListView)
					ssLstVw.AddItem()
					StepControl = StepControl + 1
					If StepControl = ObjectLimit Then Exit For
				Next
				Helpers.GridHelpers.ToolStrip(sListView, sToolLabel)
				sListView.ChangeAdNameColumn()
			Catch ex As Exception
				Dim New_Err As New ErrControl(ex)
				New_Err.FormErCon()
			Finally
				sListView.EndUpdate()
				CloseConnection(CurrentInfo)
			End Try
		End Sub

		''' <summary>
		''' Builds the items without adding them to sListView, so the caller decides where they go.
		''' If enumeration fails, the items collected so far are still returned.
		''' </summary>
		Public Function LviewReturnChildren(ByVal sListView As myListView) As ArrayList
			Dim Result As New ArrayList
			Try
				Dim StepControl As Integer
				Dim ObjectLimit As Integer = Helpers.Delimiters.SettingObjectLimit
				For Each sChild As DirectoryEntry In CurrentInfo.Conn.Children
					Dim ssLstVw As New ADListView(sChild, sListView)
					Result.Add(ssLstVw.RetItem())
					StepControl = StepControl + 1
					If StepControl = ObjectLimit Then Exit For
				Next
			Catch ex As Exception
				Dim New_Err As New ErrControl(ex)
				New_Err.FormErCon()
			Finally
				CloseConnection(CurrentInfo)
			End Try
			Return Result
		End Function

		''' <summary>
		''' Rebuilds CurrentInfo.Node's children from the FilterCategory matches. Every child,
		''' matched or not, counts toward the object limit.
		''' </summary>
		Public Sub TviewChildren()
			Try
				CurrentInfo.Node.Nodes.Clear()
				Dim StepControl As Integer
				Dim ObjectLimit As Integer = Helpers.Delimiters.SettingObjectLimit
				For Each sChild As DirectoryEntry In CurrentInfo.Conn.Children
					Dim objCategory As String = sChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
					If FilterCategory(objCategory) Then
						Helpers.GridHelpers.CreateNode(CurrentInfo.Node, New myTreeNode(sChild, objCategory))
					End If
					StepControl = StepControl + 1
					If StepControl = ObjectLimit Then Exit For
				Next
			Catch ex As Exception
				Dim New_Err As New ErrControl(ex)
				New_Err.FormErCon()
			Finally
				CloseConnection(CurrentInfo)
			End Try
		End Sub

		''' <summary>
		''' Only children whose class equals StringTableTwo.Message06 become nodes, but all children
		''' count toward the limit.
		''' </summary>
		Public Sub AllOUs()
			Try
				CurrentInfo.Node.Nodes.Clear()
				Dim StepControl As Integer
				Dim ObjectLimit As Integer = Helpers.Delimiters.SettingObjectLimit
				For Each sChild As DirectoryEntry In CurrentInfo.Conn.Children
					Dim objCategory As String = sChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
					If objCategory = StringTableTwo.Message06 Then
						Helpers.GridHelpers.CreateNode(CurrentInfo.Node, New myTreeNode(sChild, objCategory))
					End If
					StepControl = StepControl + 1
					If StepControl = ObjectLimit Then Exit For
				Next
			Catch ex As Exception
				Dim New_Err As New ErrControl(ex)
				New_Err.FormErCon()
			Finally
				CloseConnection(CurrentInfo)
			End Try
		End Sub

		''' <summary>
		''' A checked node is left untouched, and its connection is still closed in Finally. This
		''' overload has no object limit and passes the three flags to each new node, along with
		''' True to CreateNode.
		''' </summary>
		Public Sub AllOUs(ByVal sIsGetAcl As Boolean, ByVal sIsGetSid As Boolean, ByVal sIsGetSec As Boolean)
			Try
				If CurrentInfo.Node.IsChecked Then Exit Sub
				CurrentInfo.Node.Nodes.Clear()
				For Each sChild As DirectoryEntry In CurrentInfo.Conn.Children
					Dim objCategory As String = sChild.SchemaClassName.ToLower(CultureInfo.CurrentCulture)
					If FilterCategory(objCategory) Then Helpers.GridHelpers.CreateNode(CurrentInfo.Node, New myTreeNode(sChild, objCategory, sIsGetAcl, sIsGetSid, sIsGetSec), True)
				Next
			Catch ex As Exception
				Dim NewErr As New ErrControl(ex)
				NewErr.FormErCon()
			Finally
				CloseConnection(CurrentInfo)
			End Try
		End Sub
#End Region
#End Region
#End Region
	End Class
End Namespace

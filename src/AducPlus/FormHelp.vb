' Runs a help window on a FormSecond. It loads a help tree into the tree view, picks the node
' whose form type matches the asking form, and shows that node's header and text in the rich text
' box. It also handles searching, editing, adding, deleting, copying and pasting nodes, saving to
' XML and exporting to text. All methods share the one Info value in structFHelp, which holds the
' form, a copied node, the chosen node, the asking form's type and the search state. LoadToForm
' has to run first because it fills the tree that every other method reads.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class FormHelp
 ''' <summary>
 ''' Info is a structure, so the assignments below change this field in place. The shared helpers
 ''' get a ByVal copy, which works only because they read just its Form reference and write nothing
 ''' back.
 ''' </summary>
 Private structFHelp As Info
 Public Sub New(ByVal sForm As FormSecond)
  structFHelp = New Info(sForm)
 End Sub

 ''' <summary>
 ''' The order matters: the tree must be loaded and the tutorial nodes inserted before LoadData
 ''' searches it. If no node matches the form type, the root is shown.
 ''' </summary>
 Public Sub LoadToForm()
 Try
  LoadTheForm(structFHelp)
  LoadTreeviewHelp(structFHelp)
  Me.HideTutorials()
  ' The root itself is never tested. Exit Sub inside LoadData ends only the current recursion
  ' level, so a later match at a higher level can replace a deeper one.
  LoadData(structFHelp.Form.myTreeView1.RootNode)


  If structFHelp.NodeSelect Is Nothing Then
   structFHelp.NodeSelect = structFHelp.Form.myTreeView1.RootNode
  End If

  structFHelp.Form.myRichTextBox1.Text = ReturnFormattedText(structFHelp.NodeSelect.Header, structFHelp.NodeSelect.DisplayText)

  structFHelp.Form.myTreeView1.SelectedNode = structFHelp.NodeSelect

  ' The Finally block runs CheckExpand even when loading threw, so the folder icons still match
  ' the expand state of whatever part of the tree loaded.
  structFHelp.Form.myTreeView1.SelectedNode.Expand()

 Catch ex As Exception
 Dim objErr As New ErrControl(ex)
 objErr.FormErCon()

 Finally
  CheckExpand(structFHelp.Form.myTreeView1.RootNode)
 End Try
 End Sub

 ''' <summary>
 ''' Fills an edit form from the selected node. The combo box is matched by ObjCategory; if no
 ''' AddHelp item matches, its selection stays unchanged.
 ''' </summary>
 Public Sub LoadNodeForm(ByVal sForm As FormSecond)

  Try
   Dim sTreeNode As myTreeNode = structFHelp.Form.myTreeView1.SelectedNode

   sForm.myTextbox1.Text = sTreeNode.Text
   sForm.myTextbox2.Text = sTreeNode.FormType
   sForm.myTextbox3.Text = sTreeNode.DoType
   sForm.myTextbox4.Text = sTreeNode.Header
   sForm.myRichTextBox1.Text = sTreeNode.DisplayText

   For Each item As AddHelp In sForm.myComboBox1.Items
    If item.ObjCategory = sTreeNode.ObjCategory Then
     sForm.myComboBox1.SelectedItem = item
     Exit For
    End If
   Next

   Helpers.ToolsGeneralHelper.LoadCheckedListbox(sForm, sTreeNode)

  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

#Region "Tools"
 ''' <summary>
 ''' Runs a fresh case-insensitive search from the root each time and binds the results to the list
 ''' box. With an empty search string, Contains returns true, so every node below the root is
 ''' listed.
 ''' </summary>
 Public Sub ListSearchTopics()
  Try
  structFHelp.SearchString = structFHelp.Form.myTextbox2.Text
  structFHelp.arrSearch = New ArrayList
  SearchHelpTopics(structFHelp.Form.myTreeView1.RootNode)
  ' A new BindingContext makes the list box bind the new ArrayList afresh instead of reusing the
  ' old list's currency manager.
  structFHelp.Form.myListBox2.BindingContext = New BindingContext
  structFHelp.Form.myListBox2.DataSource = structFHelp.arrSearch
  structFHelp.Form.myListBox2.DisplayMember = ResourceStrings.ResourceStringUpperB

  For Each item As myListBoxItem In structFHelp.Form.myListBox2.Items
   ' The scrollbar turns on once any item's text length, in characters, exceeds a quarter of the
   ' list width in pixels. For a width of 200 the limit is 50 characters, so a 51-character topic
   ' enables it.
   If item.Text.Length > structFHelp.Form.myListBox2.Width / 4 Then
    structFHelp.Form.myListBox2.HorizontalScrollbar = True
    Exit For
   End If
  Next
 Catch ex As Exception
 Dim objErr As New ErrControl(ex)
 objErr.FormErCon()
 End Try
 End Sub

 ''' <summary>
 ''' With nothing selected, the cast yields Nothing and reading Header throws. The Catch then
 ''' reports it.
 ''' </summary>
 Public Sub DisplaySearchTopic()
  Try
  structFHelp.Form.myRichTextBox1.Text = ReturnFormattedText(CType(structFHelp.Form.myListBox2.SelectedItem, myListBoxItem).Header, CType(structFHelp.Form.myListBox2.SelectedItem, myListBoxItem).DisplayText)
  Catch ex As Exception
  Dim objErr As New ErrControl(ex)
  objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Writes the edit form back into the selected node. The header is stored uppercased, and the
 ''' combo box must hold an AddHelp item or the cast throws before anything after it is saved.
 ''' </summary>
 Public Sub EditNode(ByVal sForm As FormSecond)
  Try

 Dim HelpNode As myTreeNode = structFHelp.Form.myTreeView1.SelectedNode

  HelpNode.Text = sForm.myTextbox1.Text
  HelpNode.ObjCategory = CType(sForm.myComboBox1.SelectedItem, AddHelp).ObjCategory
  HelpNode.ImageKey = CType(sForm.myComboBox1.SelectedItem, AddHelp).ImageKey
  HelpNode.SelectedImageKey = CType(sForm.myComboBox1.SelectedItem, AddHelp).SelectedImageKey
  HelpNode.FormType = sForm.myTextbox2.Text
  HelpNode.DoType = sForm.myTextbox3.Text
  HelpNode.Header = sForm.myTextbox4.Text.ToUpper(CultureInfo.CurrentCulture)
  HelpNode.DisplayText = sForm.myRichTextBox1.Text
  HelpNode.IsCloneKids = True

  Helpers.ToolsGeneralHelper.SaveToolsToNode(sForm, HelpNode)
  sForm.Close()

  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Builds the new node like EditNode does, then appends it as the last child of the selected node
 ''' and expands that parent so it is visible.
 ''' </summary>
 Public Sub AddNode(ByVal sForm As FormSecond)
  Try
 Dim HelpNodeParent As myTreeNode = structFHelp.Form.myTreeView1.SelectedNode

 Dim HelpNodeNew As New myTreeNode

  HelpNodeNew.Text = sForm.myTextbox1.Text
  HelpNodeNew.ObjCategory = CType(sForm.myComboBox1.SelectedItem, AddHelp).ObjCategory
  HelpNodeNew.ImageKey = CType(sForm.myComboBox1.SelectedItem, AddHelp).ImageKey
  HelpNodeNew.SelectedImageKey = CType(sForm.myComboBox1.SelectedItem, AddHelp).SelectedImageKey
  HelpNodeNew.FormType = sForm.myTextbox2.Text
  HelpNodeNew.DoType = sForm.myTextbox3.Text
  HelpNodeNew.Header = sForm.myTextbox4.Text.ToUpper(CultureInfo.CurrentCulture)

  HelpNodeNew.DisplayText = sForm.myRichTextBox1.Text
  HelpNodeNew.IsCloneKids = True

  Helpers.ToolsGeneralHelper.SaveToolsToNode(sForm, HelpNodeNew)

  HelpNodeParent.Nodes.Add(HelpNodeNew)
  HelpNodeParent.Expand()
  sForm.Close()

  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Public Sub DeleteNode()
  Try
  structFHelp.Form.myTreeView1.SelectedNode.Remove()
  Catch ex As Exception
  Dim objErr As New ErrControl(ex)
  objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Only a reference is kept, so changes made to the original before pasting show up in the pasted
 ''' copy.
 ''' </summary>
 Public Sub CopyNode()
  Try
  structFHelp.CachedNode = structFHelp.Form.myTreeView1.SelectedNode
  Catch ex As Exception
  Dim objErr As New ErrControl(ex)
  objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Each paste adds a fresh clone under the selected node, so one copied node can be pasted several
 ''' times without the copies sharing an instance.
 ''' </summary>
 Public Sub PasteNode()
  Try
  If structFHelp.CachedNode Is Nothing Then Exit Sub
  Dim HelpNodeParent As myTreeNode = structFHelp.Form.myTreeView1.SelectedNode
  Dim HelpNodeNew As myTreeNode = structFHelp.CachedNode
  HelpNodeParent.Nodes.Add(CType(HelpNodeNew.Clone, myTreeNode))

  Catch ex As Exception
  Dim objErr As New ErrControl(ex)
  objErr.FormErCon()
  End Try
 End Sub

 Public Sub SaveToXML()
  Try
  ' Saving happens only when ADParam.FlagSource is set; otherwise this does nothing.
  If ADParam.FlagSource = True Then
   Helpers.TViewDataProcessingHelper.SaveTreeViewDataHelp(structFHelp.Form.myTreeView1, EnvironmentPaths.StaticPathD)
  End If
  Catch ex As Exception
  Dim objErr As New ErrControl(ex)
  objErr.FormErCon()
  End Try
 End Sub

 Public Sub NodeClick(ByVal sTreeNode As myTreeNode)

  Try

   ' BeginUpdate suppresses redraws while many nodes expand and collapse. The Finally block
   ' guarantees the matching EndUpdate even after an error.
   structFHelp.Form.myTreeView1.BeginUpdate()

   'Load info when a node is clicked
   LoadRichBox(sTreeNode)
   FormatRichText(sTreeNode)
   LoadPicture(structFHelp.Form.myTreeView1.RootNode, sTreeNode)

  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  Finally
   structFHelp.Form.myTreeView1.EndUpdate()
  End Try
 End Sub

 Private Sub LoadRichBox(ByVal sTreeNode As myTreeNode)
  structFHelp.Form.myRichTextBox1.Node = sTreeNode
  structFHelp.Form.myRichTextBox1.Text = ReturnFormattedText(sTreeNode.Header, sTreeNode.DisplayText)
 End Sub

 Private Sub FormatRichText(ByVal sTreeNode As myTreeNode)
  If sTreeNode.IsTutorial = False Then Exit Sub
  ' Only tutorial nodes get their title highlighted in the text box.
  structFHelp.Form.myRichTextBox1.MakeBlue(sTreeNode.Text, Nothing, 15)
 End Sub

 Public Sub ExportPage()
 Dim SaveFile As New SaveTreeviewToTXT(structFHelp.Form)
 ' Differs from ExportAll only by passing True to ToFile.
 SaveFile.ToFile(True)
 End Sub

 Public Sub ExportAll()
 Dim SaveFile As New SaveTreeviewToTXT(structFHelp.Form)
 SaveFile.ToFile()
 End Sub


#End Region

#Region "Help Info functions"
 ''' <summary>
 ''' Unless ADParam.FlagKeepHelpStart is set, the root's text is replaced with the HelpStart content
 ''' before it is displayed.
 ''' </summary>
 Private Sub HideTutorials()

  Try
   If ADParam.FlagKeepHelpStart Then Exit Sub

   structFHelp.Form.myTreeView1.RootNode.DisplayText = Helpers.ToolsGeneralHelper.HelpStart

  Catch ex As Exception
  Dim objErr As New ErrControl(ex)
  objErr.FormErCon()
  End Try

 End Sub

 Private Sub LoadData(ByVal sTreeNode As myTreeNode)
  Try
   For Each HelpNode As myTreeNode In sTreeNode.Nodes
    If HelpNode.FormType <> String.Empty AndAlso structFHelp.FormType.FormTypeAsString.ToLower(CultureInfo.CurrentCulture).Contains(HelpNode.FormType.ToLower(CultureInfo.CurrentCulture)) Then
     structFHelp.NodeSelect = HelpNode
     Exit Sub
    End If
    LoadData(HelpNode)
   Next
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Matches the search string in a node's DisplayText, Header or Text, ignoring case. Or evaluates
 ''' all three tests. Matches are added in depth-first pre-order, parents before children, and the
 ''' root is skipped.
 ''' </summary>
 Private Sub SearchHelpTopics(ByVal sTreeNode As myTreeNode)
  Try
   For Each HelpNode As myTreeNode In sTreeNode.Nodes
    If HelpNode.DisplayText.ToLower(CultureInfo.CurrentCulture).Contains(structFHelp.SearchString.ToLower(CultureInfo.CurrentCulture)) Or HelpNode.Header.ToLower(CultureInfo.CurrentCulture).Contains(structFHelp.SearchString.ToLower(CultureInfo.CurrentCulture)) Or HelpNode.Text.ToLower(CultureInfo.CurrentCulture).Contains(structFHelp.SearchString.ToLower(CultureInfo.CurrentCulture)) Then
     structFHelp.arrSearch.Add(New myListBoxItem(HelpNode))
    End If
    SearchHelpTopics(HelpNode)
   Next
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Private Shared Sub LoadTheForm(ByVal sInfo As Info)
  Try
   sInfo.Form.myTreeView1.ShowLines = False
   sInfo.Form.myTreeView1.ShowPlusMinus = False
   Helpers.TViewDataProcessingHelper.LoadTreeViewDataHelp(sInfo.Form.myTreeView1, Helpers.ToolsGeneralHelper.HelpResource)
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Inserts a clone of the tutorial tree as the root's fourth child. It is skipped when FlagSource
 ''' is set or when either XmlHelperIch check returns true. Insert at index 3 needs at least three
 ''' existing children, or the exception is reported.
 ''' </summary>
 Private Shared Sub LoadTreeviewHelp(ByVal sInfo As Info)
  Try
   If ADParam.FlagSource Then Exit Sub
   If Helpers.XmlHelperIch(False) Then Exit Sub
   If Helpers.XmlHelperIch.IsNoTutorialNodes(False) Then Exit Sub
   sInfo.Form.myTreeView1.RootNode.Nodes.Insert(3, CType(Helpers.XmlHelperIch.ClonedToHelp.Clone(), myTreeNode))
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' The result is the prefix, header, separator, text and separator. If building it throws, sText
 ''' has not been reassigned yet, so the plain input text is returned.
 ''' </summary>
 Private Shared Function ReturnFormattedText(ByVal sHeader As String, ByVal sText As String) As String
  Try
   sText = StringTable.FormatPrefix() & sHeader & StringTable.FormatSeparator() & sText & StringTable.FormatSeparator()
   Return sText
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
   Return sText
  End Try
 End Function

 ''' <summary>
 ''' Applies only to nodes whose ObjCategory is Message71. The final icon depends only on
 ''' IsExpanded, Text005 when expanded and Text006 otherwise, so the empty-children branch is always
 ''' overwritten.
 ''' </summary>
 Private Shared Sub CheckExpand(ByVal sTreeNode As myTreeNode)
  Try
   For Each HelpNode As myTreeNode In sTreeNode.Nodes
    If HelpNode.ObjCategory = StringTableTwo.Message71 Then
     If HelpNode.Nodes.Count = 0 Then
      HelpNode.ImageKey = SecondaryStrings.Text006
      HelpNode.SelectedImageKey = SecondaryStrings.Text006
     End If
     If HelpNode.IsExpanded Then
      HelpNode.ImageKey = SecondaryStrings.Text005
      HelpNode.SelectedImageKey = SecondaryStrings.Text005
     ElseIf Not HelpNode.IsExpanded Then
      HelpNode.ImageKey = SecondaryStrings.Text006
      HelpNode.SelectedImageKey = SecondaryStrings.Text006
     End If
    End If
    CheckExpand(HelpNode)
   Next
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Walks the whole tree below the root. The node that is the same instance as the clicked one is
 ''' expanded, and every other node is collapsed.
 ''' </summary>
 Private Shared Sub LoadPicture(ByVal sTreeNode As myTreeNode, ByVal sClickedNode As myTreeNode)
  Try
   For Each HelpNode As myTreeNode In sTreeNode.Nodes
    If HelpNode Is sClickedNode Then
     ExpandNode(HelpNode)
    Else
     CollapseNode(HelpNode)
    End If
    LoadPicture(HelpNode, sClickedNode)
   Next
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Private Shared Sub ExpandNode(ByVal sTreeNode As myTreeNode)
  Try
   sTreeNode.Expand()
   If sTreeNode.ObjCategory = StringTableTwo.Message71 Then
    sTreeNode.ImageKey = SecondaryStrings.Text005
    sTreeNode.SelectedImageKey = SecondaryStrings.Text005
   End If
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Private Shared Sub CollapseNode(ByVal sTreeNode As myTreeNode)
  Try
   sTreeNode.Collapse()
   If sTreeNode.ObjCategory = StringTableTwo.Message71 Then
    sTreeNode.ImageKey = SecondaryStrings.Text006
    sTreeNode.SelectedImageKey = SecondaryStrings.Text006
   End If
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

#End Region


 ''' <summary>
 ''' Shared state for all FormHelp methods. CachedNode feeds PasteNode, NodeSelect is the node shown
 ''' at load, and SearchString with arrSearch hold the last search.
 ''' </summary>
 Private Structure Info

  Public Form As FormSecond
  Public CachedNode As myTreeNode
  Public NodeSelect As myTreeNode
  Public FormType As BuildType
  Public SearchString As String
  Public arrSearch As ArrayList

  Public Sub New(ByVal sForm As FormSecond)
   Form = sForm
   ' The asking form's type is captured once at construction, and LoadData compares node FormType
   ' values against its string form.
   FormType = sForm.AskingForm.FormType
  End Sub

 End Structure

End Class
End Namespace

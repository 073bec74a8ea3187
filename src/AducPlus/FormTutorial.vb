Imports System.Globalization
Imports Localization

Namespace AducPlus
''' <summary>
''' The video tutorials window: the tutorial tree read from the online tutorial file. A click on a
''' tutorial opens its address. In edit mode nodes are added, edited, deleted, copied and pasted,
''' and the tree is saved to a file of the same format.
''' </summary>
Public Class FormTutorial
 Private structFTutorial As Info
 Public Sub New(ByVal sForm As FormSecond)
  structFTutorial = New Info(sForm)
 End Sub

 ''' <summary>
 ''' The tree gets clones of the downloaded nodes, so edits never touch the tree held by the
 ''' shared XML loader. Without tutorial nodes the offline notice is shown and the window stays
 ''' closed.
 ''' </summary>
 Public Sub LoadToForm()
  Try
   If Helpers.XmlHelperIch.IsNoTutorialNodes(True) Then Exit Sub

   structFTutorial.Form.myTreeView1.BeginUpdate()
   For Each TutorialNode As myTreeNode In Helpers.XmlHelperIch.TutorialTview.Nodes
    structFTutorial.Form.myTreeView1.Nodes.Add(CType(TutorialNode.Clone(), myTreeNode))
   Next
   structFTutorial.Form.myTreeView1.RootNode.Expand()
   structFTutorial.Form.myTreeView1.EndUpdate()

   ' FillTutorials puts the tab control over the tree; the tree is brought in front of it.
   structFTutorial.Form.myTreeView1.BringToFront()
   structFTutorial.Form.Show()
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Public Sub LoadNodeForm(ByVal sForm As FormSecond)
  Try
   Dim sTreeNode As myTreeNode = structFTutorial.Form.myTreeView1.SelectedNode

   sForm.myTextbox1.Text = sTreeNode.Text
   sForm.myTextbox2.Text = sTreeNode.FormType
   sForm.myTextbox3.Text = sTreeNode.DoType
   sForm.myTextbox4.Text = sTreeNode.URL
   sForm.myTextbox5.Text = sTreeNode.Header
   sForm.myCheckBox1.Checked = sTreeNode.IsAudioExists
   sForm.myRichTextBox1.Text = sTreeNode.DisplayText

   For Each item As AddTutorial In sForm.myComboBox1.Items
    ' If no category matches, the combo box keeps its current selection.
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
 Public Sub EditNode(ByVal sForm As FormSecond)
  Try
   SaveFormToNode(sForm, structFTutorial.Form.myTreeView1.SelectedNode)
   sForm.Close()
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Public Sub AddNode(ByVal sForm As FormSecond)
  Try
   Dim TutorialNodeParent As myTreeNode = structFTutorial.Form.myTreeView1.SelectedNode
   Dim TutorialNodeNew As New myTreeNode

   SaveFormToNode(sForm, TutorialNodeNew)

   TutorialNodeParent.Nodes.Add(TutorialNodeNew)
   TutorialNodeParent.Expand()
   sForm.Close()
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Public Sub DeleteNode()
  Try
   ' With no selected node, the error is reported and nothing is removed.
   structFTutorial.Form.myTreeView1.SelectedNode.Remove()
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Public Sub CopyNode()
  Try
   ' Holds a reference, not a snapshot, so edits to that node before pasting appear in the
   ' pasted copy.
   structFTutorial.CachedNode = structFTutorial.Form.myTreeView1.SelectedNode
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 Public Sub PasteNode()
  Try
   If structFTutorial.CachedNode Is Nothing Then Exit Sub
   Dim TutorialNodeParent As myTreeNode = structFTutorial.Form.myTreeView1.SelectedNode
   ' A clone is added, so the same copy can be pasted many times.
   TutorialNodeParent.Nodes.Add(CType(structFTutorial.CachedNode.Clone, myTreeNode))
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' The user picks the file; cancelling the dialog saves nothing.
 ''' </summary>
 Public Sub SaveToXML()
  Try
   Dim sfdTutorial As New SaveFileDialog
   sfdTutorial.Filter = "XML files (*.xml)|*.xml|All files (*.*)|*.*"
   sfdTutorial.FilterIndex = 1
   sfdTutorial.Title = FileDialogStrings.strFrInterfaceSaveFile
   sfdTutorial.CheckPathExists = True
   If sfdTutorial.ShowDialog() <> DialogResult.OK Then Exit Sub
   Helpers.TViewDataProcessingHelper.SaveTreeViewTutorialData(structFTutorial.Form.myTreeView1, sfdTutorial.FileName)
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub

 ''' <summary>
 ''' Outside edit mode a click on a tutorial opens its address in the default browser; a node
 ''' without an address only opens or closes. With the audio view chosen and no audio for the
 ''' tutorial, the user is asked whether to view the text tutorial instead.
 ''' </summary>
 Public Sub NodeClick(ByVal sTreeNode As myTreeNode)
  Try
   If Localization.EditModes.TutorialEditing Then Exit Sub

   If String.IsNullOrEmpty(sTreeNode.URL) Then
    sTreeNode.Toggle()
    Exit Sub
   End If

   If structFTutorial.Form.myRadioButton2.Checked AndAlso Not sTreeNode.IsAudioExists Then
    Dim Asker As New MessageAsker(structFTutorial.Form)
    If Not Asker.AskAudioTutorial() Then Exit Sub
   End If

   Process.Start(sTreeNode.URL)
  Catch ex As Exception
   Dim objErr As New ErrControl(ex)
   objErr.FormErCon()
  End Try
 End Sub
#End Region

#Region "Tutorial Info functions"
 ''' <summary>
 ''' Writes the fields of the add or edit window to the node. Tutorial nodes are always marked
 ''' clone-kids and external, as when they are read from the file.
 ''' </summary>
 Private Shared Sub SaveFormToNode(ByVal sForm As FormSecond, ByVal sTreeNode As myTreeNode)
  Dim Category As AddTutorial = CType(sForm.myComboBox1.SelectedItem, AddTutorial)

  sTreeNode.Text = sForm.myTextbox1.Text
  sTreeNode.ObjCategory = Category.ObjCategory
  sTreeNode.ImageKey = Category.ImageKey
  sTreeNode.SelectedImageKey = Category.SelectedImageKey
  sTreeNode.FormType = sForm.myTextbox2.Text
  sTreeNode.DoType = sForm.myTextbox3.Text
  sTreeNode.URL = sForm.myTextbox4.Text
  ' Headers are stored in upper case, as in the help.
  sTreeNode.Header = sForm.myTextbox5.Text.ToUpper(CultureInfo.CurrentCulture)
  sTreeNode.IsAudioExists = sForm.myCheckBox1.Checked
  sTreeNode.DisplayText = sForm.myRichTextBox1.Text
  sTreeNode.IsCloneKids = True
  sTreeNode.IsExternal = True

  Helpers.ToolsGeneralHelper.SaveToolsToNode(sForm, sTreeNode)
 End Sub
#End Region

 ''' <summary>
 ''' A value type: assignments to its fields must go through structFTutorial itself.
 ''' </summary>
 Private Structure Info
  Public Form As FormSecond
  Public CachedNode As myTreeNode

  Public Sub New(ByVal sForm As FormSecond)
   Form = sForm
  End Sub
 End Structure

End Class
End Namespace

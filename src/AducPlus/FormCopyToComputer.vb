' Builds a tree of a remote computer's drive letters or shares, lets the user browse its folders,
' and copies the executable named by the asking form's item into the chosen folder. The
' constructor gathers shared state from the FormSecond into one Info value, and every method reads
' or changes that value. LoadToForm must run first: it clears the tree, creates the computer's
' root node, loads and resolves both lists, then attaches one of them under the root. AddSubDirs
' fills in the selected node's folders, and CopyTo copies the file and repoints the item's command
' line and executable path at it.
Imports Localization
Imports System.IO
Imports System.DirectoryServices
Imports System.Globalization
Imports System.Security.Principal

Namespace AducPlus
Public Class FormCopyToComputer

  ''' <summary>
  ''' Info is a structure, so methods that change it go through the m_Info field directly; a copy
  ''' passed by value, as in SetCategory, still shares the same ArrayList objects.
  ''' </summary>
  Private Structure Info
    Public Form As FormSecond
    Public tView As myTreeView
    Public InheritedItem As myListViewItem
    Public RootNode As myTreeNode
    Public AddDomain As AddDomain
    Public Checker As ConnChecker
    Public ComputerName As String
    Public arrDriveLetters As ArrayList
    Public arrShares As ArrayList
    Public Sub New(ByVal sForm As FormSecond)
      Me.Form = sForm
      Me.tView = Me.Form.myTreeView1
      Me.InheritedItem = Me.Form.InheritedItem
      Me.Checker = Me.InheritedItem.Checker
      Me.ComputerName = Me.InheritedItem.Text
      Me.AddDomain = Me.InheritedItem.AddDomain
      ' Building Info also replaces the form's WMIchange with a new WMIfolder bound to the item's
      ' checker, so the later WMI lookups go through the inherited connection.
      Me.Form.WMIchange = New WMIfolder(Me.InheritedItem.Checker)
      Me.InstArrays()
    End Sub
    Public Sub InstArrays()
      Me.arrShares = New ArrayList
      Me.arrDriveLetters = New ArrayList
    End Sub
  End Structure

  Private m_Info As Info
  Public Sub New(ByVal sForm As FormSecond)
    Me.m_Info = New Info(sForm)
  End Sub
  Public Sub LoadToForm(ByVal sIsDriveLetters As Boolean)
    Try
      ' Clearing first keeps a repeated call from adding a second root node.
      Me.m_Info.tView.Nodes.Clear()
      Me.LoadRoot()
      Me.LoadDriveLetters()
      Me.LoadShares()
      ' Each load step catches its own errors, so a failed drive or share lookup still lets the
      ' other list load and be attached.
      Me.AddNodesToRoot(sIsDriveLetters)
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    Finally
      ' These flags are reset in Finally, so they are restored even when a step throws.
      Me.m_Info.Form.IsCanRun = True
      Me.m_Info.Form.IsHasRun = False
    End Try
  End Sub

  Public Sub LoadRoot()
    Try
      Me.m_Info.RootNode = New ADEntry(Me.m_Info.InheritedItem.AdsPath).RetNode()
      Me.m_Info.RootNode.FolderData = New AddFolder()
      Me.m_Info.RootNode.FolderData.Path = StringResources2.UncPrefix & Me.m_Info.ComputerName & Separators.iyw
      Me.m_Info.tView.Nodes.Add(Me.m_Info.RootNode)
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub

  Public Sub LoadDriveLetters()
    Try
      ' GetDriveLetters is given RootNode, so LoadRoot has to run before this.
      Me.m_Info.arrDriveLetters = Me.m_Info.Form.WMIchange.GetDriveLetters(Me.m_Info.RootNode)
      Me.SetDLUNCpath()
      Me.AddDirectoryInfo(Me.m_Info.arrDriveLetters)
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub

  Public Sub SetDLUNCpath()
    Try
      Dim n As myTreeNode
      For Each n In Me.m_Info.arrDriveLetters
        ' The UNC path of a drive node comes from its displayed text.
        n.FolderData.Path = DirInfo.GetUncPath(Me.m_Info.ComputerName, n.Text)
      Next
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub

  Public Sub LoadShares()
    Try
      Me.m_Info.arrShares = Me.m_Info.Form.WMIchange.WmiRetShares()
      Me.SetSHUNCpath()
      Me.AddDirectoryInfo(Me.m_Info.arrShares)
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub

  ''' <summary>
  ''' Each node has its own Try, so an unreachable path leaves DirInfo and Checker unset for that
  ''' node only, and the loop carries on with the rest.
  ''' </summary>
  Public Sub AddDirectoryInfo(ByVal sArr As ArrayList)
    Dim n As myTreeNode
    For Each n In sArr
      Try
        n.DirInfo = AppServices.Computer.FileSystem.GetDirectoryInfo(n.FolderData.Path)
        n.Checker = Me.m_Info.Checker
      Catch
      End Try
    Next
  End Sub

  Public Sub SetSHUNCpath()
    Try
      Dim n As myTreeNode
      For Each n In Me.m_Info.arrShares
        ' Unlike drive nodes, a share's UNC path comes from its LocalPath, not its text.
        n.FolderData.Path = DirInfo.GetUncPath(Me.m_Info.ComputerName, n.FolderData.LocalPath)
      Next
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub

  Public Sub AddNodesToRoot(ByVal sIsDriveLetters As Boolean)
    Try
      ' The root's children are cleared first, so switching between drive letters and shares
      ' replaces the shown list rather than adding to it.
      Me.m_Info.RootNode.Nodes.Clear()
      If sIsDriveLetters Then
        Dim n As myTreeNode
        For Each n In Me.m_Info.arrDriveLetters
          n.IsGetAcl = True
          Me.m_Info.RootNode.Nodes.Add(n)
        Next
      Else
        Dim n As myTreeNode
        For Each n In Me.m_Info.arrShares
          n.IsGetAcl = True
          Me.m_Info.RootNode.Nodes.Add(n)
        Next
      End If
      Me.m_Info.RootNode.Expand()
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub

  ''' <summary>
  ''' The new nodes go under tView.SelectedNode, so the caller must have a node selected and pass
  ''' that node's folder path.
  ''' </summary>
  Public Sub AddSubDirs(ByVal strDirPath As String)
    Try
      Dim tmp As String
      For Each tmp In AppServices.Computer.FileSystem.GetDirectories(strDirPath)
        Dim n As New myTreeNode(AppServices.Computer.FileSystem.GetDirectoryInfo(tmp), Nothing)
        ' SetProps must run before SetCategory, because SetCategory compares the FolderData.Path
        ' that SetProps fills in.
        n = SetProps(n)
        n = SetCategory(n, Me.m_Info)
        ' The placeholder child gives the collapsed node an expand glyph before its own folders
        ' are loaded.
        n = AddDummy(n)
        Me.m_Info.tView.SelectedNode.Nodes.Add(n)
      Next
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub

  Public Sub CopyTo()
    Try
      Dim sForm As FormSecond = Me.m_Info.Form.AskingForm
      Dim sItem As myListViewItem = Me.m_Info.Form.InheritedItem
      Dim sRunItem As myListViewItem = Me.m_Info.Form.AskingForm.InheritedItem
      ' The destination is the folder of the selected tree node.
      Dim strDestPath As String = CType(Me.m_Info.tView.SelectedNode, myTreeNode).FolderData.Path
      Dim strDestFolderPath As String = strDestPath & Separators.iyw


      Dim strDestPathRoot As String = System.IO.Path.GetPathRoot(strDestFolderPath)
      Dim strDestPathRootUnc As String = System.IO.Path.GetPathRoot(strDestFolderPath).Replace(StringResources2.DriveColon, Separators.A)
      Dim strDestDirPathNoRoot As String = System.IO.Path.GetDirectoryName(strDestFolderPath).Replace(strDestPathRoot, String.Empty)
      Dim strCopySourceName As String = sItem.Text
      Dim strCopySourceServer As String = sRunItem.Computer
      ' The root of the source path comes from the command line, but its folder and file name come
      ' from PathToExe below.
      Dim strCopySourceExe As String = sRunItem.Data.CommandLine.Replace(StringTable.Ρ(), String.Empty).Trim

      Dim strSourcePathRoot As String = System.IO.Path.GetPathRoot(strCopySourceExe)
      Dim strSourcePathRootUnc As String = System.IO.Path.GetPathRoot(strCopySourceExe).Replace(StringResources2.DriveColon, Separators.A)
      Dim strSourceDirPathNoRoot As String = System.IO.Path.GetDirectoryName(sRunItem.Data.PathToExe).Replace(strSourcePathRoot, String.Empty)
      Dim strSourceExeNoPath As String = System.IO.Path.GetFileName(sRunItem.Data.PathToExe)
      ' This is the selected folder's path as seen locally on the target computer, and it becomes
      ' the item's new executable path.
      Dim strLocScriptPathOrg As String = CType(Me.m_Info.tView.SelectedNode, myTreeNode).FolderData.LocalPath & StringTable.kic() & strSourceExeNoPath

      ' The source UNC path is the running item's computer, then the command line's root with
      ' DriveColon replaced, then the PathToExe folder without its root, then the file name.
      Dim strSourceFileUnc As String = StringResources2.UncPrefix & strCopySourceServer & Separators.iyw & strSourcePathRootUnc & Separators.iyw & strSourceDirPathNoRoot & Separators.iyw & strSourceExeNoPath
      Dim strDestFileUnc As String = strDestFolderPath & strSourceExeNoPath

      Dim bolIsRun As Boolean = Helpers.FilesHelper.FileCopy(strSourceFileUnc, strDestFileUnc, True, True)
      ' If the copy fails, the item is left unchanged and the form stays open.
      If Not bolIsRun Then
        Exit Sub
      End If
      ' The command line is rewritten before PathToExe is overwritten, because the old PathToExe
      ' is the text being searched for.
      sRunItem.Data.CommandLine = sRunItem.Data.CommandLine.Replace(sRunItem.Data.PathToExe, strLocScriptPathOrg)
      sRunItem.Data.PathToExe = strLocScriptPathOrg
      Me.m_Info.Form.Close()
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
  End Sub


  Private Shared Function SetProps(ByVal a As myTreeNode) As myTreeNode
    Try
      ' Only the FolderData fields whose identifiers appear in ArrFolderView are filled in. The
      ' Path field comes from DirInfo.FullName, which makes it a UNC path when the node was listed
      ' through a UNC parent.
      For Each p As AddProp In Arrs.ArrFolderView()
        If p.Identifier = LocalizedStrings.strFrFolderName Then
          a.FolderData.FolderName = a.Text
        ElseIf p.Identifier = LocalizedStrings.strFrUNCFolderPath Then
          a.FolderData.Path = a.DirInfo.FullName
        ElseIf p.Identifier = LocalizedStrings.strFrLocalFolderPath Then
          a.FolderData.LocalPath = DirInfo.GetLocalPath(a.DirInfo)
        End If
      Next
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
    Return a
  End Function

  Private Shared Function AddDummy(ByVal a As myTreeNode) As myTreeNode
    Try
      Dim n As New myTreeNode
      n.Text = Labels.O
      a.Nodes.Add(n)
      a.Collapse()
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
    Return a
  End Function

  Private Shared Function RetOwnerIReference(ByVal a As System.IO.DirectoryInfo) As IdentityReference
    Dim sid As IdentityReference = Nothing
    Try
      Dim t2 As Type = GetType(SecurityIdentifier)
      sid = a.GetAccessControl().GetOwner(t2)
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
    Return sid
  End Function

  ''' <summary>
  ''' Compares the node's path with each share's UNC path after lower-casing both with the current
  ''' culture. On the first match, the node gets the share category and icon; with no match, it is
  ''' returned unchanged.
  ''' </summary>
  Private Shared Function SetCategory(ByVal a As myTreeNode, ByVal b As Info) As myTreeNode
    Try
      Dim n As myTreeNode
      For Each n In b.arrShares
        Dim strInfoPath, strNPath As String
        strInfoPath = n.FolderData.Path.ToLower(CultureInfo.CurrentCulture)
        strNPath = a.FolderData.Path.ToLower(CultureInfo.CurrentCulture)
        If strInfoPath = strNPath Then
          a.ObjCategory = StringTableTwo.Message57
          a.ImageKey = SecondaryStrings.Text016
          a.SelectedImageKey = SecondaryStrings.Text016
          Exit For
        End If
      Next
    Catch ex As Exception
      Dim cErr As ErrControl = New ErrControl(ex)
      cErr.FormErCon()
    End Try
    Return a
  End Function

End Class
End Namespace

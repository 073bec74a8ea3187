' Saves and restores four kinds of tree view content as XML, and also holds helpers for opening
' web pages and for mounting a registry hive file under HKEY_USERS. Each wrapper structure keeps
' the top-level nodes as an array of node structures. Each node structure copies a myTreeNode and
' its children recursively in its constructor (the save direction) and rebuilds a myTreeNode
' recursively in ToTreeNode (the load direction). The Save methods build a wrapper from a live
' tree and pass it to XmlSerializer. The Load methods deserialize a wrapper and call its
' PopulateTree, which appends the rebuilt nodes to the given tree without clearing it, and
' exceptions in these paths go to ErrControl instead of the caller. UserDat enables the backup and
' restore privileges on the process token before loading a hive, and UnLoadDatFile removes the
' hive by the same key name.
Option Explicit On

Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Localization

Namespace AducPlus
Partial Public Class TViewDataProcessing
    Partial Public Structure TreeViewTutorialData
        ''' <summary>
        ''' Top-level nodes in tree order, each carrying its own subtree through
        ''' TreeNodeTutorial.Nodes. XmlSerializer names the element after this public field, so
        ''' renaming the field changes the saved format.
        ''' </summary>
        Public Nodes() As TreeNodeTutorial
        ''' <summary>
        ''' Takes every top-level node of the tree with its whole subtree.
        ''' </summary>
        Public Sub New(ByVal sTreeView As myTreeView)
            ' For an empty tree, Count - 1 is -1, and ReDim to -1 gives a zero-length array rather
            ' than Nothing, so PopulateTree's Length check is the one that stops on that case.
            ReDim Nodes(sTreeView.Nodes.Count - 1)
            For Ctr As Integer = 0 To sTreeView.Nodes.Count - 1
                Nodes(Ctr) = New TreeNodeTutorial(CType(sTreeView.Nodes(Ctr), myTreeNode))
            Next
        End Sub
        ''' <summary>
        ''' Appends the rebuilt top-level nodes after any nodes already in treeView; nothing is
        ''' cleared first.
        ''' </summary>
        Public Sub PopulateTree(ByVal treeView As myTreeView)
            Try
                ' Nodes is Nothing after deserializing when the XML has no child-list element,
                ' because the structure's default constructor leaves the array unset.
                If Nodes Is Nothing Then Return
                If Nodes.Length = 0 Then Return
                ' BeginUpdate suspends redraw while nodes are added, and the Finally block's
                ' EndUpdate resumes it even when ToTreeNode or the helper throws part-way.
                treeView.BeginUpdate()
                For Ctr As Integer = 0 To Nodes.Length - 1
                    Dim mTreeNode As myTreeNode = Nodes(Ctr).ToTreeNode()
                    ' A top-level node is kept only when CheckTutorialChild returns True for the
                    ' rebuilt node. Deeper levels are not screened here, because
                    ' TreeNodeTutorial.ToTreeNode adds all of its children.
                    If Helpers.ToolsGeneralHelper.CheckTutorialChild(mTreeNode) Then
                        treeView.Nodes.Add(mTreeNode)
                    End If
                Next
            Catch ex As Exception
                ' The exception is reported and not rethrown, so nodes added before the failure
                ' stay in the tree and the caller returns normally.
                Dim objErrControl As New ErrControl(ex)
                objErrControl.FormErCon()
            Finally
                treeView.EndUpdate()
            End Try
        End Sub
    End Structure


    Partial Public Structure TreeViewDataHelp
        Public Nodes() As TreeNodeDataHelp
        ''' <summary>
        ''' Takes every top-level node of the tree with its whole subtree.
        ''' </summary>
        Public Sub New(ByVal sTreeView As myTreeView)
            ReDim Nodes(sTreeView.Nodes.Count - 1)
            For Ctr As Integer = 0 To sTreeView.Nodes.Count - 1
                Nodes(Ctr) = New TreeNodeDataHelp(CType(sTreeView.Nodes(Ctr), myTreeNode))
            Next
        End Sub
        Public Sub PopulateTree(ByVal treeView As myTreeView)
            Try
                If Nodes Is Nothing Then Return
                If Nodes.Length = 0 Then Return
                treeView.BeginUpdate()
                For Ctr As Integer = 0 To Nodes.Length - 1
                    Dim mTreeNode As myTreeNode = Nodes(Ctr).ToTreeNode()
                    ' CheckHelpChild is applied again to every child inside
                    ' TreeNodeDataHelp.ToTreeNode, so for help trees the filter covers every
                    ' level, and a rejected node is dropped with its whole subtree.
                    If Helpers.ToolsGeneralHelper.CheckHelpChild(mTreeNode) Then
                        treeView.Nodes.Add(mTreeNode)
                    End If
                Next
            Catch ex As Exception
                Dim objErrControl As New ErrControl(ex)
                objErrControl.FormErCon()
            Finally
                treeView.EndUpdate()
            End Try
        End Sub
    End Structure

    ''' <summary>
    ''' A serializable copy of one help-tree node made only of public fields, which XmlSerializer
    ''' writes under their own names. When reading, the serializer uses the structure's implicit
    ''' parameterless constructor, so the Sub New below serves the save direction.
    ''' </summary>
    Public Structure TreeNodeDataHelp
        Public Text As String
        Public ImageKey As String
        Public SelectedImageKey As String
        Public ObjCategory As String
        Public FormType As String
        Public DoType As String
        Public Header As String
        Public DisplayText As String
        Public IsCloneKids As Boolean
        ''' <summary>
        ''' The XML element is named IsHelp while the tree property it feeds is IsExternal, so
        ''' renaming either side changes the saved format.
        ''' </summary>
        Public IsHelp As Boolean
        Public IsAducPlus As Boolean
        Public IsGetAcls As Boolean
        Public IsAdBulk As Boolean
        Public IsFindCurrentUser As Boolean
        Public IsScanner As Boolean
        Public IsHelpDesk As Boolean
        Public IsPrint As Boolean
        Public Nodes() As TreeNodeDataHelp
        ''' <summary>
        ''' The reverse of ToTreeNode: copies the node and its children for saving; the node's
        ''' IsExternal flag is kept as IsHelp.
        ''' </summary>
        Public Sub New(ByVal sNode As myTreeNode)
            Text = sNode.Text
            ImageKey = sNode.ImageKey
            SelectedImageKey = sNode.SelectedImageKey
            ObjCategory = sNode.ObjCategory
            FormType = sNode.FormType
            DoType = sNode.DoType
            Header = sNode.Header
            DisplayText = sNode.DisplayText
            IsCloneKids = sNode.IsCloneKids
            IsHelp = sNode.IsExternal
            IsAducPlus = sNode.IsAducPlus
            IsGetAcls = sNode.IsGetAcls
            IsAdBulk = sNode.IsAdBulk
            IsFindCurrentUser = sNode.IsFindCurrentUser
            IsScanner = sNode.IsScanner
            IsHelpDesk = sNode.IsHelpdesk
            IsPrint = sNode.IsPrint
            ' A leaf gets a zero-length array here rather than Nothing.
            ReDim Nodes(sNode.Nodes.Count - 1)
            For Ctr As Integer = 0 To sNode.Nodes.Count - 1
                ' Recursion goes as deep as the subtree. Every child must be a myTreeNode, or the
                ' cast throws InvalidCastException and the whole save fails.
                Nodes(Ctr) = New TreeNodeDataHelp(CType(sNode.Nodes(Ctr), myTreeNode))
            Next
        End Sub

        Public Function ToTreeNode() As myTreeNode
            Dim mTreeNode As New myTreeNode

            mTreeNode.Text = Text
            mTreeNode.ImageKey = ImageKey
            mTreeNode.SelectedImageKey = SelectedImageKey
            mTreeNode.ObjCategory = ObjCategory
            mTreeNode.FormType = FormType
            mTreeNode.DoType = DoType
            mTreeNode.Header = Header
            mTreeNode.DisplayText = DisplayText
            mTreeNode.IsCloneKids = IsCloneKids
            mTreeNode.IsExternal = IsHelp
            mTreeNode.IsAducPlus = IsAducPlus
            mTreeNode.IsGetAcls = IsGetAcls
            mTreeNode.IsAdBulk = IsAdBulk
            mTreeNode.IsFindCurrentUser = IsFindCurrentUser
            mTreeNode.IsScanner = IsScanner
            mTreeNode.IsHelpdesk = IsHelpDesk
            mTreeNode.IsPrint = IsPrint
            ' Nodes can be Nothing when the XML had no child list for this node, so both Nothing
            ' and empty are checked before the loop.
            If Not Nodes Is Nothing AndAlso Nodes.Length > 0 Then
                For Ctr As Integer = 0 To Nodes.Length - 1
                    Dim mTreeNodeKid As myTreeNode = Nodes(Ctr).ToTreeNode()


                    ' A child this test rejects is dropped together with all of its descendants,
                    ' which the recursive call above has already built.
                    If Helpers.ToolsGeneralHelper.CheckHelpChild(mTreeNodeKid) Then
                        mTreeNode.Nodes.Add(mTreeNodeKid)
                    End If

                Next
            End If

            Return mTreeNode
        End Function
    End Structure
    ''' <summary>
    ''' A serializable copy of one tutorial-tree node. Unlike the help node, it also keeps
    ''' ForeColor, URL and IsAudioExists.
    ''' </summary>
    Public Structure TreeNodeTutorial
        Public Text As String
        Public ImageKey As String
        Public SelectedImageKey As String
        Public ObjCategory As String
        Public FormType As String
        Public DoType As String
        Public ForeColor As System.Drawing.Color
        Public URL As String
        Public IsExternal As Boolean
        Public IsCloneKids As Boolean
        Public IsAudioExists As Boolean
        Public Header As String
        Public DisplayText As String
        Public IsAducPlus As Boolean
        Public IsGetAcls As Boolean
        Public IsAdBulk As Boolean
        Public IsFindCurrentUser As Boolean
        Public IsScanner As Boolean
        Public IsHelpdesk As Boolean
        ''' <summary>
        ''' Spelled Isprint; since the element name comes from the field name, changing the spelling
        ''' changes the saved format.
        ''' </summary>
        Public Isprint As Boolean
        Public Nodes() As TreeNodeTutorial
        ''' <summary>
        ''' The reverse of ToTreeNode: copies the node and its children for saving.
        ''' </summary>
        Public Sub New(ByVal sNode As myTreeNode)
            Text = sNode.Text
            ImageKey = sNode.ImageKey
            SelectedImageKey = sNode.SelectedImageKey
            ObjCategory = sNode.ObjCategory
            FormType = sNode.FormType
            DoType = sNode.DoType
            ForeColor = sNode.ForeColor
            URL = sNode.URL
            IsExternal = sNode.IsExternal
            IsCloneKids = sNode.IsCloneKids
            IsAudioExists = sNode.IsAudioExists
            Header = sNode.Header
            DisplayText = sNode.DisplayText
            IsAducPlus = sNode.IsAducPlus
            IsGetAcls = sNode.IsGetAcls
            IsAdBulk = sNode.IsAdBulk
            IsFindCurrentUser = sNode.IsFindCurrentUser
            IsScanner = sNode.IsScanner
            IsHelpdesk = sNode.IsHelpdesk
            Isprint = sNode.IsPrint
            ReDim Nodes(sNode.Nodes.Count - 1)
            For Ctr As Integer = 0 To sNode.Nodes.Count - 1
                Nodes(Ctr) = New TreeNodeTutorial(CType(sNode.Nodes(Ctr), myTreeNode))
            Next
        End Sub

        ''' <summary>
        ''' Children are added without any filter here, so only the top level is screened, by
        ''' PopulateTree.
        ''' </summary>
        Public Function ToTreeNode() As myTreeNode
            Dim mTreeNode As New myTreeNode

            mTreeNode.Text = Text
            mTreeNode.ImageKey = ImageKey
            mTreeNode.SelectedImageKey = SelectedImageKey
            mTreeNode.ForeColor = ForeColor
            mTreeNode.ObjCategory = ObjCategory
            mTreeNode.FormType = FormType
            mTreeNode.DoType = DoType
            mTreeNode.Header = Header
            mTreeNode.DisplayText = DisplayText
            mTreeNode.URL = URL
            mTreeNode.IsAudioExists = IsAudioExists
            ' IsCloneKids and IsExternal are set to True on every loaded node whatever the saved
            ' fields hold, and IsLoadedFromXml marks it as read from a file. The stored IsExternal
            ' and IsCloneKids values are written on save but not read back here.
            mTreeNode.IsCloneKids = True
            mTreeNode.IsExternal = True
            mTreeNode.IsLoadedFromXml = True
            mTreeNode.IsAducPlus = IsAducPlus
            mTreeNode.IsGetAcls = IsGetAcls
            mTreeNode.IsAdBulk = IsAdBulk
            mTreeNode.IsFindCurrentUser = IsFindCurrentUser
            mTreeNode.IsScanner = IsScanner
            mTreeNode.IsHelpdesk = IsHelpdesk
            mTreeNode.IsPrint = Isprint
            If Not Nodes Is Nothing AndAlso Nodes.Length > 0 Then
                For Ctr As Integer = 0 To Nodes.Length - 1
                    mTreeNode.Nodes.Add(Nodes(Ctr).ToTreeNode())
                Next
            End If

            Return mTreeNode
        End Function
    End Structure
    ''' <summary>
    ''' This wrapper has no constructor from a tree, and nothing in this class saves it; it is
    ''' filled only by LoadTreeViewCheckUpdateData.
    ''' </summary>
    Public Structure TreeViewCheckUpdateData
        Public Nodes() As TreeNodeCheckUpdate
        Public Sub PopulateTree(ByVal treeView As myTreeView)
            Try
                If Nodes Is Nothing Then Return
                If Nodes.Length = 0 Then Return
                treeView.BeginUpdate()
                For Ctr As Integer = 0 To Nodes.Length - 1
                    ' Every top-level node is added, with no child check and no text change.
                    treeView.Nodes.Add(Nodes(Ctr).ToTreeNode())
                Next
            Catch ex As Exception
                Dim objErrControl As New ErrControl(ex)
                objErrControl.FormErCon()
            Finally
                treeView.EndUpdate()
            End Try
        End Sub
    End Structure
    ''' <summary>
    ''' A node with only Text, AppVersion and FileName. ToTreeNode copies those three and recurses
    ''' into Nodes, adding every child.
    ''' </summary>
    Public Structure TreeNodeCheckUpdate
        Public Text As String
        Public AppVersion As String
        Public FileName As String
        Public Nodes() As TreeNodeCheckUpdate

        Public Function ToTreeNode() As myTreeNode
            Dim mTreeNode As New myTreeNode
            mTreeNode.Text = Text
            mTreeNode.AppVersion = AppVersion
            mTreeNode.FileName = FileName


            If Not Nodes Is Nothing AndAlso Nodes.Length > 0 Then
                For Ctr As Integer = 0 To Nodes.Length - 1
                    mTreeNode.Nodes.Add(Nodes(Ctr).ToTreeNode())
                Next
            End If

            Return mTreeNode
        End Function
    End Structure
    Partial Public Structure TreeViewAclData
        Public Nodes() As TreeNodeAcl
        ''' <summary>
        ''' Takes every top-level node of the tree with its whole subtree.
        ''' </summary>
        Public Sub New(ByVal sTreeView As myTreeView)
            ReDim Nodes(sTreeView.Nodes.Count - 1)
            For Ctr As Integer = 0 To sTreeView.Nodes.Count - 1
                Nodes(Ctr) = New TreeNodeAcl(CType(sTreeView.Nodes(Ctr), myTreeNode))
            Next
        End Sub
        Public Sub PopulateTree(ByVal treeView As myTreeView)
            Try
                If Nodes Is Nothing Then Return
                If Nodes.Length = 0 Then Return
                treeView.BeginUpdate()
                For Ctr As Integer = 0 To Nodes.Length - 1
                    Dim mTreeNode As myTreeNode = Nodes(Ctr).ToTreeNode()
                    ' Only the first top-level node, at index 0, has its Text passed through
                    ' strFrInterfaceLoadedFromXML, which takes the saved text as its argument. For
                    ' example, with three saved roots, root 0 gets the new label and roots 1 and 2
                    ' keep their saved text.
                    If Ctr = 0 Then
                        mTreeNode.Text = InterfaceStrings2.strFrInterfaceLoadedFromXML(mTreeNode.Text)
                    End If
                    treeView.Nodes.Add(mTreeNode)
                Next
            Catch ex As Exception
                Dim objErrControl As New ErrControl(ex)
                objErrControl.FormErCon()
            Finally
                treeView.EndUpdate()
            End Try
        End Sub
    End Structure
    ''' <summary>
    ''' A serializable copy of one ACL-tree node, including its check, expand and owner flags, its
    ''' AdsPath and its SID.
    ''' </summary>
    Public Structure TreeNodeAcl
        Public Text As String
        Public ImageKey As String
        Public SelectedImageKey As String
        Public ObjCategory As String
        Public ForeColor As System.Drawing.Color
        ''' <summary>
        ''' Saved from the node's Checked property. ToTreeNode does not write it back; IsChecked is
        ''' the flag that is restored.
        ''' </summary>
        Public [Checked] As Boolean
        ''' <summary>
        ''' Saved from IsExpanded; ToTreeNode calls Expand on the new node when this is True.
        ''' </summary>
        Public Expanded As Boolean
        Public AdsPath As String
        Public IsUserAndGroup As Boolean
        Public IsDoNotOpen As Boolean
        Public IsOwner As Boolean
        Public IsRightsOwner As Boolean
        Public IsIncluded As Boolean
        Public IsExcluded As Boolean
        Public IsGetAcl As Boolean
        Public IsLocal As Boolean
        Public SID As String
        Public IsChecked As Boolean
        Public Nodes() As TreeNodeAcl
        ''' <summary>
        ''' The reverse of ToTreeNode: copies the node and its children for saving.
        ''' </summary>
        Public Sub New(ByVal sNode As myTreeNode)
            Text = sNode.Text
            ImageKey = sNode.ImageKey
            SelectedImageKey = sNode.SelectedImageKey
            ObjCategory = sNode.ObjCategory
            ForeColor = sNode.ForeColor
            [Checked] = sNode.Checked
            Expanded = sNode.IsExpanded
            AdsPath = sNode.AdsPath
            IsUserAndGroup = sNode.IsUserAndGroup
            IsDoNotOpen = sNode.IsDoNotOpen
            IsOwner = sNode.IsOwner
            IsRightsOwner = sNode.IsRightsOwner
            IsIncluded = sNode.IsIncluded
            IsExcluded = sNode.IsExcluded
            IsGetAcl = sNode.IsGetAcl
            IsLocal = sNode.IsLocal
            SID = sNode.SID
            IsChecked = sNode.IsChecked
            ReDim Nodes(sNode.Nodes.Count - 1)
            For Ctr As Integer = 0 To sNode.Nodes.Count - 1
                Nodes(Ctr) = New TreeNodeAcl(CType(sNode.Nodes(Ctr), myTreeNode))
            Next
        End Sub

        Public Function ToTreeNode() As myTreeNode
            Dim mTreeNode As New myTreeNode

            mTreeNode.Text = Text
            mTreeNode.ImageKey = ImageKey
            mTreeNode.SelectedImageKey = SelectedImageKey
            mTreeNode.ForeColor = ForeColor
            mTreeNode.ObjCategory = ObjCategory
            mTreeNode.AdsPath = AdsPath
            mTreeNode.IsUserAndGroup = IsUserAndGroup
            mTreeNode.IsOwner = IsOwner
            mTreeNode.IsRightsOwner = IsRightsOwner
            mTreeNode.IsIncluded = IsIncluded
            mTreeNode.IsExcluded = IsExcluded
            mTreeNode.IsLocal = IsLocal
            mTreeNode.IsGetAcl = IsGetAcl
            mTreeNode.SID = SID
            mTreeNode.IsChecked = IsChecked
            mTreeNode.IsDoNotOpen = IsDoNotOpen
            mTreeNode.IsLoadedFromXml = True

            ' Because this follows the ForeColor copy above, owner nodes are shown blue whatever
            ' colour was saved.
            If mTreeNode.IsOwner Then
                mTreeNode.ForeColor = System.Drawing.Color.Blue
            End If

            ' Expand is called before the node is added to a parent or to the tree.
            If Expanded Then
                mTreeNode.Expand()
            End If
            If Not Nodes Is Nothing AndAlso Nodes.Length > 0 Then
                For Ctr As Integer = 0 To Nodes.Length - 1

                    ' A child whose Text equals Labels.strAoExternal is not rebuilt, so it and its
                    ' subtree are left out. The test runs in each recursive call, so it applies at
                    ' every level below the top but never to top-level nodes, which PopulateTree
                    ' adds unchecked.
                    If Not Nodes(Ctr).Text = Labels.strAoExternal Then
                        mTreeNode.Nodes.Add(Nodes(Ctr).ToTreeNode())
                    End If

                Next
            End If

            Return mTreeNode
        End Function

    End Structure

    ''' <summary>
    ''' Writes the whole ACL tree to strPath as XML; FileMode.Create replaces any existing file of
    ''' that name.
    ''' </summary>
    Public Sub SaveTreeViewAclData(ByVal sTreeView As myTreeView, ByVal strPath As String)
        Try
            Dim ser As XmlSerializer = New XmlSerializer(GetType(TreeViewAclData))
            Dim myStream As FileStream = New FileStream(strPath, System.IO.FileMode.Create)
            Try
                ' With a Nothing encoding, XmlTextWriter writes UTF-8 and leaves the encoding
                ' attribute out of the XML declaration.
                Dim myWriter As XmlTextWriter = New XmlTextWriter(myStream, Nothing)
                ser.Serialize(myWriter, New TreeViewAclData(sTreeView))
                myWriter.Close()
            Finally
                ' Closing in Finally releases the file handle even when Serialize throws.
                myStream.Close()
            End Try
            myStream = Nothing
            ' Reached only after a successful write; an exception above skips this notice and goes
            ' to ErrControl.
            Dim objAdd As New Messaging(strPath, StringTableOne.Text18)
            objAdd.DoAddMessage()
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the ACL tree from strPath and appends it to sTreeView. FileMode.Open throws when the
    ''' file is missing, and that lands in the Catch and is reported through ErrControl.
    ''' </summary>
    Public Sub LoadTreeViewAclData(ByVal sTreeView As myTreeView, ByVal strPath As String)
        Dim data As TreeViewAclData
        Try
            Dim ser As XmlSerializer = New XmlSerializer(GetType(TreeViewAclData))
            Dim sReader As FileStream = New FileStream(strPath, System.IO.FileMode.Open)
            Try
                Dim myReader As XmlTextReader = New XmlTextReader(sReader)
                ' With XmlResolver set to Nothing, the reader does not fetch external DTDs or
                ' entities that the file refers to.
                myReader.XmlResolver = Nothing
                data = CType(ser.Deserialize(myReader), TreeViewAclData)
                ' PopulateTree catches its own errors, so a failure while building nodes does not
                ' reach this method's Catch.
                data.PopulateTree(sTreeView)
                myReader.Close()
            Finally
                sReader.Close()
            End Try
            sReader = Nothing
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Same save path as the ACL tree, for the help tree, but with no Messaging notice afterwards.
    ''' </summary>
    Public Sub SaveTreeViewDataHelp(ByVal sTreeView As myTreeView, ByVal strPath As String)
        Try
            Dim ser As XmlSerializer = New XmlSerializer(GetType(TreeViewDataHelp))
            Dim myStream As FileStream = New FileStream(strPath, System.IO.FileMode.Create)
            Try
                Dim myWriter As XmlTextWriter = New XmlTextWriter(myStream, Nothing)
                ser.Serialize(myWriter, New TreeViewDataHelp(sTreeView))
                myWriter.Close()
            Finally
                myStream.Close()
            End Try
            myStream = Nothing
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Parses help XML held in memory and appends the result through TreeViewDataHelp.PopulateTree,
    ''' which screens nodes with CheckHelpChild at every level.
    ''' </summary>
    Public Sub LoadTreeViewDataHelp(ByVal sTreeView As myTreeView, ByVal strPath As String)
        Dim data As TreeViewDataHelp
        Try
            Dim ser As XmlSerializer = New XmlSerializer(GetType(TreeViewDataHelp))
            Dim myEncoder As System.Text.UTF8Encoding = New System.Text.UTF8Encoding()
            Dim myByteArray() As Byte
            ' strPath here is the XML text itself, not a file name. Its characters become bytes
            ' through UTF-8, so characters above 127 are kept.
            myByteArray = myEncoder.GetBytes(strPath)
            Dim myMemoryStream As MemoryStream = New MemoryStream(myByteArray)
            ' With no byte order mark, the reader treats the bytes as UTF-8, which matches the
            ' encoder above.
            Dim myReader As XmlTextReader = New XmlTextReader(myMemoryStream)
            myReader.XmlResolver = Nothing
            data = CType(ser.Deserialize(myReader), TreeViewDataHelp)
            data.PopulateTree(sTreeView)
            myReader.Close()
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Same save path as the ACL tree, including the Messaging notice after a successful write.
    ''' </summary>
    Public Sub SaveTreeViewTutorialData(ByVal sTreeView As myTreeView, ByVal strPath As String)
        Try
            Dim ser As XmlSerializer = New XmlSerializer(GetType(TreeViewTutorialData))
            Dim myStream As FileStream = New FileStream(strPath, System.IO.FileMode.Create)
            Try
                Dim myWriter As XmlTextWriter = New XmlTextWriter(myStream, Nothing)
                ser.Serialize(myWriter, New TreeViewTutorialData(sTreeView))
                myWriter.Close()
            Finally
                myStream.Close()
            End Try
            myStream = Nothing
            Dim objAdd As New Messaging(strPath, StringTableOne.Text18)
            objAdd.DoAddMessage()
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The caller supplies an open reader. External resolution is turned off before reading, and
    ''' the reader is closed only when deserializing and populating both succeed.
    ''' </summary>
    Public Sub LoadTreeViewTutorialData(ByVal sTreeView As myTreeView, ByVal sReader As XmlTextReader)
        Dim data As TreeViewTutorialData
        Try
            Dim ser As XmlSerializer = New XmlSerializer(GetType(TreeViewTutorialData))
            sReader.XmlResolver = Nothing
            data = CType(ser.Deserialize(sReader), TreeViewTutorialData)
            data.PopulateTree(sTreeView)
            sReader.Close()
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for update-check data; every saved node appears in the tree unfiltered.
    ''' </summary>
    Public Sub LoadTreeViewCheckUpdateData(ByVal sTreeView As myTreeView, ByVal sReader As XmlTextReader)
        Dim data As TreeViewCheckUpdateData
        Try
            Dim ser As XmlSerializer = New XmlSerializer(GetType(TreeViewCheckUpdateData))
            sReader.XmlResolver = Nothing
            data = CType(ser.Deserialize(sReader), TreeViewCheckUpdateData)
            data.PopulateTree(sTreeView)
            sReader.Close()
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub

End Class

Public Class Urls
    ''' <summary>
    ''' Opens a fixed web page chosen by matching strText against localized captions. The Case
    ''' values are evaluated at run time in order and the first equal one wins, and text matching
    ''' none of them does nothing. Because the captions are localized, the caller must pass the
    ''' exact text for the current UI language.
    ''' </summary>
    Public Shared Sub Redirect(ByVal strText As String)
        ' Declared here so that the Catch clause below reuses this variable instead of declaring
        ' its own.
        Dim ex As Exception
        Try


            Select Case strText
                Case StringResources.LocalizedText26
                    ' Process.Start given a URL string hands it to the shell, which opens it with
                    ' the default handler for that kind of address.
                    Process.Start(WebLinks.HelpContents)
                    Exit Sub
                Case StringResources.LocalizedText27
                    Process.Start(WebLinks.HelpByFeature)

                    Exit Sub
                Case StringResources.LocalizedText28
                    Process.Start(WebLinks.Purchase)
                    Exit Sub
                Case StringResources.LocalizedText29
                    Process.Start(WebLinks.Activate)
                    Exit Sub
                Case InterfaceStrings2.strFrInterfaceAducAdmin
                    Process.Start(WebLinks.AdminPage)
                    Exit Sub
                Case InterfaceStrings2.strFrInterfaceFAQs
                    Process.Start(WebLinks.Faqs)
                    Exit Sub

                ' Two captions, the interface string and the menu string, both lead to the History
                ' page.
                Case InterfaceStrings2.strFrInterfaceHistory
                    Process.Start(WebLinks.History)
                    Exit Sub
                Case MenuText.strFrMenuHistorySpace
                    Process.Start(WebLinks.History)
                    Exit Sub
                Case InterfaceStrings2.strFrInterfaceSupport
                    Process.Start(WebLinks.Support)
                    Exit Sub
                Case InterfaceStrings2.strFrInterfaceBuy
                    Process.Start(WebLinks.Buy)
                    Exit Sub

                Case Else

            End Select
        Catch ex
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' strText is not used; only strFileName decides the target. It is appended straight after
    ''' WebLinks.FileBase with no separator, so for a name such as guide.pdf any needed slash must
    ''' already end FileBase.
    ''' </summary>
    Public Shared Sub Redirect(ByVal strText As String, ByVal strFileName As String)

        Try
            Process.Start(WebLinks.FileBase + strFileName)
        Catch ex As Exception
            Dim objErrControl As New ErrControl(ex)
            objErrControl.FormErCon()
        End Try
    End Sub

End Class

''' <summary>
''' Declare without Auto marshals strings as ANSI, which matches the A-suffixed registry entry
''' points named in the aliases.
''' </summary>
Public Class UserDat

    Public Declare Function GetCurrentProcess Lib "kernel32" () As IntPtr
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Int32
    ''' <summary>
    ''' One of two AdjustTokenPrivileges declarations, which differ only in PreviousState: IntPtr
    ''' here and ByRef Int32 in the public one. Calls that pass IntPtr.Zero bind to this one.
    ''' </summary>
    Private Declare Function AdjustTokenPrivileges Lib "advapi32.dll" (ByVal TokenHandle As IntPtr, ByVal DisableAllPrivileges As Boolean, ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Int32, ByVal PreviousState As IntPtr, ByVal ReturnLength As IntPtr) As Int32
    Public Declare Function OpenProcessToken Lib "advapi32.dll" (ByVal ProcessHandle As IntPtr, ByVal DesiredAccess As Int32, ByRef TokenHandle As IntPtr) As Int32

    Public Declare Function LookupPrivilegeValue Lib "advapi32.dll" (ByVal lpSystemName As String, ByVal lpName As String, ByRef lpLuid As LUID) As Int32
    Public Declare Function AdjustTokenPrivileges Lib "advapi32.dll" (ByVal TokenHandle As IntPtr, ByVal DisableAllPrivileges As Boolean, ByRef NewState As TOKEN_PRIVILEGES, ByVal BufferLength As Int32, ByRef PreviousState As Int32, ByVal ReturnLength As IntPtr) As Int32
    Declare Function RegUnLoadKey Lib "advapi32.dll" Alias "RegUnLoadKeyA" (ByVal hKey As Int32, ByVal lpSubKey As String) As Int32
    Public Declare Function RegFlushKey Lib "advapi32.dll" (ByVal hKey As Int32) As Int32
    Private Declare Function RegDeleteKey Lib "advapi32.dll" Alias "RegDeleteKeyA" (ByVal hKey As Int32, ByVal lpSubKey As String) As Int32
    Public Declare Function RegLoadKey Lib "advapi32.dll" Alias "RegLoadKeyA" (ByVal hKey As Int32, ByVal lpSubKey As String, ByVal lpFile As String) As Int32

    Private hProcessHandle As IntPtr
    Private hTokenHandle As IntPtr
    Public Retval As Integer

    Public Structure LUID
        Dim LowPart As Integer
        Dim HighPart As Integer
    End Structure 'LUID

    Public BackupLuid As LUID


    Public Structure LUID_AND_ATTRIBUTES
        Dim pLuid As LUID ' Locally Unique Identifier
        Dim Attributes As Integer
    End Structure

    Public luid_Restore As LUID
    Public luid_Backup As LUID

    ''' <summary>
    ''' Holds one LUID_AND_ATTRIBUTES inline rather than an array, so it can describe exactly one
    ''' privilege and PrivilegeCount must be 1.
    ''' </summary>
    Public Structure TOKEN_PRIVILEGES
        Dim PrivilegeCount As Integer
        Dim Privileges As LUID_AND_ATTRIBUTES
    End Structure

    Public TokenPrivileges As New TOKEN_PRIVILEGES


    ''' <summary>
    ''' Mounts strDatFileName under HKEY_USERS as subkey strKeyName. Returns True only when
    ''' RegLoadKey reports success. A token failure, a load failure or an exception each return
    ''' False, the Boolean default, and the first two also write a message.
    ''' </summary>
    Public Shared Function LoadDatFile(ByVal strDatFileName As String, ByVal strKeyName As String) As Boolean
        Try
            Dim lpTokenHandle As New IntPtr
            Dim loadyes As Boolean

            ' OpenProcessToken returns an Int32; assigning it to a Boolean turns any nonzero
            ' (success) into True and zero into False.
            loadyes = OpenProcessToken(GetCurrentProcess, 40, lpTokenHandle)


            If Not loadyes Then
                Dim objError As New WriteOutput
                objError.WriteToOutputBox(InterfaceStrings.strFrInterfaceTheregistryhiveofcouldnotbeloaded(strKeyName))
                Exit Function
            End If

            ' One structure is reused for both privileges: the count and the enabled attribute are
            ' set once, and each LookupPrivilegeValue replaces only the LUID before its
            ' AdjustTokenPrivileges call.
            Dim tp As TOKEN_PRIVILEGES
            tp.PrivilegeCount = 1
            tp.Privileges.Attributes = SE_PRIVILEGE_ENABLED
            ' RegLoadKey needs both the backup and the restore privilege enabled on the caller's
            ' token, so both are enabled before the load.
            LookupPrivilegeValue(Nothing, "SeBackupPrivilege", tp.Privileges.pLuid)
            AdjustTokenPrivileges(lpTokenHandle, False, tp, 0, IntPtr.Zero, IntPtr.Zero)
            LookupPrivilegeValue(Nothing, "SeRestorePrivilege", tp.Privileges.pLuid)
            AdjustTokenPrivileges(lpTokenHandle, False, tp, 0, IntPtr.Zero, IntPtr.Zero)
            ' Closing the handle does not undo the adjustment; the privileges stay enabled on the
            ' process token for the rest of the process.
            CloseHandle(lpTokenHandle)


            Dim thing As Integer
            ' HKEY_USERS (&H80000003) is an Integer equal to -2147483645. Passed as the Int32 hKey,
            ' it keeps the same 32-bit pattern, and UnLoadDatFile passes the same value.
            thing = RegLoadKey(HKEY_USERS, strKeyName, strDatFileName)

            ' RegLoadKey returns zero on success and a Win32 error code otherwise. In the If, any
            ' nonzero Integer counts as True, so this branch is the failure path.
            If thing Then
                Dim objError As New WriteOutput
                objError.WriteToOutputBox(InterfaceStrings.strFrInterfaceTheregistryhiveofcouldnotbeloaded(strKeyName))
                Exit Function
            Else
                Return True
            End If

        Catch ex As Exception
            Dim objErrorControl As New ErrControl(ex)
            objErrorControl.FormErCon()

        End Try

    End Function

    ''' <summary>
    ''' Removes the hive that LoadDatFile mounted, so strKeyName must match the name given there.
    ''' RegUnLoadKey also needs the backup and restore privileges. This method does not enable them,
    ''' so it depends on LoadDatFile having done so earlier in the same process.
    ''' </summary>
    Public Shared Sub UnLoadDatFile(ByVal strKeyName As String)

        Try
            Dim thing As Integer
            thing = RegUnLoadKey(HKEY_USERS, strKeyName)

        Catch ex As Exception
            Dim objErrorControl As New ErrControl(ex)
            objErrorControl.FormErCon()
        End Try
    End Sub
End Class

End Namespace

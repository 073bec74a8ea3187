' Wraps a tree node with the directory, WMI, share and file-system data that the rest of the
' program reads back from tree items. Each constructor takes one kind of source object, sets the
' category, paths and display text, and builds the image keys from an optional disabled prefix,
' the category and a fixed suffix. Directory-derived constructors load the raw name into strText
' and call SetMembers, which cleans it and assigns Text, CachedValue and the image keys. The clone
' methods copy the field set into another node or a list item, and ToFsArray and ToAdArray flatten
' a subtree depth-first. Most methods catch exceptions and hand them to ErrControl.FormErCon, so a
' failure returns a partly filled object instead of throwing.
Imports System.Management
Imports System.DirectoryServices
Imports System.Security.Principal
Imports AducPlus.BaseMetods
Imports Localization

Namespace AducPlus

''' <summary>
''' TreeNode with additional properties. CloneProps() and CloneBare() return copies of the current node.
''' Menu escaping symbols in strText.
''' </summary>
''' <remarks></remarks>
Public Class myTreeNode
        Inherits TreeNode

#Region " New "
    ''' <summary>
    ''' Sets the same default category that the ObjCategory accessors fall back to for Nothing. This
    ''' blank node is the target that the clone methods fill and the placeholder child that the WMI
    ''' and share constructors add.
    ''' </summary>
    Sub New()
        Me.Text = String.Empty : ObjCategory = StringTableTwo.Message58 : ImageKey = SecondaryStrings.Text007 : SelectedImageKey = SecondaryStrings.Text007
    End Sub
    ''' <summary>
    ''' Sets only Text and leaves the image keys unset. The category reads as the ObjCategory
    ''' getter's default until it is assigned. MakeDefFsNode uses this form for its placeholder.
    ''' </summary>
    Sub New(ByVal strText As String)
        Text = strText
    End Sub

    ''' <summary>
    ''' Fills strText rather than Text so that SetMembers can clean the name before it becomes the
    ''' visible text. The list item's path is stored as both the current and the cached path.
    ''' </summary>
    Sub New(ByVal sLitem As myListViewItem)
        PropData = New AddProp(LocalizedStrings.strFrAdName)
        AdsPath = sLitem.AdsPath : CachedAdsPath = sLitem.AdsPath : AddDomain = sLitem.AddDomain
        strText = sLitem.Text : ObjCategory = sLitem.ObjCategory
        SetMembers()
    End Sub
    ''' <summary>
    ''' Text is taken from the identifier as-is, without the SetMembers cleanup, and no category or
    ''' image key is set here.
    ''' </summary>
    Sub New(ByVal sPropData As AddProp)

        PropData = sPropData : Text = sPropData.Identifier
    End Sub

    ''' <summary>
    ''' Unlike the other directory constructor, this one stores the supplied checker, so the Checker
    ''' getter will not create its own. Folder nodes use different image keys for the selected and
    ''' unselected states.
    ''' </summary>
    Sub New(ByVal sDirInfo As IO.DirectoryInfo, sChecker As ConnChecker)
        DirInfo = sDirInfo
        Checker = sChecker
        Text = sDirInfo.Name : ObjCategory = StringTableTwo.Message56 : ImageKey = SecondaryStrings.Text012 : SelectedImageKey = SecondaryStrings.Text013 : FolderData = New AddFolder
    End Sub
    ''' <summary>
    ''' New for SearchResult object
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal sResult As SearchResult, ByVal strObjCategory As String)
        Try
            ' A Nothing result leaves every field at its default, including PropData, instead of
            ' throwing.
            If sResult Is Nothing Then Exit Sub
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            ' The domain is worked out from the LDAP path string rather than read from the entry.
            AdsPath = sResult.Path : CachedAdsPath = AdsPath : ObjCategory = strObjCategory : AddDomain = New ADDomain().GetDomainFromPath(AdsPath)
            ' The display name is the first value of the property named by PropData. If the result
            ' has no value for it, the index throws, and the Catch reports it, leaving a node with
            ' its path and category but no text.
            strText = sResult.Properties(PropData.PropName)(0).ToString
            SetMembers()
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    Sub New(ByVal strName As String, ByVal strAdsPath As String, ByVal strObjCat As String, ByVal sAddDomain As AddDomain)
        Try
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            AdsPath = strAdsPath : CachedAdsPath = strAdsPath : AddDomain = sAddDomain
            strText = strName : ObjCategory = strObjCat
            SetMembers()
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Changes Display property of Common Name when strCategory is U or C
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal sConn As DirectoryServices.DirectoryEntry, ByVal strObjCategory As String)
        ' A Nothing entry leaves the node empty, the same as in the SearchResult constructor.
        Try
            If sConn Is Nothing Then Exit Sub
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            AdsPath = sConn.Path : ObjCategory = strObjCategory : CachedAdsPath = AdsPath : AddDomain = New ADDomain().GetDomainFromPath(AdsPath)
            ' DirectoryEntry.Name is the relative name with its attribute prefix, which SetMembers
            ' later strips.
            strText = sConn.Name
            ' Only these two categories read the account control value; the second is the category
            ' that IsComputer tests. BoolDis puts the disabled prefix into strDis, and SetMembers
            ' prepends it to the image keys.
            If ObjCategory = StringTableTwo.Message02 Or ObjCategory = StringTableTwo.Message04 Then
                strDis = BoolDis(sConn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName)(0))
            End If
            SetMembers()
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Changes Display property of Common Name when strCategory is U or C
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(sConn As DirectoryEntry, strObjCategory As String, sIsGetAcl As Boolean, sIsGetSid As Boolean, sIsGetSec As Boolean)
        ' Extends the previous constructor with optional ACL, SID and security reads. Each flag
        ' adds one extra directory read before SetMembers runs.
        Try
            If sConn Is Nothing Then Exit Sub
            PropData = New AddProp(LocalizedStrings.strFrAdName)
            AdsPath = sConn.Path : ObjCategory = strObjCategory : CachedAdsPath = AdsPath : AddDomain = New ADDomain().GetDomainFromPath(AdsPath)
            strText = sConn.Name
            If ObjCategory = StringTableTwo.Message02 Or ObjCategory = StringTableTwo.Message04 Then
                strDis = BoolDis(sConn.Properties(New AddProp(LocalizedStrings.strFrUserAccountControl).PropName)(0))
            End If
            ' The flag is only ever set here, never cleared, so a False argument keeps the field's
            ' default.
            If sIsGetAcl Then IsGetAcl = True
            ' The SID is read through a second ADEntry opened on the same path, not through sConn.
            If sIsGetSid Then SID = New ADEntry(sConn.Path).RetAttrToString(LocalizedStrings.strFrObjectSID)
            ' ObjectSecurity loads the entry's security descriptor, which SetClone later passes on
            ' to copies as Sec.
            If sIsGetSec Then Sec = sConn.ObjectSecurity
            SetMembers()

        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' AddDefault when fragments are added to TreeNode.Nodes passed as parameters, but members of object are collected.
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal sManObj As ManagementObject, ByVal strObjCategory As String,
            ByVal sTreeNode As myTreeNode, ByVal sBoolAddDefault As Boolean,
            ByVal sAddDomain As AddDomain)
        ' Only the three category branches below set the text and the image keys. For any other
        ' category the node keeps only its category, its domain and the optional placeholder.
        Try
            If sManObj Is Nothing Then Exit Sub
            ObjCategory = strObjCategory : Me.AddDomain = sAddDomain

            ' This is the drive category that IsDrive tests, so the text comes from the device ID
            ' property.
            If ObjCategory = StringTableTwo.Message32 Then
                PropData = New AddProp(LocalizedStrings.strFrFolderName)
                FolderData = New AddFolder
                Text = sManObj.GetPropertyValue(New AddProp(LocalizedStrings.strFrDeviceID).PropName).ToString
                ImageKey = ObjCategory & SecondaryStrings.Text001 : SelectedImageKey = ObjCategory & SecondaryStrings.Text001
            ElseIf ObjCategory = StringTableTwo.Message57 Then
                PropData = New AddProp(LocalizedStrings.strFrFolderName)
                FolderData = New AddFolder
                Text = sManObj.GetPropertyValue(PropData.PropName).ToString
                ImageKey = ObjCategory & SecondaryStrings.Text001 : SelectedImageKey = ObjCategory & SecondaryStrings.Text001

            ElseIf ObjCategory = StringTableTwo.Message63 Or ObjCategory = StringTableTwo.Message64 Then
                PropData = New AddProp(LocalizedStrings.strFrSamName)
                Dim sSamName, strDomain As String
                sSamName = sManObj.GetPropertyValue(PropData.PropName).ToString
                strDomain = sManObj.GetPropertyValue(New AddProp(LocalizedStrings.strFrDomain).PropName).ToString
                Dim strDisabled As String = String.Empty
                ' Only the first of the two categories checks the disabled property. Its Object
                ' value is used directly as the If condition, so it must convert to Boolean.
                If ObjCategory = StringTableTwo.Message63 AndAlso sManObj.GetPropertyValue(New AddProp(LocalizedStrings.strFrDisabled).PropName) Then strDisabled = StringResources2.DisabledPrefix
                Text = sSamName : CachedValue = sSamName : AdsPath = strDomain & Separators.iyw & sSamName : CachedAdsPath = AdsPath
                ImageKey = strDisabled & ObjCategory & SecondaryStrings.Text001
                SelectedImageKey = strDisabled & ObjCategory & SecondaryStrings.Text001
                SID = sManObj.GetPropertyValue(New AddProp(LocalizedStrings.strFrSid).PropName).ToString : IsLocal = True
            End If

            ' Adds one placeholder child, so the node already has a child before its real members
            ' are collected.
            If sBoolAddDefault Then
                Dim Sub2 As New myTreeNode : Sub2.Text = Labels.O : Me.Nodes.Add(Sub2)
            End If
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' AddDefault when fragments are added to TreeNode.Nodes passed as parameters, but members of object are collected.
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal sShareProp As AddShareProps, ByVal strObjCategory As String,
            ByVal sTreeNode As myTreeNode, ByVal sBoolAddDefault As Boolean,
            ByVal sAddDomain As AddDomain)
        ' There is no Nothing check here. A Nothing share throws on the first line, the Catch
        ' reports it, and the node is left empty.
        Try
            Text = sShareProp.ShareName : ObjCategory = strObjCategory : Me.AddDomain = sAddDomain
            PropData = New AddProp(LocalizedStrings.strFrFolderName)
            ' The share's folder name and local path are carried into a new AddFolder for the
            ' folder-related code that reads FolderData.
            FolderData = New AddFolder : FolderData.FolderName = sShareProp.Foldername : FolderData.LocalPath = sShareProp.LocalPath
            ImageKey = ObjCategory & SecondaryStrings.Text001 : SelectedImageKey = ObjCategory & SecondaryStrings.Text001
            If sBoolAddDefault Then
                Dim Sub2 As New myTreeNode : Sub2.Text = Labels.O : Me.Nodes.Add(Sub2)
            End If
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Creates instance with DriveInfo
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal sDrive As IO.DriveInfo)
        DirInfo = sDrive.RootDirectory : Text = sDrive.Name
        ' For a drive, the third argument is the machine name, whereas the DirectoryInfo
        ' constructor passes the parent directory there.
        FileObject = New AddFilSysObj(sDrive.Name, sDrive.RootDirectory.FullName, Environment.MachineName, False)
        ObjCategory = StringTableTwo.Message32 : ImageKey = StringTableTwo.Message32 & SecondaryStrings.Text001 : SelectedImageKey = StringTableTwo.Message32 & SecondaryStrings.Text001 : IsFileExchange = True
        ' Drive, directory and AddFilSysObj nodes each start with a placeholder child from
        ' MakeDefFsNode.
        Nodes.Add(MakeDefFsNode)
    End Sub
    ''' <summary>
    ''' Creates instance with DirectoryInfo
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal sDirInfo As IO.DirectoryInfo)
        DirInfo = sDirInfo : Text = sDirInfo.Name
        ' sDirInfo.Parent is Nothing for a root directory, so this constructor expects a non-root
        ' directory. It has no Try, so exceptions reach the caller.
        FileObject = New AddFilSysObj(sDirInfo.Name, sDirInfo.FullName, sDirInfo.Parent.FullName, True, Nothing, 0, sDirInfo.LastWriteTime.ToString)
        ObjCategory = StringTableTwo.Message56 : ImageKey = SecondaryStrings.Text012 : SelectedImageKey = SecondaryStrings.Text013 : IsFileExchange = True
        Nodes.Add(MakeDefFsNode)
    End Sub

    ''' <summary>
    ''' Creates instance with AddFilSysObj
    ''' </summary>
    ''' <remarks></remarks>
    Sub New(ByVal sFilSysObj As AddFilSysObj)
        FileObject = sFilSysObj : Text = sFilSysObj.Name : IsFileExchange = True
        ' SetFileProp and SetFolderProp test opposite values of IsFolder, so exactly one of them
        ' sets the category and the image keys.
        SetFileProp(sFilSysObj)
        SetFolderProp(sFilSysObj)
        Nodes.Add(MakeDefFsNode)
    End Sub
    ''' <summary>
    ''' Sets file category if sFilSysObj.IsFolder = False
    ''' </summary>
    ''' <param name="sFilSysObj"></param>
    ''' <remarks></remarks>
    Private Sub SetFileProp(ByVal sFilSysObj As AddFilSysObj)
        If sFilSysObj.IsFolder = False Then
            FileObject = sFilSysObj
            ObjCategory = StringTableTwo.Message32 : ImageKey = StringTableTwo.Message32 & SecondaryStrings.Text001 : SelectedImageKey = StringTableTwo.Message32 & SecondaryStrings.Text001
        End If

    End Sub
    ''' <summary>
    ''' Sets folder category if sFilSysObj.IsFolder = True
    ''' </summary>
    ''' <param name="sFilSysObj"></param>
    ''' <remarks></remarks>
    Private Sub SetFolderProp(ByVal sFilSysObj As AddFilSysObj)
        If sFilSysObj.IsFolder Then
            FileObject = sFilSysObj
            ObjCategory = StringTableTwo.Message56 : ImageKey = SecondaryStrings.Text012 : SelectedImageKey = SecondaryStrings.Text013
        End If
    End Sub

    ''' <summary>
    ''' Creates default fs node.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MakeDefFsNode() As myTreeNode
        ' The placeholder's FileObject uses the same label for its name, path and location, with
        ' IsFolder False.
        Dim Sub2 As New myTreeNode(Labels.O)
        Sub2.FileObject = New AddFilSysObj(Labels.o, Labels.o, Labels.o, False)
        Return Sub2
    End Function
#End Region

#Region " Clone "
    ''' <summary>
    ''' Creates and fills properties of new myTreeNode object.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function Clone() As Object
        ' SetClone copies the fields, and children are copied only when IsCloneKids is set. Each
        ' child decides recursively through its own IsCloneKids whether its children are copied,
        ' so the result can be partly deep.
        Dim NewNode As New myTreeNode
        Try

            SetClone(NewNode)
            If IsCloneKids Then
                ' For Each casts every child to myTreeNode. A plain TreeNode child throws, and the
                ' Catch reports it, returning the copy with the children added so far.
                For Each Item As myTreeNode In Nodes
                    NewNode.Nodes.Add(DirectCast(Item.Clone, myTreeNode))
                Next
            End If

        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return NewNode
    End Function

    ''' <summary>
    ''' Copies this node, then adds the owner and rights nodes to the copy. CloneOwner and
    ''' CloneRightsNodes read the flags and references that SetClone just copied into it. The owner
    ''' is inserted at index 0 and the rights owners are appended after it, so the owner always
    ''' comes first. The expanded state is carried over.
    ''' </summary>
    Function CloneGetAcl() As myTreeNode
        Dim sNode As New myTreeNode
        Try

            SetClone(sNode)
            CloneOwner(sNode)
            CloneRightsNodes(sNode)
            If IsExpanded Then sNode.Expand()

        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return sNode
    End Function

    Sub CloneOwner(ByVal sTreeNode As myTreeNode)
        Try
            ' Checks the given node's fields, not this node's. When called from CloneGetAcl they
            ' match the source because SetClone copied them.
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.OwnerAsNode Is Nothing Then Exit Sub
            ' The owner is copied through CloneGetAcl, so its own owner and rights nodes are added
            ' recursively beneath it.
            sTreeNode.Nodes.Insert(0, sTreeNode.OwnerAsNode.CloneGetAcl)
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' The rights owners are copied with Clone rather than CloneGetAcl, so their own owner and
    ''' rights entries are not expanded. Their children are copied only if their IsCloneKids is set.
    ''' </summary>
    Sub CloneRightsNodes(ByVal sTreeNode As myTreeNode)
        Try
            If sTreeNode.IsChecked = False Then Exit Sub
            If sTreeNode.ArrRightsOwners Is Nothing Then Exit Sub
            Dim Item As myTreeNode
            For Each Item In sTreeNode.ArrRightsOwners
                sTreeNode.Nodes.Add(DirectCast(Item.Clone, myTreeNode))
            Next
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub


    ''' <summary>
    ''' Fills a node supplied by the caller and returns that same node. Its existing children are
    ''' left as they are.
    ''' </summary>
    Function CloneProps(ByVal sTreeNode As myTreeNode) As myTreeNode
        Try
            SetClone(sTreeNode)
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return sTreeNode
    End Function

    ''' <summary>
    ''' Copies only the appearance and the TreeNode Checked box, which is separate from the
    ''' IsChecked field. No paths, category or data objects are carried.
    ''' </summary>
    Function CloneBare() As myTreeNode
        Dim sNode As New myTreeNode
        Try
            sNode.Text = Text : sNode.ImageKey = ImageKey : sNode.SelectedImageKey = SelectedImageKey
            sNode.ForeColor = ForeColor : sNode.Checked = Checked

        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return sNode
    End Function
    ''' <summary>
    ''' Creates a list item with most of SetClone's fields. The list item's cached path is set from
    ''' AdsPath, not from CachedAdsPath.
    ''' </summary>
    Function CloneToLitem() As myListViewItem
        Dim sLitem As New myListViewItem

        Try
            ' bChecker is copied directly, so a node whose Checker was never read passes Nothing.
            sLitem.Checker = bChecker : sLitem.Text = Text : sLitem.ForeColor = ForeColor : sLitem.ImageKey = ImageKey : sLitem.SelectedImageKey = SelectedImageKey
            sLitem.CachedValue = CachedValue : sLitem.AdsPath = AdsPath : sLitem.CachedAdsPath = AdsPath : sLitem.ObjCategory = ObjCategory : sLitem.IsCouldNotConnect = IsCouldNotConnect
            sLitem.IsDoNotOpen = IsDoNotOpen
            sLitem.Domain = Domain : sLitem.Computer = Computer : sLitem.IsLocal = IsLocal : sLitem.IsUnknown = IsUnknown : sLitem.IsKnownSid = IsKnownSid : sLitem.OldName = OldName
            sLitem.MotherAdsPath = MotherAdsPath : sLitem.AddDomain = AddDomain
            sLitem.IsDoMailExtra = IsDoMailExtra : sLitem.DoType = DoType : sLitem.FormType = FormType : sLitem.Header = Header : sLitem.DisplayText = DisplayText
            ' IsExchange is taken from the BoolIsExchange field, not the property, so no directory
            ' lookup is made here.
            sLitem.EventID = EventID : sLitem.IsUserAndGroup = IsUserAndGroup : sLitem.IsExchange = BoolIsExchange : sLitem.IdentityReference = IdentityReference : sLitem.FolderData = FolderData
            sLitem.IsIncluded = IsIncluded : sLitem.IsExcluded = IsExcluded : sLitem.IsGetAcl = IsGetAcl : sLitem.IsOwner = IsOwner : sLitem.IsRightsOwner = IsRightsOwner : sLitem.IsChecked = IsChecked 'Ref search
            sLitem.IsFirstNode = IsFirstNode : sLitem.SID = SID

            sLitem.IsLoadedFromXml = IsLoadedFromXml : sLitem.URL = URL : sLitem.IsAudioExists = IsAudioExists : sLitem.IsFileExchange = IsFileExchange : sLitem.DirInfo = DirInfo : sLitem.FileObject = FileObject : sLitem.TreeviewName = TreeviewName
            sLitem.Shares = Shares
            ' External nodes carry extra data that a helper copies in addition to the fields
            ' above.
            If IsExternal Then
                Helpers.ToolsGeneralHelper.CloneNodeToLitem(sLitem, Me)
            End If

        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return sLitem
    End Function
    ''' <summary>
    ''' Copies the field set into sTreeNode, overwriting its values. Header and DisplayText are read
    ''' through their getters, so the target receives the help-text-processed strings. Checker is
    ''' copied from the backing field, so an unread checker stays Nothing and the target creates its
    ''' own on first access. Reference fields such as DirInfo, Sec, Conn and OwnerAsNode end up
    ''' pointing to the same objects as the source.
    ''' </summary>
    Sub SetClone(ByVal sTreeNode As myTreeNode)
        Try
            sTreeNode.Checker = bChecker : sTreeNode.Text = Text : sTreeNode.ImageKey = ImageKey : sTreeNode.SelectedImageKey = SelectedImageKey
            sTreeNode.ForeColor = ForeColor
            sTreeNode.BoolIsExchange = BoolIsExchange
            ' The target's cached path is set to the source's current AdsPath, so the two paths
            ' start out equal on the copy.
            sTreeNode.CachedValue = CachedValue : sTreeNode.AdsPath = AdsPath : sTreeNode.CachedAdsPath = AdsPath : sTreeNode.ObjCategory = ObjCategory
            sTreeNode.URL = URL
            sTreeNode.IsUserAndGroup = IsUserAndGroup : sTreeNode.IsCloneKids = IsCloneKids : sTreeNode.IsCouldNotConnect = IsCouldNotConnect
            sTreeNode.IsDoNotOpen = IsDoNotOpen
            sTreeNode.Domain = Domain : sTreeNode.Computer = Computer : sTreeNode.IsLocal = IsLocal : sTreeNode.IsUnknown = IsUnknown : sTreeNode.IsKnownSid = IsKnownSid : sTreeNode.OldName = OldName : sTreeNode.EventID = EventID
            sTreeNode.MotherAdsPath = MotherAdsPath
            sTreeNode.IsDoMailExtra = IsDoMailExtra : sTreeNode.DoType = DoType : sTreeNode.FormType = FormType : sTreeNode.Header = Header : sTreeNode.DisplayText = DisplayText
            sTreeNode.DirInfo = DirInfo 'to restore DirInfo after copy paste
            sTreeNode.IdentityReference = IdentityReference 'Fs
            sTreeNode.FolderData = FolderData 'fs
            sTreeNode.AddDomain = AddDomain
            sTreeNode.SID = SID
            sTreeNode.IsOwner = IsOwner : sTreeNode.IsRightsOwner = IsRightsOwner
            ' Passing OwnerAsNode and ArrRightsOwners is what lets CloneGetAcl build the owner and
            ' rights children on the new node.
            sTreeNode.IsIncluded = IsIncluded : sTreeNode.IsExcluded = IsExcluded : sTreeNode.IsGetAcl = IsGetAcl : sTreeNode.IsChecked = IsChecked : sTreeNode.OwnerAsNode = OwnerAsNode : sTreeNode.ArrRightsOwners = ArrRightsOwners 'Ref search
            sTreeNode.IsFirstNode = IsFirstNode
            sTreeNode.Sec = Sec
            sTreeNode.Conn = Conn
            sTreeNode.IsLoadedFromXml = IsLoadedFromXml : sTreeNode.IsAudioExists = IsAudioExists
            sTreeNode.AppVersion = AppVersion : sTreeNode.FileName = FileName
            sTreeNode.FullEventMessage = FullEventMessage
            sTreeNode.FileObject = FileObject : sTreeNode.IsFileExchange = IsFileExchange
            sTreeNode.TreeviewName = TreeviewName
            sTreeNode.Shares = Shares
            sTreeNode.ProhibitData = ProhibitData
            If IsExternal Then
                Helpers.ToolsGeneralHelper.CloneNodeToNode(sTreeNode, Me)
            End If
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Generates file system array of myTreeNode from current node, which could be Directory, FileSystem object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ToFsArray() As ArrayList
        Dim sArr As New ArrayList
        Try
            ' FolderData must be set. If it is Nothing, the exception is reported and an empty
            ' list is returned. The list holds this node followed by its descendants in pre-order.
            FolderData.IsFirstNode = True : sArr.Add(Me) : AddToArray(Me, sArr)
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return sArr
    End Function

    ''' <summary>
    ''' Generates acl array of myTreeNode from current node, which could be DirectoryServices.DirectoryEntry object
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ToAdArray() As ArrayList
        Dim sArr As New ArrayList
        Try
            ' Opens the entry with the extra True argument to read the SID and the security
            ' descriptor. The Finally block closes the connection even when a read throws.
            Dim sADEntry As New ADEntry(AdsPath, True)
            Try
                SID = sADEntry.RetAttrToString(LocalizedStrings.strFrObjectSID) : Sec = sADEntry.RetSec
            Finally
                sADEntry.DoCloseConn()
            End Try
            ' This node is marked as the first node and as needing an ACL, then the subtree is
            ' added. If a read above failed, the Catch skips these steps and the list stays empty.
            IsFirstNode = True : IsGetAcl = True : sArr.Add(Me) : AddToArray(Me, sArr)
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return sArr
    End Function
    ''' <summary>
    ''' Adds child nodes of the given node to array (recursive)
    ''' </summary>
    ''' <remarks></remarks>
    Sub AddToArray(ByVal sTreeNode As myTreeNode, ByVal sArr As ArrayList)
        Try
            Dim Item As myTreeNode
            For Each Item In sTreeNode.Nodes
                sArr.Add(Item)
                AddToArray(Item, sArr)
            Next
        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
    End Sub
#End Region

#Region " Private "
    ''' <summary>
    ''' Returns the disabled prefix when the ADS_UF_ACCOUNTDISABLE bit (value 2) is set, and an
    ''' empty string otherwise. For example, 514 And 2 = 2 gives the prefix, while 512 And 2 = 0
    ''' gives an empty string.
    ''' </summary>
    Private Function BoolDis(ByVal intUserAccountControl As Integer) As String
        Dim strDis As String = String.Empty
        Try
            ' A non-zero result of the bit mask converts to True.
            If (intUserAccountControl And CInt(ADS_USER_FLAG_ENUM.ADS_UF_ACCOUNTDISABLE)) Then strDis = StringResources2.DisabledPrefix

        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try
        Return strDis
    End Function


    ''' <summary>
    ''' Turns the raw name in strText into the display text. Escaped sequences are replaced, then
    ''' the attribute prefixes in both cases are removed wherever they occur, not only at the start.
    ''' A Nothing strText throws on the first Replace, and the Catch reports it, leaving Text
    ''' unchanged.
    ''' </summary>
    Private Sub SetMembers()
        Try
            'remove domain name after tab
            If ObjCategory = StringTableTwo.Message30 Then
                Dim SpArr() As String = Split(strText, StringTable.vqt())
                strText = SpArr(0)
            End If

            strText = strText.Replace(StringResources2.EscapedComma, Separators.iyv) 'Menu
            strText = strText.Replace(StringResources2.EscapedEquals, Separators.iyx) 'Menu
            strText = strText.Replace(StringResources2.CnPrefix, String.Empty)

            strText = strText.Replace(StringResources2.DcPrefix, String.Empty)
            strText = strText.Replace(StringResources2.OuPrefix, String.Empty)
            strText = strText.Replace(StringResources2.CnPrefixLower, String.Empty)
            strText = strText.Replace(StringResources2.DcPrefixLower, String.Empty)
            strText = strText.Replace(StringResources2.OuPrefixLower, String.Empty)
            strText = strText.Replace(StringResources2.EscapedSlash, Separators.izc)

            Text = strText

            ' For the foreign principal category, SetDisplay rewrites Text only. CachedValue below
            ' still gets the cleaned name, not the resolved one.
            If ObjCategory = StringTableTwo.Message07 Then SetDisplay(Me)
            CachedValue = strText

            ' The image key is the disabled prefix (empty unless set by BoolDis), then the
            ' category, then the fixed suffix.
            ImageKey = strDis & ObjCategory & SecondaryStrings.Text001
            SelectedImageKey = strDis & ObjCategory & SecondaryStrings.Text001


        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try

    End Sub

    ''' <summary>
    ''' Tries to resolve a foreign principal's SID text into a readable name and returns at the
    ''' first domain whose SID appears in the text.
    ''' </summary>
    Private Sub SetDisplay(ByVal sFsp As myTreeNode)
        Try

            For Each Item As AddDomain In Helpers.AppHelper.ArrDomains

                ' This is a case-insensitive substring test, so the text only needs to contain the
                ' domain SID.
                If sFsp.Text.ToLower(Globalization.CultureInfo.CurrentCulture).Contains(Item.SID.ToLower(Globalization.CultureInfo.CurrentCulture)) = True Then

                    ' First lookup: finds the object by SID in that domain and reads its name. An
                    ' empty result triggers the second search below.
                    Dim sDom As String = New ADFind(Item.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, sFsp.Text).FindOneRetAttrToString(LocalizedStrings.strFrAdName)

                    If sDom = String.Empty Then

                        ' Second lookup, with the extra flags. If it also finds nothing, the text
                        ' becomes domain, separator, SID and the first message. Otherwise the name
                        ' is cut at the separator and the second message is appended.
                        sDom = New ADFind(Item.LdapDom, String.Empty, LocalizedStrings.strFrObjectSID, sFsp.Text, True, False).FindOneRetAttrToString(LocalizedStrings.strFrAdName)
                        If sDom = String.Empty Then
                            sFsp.Text = Item.DomainName & Separators.iyw & sFsp.Text & Arrs.ArrFSPmessages()(0).ToString : Exit Sub
                        Else
                            Dim sArr() As String
                            sArr = Split(sDom, StringTable.vqt())
                            sDom = sArr(0)
                            sFsp.Text = Item.DomainName & Separators.iyw & sDom & Arrs.ArrFSPmessages()(1).ToString
                            Exit Sub
                        End If
                    Else
                        sFsp.Text = Item.DomainName & Separators.iyw & sDom : Exit Sub
                    End If
                End If
            Next

            ' Runs only when no domain SID matched. Known principals require the whole text to
            ' equal the SID, ignoring case.
            For Each item As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
                If sFsp.Text.ToLower(Globalization.CultureInfo.CurrentCulture) = item.SID.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    sFsp.Text = item.PopName : Exit Sub
                End If
            Next
            ' No match at all appends the third message to the unchanged text.
            sFsp.Text = sFsp.Text & Arrs.ArrFSPmessages()(2).ToString

        Catch ex As Exception
            Dim ER As New ErrControl(ex) : Call ER.FormErCon()
        End Try

    End Sub

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' The getter replaces a Nothing value with an empty string and stores it, so callers never
    ''' receive Nothing. CachedAdsPath, CachedValue and OldName follow the same rule.
    ''' </summary>
    Public Property AdsPath As String
        Get
            If mAdsPath Is Nothing Then mAdsPath = String.Empty
            Return mAdsPath
        End Get
        Set(ByVal Value As String)
            mAdsPath = Value
        End Set
    End Property
    Public Property CachedAdsPath As String
        Get
            If mCachedAdsPath Is Nothing Then mCachedAdsPath = String.Empty
            Return mCachedAdsPath
        End Get
        Set(ByVal Value As String)
            mCachedAdsPath = Value
        End Set
    End Property
    Public Property CachedValue As String
        Get
            If mCachedValue Is Nothing Then mCachedValue = String.Empty
            Return mCachedValue
        End Get
        Set(ByVal Value As String)
            mCachedValue = Value
        End Set
    End Property
    Public Property OldName As String
        Get
            If mOldName Is Nothing Then mOldName = String.Empty
            Return mOldName
        End Get
        Set(ByVal Value As String)
            mOldName = Value
        End Set
    End Property
    ''' <summary>
    ''' Both the getter and the setter turn Nothing into the default category, so ObjCategory is
    ''' never Nothing.
    ''' </summary>
    Public Property ObjCategory() As String
        Get
            If strObjCategory Is Nothing Then strObjCategory = StringTableTwo.Message58
            Return strObjCategory
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Value = StringTableTwo.Message58
            strObjCategory = Value
        End Set
    End Property
    ''' <summary>
    ''' Every read opens an ADEntry on AdsPath and overwrites BoolIsExchange. A value assigned
    ''' through the setter therefore lasts only until the next read.
    ''' </summary>
    Public Property IsExchange As Boolean
        Get
            BoolIsExchange = New ADEntry(AdsPath).RetExchange
            Return BoolIsExchange
        End Get
        Set(ByVal Value As Boolean)
            BoolIsExchange = Value
        End Set
    End Property
    ''' <summary>
    ''' Each read runs SetHelpText on the stored value and stores the result back, so repeated reads
    ''' process the already processed text.
    ''' </summary>
    Public Property Header() As String
        Get
            If Onthefly Is Nothing Then Onthefly = String.Empty
            Onthefly = Helpers.ToolsGeneralHelper.SetHelpText(Onthefly, True)
            Return Onthefly
        End Get
        Set(ByVal Value As String)
            Onthefly = Value
        End Set
    End Property
    ''' <summary>
    ''' The text is processed and stored back only while the node has a parent. A detached node
    ''' returns the raw value.
    ''' </summary>
    Public Property DisplayText() As String
        Get
            If sButton Is Nothing Then sButton = String.Empty
            If Parent IsNot Nothing Then sButton = Helpers.ToolsGeneralHelper.SetHelpText(sButton, False)
            Return sButton
        End Get
        Set(ByVal Value As String)
            sButton = Value
        End Set
    End Property
    ''' <summary>
    ''' Lazily creates a checker bound to this node on first read.
    ''' </summary>
    Public Property Checker As ConnChecker
        Get
            If bChecker Is Nothing Then bChecker = New ConnChecker(Me)
            Return bChecker
        End Get
        Set(ByVal Value As ConnChecker)
            bChecker = Value
        End Set
    End Property
    ''' <summary>
    ''' The getter sets the backing flag once the category matches, and nothing clears it
    ''' afterwards. A later change of category, or setting False while the category still matches,
    ''' still reads True. IsContainer, IsFolder, IsDrive, IsComputer, IsDelobject and IsTutorial
    ''' follow the same pattern.
    ''' </summary>
    Public Property IsForeignSecurityPrincipal() As Boolean
        Get
            If ObjCategory = StringTableTwo.Message07 Then IsForeignSecurityPrincipals = True
            Return IsForeignSecurityPrincipals
        End Get
        Set(ByVal Value As Boolean)
            IsForeignSecurityPrincipals = Value
        End Set
    End Property
    Public Property IsContainer As Boolean
        Get
            If ObjCategory = StringTableTwo.Message10 Then IsContainers = True
            Return IsContainers
        End Get
        Set(ByVal Value As Boolean)
            IsContainers = Value
        End Set
    End Property
    Public Property IsFolder As Boolean
        Get
            If ObjCategory = StringTableTwo.Message56 Then IsFolders = True
            Return IsFolders
        End Get
        Set(ByVal Value As Boolean)
            IsFolders = Value
        End Set
    End Property
    Public Property IsDrive As Boolean
        Get
            If ObjCategory = StringTableTwo.Message32 Then IsDrives = True
            Return IsDrives
        End Get
        Set(ByVal Value As Boolean)
            IsDrives = Value
        End Set
    End Property


    Public Property IsComputer As Boolean
        Get
            If ObjCategory = StringTableTwo.Message04 Then IsComputers = True
            Return IsComputers
        End Get
        Set(ByVal Value As Boolean)
            IsComputers = Value
        End Set
    End Property

    ''' <summary>
    ''' Queries the directory only on the first read, then caches the result. An empty attribute
    ''' means False, and any other string goes through CBool, which throws out of the getter for
    ''' non-Boolean text. The setter does not mark the value as asked, so the first read overwrites
    ''' an assigned value.
    ''' </summary>
    Public Property IsCriticalSystemObject As Boolean
        Get
            If Not IsCriticalSystemObjectIsAsked Then
                Dim strCritical As String = New ADEntry(AdsPath).RetAttrToString(LocalizedStrings.strFrIsCriticalSystemObject)
                IsCriticalSystemObjects = strCritical <> String.Empty AndAlso CBool(strCritical) : IsCriticalSystemObjectIsAsked = True
            End If
            Return IsCriticalSystemObjects
        End Get
        Set(ByVal Value As Boolean)
            IsCriticalSystemObjects = Value
        End Set
    End Property


    Public Property IsDelobject As Boolean
        Get
            If ObjCategory = StringTableTwo.Message30 Then IsDelobjects = True
            Return IsDelobjects
        End Get
        Set(ByVal Value As Boolean)
            IsDelobjects = Value
        End Set
    End Property
    Public Property IsTutorial As Boolean
        Get
            If ObjCategory = StringTableTwo.Message73 Then IsTutorials = True
            Return IsTutorials
        End Get
        Set(ByVal Value As Boolean)
            IsTutorials = Value
        End Set
    End Property
    ''' <summary>
    ''' On first read this falls back to the current Text and keeps it, so later changes to Text are
    ''' not reflected.
    ''' </summary>
    Public Property FullEventMessage As String
        Get

            If strFullEventMessage Is Nothing Then strFullEventMessage = Text
            Return strFullEventMessage
        End Get
        Set(value As String)
            strFullEventMessage = value
        End Set
    End Property
    ''' <summary>
    ''' Caches the name of the owning tree view on first read. A node read before it is added to a
    ''' tree caches an empty string, which is no longer Nothing and is never refreshed. The owning
    ''' control must be a myTreeView, or the cast throws.
    ''' </summary>
    Public Property TreeviewName As String
        Get
            If strDefrTreeviewName Is Nothing Then
                strDefrTreeviewName = String.Empty

                If TreeView IsNot Nothing Then

                    strDefrTreeviewName = DirectCast(TreeView, myTreeView).Name

                End If

            End If
            Return strDefrTreeviewName
        End Get
        Set(value As String)
            strDefrTreeviewName = value
        End Set
    End Property


#End Region

#Region " Public Fields "

    Public Computer As String
    Public FormType As String
    Public Domain As String
    Public SID As String
    ''' <summary>
    ''' Working text that SetMembers cleans before copying it to Text and CachedValue.
    ''' </summary>
    Public strText As String
    ''' <summary>
    ''' Disabled prefix from BoolDis, prepended to the image keys in SetMembers.
    ''' </summary>
    Public strDis As String
    Public DoType As String
    Public MotherAdsPath As String 'for registry Src AdsPath
    Public URL As String
    Public AppVersion As String
    Public FileName As String

    Public EventID As Int32

    Public IsFileExchange As Boolean 'dirs
    Public IsDoNot As Boolean 'ldap
    Public IsFromReg As Boolean 'registry
    Public IsCloneKids As Boolean 'copy / paste
    Public IsUserAndGroup As Boolean 'SecurityPrincipal and Groups
    Public IsOwner As Boolean
    Public IsLocal As Boolean
    Public IsCouldNotConnect As Boolean
    Public BoolIsUserAndGroups As Boolean
    Public BoolIsOwner As Boolean
    Public IsDoNotOpen As Boolean
    Public IsDoMailExtra As Boolean
    Public IsRightsOwner As Boolean
    Public IsIncluded As Boolean
    Public IsGetAcl As Boolean
    Public IsExcluded As Boolean
    Public IsChecked As Boolean
    Public IsFirstNode As Boolean
    Public IsKnownSid As Boolean
    Public IsUnknown As Boolean
    Public IsLoadedFromXml As Boolean
    Public IsAducPlus As Boolean
    Public IsGetAcls As Boolean
    Public IsAdBulk As Boolean
    Public IsFindCurrentUser As Boolean
    Public IsScanner As Boolean
    Public IsHelpdesk As Boolean
    Public IsPrint As Boolean
    ''' <summary>
    ''' Public, so a caller can reset it to make IsCriticalSystemObject query the directory again.
    ''' </summary>
    Public IsCriticalSystemObjectIsAsked As Boolean
    Public IsExternal As Boolean
    Public IsAudioExists As Boolean

    Public ArrayNodes As ArrayList
    ''' <summary>
    ''' List of rights-owner nodes that CloneRightsNodes copies under a clone when IsChecked is set.
    ''' </summary>
    Public ArrRightsOwners As ArrayList
    Public AddDomain As AddDomain
    Public PropData As AddProp
    Public ProhibitData As AddProhibit
    Public DirInfo As IO.DirectoryInfo 'Allow to restore DirInfo after copy paste
    Public FileObject As AddFilSysObj
    Public IdentityReference As IdentityReference 'fs
    Public FolderData As AddFolder 'folder or file or drive

    ''' <summary>
    ''' Owner node that CloneOwner places first under a clone made by CloneGetAcl.
    ''' </summary>
    Public OwnerAsNode As myTreeNode
    Public Sec As DirectoryServices.ActiveDirectorySecurity
    Public Conn As DirectoryServices.DirectoryEntry
    Public Shares As List(Of AddShareProps)
#End Region

#Region " Private fields "

    ''' <summary>
    ''' Backing value shared by the IsExchange property, SetClone and CloneToLitem. The latter two
    ''' read this field directly to avoid a directory lookup.
    ''' </summary>
    Private BoolIsExchange As Boolean
    Private strObjCategory As String 'ObjCategory
    Private mAdsPath As String
    Private mCachedAdsPath As String
    Private mCachedValue As String
    Private mOldName As String
    Private Onthefly As String
    Private sButton As String
    Private bChecker As ConnChecker
    Private IsForeignSecurityPrincipals As Boolean
    Private IsDelobjects As Boolean
    Private IsContainers As Boolean
    Private IsFolders As Boolean
    Private IsCriticalSystemObjects As Boolean
    Private IsTutorials As Boolean
    Private strFullEventMessage As String
    Private IsComputers As Boolean
    Private strDefrTreeviewName As String
    Private IsDrives As Boolean

#End Region
End Class

End Namespace

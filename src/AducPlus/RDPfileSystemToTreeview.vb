' Fills a tree view from the local file system. AddRoot adds a node for a list item, AddDrives
' adds one child per drive under the tree view's RootNode, and AddDirectories reloads a node's
' subdirectories on demand. AddDrives needs RootNode to exist already, so AddRoot is called first.
' Each node is added inside its own Try, so one failing drive or directory is reported and the
' rest still load.
Namespace AducPlus
    Public Class RDPfileSystemToTreeview
        'Members
        Public Treeview As myTreeView
        'Constructor
        Public Sub New(ByVal sTreeview As myTreeView)
            Treeview = sTreeview
        End Sub
        'Methods
        Public Sub AddRoot(ByVal sLitem As myListViewItem)
            Try
                Treeview.Nodes.Add(New myTreeNode(sLitem))
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Public Sub AddDrives()
            Try
                Dim DriveInfo As System.IO.DriveInfo
                ' Each drive gets its own call to AddDrive, whose error handling lets the loop
                ' carry on past a failing drive.
                For Each DriveInfo In My.Computer.FileSystem.Drives
                    AddDrive(DriveInfo)
                Next
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Private Sub AddDrive(ByVal sDriveInfo As System.IO.DriveInfo)
            Try
                Treeview.RootNode.Nodes.Add(New myTreeNode(sDriveInfo))
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        Public Sub AddDirectories(ByVal sNode As myTreeNode)
            Try
                ' BeginUpdate holds back repainting while the children are rebuilt; EndUpdate sits
                ' in Finally so painting resumes even when listing fails.
                Treeview.BeginUpdate()
                ' Old children are cleared first so that repeated expansions never duplicate
                ' entries; if GetDirectories then throws, the node is left empty and the error is
                ' reported.
                Reset(sNode)
                AddDirectoriesChildrens(sNode)
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            Finally
                Treeview.EndUpdate()
            End Try
        End Sub
        Private Sub Reset(ByVal sNode As myTreeNode)
            sNode.Nodes.Clear()
        End Sub
        Private Sub AddDirectoriesChildrens(ByVal sNode As myTreeNode)
            Dim IODir As System.IO.DirectoryInfo
            ' Lists only the subdirectories found under the node's DirInfo.FullName path; files
            ' are not added.
            For Each IODir In My.Computer.FileSystem.GetDirectoryInfo(sNode.DirInfo.FullName).GetDirectories()
                AddDir(sNode, IODir)
            Next
        End Sub
        Private Sub AddDir(ByVal sNode As myTreeNode, ByVal sIODir As System.IO.DirectoryInfo)
            Try
                sNode.Nodes.Add(New myTreeNode(sIODir))
            Catch ex As Exception
                Dim err As New ErrControl(ex)
                err.FormErCon()
            End Try
        End Sub
        'End class
    End Class
End Namespace

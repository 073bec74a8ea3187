' Implements back and forward navigation over a history of visited tree nodes kept in
' ListCaches.IwzList, with NumericLimits.ValueLowerA as the index of the current entry. GoBack and
' GoForward move that index by one and update ToolButton2 (back) and ToolButton3 (forward). They
' then expand the tree down to the target's directory path, find the loaded node with the same
' ADsPath, and show it without recording it again. AdTnodeClick records new visits. The search
' helpers return their result through the shared field m_TNodeReturn.
Imports System.Collections
Imports System.DirectoryServices
Imports Localization

Namespace AducPlus
Public Class MenuToolStripForward
    Private m_FormSecond As FormSecond
    ''' <summary>
    ''' Output slot of FindNodeByPath; callers clear it first because a search that matches nothing
    ''' leaves the previous value in place.
    ''' </summary>
    Private m_TNodeReturn As myTreeNode

    Public Sub New(sForm As FormSecond)
        m_FormSecond = sForm
    End Sub

    Public Sub GoBack()
        Try
            ' Runs only while ToolButton2 is enabled; the Finally block still runs on this and the
            ' later early exits.
            If Not UiControls.ToolButton2.Enabled Then Exit Sub
            m_FormSecond.CurSet(True)
            Dim tBack As myTreeNode = GetBackNode()
            If tBack Is Nothing Then Exit Sub
            m_FormSecond.myTreeView1.BeginUpdate()
            ' Stepping back always leaves a later entry, so forward is enabled; back is disabled
            ' only once the index reaches 0.
            ActivateForwardButton()
            DeActivateBackButton()
            ' Expansion comes before the search because FindNodeByPath walks only nodes already
            ' present in the tree.
            ExpandToNode(tBack)
            m_TNodeReturn = Nothing
            FindNodeByPath(tBack.AdsPath, m_FormSecond.myTreeView1.RootNode)

            If m_TNodeReturn Is Nothing Then Exit Sub
            ' False keeps the revisited node from being appended to the history again.
            m_FormSecond.myTreeView1.AdTnodeClick(m_TNodeReturn, False)
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        Finally
            m_FormSecond.myTreeView1.EndUpdate()
            m_FormSecond.CurSet(False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the entry one step back and moves the index there, e.g. index 2 returns IwzList(1)
    ''' and leaves the index at 1; at index 0 it returns Nothing with the index unchanged, as it
    ''' does when the list access throws.
    ''' </summary>
    Private Function GetBackNode() As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            If NumericLimits.ValueLowerA <= 0 Then Exit Function
            tNode = ListCaches.IwzList(NumericLimits.ValueLowerA - 1)
            NumericLimits.ValueLowerA = NumericLimits.ValueLowerA - 1
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        End Try
        Return tNode
    End Function

    ''' <summary>
    ''' The button helpers do nothing when the form has no tool strip.
    ''' </summary>
    Public Sub ActivateForwardButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        UiControls.ToolButton3.Enabled = True
    End Sub

    Public Sub DeActivateBackButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        If NumericLimits.ValueLowerA = 0 Then UiControls.ToolButton2.Enabled = False
    End Sub


    Public Sub GoForward()
        Try
            If Not UiControls.ToolButton3.Enabled Then Exit Sub
            m_FormSecond.CurSet(True)
            Dim tBack As myTreeNode = GetForwardNode()
            If tBack Is Nothing Then Exit Sub
            m_FormSecond.myTreeView1.BeginUpdate()
            ActivateBackButton()
            DeActivateForwardButton()
            ExpandToNode(tBack)
            m_TNodeReturn = Nothing
            FindNodeByPath(tBack.AdsPath, m_FormSecond.myTreeView1.RootNode)
            If m_TNodeReturn Is Nothing Then Exit Sub
            m_FormSecond.myTreeView1.AdTnodeClick(m_TNodeReturn, False)
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        Finally
            m_FormSecond.myTreeView1.EndUpdate()
            m_FormSecond.CurSet(False)
        End Try
    End Sub

    ''' <summary>
    ''' Returns an entry only when one exists past the index: with Count 3 and index 1 it returns
    ''' IwzList(2) and sets the index to 2, after which DeActivateForwardButton disables ToolButton3
    ''' because 2 = Count - 1.
    ''' </summary>
    Private Function GetForwardNode() As myTreeNode
        Dim tNode As myTreeNode = Nothing
        Try
            If NumericLimits.ValueLowerA >= ListCaches.IwzList.Count - 1 Then Exit Function
            tNode = ListCaches.IwzList(NumericLimits.ValueLowerA + 1)
            NumericLimits.ValueLowerA = NumericLimits.ValueLowerA + 1
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        End Try
        Return tNode
    End Function

    Public Sub ActivateBackButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        UiControls.ToolButton2.Enabled = True
    End Sub

    Public Sub DeActivateForwardButton()
        If m_FormSecond.myToolStrip1 Is Nothing Then Exit Sub
        If NumericLimits.ValueLowerA = ListCaches.IwzList.Count - 1 Then UiControls.ToolButton3.Enabled = False
    End Sub

    Private Sub ExpandToNode(ByVal sTNode As myTreeNode)
        Dim DirectoryEntryM As ArrayList
        ' Nothing for user name and password binds with the current credentials, using the shared
        ' UiControls.AuthType.
        Dim tDirectoryEntry As New DirectoryEntry(sTNode.AdsPath, Nothing, Nothing, UiControls.AuthType)
        DirectoryEntryM = New ArrayList

        RetParentPaths(tDirectoryEntry, DirectoryEntryM)
        tDirectoryEntry.Dispose()
        ExpandParentPaths(DirectoryEntryM)
    End Sub

    ''' <summary>
    ''' Collects ancestor ADsPaths nearest first, stopping at the tree's root path, compared
    ''' case-insensitively. For node C under B under A under root R the buffer becomes B, A, R; a
    ''' root node adds nothing.
    ''' </summary>
    Private Sub RetParentPaths(ByVal sDirectoryEntry As DirectoryEntry, ByVal sArrayListBuffer As ArrayList)
        Try
            If sDirectoryEntry.Path.ToLower(System.Globalization.CultureInfo.CurrentCulture) = m_FormSecond.myTreeView1.RootNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then Exit Sub
            Using tParent As DirectoryEntry = sDirectoryEntry.Parent
                If tParent.Path.ToLower(System.Globalization.CultureInfo.CurrentCulture) = m_FormSecond.myTreeView1.RootNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                    sArrayListBuffer.Add(tParent.Path)
                    Exit Sub
                End If
                sArrayListBuffer.Add(tParent.Path)
                RetParentPaths(tParent, sArrayListBuffer)
            End Using
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        End Try
    End Sub

    Private Sub ExpandParentPaths(ByVal sArrayListBuffer As ArrayList)
        Try

            Dim tTnodeROOT As myTreeNode
            tTnodeROOT = m_FormSecond.myTreeView1.RootNode
            ' Walks the buffer backwards, so expansion goes from the root down to the immediate
            ' parent.
            For n As Integer = sArrayListBuffer.Count - 1 To 0 Step -1
                FindNodeByPath(sArrayListBuffer(n).ToString, tTnodeROOT)
                ' Uses the match FindNodeByPath left in m_TNodeReturn; an exception here is
                ' reported and ends the remaining expansions.
                If m_TNodeReturn.IsExpanded = False Then m_TNodeReturn.Expand()
            Next

        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first search: checks the node itself, then each child, descending into children that
    ''' do not match; a direct child match stops the scan of its siblings.
    ''' </summary>
    Private Sub FindNodeByPath(ByVal sAdsPth As String, ByVal sTNodeTemp As myTreeNode)
        Try
            If sTNodeTemp.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = sAdsPth.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                m_TNodeReturn = sTNodeTemp
                Exit Sub
            Else
                For Each TNode As myTreeNode In sTNodeTemp.Nodes
                    If TNode.AdsPath.ToLower(System.Globalization.CultureInfo.CurrentCulture) = sAdsPth.ToLower(System.Globalization.CultureInfo.CurrentCulture) Then
                        m_TNodeReturn = TNode
                        Exit For

                    Else : FindNodeByPath(sAdsPth, TNode)
                    End If
                Next
            End If
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Selects sNode, makes it PublicNode, replaces Cache3 with one clone of it and lists its
    ''' children. Only on a TypeIsToolAduc form is the label set and, when sBoolAddToArray is True,
    ''' the node appended to the history with forward disabled.
    ''' </summary>
    Public Sub AdTnodeClick(ByVal sNode As myTreeNode, ByVal sBoolAddToArray As Boolean)
        Try
            m_FormSecond.myTreeView1.SelectedNode = sNode
            m_FormSecond.PublicNode = sNode
            ListCaches.Cache3.Clear()
            ListCaches.Cache3.Add(sNode.CloneToLitem())
            Dim tADChildren As New ADChildren(sNode)
            tADChildren.LviewChildren(m_FormSecond.myListView1, m_FormSecond.myToolStripStatusLabel1)
            If m_FormSecond.FormType.TypeIsToolAduc Then
                m_FormSecond.myLabel1.Text = m_FormSecond.PublicNode.Text
                If sBoolAddToArray Then
                    ListCaches.IwzList.Add(sNode)
                    UiControls.ToolButton3.Enabled = False
                End If
            End If
        Catch ex As Exception
            Dim CErr = New ErrControl(ex)
            CErr.FormErCon()
        Finally
            m_FormSecond.CurSet(False)
        End Try
    End Sub

End Class
End Namespace

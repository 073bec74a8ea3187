Namespace AducPlus
''' <summary>
''' Tree view whose nodes show a three-way check box through the state images: unchecked, checked
''' or mixed, plus a grayed box for nodes that cannot be changed. The state is the node's
''' StateImageIndex. A click on a box toggles the node, gives its children the same state and
''' recomputes its parents.
''' </summary>
Public Class myTriStateTreeView
    Inherits TreeView

    Public FScs As New BuildControl(Me)

    ''' <summary>
    ''' Each value is also the index of its image in the state image list.
    ''' </summary>
    Public Enum CheckBoxState
        Unchecked = 0
        Checked = 1
        Mixed = 2
        Disabled = 3
    End Enum

    Public Sub New()
        MyBase.New()
        StateImageList = BuildStateImages()
    End Sub

    ''' <summary>
    ''' Draws one image per CheckBoxState, in the order of the enum.
    ''' </summary>
    Private Shared Function BuildStateImages() As ImageList
        Dim Images As New ImageList
        Images.ImageSize = New Size(16, 16)
        Images.ColorDepth = ColorDepth.Depth32Bit

        For Each State As CheckBoxState In [Enum].GetValues(GetType(CheckBoxState))
            Dim Box As New Bitmap(16, 16)
            Using g As Graphics = Graphics.FromImage(Box)
                g.Clear(Color.Transparent)
                Select Case State
                    Case CheckBoxState.Unchecked
                        ControlPaint.DrawCheckBox(g, 1, 1, 13, 13, ButtonState.Normal)
                    Case CheckBoxState.Checked
                        ControlPaint.DrawCheckBox(g, 1, 1, 13, 13, ButtonState.Checked)
                    Case CheckBoxState.Mixed
                        ControlPaint.DrawMixedCheckBox(g, 1, 1, 13, 13, ButtonState.Checked)
                    Case CheckBoxState.Disabled
                        ControlPaint.DrawCheckBox(g, 1, 1, 13, 13, ButtonState.Inactive Or ButtonState.Checked)
                End Select
            End Using
            Images.Images.Add(Box)
        Next

        Return Images
    End Function

    Public Sub SetNodeCheckState(ByVal sNode As TreeNode, ByVal sState As CheckBoxState)
        sNode.StateImageIndex = CInt(sState)
    End Sub

    ''' <summary>
    ''' The state the node itself shows.
    ''' </summary>
    Public Function GetNodeState(ByVal sNode As TreeNode) As CheckBoxState
        Return CType(sNode.StateImageIndex, CheckBoxState)
    End Function

    ''' <summary>
    ''' The state that follows from the node's children that can change: Checked when all of them
    ''' are checked, Unchecked when none is checked or mixed, Mixed otherwise. A node without such
    ''' children gives its own state.
    ''' </summary>
    Public Function GetNodeCheckState(ByVal sNode As TreeNode) As CheckBoxState
        Dim IntChecked As Integer = 0
        Dim IntUnchecked As Integer = 0

        For Each Child As TreeNode In sNode.Nodes
            Select Case GetNodeState(Child)
                Case CheckBoxState.Checked : IntChecked += 1
                Case CheckBoxState.Unchecked : IntUnchecked += 1
                Case CheckBoxState.Mixed : Return CheckBoxState.Mixed
            End Select
        Next

        If IntChecked = 0 And IntUnchecked = 0 Then Return GetNodeState(sNode)
        If IntUnchecked = 0 Then Return CheckBoxState.Checked
        If IntChecked = 0 Then Return CheckBoxState.Unchecked
        Return CheckBoxState.Mixed
    End Function

    ''' <summary>
    ''' Returns the node whose state image lies under the client position, or Nothing when the
    ''' position is not on a check box.
    ''' </summary>
    Public Function GetTreeNodeHitAtCheckBoxByClientPosition(ByVal sX As Integer, ByVal sY As Integer) As myTreeNode
        Dim Hit As TreeViewHitTestInfo = HitTest(sX, sY)
        If Hit.Location <> TreeViewHitTestLocations.StateImage Then Return Nothing
        Return TryCast(Hit.Node, myTreeNode)
    End Function

    ''' <summary>
    ''' A checked node becomes unchecked, any other state becomes checked. Disabled nodes stay as
    ''' they are, also among the children that take the new state.
    ''' </summary>
    Public Sub ToggleTreeNodeState(ByVal sNode As TreeNode)
        If GetNodeState(sNode) = CheckBoxState.Disabled Then Exit Sub

        Dim NewState As CheckBoxState = CheckBoxState.Checked
        If GetNodeState(sNode) = CheckBoxState.Checked Then NewState = CheckBoxState.Unchecked

        BeginUpdate()
        Try
            SetNodeCheckState(sNode, NewState)
            SetChildrenState(sNode, NewState)
            UpdateParentStates(sNode)
        Finally
            EndUpdate()
        End Try
    End Sub

    Private Sub SetChildrenState(ByVal sNode As TreeNode, ByVal sState As CheckBoxState)
        For Each Child As TreeNode In sNode.Nodes
            If GetNodeState(Child) = CheckBoxState.Disabled Then Continue For
            SetNodeCheckState(Child, sState)
            SetChildrenState(Child, sState)
        Next
    End Sub

    Private Sub UpdateParentStates(ByVal sNode As TreeNode)
        Dim ParentNode As TreeNode = sNode.Parent
        While Not ParentNode Is Nothing
            If GetNodeState(ParentNode) <> CheckBoxState.Disabled Then
                SetNodeCheckState(ParentNode, GetNodeCheckState(ParentNode))
            End If
            ParentNode = ParentNode.Parent
        End While
    End Sub

End Class
End Namespace

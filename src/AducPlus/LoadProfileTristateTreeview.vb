' Fills a tri-state tree view from the default prohibit list, sets each box from profile values,
' and then keeps the boxes under its own control. Load builds a two-level tree in which each entry
' named strADSIPropsProfile starts a group and the entries after it become its children. It then
' walks the tree to mark children Checked or Disabled and derives each group's state from flags
' gathered on its children. The attached handlers replace the view's built-in checking:
' BeforeCheck always cancels it, MouseUp toggles a box clicked directly, and checking a group
' cascades to its enabled children.
Option Strict On
Option Explicit On
Option Infer Off

Namespace AducPlus
Public Class LoadProfileTristateTreeview
    Dim tristateView As myTriStateTreeView
    ''' <summary>
    ''' Profile values looked up by property name in IsProfileValueChecked, where each element is
    ''' read as an AddProfileProp.
    ''' </summary>
    Dim profileData As ArrayList

    Sub New(ByVal sTview As myTriStateTreeView, ByVal sArrProfileData As ArrayList)
        tristateView = sTview
        profileData = sArrProfileData
    End Sub

    Sub Load()
        Try
            ' BeginUpdate pairs with EndUpdate in Finally, so drawing resumes even when building
            ' throws.
            tristateView.BeginUpdate()
            ' BuildNodes must run before LoadProhibits, which only walks nodes already added to
            ' the view.
            AttachHandlers()
            BuildNodes()
            LoadProhibits()
        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        Finally
            tristateView.EndUpdate()
        End Try
    End Sub

    Private Sub AttachHandlers()
        AddHandler tristateView.MouseUp, AddressOf TristateView_MouseUp
        AddHandler tristateView.BeforeCheck, AddressOf TristateView_BeforeCheck
    End Sub

    Private Sub TristateView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Try
            ' A Nothing result ends the handler, and a prohibited node is never toggled by a
            ' click.
            Dim node As myTreeNode = tristateView.GetTreeNodeHitAtCheckBoxByClientPosition(e.X, e.Y)

            If node Is Nothing Then
                Exit Sub
            End If

            If node.ProhibitData.IsProhibited Then
                Exit Sub
            End If

            tristateView.ToggleTreeNodeState(node)
        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Sub

    Private Sub TristateView_BeforeCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs)
        Try
            ' Cancel is set first, so the built-in check never happens on any path, early exits
            ' and errors included; box states change only through SetNodeCheckState and
            ' ToggleTreeNodeState.
            e.Cancel = True

            Dim node As myTreeNode = CType(e.Node, myTreeNode)

            If node.ProhibitData.IsProhibited Then
                Exit Sub
            End If

            ' Only group nodes cascade; for a child node the built-in check is cancelled and
            ' nothing else happens.
            If node.ProhibitData.Name <> AppGlobals.Labels.strADSIPropsProfile Then
                Exit Sub
            End If

            ' Any state other than Checked counts as off, so the children are checked and the
            ' group expanded, while a Checked group unchecks its children and collapses; the
            ' group's own box is not changed here.
            If tristateView.GetNodeCheckState(node) <> myTriStateTreeView.CheckBoxState.Checked Then
                CheckChildren(node)
                node.Expand()
            Else
                UncheckChildren(node)
                node.Collapse()
            End If
        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Sub

    Private Sub CheckChildren(ByVal parentNode As myTreeNode)
        Try
            ' A prohibited child is skipped together with its whole subtree, so a Disabled box is
            ' never overwritten by the cascade.
            For Each childNode As myTreeNode In parentNode.Nodes
                If childNode.ProhibitData.IsProhibited Then
                    Continue For
                End If

                tristateView.SetNodeCheckState(childNode, myTriStateTreeView.CheckBoxState.Checked)
                CheckChildren(childNode)
            Next

        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Sub

    Private Sub UncheckChildren(ByVal parentNode As myTreeNode)
        Try
            For Each childNode As myTreeNode In parentNode.Nodes
                If childNode.ProhibitData.IsProhibited Then
                    Continue For
                End If

                tristateView.SetNodeCheckState(childNode, myTriStateTreeView.CheckBoxState.Unchecked)
                UncheckChildren(childNode)
            Next

        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Sub

    Private Sub BuildNodes()
        Try
            Dim parentNode, childNode As myTreeNode

            ' Walks the flat list once per group. For the list P, a, b, P, c with P named
            ' strADSIPropsProfile, the first P gets children a and b and the second P gets c.
            ' Entries before the first P belong to no group and stay out of the tree.
            For index As Integer = 0 To Prohibits.Count - 1
                If Prohibits(index).Name <> AppGlobals.Labels.strADSIPropsProfile Then
                    Continue For
                End If

                parentNode = New myTreeNode
                parentNode.Text = Prohibits(index).InterfaceText
                parentNode.ProhibitData = Prohibits(index)

                tristateView.Nodes.Add(parentNode)

                tristateView.SetNodeCheckState(parentNode, myTriStateTreeView.CheckBoxState.Unchecked)

                ' The inner loop stops at the next group marker or at the end of the list, so each
                ' non-marker entry lands under the nearest marker before it.
                For childIndex As Integer = index + 1 To Prohibits.Count - 1
                    If Prohibits(childIndex).Name = AppGlobals.Labels.strADSIPropsProfile Then
                        Exit For
                    End If

                    childNode = New myTreeNode
                    childNode.Text = Prohibits(childIndex).InterfaceText
                    childNode.ProhibitData = Prohibits(childIndex)

                    parentNode.Nodes.Add(childNode)

                    tristateView.SetNodeCheckState(childNode, myTriStateTreeView.CheckBoxState.Unchecked)
                Next

            Next

        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Sub

    Sub LoadProhibits()
        For Each node As myTreeNode In tristateView.Nodes
            LoadProhibits(node)
        Next
    End Sub

    ''' <summary>
    ''' Children are processed before ApplyParentState, because the parent's state is derived from
    ''' the flags they set.
    ''' </summary>
    Sub LoadProhibits(ByVal sNode As myTreeNode)
        ProcessChildren(sNode)
        ApplyParentState(sNode)
    End Sub

    Private Sub ProcessChildren(ByVal parentNode As myTreeNode)
        ' For a child, the recursive LoadProhibits finds no children, and ApplyParentState exits
        ' because no child carries the group name.
        For Each childNode As myTreeNode In parentNode.Nodes
            UpdateUncheckedFound(parentNode, childNode)
            UpdateEnabledFound(parentNode, childNode)
            UpdateUncheckedAndEnabledFound(parentNode, childNode)

            ' ApplyDisabledState runs first and ApplyCheckedState skips prohibited nodes, so a
            ' prohibited child shows Disabled whatever its profile value.
            ApplyDisabledState(childNode)
            ApplyCheckedState(childNode)

            LoadProhibits(childNode)
        Next
    End Sub

    ''' <summary>
    ''' The flags are sticky: once True for a parent, later children leave them alone, so each flag
    ''' tells whether any child so far matched. They live on the cached AddProhibit objects, so they
    ''' persist across repeated loads on the same instance.
    ''' </summary>
    Private Sub UpdateUncheckedFound(ByVal parentNode As myTreeNode, ByVal childNode As myTreeNode)
        If parentNode.ProhibitData.UncheckedFound Then
            Exit Sub
        End If

        parentNode.ProhibitData.UncheckedFound = Not IsProfileValueChecked(childNode)
    End Sub

    Private Sub UpdateEnabledFound(ByVal parentNode As myTreeNode, ByVal childNode As myTreeNode)
        If parentNode.ProhibitData.EnabledFound Then
            Exit Sub
        End If

        parentNode.ProhibitData.EnabledFound = Not childNode.ProhibitData.IsProhibited
    End Sub

    ''' <summary>
    ''' This reads this child only. It becomes True once a single child is both enabled and
    ''' unchecked.
    ''' </summary>
    Private Sub UpdateUncheckedAndEnabledFound(ByVal parentNode As myTreeNode, ByVal childNode As myTreeNode)
        If parentNode.ProhibitData.UncheckedAndEnabledFound Then
            Exit Sub
        End If

        parentNode.ProhibitData.UncheckedAndEnabledFound = (Not childNode.ProhibitData.IsProhibited AndAlso Not IsProfileValueChecked(childNode))
    End Sub

    Private Sub ApplyDisabledState(ByVal node As myTreeNode)
        Try
            If Not node.ProhibitData.IsProhibited Then
                Exit Sub
            End If

            tristateView.SetNodeCheckState(node, myTriStateTreeView.CheckBoxState.Disabled)
            ' Expanding the parent keeps a preset child in view; Parent is set for every child
            ' that BuildNodes adds.
            node.Parent.Expand()

        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Sub

    Private Sub ApplyCheckedState(ByVal node As myTreeNode)
        Try
            If node.ProhibitData.IsProhibited Then
                Exit Sub
            End If

            If Not IsProfileValueChecked(node) Then
                Exit Sub
            End If

            tristateView.SetNodeCheckState(node, myTriStateTreeView.CheckBoxState.Checked)

            node.Parent.Expand()
        Catch ex As Exception
            Dim errorControl As New ErrControl(ex)
            errorControl.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Later calls win. With children a (prohibited, value False) and b (enabled, value True),
    ''' UncheckedFound is True but UncheckedAndEnabledFound stays False, so the group is Checked. If
    ''' no child is enabled, the final step sets Disabled over any Checked, and a group set to
    ''' neither keeps the Unchecked state that BuildNodes gave it.
    ''' </summary>
    Private Sub ApplyParentState(ByVal node As myTreeNode)
        If node.ProhibitData.Name <> AppGlobals.Labels.strADSIPropsProfile Then
            Exit Sub
        End If

        If Not node.ProhibitData.UncheckedFound Then

            tristateView.SetNodeCheckState(node, myTriStateTreeView.CheckBoxState.Checked)
        End If

        If Not node.ProhibitData.UncheckedAndEnabledFound Then

            tristateView.SetNodeCheckState(node, myTriStateTreeView.CheckBoxState.Checked)
        End If

        If Not node.ProhibitData.EnabledFound Then
            tristateView.SetNodeCheckState(node, myTriStateTreeView.CheckBoxState.Disabled)
        End If
    End Sub

    Private prohibitList As List(Of AddProhibit)
    ''' <summary>
    ''' Built once per instance from a new ToolDefaults, so BuildNodes, the flags and the handlers
    ''' all share the same AddProhibit objects.
    ''' </summary>
    Private ReadOnly Property Prohibits As List(Of AddProhibit)
        Get
            If prohibitList Is Nothing Then
                prohibitList = (New ToolDefaults).Prohibits
            End If
            Return prohibitList
        End Get
    End Property

    ''' <summary>
    ''' Returns the first matching property's value converted with CBool; with no matching name the
    ''' function ends without a Return and yields False, so a missing profile entry counts as
    ''' unchecked.
    ''' </summary>
    Private Function IsProfileValueChecked(ByVal node As myTreeNode) As Boolean
        Dim profileProp As AddProfileProp

        For Each profileProp In profileData
            If profileProp.PropName = node.ProhibitData.Name Then
                Return CBool(profileProp.Value)
            End If
        Next
    End Function

End Class
End Namespace

' Removes duplicate rules from the rule list of one directory or file-system security object, and
' folds newly added rules into existing rules with the same Text. Either CheckArrItems overload
' stores the object and new add and remove queues in the shared fields. It then drops exact twins
' with FxAcl, pairs rules with FxAce, applies the queued adds and then the queued removals, runs
' FxAcl again, and clears IsAdded on every rule left. During pairing nothing is taken out of the
' list: items to drop go to myArrRemove, clones go to myArrAdd, and kept items may get a new rule
' in place. Every step catches its own errors and shows them through ErrControl, so the next step
' still runs.
Imports System.DirectoryServices

Namespace AducPlus
Public Class GetRuleChanges
    'The result of this functionality should be that the last arr is the one delivered
    'The new arr is the one we will use to alter today's acl, just like the most recent object uses partial attrib set
    Public myArrAdd, myArrRemove As ArrayList
    ''' <summary>
    ''' During a run only one of myActDirSec and myFsSec is set and the other is Nothing. arrItems,
    ''' FxAce, FxAcl and DeleteExediusItems choose their branch by testing myFsSec.
    ''' </summary>
    Public myActDirSec As AducPlus.ADSec
    Public myFsSec As AducPlus.FsSec

    ''' <summary>
    ''' Entry point for a directory object. inheritedLitem supplies the Text whose rules are paired
    ''' in FxAce; rules with any other Text are only checked for exact twins by FxAcl.
    ''' </summary>
    Public Sub CheckArrItems(ByVal ActDirSec As AducPlus.ADSec, ByVal inheritedLitem As myListViewItem)
        Try

            myActDirSec = ActDirSec
            ' Clearing myFsSec makes arrItems and the later steps use the directory branch. A
            ' file-system object left here from an earlier call would send them to that object's
            ' list instead.
            myFsSec = Nothing
            ' New queues on each run, so entries from an earlier call are never applied to this
            ' list.
            myArrAdd = New ArrayList
            myArrRemove = New ArrayList

            'Everyday I'm cleaning'
            FxAcl()

            ' Pairing only queues changes and puts new rules on existing items; the list's
            ' membership does not change until the two calls below.
            FxAce(inheritedLitem)

            ' Adds go in before removals. The added items are new clones that are never queued for
            ' removal, so they are simply appended at the end of the list.
            AddQueuedItems()
            RemoveQueuedItems()

            'It would be weird if it wasn't needed, but it is worth a double check'
            FxAcl()

            ' Runs after both FxAcl passes, so every rule left, including widened and cloned ones,
            ' starts the next call with IsAdded False. Such a rule cannot act as MyLitem in
            ' pairing until something sets the flag again.
            DeleteExediusItems()

        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same steps, in the same order, as the overload above, on the folder's rule list.
    ''' The pairing step leaves file-system rules as they are, so only exact twins are removed.
    ''' </summary>
    Public Sub CheckArrItems(ByVal FsSec As AducPlus.FsSec, ByVal inheritedLitem As myListViewItem)
        Try

            myFsSec = FsSec
            myActDirSec = Nothing
            myArrAdd = New ArrayList
            myArrRemove = New ArrayList

            'Everyday I'm cleaning'
            FxAcl()

            ' For a file-system object FxAce returns at once, so both queues stay empty and the
            ' add and remove steps below change nothing.
            FxAce(inheritedLitem)

            AddQueuedItems()
            RemoveQueuedItems()

            'It would be weird if it wasn't needed, but it is worth a double check'
            FxAcl()

            ' Takes the FileSystemRule branch here, clearing IsAdded on each file-system rule left
            ' in the list.
            DeleteExediusItems()

        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' The rule list of the object given to the running call. Each overload clears the field of
    ''' the other kind, so a list of an earlier call is never used.
    ''' </summary>
    Private ReadOnly Property arrItems() As ArrayList
        Get
            ' Must only be read inside a CheckArrItems run: with neither field set, the access to
            ' myActDirSec.arrItems fails with a NullReferenceException.
            If myFsSec IsNot Nothing Then Return myFsSec.arrItems
            Return myActDirSec.arrItems
        End Get
    End Property
    ''' <summary>
    ''' Pairs every rule whose Text equals OrgLitem.Text (lower-cased in the current culture) with
    ''' every rule of that Text, in both orders. For each ordered pair IsMyAceEqualOrClean is tried
    ''' first, and ProcessAceChanges runs only when it returns False. Nothing is removed from
    ''' arrItems here, so the For Each enumeration stays valid while rules are queued or edited.
    ''' </summary>
    Private Sub FxAce(ByVal OrgLitem As myListViewItem)
        Dim MyLitem, SecLitem As myListViewItem
        Dim Idx As Integer
        Try
            ' The pairing below reads rights, object types and inheritance types of directory
            ' rules, which file-system rules do not have.
            If myFsSec IsNot Nothing Then Exit Sub
            ' Walks from the last item back to the first. The list is not shortened here, but
            ' order still matters, because later guards skip any MyLitem that an earlier pair has
            ' already put in myArrRemove.
            For Idx = (arrItems.Count - 1) To 0 Step -1
                MyLitem = arrItems.Item(Idx)
                If MyLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) = OrgLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                    For Each SecLitem In arrItems
                        If SecLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) = OrgLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) Then

                            ' True means one of the two CompareTo calls matched. The rights merge
                            ' is then skipped for this pair, even when CollidingACEs found no case
                            ' to act on. A False result, including one after a caught error, lets
                            ' ProcessAceChanges run.
                            If IsMyAceEqualOrClean(MyLitem, SecLitem) Then Continue For

                            'If two or more Aces apply the same right to the same object/property
                            'they are having ANOMALIES. Merge or trim them accordingly
                            ProcessAceChanges(MyLitem, SecLitem)
                        End If
                    Next
                End If

            Next
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Returns False without changes unless MyLitem is a newly added rule (IsAdded) and SecLitem is
    ''' a different, non-inherited rule with the same Text. Then two CompareTo calls on SecLitem's
    ''' rule decide. A match with True queues MyLitem as a twin; a match with False hands the pair
    ''' to CollidingACEs. With neither match it returns False.
    ''' </summary>
    Private Function IsMyAceEqualOrClean(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem) As Boolean
        Try
            ' Exit Function returns the Boolean default, False, so each guard lets the caller go
            ' on to ProcessAceChanges, which repeats these same guards.
            If MyLitem Is SecLitem Then Exit Function
            If MyLitem.ActiveDirectoryRule.IsAdded = False Then Exit Function

            If MyLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) <> _
                                 SecLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) Then Exit Function

            If SecLitem.ActiveDirectoryRule.IsInherited Then Exit Function

            'This means pot removal of it anyway
            If SecLitem.ActiveDirectoryRule.CompareTo(MyLitem.ActiveDirectoryRule, True) = True Then
                RemoveMyItem(MyLitem)
                Return True
            End If

            'A zero-A rule
            If SecLitem.ActiveDirectoryRule.CompareTo(MyLitem.ActiveDirectoryRule, False) = True Then
                ' SecLitem is already leaving the list, so any edit to it would be lost.
                ' CollidingACEs is skipped, and this pair leaves MyLitem unchanged and not queued.
                If myArrRemove.Contains(SecLitem) Then Return True
                CollidingACEs(MyLitem, SecLitem)
                Return True
            End If

        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' Called when CompareTo with False matched. It replaces SecLitem's inheritance type and queues
    ''' MyLitem, choosing by both rules' IsLimitToContainer and InheritanceType. Combinations not
    ''' covered below change nothing, for example MyLitem limited with All or Descendents while
    ''' SecLitem is not limited.
    ''' </summary>
    Private Sub CollidingACEs(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            'A zero-A rule
            If MyLitem.ActiveDirectoryRule.IsLimitToContainer AndAlso SecLitem.ActiveDirectoryRule.IsLimitToContainer Then
                ReplaceActiveDirectoryRights(SecLitem, _
                                            ActiveDirectorySecurityInheritance.SelfAndChildren)
                RemoveMyItem(MyLitem)
            ElseIf MyLitem.ActiveDirectoryRule.IsLimitToContainer = False AndAlso SecLitem.ActiveDirectoryRule.IsLimitToContainer = False Then
                ReplaceActiveDirectoryRights(SecLitem, _
                                            ActiveDirectorySecurityInheritance.All)
                RemoveMyItem(MyLitem)
            ElseIf MyLitem.ActiveDirectoryRule.IsLimitToContainer = True Then
                If MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.None Then
                    ReplaceActiveDirectoryRights(SecLitem, _
                                           ActiveDirectorySecurityInheritance.All)
                    RemoveMyItem(MyLitem)
                ElseIf MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.Children Then
                    If SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.None Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.SelfAndChildren)
                        RemoveMyItem(MyLitem)
                    ElseIf SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.Descendents Then
                        RemoveMyItem(MyLitem)
                    ElseIf SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.All Then
                        RemoveMyItem(MyLitem)
                    End If
                ElseIf MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.SelfAndChildren Then
                    If SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.None Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.SelfAndChildren)
                        RemoveMyItem(MyLitem)
                    ElseIf SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.Descendents Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.All)
                        RemoveMyItem(MyLitem)
                    ElseIf SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.All Then
                        RemoveMyItem(MyLitem)
                    End If
                End If
            ElseIf SecLitem.ActiveDirectoryRule.IsLimitToContainer = True Then
                If SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.None Then
                    ReplaceActiveDirectoryRights(SecLitem, _
                                           ActiveDirectorySecurityInheritance.All)
                    RemoveMyItem(MyLitem)
                ElseIf SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.Children Then
                    If MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.None Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.SelfAndChildren)
                        RemoveMyItem(MyLitem)
                    ElseIf MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.Descendents Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.Descendents)
                        RemoveMyItem(MyLitem)
                    ElseIf MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.All Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.All)
                        RemoveMyItem(MyLitem)
                    End If
                ElseIf SecLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.SelfAndChildren Then
                    If MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.None Then
                        RemoveMyItem(MyLitem)
                    ElseIf MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.Descendents Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.All)
                        RemoveMyItem(MyLitem)
                    ElseIf MyLitem.ActiveDirectoryRule.InheritanceType = ActiveDirectorySecurityInheritance.All Then
                        ReplaceActiveDirectoryRights(SecLitem, _
                                                    ActiveDirectorySecurityInheritance.All)
                        RemoveMyItem(MyLitem)
                    End If
                End If

            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try

    End Sub
    ''' <summary>
    ''' Repeats the guards of IsMyAceEqualOrClean, then requires the same AccessControlType, the
    ''' same ApplyTo and the same IsLimitToContainer before comparing rights. The eight steps run in
    ''' a fixed order, and each returns at once if MyLitem is already in myArrRemove. So once one
    ''' step queues MyLitem the rest do nothing, while a queued SecLitem does not stop them.
    ''' </summary>
    Private Sub ProcessAceChanges(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If MyLitem Is SecLitem Then Exit Sub
            If MyLitem.ActiveDirectoryRule.IsAdded = False Then Exit Sub

            If MyLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) <> _
                                 SecLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) Then Exit Sub

            If SecLitem.ActiveDirectoryRule.IsInherited Then Exit Sub

            ' If one of these checks fails with an error it returns False, so the pair is treated
            ' as matching on that point.
            If IsAccessTypeDifferent(MyLitem, SecLitem) Then Exit Sub
            If IsApplyToDifferent(MyLitem, SecLitem) Then Exit Sub
            If IsContainerLimitDifferent(MyLitem, SecLitem) Then Exit Sub

            ' The first two steps join rules of the same kind: generic with generic, or named
            ' rights with the same RightName. The next three trim a class, extended or property
            ' MyLitem against a generic SecLitem. The last three trim a class, extended or
            ' property SecLitem against a generic MyLitem.
            MergeGenericRights(MyLitem, SecLitem)
            MergeNamedRights(MyLitem, SecLitem)
            CheckClassRightVsGeneric(MyLitem, SecLitem)
            CheckExtendedRightVsGeneric(MyLitem, SecLitem)
            CheckPropertyRightVsGeneric(MyLitem, SecLitem)
            CheckGenericVsClassRight(MyLitem, SecLitem)
            CheckGenericVsExtendedRight(MyLitem, SecLitem)
            CheckGenericVsPropertyRight(MyLitem, SecLitem)
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' True only when the two AccessControlType values differ; Exit Function returns the default
    ''' False.
    ''' </summary>
    Private Function IsAccessTypeDifferent(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem) As Boolean
        Try
            If MyLitem.ActiveDirectoryRule.AccessControlType = SecLitem.ActiveDirectoryRule.AccessControlType Then Exit Function
            Return True
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' ApplyTo strings are compared lower-cased in the current culture, so a difference in case
    ''' alone does not block the merge.
    ''' </summary>
    Private Function IsApplyToDifferent(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem) As Boolean
        Try
            If MyLitem.ActiveDirectoryRule.ApplyTo.ToLower(Globalization.CultureInfo.CurrentCulture) = _
                                 SecLitem.ActiveDirectoryRule.ApplyTo.ToLower(Globalization.CultureInfo.CurrentCulture) Then Exit Function
            Return True
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Function
    Private Function IsContainerLimitDifferent(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem) As Boolean
        Try
            If MyLitem.ActiveDirectoryRule.IsLimitToContainer = SecLitem.ActiveDirectoryRule.IsLimitToContainer Then Exit Function
            Return True
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Function
    ''' <summary>
    ''' For two generic rules, tests whether MyLitem's rights add any bit to SecLitem's. If they do,
    ''' SecLitem is queued and MyLitem gets the rule returned for the OR of both. If not, MyLitem
    ''' adds nothing and is queued itself.
    ''' </summary>
    Private Sub MergeGenericRights(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub

            ' Example: SecLitem ReadProperty (16) and MyLitem WriteProperty (32) give 16 Or 32 =
            ' 48, not 16, so SecLitem is queued and MyLitem is rebuilt from 48. With SecLitem 48
            ' and MyLitem 16, 48 Or 16 = 48, so MyLitem is queued.
            If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights <> _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or MyLitem.ActiveDirectoryRule.ActiveDirectoryRights) Then
                RemoveMyItem(SecLitem)
                ' MyLitem keeps its item and its place in the list; only its rule is replaced with
                ' the one returned for the union.
                ReplaceActiveDirectoryRights(MyLitem, _
                    MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or SecLitem.ActiveDirectoryRule.ActiveDirectoryRights)
            Else
                RemoveMyItem(MyLitem)
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Same bit test and outcome as MergeGenericRights, but for two non-generic rules whose
    ''' RightName matches case-insensitively. Rules with different names are left to the steps
    ''' below.
    ''' </summary>
    Private Sub MergeNamedRights(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsGenericRight Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsGenericRight Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.RightName.ToLower(Globalization.CultureInfo.CurrentCulture) <> _
                    MyLitem.ActiveDirectoryRule.Right.RightName.ToLower(Globalization.CultureInfo.CurrentCulture) Then Exit Sub

            If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights <> _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or MyLitem.ActiveDirectoryRule.ActiveDirectoryRights) Then
                RemoveMyItem(SecLitem)
                ReplaceActiveDirectoryRights(MyLitem, _
                    MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or SecLitem.ActiveDirectoryRule.ActiveDirectoryRights)
            Else
                RemoveMyItem(MyLitem)
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' MyLitem holds a class right and SecLitem a generic one. If SecLitem's bits include all of
    ''' MyLitem's, MyLitem is queued. Otherwise, when SecLitem has one of CreateChild and
    ''' DeleteChild and MyLitem has the other, MyLitem's rule is replaced with the one returned for
    ''' that other bit.
    ''' </summary>
    Private Sub CheckClassRightVsGeneric(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsClassRight = False Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub

            If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or MyLitem.ActiveDirectoryRule.ActiveDirectoryRights) Then
                RemoveMyItem(MyLitem)
            ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.CreateChild) Then
                ' Example: SecLitem CreateChild (1) and MyLitem CreateChild Or DeleteChild (3). 1
                ' Or 3 = 3, which is not 1, so the first branch fails. SecLitem has CreateChild
                ' and MyLitem has DeleteChild, so MyLitem gets the rule returned for DeleteChild
                ' (2).
                If MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.DeleteChild) Then
                    ReplaceActiveDirectoryRights(MyLitem, ActiveDirectoryRights.DeleteChild)
                End If
            ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.DeleteChild) AndAlso _
                    MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.CreateChild) Then
                ReplaceActiveDirectoryRights(MyLitem, ActiveDirectoryRights.CreateChild)
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' MyLitem holds an extended right and SecLitem a generic one. If SecLitem carries the
    ''' ExtendedRight bit, MyLitem is queued. Failing that, a SecLitem with every GenericRead bit
    ''' moves a MyLitem holding WriteProperty to the rule returned for WriteProperty. A SecLitem
    ''' with every GenericWrite bit moves a MyLitem holding ReadProperty to the rule returned for
    ''' ReadProperty.
    ''' </summary>
    Private Sub CheckExtendedRightVsGeneric(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsExtendedRight = False Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub

            If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ExtendedRight) Then
                RemoveMyItem(MyLitem)
            ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.GenericRead) Then
                ' The test above holds only when SecLitem has every bit of GenericRead (131220),
                ' not just ReadProperty. For SecLitem ReadProperty alone, 16 Or 131220 = 131220,
                ' which is not 16, so this branch is skipped.
                If MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.WriteProperty) Then
                    ReplaceActiveDirectoryRights(MyLitem, ActiveDirectoryRights.WriteProperty)
                End If
            ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.GenericWrite) AndAlso _
                    MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty) Then
                ReplaceActiveDirectoryRights(MyLitem, ActiveDirectoryRights.ReadProperty)
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' MyLitem holds a property right and SecLitem a generic one. If SecLitem covers all of
    ''' MyLitem's bits, MyLitem is queued. Otherwise a MyLitem with both ReadProperty and
    ''' WriteProperty gets the rule returned for WriteProperty when SecLitem has ReadProperty.
    ''' Failing that, it gets the rule returned for ReadProperty when SecLitem has WriteProperty.
    ''' </summary>
    Private Sub CheckPropertyRightVsGeneric(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsPropertyRight = False Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub

            If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or MyLitem.ActiveDirectoryRule.ActiveDirectoryRights) Then
                RemoveMyItem(MyLitem)
            ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty) Then
                ' Example: SecLitem ReadProperty (16) and MyLitem ReadProperty Or WriteProperty
                ' (48). 16 Or 48 = 48, which is not 16, so the first branch fails. SecLitem has 16
                ' and MyLitem has 48, so MyLitem gets the rule returned for WriteProperty (32).
                If MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty Or ActiveDirectoryRights.WriteProperty) Then
                    ReplaceActiveDirectoryRights(MyLitem, ActiveDirectoryRights.WriteProperty)
                End If
            ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.WriteProperty) AndAlso _
                    MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty Or ActiveDirectoryRights.WriteProperty) Then
                ReplaceActiveDirectoryRights(MyLitem, ActiveDirectoryRights.ReadProperty)
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Same bit tests as CheckClassRightVsGeneric with the roles swapped: SecLitem holds the class
    ''' right and MyLitem the generic one. If MyLitem covers SecLitem, SecLitem is queued. Otherwise
    ''' SecLitem is not edited in place: a clone built for the remaining bit goes into myArrAdd and
    ''' the original is queued.
    ''' </summary>
    Private Sub CheckGenericVsClassRight(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsClassRight = False Then Exit Sub

            If MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or SecLitem.ActiveDirectoryRule.ActiveDirectoryRights) Then
                RemoveMyItem(SecLitem)
            ElseIf MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.CreateChild) Then
                If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.CreateChild Or ActiveDirectoryRights.DeleteChild) Then
                    ' The clone is queued before SecLitem is queued, so the original item leaves
                    ' the list and AddQueuedItems appends the new one.
                    ReplaceActiveDirectoryRights(SecLitem, SecLitem, ActiveDirectoryRights.DeleteChild)
                    RemoveMyItem(SecLitem)
                End If
            ElseIf MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.DeleteChild) AndAlso _
                    SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.CreateChild Or ActiveDirectoryRights.DeleteChild) Then
                ReplaceActiveDirectoryRights(SecLitem, SecLitem, ActiveDirectoryRights.CreateChild)
                RemoveMyItem(SecLitem)
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' MyLitem is generic and SecLitem holds an extended right. If MyLitem carries the
    ''' ExtendedRight bit, SecLitem is queued. Otherwise, when MyLitem has every GenericRead or
    ''' every GenericWrite bit, a SecLitem holding both ReadProperty and WriteProperty is swapped
    ''' for a clone built for the bit MyLitem lacks. A SecLitem holding only the covered bit is just
    ''' queued.
    ''' </summary>
    Private Sub CheckGenericVsExtendedRight(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsExtendedRight = False Then Exit Sub

            If MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ExtendedRight) Then
                RemoveMyItem(SecLitem)
            ElseIf MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.GenericRead) Then
                ' Example: MyLitem GenericRead (131220) and SecLitem ReadProperty Or WriteProperty
                ' (48). SecLitem is swapped for a clone built for WriteProperty (32) and queued.
                ' With SecLitem 16 alone, it is just queued.
                If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty Or ActiveDirectoryRights.WriteProperty) Then
                    ReplaceActiveDirectoryRights(SecLitem, SecLitem, ActiveDirectoryRights.WriteProperty)
                    RemoveMyItem(SecLitem)
                ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty) Then
                    RemoveMyItem(SecLitem)
                End If
            ElseIf MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.GenericWrite) Then
                If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty Or ActiveDirectoryRights.WriteProperty) Then
                    ReplaceActiveDirectoryRights(SecLitem, SecLitem, ActiveDirectoryRights.ReadProperty)
                    RemoveMyItem(SecLitem)
                ElseIf SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.WriteProperty) Then
                    RemoveMyItem(SecLitem)
                End If
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' MyLitem is generic and SecLitem holds a property right. SecLitem is queued when MyLitem
    ''' covers all its bits. Otherwise a SecLitem with both ReadProperty and WriteProperty is
    ''' swapped for a clone built for WriteProperty if MyLitem has ReadProperty, and failing that
    ''' for a clone built for ReadProperty if MyLitem has WriteProperty.
    ''' </summary>
    Private Sub CheckGenericVsPropertyRight(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem)
        Try
            If myArrRemove.Contains(MyLitem) Then Exit Sub
            If MyLitem.ActiveDirectoryRule.Right.IsGenericRight = False Then Exit Sub
            If SecLitem.ActiveDirectoryRule.Right.IsPropertyRight = False Then Exit Sub

            ' Example: MyLitem ReadProperty Or WriteProperty (48) and SecLitem ReadProperty (16).
            ' 48 Or 16 = 48, so SecLitem is queued.
            If MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or SecLitem.ActiveDirectoryRule.ActiveDirectoryRights) Then
                RemoveMyItem(SecLitem)
            ElseIf MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty) Then
                If SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                        (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty Or ActiveDirectoryRights.WriteProperty) Then
                    ReplaceActiveDirectoryRights(SecLitem, SecLitem, ActiveDirectoryRights.WriteProperty)
                    RemoveMyItem(SecLitem)
                End If
            ElseIf MyLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (MyLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.WriteProperty) AndAlso _
                    SecLitem.ActiveDirectoryRule.ActiveDirectoryRights = _
                    (SecLitem.ActiveDirectoryRule.ActiveDirectoryRights Or ActiveDirectoryRights.ReadProperty Or ActiveDirectoryRights.WriteProperty) Then
                ReplaceActiveDirectoryRights(SecLitem, SecLitem, ActiveDirectoryRights.ReadProperty)
                RemoveMyItem(SecLitem)
            End If
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Clears IsAdded on each rule still in the list, using the same myFsSec test as elsewhere to
    ''' pick the file-system or directory rule. Items already removed from the list keep their flag.
    ''' </summary>
    Private Sub DeleteExediusItems()
        Dim MyLitem As myListViewItem
        Try
            For Each MyLitem In arrItems
                If myFsSec IsNot Nothing Then
                    MyLitem.FileSystemRule.IsAdded = False
                Else
                    MyLitem.ActiveDirectoryRule.IsAdded = False
                End If
            Next
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Only queues the item. arrItems is untouched until RemoveQueuedItems, which keeps the
    ''' loops over arrItems valid. The same item can be queued more than once.
    ''' </summary>
    Private Sub RemoveMyItem(ByVal MyLitem As myListViewItem)
        Try
            myArrRemove.Add(MyLitem)
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Stores on the item the rule returned by its own rule's ReplaceActiveDirectoryRights for the
    ''' given rights, so the item keeps its place in the list. Every caller passes MyLitem.
    ''' </summary>
    Private Sub ReplaceActiveDirectoryRights(ByVal MyLitem As myListViewItem, ByVal RightToBlock As ActiveDirectoryRights)
        Try
            MyLitem.ActiveDirectoryRule = _
                    MyLitem.ActiveDirectoryRule.ReplaceActiveDirectoryRights(RightToBlock)
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Chosen by overload resolution when the second argument is an
    ''' ActiveDirectorySecurityInheritance value, as in CollidingACEs. It stores on the item the
    ''' rule returned by ReplaceInheritanceType.
    ''' </summary>
    Private Sub ReplaceActiveDirectoryRights(ByVal MyLitem As myListViewItem, ByVal inheritanceType As ActiveDirectorySecurityInheritance)
        Try
            MyLitem.ActiveDirectoryRule = _
                    MyLitem.ActiveDirectoryRule.ReplaceInheritanceType(inheritanceType)
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Builds a replacement for an existing item instead of editing it. The item is cloned, the
    ''' clone's rule is rebuilt for the given rights, marked not inherited and handed the clone
    ''' through SetPropsAndBind, and the clone is queued in myArrAdd. Each caller queues the
    ''' original for removal right after.
    ''' </summary>
    Private Sub ReplaceActiveDirectoryRights(ByVal MyLitem As myListViewItem, ByVal SecLitem As myListViewItem, ByVal RightToBlock As ActiveDirectoryRights)
        'Notice this has received an item parameter'
        Dim AddedLitem As myListViewItem
        Dim AddedRule As myActiveDirectoryAccessRule
        Try

            AddedLitem = DirectCast(MyLitem.Clone, myListViewItem)
            AddedRule = AddedLitem.ActiveDirectoryRule
            AddedRule = AddedRule.ReplaceActiveDirectoryRights(RightToBlock)
            ' Pairing skips inherited rules as SecLitem, so clearing IsInherited keeps the clone
            ' usable as SecLitem in a later CheckArrItems call.
            AddedRule.IsInherited = False
            AddedRule.SetPropsAndBind(AddedLitem)

            myArrAdd.Add(AddedLitem)
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Appends the clones in the order they were queued.
    ''' </summary>
    Private Sub AddQueuedItems()
        Dim MyLitem As myListViewItem
        Try
            'All aces are processed and need to be added.'
            For Each MyLitem In myArrAdd
                arrItems.Add(MyLitem)
            Next
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    Private Sub RemoveQueuedItems()
        Dim MyLitem As myListViewItem
        Try
            'All aces are processed and need to be removed.'
            For Each MyLitem In myArrRemove
                ' ArrayList.Remove drops the first equal entry and does nothing when none is left.
                ' An item queued several times is therefore removed once, and the extra entries
                ' have no effect.
                arrItems.Remove(MyLitem)
            Next
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
    ''' <summary>
    ''' Removes every rule that has an exact twin, judged by CompareTo with True, among other items
    ''' with the same Text. It edits arrItems directly, unlike the pairing steps.
    ''' </summary>
    Private Sub FxAcl()
        Dim MyLitem, SecLitem As myListViewItem
        Dim ItemToRemove As Boolean
        Dim Idx As Integer
        Try
            ' The outer loop runs backward, so removing the current item never shifts an index
            ' still to be visited. The inner For Each finishes before the removal, so its
            ' enumerator is never invalidated. Example with A, B and C matching each other at
            ' indexes 0 to 2: C is removed, then B, and A finds no twin left and stays.
            For Idx = (arrItems.Count - 1) To 0 Step -1
                MyLitem = arrItems.Item(Idx)
                ' Reset for each item; one match among the other items is enough to remove it.
                ItemToRemove = False
                For Each SecLitem In arrItems
                    If SecLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) = MyLitem.Text.ToLower(Globalization.CultureInfo.CurrentCulture) Then
                        If SecLitem IsNot MyLitem Then
                            ' The rule compared follows the object being cleaned: FileSystemRule
                            ' for a file-system object, ActiveDirectoryRule otherwise.
                            If myFsSec IsNot Nothing Then
                                If SecLitem.FileSystemRule.CompareTo(MyLitem.FileSystemRule, True) = True Then ItemToRemove = True
                            ElseIf SecLitem.ActiveDirectoryRule.CompareTo(MyLitem.ActiveDirectoryRule, True) = True Then
                                ItemToRemove = True
                            End If
                        End If
                    End If
                Next
                If ItemToRemove = True Then arrItems.Remove(MyLitem)
            Next
        Catch ex As Exception
            Dim myEx As New ErrControl(ex)
            myEx.FormErCon()
        End Try
    End Sub
End Class
End Namespace

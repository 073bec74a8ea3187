' Builds, once per instance, the connecting lines between drawn memberships, and lets SetWidth
' change the width of all of them. For each entry with a Parent, every entry whose DisName equals
' that parent's name, ignoring case, becomes the start of a DrawLine to the child, provided the
' two sides agree on their own parents. SetWidth relies on AsArray having built the list first.
Imports System
Imports System.Collections
Imports System.Globalization


Namespace AducPlus
Public Class DrawGetLines
    Private ArrDrawItems As ArrayList
    Private _MyLines As ArrayList
    '*** Main
    Public Sub SetWidth(ByVal sIsBold As Boolean)
        For Each dl As DrawLine In _MyLines
            dl.SetLineWidth(sIsBold)
        Next
    End Sub

    Default Public ReadOnly Property AsArray(ByVal sArrDrawItems As ArrayList) As ArrayList
        Get
            If _MyLines Is Nothing = True Then
                Me.ArrDrawItems = sArrDrawItems
                _MyLines = New ArrayList
                PopLines()
            End If
            Return _MyLines
        End Get
    End Property
    '*** Helper
    Private Sub PopLines()
        ' Matching is by name, not identity, so several drawn entries that share the parent's name
        ' each get a line to the same child.
        For Each myDrawAddMembership As DrawAddMembership In ArrDrawItems
            CreateLine(myDrawAddMembership)
        Next
    End Sub
    Private Sub CreateLine(Asub As DrawAddMembership)
        If Asub.Membership.Parent Is Nothing = True Then Exit Sub
        '************ Other Not Same
        CreateLineOther(Asub, Asub.Membership.Parent)
    End Sub
    Private Sub CreateLineOther(ByVal sSub As DrawAddMembership, ByVal sParent As AddMembership)
        For Each objOther As DrawAddMembership In ArrDrawItems
            CreateLineOther(sSub, sParent, objOther)
        Next
    End Sub
    Private Sub CreateLineOther(ByVal sSub As DrawAddMembership, ByVal sParent As AddMembership, sOther As DrawAddMembership)
        '*** Not Same : Return
        If sOther.Membership.DisName.ToLower(CultureInfo.CurrentCulture) <> sParent.DisName.ToLower(CultureInfo.CurrentCulture) Then Exit Sub
        '************ Other IS Parentless
        SetParentLess(sSub, sParent, sOther)
        SetAnyCase(sSub, sParent, sOther)
    End Sub
    ''' <summary>
    ''' Top-level case: both the matched entry and the child's parent have no Parent of their own.
    ''' </summary>
    Private Sub SetParentLess(sSub As DrawAddMembership, ByVal sParent As AddMembership, ByVal sOther As DrawAddMembership)
        If sOther.Membership.Parent Is Nothing = False Then Exit Sub
        If sParent.Parent Is Nothing = False Then Exit Sub
        _MyLines.Add(New DrawLine(sOther, sSub))
    End Sub
    ''' <summary>
    ''' Nested case: both have a Parent and those parents share a name; when only one side has a
    ''' Parent, neither method adds a line.
    ''' </summary>
    Private Sub SetAnyCase(sSub As DrawAddMembership, ByVal sParent As AddMembership, ByVal sOther As DrawAddMembership)
        '********** Other IS not ParentLess 
        If sOther.Membership.Parent Is Nothing = True Then Exit Sub
        If sParent.Parent Is Nothing = True Then Exit Sub
        '*** If Having Parent: then must have both Parent is same Parent as the Current Parent
        If sOther.Membership.Parent.DisName.ToLower(CultureInfo.CurrentCulture) <> sParent.Parent.DisName.ToLower(CultureInfo.CurrentCulture) = True Then Exit Sub
        '*** Moving Past ; Both have Parent and both are not Parentless, has Same Parent
        '*** AnyLine 
        _MyLines.Add(New DrawLine(sOther, sSub))
    End Sub

End Class
End Namespace

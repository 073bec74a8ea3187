' Builds, once per instance, the drawable entries for the form's memberships and flags them for
' colouring. The first AsArray read wraps each AddMembership in a DrawAddMembership, marks red
' each entry whose membership SFDrawCheckLoop reports as a loop, then marks orange any non-red
' entry whose DisName matches another non-red entry. The SetBold overloads change highlighting
' across the cached list, so AsArray must have been read first.
Imports System

Imports System.Collections


Namespace AducPlus
Public Class DrawGetItems
    Public Form As FormSecond
    Private MemberShips As DrawGetMemberShips
    Private ArrDrawItems As ArrayList
    '********* Main
    Public Sub SetBold(ByVal sIsBold As Boolean)
        For Each dd As DrawAddMembership In ArrDrawItems
            dd.SetBold(sIsBold)
        Next
    End Sub
    ''' <summary>
    ''' Matches by AdsPath, so every drawn copy of the same object changes together.
    ''' </summary>
    Public Sub SetBold(ByVal sIsBold As Boolean, ByVal sDrawData As DrawAddMembership)
        For Each dd As DrawAddMembership In ArrDrawItems
            If dd.lItem.AdsPath = sDrawData.lItem.AdsPath = True Then
                dd.SetBold(sIsBold)
            End If
        Next
    End Sub
    Default Public ReadOnly Property AsArray(sForm As FormSecond, ByVal sMemberShips As DrawGetMemberShips) As ArrayList
        Get
            If ArrDrawItems Is Nothing = True Then
                Me.Form = sForm
                Me.MemberShips = sMemberShips
                ArrDrawItems = New ArrayList
                BuildDraws()
                ' Red must be set before the orange pass, because orange skips any pair that has a
                ' red member.
                SetColorThatColideWithCorrect()
                Me.SetRedForLoop()
            End If
            Return ArrDrawItems
        End Get
    End Property
    Private Sub BuildDraws()
        For Each FirstmodeMembers As AddMembership In MemberShips.AsArray(Form)
            ArrDrawItems.Add(New DrawAddMembership(Form.InheritedItem.AddDomain, FirstmodeMembers))
        Next
    End Sub

    Private Sub SetColorThatColideWithCorrect()
        For Each dd As DrawAddMembership In ArrDrawItems
            SetColor(dd)
        Next
    End Sub
    Private Sub SetColor(ByVal sF As DrawAddMembership)
        Dim objColider As New SFDrawCheckLoop(sF.Membership)
        If objColider.IsLoop = False Then Exit Sub
        sF.IsRed = True
    End Sub

    Private Sub SetRedForLoop()
        For Each objDrawAddMembership As DrawAddMembership In ArrDrawItems
            SetOrangeIFElem(objDrawAddMembership)
        Next
    End Sub

    Private Sub SetOrangeIFElem(ByVal sM As DrawAddMembership)
        For Each objNextDrawAddMembership As DrawAddMembership In ArrDrawItems
            DoRedForLoop(sM, objNextDrawAddMembership)
        Next
    End Sub
    ''' <summary>
    ''' The name comparison ignores case under the current culture; for entries named A, a and B
    ''' with none red, the first two turn orange and B stays plain.
    ''' </summary>
    Private Sub DoRedForLoop(ByVal sD As DrawAddMembership, ByVal sN As DrawAddMembership)
        '*** Same item : Return
        If sD Is sN = True Then Exit Sub
        '*** Not Same Then Return
        If sN.Membership.DisName.ToLower(System.Globalization.CultureInfo.CurrentCulture) <> sD.Membership.DisName.ToLower(System.Globalization.CultureInfo.CurrentCulture) = True Then Exit Sub
        '*** If sD is Red then return
        If sD.IsRed = True Then Exit Sub
        '*** If sN is Red then return 
        If sN.IsRed = True Then Exit Sub
        sD.IsOrange = True
    End Sub
End Class
End Namespace

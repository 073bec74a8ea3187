' Collects enabled user accounts nested under a group, up to a maximum given by the caller, by
' recursing through member lists from the root group. DoAddMember expands each group not already
' walked, and DoAddMemberFps tries to list each member before recursing into it. Once the list
' reaches _MaxSearched, every later call returns at once.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class ADEffMemberMax

    '| Constructor for group-member/forgn-security-prinicipa="s-1-5-21-512"
    Sub New(ByVal strAdsPath As String, sIntMaxSearched As Integer)

        _AdsPath = strAdsPath
        _MaxSearched = sIntMaxSearched
        _DisName = New ADDomain().GetDistNameFromAdsPath(_AdsPath)
        DoAddMember(New AddMember(_DisName, Nothing))

    End Sub



    Private Sub DoAddMember(ByVal sFPS As AddMember)

        If IsDeslikeInGroupsDone(sFPS) Then Exit Sub
        If IsNotGroup(sFPS) Then Exit Sub
        If IsSidWellKnown(sFPS) Then Exit Sub

        _GroupsDone.Add(sFPS)

        For Each Dis As String In sFPS.Members()
            DoAddMemberFps(New AddMember(Dis, sFPS))
        Next
    End Sub

    Private Sub DoAddMemberFps(ByVal cFps As AddMember)
        ' Example: with a maximum of 2, after two users are collected no further member is listed
        ' or expanded. A maximum of 0 or less collects nothing.
        If LoopCounterOfEffectiveMembersReached() Then Exit Sub
        DoAddOneMemberInList(cFps)
        ' Members are passed on unconverted; DoAddMember ignores anything that is not a group.
        DoAddMember(cFps)
    End Sub


    ReadOnly Property EffectiveMembersAsItems As ArrayList
        Get
            Dim Al As New ArrayList
            For Each Dis As AddMember In _EffectiveMembersAddMembers
                Al.Add(Dis.lItem)
                ' Close runs on each entry right after its item is taken, inside the same loop.
                Dis.Close()
            Next

            Return Al
        End Get
    End Property


    Private Function IsDeslikeInGroupsDone(ByVal cFPS As AddMember) As Boolean
        For Each CAdm As AddMember In _GroupsDone
            If CAdm.DisName.ToLower(CultureInfo.CurrentCulture) = cFPS.DisName.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function


    Private Function IsNotGroup(ByVal cFPS As AddMember) As Boolean

        If cFPS.IsGroup Then Exit Function
        Return True

    End Function

    Private Function IsSidWellKnown(ByVal sFps As AddMember) As Boolean
        For Each sid As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
            If sFps.DisName.ToLower(CultureInfo.CurrentCulture).Contains(sid.SID.ToLower(CultureInfo.CurrentCulture) & Separators.disNameADidentifier) Then Return True
        Next
    End Function

    Private Function LoopCounterOfEffectiveMembersReached() As Boolean
        If _EffectiveMembersAddMembers.Count >= _MaxSearched Then Return True
    End Function

    Private Function IsDisabled(ByVal cFPS As AddMember) As Boolean

        If cFPS.IsEnabled Then Exit Function
        Return True

    End Function

    ' | Exeptions |
    Private Sub DoAddOneMemberInList(ByVal sFPS As AddMember)

        ' Only new, enabled users get listed. IsUser returns True for anything that is not a user,
        ' so groups drop out here, though the caller still expands them.
        If IsALreadyInEffectiveMembers(sFPS) Then Exit Sub
        If IsUser(sFPS) Then Exit Sub
        If IsDisabled(sFPS) Then Exit Sub

        _EffectiveMembersAddMembers.Add(sFPS)
    End Sub


    Private Function IsALreadyInEffectiveMembers(ByVal newMember As AddMember) As Boolean

        For Each mem As AddMember In _EffectiveMembersAddMembers
            If mem.DisName.ToLower(CultureInfo.CurrentCulture) = newMember.DisName.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next

    End Function

    ''' <summary>
    ''' Inverted by name: returns False for users and True for every other object.
    ''' </summary>
    Private Function IsUser(ByVal adm As AddMember) As Boolean

        If adm.IsUser Then Exit Function
        Return True

    End Function
    Private ReadOnly _AdsPath, _DisName As String
    Private ReadOnly _EffectiveMembersAddMembers As New ArrayList
    Private ReadOnly _GroupsDone As New ArrayList
    Private ReadOnly _MaxSearched As Integer
End Class
End Namespace

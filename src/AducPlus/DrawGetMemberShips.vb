' Fetches the effective memberships of the form's inherited item once and returns that list on
' every later read. The form type picks a member-of lookup or a members lookup with the flag False
' or True.
Namespace AducPlus
Public Class DrawGetMemberShips
    Private aForm As FormSecond
    Private aADEffMembers As ADEffMemberShips
    Default Overloads ReadOnly Property AsArray(ByVal sForm As FormSecond) As ArrayList
        Get
            Init(sForm)            
            Return aADEffMembers.EffectiveMemberships
        End Get
    End Property

    Private Sub Init(ByVal sForm As AducPlus.FormSecond)
        ' A helper that already exists means the query has run, so any form passed later is
        ' ignored.
        If aADEffMembers Is Nothing = False Then Exit Sub

        aForm = sForm
        aADEffMembers = New ADEffMemberShips(aForm.InheritedItem.AdsPath, Nothing, Nothing)

        Me.Set()
    End Sub
    ''' <summary>
    ''' When the form type matches none of the three cases, no query runs.
    ''' </summary>
    Private Sub [Set]()
        If aForm.FormType.TypeIsDrawAndMemberOfs Then
            aADEffMembers.MemberOfs()
        ElseIf aForm.FormType.TypeIsDrawAndmembers Then
            aADEffMembers.Members(False)
        ElseIf aForm.FormType.TypeIsDrawAndmembersIncFDomains Then
            aADEffMembers.Members(True)
        End If
    End Sub
End Class
End Namespace

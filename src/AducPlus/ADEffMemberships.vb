' Builds a list of membership edges, each a name paired with the entry it was reached from and a
' distance from the starting object, in either direction. The constructor only prepares the root
' entry at distance 0. MemberOfs then walks memberOf lists upward and Members walks member lists
' downward, both appending to the one list that EffectiveMemberships exposes. An edge is dropped
' when the same name was already reached from the same parent, or when it matches the optional
' excluded pair of name and parent.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class ADEffMemberShips

    ''' <summary>
    ''' Converts the exclusion path lazily and caches the result. A Nothing path yields Nothing,
    ''' which turns the exclusion check off.
    ''' </summary>
    ReadOnly Property ExcludeDisname As String
        Get
            If _ExcludeAdsPath Is Nothing Then Exit Property
            If _ExcludeDisname Is Nothing Then _ExcludeDisname = New ADDomain().GetDistNameFromAdsPath(_ExcludeAdsPath)
            Return _ExcludeDisname
        End Get
    End Property
    ReadOnly Property ExcludedParentDisname As String
        Get
            If _ExcludedParentAdspath Is Nothing Then Exit Property
            If _ExcludedParenthDisname Is Nothing Then _ExcludedParenthDisname = New ADDomain().GetDistNameFromAdsPath(_ExcludedParentAdspath)
            Return _ExcludedParenthDisname
        End Get
    End Property
    '| Constructor for group-member/forgn-security-prinicipa="s-1-5-21-512"
    Sub New(ByVal strAdsPath As String, ByVal sExludeAdsPath As String, ByVal sExcludedParentAdspath As String)
        _AdsPath = strAdsPath
        _ExcludeAdsPath = sExludeAdsPath
        _ExcludedParentAdspath = sExcludedParentAdspath
        _ObjectDisname = New ADDomain().GetDistNameFromAdsPath(_AdsPath)
        _firstMembership = New AddMembership(_ObjectDisname, 0)
    End Sub

    ''' <summary>
    ''' The root goes through the same checks as any other entry, and the results are appended to
    ''' the list already held, so calling this after Members extends that list rather than replacing
    ''' it.
    ''' </summary>
    Public Sub MemberOfs()
        DoAddMembership(_firstMembership)
    End Sub

    Private Sub DoAddMembership(ByVal sNewMembership As AddMembership)
        If IsMemberShipParentDoubled(sNewMembership) Then Exit Sub
        If IsMemberShipParentNOTMeetExclusionCriteria(sNewMembership) Then Exit Sub
        _EffectiveMemberships.Add(sNewMembership)

        DoAddMemberships(sNewMembership)

    End Sub

    Private Sub DoAddMemberships(ByVal sNewMembership As AddMembership)

        ' The entry is already listed when a loop is reported; only the walk beyond it stops.
        If LoopDetected(sNewMembership) Then Exit Sub

        For Each Dis As String In sNewMembership.MemberOf
            ' Each parent group is one step further away: the root is 0, its direct groups are 1,
            ' and their groups are 2.
            DoAddMembership(New AddMembership(Dis, _firstMembership, sNewMembership, sNewMembership.DistanceNumber + 1))
        Next
    End Sub

    ''' <summary>
    ''' The flag is stored in a field and read by the foreign-domain checks during this walk;
    ''' MemberOfs never reads it.
    ''' </summary>
    Public Sub Members(ByVal sIncludeForeignDomainMembers As Boolean)
        _IncludeForeignDomainMembers = sIncludeForeignDomainMembers
        DoAddMemberMembership(_firstMembership)
    End Sub
    Private Sub DoAddMemberMembership(ByVal sNewMembership As AddMembership)

        If IsMemberShipParentDoubled(sNewMembership) Then Exit Sub
        If IsMemberShipParentNOTMeetExclusionCriteria(sNewMembership) Then Exit Sub
        ' Order matters here: entries with no domain are dropped first, so the next check can
        ' safely read Domain.DnsDomain when foreign members are excluded.
        If IsMembershipForeignDomainGroupNeedsSkipped(sNewMembership) Then Exit Sub
        If IsMembershipForeignDomainNeedSkipped(sNewMembership) Then Exit Sub

        _EffectiveMemberships.Add(sNewMembership)
        DoAddMemberMemberships(sNewMembership)
    End Sub
    Private Sub DoAddMemberMemberships(ByVal sNewMembership As AddMembership)

        If LoopDetected(sNewMembership) Then Exit Sub
        ' Users are listed but never expanded, and well-known SID principals are not expanded
        ' either.
        If IsUser(sNewMembership) Then Exit Sub
        If IsSidWellKnown(sNewMembership) Then Exit Sub

        For Each Dis As String In sNewMembership.Members()
            ' The new entry is converted with ConvertFromFPS before the checks run, so both the
            ' checks and the list see the converted entry.
            DoAddMemberMembership(New AddMembership(Dis, _firstMembership, sNewMembership, sNewMembership.DistanceNumber + 1).ConvertFromFPS)
        Next
    End Sub

    ReadOnly Property EffectiveMemberships As ArrayList
        Get
            Return _EffectiveMemberships
        End Get
    End Property

    Private Function LoopDetected(ByVal sNewMemberShip As AddMembership) As Boolean
        Dim LOC As New SFDrawCheckLoop(sNewMemberShip)
        If LOC.IsLoop Then Return True
    End Function

    ''' <summary>
    ''' True only when both exclusion names are set, the entry has a parent, and both its name and
    ''' its parent's name match case-insensitively. That cuts one edge and everything reached
    ''' through it.
    ''' </summary>
    Private Function IsMemberShipParentNOTMeetExclusionCriteria(ByVal sNewMemberShip As AddMembership) As Boolean

        If ExcludeDisname Is Nothing Then Exit Function
        If ExcludedParentDisname Is Nothing Then Exit Function
        If sNewMemberShip.Parent Is Nothing Then Exit Function

        If sNewMemberShip.DisName.ToLower(CultureInfo.CurrentCulture) <> ExcludeDisname.ToLower(CultureInfo.CurrentCulture) Then Exit Function
        If sNewMemberShip.Parent.DisName.ToLower(CultureInfo.CurrentCulture) <> ExcludedParentDisname.ToLower(CultureInfo.CurrentCulture) Then Exit Function

        Return True
    End Function

    ''' <summary>
    ''' Name and parent name are compared case-insensitively. Entries without a parent never count
    ''' as duplicates, and a group reached through two different parents is listed once per parent.
    ''' </summary>
    Private Function IsMemberShipParentDoubled(ByVal sNewMembership As AddMembership) As Boolean
        For Each sMemberShip As AddMembership In _EffectiveMemberships
            If sMemberShip.Parent Is Nothing OrElse sNewMembership.Parent Is Nothing Then Continue For
            If sMemberShip.DisName.ToLower(CultureInfo.CurrentCulture) = sNewMembership.DisName.ToLower(CultureInfo.CurrentCulture) Then
                If sMemberShip.Parent.DisName.ToLower(CultureInfo.CurrentCulture) = sNewMembership.Parent.DisName.ToLower(CultureInfo.CurrentCulture) Then
                    Return True
                End If
            End If
        Next
    End Function

    Private Function IsUser(ByVal sNewMembership As AddMembership) As Boolean
        If sNewMembership.IsGroup Then Exit Function
        Return True
    End Function

    Private Function IsMembershipForeignDomainGroupNeedsSkipped(ByVal sFps As AddMembership) As Boolean
        If _IncludeForeignDomainMembers Then Exit Function
        If sFps.Domain Is Nothing Then
            Return True
        End If
    End Function

    ' | Exeptions |

    Private Function IsSidWellKnown(ByVal sFps As AddMembership) As Boolean
        For Each sid As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
            If sFps.DisName.ToLower(CultureInfo.CurrentCulture).Contains(sid.SID.ToLower(CultureInfo.CurrentCulture) & Separators.disNameADidentifier) Then Return True
        Next
    End Function

    ''' <summary>
    ''' Compares the entry's DNS domain with the root entry's; any difference skips the entry unless
    ''' foreign members were requested.
    ''' </summary>
    Private Function IsMembershipForeignDomainNeedSkipped(ByVal sFPS As AddMembership) As Boolean
        If _IncludeForeignDomainMembers Then Exit Function
        If _firstMembership.Domain.DnsDomain = sFPS.Domain.DnsDomain Then Exit Function
        Return True
    End Function

    Private ReadOnly _EffectiveMemberships As New ArrayList, _firstMembership As AddMembership
    Private ReadOnly _AdsPath, _ObjectDisname As String
    Private ReadOnly _ExcludeAdsPath, _ExcludedParentAdspath As String
    Private _ExcludeDisname, _ExcludedParenthDisname As String
    Private _IncludeForeignDomainMembers As Boolean
End Class
End Namespace

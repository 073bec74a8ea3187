' Collects every group an object belongs to, directly or through nesting, by following memberOf
' lists upward from the object's distinguished name. A constructor resolves that name and calls
' DoAddMemberOf, which walks the root's own memberOf entries without listing the root itself.
' DoAddMemberOfField lists each group and recurses into its memberOf. The single
' _EffectiveMemberOf list serves as both result and visited set, and the properties filter it by
' group type on each read.
Imports System.Globalization

Namespace AducPlus
Public Class ADEffMemberOf
    '| Constructor for group-member/forgn-security-prinicipa="s-1-5-21-512"
    Sub New(ByVal strAdsPath As String)
        _AdsPath = strAdsPath
        _DisName = New ADDomain().GetDistNameFromAdsPath(_AdsPath)
        DoAddMemberOf(New AddGroup(_DisName, Nothing))
    End Sub

    '| Constructor user-objects
    Sub New(ByVal strAdsPath As String, ByVal sArrMemberOf As ArrayList)
        _AdsPath = strAdsPath
        _DisName = New ADDomain().GetDistNameFromAdsPath(_AdsPath)
        DoAddMemberOf(New AddGroup(_DisName, sArrMemberOf, Nothing))
    End Sub

    Private Sub DoAddMemberOf(ByVal sAddGroup As AddGroup)
        For Each strDisName2 As String In sAddGroup.MemberOf
            DoAddMemberOfField(New AddGroup(strDisName2, sAddGroup))
        Next
    End Sub

    ''' <summary>
    ''' A group is added before its parents are walked, so groups that contain each other stop the
    ''' walk when it returns to a name already listed.
    ''' </summary>
    Private Sub DoAddMemberOfField(ByVal sAddGroup As AddGroup)
        If IsDisnameAlreadyInList(sAddGroup) Then Exit Sub

        _EffectiveMemberOf.Add(sAddGroup)
        For Each strDisName As String In sAddGroup.MemberOf
            DoAddMemberOfField(New AddGroup(strDisName, sAddGroup))
        Next
    End Sub

    ''' <summary>
    ''' Default property. The flags combine as follows: security only keeps security groups,
    ''' distribution only keeps distribution groups, both True keeps a group of either type, and
    ''' both False keeps every group. A group of neither type is kept only when both flags are
    ''' False.
    ''' </summary>
    Default ReadOnly Property EffectiveMemberOfAsAddGroups(ByVal sIsSecurityOnly As Boolean, _
                                                   ByVal sIsDistributionOnly As Boolean) As ArrayList
        Get
            Dim Al As New ArrayList
            For Each cAddGroup As AddGroup In _EffectiveMemberOf
                If sIsSecurityOnly AndAlso cAddGroup.IsSecurityGroup Then
                    Al.Add(cAddGroup)
                ElseIf sIsDistributionOnly AndAlso cAddGroup.IsDistributionGroup Then
                    Al.Add(cAddGroup)
                ElseIf Not sIsSecurityOnly AndAlso Not sIsDistributionOnly Then
                    Al.Add(cAddGroup)
                End If
            Next
            Return Al
        End Get
    End Property

    ''' <summary>
    ''' Applies the same flag rules as the default property but returns only the count.
    ''' </summary>
    ReadOnly Property EffectiveMemberOfAsNumber(ByVal sIsSecurityOnly As Boolean, _
                                                   ByVal sIsDistributionOnly As Boolean) As Integer
        Get
            Dim Al As New ArrayList
            For Each cAddGroup As AddGroup In _EffectiveMemberOf
                If sIsSecurityOnly AndAlso cAddGroup.IsSecurityGroup Then
                    Al.Add(cAddGroup)
                ElseIf sIsDistributionOnly AndAlso cAddGroup.IsDistributionGroup Then
                    Al.Add(cAddGroup)
                ElseIf Not sIsSecurityOnly AndAlso Not sIsDistributionOnly Then
                    Al.Add(cAddGroup)
                End If
            Next
            Return Al.Count
        End Get
    End Property
    ''' <summary>
    ''' Ignores the group-type flags and returns one SID per collected group, in walk order.
    ''' </summary>
    ReadOnly Property EffectiveMemberOfAsSIDs() As ArrayList
        Get
            Dim al As New ArrayList
            For Each adm As AddGroup In _EffectiveMemberOf
                al.Add(adm.SID)
            Next
            Return al
        End Get
    End Property

    ''' <summary>
    ''' Builds a delimiter-led list of domain-qualified names under the same flag rules. For groups
    ''' G1 and G2 with ";" it builds ";G1;G2" and then strips the first delimiter to give "G1;G2".
    ''' An empty result skips the replace and is returned as it is.
    ''' </summary>
    ReadOnly Property EffectiveMemberOfAsDomainSamAccountNamesString(ByVal strDelimiter As String, _
                                                    ByVal sIsSecurityOnly As Boolean, _
                                                   ByVal sIsDistributionOnly As Boolean) As String

        Get
            Dim strEMOAsDomSada As String = String.Empty
            For Each cAddGroup As AddGroup In _EffectiveMemberOf
                If sIsSecurityOnly AndAlso cAddGroup.IsSecurityGroup Then
                    strEMOAsDomSada &= strDelimiter & cAddGroup.DomainSamAccountName
                ElseIf sIsDistributionOnly AndAlso cAddGroup.IsDistributionGroup Then
                    strEMOAsDomSada &= strDelimiter & cAddGroup.DomainSamAccountName
                ElseIf Not sIsSecurityOnly AndAlso Not sIsDistributionOnly Then
                    strEMOAsDomSada &= strDelimiter & cAddGroup.DomainSamAccountName
                End If
            Next
            If strEMOAsDomSada.Length > 0 Then strEMOAsDomSada = Replace(strEMOAsDomSada, strDelimiter, String.Empty, 1, 1)
            Return strEMOAsDomSada
        End Get
    End Property
    ''' <summary>
    ''' Returns one item per kept group, built by the group's indexer for the given list view.
    ''' </summary>
    ReadOnly Property EffectiveMemberOfAsItems(ByVal slView As myListView, _
                                                   ByVal sIsSecurityOnly As Boolean, _
                                                  ByVal sIsDistributionOnly As Boolean) As ArrayList

        Get
            Dim Al As New ArrayList
            For Each cAddGroup As AddGroup In _EffectiveMemberOf
                If sIsSecurityOnly AndAlso cAddGroup.IsSecurityGroup Then
                    Al.Add(cAddGroup(slView))
                ElseIf sIsDistributionOnly AndAlso cAddGroup.IsDistributionGroup Then
                    Al.Add(cAddGroup(slView))
                ElseIf Not sIsSecurityOnly AndAlso Not sIsDistributionOnly Then
                    Al.Add(cAddGroup(slView))
                End If
            Next
            Return Al
        End Get
    End Property
    ''' <summary>
    ''' Names are matched case-insensitively with the current culture; falling off the end returns
    ''' False.
    ''' </summary>
    Private Function IsDisnameAlreadyInList(ByVal sFPS As AddGroup) As Boolean
        For Each cFPS As AddGroup In _EffectiveMemberOf
            If cFPS.DisName.ToLower(CultureInfo.CurrentCulture) = sFPS.DisName.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function


    Private ReadOnly _AdsPath As String, _DisName As String
    Private ReadOnly _EffectiveMemberOf As New ArrayList
End Class
End Namespace

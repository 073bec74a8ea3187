' Collects the effective, nested members of a group by walking its member lists recursively from a
' starting distinguished name. Each constructor resolves the root's distinguished name and starts
' DoAddMember, which marks a group as walked and hands each of its members to DoAddMemberFps.
' DoAddMemberFps lists the member and then recurses into its converted form. Two lists are shared:
' _GroupsDone stops a group from being expanded twice, and _EffectiveMembersAddMembers holds the
' unique results. The read-only properties filter those results by domain on each read.
Imports System.Globalization
Imports Localization

Namespace AducPlus
Public Class ADEffMember
    '| Constructor for group-member/forgn-security-prinicipa="s-1-5-21-512"
    Sub New(ByVal strAdsPath As String)
        _AdsPath = strAdsPath
        _DisName = New ADDomain().GetDistNameFromAdsPath(_AdsPath)
        DoAddMember(New AddMember(_DisName, Nothing))
    End Sub

    '| Constructor to get Members from attibute member
    Sub New(ByVal strAdsPath As String, ByVal sArrDisNamesMembers As ArrayList)
        _AdsPath = strAdsPath
        _DisName = New ADDomain().GetDistNameFromAdsPath(_AdsPath)
        DoAddMember(New AddMember(_DisName, sArrDisNamesMembers, Nothing))
    End Sub

    ''' <summary>
    ''' The guards run in order: a group already walked, a non-group or a well-known SID ends the
    ''' branch. The group is marked done before its members are walked, so a nesting cycle that
    ''' leads back to it stops at the first guard instead of recursing forever.
    ''' </summary>
    Private Sub DoAddMember(ByVal sFPS As AddMember)

        If IsDeslikeInGroupsDone(sFPS) Then Exit Sub
        If IsNotGroup(sFPS) Then Exit Sub
        If IsSidWellKnown(sFPS) Then Exit Sub

        _GroupsDone.Add(sFPS)

        For Each Dis As String In sFPS.Members()
            DoAddMemberFps(New AddMember(Dis, sFPS))
        Next
    End Sub

    ''' <summary>
    ''' The member is listed in its unconverted form, while the object returned by ConvertFromFPS is
    ''' what gets expanded. A non-group member is listed here and then dropped by DoAddMember's
    ''' guard.
    ''' </summary>
    Private Sub DoAddMemberFps(ByVal cFps As AddMember)

        DoAddOneMemberInList(cFps)
        DoAddMember(cFps.ConvertFromFPS)
    End Sub


    ''' <summary>
    ''' Default property: counts the collected members that pass the domain filter, so passing True
    ''' counts every collected member.
    ''' </summary>
    Default ReadOnly Property EffectiveMembersAsNumber(ByVal sIsIncludeForeignDomains As Boolean) As Integer
        Get
            Dim Al As New ArrayList
            For Each Dis As AddMember In _EffectiveMembersAddMembers
                If Not IsDisnameInForeignDomain(Dis, sIsIncludeForeignDomains) Then
                    Al.Add(Dis)
                End If
            Next
            Return Al.Count
        End Get
    End Property
    ReadOnly Property EffectiveMembersAsDomainSamAccountNamesString(ByVal sIsIncludeForeignDomains As Boolean) As String
        Get
            Dim strEMOString As String = String.Empty
            For Each Dis As AddMember In _EffectiveMembersAddMembers
                If Not IsDisnameInForeignDomain(Dis, sIsIncludeForeignDomains) Then
                    ' Each kept name is prefixed with the delimiter, so for names A and B the
                    ' string builds as delimiter, A, delimiter, B.
                    strEMOString &= Helpers.Delimiters.SettingInstringDelimiter & Dis.DomainSamAccountName
                End If
            Next
            ' Replacing only the first occurrence strips the leading delimiter, leaving A,
            ' delimiter, B. The If fallback turns a Nothing result into an empty string.
            strEMOString = Replace(strEMOString, Helpers.Delimiters.SettingInstringDelimiter, String.Empty, 1, 1)
            Return If(strEMOString, String.Empty)
        End Get
    End Property
    ReadOnly Property EffectiveMembersAsItems(ByVal sIsIncludeForeignDomains As Boolean) As ArrayList
        Get
            Dim Al As New ArrayList
            For Each Dis As AddMember In _EffectiveMembersAddMembers
                If Not IsDisnameInForeignDomain(Dis, sIsIncludeForeignDomains) Then
                    Al.Add(Dis.lItem)
                End If
            Next
            Return Al
        End Get
    End Property


    ReadOnly Property EffectiveMembersAsItems(ByVal slView As myListView, ByVal sIsIncludeForeignDomains As Boolean) As ArrayList
        Get
            Dim Al As New ArrayList
            For Each Dis As AddMember In _EffectiveMembersAddMembers
                If Not IsDisnameInForeignDomain(Dis, sIsIncludeForeignDomains) Then
                    Al.Add(Dis(slView))
                End If
            Next
            Return Al
        End Get
    End Property

    ReadOnly Property EffectiveMembersAddMembers(ByVal sIsIncludeForeignDomains As Boolean) As ArrayList
        Get
            Dim Al As New ArrayList
            For Each Dis As AddMember In _EffectiveMembersAddMembers
                If Not IsDisnameInForeignDomain(Dis, sIsIncludeForeignDomains) Then Al.Add(Dis)
            Next
            Return Al
        End Get
    End Property


    ''' <summary>
    ''' Both names are lowercased with the current culture before comparing; falling off the end
    ''' returns False.
    ''' </summary>
    Private Function IsDeslikeInGroupsDone(ByVal cFPS As AddMember) As Boolean
        For Each CAdm As AddMember In _GroupsDone
            If CAdm.DisName.ToLower(CultureInfo.CurrentCulture) = cFPS.DisName.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
    End Function

    ''' <summary>
    ''' Returns False when foreign domains are included or when the member's domain name equals the
    ''' root object's; True marks a member to leave out.
    ''' </summary>
    Private Function IsDisnameInForeignDomain(ByVal sDis As AddMember, ByVal sIsIncludeForeignDomains As Boolean) As Boolean
        If sIsIncludeForeignDomains Then Exit Function
        Dim x As String = New ADDomain().GetDomainFromPath(_DisName).DomainName
        Dim y As String = New ADDomain().GetDomainFromPath(sDis.DisName).DomainName
        If x = y Then Exit Function
        Return True
    End Function


    ' | Exeptions |
    Private Sub DoAddOneMemberInList(ByVal sFPS As AddMember)

        If IsALreadyInList(sFPS) Then Exit Sub
        _EffectiveMembersAddMembers.Add(sFPS)
    End Sub

    Private Function IsNotGroup(ByVal cFPS As AddMember) As Boolean
        If cFPS.IsGroup Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' True when the lowercased name contains any known foreign principal SID followed by the
    ''' separator; such principals are not expanded.
    ''' </summary>
    Private Function IsSidWellKnown(ByVal sFps As AddMember) As Boolean
        For Each sid As AddKnownSids In Arrs.ArrKnownForeignPrincipals()
            If sFps.DisName.ToLower(CultureInfo.CurrentCulture).Contains(sid.SID.ToLower(CultureInfo.CurrentCulture) & Separators.disNameADidentifier) Then Return True
        Next
    End Function

    ''' <summary>
    ''' Keeps the result list free of duplicates by a case-insensitive name match, so a user reached
    ''' through two nested groups is listed once.
    ''' </summary>
    Private Function IsALreadyInList(ByVal newMember As AddMember) As Boolean

        For Each mem As AddMember In _EffectiveMembersAddMembers
            If mem.DisName.ToLower(CultureInfo.CurrentCulture) = newMember.DisName.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next

    End Function

    Private ReadOnly _AdsPath, _DisName As String
    Private ReadOnly _EffectiveMembersAddMembers As New ArrayList
    Private ReadOnly _GroupsDone As New ArrayList
End Class
End Namespace

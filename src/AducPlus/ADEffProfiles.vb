' Searches an object's nested groups upward for the first group flagged as a profile and reports
' it. Either property triggers Mainroutine, which runs the search once and stores its outcome in
' _ProfileIsFound and _ProfileGroup. Later reads return the stored result.
Imports System.Globalization

Namespace AducPlus
Public Class ADEffProfiles
    '| Constructor 
    Sub New(ByVal strAdsPath As String)
        _AdsPath = strAdsPath
        _DisName = New ADDomain().GetDistNameFromAdsPath(_AdsPath)
    End Sub

    ReadOnly Property ProfileGroup As AddGroup
        Get
            Mainroutine()
            Return _ProfileGroup
        End Get
    End Property

    ReadOnly Property ProfileIsFound() As Boolean
        Get
            Mainroutine()
            Return _ProfileIsFound
        End Get
    End Property

    Private Sub Mainroutine()
        Try

            ' _Done is set before the search starts, so a search that throws is reported through
            ' ErrControl and never retried.
            If _Done Then Exit Sub
            _Done = True
            CheckSingleProfileGroup(New AddGroup(_DisName, Nothing))

        Catch ex As Exception
            Dim C As New ErrControl(ex)
            C.FormErCon()
        End Try
    End Sub
    Private Sub CheckSingleProfileGroup(ByVal cAddGroup As AddGroup)

        For Each strDisName2 As String In cAddGroup.MemberOf
            DoAddMemberOfField(New AddGroup(strDisName2, cAddGroup))
        Next
    End Sub
    Private Sub DoAddMemberOfField(ByVal sAddGroup As AddGroup)

        ' Once a profile is found, every pending call returns here, so the search stops at the
        ' first match in depth-first order.
        If Done() Then Exit Sub
        If IsDisnameAlreadyInList(sAddGroup) Then Exit Sub
        If IsProfileGroup(sAddGroup) Then Exit Sub

        For Each strDisName2 As String In sAddGroup.MemberOf
            DoAddMemberOfField(New AddGroup(strDisName2, sAddGroup))
        Next
    End Sub



    ''' <summary>
    ''' Also records each new group as visited, so a repeated or cyclic group is walked only once.
    ''' </summary>
    Private Function IsDisnameAlreadyInList(ByVal sAddGroup As AddGroup) As Boolean
        For Each cFPS As AddGroup In _EffectiveMemberOfs
            If cFPS.DisName.ToLower(CultureInfo.CurrentCulture) = sAddGroup.DisName.ToLower(CultureInfo.CurrentCulture) Then
                Return True
            End If
        Next
        _EffectiveMemberOfs.Add(sAddGroup)
    End Function

    Private Function Done() As Boolean
        If Not _ProfileIsFound Then Exit Function
        Return True
    End Function

    'EndResult
    Private _ProfileIsFound As Boolean
    Private _ProfileGroup As AddGroup

    Private ReadOnly _AdsPath, _DisName As String
    Private _Done As Boolean
    Private ReadOnly _EffectiveMemberOfs As New ArrayList

    ''' <summary>
    ''' Marks the result and returns True, so the caller does not walk that group's parents.
    ''' </summary>
    Private Function IsProfileGroup(ByVal sAddGroup As AddGroup) As Boolean
        If IsNotProfile(sAddGroup) Then
        Else
            _ProfileIsFound = True
            _ProfileGroup = sAddGroup
            Return True
        End If
    End Function

    Private Function IsNotProfile(ByVal sAddGroup As AddGroup) As Boolean
        If sAddGroup.IsProfile Then Exit Function
        Return True
    End Function
End Class
End Namespace

Namespace AducPlus

#Region "Indicate if app is restricted"
''' <summary>Class that gives indication if app is restricted</summary>
Public Class AppIsRestricted

    Dim strAdsPath As String
    Dim blnGetIsRestricted As Boolean
    Dim strDisName As String
    Dim strEntryPointDomainDisName As String
    Dim strEntryPointDisName As String

    Public Sub New(sAdsPath As String)
        strAdsPath = sAdsPath
    End Sub

    ''' <summary>Public method that returns indication if app is restricted</summary>
    Public Function GetIsRestricted() As Boolean
        DetermineIfIsRestricted()
        Return blnGetIsRestricted
    End Function

    ''' <summary>Check if app is restricted</summary>
    Private Sub DetermineIfIsRestricted()
        ' If a check throws, the later checks are skipped and the app is treated as restricted.
        ' The error is shown to the user instead of being passed to the caller.
        Try
            CheckIfIsRestrictedByDomain()
            CheckIfIsRestrictedByPath()
            CheckIfIsRestrictedByDisableChangeAd()

        Catch ex As Exception
            blnGetIsRestricted = True
            Dim myError As New ErrControl(ex)
            myError.FormErCon()
        End Try
    End Sub

    ''' <summary>Check if app is restricted by DistributedName</summary>
    ''' <remarks>When a Account Restricting DistributedName is found (system logged on), we check if the domain DistributedName 
    ''' of the entry is the same as the domain DistributedName of the EntryPoint.
    ''' </remarks>
    Private Sub CheckIfIsRestrictedByDomain()
        ' Each check can only set the flag to True and nothing resets it, so once an instance
        ' reports restricted it stays restricted. All three checks run; any one of them is enough.
        If Localization.Helpers.AppHelper.SettingRestrictToDomain = False Then Exit Sub
        ' This is a suffix match on lowercased names. For example, "cn=a,ou=b,dc=x,dc=com" passes
        ' when the entry point's domain is "dc=x,dc=com".
        If (DisName.EndsWith(EntryPointDomainDisName)) Then Exit Sub
        blnGetIsRestricted = True
    End Sub

    ''' <summary>Check if app is restricted by DistributedName</summary>
    Private Sub CheckIfIsRestrictedByPath()
        If Localization.Helpers.AppHelper.SettingRestrictToLdapPath = False Then Exit Sub
        ' This passes only when the object lies at or below the entry point path itself, which is
        ' stricter than the domain check.
        If (DisName.EndsWith(EntryPointDisName)) Then Exit Sub
        blnGetIsRestricted = True
    End Sub

    ''' <summary>Check if app is restricted by make changes in Active Directory</summary>
    Private Sub CheckIfIsRestrictedByDisableChangeAd()
        If Localization.Helpers.AppHelper.SettingDisableChangeAD = False Then Exit Sub
        blnGetIsRestricted = True
    End Sub

#Region "General"

    ''' <summary>DistributedName of current object</summary>
    Private ReadOnly Property DisName As String
        Get
            ' The name is computed on first use and cached. It is lowercased so that the EndsWith
            ' comparisons ignore case differences.
            If strDisName Is Nothing Then
                Dim myADDomain As New ADDomain
                strDisName = myADDomain.GetDistNameFromAdsPath(strAdsPath).ToLower(Globalization.CultureInfo.CurrentCulture)
            End If

            Return strDisName
        End Get
    End Property

    ''' <summary>DistributedName of EntryPoint Domain</summary>
    Private ReadOnly Property EntryPointDomainDisName As String
        Get
            If strEntryPointDomainDisName Is Nothing Then
                Dim myADDomain As New ADDomain
                ' The domain is taken from the SettingEntryPoint path, not from the object being
                ' checked.
                strEntryPointDomainDisName = myADDomain.GetDomainFromPath(Localization.Helpers.AppHelper.SettingEntryPoint).DistinguishedName.ToLower(Globalization.CultureInfo.CurrentCulture)
            End If

            Return strEntryPointDomainDisName
        End Get
    End Property

    ''' <summary>DistributedName of EntryPoint</summary>
    Private ReadOnly Property EntryPointDisName As String
        Get
            If strEntryPointDisName Is Nothing Then
                Dim myADDomain As New ADDomain
                strEntryPointDisName = myADDomain.GetDistNameFromAdsPath(Localization.Helpers.AppHelper.SettingEntryPoint).ToLower(Globalization.CultureInfo.CurrentCulture)
            End If

            Return strEntryPointDisName
        End Get
    End Property

#End Region

End Class

#End Region

End Namespace

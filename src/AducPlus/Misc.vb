Imports System.DirectoryServices
Imports System.Management
Imports System.Net
Imports System.ServiceProcess

Namespace AducPlus
Public Class Misc

    ''' <summary>
    ''' If sArr is Nothing, the error is shown and an empty string is returned.
    ''' </summary>
    Public Function MiscGetRootDSE(ByVal sArr As AddDomain) As String
        'Returns ldap://<DnsDomain>/<RootDSE>

        Dim strDom As String = String.Empty

        Try
            strDom = Localization.StringResources2.LdapPrefix + sArr.DnsDomain + Localization.Separators.Slash + sArr.RootDSE

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
        End Try

        Return strDom

    End Function
    ''' <summary>
    ''' The result is lower-case. Empty input returns an empty string.
    ''' </summary>
    Public Function MiscForestDnsDomainFromRootDSE(ByVal strDisName As String) As String
        'Removes 'dc=' from the distinguished name
        'Returns ForestDnsDomain

        Dim strRes As String = String.Empty

        Try
            If strDisName = String.Empty Then Exit Try

            ' EscapedComma and EscapedEquals are swapped for the markers CommaMarker and EqualsMarker first, so
            ' the later replacements cannot touch them. The markers are then put back as
            ' ComponentSeparator and EscapedSeparator. The markers must not change under ToLower
            ' and must not occur in the input.
            strDisName = strDisName.Replace(Localization.StringResources2.EscapedComma, Localization.StringResources2.CommaMarker)
            strDisName = strDisName.Replace(Localization.StringResources2.EscapedEquals, Localization.StringResources2.EqualsMarker)
            strDisName = strDisName.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(Localization.Separators.ComponentSeparator, Localization.Separators.Dot)
            strDisName = strDisName.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(Localization.StringResources2.CnPrefixLower, String.Empty)
            strDisName = strDisName.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(Localization.StringResources2.OuPrefixLower, String.Empty)
            strDisName = strDisName.ToLower(Globalization.CultureInfo.CurrentCulture).Replace(Localization.StringResources2.DcPrefixLower, String.Empty)
            'Replace back....
            strDisName = strDisName.Replace(Localization.StringResources2.CommaMarker, Localization.Separators.ComponentSeparator)
            strDisName = strDisName.Replace(Localization.StringResources2.EqualsMarker, Localization.Separators.EscapedSeparator)

            strRes = strDisName

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
        End Try

        Return strRes

    End Function
    ''' <summary>
    ''' On an error, including a Nothing sArr, an empty string is returned.
    ''' </summary>
    Public Function MiscUPNpath(ByVal sArr As AddDomain) As String
        'If DomainInLdap = True then
        'Returns ldap://<DnsDomain>/<RootDSE>
        'else
        'Returns ldap://<RootDSE>

        Dim strPath As String = String.Empty

        Try
            If sArr.DomainInLdap Then
                strPath = Localization.StringResources2.LdapPrefix + sArr.DnsDomain + Localization.StringResources.LocalizedText18 + sArr.RootDSE
            Else
                strPath = Localization.StringResources.LocalizedText19 + sArr.RootDSE
            End If

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
        End Try

        Return strPath

    End Function
    Public Shared Function DoGroupType(ByVal sGroupType As Integer) As String
        'Groups can have these Types:
        '-Either Distribution-Groups (DG) or Security-Groups (SG)
        '-And Domain Local (DL), Global (GL) or UniversalGroup (UG)
        '
        'UG	0x00000008 (8)
        'GL	0x00000002 (2)
        'DL	0x00000004 (4)
        'BasicSecurityType	0x80000000
        '
        '0x00000008 (8)			-2147483640				    Universal	Security 
        '0x00000008 (8)			8					        Universal	Distribution 
        '0x00000002 (2)			-2147483646				    Global	    Security
        '0x00000002 (2)			2					        Global	    Distribution 
        '0x00000004 (4)			-2147483644				    Local	    Security 
        '0x00000004 (4)			4					        Local	    Distribution 

        Dim strGroupType As String = String.Empty

        ' Scopes are tested as domain local, then global, then universal, and the first scope bit
        ' found decides. E.g. -2147483644 is 0x80000004: bit 4 and bit 31 are set, giving security
        ' domain local. 8 gives distribution universal. A value with no scope bit gives
        ' ConfigTextEleven.
        Try
            'ScopeDomainLocal = 4
            If CInt(sGroupType) And Localization.NativeConstants.ADS_GROUP_TYPE_LOCAL_GROUP Then
                'Security vs. Distribution
                'BasicSecurityType = 0x80000000 equals Integer.MinValue
                If CInt(sGroupType) And Integer.MinValue Then
                    'Security group
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupDomainLocal
                Else
                    'Distribution group
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupDomainLocal
                End If

                Exit Try
            End If

            'ScopeGlobal = 2
            If CInt(sGroupType) And Localization.NativeConstants.ADS_GROUP_TYPE_GLOBAL_GROUP Then
                ' And Integer.MinValue is nonzero, hence True, only for negative values, i.e. when
                ' bit 31 is set.
                If CInt(sGroupType) And Integer.MinValue Then
                    'Security group
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupGlobal
                Else
                    'Distribution group
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupGlobal
                End If

                Exit Try
            End If

            'ScopeUniversal = 8
            If CInt(sGroupType) And Localization.NativeConstants.ADS_GROUP_TYPE_UNIVERSAL_GROUP Then
                If CInt(sGroupType) And Integer.MinValue Then
                    'Security group
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeSecurityGroupUniversal
                Else
                    'Distribution group
                    strGroupType = Localization.GroupTypeStrings.strFrGroupTypeDistributionGroupUniversal
                End If

                Exit Try
            End If

            'Value does not contain Universal, Global or Local
            strGroupType = Localization.ConfigTexts.ConfigTextEleven

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
        End Try

        Return strGroupType

    End Function
    Public Shared Function DoString(ByVal strCrit As String) As String
        Try
            Dim intCnt As Integer
            ' Each pass turns a run of n delimiters into n/2 rounded up, so 11 passes reduce runs
            ' of up to 2048 to one. E.g. 4 becomes 2, then 1.
            For intCnt = 0 To 10
                'Collapses doubled delimiters
                strCrit = strCrit.Replace(Localization.Helpers.AppHelper.SettingInstringDelimiter + Localization.Helpers.AppHelper.SettingInstringDelimiter, Localization.Helpers.AppHelper.SettingInstringDelimiter)
            Next

            ' Substring removes exactly one character, so this expects a one-character delimiter.
            ' At most one is removed from each end. A Nothing input is reported and returned as
            ' Nothing.
            If strCrit.StartsWith(Localization.Helpers.AppHelper.SettingInstringDelimiter) Then
                strCrit = strCrit.Substring(1, strCrit.Length - 1)
            End If
            If strCrit.EndsWith(Localization.Helpers.AppHelper.SettingInstringDelimiter) Then
                strCrit = strCrit.Substring(0, strCrit.Length - 1)
            End If

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
        End Try

        Return strCrit

    End Function
    Public Shared Function GetHostFromIP(ByVal strIpAddress As String) As String
        'Uses NameSpace "System.Net.Dns"
        Dim strName As String = Nothing
        Try
            ' A reverse lookup when given an address.
            Dim myEntry As System.Net.IPHostEntry = System.Net.Dns.GetHostEntry(strIpAddress)

            If myEntry Is Nothing Then Exit Try
            If myEntry.HostName Is Nothing Then Exit Try
            ' Returns Nothing when the lookup fails or only echoes the address back.
            If myEntry.HostName = strIpAddress Then Exit Try

            ' Keeps the first label only, e.g. "a.b.c" gives "a".
            strName = Split(myEntry.HostName.ToString, Localization.Separators.Dot)(0)
            'nip.domain.com, but name only is sufficient

        Catch eR As Exception
            Dim myErr As New ErrControl(eR)
            myErr.FormErCon()
            Exit Function
        End Try

        Return strName

    End Function

End Class
End Namespace

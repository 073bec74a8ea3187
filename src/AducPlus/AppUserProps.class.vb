Namespace AducPlus

#Region "Class: Specifications about User of ADUC+"
''' <summary>Singleton Class that maintains specifications about User of ADUC+</summary>
Public Class AppUserProps

#Region "Variables"

    Private myEffMemberships As ArrayList
    Private myEffMembershipsAsString As String
    Private myEmail As String
    Private myLitem As myListViewItem
    Private myDomainNamePlusSamAccountName As String
    Private myIsMemberOfDomainAdmins As Boolean
    Public IsMemberOfDomainAdminsHasBeenAsked As Boolean
    Private myProfileGroup As AddGroup

#End Region

#Region "Properties"
    ''' <summary>Object's Distinguished Name in LDAP</summary>
    ReadOnly Property AdsPath As String
        Get
            Return Localization.Helpers.MustHaveHelper.UserAdsPath
        End Get
    End Property

    ''' <summary>SamAccountName</summary>
    ''' <remarks>We could skip this function when 
    ''' the App has been restricted to a DistributedName. Because all 
    ''' other domains are hidden. But we keep it, so that also User has a view
    ''' on the 'real' place in the Active Directory. And perhaps improves
    ''' performence a bit by not having to build the treeview at all times.</remarks>
    ReadOnly Property User As String
        Get
            Return Localization.Helpers.MustHaveHelper.User
        End Get
    End Property

    ''' <summary>DomainName & User</summary>
    ReadOnly Property DomainNamePlusName As String
        Get
            ' This is built on every call from MustHaveHelper.User. DomainNamePlusSamAccountName
            ' instead uses the SamAccountName read from Active Directory.
            Return Localization.Helpers.MustHaveHelper.UserDomainName & Localization.Separators.strSlash & Localization.Helpers.MustHaveHelper.User
        End Get
    End Property

    ''' <summary>Effective membership of user</summary>
    ReadOnly Property EffMemberships As ArrayList
        Get
            ' The result is cached after the first read. A Nothing result is queried again on the
            ' next read.
            If myEffMemberships Is Nothing Then myEffMemberships = (New ADEffMemberOf(AdsPath))(False, False)
            Return myEffMemberships
        End Get
    End Property

    ''' <summary>Effective membership of user as string</summary>
    ReadOnly Property EffMembershipsAsString As String
        Get
            ' The string starts with the user's own DomainName + strSlash + SamAccountName,
            ' followed by strTitle and the groups. It runs its own ADEffMemberOf query, separate
            ' from EffMemberships.
            If myEffMembershipsAsString Is Nothing Then myEffMembershipsAsString = DomainNamePlusSamAccountName & Localization.Separators.strTitle & New ADEffMemberOf(AdsPath).EffectiveMemberOfAsDomainSamAccountNamesString(Localization.Separators.strTitle, False, False)
            Return myEffMembershipsAsString
        End Get
    End Property

    ''' <summary>EMail-address of user</summary>
    Public ReadOnly Property Email As String
        Get
            If myEmail Is Nothing Then
                myEmail = New ADEntry(AdsPath).RetAttrToString(Localization.LocalizedStrings.strFrEmail)
                ' In Visual Basic, Nothing compares equal to String.Empty, so a missing attribute
                ' also becomes StrNotDefined. The value is then never looked up again.
                If myEmail = String.Empty Then
                    myEmail = Localization.ProcessNames.StrNotDefined
                End If
            End If
            Return myEmail
        End Get
    End Property

    ''' <summary>The myListViewItem that convers this user</summary>
    ReadOnly Property Litem As myListViewItem
        Get
            If myLitem Is Nothing Then myLitem = New ADEntry(AdsPath).RetItem
            Return myLitem
        End Get
    End Property

    ''' <summary>DomainName\SamAccountName</summary>
    Public ReadOnly Property DomainNamePlusSamAccountName As String
        Get
            If myDomainNamePlusSamAccountName Is Nothing Then
                ' Reading this loads Litem, which queries Active Directory on first use.
                myDomainNamePlusSamAccountName = Localization.Helpers.MustHaveHelper.UserDomainName & Localization.Separators.strSlash & Litem.SamAccountName
            End If
            Return myDomainNamePlusSamAccountName
        End Get
    End Property

    ''' <summary>Membership of user</summary>
    ReadOnly Property IsMemberOfDomainAdmins As Boolean
        Get
            If IsMemberOfDomainAdminsHasBeenAsked = False Then
                ' The flag is set before the lookup. If the lookup throws, later reads return
                ' False without retrying. Setting the public flag back to False forces a new
                ' lookup.
                IsMemberOfDomainAdminsHasBeenAsked = True
                myIsMemberOfDomainAdmins = New ADEntry(AdsPath).RetIsMemberOfAdministrators
            End If

            Return myIsMemberOfDomainAdmins
        End Get
    End Property

    ''' <summary>Linked Profile Group</summary>
    <CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1721")> _
    ReadOnly Property ProfileGroup As AddGroup
        Get
            ' Only a result that is not Nothing stays cached. A user without a profile group
            ' triggers a new query on every access.
            If myProfileGroup Is Nothing Then myProfileGroup = New ADEffProfiles(AdsPath).ProfileGroup
            Return myProfileGroup
        End Get
    End Property

#End Region

End Class
#End Region

End Namespace

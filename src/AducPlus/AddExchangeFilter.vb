' Returns, for one mail server version, LDAP filter fragments held as constants in
' LdapFilterBuilder. The constructor reads the version once from an AddExchange and records it as
' one of three Boolean flags; the AddExchange itself is not kept. Each property getter then tests
' the flags in the order 2003, 2007, 2010. It copies the matching constant into its own backing
' field and returns that field. No property reads another, so the properties can be read in any
' order and as often as needed.
Imports Localization

Namespace AducPlus
''' <summary>
''' Supplies LDAP filter fragments for the mail server version found in an AddExchange. Version 2003
''' gets empty mail-server fragments and its own 2003 variants of most LDAP fragments. Versions 2007
''' and 2010 share those LDAP fragments and differ in the Exchange fragments and the end fragment.
''' </summary>
Public Class AddExchangeFilter
    ''' <summary>
    ''' The flags are public, so changing them after construction changes what the next read of any
    ''' property returns.
    ''' </summary>
    Public IsExch2003 As Boolean

    ''' <summary>
    ''' Getters test IsExch2003 before this flag. If both are set True from outside, the 2003
    ''' fragments are returned and this flag has no effect.
    ''' </summary>
    Public IsExch2007 As Boolean

    ''' <summary>
    ''' This flag is tested last in every getter, so 2010 fragments are returned only while
    ''' IsExch2003 and IsExch2007 are both False.
    ''' </summary>
    Public IsExch2010 As Boolean

    ''' <summary>
    ''' At most one flag is set, checked in the order 2003, 2007, 2010, so an empty version counts
    ''' as 2003. If no version matches, all flags stay False.
    ''' </summary>
    Public Sub New(ByVal sAddExchange As AddExchange)
        ' The AddExchange is read only here and the flags keep the result. A later change to the
        ' same AddExchange does not change which fragments the properties return.
        If sAddExchange.Is2003 Then
            IsExch2003 = True
        ElseIf sAddExchange.Is2007 Then
            IsExch2007 = True
        ElseIf sAddExchange.Is2010 Then
            IsExch2010 = True
        End If
    End Sub

    Private strRecipientType As String
    ''' <summary>
    ''' For 2007 and 2010 this yields the same LdapFilterBuilder.RecipientType value. It therefore
    ''' separates only 2003 from the later versions.
    ''' </summary>
    Public Property ExchangeFilterRecipientType As String
        Get
            ' Whenever a version flag is True, each getter recomputes on every read and overwrites
            ' any value assigned through the setter. With no flag True, the getter returns
            ' whatever was last assigned, Nothing by default. This holds for every property in
            ' this class.
            If IsExch2003 Then
                ' Filters for 2003 carry no recipient type clause.
                strRecipientType = String.Empty
            ElseIf IsExch2007 Then
                strRecipientType = LdapFilterBuilder.RecipientType
            ElseIf IsExch2010 Then
                strRecipientType = LdapFilterBuilder.RecipientType
            End If
            ' Worked example: a read with IsExch2007 True leaves RecipientType in the field. If
            ' all flags are then set False, later reads keep returning RecipientType rather than
            ' Nothing, until the setter assigns something else.
            Return strRecipientType
        End Get
        Set(value As String)
            strRecipientType = value
        End Set
    End Property

    Private strExchAll As String
    ''' <summary>
    ''' Unlike LdapFilterAll, this fragment differs between 2007 and 2010, and it is empty for 2003.
    ''' </summary>
    Public Property ExchangeFilterAll As String
        Get
            If IsExch2003 Then
                strExchAll = String.Empty
            ElseIf IsExch2007 Then
                strExchAll = LdapFilterBuilder.Exchange2007All
            ElseIf IsExch2010 Then
                strExchAll = LdapFilterBuilder.Exchange2010All
            End If
            Return strExchAll
        End Get
        Set(value As String)
            strExchAll = value
        End Set
    End Property

    Private strExchMailbox As String
    ''' <summary>
    ''' This property and the user, resource, contact and group properties below follow the same
    ''' pattern: empty for 2003 and a separate constant for each of 2007 and 2010. Only the
    ''' LdapFilterBuilder constant name changes between them.
    ''' </summary>
    Public Property ExchangeFilterMailbox As String
        Get
            If IsExch2003 Then
                strExchMailbox = String.Empty
            ElseIf IsExch2007 Then
                strExchMailbox = LdapFilterBuilder.Exchange2007Mailbox
            ElseIf IsExch2010 Then
                strExchMailbox = LdapFilterBuilder.Exchange2010Mailbox
            End If
            Return strExchMailbox
        End Get
        Set(value As String)
            strExchMailbox = value
        End Set
    End Property

    Private strExchUser As String
    Public Property ExchangeFilterUser As String
        Get
            If IsExch2003 Then
                strExchUser = String.Empty
            ElseIf IsExch2007 Then
                strExchUser = LdapFilterBuilder.Exchange2007User
            ElseIf IsExch2010 Then
                strExchUser = LdapFilterBuilder.Exchange2010User
            End If
            Return strExchUser
        End Get
        Set(value As String)
            strExchUser = value
        End Set
    End Property

    Private strExchResource As String
    Public Property ExchangeFilterResource As String
        Get
            If IsExch2003 Then
                strExchResource = String.Empty
            ElseIf IsExch2007 Then
                strExchResource = LdapFilterBuilder.Exchange2007Resource
            ElseIf IsExch2010 Then
                strExchResource = LdapFilterBuilder.Exchange2010Resource
            End If
            Return strExchResource
        End Get
        Set(value As String)
            strExchResource = value
        End Set
    End Property

    Private strExchContact As String
    Public Property ExchangeFilterContact As String
        Get
            If IsExch2003 Then
                strExchContact = String.Empty
            ElseIf IsExch2007 Then
                strExchContact = LdapFilterBuilder.Exchange2007Contact
            ElseIf IsExch2010 Then
                strExchContact = LdapFilterBuilder.Exchange2010Contact
            End If
            Return strExchContact
        End Get
        Set(value As String)
            strExchContact = value
        End Set
    End Property

    Private strExchGroup As String
    Public Property ExchangeFilterGroup As String
        Get
            If IsExch2003 Then
                strExchGroup = String.Empty
            ElseIf IsExch2007 Then
                strExchGroup = LdapFilterBuilder.Exchange2007Group
            ElseIf IsExch2010 Then
                strExchGroup = LdapFilterBuilder.Exchange2010Group
            End If
            Return strExchGroup
        End Get
        Set(value As String)
            strExchGroup = value
        End Set
    End Property

    Private strExchFilterEnd As String
    ''' <summary>
    ''' For 2003 this returns an empty string, while LdapFilterEnd still returns LdapEnd2003. The
    ''' two end properties therefore treat 2003 differently.
    ''' </summary>
    Public Property ExchangeFilterEnd As String
        Get
            If IsExch2003 Then
                strExchFilterEnd = String.Empty
            ElseIf IsExch2007 Then
                strExchFilterEnd = LdapFilterBuilder.Exchange2007End
            ElseIf IsExch2010 Then
                strExchFilterEnd = LdapFilterBuilder.Exchange2010End
            End If
            Return strExchFilterEnd
        End Get
        Set(value As String)
            strExchFilterEnd = value
        End Set
    End Property

    Private strldapPre As String
    ''' <summary>
    ''' If no version matched and nothing was assigned, this returns Nothing, whereas a 2003 match
    ''' returns LdapPre2003. Callers that combine fragments must allow for both results.
    ''' </summary>
    Public Property LdapFilterPre As String
        Get
            If IsExch2003 Then
                ' Version 2003 uses its own prefix; 2007 and 2010 share one.
                strldapPre = LdapFilterBuilder.LdapPre2003
            ElseIf IsExch2007 Then
                strldapPre = LdapFilterBuilder.LdapPre
            ElseIf IsExch2010 Then
                strldapPre = LdapFilterBuilder.LdapPre
            End If
            Return strldapPre
        End Get
        Set(value As String)
            strldapPre = value
        End Set
    End Property

    Private strldapAll As String
    Public Property LdapFilterAll As String
        Get
            If IsExch2003 Then
                ' Version 2003 has no LDAP "all" fragment, although the mailbox, user, resource,
                ' contact and group fragments have 2003 variants.
                strldapAll = String.Empty
            ElseIf IsExch2007 Then
                strldapAll = LdapFilterBuilder.LdapAll
            ElseIf IsExch2010 Then
                strldapAll = LdapFilterBuilder.LdapAll
            End If
            Return strldapAll
        End Get
        Set(value As String)
            strldapAll = value
        End Set
    End Property

    Private strLdapMailbox As String
    ''' <summary>
    ''' For 2003, this and the other LDAP type fragments supply the only type filtering, since every
    ''' Exchange type property is empty for that version.
    ''' </summary>
    Public Property LdapFilterMailbox As String
        Get
            If IsExch2003 Then
                strLdapMailbox = LdapFilterBuilder.LdapMailbox2003
            ElseIf IsExch2007 Then
                strLdapMailbox = LdapFilterBuilder.LdapMailbox
            ElseIf IsExch2010 Then
                strLdapMailbox = LdapFilterBuilder.LdapMailbox
            End If
            Return strLdapMailbox
        End Get
        Set(value As String)
            strLdapMailbox = value
        End Set
    End Property

    Private strLdapUser As String
    Public Property LdapFilterUser As String
        Get
            If IsExch2003 Then
                strLdapUser = LdapFilterBuilder.LdapUser2003
            ElseIf IsExch2007 Then
                strLdapUser = LdapFilterBuilder.LdapUser
            ElseIf IsExch2010 Then
                strLdapUser = LdapFilterBuilder.LdapUser
            End If
            Return strLdapUser
        End Get
        Set(value As String)
            strLdapUser = value
        End Set
    End Property

    Private strLdapResource As String
    Public Property LdapFilterResource As String
        Get
            If IsExch2003 Then
                strLdapResource = LdapFilterBuilder.LdapResource2003
            ElseIf IsExch2007 Then
                strLdapResource = LdapFilterBuilder.LdapResource
            ElseIf IsExch2010 Then
                strLdapResource = LdapFilterBuilder.LdapResource
            End If
            Return strLdapResource
        End Get
        Set(value As String)
            strLdapResource = value
        End Set
    End Property

    Private strLdapContact As String
    ''' <summary>
    ''' The contact fragment has the same shape as the other LDAP type fragments: a 2003 variant and
    ''' one constant shared by 2007 and 2010.
    ''' </summary>
    Public Property LdapFilterContact As String
        Get
            If IsExch2003 Then
                strLdapContact = LdapFilterBuilder.LdapContact2003
            ElseIf IsExch2007 Then
                strLdapContact = LdapFilterBuilder.LdapContact
            ElseIf IsExch2010 Then
                strLdapContact = LdapFilterBuilder.LdapContact
            End If
            Return strLdapContact
        End Get
        Set(value As String)
            strLdapContact = value
        End Set
    End Property

    Private strLdapGroup As String
    Public Property LdapFilterGroup As String
        Get
            If IsExch2003 Then
                strLdapGroup = LdapFilterBuilder.LdapGroup2003
            ElseIf IsExch2007 Then
                strLdapGroup = LdapFilterBuilder.LdapGroup
            ElseIf IsExch2010 Then
                strLdapGroup = LdapFilterBuilder.LdapGroup
            End If
            Return strLdapGroup
        End Get
        Set(value As String)
            strLdapGroup = value
        End Set
    End Property

    Private strLdapEnd As String
    Public Property LdapFilterEnd As String
        Get
            If IsExch2003 Then
                ' Unlike the other LDAP fragments, the end fragment differs for each of the three
                ' versions.
                strLdapEnd = LdapFilterBuilder.LdapEnd2003
            ElseIf IsExch2007 Then
                ' 2007 and 2010 share the LDAP prefix and type fragments but not this one.
                ' Switching from IsExch2007 to IsExch2010 therefore changes only this property and
                ' the Exchange properties.
                strLdapEnd = LdapFilterBuilder.LdapEnd2007
            ElseIf IsExch2010 Then
                strLdapEnd = LdapFilterBuilder.LdapEnd2010
            End If
            Return strLdapEnd
        End Get
        Set(value As String)
            strLdapEnd = value
        End Set
    End Property

End Class
End Namespace

' Builds the user-facing message texts in Dutch or English, mostly errors and check results about
' group membership, passwords, mail addresses, domains, services and object types. Every property
' reads Helpers.AppHelper.IsDutchInterface each time it is evaluated, so nothing is cached and the
' language follows the current setting. Each text is made by joining StringTable fragments with
' shared type names from ObjectTypeStrings, PopularObjectTypes, WmiObjectTypes and
' LocalizedStrings. Properties with parameters place their strText arguments at fixed positions,
' so callers must pass values in the order each property expects. The module is Partial, so these
' members are combined with the other InterfaceStrings members.
Imports System.Management
Imports System.DirectoryServices
Imports System.Security.Cryptography
Imports System.DirectoryServices.Protocols

Namespace Localization
Partial Module InterfaceStrings
#Region "Interface Language Fr"
    ''' <summary>
    ''' This is the only property whose whole text is an inline literal rather than StringTable
    ''' fragments, so a wording change here must edit both literals by hand.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheoperationrequiresthatauditing() As String
        Get
            ' The language test runs on every read, so switching IsDutchInterface at runtime
            ' changes the text on the next access without any reset; every property in this module
            ' follows the same pattern.
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De bewerking vereist dat controle"
            Else
                Return "The operation requires that auditing"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes no arguments, and the language test picks only the connecting fragments; both branches
    ''' insert the same two ObjectTypeStrings type names in the same order, so a rename there
    ''' changes both languages at once.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheDomainLocalSecuritygroupdoesnotexistindomain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.TheNl() & _
                    ObjectTypeStrings.strFrPopularObjTypeDomainLocalSecurityGroup & _
                    StringTable.DomainLocalGroupMiddleNl() & _
                    ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.DoesNotExistInDomainEndNl()
            Else
                Return StringTable.TheEn() & _
                    ObjectTypeStrings.strFrPopularObjTypeDomainLocalSecurityGroup & _
                    StringTable.DomainLocalGroupMiddleEn() & _
                    ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.DoesNotExistInDomainEndEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 goes after the minimal-length fragment and strText2 after the within-domain
    ''' fragment. For example, strText1 = "8" and strText2 = "Dom" give TheEn() &amp; password &amp;
    ''' PasswordLengthSmallerEn() &amp; password &amp; MinimalPasswordLengthEn() &amp; "8" &amp;
    ''' WithinDomainEn() &amp; "Dom" &amp; MessageEnd() in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepasswordlengthissmallerthantheminimalpasswordlengthofrequiredwithindomain(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.TheNl() & _
                    LocalizedStrings.strFrPassword & _
                    StringTable.MinimalPasswordLengthNl() & strText1 & _
                    StringTable.WithinDomainNl() & strText2 & StringTable.MessageEnd()
            Else
                ' The English branch uses LocalizedStrings.strFrPassword twice, around
                ' PasswordLengthSmallerEn, while the Dutch branch uses it once, so the two
                ' branches do not match fragment for fragment and each must be edited on its own.
                Return StringTable.TheEn() & _
                    LocalizedStrings.strFrPassword & StringTable.PasswordLengthSmallerEn() & _
                    LocalizedStrings.strFrPassword & StringTable.MinimalPasswordLengthEn() & _
                    strText1 & StringTable.WithinDomainEn() & strText2 & StringTable.MessageEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the row-level form of the previous message: strText1 follows the on-row fragment,
    ''' strText2 follows the fragment before the required length, and strText3 follows the domain
    ''' fragment; both branches end with the shared MessageEnd.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowthePasswordlengthissmallerthantheminimalpasswordlengthofrequiredwithindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The Dutch branch uses separate on-row fragments (PasswordLengthOnRowNl,
                ' MinimalLengthOnRowNl, RequiredOnRowNl, DomainOnRowNl), while English reuses the
                ' non-row fragments of the property above.
                Return StringTable.OnRowNl() & strText1 & StringTable.PasswordLengthOnRowNl() & LocalizedStrings.strFrPassword & _
                       StringTable.MinimalLengthOnRowNl() & LocalizedStrings.strFrPassword & StringTable.RequiredOnRowNl() & strText2 & _
                       StringTable.DomainOnRowNl() & strText3 & StringTable.MessageEnd()
            Else
                Return StringTable.OnRowEn() & strText1 & StringTable.PasswordLengthOnRowEn() & LocalizedStrings.strFrPassword & _
                    StringTable.PasswordLengthSmallerEn() & LocalizedStrings.strFrPassword & StringTable.MinimalPasswordLengthEn() & strText2 & _
                    StringTable.WithinDomainEn() & strText3 & StringTable.MessageEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 follows the row prefix, strText2 follows OnRowColumn and strText3 follows
    ''' AccountNotExchangeEnabled. Only the row prefix and the closing fragment depend on the
    ''' language, because OnRowColumn and AccountNotExchangeEnabled are shared.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowaccountisnotexchangeenabled(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.OnRowNl() & strText1 & StringTable.OnRowColumn() & strText2 & _
                    StringTable.AccountNotExchangeEnabled() & strText3 & StringTable.ExchangeEnabledEndNl()
            Else
                Return StringTable.OnRowEn() & strText1 & StringTable.OnRowColumn() & strText2 & _
                    StringTable.AccountNotExchangeEnabled() & strText3 & StringTable.ExchangeEnabledEndEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The values are joined in argument order. For example, ("3", "Col", "Dom") gives OnRowEn()
    ''' &amp; "3" &amp; OnRowColumn() &amp; "Col" &amp; DoesNotExistInDomainEn() &amp; "Dom" &amp;
    ''' MessageEnd() in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowdoesnotexistindomain(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.OnRowNl() & strText1 & StringTable.OnRowColumn() & strText2 & _
                    StringTable.DoesNotExistInDomainNl() & strText3 & StringTable.MessageEnd()
            Else
                Return StringTable.OnRowEn() & strText1 & StringTable.OnRowColumn() & strText2 & _
                    StringTable.DoesNotExistInDomainEn() & strText3 & StringTable.MessageEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This has the same row and column layout as the properties above, but strText3 follows the
    ''' shared ValueSeparator instead of a domain fragment, and the language-specific
    ''' not-of-known-value fragment closes the message with no MessageEnd.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowGetIdentifierValueFromRowisnotofaknownvalue(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.OnRowNl() & strText1 & StringTable.OnRowColumn() & strText2 & _
                    StringTable.ValueSeparator() & strText3 & StringTable.NotOfKnownValueNl()
            Else
                Return StringTable.OnRowEn() & strText1 & StringTable.OnRowColumn() & strText2 & _
                    StringTable.ValueSeparator() & strText3 & StringTable.NotOfKnownValueEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The text opens with Quote and strText1. strText2 is inserted twice, after the To fragment
    ''' and again after the Because fragment, and the group type name from PopularObjectTypes
    ''' follows IsNotA.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbeaddedasamembertobecauseisnotagroup(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The Dutch branch closes with GroupEndNl where English closes with QuoteEnd, so
                ' the ending punctuation is set per language, not shared.
                Return StringTable.Quote() & strText1 & StringTable.CannotBeAddedAsNl() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToNl() & strText2 & StringTable.BecauseNl() & strText2 & _
                    StringTable.IsNotANl() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.GroupEndNl()
            Else
                Return StringTable.Quote() & strText1 & StringTable.CannotBeAddedAsEn() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToEn() & strText2 & StringTable.BecauseEn() & strText2 & _
                    StringTable.IsNotAEn() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.QuoteEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 appears twice, at the start and again after BecauseObject, and strText2 follows the
    ''' To fragment; the object type name comes from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbeaddedasamembertobecauseisnotoftherightObjectType(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.Quote() & strText1 & StringTable.CouldNotBeAddedAsNl() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToNl() & strText2 & StringTable.BecauseObjectNl() & strText1 & _
                    StringTable.IsNotOfTheRightNl() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.ObjectTypeEndNl()
            Else
                Return StringTable.Quote() & strText1 & StringTable.CouldNotBeAddedAsEn() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToEn() & strText2 & StringTable.BecauseObjectEn() & strText1 & _
                    StringTable.IsNotOfTheRightEn() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.ObjectTypeEndEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the quoted opening value, strText2 follows the To fragment, and strText3 follows
    ''' CannotBeAddedToA. The foreign security principal type name sits between
    ''' ForeignSecurityPrincipalPrefix and CannotBeAddedToA in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbeaddedasamembertoAForeignSecurityPrincipalcannotbeaddedtoa(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.Quote() & strText1 & StringTable.CouldNotBeAddedAsNl() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToNl() & strText2 & StringTable.ForeignSecurityPrincipalPrefix() & _
                    PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.CannotBeAddedToANl() & strText3 & StringTable.QuoteEnd()
            Else
                Return StringTable.Quote() & strText1 & StringTable.CouldNotBeAddedAsEn() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToEn() & strText2 & StringTable.ForeignSecurityPrincipalPrefix() & _
                    PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.CannotBeAddedToAEn() & strText3 & StringTable.QuoteEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This has the same layout as the foreign-security-principal message, except that the Dutch
    ''' branch links to strText2 with ToForeignLocalGroupNl where English uses the generic ToEn, and
    ''' the local group type name is inserted.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbeaddedasamembertoAForeignLocalGroupcannotbeaddedtoa(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.Quote() & strText1 & StringTable.CouldNotBeAddedAsNl() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToForeignLocalGroupNl() & strText2 & StringTable.ForeignLocalGroupPrefixNl() & _
                    PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.CannotBeAddedToANl() & strText3 & StringTable.QuoteEnd()
            Else
                Return StringTable.Quote() & strText1 & StringTable.CouldNotBeAddedAsEn() & ObjectTypeStrings.strFrPopularObjTypeMember & _
                    StringTable.ToEn() & strText2 & StringTable.ForeignLocalGroupPrefixEn() & _
                    PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.CannotBeAddedToAEn() & strText3 & StringTable.QuoteEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is no row prefix: the text begins directly with strText1, then ValueSeparator and
    ''' strText2. strText3 follows the user-logon-name-suffix fragment, and the user type name is
    ''' placed before the closing logon-name fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNewAddPropUserLogonNameSuffixisnotofaknownvalue(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return strText1 & StringTable.ValueSeparator() & strText2 & StringTable.UserLogonNameSuffixNl() & strText3 & _
                    StringTable.NotOfKnownValueForNl() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonNameEndNl()
            Else
                Return strText1 & StringTable.ValueSeparator() & strText2 & StringTable.UserLogonNameSuffixEn() & strText3 & _
                    StringTable.NotOfKnownValueForEn() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonNameEndEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 and strText2 are joined by ValueSeparator, and strText3 follows the
    ''' does-not-exist-in-path fragment; only that middle fragment depends on the language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNewAddPropAdNamedoesnotexistinpath(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return strText1 & StringTable.ValueSeparator() & strText2 & StringTable.DoesNotExistInPathNl() & strText3 & StringTable.MessageEnd()
            Else
                Return strText1 & StringTable.ValueSeparator() & strText2 & StringTable.DoesNotExistInPathEn() & strText3 & StringTable.MessageEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The whole message is wrapped in Quote at both ends. Dutch links strText1 and strText2 with
    ''' HasAlreadyBeenSetToNl, while English uses the shared OfText fragment, so the branches are
    ''' not built the same way.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceofhasalreadybeensetto(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.Quote() & strText1 & StringTable.HasAlreadyBeenSetToNl() & strText2 & StringTable.InTheDomainNl() & strText3 & StringTable.Quote()
            Else
                Return StringTable.Quote() & strText1 & StringTable.OfText() & strText2 & StringTable.InTheDomainEn() & strText3 & StringTable.Quote()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes one argument, placed between the language-specific error-restoring fragment and a
    ''' closing Quote.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceErrorRestoring(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ErrorRestoringNl() & strText1 & StringTable.Quote()
            Else
                Return StringTable.ErrorRestoringEn() & strText1 & StringTable.Quote()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes no arguments. The computer type name from PopularObjectTypes is placed between the
    ''' software-needed fragments of the chosen language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSomesoftwareneeded() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SoftwareNeededNl() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.SoftwareNeededEndNl()
            Else
                Return StringTable.SoftwareNeededEn() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.SoftwareNeededEndEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes no arguments. The shared object type name is placed between the source-and-destination
    ''' and same-type fragments.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThesourceanddestinationobjectmustbeofthesametype() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SourceAndDestinationNl() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.SameTypeNl()
            Else
                Return StringTable.SourceAndDestinationEn() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.SameTypeEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a single StringTable fragment for the chosen language with nothing else added.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhaveinsufficientaccessrightstoperformtheoperation() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.InsufficientAccessRightsNl()
            Else
                Return StringTable.InsufficientAccessRightsEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 follows the password-for fragment. LocalizedStrings.strFrPassword is inserted twice
    ''' in each branch, and Dutch opens with PasswordPrefixNl where English opens with TheEn.
    ''' </summary>
    Public ReadOnly Property strFrInterfacewachtwoordkonnietwordengezetControleerwachtwoordsterkte(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.PasswordPrefixNl() & LocalizedStrings.strFrPassword & StringTable.PasswordForNl() & strText1 & _
                    StringTable.CouldNotBeSetNl() & LocalizedStrings.strFrPassword & StringTable.StrengthCheckNl()
            Else
                Return StringTable.TheEn() & LocalizedStrings.strFrPassword & StringTable.PasswordForEn() & strText1 & _
                    StringTable.CouldNotBeSetEn() & LocalizedStrings.strFrPassword & StringTable.StrengthCheckEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Besides strText1, this adds Helpers.ToolsGeneralHelper.ProductName and the profile group
    ''' type name, joined by the shared ProductNameSeparator, so the text follows whatever those
    ''' members return when it is read.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceismailenabledbuttheexchangefunctionalityhasbeendisabledvia(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.Quote() & strText1 & StringTable.MailEnabledButDisabledNl() & Helpers.ToolsGeneralHelper.ProductName & _
                    StringTable.ProductNameSeparator() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.MailEnabledEndNl()
            Else
                Return StringTable.Quote() & strText1 & StringTable.MailEnabledButDisabledEn() & Helpers.ToolsGeneralHelper.ProductName & _
                    StringTable.ProductNameSeparator() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.MailEnabledEndEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is quoted and followed directly by the closing fragment of the chosen language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceismailenabledsothemailaddresscannotbecleared(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.Quote() & strText1 & StringTable.MailAddressCannotBeClearedNl()
            Else
                Return StringTable.Quote() & strText1 & StringTable.MailAddressCannotBeClearedEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 follows the attempted-value fragment and strText2 the for-property fragment. Then
    ''' three LocalizedStrings values are listed, joined by ValueListSeparator and, before the last
    ''' one, by OfText in Dutch or OrEn in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAttemptedvalueforPropertyisnotofvalueAllowaccess(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AttemptedValueNl() & strText1 & StringTable.ForPropertyNl() & strText2 & StringTable.IsNotOfValueNl() & _
                    LocalizedStrings.strFrAdAllowaccess & StringTable.ValueListSeparator() & LocalizedStrings.strFrAdDenyaccess & _
                    StringTable.OfText() & LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy & StringTable.MessageEnd()
            Else
                Return StringTable.AttemptedValueEn() & strText1 & StringTable.ForPropertyEn() & strText2 & StringTable.IsNotOfValueEn() & _
                    LocalizedStrings.strFrAdAllowaccess & StringTable.ValueListSeparator() & LocalizedStrings.strFrAdDenyaccess & _
                    StringTable.OrEn() & LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy & StringTable.MessageEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The four address messages below share one layout: strText1 follows the address-kind
    ''' fragment, strText2 follows AddressCouldNotBeAdded, and strText3 follows a middle fragment.
    ''' Dutch closes with AddressEndNl and English with SentenceEnd.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePrimarySMTPAddresscouldnotbeadded(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.PrimarySmtpAddressNl() & strText1 & StringTable.AddressCouldNotBeAddedNl() & strText2 & _
                    StringTable.PrimarySmtpMiddleNl() & strText3 & StringTable.AddressEndNl()
            Else
                Return StringTable.PrimarySmtpAddressEn() & strText1 & StringTable.AddressCouldNotBeAddedEn() & strText2 & _
                    StringTable.PrimarySmtpMiddleEn() & strText3 & StringTable.SentenceEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This matches the primary SMTP layout, but uses the X400 address-kind and middle fragments.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePrimaryX400Addresscouldnotbeadded(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.PrimaryX400AddressNl() & strText1 & StringTable.AddressCouldNotBeAddedNl() & strText2 & _
                    StringTable.PrimaryX400MiddleNl() & strText3 & StringTable.AddressEndNl()
            Else
                Return StringTable.PrimaryX400AddressEn() & strText1 & StringTable.AddressCouldNotBeAddedEn() & strText2 & _
                    StringTable.PrimaryX400MiddleEn() & strText3 & StringTable.SentenceEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The secondary SMTP and secondary X400 messages share SecondaryAddressMiddle, so changing
    ''' that fragment affects both.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSecondarySMTPAddresscouldnotbeadded(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SecondarySmtpAddressNl() & strText1 & StringTable.AddressCouldNotBeAddedNl() & strText2 & _
                    StringTable.SecondaryAddressMiddleNl() & strText3 & StringTable.AddressEndNl()
            Else
                Return StringTable.SecondarySmtpAddressEn() & strText1 & StringTable.AddressCouldNotBeAddedEn() & strText2 & _
                    StringTable.SecondaryAddressMiddleEn() & strText3 & StringTable.SentenceEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This matches the secondary SMTP message, and only the opening address-kind fragment differs.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSecondaryx400Addresscouldnotbeadded(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SecondaryX400AddressNl() & strText1 & StringTable.AddressCouldNotBeAddedNl() & strText2 & _
                    StringTable.SecondaryAddressMiddleNl() & strText3 & StringTable.AddressEndNl()
            Else
                Return StringTable.SecondaryX400AddressEn() & strText1 & StringTable.AddressCouldNotBeAddedEn() & strText2 & _
                    StringTable.SecondaryAddressMiddleEn() & strText3 & StringTable.SentenceEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes no arguments; the PopularObjectTypes name strFrPopularObjTypeDelObject is closed by
    ''' QuoteEnd in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNotFoundinyourRootDomainoranyTrustedDomain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.NotFoundInRootDomainNl() & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.QuoteEnd()
            Else
                Return StringTable.NotFoundInRootDomainEn() & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.QuoteEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is placed between the-domain and does-not-exist fragments of the chosen language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacethedomaindoesnotexist(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.TheDomainNl() & strText1 & StringTable.DoesNotExistNl()
            Else
                Return StringTable.TheDomainEn() & strText1 & StringTable.DoesNotExistEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' ObjectStateFlags.WindowShowCondition is inserted between the two window fragments, so its
    ''' value appears in the text in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacewindowwillonlybeshown() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.WindowWillOnlyBeShownNl() & ObjectStateFlags.WindowShowCondition & StringTable.WindowShownEndNl()
            Else
                Return StringTable.WindowWillOnlyBeShownEn() & ObjectStateFlags.WindowShowCondition & StringTable.WindowShownEndEn()
            End If
        End Get
    End Property

#End Region

#Region "Interface Language Fr"
    ''' <summary>
    ''' The text starts with the service type name from WmiObjectTypes and ValueSeparator. strText1,
    ''' strText2 and strText3 follow in order, after the language-specific cannot-be and
    ''' on-this-domain fragments, and a Quote closes it.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServiceoncannotbe(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return _
                    "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.ValueSeparator() & strText1 & StringTable.ServiceCannotBeNl() & _
                    strText2 & StringTable.OnThisDomainNl() & strText3 & StringTable.Quote()
            Else
                Return _
                    "" & WmiObjectTypes.strFrPopularObjTypeService & StringTable.ValueSeparator() & strText1 & StringTable.ServiceCannotBeEn() & _
                    strText2 & StringTable.OnThisDomainEn() & strText3 & StringTable.Quote()
            End If
        End Get
    End Property


    ''' <summary>
    ''' This is the negative form of the same-members check that follows. It adds the WillBeAdded
    ''' fragments and the Eventviewer type name after strText2, which the positive form does not
    ''' have.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCheckdoesNOThavethesamemembersas(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return _
                    StringTable.CheckNl() & strText1 & StringTable.DoesNotHaveTheSameNl() & LocalizedStrings.strFrAdMembers & _
                    StringTable.AsTheNl() & strText2 & StringTable.WillBeAddedNl() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & _
                    StringTable.WillBeAddedEndNl()
            Else
                Return _
                    StringTable.CheckEn() & strText1 & StringTable.DoesNotHaveTheSameEn() & LocalizedStrings.strFrAdMembers & _
                    StringTable.AsTheEn() & strText2 & StringTable.WillBeAddedEn() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & _
                    StringTable.WillBeAddedEndEn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 follows the Check fragment and strText2 follows AsThe, and the message ends with
    ''' the shared SentenceEnd in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCheckhasthesamemembersas(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return _
                    StringTable.CheckNl() & strText1 & StringTable.HasTheSameNl() & LocalizedStrings.strFrAdMembers & _
                    StringTable.AsTheNl() & strText2 & StringTable.SentenceEnd()
            Else
                Return _
                    StringTable.CheckEn() & strText1 & StringTable.HasTheSameEn() & LocalizedStrings.strFrAdMembers & _
                    StringTable.AsTheEn() & strText2 & StringTable.SentenceEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' IsInTheSame and GroupsSeparator are shared by both languages. The singular group name from
    ''' PopularObjectTypes and the plural name from ObjectTypeStrings are both inserted, joined by
    ''' GroupsSeparator.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCheckismemberofthesamegroupsas(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return _
                    StringTable.CheckNl() & strText1 & StringTable.IsInTheSame() & LocalizedStrings.strFrAdMemberOf & StringTable.InTheSameNl() & _
                    PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.GroupsSeparator() & ObjectTypeStrings.strFrPopularObjTypeGroups & _
                    StringTable.AsTheNl() & strText2 & StringTable.SentenceEnd()
            Else
                Return _
                    StringTable.CheckEn() & strText1 & StringTable.IsInTheSame() & LocalizedStrings.strFrAdMemberOf & StringTable.InTheSameEn() & _
                    PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.GroupsSeparator() & ObjectTypeStrings.strFrPopularObjTypeGroups & _
                    StringTable.AsTheEn() & strText2 & StringTable.SentenceEnd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the negative form of the group-membership check. It has the same layout, with
    ''' IsNotMember in place of IsInTheSame, and adds the WillBeAdded and Eventviewer fragments
    ''' after strText2, like the negative same-members message.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCheckisNOTmemberofthesamegroupsas(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return _
                    StringTable.CheckNl() & strText1 & StringTable.IsNotMemberNl() & _
                    LocalizedStrings.strFrAdMemberOf & StringTable.InTheSameNl() & _
                    PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.GroupsSeparator() & ObjectTypeStrings.strFrPopularObjTypeGroups & _
                    StringTable.AsTheNl() & strText2 & StringTable.WillBeAddedNl() & _
                    ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.WillBeAddedEndNl()
            Else
                Return _
                    StringTable.CheckEn() & strText1 & StringTable.IsNotMemberEn() & _
                    LocalizedStrings.strFrAdMemberOf & StringTable.InTheSameEn() & _
                    PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.GroupsSeparator() & ObjectTypeStrings.strFrPopularObjTypeGroups & _
                    StringTable.AsTheEn() & strText2 & StringTable.WillBeAddedEn() & _
                    ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.WillBeAddedEndEn()
            End If
        End Get
    End Property


#End Region
End Module
End Namespace

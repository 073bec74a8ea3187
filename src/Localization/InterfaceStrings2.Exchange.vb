' Supplies interface text (captions, tab titles, button labels and field prompts) as read-only
' module properties, each computed again on every read. All getters except three test
' Helpers.AppHelper.IsDutchInterface. Each returns either a constant declared elsewhere in the
' partial module, or a String.Concat or + join of such constants with members read from
' LocalizedStrings, PopularObjectTypes, WmiObjectTypes or ObjectTypeStrings. In most properties
' both branches build the same text, so only four results actually vary with the flag. The module
' keeps no state of its own and caches nothing, so a change to the flag or to a referenced member
' shows on the next read without any reset call.
Namespace Localization
Partial Module InterfaceStrings2


#Region " EDS strings "

    ''' <summary>
    ''' One of the four properties whose text depends on the flag: FR_BTN_FINIR is returned when
    ''' IsDutchInterface is True and FR_BTN_FINISH otherwise, so editing either constant changes
    ''' only one interface mode.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFinish() As String
        Get
            ' Writing True = IsDutchInterface behaves the same as testing the Boolean directly.
            ' The flag is read on every access rather than once, so this label follows the current
            ' mode even if it changes while the program runs.
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_FINIR
            Else
                Return FR_BTN_FINISH
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return inline literals rather than module constants, and the two literals
    ''' differ, so this is another property whose text follows the flag. Each literal carries a
    ''' leading and a trailing space, so the text arrives already padded on both sides when placed
    ''' next to other words.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceEstablishMailAddress() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' Returned only when IsDutchInterface is True. Any change must keep the
                ' surrounding spaces if callers rely on the padding.
                Return " Etablir la messagerie "
            Else
                ' Returned whenever the flag is False, including every read where the helper
                ' reports a non-Dutch interface.
                Return " Establish Mail "
            End If
        End Get
    End Property
    ''' <summary>
    ''' The text is built at read time by appending CMD_END_SPACE to
    ''' LocalizedStrings.strFrAdministrativeOrganization. The two branches are identical, so only
    ''' the current value of that other member, not the flag, changes what is returned.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAdministrativeOrganizationDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' CMD_END_SPACE is the shared suffix of every DP-style prompt that uses
                ' String.Concat in this region, so editing that constant changes all of them at
                ' once.
                Return String.Concat(LocalizedStrings.strFrAdministrativeOrganization, CMD_END_SPACE)
            Else
                Return String.Concat(LocalizedStrings.strFrAdministrativeOrganization, CMD_END_SPACE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Joins three filter constants with + in the fixed order LDAP, AND, EXCHANGE. No separator is
    ''' inserted between them, so any spacing must already be inside the constants, and reordering
    ''' the operands changes the displayed filter text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLDAPandExchangeFilter() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_FILTER_LDAP + FR_FILTER_AND + FR_FILTER_EXCHANGE
            Else
                Return FR_FILTER_LDAP + FR_FILTER_AND + FR_FILTER_EXCHANGE
            End If
        End Get
    End Property

    ''' <summary>
    ''' The result is FR_EMAIL_EX, then LocalizedStrings.strFrTargetAddress, then CMD_END_SPACE.
    ''' String.Concat treats a Nothing argument as empty, so if the middle member returned Nothing
    ''' the two constants would simply be joined without an error.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExternalEmailaddressDP() As String
        Get 'Adresse de messagerie externe:
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_EMAIL_EX, LocalizedStrings.strFrTargetAddress, CMD_END_SPACE)
            Else
                Return String.Concat(FR_EMAIL_EX, LocalizedStrings.strFrTargetAddress, CMD_END_SPACE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_TAB_GENERAL in both modes. The flag is still read on each access even though it
    ''' does not affect the result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGeneral() As String
        Get
            'Général
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_GENERAL
            Else
                Return FR_TAB_GENERAL
            End If
        End Get
    End Property

    ''' <summary>
    ''' Like the General tab title above, both branches hand back the same FR_TAB_EMAIL constant
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEmailAddresses() As String
        Get
            'Adresses de messagerie
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_EMAIL
            Else
                Return FR_TAB_EMAIL
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_CAPTION_PROPLIST whichever way the flag is set.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePropertyList() As String
        Get 'Liste contrôl. propriétés:
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_CAPTION_PROPLIST
            Else
                Return FR_CAPTION_PROPLIST
            End If
        End Get
    End Property

    ''' <summary>
    ''' The tab title FR_TAB_DELIVERY_REST is independent of FR_SPACE_DELIVERY_REST, which
    ''' strFrInterfaceSpaceDeliveryRestrictions returns, so the two texts can drift apart if only
    ''' one constant is edited.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDeliveryRestrictionsTP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_DELIVERY_REST
            Else
                Return FR_TAB_DELIVERY_REST
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_MODIFY unchanged in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceModifyTP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_MODIFY
            Else
                Return FR_BTN_MODIFY
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_TAB_DELIVERY_OPT here is separate from FR_SPACE_DELIVERY_OPT, which
    ''' strFrInterfaceSpaceDeliveryOptions returns further down.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDeliveryOptionsTP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_DELIVERY_OPT
            Else
                Return FR_TAB_DELIVERY_OPT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_CAPTION_MAILBOX_LIM. This is a different constant from FR_STOR_LIMIT and
    ''' FR_SPACE_STORAGE_LIMITS, which the other storage-limit properties in this region use.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceStorageLimitsTP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_CAPTION_MAILBOX_LIM
            Else
                Return FR_CAPTION_MAILBOX_LIM
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_RADIO_SET_MAX_MESSAGE_SIZE, which is distinct from FR_SET_MAXIMUM_MESSAGE, the
    ''' constant behind strFrInterfaceSetthemaximummessagesizeandspecify.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSetthemaximummessagesize() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_RADIO_SET_MAX_MESSAGE_SIZE
            Else
                Return FR_RADIO_SET_MAX_MESSAGE_SIZE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Places LocalizedStrings.strFrForwardingAddress between FR_TAB_DEL_PERM and
    ''' FR_DESIG_DELEG_PERM. The middle part comes from the forwarding-address member, so editing
    ''' that member also changes this caption, as it does for strFrInterfaceForwardingAddress and
    ''' the deliver-to-both text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDesignatedelegatedpermissions() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_TAB_DEL_PERM, LocalizedStrings.strFrForwardingAddress, FR_DESIG_DELEG_PERM)
            Else
                Return String.Concat(FR_TAB_DEL_PERM, LocalizedStrings.strFrForwardingAddress, FR_DESIG_DELEG_PERM)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPECIFY_MAILBOX_WARN in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecifythemailboxwarning() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPECIFY_MAILBOX_WARN
            Else
                Return FR_SPECIFY_MAILBOX_WARN
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_BTN_DELETE is shared by three properties (this one, strFrInterfaceDeleteEmailAddresses
    ''' and strFrInterfaceDelete), so changing the constant relabels all three controls together.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDeleteMailbox() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_DELETE
            Else
                Return FR_BTN_DELETE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Joins FR_ADG_CAP, the group type name from PopularObjectTypes, and CMD_END_SPACE, in that
    ''' order. The group name therefore appears between the caption constant and the trailing
    ''' suffix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAdministrativegroupDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_ADG_CAP, PopularObjectTypes.strFrPopularObjTypeGroup, CMD_END_SPACE)
            Else
                Return String.Concat(FR_ADG_CAP, PopularObjectTypes.strFrPopularObjTypeGroup, CMD_END_SPACE)
            End If
        End Get
    End Property
    ''' <summary>
    ''' Starts with ADDRESS_NAME and ends with CMD_END_SPACE. Only the middle member,
    ''' LocalizedStrings.strFrSimpledisplayname, separates this prompt from
    ''' strFrInterfaceExpansionserverDP, which shares both outer pieces.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSimpledisplaynameDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(ADDRESS_NAME, LocalizedStrings.strFrSimpledisplayname, CMD_END_SPACE)
            Else
                Return String.Concat(ADDRESS_NAME, LocalizedStrings.strFrSimpledisplayname, CMD_END_SPACE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_VERBERGEN_EXCHANGE_EX for either value of the flag.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceHidefromExchange() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_VERBERGEN_EXCHANGE_EX
            Else
                Return FR_VERBERGEN_EXCHANGE_EX
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same outer pieces as strFrInterfaceSimpledisplaynameDP. Only
    ''' LocalizedStrings.strFrExpansionservername differs, so editing ADDRESS_NAME affects both
    ''' prompts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExpansionserverDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(ADDRESS_NAME, LocalizedStrings.strFrExpansionservername, CMD_END_SPACE)
            Else
                Return String.Concat(ADDRESS_NAME, LocalizedStrings.strFrExpansionservername, CMD_END_SPACE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_DELETE, the same text as strFrInterfaceDeleteMailbox and
    ''' strFrInterfaceDelete.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDeleteEmailAddresses() As String
        Get 'Supprimer
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_DELETE
            Else
                Return FR_BTN_DELETE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_COMMAND_DOWNGRADE_PRIOR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDowngradehighpriority() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_COMMAND_DOWNGRADE_PRIOR
            Else
                Return FR_COMMAND_DOWNGRADE_PRIOR
            End If
        End Get
    End Property

    ''' <summary>
    ''' The tab title FR_TAB_CUSTOM_ATTR is separate from FR_SPACE_E_CUSTOM_ATT, which
    ''' strFrInterfaceSpaceExchangeCustomAttributes returns.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCustomAttributesTP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_CUSTOM_ATTR
            Else
                Return FR_TAB_CUSTOM_ATTR
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns FR_CUSTOM_ATTR_VIEW unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceViewandmodifycustomattributes() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_CUSTOM_ATTR_VIEW
            Else
                Return FR_CUSTOM_ATTR_VIEW
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_TAB_ILS_SETTINGS. The server and account prompts for the same settings come from
    ''' ILS_SERVER_FR and ILS_ACCOUNT_FR further down.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceILSsettingsTP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_ILS_SETTINGS
            Else
                Return FR_TAB_ILS_SETTINGS
            End If
        End Get
    End Property

    ''' <summary>
    ''' The middle part is read from WmiObjectTypes rather than PopularObjectTypes or
    ''' ObjectTypeStrings. This prompt therefore depends on a third module's service type name,
    ''' followed by CMD_END_SPACE.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConfigureserverandaccount() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_CONFIG_A_SERVER_ACCOUNT, WmiObjectTypes.strFrPopularObjTypeService, CMD_END_SPACE)
            Else
                Return String.Concat(FR_CONFIG_A_SERVER_ACCOUNT, WmiObjectTypes.strFrPopularObjTypeService, CMD_END_SPACE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_DEFAULT_REPLY_ADDRESS in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedefaultreplyaddress() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_DEFAULT_REPLY_ADDRESS
            Else
                Return FR_DEFAULT_REPLY_ADDRESS
            End If
        End Get
    End Property

    ''' <summary>
    ''' Appends FR_3_POINTS with +. The same suffix also ends the two Exchange property-list
    ''' captions below, so editing it changes all three.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEmailaddressesDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_E_MAIL_ADDR + FR_3_POINTS
            Else
                Return FR_E_MAIL_ADDR + FR_3_POINTS
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_NEW whichever way the flag is set.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNew() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_NEW
            Else
                Return FR_NEW
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_SET_PRIMARY here is a different constant from FR_SET_AS_PRIMARY, which
    ''' strFrInterfaceSetasPrimaryGroup uses.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSetasPrimary() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SET_PRIMARY
            Else
                Return FR_SET_PRIMARY
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_ECP followed by FR_3_POINTS, with identical branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExchangeConfigurablePropertiesDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ECP + FR_3_POINTS 'Exchange-instelbare eigenschappen
            Else
                Return FR_ECP + FR_3_POINTS
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_ROP followed by FR_3_POINTS, with the same pattern as the configurable-properties caption
    ''' above.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExchangeReadOnlyPropertiesDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ROP + FR_3_POINTS 'Alleen-lezeneigenschappen
            Else
                Return FR_ROP + FR_3_POINTS
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SHOW_DB_NAMES in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceShowdatabasenames() As String
        Get 'Uitvoertaal voor databasenamen:
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SHOW_DB_NAMES
            Else
                Return FR_SHOW_DB_NAMES
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SHOW_PNAMES in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceShowpopularnames() As String
        Get 'Uitvoertaal voor veelvoorkomende namen:
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SHOW_PNAMES
            Else
                Return FR_SHOW_PNAMES
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_BRWS unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceBrowse() As String
        Get 'Bladeren
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_BRWS
            Else
                Return FR_BTN_BRWS
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_PREVIEW unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePreview() As String
        Get 'Voorbeeld
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_PREVIEW
            Else
                Return FR_BTN_PREVIEW
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_FILTER_ALL, a filter constant rather than a button constant, in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAll() As String
        Get 'Alles
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_FILTER_ALL
            Else
                Return FR_FILTER_ALL
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_NONE in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNone() As String
        Get 'geen
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_NONE
            Else
                Return FR_BTN_NONE
            End If
        End Get
    End Property

    ''' <summary>
    ''' The only property here that takes an argument. The caller's strTemp is placed in front of
    ''' FR_COMMAND_NOEXISTNOCREATE with no separator, so reading it with "Box" yields "Box" directly
    ''' followed by the constant's text. Any space must come from strTemp or the constant.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoneNoExistNoCreate(ByVal strTemp As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' String + String compiles to String.Concat, so a Nothing strTemp gives just the
                ' constant rather than an exception.
                Return strTemp + FR_COMMAND_NOEXISTNOCREATE
            Else
                Return strTemp + FR_COMMAND_NOEXISTNOCREATE
            End If
        End Get
    End Property


    ''' <summary>
    ''' Returns P_ROLLBACK for either value of the flag.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRollBack() As String
        Get 'Rollback
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return P_ROLLBACK
            Else
                Return P_ROLLBACK
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_SCAN in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceScan() As String
        Get 'Scan
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_SCAN
            Else
                Return FR_BTN_SCAN
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_NO unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNo() As String
        Get 'Non
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_NO
            Else
                Return FR_BTN_NO
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_ME unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMe() As String
        Get 'Moi
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_ME
            Else
                Return FR_BTN_ME
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_DEFAULT in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSettoDefault() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_DEFAULT
            Else
                Return FR_DEFAULT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_MAX_THREAD. It pairs with the interval label below, which uses
    ''' FR_INTRVL_THREADS_TRAIT_FR.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMaximumConcurrentThreads() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_MAX_THREAD
            Else
                Return FR_MAX_THREAD
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_INTRVL_THREADS_TRAIT_FR whichever way the flag is set.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThreadAddTimeinmilliseconds() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_INTRVL_THREADS_TRAIT_FR
            Else
                Return FR_INTRVL_THREADS_TRAIT_FR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_TRY in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTry() As String
        Get 'Essayer
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_TRY
            Else
                Return FR_BTN_TRY
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_PROP_PGBT_EVENT_CMD_BTN_EXCHANGE_FR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExchange() As String
        Get 'Echange
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_PROP_PGBT_EVENT_CMD_BTN_EXCHANGE_FR
            Else
                Return FR_PROP_PGBT_EVENT_CMD_BTN_EXCHANGE_FR
            End If
        End Get
    End Property

    ''' <summary>
    ''' One of the four flag-dependent properties: FR_CREATE_MAIL_2 when IsDutchInterface is True,
    ''' FR_CREATE_MAIL_FR otherwise. Both constants must be maintained to keep the two modes in
    ''' step.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCreateMailbox() As String
        Get 'Creer une boite aux lettres
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_CREATE_MAIL_2
            Else
                Return FR_CREATE_MAIL_FR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Flag-dependent as well, choosing FR_ESTABLISH_MAIL or FR_GRP_MailEnabled. This property is
    ''' independent of strFrInterfaceSpaceEstablishMailAddress, which returns inline literals, so
    ''' editing one leaves the other unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEstablishMail() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ESTABLISH_MAIL
            Else
                Return FR_GRP_MailEnabled
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_ADD_VALUE in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddValue() As String
        Get 'Ajouter la valeur
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ADD_VALUE
            Else
                Return FR_ADD_VALUE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_PREFIX. Its counterpart strFrInterfaceSuffix uses FR_SUFFIX, which lacks the
    ''' BTN part of the name.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePrefix() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_PREFIX
            Else
                Return FR_BTN_PREFIX
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSuffix() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SUFFIX
            Else
                Return FR_SUFFIX
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_BTN_DO unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDoIt() As String
        Get 'Faire
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_BTN_DO
            Else
                Return FR_BTN_DO
            End If
        End Get
    End Property

    ''' <summary>
    ''' vbNullString is Nothing, and String.Concat treats it as empty. The result is therefore
    ''' FR_MODIFY_EVENTLOG followed directly by the event-log type name from ObjectTypeStrings. The
    ''' same pattern appears in several properties below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceChangeEventLog() As String
        Get 'Modifier Observateur d'evenement
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_MODIFY_EVENTLOG, ObjectTypeStrings.strFrPopularObjTypeEventLog, vbNullString)
            Else
                Return String.Concat(FR_MODIFY_EVENTLOG, ObjectTypeStrings.strFrPopularObjTypeEventLog, vbNullString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_LIST_TOPICS in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceListTopics() As String
        Get 'Liste des sujets
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_LIST_TOPICS
            Else
                Return FR_LIST_TOPICS
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_DISPLAY in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDisplay() As String
        Get 'Afficher
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_DISPLAY
            Else
                Return FR_DISPLAY
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_ADD_TO_FILTER unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddToFilter() As String
        Get 'Ajouter au filtre
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ADD_TO_FILTER
            Else
                Return FR_ADD_TO_FILTER
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_REMOVE_ALL unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRemoveAll() As String
        Get 'Supprimer tout
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_REMOVE_ALL
            Else
                Return FR_REMOVE_ALL
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_SET_AS_PRIMARY followed by LocalizedStrings.strFrPrimaryGroup. The trailing vbNullString
    ''' adds nothing, so the text ends exactly where that member's text ends.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSetasPrimaryGroup() As String
        Get 'Definir comme Groupe principal
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_SET_AS_PRIMARY, LocalizedStrings.strFrPrimaryGroup, vbNullString)
            Else
                Return String.Concat(FR_SET_AS_PRIMARY, LocalizedStrings.strFrPrimaryGroup, vbNullString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' One of the three properties with no flag test. Reading it never calls IsDutchInterface, and
    ''' both modes always get FR_TAB_FILTER.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFilter() As String
        Get 'Filtre
            Return FR_TAB_FILTER
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_DELIVERY_REST in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDeliveryRestrictions() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_DELIVERY_REST
            Else
                Return FR_SPACE_DELIVERY_REST
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SENDING_MESSAGE. Its receiving-side counterpart below uses FR_RECEIV_MESSAGE.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSendingmessagesize() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SENDING_MESSAGE
            Else
                Return FR_SENDING_MESSAGE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_CHECK_USE_DEF_LIM in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUsedefaultlimit() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_CHECK_USE_DEF_LIM
            Else
                Return FR_CHECK_USE_DEF_LIM
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_MAXIMUM_KB for either value of the flag.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMaximumKBDP() As String
        Get 'Maximum (Ko):
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_MAXIMUM_KB
            Else
                Return FR_MAXIMUM_KB
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_RECEIV_MESSAGE unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceReceivingmessagesize() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_RECEIV_MESSAGE
            Else
                Return FR_RECEIV_MESSAGE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_COM_MESSAGE_RESTRI in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMessageRestrictions() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_COM_MESSAGE_RESTRI
            Else
                Return FR_COM_MESSAGE_RESTRI
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_ACCEPT_MESSAGE. The following properties supply the option texts that go with
    ''' this prompt.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAcceptmessagesDP() As String
        Get   'Accepter les messages des:
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ACCEPT_MESSAGE
            Else
                Return FR_ACCEPT_MESSAGE
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_SER, then the users type name from ObjectTypeStrings, then FR_AUT. Renaming that type
    ''' name therefore changes this option text too.
    ''' </summary>
    Public ReadOnly Property strFrInterfacefromauthenticatedusersonly() As String
        Get ' des utilisateurs authentifiés seulement
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' Both branches build the same value: FR_AUT is appended after the users type
                ' name.
                Return String.Concat(FR_SER, ObjectTypeStrings.strFrPopularObjTypeUsers, FR_AUT)
            Else
                Return String.Concat(FR_SER, ObjectTypeStrings.strFrPopularObjTypeUsers, FR_AUT)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_FROM_EVERYONE, a separate constant from FR_FROM_EVERYONE_EXCEPT two properties
    ''' below.
    ''' </summary>
    Public ReadOnly Property strFrInterfacefromeveryone() As String
        Get ' de tout le monde
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_FROM_EVERYONE
            Else
                Return FR_FROM_EVERYONE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_ONLY_FROM in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceonlyfromDP() As String
        Get ' uniquement de:
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ONLY_FROM
            Else
                Return FR_ONLY_FROM
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns FR_FROM_EVERYONE_EXCEPT unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfacefromeveryoneexceptDP() As String
        Get ' de tout le monde a l'exception de :
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_FROM_EVERYONE_EXCEPT
            Else
                Return FR_FROM_EVERYONE_EXCEPT
            End If
        End Get
    End Property
    ''' <summary>
    ''' Two halves are joined around FR_SPACE with +. The gap between the words comes only from that
    ''' middle constant, so removing it would run the halves together.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoLimit() As String
        Get ' Aucune limite
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_NO_LIMIT_1 + FR_SPACE + FR_NO_LIMIT_2
            Else
                Return FR_NO_LIMIT_1 + FR_SPACE + FR_NO_LIMIT_2
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SET_MAXIMUM_MESSAGE in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSetthemaximummessagesizeandspecify() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SET_MAXIMUM_MESSAGE
            Else
                Return FR_SET_MAXIMUM_MESSAGE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SEND_OUT_OF_OFFICE_MESSAGE unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSendoutofofficemessages() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SEND_OUT_OF_OFFICE_MESSAGE
            Else
                Return FR_SEND_OUT_OF_OFFICE_MESSAGE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SENDD_RAPP_TREM_PRO. The three delivery-report choices here each read their own
    ''' constant.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSenddeliveryreportstogroupowner() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SENDD_RAPP_TREM_PRO
            Else
                Return FR_SENDD_RAPP_TREM_PRO
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SENDD_RAPP_ENREGISTR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSenddeliveryreportstomessageoriginator() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SENDD_RAPP_ENREGISTR
            Else
                Return FR_SENDD_RAPP_ENREGISTR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_NI_ENVOYER_RAPPORT in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDonotsenddeliveryreports() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_NI_ENVOYER_RAPPORT
            Else
                Return FR_NI_ENVOYER_RAPPORT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_USE_MAPI_RICH_TEXT_FORMAT unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUseMAPIrichtextformat() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_USE_MAPI_RICH_TEXT_FORMAT
            Else
                Return FR_USE_MAPI_RICH_TEXT_FORMAT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_TAB_CONDIT in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConditions() As String
        Get 'Conditions
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_CONDIT
            Else
                Return FR_TAB_CONDIT
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns FR_TAB_REQUETE in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceQueries() As String
        Get 'Requêtes
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TAB_REQUETE
            Else
                Return FR_TAB_REQUETE
            End If
        End Get
    End Property

    ''' <summary>
    ''' The second property with no flag test, returning FR_ALL_REP_TYPE without reading
    ''' IsDutchInterface.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAllrecipienttypes() As String
        Get 'Tous les types de destinataires
            Return FR_ALL_REP_TYPE
        End Get
    End Property

    ''' <summary>
    ''' The users type name from ObjectTypeStrings followed by FR_ADS. The same type name also
    ''' starts the external-address variant below, which ends with FR_A_VEC_AE instead.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUserswithExchangemailboxes() As String
        Get 'Utilisateurs avec boîtes aux lettres Exchange
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat("", ObjectTypeStrings.strFrPopularObjTypeUsers, FR_ADS)
            Else
                Return String.Concat("", ObjectTypeStrings.strFrPopularObjTypeUsers, FR_ADS)
            End If
        End Get
    End Property

    ''' <summary>
    ''' ObjectTypeStrings.strFrPopularObjTypeUsers followed by FR_A_VEC_AE. The contacts variant
    ''' below reuses that suffix after a different type name.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUserswithexternalemailaddresses() As String
        Get 'Utilisateurs avec des adresses de messagerie externes
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat("", ObjectTypeStrings.strFrPopularObjTypeUsers, FR_A_VEC_AE)
            Else
                Return String.Concat("", ObjectTypeStrings.strFrPopularObjTypeUsers, FR_A_VEC_AE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_REQUETE_BD_PF in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceResourcemailboxes() As String
        Get 'Boîtes aux lettres ressources
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_REQUETE_BD_PF
            Else
                Return FR_REQUETE_BD_PF
            End If
        End Get
    End Property

    ''' <summary>
    ''' Like the external-address users text, but with the contacts type name in front of
    ''' FR_A_VEC_AE.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceContactswithexternalemailaddresses() As String
        Get 'Contacts avec des adresses de messagerie externes
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat("", ObjectTypeStrings.strFrPopularObjTypeContacts, FR_A_VEC_AE)
            Else
                Return String.Concat("", ObjectTypeStrings.strFrPopularObjTypeContacts, FR_A_VEC_AE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_COMMAND_GR_A followed by the plural groups type name. The trailing vbNullString
    ''' contributes nothing.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMailEnabledgroups() As String
        Get 'Groupes à messagerie activée
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_COMMAND_GR_A, ObjectTypeStrings.strFrPopularObjTypeGroups, vbNullString)
            Else
                Return String.Concat(FR_COMMAND_GR_A, ObjectTypeStrings.strFrPopularObjTypeGroups, vbNullString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' ENVOYER_AU_NOM_DE followed by LocalizedStrings.strFrSendonbehalf, with the empty
    ''' vbNullString tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSendonbehalf() As String
        Get 'Envoyer au nom de
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(ENVOYER_AU_NOM_DE, LocalizedStrings.strFrSendonbehalf, vbNullString)
            Else
                Return String.Concat(ENVOYER_AU_NOM_DE, LocalizedStrings.strFrSendonbehalf, vbNullString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' ADRESS_REACHEMINEMENT followed by LocalizedStrings.strFrForwardingAddress. That member also
    ''' feeds the delegated-permissions caption and the deliver-to-both text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceForwardingAddress() As String
        Get 'Adresse de réacheminement:
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(ADRESS_REACHEMINEMENT, LocalizedStrings.strFrForwardingAddress, vbNullString)
            Else
                Return String.Concat(ADRESS_REACHEMINEMENT, LocalizedStrings.strFrForwardingAddress, vbNullString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The forwarding-address member sits between ENVOI_MESSAGES_AU_REACHEM_BOITE and ET_BAL, so
    ''' this text is assembled from three pieces in that fixed order.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedelivermessagestobothforwardingaddressandmailbox() As String
        Get 'envoyer les messages à l'adresse de réacheminement et à la boîte aux lettres
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(ENVOI_MESSAGES_AU_REACHEM_BOITE, LocalizedStrings.strFrForwardingAddress, ET_BAL)
            Else
                Return String.Concat(ENVOI_MESSAGES_AU_REACHEM_BOITE, LocalizedStrings.strFrForwardingAddress, ET_BAL)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_REC_LIMIT in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRecipientlimits() As String
        Get 'Limites destinataire
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_REC_LIMIT
            Else
                Return FR_REC_LIMIT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_STOR_LIMIT, one of three separate storage-limit constants in this region.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceStoragelimits() As String
        Get 'Limites de Stockage
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_STOR_LIMIT
            Else
                Return FR_STOR_LIMIT
            End If
        End Get
    End Property

    ''' <summary>
    ''' A four-part + join with an inline literal in third place. + inserts no spaces, so the
    ''' spacing between FR_COMMAND_UTIL_PARAM_DEFAUT, the literal and FR_PARAM_DEF_BAL_STOR must
    ''' come from the pieces themselves.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUsemailboxstoredefaults() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_TOOL_1 + FR_COMMAND_UTIL_PARAM_DEFAUT + "de la boite aux lettres" + FR_PARAM_DEF_BAL_STOR
            Else
                Return FR_TOOL_1 + FR_COMMAND_UTIL_PARAM_DEFAUT + "de la boite aux lettres" + FR_PARAM_DEF_BAL_STOR
            End If
        End Get
    End Property

    ''' <summary>
    ''' PROTECTION_DES_ELEMENT_SUPP followed by LocalizedStrings.strFrDeleteditemretention.
    ''' vbNullString adds nothing.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDeleteditemretention() As String
        Get 'protection des éléments supprimés
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(PROTECTION_DES_ELEMENT_SUPP, LocalizedStrings.strFrDeleteditemretention, vbNullString)
            Else
                Return String.Concat(PROTECTION_DES_ELEMENT_SUPP, LocalizedStrings.strFrDeleteditemretention, vbNullString)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SUPP_DEFINITIV_ELEMENT_PROCHRG in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedonotpermanentlydeleteitems() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SUPP_DEFINITIV_ELEMENT_PROCHRG
            Else
                Return FR_SUPP_DEFINITIV_ELEMENT_PROCHRG
            End If
        End Get
    End Property

    ''' <summary>
    ''' The third property with no flag test. It returns FR_BTN_DELETE, the same text as the two
    ''' other delete labels.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDelete() As String
        Get 'supprimer
            Return FR_BTN_DELETE
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_STORAGE_LIMITS in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceStorageLimits() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_STORAGE_LIMITS
            Else
                Return FR_SPACE_STORAGE_LIMITS
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_DELIVERY_OPT unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDeliveryOptions() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_DELIVERY_OPT
            Else
                Return FR_SPACE_DELIVERY_OPT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_DELETE_MAILBOX_FR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDeleteMailbox() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_DELETE_MAILBOX_FR
            Else
                Return FR_SPACE_DELETE_MAILBOX_FR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_STEP_3_OF_9_DEAL_ADR whichever way the flag is set.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceDeleteEmailAddresses() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_STEP_3_OF_9_DEAL_ADR
            Else
                Return FR_STEP_3_OF_9_DEAL_ADR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_E_CUSTOM_ATT in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceExchangeCustomAttributes() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_E_CUSTOM_ATT
            Else
                Return FR_SPACE_E_CUSTOM_ATT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_E_INET_LOCA_SER unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceExchangeInternetLocatorService() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_E_INET_LOCA_SER
            Else
                Return FR_SPACE_E_INET_LOCA_SER
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_NEW_EMAIL_ADR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceNewEmailAddress() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_NEW_EMAIL_ADR
            Else
                Return FR_SPACE_NEW_EMAIL_ADR
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns FR_SPACE_INET_PROPER in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceInternetAddressProperties() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_INET_PROPER
            Else
                Return FR_SPACE_INET_PROPER
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPACE_ENTER_LIC_CODE unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceEnterLicenseCode() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPACE_ENTER_LIC_CODE
            Else
                Return FR_SPACE_ENTER_LIC_CODE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_EMAIL_ADDRESS_DP_FR. This is separate from FR_E_MAIL_ADDR, which the plural
    ''' prompt builds with FR_3_POINTS.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEmailaddressDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_EMAIL_ADDRESS_DP_FR
            Else
                Return FR_EMAIL_ADDRESS_DP_FR
            End If
        End Get
    End Property

    ''' <summary>
    ''' DISPLAY_NAME followed by the shared CMD_END_SPACE suffix, so this prompt ends the same way
    ''' as the other String.Concat prompts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDisplayNameDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat("", DISPLAY_NAME, CMD_END_SPACE)
            Else
                Return String.Concat("", DISPLAY_NAME, CMD_END_SPACE)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns ILS_SERVER_FR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceILSServerDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return ILS_SERVER_FR
            Else
                Return ILS_SERVER_FR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns ILS_ACCOUNT_FR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceILSAccountDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return ILS_ACCOUNT_FR
            Else
                Return ILS_ACCOUNT_FR
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_EMAIL_ADDRESS_TYPE unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEmailaddresstypeDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_EMAIL_ADDRESS_TYPE
            Else
                Return FR_EMAIL_ADDRESS_TYPE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SEL_ATTRIB_ENTER_VALUE in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSelectanattributeandthenenteravalueDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SEL_ATTRIB_ENTER_VALUE
            Else
                Return FR_SEL_ATTRIB_ENTER_VALUE
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns FR_KEEP_DELETED_ITEM_FOR_DP in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceKeepdeleteditemsfordaysDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_KEEP_DELETED_ITEM_FOR_DP
            Else
                Return FR_KEEP_DELETED_ITEM_FOR_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_WHEN_MAILSIZE_EXCEEDS_DP. The three threshold prompts that follow each read their
    ''' own constant.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhenthemailboxsizeexceedsDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_WHEN_MAILSIZE_EXCEEDS_DP
            Else
                Return FR_WHEN_MAILSIZE_EXCEEDS_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_ISSUE_WARNING_AT_DP unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceissuewarningatDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_ISSUE_WARNING_AT_DP
            Else
                Return FR_ISSUE_WARNING_AT_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_PROHIB_SEND_AT_DP in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceprohibitsendatDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_PROHIB_SEND_AT_DP
            Else
                Return FR_PROHIB_SEND_AT_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_PROHIB_SEND_AND_RECE_DP in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceprohibitsendandreceiveDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_PROHIB_SEND_AND_RECE_DP
            Else
                Return FR_PROHIB_SEND_AND_RECE_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_GRANT_THIS_PERM_TO_DP unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGrantthispermissiontoDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_GRANT_THIS_PERM_TO_DP
            Else
                Return FR_GRANT_THIS_PERM_TO_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_MAX_RECIPIENTS_DP in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMaximumrecipientsDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_MAX_RECIPIENTS_DP
            Else
                Return FR_MAX_RECIPIENTS_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_FORWARD_TO__DP for either value of the flag.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceForwardtoDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_FORWARD_TO__DP
            Else
                Return FR_FORWARD_TO__DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_STEP_SELECT_CONDIT_DP. The step-two prompt below uses a constant without the DP
    ''' ending in its name.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceStep1SelectconditionsDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_STEP_SELECT_CONDIT_DP
            Else
                Return FR_STEP_SELECT_CONDIT_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_STEP_EDIT_THE_CONDITIONS in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceStep2EdittheconditionsDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_STEP_EDIT_THE_CONDITIONS
            Else
                Return FR_STEP_EDIT_THE_CONDITIONS
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_STEP_FOLLOW_QUERY_WILL_BE_RUNDP unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThefollowingExchangequerywillberunDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_STEP_FOLLOW_QUERY_WILL_BE_RUNDP
            Else
                Return FR_STEP_FOLLOW_QUERY_WILL_BE_RUNDP
            End If
        End Get
    End Property

    ''' <summary>
    ''' A three-part + join with FR_USERS_WITH_MDP in the middle. The text between the two DP
    ''' constants comes from that single constant, so no object-type member is read here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThisdynamicdistributionlistcontainsDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_THIS_DDL_CONTAINTS_DP1 + FR_USERS_WITH_MDP + FR_THIS_DDL_CONTAINTS_DP3
            Else
                Return FR_THIS_DDL_CONTAINTS_DP1 + FR_USERS_WITH_MDP + FR_THIS_DDL_CONTAINTS_DP3
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_SPE_CONT_UTE in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThefollowingspecifictypesDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_SPE_CONT_UTE
            Else
                Return FR_SPE_CONT_UTE
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_INCLUDE_THIESE_REC_T_DP unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceIncludetheserecipienttypesDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_INCLUDE_THIESE_REC_T_DP
            Else
                Return FR_INCLUDE_THIESE_REC_T_DP
            End If
        End Get
    End Property

    ''' <summary>
    ''' FR_SELECT_REC_CONT, then the container type name from PopularObjectTypes, then FR_IN_QUET.
    ''' Renaming that container type changes this prompt as well.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSelecttherecipientcontainerDP() As String
        Get
            'Selectionnez le conteneur pour les requêtes de ce groupe de distribution dynamique :
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return String.Concat(FR_SELECT_REC_CONT, PopularObjectTypes.strFrPopularObjTypeContainer, FR_IN_QUET)
            Else
                Return String.Concat(FR_SELECT_REC_CONT, PopularObjectTypes.strFrPopularObjTypeContainer, FR_IN_QUET)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns FR_LDAP_QUERY_DP_FR in both modes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThefollowingLDAPqueryDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return FR_LDAP_QUERY_DP_FR
            Else
                Return FR_LDAP_QUERY_DP_FR
            End If
        End Get
    End Property
#End Region


End Module
End Namespace

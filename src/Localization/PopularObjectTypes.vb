Namespace Localization
''' <summary>
''' Object-type labels follow the directory's language (IsDutchAD), not the interface language, so
''' they match the names the directory itself uses. Every property reads the flag on each access and
''' keeps no result, so a label always reflects the flag's current value.
''' </summary>
Module PopularObjectTypes

    Public ReadOnly Property strFrPopularObjTypeSharedFolder() As String
        Get
            ' The Dutch entry is used only when IsDutchAD is True. Any other state of the flag
            ' yields the English entry.
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txr())
            Else
                Return CStr(StringTable.txs())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeForeignSecurityPrincipal() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txp())
            Else
                Return CStr(StringTable.txq())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeShare() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txo())
            Else
                Return CStr(StringTable.DecodeText430Len10())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeShares() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txm())
            Else
                Return CStr(StringTable.txn())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so this label is identical for Dutch and English
    ''' directories. To give it a Dutch form, point the first branch at a separate entry.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeEvent() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txl())
            Else
                Return CStr(StringTable.txl())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeShadow() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txj())
            Else
                Return CStr(StringTable.txk())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two entries as strFrAdDynamicDistributionList, so editing either entry changes
    ''' both labels together.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDynamicDistributionList() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttn())
            Else
                Return CStr(StringTable.tto())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeLocalUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txh())
            Else
                Return CStr(StringTable.txi())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeLocalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txf())
            Else
                Return CStr(StringTable.txg())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same two entries as strFrAdUser. A change to those entries shows up in both the
    ''' object-type list and the attribute-category list.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttq())
            Else
                Return CStr(StringTable.ttr())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeOU() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txd())
            Else
                Return CStr(StringTable.txe())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeGroup() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.txb())
            Else
                Return CStr(StringTable.txc())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeDelObject() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twz())
            Else
                Return CStr(StringTable.txa())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so the container label does not vary with the directory
    ''' language.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twy())
            Else
                Return CStr(StringTable.twy())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so the contact label is language-independent.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeContact() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twx())
            Else
                Return CStr(StringTable.twx())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same entry serves both languages here and also in strFrAdPrinter. Changing it affects
    ''' both labels.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypePrintQueue() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttp())
            Else
                Return CStr(StringTable.ttp())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same entry serves both languages here and also in strFrAdComputer. Changing it affects
    ''' both labels.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeComputer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.mbw())
            Else
                Return CStr(StringTable.mbw())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeAttributeSchema() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twv())
            Else
                Return CStr(StringTable.tww())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeClassSchema() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twt())
            Else
                Return CStr(StringTable.twu())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so the folder label is identical in both directory
    ''' languages.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeFolder() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tws())
            Else
                Return CStr(StringTable.tws())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeDomainDns() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twq())
            Else
                Return CStr(StringTable.twr())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The RPC container, SAM server, Exchange system-object container, RID manager and
    ''' builtin-domain labels that follow also return one entry for both languages.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeRpcContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twp())
            Else
                Return CStr(StringTable.twp())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeSamServer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.two())
            Else
                Return CStr(StringTable.two())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeExchSystemObjectContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twn())
            Else
                Return CStr(StringTable.twn())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeRidManager() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twm())
            Else
                Return CStr(StringTable.twm())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeDomainPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twc())
            Else
                Return CStr(StringTable.twd())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeBuiltinDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twl())
            Else
                Return CStr(StringTable.twl())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeLostAndFound() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twj())
            Else
                Return CStr(StringTable.twk())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The DFS configuration, infrastructure-update, class-store, fTDfs, replica-set, link-track
    ''' and IPsec labels through this block each return the same entry in both branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDfsConfiguration() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twi())
            Else
                Return CStr(StringTable.twi())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeTrustedDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twg())
            Else
                Return CStr(StringTable.twh())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeInfrastructureUpdate() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twf())
            Else
                Return CStr(StringTable.twf())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeClassStore() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twe())
            Else
                Return CStr(StringTable.twe())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypenTFRSSettings() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twc())
            Else
                Return CStr(StringTable.twd())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypefTDfs() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twb())
            Else
                Return CStr(StringTable.twb())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypenTFRSReplicaSet() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.twa())
            Else
                Return CStr(StringTable.twa())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypelinkTrackObjectMoveTable() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvz())
            Else
                Return CStr(StringTable.tvz())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecFilter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvy())
            Else
                Return CStr(StringTable.tvy())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecNegotiationPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvx())
            Else
                Return CStr(StringTable.tvx())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecISAKMPPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvw())
            Else
                Return CStr(StringTable.tvw())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecNFA() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvv())
            Else
                Return CStr(StringTable.tvv())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvu())
            Else
                Return CStr(StringTable.tvu())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypegroupPolicyContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvs())
            Else
                Return CStr(StringTable.tvt())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypenTFRSMember() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvq())
            Else
                Return CStr(StringTable.tvr())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The DNS node and zone labels return one entry for both languages.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypednsNode() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvp())
            Else
                Return CStr(StringTable.tvp())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypednsZone() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvo())
            Else
                Return CStr(StringTable.tvo())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch branch reads its entry through a different accessor than the English branch. The
    ''' two branches are independent, so changing one leaves the other untouched.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypenTDSConnection() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.DecodeText10562Len18())
            Else
                Return CStr(StringTable.tvn())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeLinkTrackVolumeTable() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvm())
            Else
                Return CStr(StringTable.tvm())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so the secret label does not depend on the directory
    ''' language.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeSecret() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.mem())
            Else
                Return CStr(StringTable.mem())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English branch reads an entry whose name sits outside this table's usual naming run.
    ''' Keep that in mind when reordering or renaming entries.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeFileLinkTracking() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvl())
            Else
                Return CStr(StringTable.men())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeDriveLetter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvj())
            Else
                Return CStr(StringTable.tvk())
            End If
        End Get
    End Property

    ''' <summary>
    ''' This label is returned for object types with no dedicated label. Each language has its own
    ''' entry for it.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUnknown() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvh())
            Else
                Return CStr(StringTable.tvi())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The quota-container, DFSR global-settings, filter, home MTA, outbox, test-run and help
    ''' labels below return one entry for both languages.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypemsDSQuotaContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvg())
            Else
                Return CStr(StringTable.tvg())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeserviceConnectionPoint() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tve())
            Else
                Return CStr(StringTable.tvf())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeDFSRGlobalSettings() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvd())
            Else
                Return CStr(StringTable.tvd())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeExchSystemMailbox() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tvb())
            Else
                Return CStr(StringTable.tvc())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeFilter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tbz())
            Else
                Return CStr(StringTable.tbz())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeExchadminGroup() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuz())
            Else
                Return CStr(StringTable.tva())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeRight() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tux())
            Else
                Return CStr(StringTable.tuy())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeHomeMta() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuw())
            Else
                Return CStr(StringTable.tuw())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeOutPutBox() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuv())
            Else
                Return CStr(StringTable.tuv())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeTestRunEntry() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuu())
            Else
                Return CStr(StringTable.tuu())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeBook() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tus())
            Else
                Return CStr(StringTable.tut())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeHelp() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.nuk())
            Else
                Return CStr(StringTable.nuk())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeTutorial() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuq())
            Else
                Return CStr(StringTable.tur())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeFunction() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuo())
            Else
                Return CStr(StringTable.tup())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeExchOrganizationContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tum())
            Else
                Return CStr(StringTable.tun())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeExchRecipientPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuk())
            Else
                Return CStr(StringTable.tul())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeaddressBookContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tui())
            Else
                Return CStr(StringTable.tuj())
            End If
        End Get
    End Property

End Module
''' <summary>
''' Attribute-category labels are keyed on the directory's language (IsDutchAD), like the
''' object-type labels. Several entries are shared with PopularObjectTypes, so edits to those
''' entries affect both modules.
''' </summary>
Module AdNames

    ''' <summary>
    ''' The English branch reads its entry through an accessor that differs from the Dutch one. The
    ''' two are independent entries.
    ''' </summary>
    Public ReadOnly Property strFrAdNaming() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuh())
            Else
                Return CStr(StringTable.ReadText130478Len12())
            End If
        End Get
    End Property
    ''' <summary>
    ''' The SID label is the same entry in both languages.
    ''' </summary>
    Public ReadOnly Property strFrAdSID() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tug())
            Else
                Return CStr(StringTable.tug())
            End If
        End Get
    End Property
    ''' <summary>
    ''' The access-token label is the same entry in both languages.
    ''' </summary>
    Public ReadOnly Property strFrAdAccessToken() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.DecodeText41058Len24())
            Else
                Return CStr(StringTable.DecodeText41058Len24())
            End If
        End Get
    End Property
    ''' <summary>
    ''' The type label is the same entry in both languages.
    ''' </summary>
    Public ReadOnly Property strFrAdType() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.GetSlice4506Len8())
            Else
                Return CStr(StringTable.GetSlice4506Len8())
            End If
        End Get
    End Property
    Public ReadOnly Property strFrADAdLocation() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tue())
            Else
                Return CStr(StringTable.tuf())
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdGenerated() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tuc())
            Else
                Return CStr(StringTable.tud())
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdMembership() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tua())
            Else
                Return CStr(StringTable.tub())
            End If
        End Get
    End Property
    ''' <summary>
    ''' The manager label is the same entry in both languages.
    ''' </summary>
    Public ReadOnly Property strFrAdManager() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttz())
            Else
                Return CStr(StringTable.ttz())
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdDomainForest() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttx())
            Else
                Return CStr(StringTable.tty())
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdProfileHome() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttv())
            Else
                Return CStr(StringTable.ttw())
            End If
        End Get
    End Property
    ''' <summary>
    ''' The policy label is the same entry in both languages.
    ''' </summary>
    Public ReadOnly Property strFrAdPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttu())
            Else
                Return CStr(StringTable.ttu())
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdOffice() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.tts())
            Else
                Return CStr(StringTable.ttt())
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same entries as strFrPopularObjTypeUser. The user category and the user object type always
    ''' show matching text.
    ''' </summary>
    Public ReadOnly Property strFrAdUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttq())
            Else
                Return CStr(StringTable.ttr())
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same entry as strFrPopularObjTypeComputer, used for both languages.
    ''' </summary>
    Public ReadOnly Property strFrAdComputer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.mbw())
            Else
                Return CStr(StringTable.mbw())
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same entry as strFrPopularObjTypePrintQueue, used for both languages. The printer category
    ''' and the print-queue object type always show the same text.
    ''' </summary>
    Public ReadOnly Property strFrAdPrinter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttp())
            Else
                Return CStr(StringTable.ttp())
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same entries as strFrPopularObjTypeDynamicDistributionList, so both labels change together.
    ''' </summary>
    Public ReadOnly Property strFrAdDynamicDistributionList() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttn())
            Else
                Return CStr(StringTable.tto())
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Exchange label is the same entry in both languages.
    ''' </summary>
    Public ReadOnly Property strFrAdExchange() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.obo())
            Else
                Return CStr(StringTable.obo())
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each language has its own entry for the miscellaneous category.
    ''' </summary>
    Public ReadOnly Property strFrAdMiscellaneous() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return CStr(StringTable.ttl())
            Else
                Return CStr(StringTable.ttm())
            End If
        End Get
    End Property

End Module
End Namespace


Namespace Localization
''' <summary>
''' Symbol explanations follow the interface language (IsDutchInterface), not the directory
''' language. With a Dutch directory and an English interface, object types appear in Dutch while
''' these explanations appear in English, and the reverse combination also occurs.
''' </summary>
Module ExplanationSymbols
#Region "explanation"

    ''' <summary>
    ''' Each property picks between a Dutch and an English entry. The flag is read on every access,
    ''' so the text follows the interface language in effect at that moment.
    ''' </summary>
    Public ReadOnly Property strFrExplanationaccoladeleft() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText239498Len38())
            Else
                Return CStr(StringTable.ReadText202832Len34())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationaccoladeright() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText237606Len40())
            Else
                Return CStr(StringTable.ReadText236756Len36())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so the asterisk explanation is identical in either
    ''' interface language.
    ''' </summary>
    Public ReadOnly Property strFrExplanationasterix() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText167216Len22())
            Else
                Return CStr(StringTable.ReadText167216Len22())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationbracketleft() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText235556Len36())
            Else
                Return CStr(StringTable.ReadText235022Len32())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationbracketright() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText234356Len38())
            Else
                Return CStr(StringTable.ReadText198638Len34())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so the comma explanation does not change with the
    ''' interface language.
    ''' </summary>
    Public ReadOnly Property strFrExplanationcomma() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText127010Len18())
            Else
                Return CStr(StringTable.ReadText127010Len18())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch and English explanations are separate entries of equal length. They can be edited
    ''' independently.
    ''' </summary>
    Public ReadOnly Property strFrExplanationdoublepoint() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText126606Len32())
            Else
                Return CStr(StringTable.ReadText232338Len32())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hyphenleft and hyphenright properties each have their own pair of entries. Changing one
    ''' side does not affect the other.
    ''' </summary>
    Public ReadOnly Property strFrExplanationhyphenleft() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText162502Len34())
            Else
                Return CStr(StringTable.ReadText231132Len30())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationhyphenright() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText123064Len36())
            Else
                Return CStr(StringTable.ReadText229556Len32())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationpercent() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText158732Len22())
            Else
                Return CStr(StringTable.ReadText228570Len22())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same entry, so the plus explanation is language-independent.
    ''' </summary>
    Public ReadOnly Property strFrExplanationplus() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText305634Len16())
            Else
                Return CStr(StringTable.ReadText305634Len16())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationpoint() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText227936Len16())
            Else
                Return CStr(StringTable.ReadText227282Len18())
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationsemicolon() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText226970Len28())
            Else
                Return CStr(StringTable.ReadText226378Len28())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The space explanation has separate Dutch and English entries. Changing one leaves the other
    ''' untouched.
    ''' </summary>
    Public ReadOnly Property strFrExplanationspace() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText225770Len20())
            Else
                Return CStr(StringTable.ReadText225432Len18())
            End If
        End Get
    End Property

    ''' <summary>
    ''' Stripe has its own entries, separate from the hyphenleft and hyphenright explanations.
    ''' </summary>
    Public ReadOnly Property strFrExplanationstripe() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText225166Len20())
            Else
                Return CStr(StringTable.ReadText188480Len20())
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch and English underscore explanations are stored as separate entries of different
    ''' lengths.
    ''' </summary>
    Public ReadOnly Property strFrExplanationunderscore() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.ReadText224582Len38())
            Else
                Return CStr(StringTable.ReadText223980Len28())
            End If
        End Get
    End Property

#End Region

End Module
End Namespace

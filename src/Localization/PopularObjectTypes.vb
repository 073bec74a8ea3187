' Exposes fixed text values as read-only String properties in three modules, each getter choosing
' between two StringTable entries according to a Boolean flag on Helpers.AppHelper.
' PopularObjectTypes and AdNames both test IsDutchAD, while ExplanationSymbols tests
' IsDutchInterface, so the first two groups switch together and the third follows a separate flag.
' Nothing is cached: every read tests the flag again and calls StringTable again, so a change to
' either flag shows on the next read with no reset or refresh call. Many getters return the same
' entry in both branches, and several entries are shared between properties, so editing one
' StringTable member can change more than one label.
Namespace Localization
''' <summary>
''' Because this is a VB Module with no access modifier, it is Friend and its properties are
''' implicitly Shared. Code in the same assembly can therefore read them by bare name once
''' Localization is in scope. The module declares no fields, so each property's result depends only
''' on IsDutchAD and on what the called StringTable member returns.
''' </summary>
Module PopularObjectTypes

    ''' <summary>
    ''' The two branches call different entries, so this label does change with IsDutchAD. A caller
    ''' that stores the returned string keeps the old text after the flag flips, because nothing
    ''' here notifies anyone; read the property again to get the current text.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeSharedFolder() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txr()
            Else
                Return StringTable.txs()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The getter adds no null check, trimming or fallback: whatever txp or txq returns is handed
    ''' to the caller unchanged. Any validation of the text has to live in StringTable or in the
    ''' caller.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeForeignSecurityPrincipal() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txp()
            Else
                Return StringTable.txq()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The non-Dutch branch reaches the table through a differently named StringTable member than
    ''' its neighbours. The getter treats it like any other entry and returns its result directly,
    ''' so renaming or removing that member breaks only this property.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeShare() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txo()
            Else
                Return StringTable.DecodeText430Len10()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses its own pair, txm and txn, apart from the txo pair used by strFrPopularObjTypeShare
    ''' just above. The singular and plural labels can therefore be edited independently.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeShares() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txm()
            Else
                Return StringTable.txn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches call txl, so the result is identical whichever way IsDutchAD is set. To give
    ''' one language a different label, change only that branch; the other will keep returning txl.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeEvent() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txl()
            Else
                Return StringTable.txl()
            End If
        End Get
    End Property

    ''' <summary>
    ''' A normal two-entry switch. For example, with IsDutchAD True this returns txj(); after the
    ''' flag becomes False, the next read returns txk().
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeShadow() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txj()
            Else
                Return StringTable.txk()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same ttn/tto pair as strFrAdDynamicDistributionList in AdNames. Editing either
    ''' StringTable entry changes both properties, and repointing one property does not move the
    ''' other.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDynamicDistributionList() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttn()
            Else
                Return StringTable.tto()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Local user and local group (next property) have separate pairs, txh/txi and txf/txg, so they
    ''' never collide with the directory user and group labels further down.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeLocalUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txh()
            Else
                Return StringTable.txi()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeLocalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txf()
            Else
                Return StringTable.txg()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares ttq/ttr with strFrAdUser in AdNames. Both properties test the same IsDutchAD flag, so
    ''' they always return the same string at any moment.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttq()
            Else
                Return StringTable.ttr()
            End If
        End Get
    End Property

    ''' <summary>
    ''' txd/txe are used only here in this document, so changing them affects only the OU label
    ''' among the properties shown.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeOU() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txd()
            Else
                Return StringTable.txe()
            End If
        End Get
    End Property

    ''' <summary>
    ''' txb/txc are distinct from the local-group pair txf/txg, so the plain group label and the
    ''' local-group label can differ in both languages.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeGroup() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.txb()
            Else
                Return StringTable.txc()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Selects twz() or txa(). Like the rest, the getter has no side effects of its own beyond
    ''' calling StringTable.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDelObject() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twz()
            Else
                Return StringTable.txa()
            End If
        End Get
    End Property

    ''' <summary>
    ''' twy serves both branches, so IsDutchAD has no effect on this label. The same applies to the
    ''' contact label below, which always uses twx.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twy()
            Else
                Return StringTable.twy()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeContact() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twx()
            Else
                Return StringTable.twx()
            End If
        End Get
    End Property

    ''' <summary>
    ''' ttp is also returned by strFrAdPrinter, in both branches of each property. All four paths
    ''' therefore yield the same string, and editing ttp renames both labels at once.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypePrintQueue() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttp()
            Else
                Return StringTable.ttp()
            End If
        End Get
    End Property

    ''' <summary>
    ''' mbw is shared with strFrAdComputer, again in both branches. The computer label is the same
    ''' regardless of IsDutchAD and of which module a caller reads it from.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeComputer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.mbw()
            Else
                Return StringTable.mbw()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The attribute-schema and class-schema labels use separate pairs, twv/tww and twt/twu, so
    ''' each flips independently of the other when IsDutchAD changes.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeAttributeSchema() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twv()
            Else
                Return StringTable.tww()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeClassSchema() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twt()
            Else
                Return StringTable.twu()
            End If
        End Get
    End Property

    ''' <summary>
    ''' twv-style pairs stop here: tws is used in both branches, so the folder label is fixed
    ''' regardless of the flag.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeFolder() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tws()
            Else
                Return StringTable.tws()
            End If
        End Get
    End Property

    ''' <summary>
    ''' twq and twr differ, so this label follows IsDutchAD. The RPC container, SAM server and
    ''' Exchange system-object container properties that follow each use one entry for both
    ''' branches.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDomainDns() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twq()
            Else
                Return StringTable.twr()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeRpcContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twp()
            Else
                Return StringTable.twp()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeSamServer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.two()
            Else
                Return StringTable.two()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeExchSystemObjectContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twn()
            Else
                Return StringTable.twn()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed label: twm in both branches. The built-in domain property below behaves the same way
    ''' with twl.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeRidManager() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twm()
            Else
                Return StringTable.twm()
            End If
        End Get
    End Property

    ''' <summary>
    ''' A true switch on IsDutchAD between twc and twd.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDomainPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twc()
            Else
                Return StringTable.twd()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeBuiltinDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twl()
            Else
                Return StringTable.twl()
            End If
        End Get
    End Property

    ''' <summary>
    ''' twj/twk differ, so this is one of the flag-dependent labels in the block. DFS configuration
    ''' below is not, since it returns twi on either branch.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeLostAndFound() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twj()
            Else
                Return StringTable.twk()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeDfsConfiguration() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twi()
            Else
                Return StringTable.twi()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between twg and twh. The infrastructure-update and class-store properties that
    ''' follow each return a single entry, twf or twe, on both paths.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeTrustedDomain() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twg()
            Else
                Return StringTable.twh()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeInfrastructureUpdate() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twf()
            Else
                Return StringTable.twf()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeClassStore() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twe()
            Else
                Return StringTable.twe()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between twc and twd on IsDutchAD.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypenTFRSSettings() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twc()
            Else
                Return StringTable.twd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' From here through the DNS zone property, most getters use one entry for both branches. The
    ''' group-policy container and FRS member properties are the exceptions, with tvs/tvt and
    ''' tvq/tvr.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypefTDfs() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twb()
            Else
                Return StringTable.twb()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypenTFRSReplicaSet() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.twa()
            Else
                Return StringTable.twa()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypelinkTrackObjectMoveTable() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvz()
            Else
                Return StringTable.tvz()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecFilter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvy()
            Else
                Return StringTable.tvy()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecNegotiationPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvx()
            Else
                Return StringTable.tvx()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecISAKMPPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvw()
            Else
                Return StringTable.tvw()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecNFA() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvv()
            Else
                Return StringTable.tvv()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeipsecPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvu()
            Else
                Return StringTable.tvu()
            End If
        End Get
    End Property

    ''' <summary>
    ''' One of the few flag-dependent labels in this run. With IsDutchAD False it returns tvt(),
    ''' otherwise tvs().
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypegroupPolicyContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvs()
            Else
                Return StringTable.tvt()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between tvq and tvr; the DNS node and DNS zone getters after it do not switch.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypenTFRSMember() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvq()
            Else
                Return StringTable.tvr()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypednsNode() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvp()
            Else
                Return StringTable.tvp()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypednsZone() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvo()
            Else
                Return StringTable.tvo()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch branch calls a differently named StringTable member while the other branch calls
    ''' tvn. The two are separate entries, so they can be edited without touching each other.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypenTDSConnection() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.DecodeText10562Len18()
            Else
                Return StringTable.tvn()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeLinkTrackVolumeTable() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvm()
            Else
                Return StringTable.tvm()
            End If
        End Get
    End Property

    ''' <summary>
    ''' mem is returned on both paths, so this label ignores IsDutchAD.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeSecret() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.mem()
            Else
                Return StringTable.mem()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The two branches draw on unrelated entries, tvl and men. Because each branch is independent,
    ''' a change to one entry alters only that language's label.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeFileLinkTracking() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvl()
            Else
                Return StringTable.men()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between tvj and tvk on every read.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeDriveLetter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvj()
            Else
                Return StringTable.tvk()
            End If
        End Get
    End Property

    ''' <summary>
    ''' tvh/tvi are ordinary entries; the getter supplies no built-in default text. If the table
    ''' entry changes, so does this label.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeUnknown() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvh()
            Else
                Return StringTable.tvi()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns tvg on both paths, so the quota-container label is the same in either mode.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypemsDSQuotaContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvg()
            Else
                Return StringTable.tvg()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between tve and tvf; the DFSR global settings property below returns tvd either
    ''' way.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeserviceConnectionPoint() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tve()
            Else
                Return StringTable.tvf()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeDFSRGlobalSettings() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvd()
            Else
                Return StringTable.tvd()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between tvb and tvc on IsDutchAD.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeExchSystemMailbox() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tvb()
            Else
                Return StringTable.tvc()
            End If
        End Get
    End Property

    ''' <summary>
    ''' tbz is used on both branches, so this label is fixed regardless of the flag.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeFilter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tbz()
            Else
                Return StringTable.tbz()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between tuz and tva. The right label below uses its own pair, tux/tuy.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeExchadminGroup() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuz()
            Else
                Return StringTable.tva()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeRight() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tux()
            Else
                Return StringTable.tuy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' From here, the home MTA, output box and test-run entry labels each return one entry, tuw,
    ''' tuv or tuu, on both paths.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeHomeMta() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuw()
            Else
                Return StringTable.tuw()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeOutPutBox() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuv()
            Else
                Return StringTable.tuv()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeTestRunEntry() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuu()
            Else
                Return StringTable.tuu()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between tus and tut; the help label below instead returns nuk whatever the flag
    ''' says.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeBook() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tus()
            Else
                Return StringTable.tut()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeHelp() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.nuk()
            Else
                Return StringTable.nuk()
            End If
        End Get
    End Property

    ''' <summary>
    ''' tuq/tur and the function pair tuo/tup below are distinct, so both labels follow IsDutchAD
    ''' independently.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeTutorial() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuq()
            Else
                Return StringTable.tur()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeFunction() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuo()
            Else
                Return StringTable.tup()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The organization-container, recipient-policy and address-book-container labels all switch,
    ''' using the pairs tum/tun, tuk/tul and tui/tuj.
    ''' </summary>
    Public ReadOnly Property strFrPopularObjTypeExchOrganizationContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tum()
            Else
                Return StringTable.tun()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeExchRecipientPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuk()
            Else
                Return StringTable.tul()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrPopularObjTypeaddressBookContainer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tui()
            Else
                Return StringTable.tuj()
            End If
        End Get
    End Property

End Module
''' <summary>
''' Reads the same IsDutchAD flag as PopularObjectTypes, so its labels switch in step with the
''' object-type labels. Several properties reuse that module's entries (user, computer, printer,
''' dynamic distribution list), so the overlapping labels always match.
''' </summary>
Module AdNames

    ''' <summary>
    ''' The non-Dutch branch goes through a differently named StringTable member than the Dutch
    ''' branch's tuh. Each side must be edited separately.
    ''' </summary>
    Public ReadOnly Property strFrAdNaming() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuh()
            Else
                Return StringTable.ReadText130478Len12()
            End If
        End Get
    End Property
    ''' <summary>
    ''' tug on both paths, so the SID label ignores the flag.
    ''' </summary>
    Public ReadOnly Property strFrAdSID() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tug()
            Else
                Return StringTable.tug()
            End If
        End Get
    End Property
    ''' <summary>
    ''' One StringTable member serves both branches, so the result never varies with IsDutchAD.
    ''' </summary>
    Public ReadOnly Property strFrAdAccessToken() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.DecodeText41058Len24()
            Else
                Return StringTable.DecodeText41058Len24()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same pattern: a single StringTable member on both paths gives a fixed label.
    ''' </summary>
    Public ReadOnly Property strFrAdType() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.GetSlice4506Len8()
            Else
                Return StringTable.GetSlice4506Len8()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Switches between tue and tuf on IsDutchAD.
    ''' </summary>
    Public ReadOnly Property strFrADAdLocation() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tue()
            Else
                Return StringTable.tuf()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Switches between tuc and tud.
    ''' </summary>
    Public ReadOnly Property strFrAdGenerated() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tuc()
            Else
                Return StringTable.tud()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Switches between tua and tub; the manager label below is fixed to ttz.
    ''' </summary>
    Public ReadOnly Property strFrAdMembership() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tua()
            Else
                Return StringTable.tub()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdManager() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttz()
            Else
                Return StringTable.ttz()
            End If
        End Get
    End Property
    ''' <summary>
    ''' ttx/tty differ, so the domain/forest label follows the flag. For example, True returns ttx()
    ''' and False returns tty().
    ''' </summary>
    Public ReadOnly Property strFrAdDomainForest() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttx()
            Else
                Return StringTable.tty()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Switches between ttv and ttw; the policy label after it always returns ttu.
    ''' </summary>
    Public ReadOnly Property strFrAdProfileHome() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttv()
            Else
                Return StringTable.ttw()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdPolicy() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttu()
            Else
                Return StringTable.ttu()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Switches between tts and ttt.
    ''' </summary>
    Public ReadOnly Property strFrAdOffice() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.tts()
            Else
                Return StringTable.ttt()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Identical in both branches to strFrPopularObjTypeUser. Either property can be used
    ''' interchangeably, and both change together if ttq or ttr is edited.
    ''' </summary>
    Public ReadOnly Property strFrAdUser() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttq()
            Else
                Return StringTable.ttr()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdComputer() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.mbw()
            Else
                Return StringTable.mbw()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdPrinter() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttp()
            Else
                Return StringTable.ttp()
            End If
        End Get
    End Property
    Public ReadOnly Property strFrAdDynamicDistributionList() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttn()
            Else
                Return StringTable.tto()
            End If
        End Get
    End Property
    ''' <summary>
    ''' obo on both paths, so this label is fixed.
    ''' </summary>
    Public ReadOnly Property strFrAdExchange() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.obo()
            Else
                Return StringTable.obo()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Switches between ttl and ttm.
    ''' </summary>
    Public ReadOnly Property strFrAdMiscellaneous() As String
        Get
            If Helpers.AppHelper.IsDutchAD Then
                Return StringTable.ttl()
            Else
                Return StringTable.ttm()
            End If
        End Get
    End Property

End Module
End Namespace


Namespace Localization
''' <summary>
''' Tests IsDutchInterface instead of IsDutchAD, so these labels can be in a different language from
''' the AdNames and PopularObjectTypes labels when the two flags disagree. As elsewhere, nothing is
''' cached and each read calls StringTable again.
''' </summary>
Module ExplanationSymbols
#Region "explanation"

    ''' <summary>
    ''' The two branches read different StringTable members, so this text follows IsDutchInterface
    ''' on every call.
    ''' </summary>
    Public ReadOnly Property strFrExplanationaccoladeleft() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText239498Len38()
            Else
                Return StringTable.ReadText202832Len34()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationaccoladeright() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText237606Len40()
            Else
                Return StringTable.ReadText236756Len36()
            End If
        End Get
    End Property

    ''' <summary>
    ''' One StringTable member on both paths, so the asterisk explanation is the same in either
    ''' interface language. The comma and plus explanations below work the same way.
    ''' </summary>
    Public ReadOnly Property strFrExplanationasterix() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText167216Len22()
            Else
                Return StringTable.ReadText167216Len22()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Two distinct members, so the left-bracket text switches with IsDutchInterface; the
    ''' right-bracket property below does likewise with its own pair.
    ''' </summary>
    Public ReadOnly Property strFrExplanationbracketleft() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText235556Len36()
            Else
                Return StringTable.ReadText235022Len32()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationbracketright() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText234356Len38()
            Else
                Return StringTable.ReadText198638Len34()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationcomma() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText127010Len18()
            Else
                Return StringTable.ReadText127010Len18()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The branches read different members, so this switches with the interface flag.
    ''' </summary>
    Public ReadOnly Property strFrExplanationdoublepoint() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText126606Len32()
            Else
                Return StringTable.ReadText232338Len32()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationhyphenleft() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText162502Len34()
            Else
                Return StringTable.ReadText231132Len30()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationhyphenright() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText123064Len36()
            Else
                Return StringTable.ReadText229556Len32()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches between two separate members on IsDutchInterface.
    ''' </summary>
    Public ReadOnly Property strFrExplanationpercent() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText158732Len22()
            Else
                Return StringTable.ReadText228570Len22()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationplus() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText305634Len16()
            Else
                Return StringTable.ReadText305634Len16()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each branch has its own member, so the point text can differ between interface languages.
    ''' </summary>
    Public ReadOnly Property strFrExplanationpoint() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText227936Len16()
            Else
                Return StringTable.ReadText227282Len18()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationsemicolon() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText226970Len28()
            Else
                Return StringTable.ReadText226378Len28()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Switches on IsDutchInterface like the surrounding symbol explanations.
    ''' </summary>
    Public ReadOnly Property strFrExplanationspace() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText225770Len20()
            Else
                Return StringTable.ReadText225432Len18()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrExplanationstripe() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText225166Len20()
            Else
                Return StringTable.ReadText188480Len20()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The last explanation in the module. It switches between two separate members, so each
    ''' interface language's text can be edited without affecting the other.
    ''' </summary>
    Public ReadOnly Property strFrExplanationunderscore() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText224582Len38()
            Else
                Return StringTable.ReadText223980Len28()
            End If
        End Get
    End Property

#End Region

End Module
End Namespace

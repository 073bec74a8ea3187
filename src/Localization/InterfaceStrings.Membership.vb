Option Strict Off
Option Explicit On
Namespace Localization
Partial Module InterfaceStrings
	''' <summary>
	''' Every property here rebuilds its text on each read from IsDutchInterface and caches nothing,
	''' so a change of interface language shows on the next read.
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoaglobalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			' Any value other than True selects the English branch, so English is the fallback
			' text.
			If Helpers.AppHelper.IsDutchInterface = True Then
				' The two branches use different fragment keys around the same arguments. A
				' fragment added to one branch needs a counterpart in the other, or the two
				' languages will no longer match.
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoaglobalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pqe()) & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & CStr(StringTable.ppx()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.pqc())
			Else
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoaglobalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pmn()) & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & CStr(StringTable.pml()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.kia())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoauniversalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoauniversalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pqe()) & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & CStr(StringTable.ppx()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.pqc())
			Else
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoauniversalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pmn()) & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & CStr(StringTable.pml()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.kia())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAuniversalgroupcannotbeaddedtoaglobalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAuniversalgroupcannotbeaddedtoaglobalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pqe()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.ppx()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.pqc())
			Else
				strFrInterfacecannotbeaddedasamembertoAuniversalgroupcannotbeaddedtoaglobalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pmn()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.pml()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.kia())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaGlobalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaGlobalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pqb()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.ppx()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.pqc())
			Else
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaGlobalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pqd()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.pml()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.kia())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAGlobalGroupcannotbeaddedtoaForeignUniversalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' Between the two type names this message uses pqf in Dutch and pqg in English
				' instead of ppx and pml, so edits to ppx or pml leave its wording unchanged.
				strFrInterfacecannotbeaddedasamembertoAGlobalGroupcannotbeaddedtoaForeignUniversalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pqe()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.pqf()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.pqc())
			Else
				strFrInterfacecannotbeaddedasamembertoAGlobalGroupcannotbeaddedtoaForeignUniversalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pmn()) & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & CStr(StringTable.pqg()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.kia())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAforeignLocalgroupcannotbeaddedtoaLocalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' The LocalGroup type name fills both type slots here. It comes from
				' PopularObjectTypes, not from ObjectTypeStrings as in the sibling messages.
				strFrInterfacecannotbeaddedasamembertoAforeignLocalgroupcannotbeaddedtoaLocalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pmg()) & PopularObjectTypes.strFrPopularObjTypeLocalGroup & CStr(StringTable.ppx()) & PopularObjectTypes.strFrPopularObjTypeLocalGroup & CStr(StringTable.pqc())
			Else
				strFrInterfacecannotbeaddedasamembertoAforeignLocalgroupcannotbeaddedtoaLocalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pqd()) & PopularObjectTypes.strFrPopularObjTypeLocalGroup & CStr(StringTable.pml()) & PopularObjectTypes.strFrPopularObjTypeLocalGroup & CStr(StringTable.kia())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaUniversalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaUniversalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pqb()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.ppx()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.pqc())
			Else
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaUniversalgroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pqd()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.pml()) & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & CStr(StringTable.kia())
			End If
		End Get
	End Property
	''' <summary>
	''' The type names here come from PopularObjectTypes. English opens the member part with pmi
	''' where the other group messages use pmy, and each branch closes with its own fragment instead
	''' of pqc or kia.
	''' </summary>
	Public ReadOnly Property strFrInterfacecouldnotbeaddedasamembertoAKnownForeignSecurityPrincipalcannotbeaddedtoagroupinthesamedomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotbeaddedasamembertoAKnownForeignSecurityPrincipalcannotbeaddedtoagroupinthesamedomain = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.ppw()) & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & CStr(StringTable.ppx()) & PopularObjectTypes.strFrPopularObjTypeGroup & CStr(StringTable.ppy())
			Else
				strFrInterfacecouldnotbeaddedasamembertoAKnownForeignSecurityPrincipalcannotbeaddedtoagroupinthesamedomain = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmi()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.ppz()) & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & CStr(StringTable.pml()) & PopularObjectTypes.strFrPopularObjTypeGroup & CStr(StringTable.pqa())
			End If
		End Get
	End Property
	''' <summary>
	''' English closes with the shared ozh while Dutch closes with ppu, so editing ozh changes only
	''' the English form of this message.
	''' </summary>
	Public ReadOnly Property strFrInterfacealreadyhasprinter(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacealreadyhasprinter = CStr(StringTable.kin()) & strText1 & CStr(StringTable.ppt()) & PopularObjectTypes.strFrPopularObjTypePrintQueue & CStr(StringTable.lny()) & strText2 & CStr(StringTable.ppu())
			Else
				strFrInterfacealreadyhasprinter = CStr(StringTable.kin()) & strText1 & CStr(StringTable.ppv()) & PopularObjectTypes.strFrPopularObjTypePrintQueue & CStr(StringTable.lny()) & strText2 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceUserPrincipalNamealreadyexistsinpath(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' This opens with the localized UPN label instead of kin. Only the middle fragment
				' differs between the languages.
				strFrInterfaceUserPrincipalNamealreadyexistsinpath = LocalizedStrings.strFrUserPrincipalName & CStr(StringTable.lny()) & strText1 & CStr(StringTable.ppr()) & strText2 & CStr(StringTable.ozh())
			Else
				strFrInterfaceUserPrincipalNamealreadyexistsinpath = LocalizedStrings.strFrUserPrincipalName & CStr(StringTable.lny()) & strText1 & CStr(StringTable.pps()) & strText2 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceisnotofaknownvaluesotheUserPrincipalNamecouldnotbechanged(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' There is no opening fragment, so the caller's strText1 is the first thing shown,
				' followed by lny and strText2.
				strFrInterfaceisnotofaknownvaluesotheUserPrincipalNamecouldnotbechanged = strText1 & CStr(StringTable.lny()) & strText2 & CStr(StringTable.ppo()) & LocalizedStrings.strFrUserPrincipalName & CStr(StringTable.ppp())
			Else
				strFrInterfaceisnotofaknownvaluesotheUserPrincipalNamecouldnotbechanged = strText1 & CStr(StringTable.lny()) & strText2 & CStr(StringTable.pmc()) & LocalizedStrings.strFrUserPrincipalName & CStr(StringTable.ppq())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceEmailAddressalreadyexistsindomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceEmailAddressalreadyexistsindomain = CStr(StringTable.ppk()) & strText1 & CStr(StringTable.ppl()) & strText2 & CStr(StringTable.ozh())
			Else
				strFrInterfaceEmailAddressalreadyexistsindomain = CStr(StringTable.ppm()) & strText1 & CStr(StringTable.ppn()) & strText2 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausealreadyhasanExchangeEmailAddress(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' strText1 fills both name slots, so the same object appears twice. The middle
				' fragment ppe or ppg is shared with the mailbox message below.
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausealreadyhasanExchangeEmailAddress = CStr(StringTable.pow()) & strText1 & CStr(StringTable.ppe()) & strText1 & CStr(StringTable.ppi())
			Else
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausealreadyhasanExchangeEmailAddress = CStr(StringTable.poz()) & strText1 & CStr(StringTable.ppg()) & strText1 & CStr(StringTable.ppj())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceAmailboxforcouldnotbecreatedbecausealreadyhasaMailbox(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceAmailboxforcouldnotbecreatedbecausealreadyhasaMailbox = CStr(StringTable.ppc()) & strText1 & CStr(StringTable.ppe()) & strText1 & CStr(StringTable.ppf())
			Else
				strFrInterfaceAmailboxforcouldnotbecreatedbecausealreadyhasaMailbox = CStr(StringTable.ppd()) & strText1 & CStr(StringTable.ppg()) & strText1 & CStr(StringTable.pph())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceAmailboxforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' This message shares pox/poy in Dutch and ppa/ppb in English with the Exchange
				' address message below. Only the opening fragment tells the two apart.
				strFrInterfaceAmailboxforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = CStr(StringTable.ppc()) & strText1 & CStr(StringTable.pox()) & strText2 & CStr(StringTable.poy())
			Else
				strFrInterfaceAmailboxforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = CStr(StringTable.ppd()) & strText1 & CStr(StringTable.ppa()) & strText2 & CStr(StringTable.ppb())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = CStr(StringTable.pow()) & strText1 & CStr(StringTable.pox()) & strText2 & CStr(StringTable.poy())
			Else
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = CStr(StringTable.poz()) & strText1 & CStr(StringTable.ppa()) & strText2 & CStr(StringTable.ppb())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacealreadyexistsinyourActivedirectory(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' The two languages differ only in the closing fragment, pou or pov. The opening
				' and the separator are shared.
				strFrInterfacealreadyexistsinyourActivedirectory = CStr(StringTable.kin()) & strText1 & CStr(StringTable.lny()) & strText2 & CStr(StringTable.pou())
			Else
				strFrInterfacealreadyexistsinyourActivedirectory = CStr(StringTable.kin()) & strText1 & CStr(StringTable.lny()) & strText2 & CStr(StringTable.pov())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacewasnotfoundinLDAPpath(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacewasnotfoundinLDAPpath = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pos()) & strText2 & CStr(StringTable.ozh())
			Else
				strFrInterfacewasnotfoundinLDAPpath = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pot()) & strText2 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecouldnotbeenabledTryresettingthepasswordofbeforeenablingthisuseraccount(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' strText1 is used twice: once as the account that could not be enabled, and once
				' inside the advice to reset its password.
				strFrInterfacecouldnotbeenabledTryresettingthepasswordofbeforeenablingthisuseraccount = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pom()) & LocalizedStrings.strFrPassword & CStr(StringTable.pce()) & strText1 & CStr(StringTable.pon()) & PopularObjectTypes.strFrPopularObjTypeUser & CStr(StringTable.poo())
			Else
				strFrInterfacecouldnotbeenabledTryresettingthepasswordofbeforeenablingthisuseraccount = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pop()) & LocalizedStrings.strFrPassword & CStr(StringTable.pcg()) & strText1 & CStr(StringTable.poq()) & PopularObjectTypes.strFrPopularObjTypeUser & CStr(StringTable.por())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceRenametheexistingObjectbeforerestoring(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' This starts directly with strText1 and strText2 joined by lny, with no opening
				' fragment, as the UPN message above does.
				strFrInterfaceRenametheexistingObjectbeforerestoring = strText1 & CStr(StringTable.lny()) & strText2 & CStr(StringTable.poi()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.poj())
			Else
				strFrInterfaceRenametheexistingObjectbeforerestoring = strText1 & CStr(StringTable.lny()) & strText2 & CStr(StringTable.pok()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.pol())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecouldnotbeaddedasmemberto(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' The add and remove messages share pme in Dutch but use separate fragments in
				' English, poh and pog, so editing pme changes both Dutch messages.
				strFrInterfacecouldnotbeaddedasmemberto = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pme()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.ozh())
			Else
				strFrInterfacecouldnotbeaddedasmemberto = CStr(StringTable.kin()) & strText1 & CStr(StringTable.poh()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecouldnotberemovedasmemberfrom(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotberemovedasmemberfrom = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pme()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pof()) & strText2 & CStr(StringTable.ozh())
			Else
				strFrInterfacecouldnotberemovedasmemberfrom = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pog()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pen()) & strText2 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacewasnotfoundindomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacewasnotfoundindomain = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pod()) & strText2 & CStr(StringTable.kfy())
			Else
				strFrInterfacewasnotfoundindomain = CStr(StringTable.kin()) & strText1 & CStr(StringTable.poe()) & strText2 & CStr(StringTable.kfy())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacewasnotfoundinanydomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' Dutch closes with pob while English closes with kfy. kfy is the fragment the
				' single-domain message above uses in both languages.
				strFrInterfacewasnotfoundinanydomain = CStr(StringTable.kin()) & strText1 & CStr(StringTable.poa()) & strText2 & CStr(StringTable.pob())
			Else
				strFrInterfacewasnotfoundinanydomain = CStr(StringTable.kin()) & strText1 & CStr(StringTable.poc()) & strText2 & CStr(StringTable.kfy())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceIsNotAGroup(ByVal strText1 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' This builds on the IsNoGroup text below. It uses the same opening fragments,
				' then adds the Members type name before the closing kji.
				strFrInterfaceIsNotAGroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pnx()) & PopularObjectTypes.strFrPopularObjTypeGroup & CStr(StringTable.pny()) & ObjectTypeStrings.strFrPopularObjTypeMembers & CStr(StringTable.kji())
			Else
				strFrInterfaceIsNotAGroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pna()) & PopularObjectTypes.strFrPopularObjTypeGroup & CStr(StringTable.pnz()) & ObjectTypeStrings.strFrPopularObjTypeMembers & CStr(StringTable.kji())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceIsNoGroup(ByVal strText1 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceIsNoGroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pnx()) & PopularObjectTypes.strFrPopularObjTypeGroup & CStr(StringTable.kji())
			Else
				strFrInterfaceIsNoGroup = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pna()) & PopularObjectTypes.strFrPopularObjTypeGroup & CStr(StringTable.kji())
			End If
		End Get
	End Property
	''' <summary>
	''' There is no closing fragment, so strText2 ends the message and any final punctuation has to
	''' come from the caller.
	''' </summary>
	Public ReadOnly Property strFrInterfaceCouldnotforcemessage(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceCouldnotforcemessage = CStr(StringTable.pnt()) & strText1 & CStr(StringTable.pnu()) & strText2
			Else
				strFrInterfaceCouldnotforcemessage = CStr(StringTable.pnv()) & strText1 & CStr(StringTable.pnw()) & strText2
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecouldnotbeaddedtoon(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' The three arguments are inserted in order. The ozn or ozr fragment before
				' strText3 is shared with the removal message below, so editing it changes both.
				strFrInterfacecouldnotbeaddedtoon = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pjn()) & strText2 & CStr(StringTable.ozn()) & strText3 & CStr(StringTable.ozh())
			Else
				strFrInterfacecouldnotbeaddedtoon = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pjr()) & strText2 & CStr(StringTable.ozr()) & strText3 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfacecouldnotberemovedfromon(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				' This differs from the add message above only in the fragment after strText1, pnr
				' or pns.
				strFrInterfacecouldnotberemovedfromon = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pnr()) & strText2 & CStr(StringTable.ozn()) & strText3 & CStr(StringTable.ozh())
			Else
				strFrInterfacecouldnotberemovedfromon = CStr(StringTable.kin()) & strText1 & CStr(StringTable.pns()) & strText2 & CStr(StringTable.ozr()) & strText3 & CStr(StringTable.ozh())
			End If
		End Get
	End Property
	''' <summary>
	''' This only formats the message and checks no length. The three row-length messages share the
	''' lead pgz or phb and the separators llt and lny, and differ only in their closing fragment.
	''' </summary>
	Public ReadOnly Property strFrInterfaceOnrowhasmorethan20characters(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceOnrowhasmorethan20characters = CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pnp())
			Else
				strFrInterfaceOnrowhasmorethan20characters = CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pnq())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceOnrowhasmorethan16characters(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceOnrowhasmorethan16characters = CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pnn())
			Else
				strFrInterfaceOnrowhasmorethan16characters = CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pno())
			End If
		End Get
	End Property
	Public ReadOnly Property strFrInterfaceOnrowhasmorethan83characters(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceOnrowhasmorethan83characters = CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pnl())
			Else
				strFrInterfaceOnrowhasmorethan83characters = CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pnm())
			End If
		End Get
	End Property
End Module
End Namespace

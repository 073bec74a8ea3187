' Composes display messages by splicing caller-supplied strings between fixed fragments returned
' by StringTable and labels read from ObjectTypeStrings, PopularObjectTypes and LocalizedStrings.
' Every property here reads Helpers.AppHelper.IsDutchInterface each time it is evaluated and picks
' one of two fragment sequences, so a message's language follows that flag at call time rather
' than being fixed once. The properties hold no state of their own and can be read in any order or
' repeatedly; each Get performs a single concatenation and returns it through the property name.
' In both branches the caller values and labels keep the same relative order, and only the
' surrounding fragments change.
Option Strict Off
Option Explicit On
Namespace Localization
Partial Module InterfaceStrings
	''' <summary>
	''' The caller values and labels appear in this order: kin(), strText1, the member label,
	''' strText2, the domain local group label, then the global group label. Tracing the non-Dutch
	''' branch with strText1 "A" and strText2 "B" gives kin() &amp; "A" &amp; pmy() &amp; member
	''' label &amp; pmj() &amp; "B" &amp; pmn() &amp; domain local label &amp; pml() &amp; global
	''' group label &amp; kia(). Because the &amp; operator turns Nothing into an empty string, a
	''' Nothing argument simply disappears from the text instead of raising an error.
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoaglobalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			' The flag is read again on every Get and nothing is cached, so changing the interface
			' language takes effect on the next message built.
			If Helpers.AppHelper.IsDutchInterface = True Then
				' The Dutch sequence uses pmu, pmm, pqe, ppx and closes with pqc, while the other
				' branch uses pmy, pmj, pmn, pml and closes with kia. Fragments sit in different
				' slots in the two branches, so one branch cannot be edited by copying positions
				' from the other.
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoaglobalgroup = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pqe() & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.ppx() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.pqc()
			Else
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoaglobalgroup = StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pmn() & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.pml() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.kia()
			End If
		End Get
	End Property
	''' <summary>
	''' Built with the same skeleton as the domain-local/global message above, except that the
	''' universal group label takes the final slot. When a shared fragment is changed in one of
	''' these properties, the sibling properties that use it need the same change to stay
	''' consistent.
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoauniversalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoauniversalgroup = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pqe() & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.ppx() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.pqc()
			Else
				strFrInterfacecannotbeaddedasamembertoAdomainlocalgroupcannotbeaddedtoauniversalgroup = StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pmn() & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.pml() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.kia()
			End If
		End Get
	End Property
	''' <summary>
	''' Uses the same skeleton again, with the universal group label in the first label slot and the
	''' global group label last.
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAuniversalgroupcannotbeaddedtoaglobalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAuniversalgroupcannotbeaddedtoaglobalgroup = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pqe() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.ppx() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.pqc()
			Else
				strFrInterfacecannotbeaddedasamembertoAuniversalgroupcannotbeaddedtoaglobalgroup = StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pmn() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.pml() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.kia()
			End If
		End Get
	End Property
	''' <summary>
	''' The fragment before the first label is pqb() in the Dutch branch and pqd() otherwise, not
	''' pqe()/pmn() as in the group-to-group messages. The first label is the generic object label
	''' instead of a group type.
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaGlobalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaGlobalgroup = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pqb() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.ppx() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.pqc()
			Else
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaGlobalgroup = StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pqd() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.pml() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.kia()
			End If
		End Get
	End Property
	''' <summary>
	''' The joiner between the two group labels also changes here: pqf() in the Dutch branch and
	''' pqg() otherwise take the place of ppx()/pml(). The global group label comes before the
	''' universal group label.
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAGlobalGroupcannotbeaddedtoaForeignUniversalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAGlobalGroupcannotbeaddedtoaForeignUniversalgroup = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pqe() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.pqf() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.pqc()
			Else
				strFrInterfacecannotbeaddedasamembertoAGlobalGroupcannotbeaddedtoaForeignUniversalgroup = StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pmn() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.pqg() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.kia()
			End If
		End Get
	End Property
	''' <summary>
	''' The local group label comes from PopularObjectTypes rather than ObjectTypeStrings, and it is
	''' inserted twice. The first copy follows pmg() in the Dutch branch (pqd() otherwise) and the
	''' second follows ppx()/pml(). The Dutch branch uses pmg() where the foreign-object messages
	''' use pqb().
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAforeignLocalgroupcannotbeaddedtoaLocalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAforeignLocalgroupcannotbeaddedtoaLocalgroup = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pmg() & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.ppx() & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.pqc()
			Else
				strFrInterfacecannotbeaddedasamembertoAforeignLocalgroupcannotbeaddedtoaLocalgroup = StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pqd() & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.pml() & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.kia()
			End If
		End Get
	End Property
	''' <summary>
	''' This matches the foreign-object/global-group message exactly except for the final label,
	''' which is the universal group label. The pqb()/pqd() lead-in and the pqc()/kia() endings are
	''' shared between the two.
	''' </summary>
	Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaUniversalgroup(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaUniversalgroup = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pqb() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.ppx() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.pqc()
			Else
				strFrInterfacecannotbeaddedasamembertoAforeignobjectcannotbeaddedtoaUniversalgroup = StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pqd() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.pml() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.kia()
			End If
		End Get
	End Property
	''' <summary>
	''' Unlike the other member messages, the non-Dutch branch uses pmi() after strText1 instead of
	''' pmy(). Both labels come from PopularObjectTypes, namely the foreign security principal and
	''' the group label. The endings ppy()/pqa() are not used by any other property in this module.
	''' </summary>
	Public ReadOnly Property strFrInterfacecouldnotbeaddedasamembertoAKnownForeignSecurityPrincipalcannotbeaddedtoagroupinthesamedomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotbeaddedasamembertoAKnownForeignSecurityPrincipalcannotbeaddedtoagroupinthesamedomain = StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.ppw() & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.ppx() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.ppy()
			Else
				strFrInterfacecouldnotbeaddedasamembertoAKnownForeignSecurityPrincipalcannotbeaddedtoagroupinthesamedomain = StringTable.kin() & strText1 & StringTable.pmi() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.ppz() & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.pml() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.pqa()
			End If
		End Get
	End Property
	''' <summary>
	''' The print queue label sits between strText1 and strText2. It is followed by lny() in both
	''' branches, and only the fragment before the label (ppt/ppv) and the closing fragment
	''' (ppu/ozh) differ.
	''' </summary>
	Public ReadOnly Property strFrInterfacealreadyhasprinter(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacealreadyhasprinter = StringTable.kin() & strText1 & StringTable.ppt() & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.lny() & strText2 & StringTable.ppu()
			Else
				strFrInterfacealreadyhasprinter = StringTable.kin() & strText1 & StringTable.ppv() & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.lny() & strText2 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' This message starts with the user principal name label instead of kin(). The two caller
	''' values are joined by ppr() or pps() depending on the branch, and both branches close with
	''' ozh().
	''' </summary>
	Public ReadOnly Property strFrInterfaceUserPrincipalNamealreadyexistsinpath(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceUserPrincipalNamealreadyexistsinpath = LocalizedStrings.strFrUserPrincipalName & StringTable.lny() & strText1 & StringTable.ppr() & strText2 & StringTable.ozh()
			Else
				strFrInterfaceUserPrincipalNamealreadyexistsinpath = LocalizedStrings.strFrUserPrincipalName & StringTable.lny() & strText1 & StringTable.pps() & strText2 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' The message opens directly with strText1 and has no leading fragment. lny() separates the
	''' two caller values, and the user principal name label is wrapped by ppo()/ppp() in the Dutch
	''' branch and pmc()/ppq() otherwise.
	''' </summary>
	Public ReadOnly Property strFrInterfaceisnotofaknownvaluesotheUserPrincipalNamecouldnotbechanged(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceisnotofaknownvaluesotheUserPrincipalNamecouldnotbechanged = strText1 & StringTable.lny() & strText2 & StringTable.ppo() & LocalizedStrings.strFrUserPrincipalName & StringTable.ppp()
			Else
				strFrInterfaceisnotofaknownvaluesotheUserPrincipalNamecouldnotbechanged = strText1 & StringTable.lny() & strText2 & StringTable.pmc() & LocalizedStrings.strFrUserPrincipalName & StringTable.ppq()
			End If
		End Get
	End Property
	''' <summary>
	''' No type labels are involved; the message is two caller values framed by branch-specific
	''' fragments (ppk/ppl or ppm/ppn) and the shared ozh() ending.
	''' </summary>
	Public ReadOnly Property strFrInterfaceEmailAddressalreadyexistsindomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceEmailAddressalreadyexistsindomain = StringTable.ppk() & strText1 & StringTable.ppl() & strText2 & StringTable.ozh()
			Else
				strFrInterfaceEmailAddressalreadyexistsindomain = StringTable.ppm() & strText1 & StringTable.ppn() & strText2 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' strText1 is inserted twice, once after the opening fragment pow()/poz() and again after
	''' ppe()/ppg(). The middle fragments ppe()/ppg() are shared with the mailbox message that
	''' follows.
	''' </summary>
	Public ReadOnly Property strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausealreadyhasanExchangeEmailAddress(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausealreadyhasanExchangeEmailAddress = StringTable.pow() & strText1 & StringTable.ppe() & strText1 & StringTable.ppi()
			Else
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausealreadyhasanExchangeEmailAddress = StringTable.poz() & strText1 & StringTable.ppg() & strText1 & StringTable.ppj()
			End If
		End Get
	End Property
	''' <summary>
	''' Shares the ppe()/ppg() middle with the previous property, so the two messages differ only in
	''' the opening fragment (ppc/ppd versus pow/poz) and the closing fragment (ppf/pph versus
	''' ppi/ppj).
	''' </summary>
	Public ReadOnly Property strFrInterfaceAmailboxforcouldnotbecreatedbecausealreadyhasaMailbox(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceAmailboxforcouldnotbecreatedbecausealreadyhasaMailbox = StringTable.ppc() & strText1 & StringTable.ppe() & strText1 & StringTable.ppf()
			Else
				strFrInterfaceAmailboxforcouldnotbecreatedbecausealreadyhasaMailbox = StringTable.ppd() & strText1 & StringTable.ppg() & strText1 & StringTable.pph()
			End If
		End Get
	End Property
	''' <summary>
	''' strText1 and strText2 fill separate slots here. The tail pox()…poy() in the Dutch branch and
	''' ppa()…ppb() otherwise is shared with the next property.
	''' </summary>
	Public ReadOnly Property strFrInterfaceAmailboxforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceAmailboxforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = StringTable.ppc() & strText1 & StringTable.pox() & strText2 & StringTable.poy()
			Else
				strFrInterfaceAmailboxforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = StringTable.ppd() & strText1 & StringTable.ppa() & strText2 & StringTable.ppb()
			End If
		End Get
	End Property
	''' <summary>
	''' Identical to the mailbox variant above except for the opening fragment, which is pow()/poz()
	''' and matches the earlier message built with the same lead-in.
	''' </summary>
	Public ReadOnly Property strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = StringTable.pow() & strText1 & StringTable.pox() & strText2 & StringTable.poy()
			Else
				strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent = StringTable.poz() & strText1 & StringTable.ppa() & strText2 & StringTable.ppb()
			End If
		End Get
	End Property
	''' <summary>
	''' kin(), strText1, lny(), strText2 and a closing fragment that depends on the branch (pou or
	''' pov). This is the simplest two-value shape in the module.
	''' </summary>
	Public ReadOnly Property strFrInterfacealreadyexistsinyourActivedirectory(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacealreadyexistsinyourActivedirectory = StringTable.kin() & strText1 & StringTable.lny() & strText2 & StringTable.pou()
			Else
				strFrInterfacealreadyexistsinyourActivedirectory = StringTable.kin() & strText1 & StringTable.lny() & strText2 & StringTable.pov()
			End If
		End Get
	End Property
	''' <summary>
	''' The caller values are joined by pos() in the Dutch branch and pot() otherwise, and both
	''' branches close with the shared ozh().
	''' </summary>
	Public ReadOnly Property strFrInterfacewasnotfoundinLDAPpath(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacewasnotfoundinLDAPpath = StringTable.kin() & strText1 & StringTable.pos() & strText2 & StringTable.ozh()
			Else
				strFrInterfacewasnotfoundinLDAPpath = StringTable.kin() & strText1 & StringTable.pot() & strText2 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' strText1 is placed twice, first after kin() and again after the password label and its
	''' following fragment (pce/pcg). The password label comes from LocalizedStrings and the user
	''' label from PopularObjectTypes.
	''' </summary>
	Public ReadOnly Property strFrInterfacecouldnotbeenabledTryresettingthepasswordofbeforeenablingthisuseraccount(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotbeenabledTryresettingthepasswordofbeforeenablingthisuseraccount = StringTable.kin() & strText1 & StringTable.pom() & LocalizedStrings.strFrPassword & StringTable.pce() & strText1 & StringTable.pon() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.poo()
			Else
				strFrInterfacecouldnotbeenabledTryresettingthepasswordofbeforeenablingthisuseraccount = StringTable.kin() & strText1 & StringTable.pop() & LocalizedStrings.strFrPassword & StringTable.pcg() & strText1 & StringTable.poq() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.por()
			End If
		End Get
	End Property
	''' <summary>
	''' Starts with strText1 and has no leading fragment, like the user principal name check
	''' message. The generic object label sits between poi()/poj() in the Dutch branch and
	''' pok()/pol() otherwise.
	''' </summary>
	Public ReadOnly Property strFrInterfaceRenametheexistingObjectbeforerestoring(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceRenametheexistingObjectbeforerestoring = strText1 & StringTable.lny() & strText2 & StringTable.poi() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.poj()
			Else
				strFrInterfaceRenametheexistingObjectbeforerestoring = strText1 & StringTable.lny() & strText2 & StringTable.pok() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.pol()
			End If
		End Get
	End Property
	''' <summary>
	''' This and the next property form an add/remove pair with the same shape. Here the fragment
	''' after the member label is pmm() in the Dutch branch and pmj() otherwise, the same joiners
	''' the group-type messages use.
	''' </summary>
	Public ReadOnly Property strFrInterfacecouldnotbeaddedasmemberto(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotbeaddedasmemberto = StringTable.kin() & strText1 & StringTable.pme() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.ozh()
			Else
				strFrInterfacecouldnotbeaddedasmemberto = StringTable.kin() & strText1 & StringTable.poh() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' Differs from the add message above only in the fragments around the member label: pof()
	''' replaces pmm() in the Dutch branch, and pog()/pen() replace poh()/pmj() otherwise. The Dutch
	''' branch keeps pme() before the label in both messages.
	''' </summary>
	Public ReadOnly Property strFrInterfacecouldnotberemovedasmemberfrom(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotberemovedasmemberfrom = StringTable.kin() & strText1 & StringTable.pme() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pof() & strText2 & StringTable.ozh()
			Else
				strFrInterfacecouldnotberemovedasmemberfrom = StringTable.kin() & strText1 & StringTable.pog() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pen() & strText2 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' Both branches close with kfy(); only the joiner between the two caller values (pod or poe)
	''' depends on the language.
	''' </summary>
	Public ReadOnly Property strFrInterfacewasnotfoundindomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacewasnotfoundindomain = StringTable.kin() & strText1 & StringTable.pod() & strText2 & StringTable.kfy()
			Else
				strFrInterfacewasnotfoundindomain = StringTable.kin() & strText1 & StringTable.poe() & strText2 & StringTable.kfy()
			End If
		End Get
	End Property
	''' <summary>
	''' The closing fragments differ by branch: the Dutch branch ends with pob(), while the other
	''' ends with kfy(), the same ending as the single-domain message above.
	''' </summary>
	Public ReadOnly Property strFrInterfacewasnotfoundinanydomain(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacewasnotfoundinanydomain = StringTable.kin() & strText1 & StringTable.poa() & strText2 & StringTable.pob()
			Else
				strFrInterfacewasnotfoundinanydomain = StringTable.kin() & strText1 & StringTable.poc() & strText2 & StringTable.kfy()
			End If
		End Get
	End Property
	''' <summary>
	''' Same as the next property but with an extra pny()/pnz() fragment and the members label
	''' inserted before the final kji(). The two share the kin()/pnx()/pna() opening and the group
	''' label.
	''' </summary>
	Public ReadOnly Property strFrInterfaceIsNotAGroup(ByVal strText1 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceIsNotAGroup = StringTable.kin() & strText1 & StringTable.pnx() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.pny() & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.kji()
			Else
				strFrInterfaceIsNotAGroup = StringTable.kin() & strText1 & StringTable.pna() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.pnz() & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.kji()
			End If
		End Get
	End Property
	''' <summary>
	''' Shorter form of the property above; the group label is followed directly by kji().
	''' </summary>
	Public ReadOnly Property strFrInterfaceIsNoGroup(ByVal strText1 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceIsNoGroup = StringTable.kin() & strText1 & StringTable.pnx() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.kji()
			Else
				strFrInterfaceIsNoGroup = StringTable.kin() & strText1 & StringTable.pna() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.kji()
			End If
		End Get
	End Property
	''' <summary>
	''' There is no closing fragment, so strText2 ends the message exactly as the caller passed it.
	''' Any trailing punctuation therefore has to come from the caller.
	''' </summary>
	Public ReadOnly Property strFrInterfaceCouldnotforcemessage(ByVal strText1 As String, ByVal strText2 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceCouldnotforcemessage = StringTable.pnt() & strText1 & StringTable.pnu() & strText2
			Else
				strFrInterfaceCouldnotforcemessage = StringTable.pnv() & strText1 & StringTable.pnw() & strText2
			End If
		End Get
	End Property
	''' <summary>
	''' Takes three caller values. The first two are joined by pjn()/pjr(), and ozn()/ozr() sits
	''' before the third. The shape is shared with the removal message below, which changes only the
	''' first joiner.
	''' </summary>
	Public ReadOnly Property strFrInterfacecouldnotbeaddedtoon(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotbeaddedtoon = StringTable.kin() & strText1 & StringTable.pjn() & strText2 & StringTable.ozn() & strText3 & StringTable.ozh()
			Else
				strFrInterfacecouldnotbeaddedtoon = StringTable.kin() & strText1 & StringTable.pjr() & strText2 & StringTable.ozr() & strText3 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' Differs from the add-on message above only in pnr()/pns() after strText1; the ozn()/ozr()
	''' joiner and the ozh() ending are the same.
	''' </summary>
	Public ReadOnly Property strFrInterfacecouldnotberemovedfromon(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfacecouldnotberemovedfromon = StringTable.kin() & strText1 & StringTable.pnr() & strText2 & StringTable.ozn() & strText3 & StringTable.ozh()
			Else
				strFrInterfacecouldnotberemovedfromon = StringTable.kin() & strText1 & StringTable.pns() & strText2 & StringTable.ozr() & strText3 & StringTable.ozh()
			End If
		End Get
	End Property
	''' <summary>
	''' This and the next two properties share pgz()/phb(), llt() and lny() between the three caller
	''' values and differ only in the closing fragment. No length is checked here, so the caller
	''' decides when to show which message. With values "3", "Name" and "X" in the non-Dutch branch
	''' the result is phb() &amp; "3" &amp; llt() &amp; "Name" &amp; lny() &amp; "X" &amp; pnq().
	''' </summary>
	Public ReadOnly Property strFrInterfaceOnrowhasmorethan20characters(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceOnrowhasmorethan20characters = StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.pnp()
			Else
				strFrInterfaceOnrowhasmorethan20characters = StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.pnq()
			End If
		End Get
	End Property
	''' <summary>
	''' Closes with pnn() in the Dutch branch and pno() otherwise. Everything before the closing
	''' fragment matches the sibling row messages.
	''' </summary>
	Public ReadOnly Property strFrInterfaceOnrowhasmorethan16characters(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceOnrowhasmorethan16characters = StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.pnn()
			Else
				strFrInterfaceOnrowhasmorethan16characters = StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.pno()
			End If
		End Get
	End Property
	''' <summary>
	''' Closes with pnl()/pnm(). Everything else is identical to the two preceding row messages, so
	''' a change to their shared prefix has to be applied to all three.
	''' </summary>
	Public ReadOnly Property strFrInterfaceOnrowhasmorethan83characters(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
		Get
			If Helpers.AppHelper.IsDutchInterface = True Then
				strFrInterfaceOnrowhasmorethan83characters = StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.pnl()
			Else
				strFrInterfaceOnrowhasmorethan83characters = StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.pnm()
			End If
		End Get
	End Property
End Module
End Namespace

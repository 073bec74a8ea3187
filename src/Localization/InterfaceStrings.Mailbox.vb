' Builds parameterized interface messages by joining fixed fragments from StringTable with
' caller-supplied text and with words read from LocalizedStrings, ObjectTypeStrings,
' PopularObjectTypes and WmiObjectTypes. Every property here has a getter that tests
' Helpers.AppHelper.IsDutchInterface and returns one of two concatenation chains. When the flag is
' True the first chain is returned early, and any other value falls through to the second. No
' result is stored in this module, so each read re-evaluates the flag and every fragment, and a
' change to the flag takes effect on the next read. Caller text is inserted verbatim with the &
' operator, which turns Nothing into an empty string rather than throwing.
Namespace Localization
Partial Module InterfaceStrings


    ''' <summary>
    ''' The caller's text sits between two fragments that differ by branch. The opening kin(), the
    ''' closing kji() and the two inserted words are the same in both branches, so editing any of
    ''' those shared pieces changes both variants.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceManagercanupdatemembershiplistcannotbesettoTruebecauseisnotManagedByanyobject(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & LocalizedStrings.strFrManagerCanUpdate & StringTable.ptn() & strText1 & StringTable.pto() & LocalizedStrings.strFrManagedBy & StringTable.ptp() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.kji()
            End If
            Return StringTable.kin() & LocalizedStrings.strFrManagerCanUpdate & StringTable.ptq() & strText1 & StringTable.ptr() & LocalizedStrings.strFrManagedBy & StringTable.pts() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.kji()
        End Get
    End Property

    ''' <summary>
    ''' Only the closing fragment depends on the flag: pis() when it is True, piu() otherwise. The
    ''' folder and share variants below reuse the same two closings, so a change to pis() or piu()
    ''' alters all three messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedoesnotexist(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.pis()
            End If
            Return StringTable.kin() & strText1 & StringTable.piu()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceLocalSharePath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.ptl()
            End If
            Return StringTable.kin() & strText1 & StringTable.ptm()
        End Get
    End Property

    ''' <summary>
    ''' Differs from strFrInterfacesharedoesnotexist only in the leading object-type word. Both put
    ''' lny() between that word and the caller's text in either branch.
    ''' </summary>
    Public ReadOnly Property strFrInterfacefolderdoesnotexist(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText1 & StringTable.pis()
            End If
            Return PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText1 & StringTable.piu()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesharedoesnotexist(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.pis()
            End If
            Return PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.piu()
        End Get
    End Property

    ''' <summary>
    ''' This is the simplest pattern: the caller's text comes first and a single suffix follows. For
    ''' example, with strText1 = "X" the result is "X" &amp; ptj() when the flag is True and "X"
    ''' &amp; ptk() otherwise.
    ''' </summary>
    Public ReadOnly Property strFrInterfacestrNamealreadyexists(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 & StringTable.ptj()
            End If
            Return strText1 & StringTable.ptk()
        End Get
    End Property

    ''' <summary>
    ''' The two branches use different openings and closings. The non-flag closing ozh() is shared
    ''' with many messages further down.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoumustentera(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.ptg() & strText1 & StringTable.pth()
            End If
            Return StringTable.pti() & strText1 & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' No length is measured here; the caller decides which of the three length messages to show.
    ''' All three share the psx()/psz() openings and differ only in their closing fragments:
    ''' pnp()/pnq() here, pnn()/pno() and pnl()/pnm() below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThevalueforhasmorethan20characters(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psx() & strText1 & StringTable.pnp()
            End If
            Return StringTable.psz() & strText1 & StringTable.pnq()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThevalueforhasmorethan16characters(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psx() & strText1 & StringTable.pnn()
            End If
            Return StringTable.psz() & strText1 & StringTable.pno()
        End Get
    End Property

    ''' <summary>
    ''' Same structure as the two length messages above; only the closing pair pnl()/pnm()
    ''' distinguishes it.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThevalueforhasmorethan83characters(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psx() & strText1 & StringTable.pnl()
            End If
            Return StringTable.psz() & strText1 & StringTable.pnm()
        End Get
    End Property

    ''' <summary>
    ''' The caller's text comes first, then a fragment, the LocalizedStrings user principal name
    ''' word and a closing. The closing differs by branch: pte() when the flag is True, ppq()
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUserPrincipalNamecouldnotbechanged(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 & StringTable.ptd() & LocalizedStrings.strFrUserPrincipalName & StringTable.pte()
            End If
            Return strText1 & StringTable.ptf() & LocalizedStrings.strFrUserPrincipalName & StringTable.ppq()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestrUserLogonNamecontainsasymbolthatnotallowed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 & StringTable.ptb()
            End If
            Return strText1 & StringTable.ptc()
        End Get
    End Property

    ''' <summary>
    ''' Opens with the same psx()/psz() fragments as the length messages. The range in the property
    ''' name is not checked here; only the closing pair psy()/pta() differs.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThevalueforisnotvalidSpecifyavaluefrom0through2097151(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psx() & strText1 & StringTable.psy()
            End If
            Return StringTable.psz() & strText1 & StringTable.pta()
        End Get
    End Property

    ''' <summary>
    ''' The flag-branch opening ppc() is also the opening of strFrInterfaceCreatedamailboxfor. The
    ''' psv()/psw() closings are shared with the Exchange address variant below, so each of these
    ''' fragments serves several messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAmailboxforcouldnotbecreated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.ppc() & strText1 & StringTable.psv()
            End If
            Return StringTable.ppd() & strText1 & StringTable.psw()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAnExchangeEmailAddressforcouldnotbecreated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pow() & strText1 & StringTable.psv()
            End If
            Return StringTable.poz() & strText1 & StringTable.psw()
        End Get
    End Property

    ''' <summary>
    ''' The psm()/psj() openings in the flag branch are reused by the "Migrated" success messages.
    ''' The psr()/pst() closings are shared between the mailbox and Exchange address failure
    ''' variants.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThemailboxforcouldnotbemigrated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psm() & strText1 & StringTable.psr()
            End If
            Return StringTable.psu() & strText1 & StringTable.pst()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceTheExchangeEmailAddressforcouldnotbemigrated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psj() & strText1 & StringTable.psr()
            End If
            Return StringTable.pss() & strText1 & StringTable.pst()
        End Get
    End Property

    ''' <summary>
    ''' In the flag branch only the closing differs from the failure message, pso() instead of
    ''' psv(). The non-flag branch has its own opening psq() and ends with ozh().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCreatedamailboxfor(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.ppc() & strText1 & StringTable.pso()
            End If
            Return StringTable.psq() & strText1 & StringTable.ozh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceCreatedanExchangeEmailAddressfor(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pow() & strText1 & StringTable.pso()
            End If
            Return StringTable.psp() & strText1 & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' The flag branch reuses psm() and ends with psk(), the same closing as the Exchange address
    ''' variant below. The non-flag branch ends with ozh().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMigratedthemailboxof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psm() & strText1 & StringTable.psk()
            End If
            Return StringTable.psn() & strText1 & StringTable.ozh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceMigratedtheExchangeEmailAddressof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psj() & strText1 & StringTable.psk()
            End If
            Return StringTable.psl() & strText1 & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' The non-flag branch opens with prg(), the same opening used by the servers, printers,
    ''' policies, deleted-objects and profile-groups messages below. The object-type word comes
    ''' before the path fragment, and the caller's text comes last before ozh().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoobjectwasfoundinLDAPpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psh() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.prf() & strText1 & StringTable.ozh()
            End If
            Return StringTable.prg() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.psi() & strText1 & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' The object word and the LocalizedStrings manager word are inserted ahead of the caller's
    ''' text, which comes last before ozh(). The non-flag branch reuses pcg(), the separator from
    ''' the password messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAnobjectfromanotherdomaincannotbemademanagerof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.psc() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.psd() & LocalizedStrings.strFrManager & StringTable.pse() & strText1 & StringTable.ozh()
            End If
            Return StringTable.psf() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.psg() & LocalizedStrings.strFrManager & StringTable.pcg() & strText1 & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' The password word appears twice, once on each side of the caller's text. The pce()/pcg()
    ''' separator before the caller's text is the same one used in the reset and
    ''' must-change-password messages below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepasswordofcouldnotbesetCheckthepasswordstrength(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgt() & LocalizedStrings.strFrPassword & StringTable.pce() & strText1 & StringTable.pkq() & LocalizedStrings.strFrPassword & StringTable.pkr()
            End If
            Return StringTable.pgv() & LocalizedStrings.strFrPassword & StringTable.pcg() & strText1 & StringTable.pks() & LocalizedStrings.strFrPassword & StringTable.pkt()
        End Get
    End Property

    ''' <summary>
    ''' Only the fragment after the caller's text differs between branches: psa() when the flag is
    ''' True, pms() otherwise. The opening kin() and the closing psb() are common to both.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisnotoftherightobjecttype(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.psa() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.psb()
            End If
            Return StringTable.kin() & strText1 & StringTable.pms() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.psb()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceisanobjectfromaforeigndomain(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.prw() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.prx()
            End If
            Return StringTable.kin() & strText1 & StringTable.pry() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.prz()
        End Get
    End Property

    ''' <summary>
    ''' Reads Helpers.AppHelper.AppUser.ProfileGroup.ProfileName on every call, so AppUser and its
    ''' ProfileGroup must be set before this message is built; otherwise the member access throws a
    ''' NullReferenceException. The branches also differ in the separator before the name (kjb()
    ''' versus lny()) and in the closing (prs() versus ozh()).
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbemovedduetoaccessrestrictionswhichhavebeensetbyprofileFSAppAppUserProfileGroupProfileName(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.pru() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.kjb() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.prs()
            End If
            Return StringTable.kin() & strText1 & StringTable.prv() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.lny() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' Has the same dependency on the current user's profile group as the move message above. Here
    ''' both branches use kjb() before the name, and the flag branch shares its closing prs() with
    ''' that message.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbedeletedduetoaccessrestrictionswhichhavebeensetbyprofileFSAppAppUserProfileGroupProfileName(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.prr() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.kjb() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.prs()
            End If
            Return StringTable.kin() & strText1 & StringTable.prt() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.kjb() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.kji()
        End Get
    End Property

    ''' <summary>
    ''' Takes the user word from PopularObjectTypes, whereas most messages here take their object
    ''' words from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisnotauser(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.pnx() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.kji()
            End If
            Return StringTable.kin() & strText1 & StringTable.pna() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.kji()
        End Get
    End Property

    ''' <summary>
    ''' Takes no argument, so the result is one fixed fragment per branch.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhavenotselectedanyDomainControllers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.prp()
            End If
            Return StringTable.prq()
        End Get
    End Property

    ''' <summary>
    ''' Differs from the printers, policies and deleted-objects messages below only in the inserted
    ''' type word. In the non-flag branch it also uses pro() before the path, where those messages
    ''' use prh().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoServersfoundwerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.prm() & ObjectTypeStrings.strFrPopularObjTypeServers & StringTable.prn() & strText1 & StringTable.ozh()
            End If
            Return StringTable.prg() & ObjectTypeStrings.strFrPopularObjTypeServers & StringTable.pro() & strText1 & StringTable.ozh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoPrinterswerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.prm() & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.prn() & strText1 & StringTable.ozh()
            End If
            Return StringTable.prg() & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.prh() & strText1 & StringTable.ozh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoPolicieswerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.prm() & ObjectTypeStrings.strFrPopularObjTypePolicies & StringTable.prn() & strText1 & StringTable.ozh()
            End If
            Return StringTable.prg() & ObjectTypeStrings.strFrPopularObjTypePolicies & StringTable.prh() & strText1 & StringTable.ozh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoDeletedObjectswerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.prm() & ObjectTypeStrings.strFrPopularObjTypeDelObjects & StringTable.prn() & strText1 & StringTable.ozh()
            End If
            Return StringTable.prg() & ObjectTypeStrings.strFrPopularObjTypeDelObjects & StringTable.prh() & strText1 & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' Takes its type word from WmiObjectTypes. The non-flag opening pgv() is the same as in the
    ''' password messages, while the flag-branch opening ple() is its own.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheServicedidnotinanordelyfashion(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.ple() & WmiObjectTypes.strFrPopularObjTypeService & StringTable.pri() & strText1 & StringTable.prj()
            End If
            Return StringTable.pgv() & WmiObjectTypes.strFrPopularObjTypeService & StringTable.prk() & strText1 & StringTable.prl()
        End Get
    End Property

    ''' <summary>
    ''' This is the only "no ... found" message with two arguments: strText1 goes before the
    ''' profile-groups word and strText2 after the path fragment. For example, ("A", "B") with the
    ''' flag False yields prg() &amp; "A" &amp; kjb() &amp; word &amp; prh() &amp; "B" &amp; ozh().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoProfileswerefoundinpathMeFormInheritedItemAdsPath(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pre() & strText1 & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & StringTable.prf() & strText2 & StringTable.ozh()
            End If
            Return StringTable.prg() & strText1 & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & StringTable.prh() & strText2 & StringTable.ozh()
        End Get
    End Property

    ''' <summary>
    ''' strText2 is appended last with no closing fragment after it, so whatever the caller passes
    ''' there ends the message unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnabletochangeEventViewerLogFilesizeonexMessage(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcb() & strText1 & StringTable.prb() & strText2
            End If
            Return StringTable.prc() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.pca() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pcd() & strText1 & StringTable.prd() & strText2
        End Get
    End Property

    ''' <summary>
    ''' strText1 and strText2 are separated by ozn() or ozr(). The flag branch ends with pqy(), the
    ''' same closing as the must-change-password message, while the non-flag closings differ: pra()
    ''' here, pqz() there.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThePasswordofoncouldnotbereset(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgt() & LocalizedStrings.strFrPassword & StringTable.pce() & strText1 & StringTable.ozn() & strText2 & StringTable.pqy()
            End If
            Return StringTable.pgv() & LocalizedStrings.strFrPassword & StringTable.pcg() & strText1 & StringTable.ozr() & strText2 & StringTable.pra()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUserMustchangepasswordatnextlogonofoncouldnotbeset(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon & StringTable.pce() & strText1 & StringTable.ozn() & strText2 & StringTable.pqy()
            End If
            Return "" & LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon & StringTable.pcg() & strText1 & StringTable.ozr() & strText2 & StringTable.pqz()
        End Get
    End Property

    ''' <summary>
    ''' Both caller values are kept in order, with a separator that differs by branch and a closing
    ''' kfy() shared by both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedoesnotexistindomainADDomainGetDomainNameFromName(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.pqw() & strText2 & StringTable.kfy()
            End If
            Return StringTable.kin() & strText1 & StringTable.pqx() & strText2 & StringTable.kfy()
        End Get
    End Property

    ''' <summary>
    ''' The row messages share the pgz()/phb() openings and put llt() between the two caller values
    ''' in both branches; only the closing differs per message. For example,
    ''' strFrInterfaceOnrowisempty("3", "Title") with the flag False yields phb() &amp; "3" &amp;
    ''' llt() &amp; "Title" &amp; pqv().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowisempty(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.pqu()
            End If
            Return StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.pqv()
        End Get
    End Property

    ''' <summary>
    ''' Three LocalizedStrings access words follow the second caller value. They are joined by pkf()
    ''' in both branches, then by ozj() or pkj() before the last word.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowisnotofvalueAllowaccessDenyaccessorControlaccessthroughRemoteAccessPolicy(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.pqs() & LocalizedStrings.strFrAdAllowaccess & StringTable.pkf() & LocalizedStrings.strFrAdDenyaccess & StringTable.ozj() & LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy & StringTable.ozh()
            End If
            Return StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.pqt() & LocalizedStrings.strFrAdAllowaccess & StringTable.pkf() & LocalizedStrings.strFrAdDenyaccess & StringTable.pkj() & LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy & StringTable.ozh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnrowisnotofaknownvalue(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.pqq()
            End If
            Return StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.pqr()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnrowdoesnotcontainaknownsuffix(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.pqo()
            End If
            Return StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.pqp()
        End Get
    End Property

    ''' <summary>
    ''' Differs from strFrInterfaceOnrowisnotofaknownvalue only in its closing fragments:
    ''' pqm()/pqn() here versus pqq()/pqr() there.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowisnotaknownvalue(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.pqm()
            End If
            Return StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.pqn()
        End Get
    End Property

    ''' <summary>
    ''' The member-type word is inserted twice, once after strText1 and again near the end after the
    ''' object-type word. One pair of arguments therefore yields a message that contains both caller
    ''' values and three type words.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAnobjectcannotbeaddedasamembertoitself(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return StringTable.kin() & strText1 & StringTable.pmu() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmm() & strText2 & StringTable.pqe() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.pqh() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pqi()
            End If
            Return StringTable.kin() & strText1 & StringTable.pmy() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pmj() & strText2 & StringTable.pqj() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.pqk() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.pql()
        End Get
    End Property


End Module

End Namespace

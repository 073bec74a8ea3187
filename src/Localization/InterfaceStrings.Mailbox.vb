Namespace Localization
Partial Module InterfaceStrings


    Public ReadOnly Property strFrInterfaceManagercanupdatemembershiplistcannotbesettoTruebecauseisnotManagedByanyobject(ByVal strText1 As String) As String
        Get
            ' Comparing True with IsDutchInterface is the same as testing the flag itself. The
            ' Dutch branch runs only when the flag is True, and every other case falls through to
            ' the English text. The flag is read on every Get, so a change of interface language
            ' shows up in the next message built.
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' Both languages share the kin() prefix, the two localized terms and the kji()
                ' ending. Only the joining fragments differ, so the argument sits in the same
                ' place in either text.
                Return CStr(StringTable.kin()) & LocalizedStrings.strFrManagerCanUpdate & CStr(StringTable.ptn()) & strText1 & CStr(StringTable.pto()) & LocalizedStrings.strFrManagedBy & CStr(StringTable.ptp()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.kji())
            End If
            Return CStr(StringTable.kin()) & LocalizedStrings.strFrManagerCanUpdate & CStr(StringTable.ptq()) & strText1 & CStr(StringTable.ptr()) & LocalizedStrings.strFrManagedBy & CStr(StringTable.pts()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.kji())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacedoesnotexist(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' pis() and piu() close every "does not exist" text here, for an object, a folder
                ' and a share. Editing either one changes all three messages.
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pis())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.piu())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceLocalSharePath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.ptl())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.ptm())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacefolderdoesnotexist(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The folder and share messages differ only in the object-type term. lny()
                ' separates that term from the name in both languages.
                Return PopularObjectTypes.strFrPopularObjTypeFolder & CStr(StringTable.lny()) & strText1 & CStr(StringTable.pis())
            End If
            Return PopularObjectTypes.strFrPopularObjTypeFolder & CStr(StringTable.lny()) & strText1 & CStr(StringTable.piu())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesharedoesnotexist(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return PopularObjectTypes.strFrPopularObjTypeShare & CStr(StringTable.lny()) & strText1 & CStr(StringTable.pis())
            End If
            Return PopularObjectTypes.strFrPopularObjTypeShare & CStr(StringTable.lny()) & strText1 & CStr(StringTable.piu())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestrNamealreadyexists(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' strText1 opens the message. A Nothing value is joined by & as empty text, so the
                ' message then starts with the fragment.
                Return strText1 & CStr(StringTable.ptj())
            End If
            Return strText1 & CStr(StringTable.ptk())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceYoumustentera(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.ptg()) & strText1 & CStr(StringTable.pth())
            End If
            Return CStr(StringTable.pti()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThevalueforhasmorethan20characters(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The length is not a parameter. The 20, 16 and 83 character variants share the
                ' psx()/psz() opening and differ only in their closing fragment, so the wording of
                ' each limit lives in that fragment and not in the caller.
                Return CStr(StringTable.psx()) & strText1 & CStr(StringTable.pnp())
            End If
            Return CStr(StringTable.psz()) & strText1 & CStr(StringTable.pnq())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThevalueforhasmorethan16characters(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.psx()) & strText1 & CStr(StringTable.pnn())
            End If
            Return CStr(StringTable.psz()) & strText1 & CStr(StringTable.pno())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThevalueforhasmorethan83characters(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.psx()) & strText1 & CStr(StringTable.pnl())
            End If
            Return CStr(StringTable.psz()) & strText1 & CStr(StringTable.pnm())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUserPrincipalNamecouldnotbechanged(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 & CStr(StringTable.ptd()) & LocalizedStrings.strFrUserPrincipalName & CStr(StringTable.pte())
            End If
            Return strText1 & CStr(StringTable.ptf()) & LocalizedStrings.strFrUserPrincipalName & CStr(StringTable.ppq())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestrUserLogonNamecontainsasymbolthatnotallowed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 & CStr(StringTable.ptb())
            End If
            Return strText1 & CStr(StringTable.ptc())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThevalueforisnotvalidSpecifyavaluefrom0through2097151(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' This uses the same opening as the length messages. Only the closing fragment
                ' differs.
                Return CStr(StringTable.psx()) & strText1 & CStr(StringTable.psy())
            End If
            Return CStr(StringTable.psz()) & strText1 & CStr(StringTable.pta())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAmailboxforcouldnotbecreated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' psv() and psw() end both the mailbox and the Exchange address failure texts, so
                ' changing them alters both messages.
                Return CStr(StringTable.ppc()) & strText1 & CStr(StringTable.psv())
            End If
            Return CStr(StringTable.ppd()) & strText1 & CStr(StringTable.psw())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAnExchangeEmailAddressforcouldnotbecreated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.pow()) & strText1 & CStr(StringTable.psv())
            End If
            Return CStr(StringTable.poz()) & strText1 & CStr(StringTable.psw())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThemailboxforcouldnotbemigrated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' psr() and pst() end both migration failure texts in the same way.
                Return CStr(StringTable.psm()) & strText1 & CStr(StringTable.psr())
            End If
            Return CStr(StringTable.psu()) & strText1 & CStr(StringTable.pst())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceTheExchangeEmailAddressforcouldnotbemigrated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.psj()) & strText1 & CStr(StringTable.psr())
            End If
            Return CStr(StringTable.pss()) & strText1 & CStr(StringTable.pst())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceCreatedamailboxfor(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The Dutch success text reuses ppc(), the same opening as the Dutch creation
                ' failure. The two messages differ only in their closing fragment.
                Return CStr(StringTable.ppc()) & strText1 & CStr(StringTable.pso())
            End If
            ' In English the success texts end with the general ozh() closing. The Dutch ones use
            ' their own closings instead, pso() and psk().
            Return CStr(StringTable.psq()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceCreatedanExchangeEmailAddressfor(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.pow()) & strText1 & CStr(StringTable.pso())
            End If
            Return CStr(StringTable.psp()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceMigratedthemailboxof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.psm()) & strText1 & CStr(StringTable.psk())
            End If
            Return CStr(StringTable.psn()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceMigratedtheExchangeEmailAddressof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.psj()) & strText1 & CStr(StringTable.psk())
            End If
            Return CStr(StringTable.psl()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoobjectwasfoundinLDAPpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The Dutch text reuses prf(), the path joiner of the Dutch profile group message.
                ' The English text uses its own psi().
                Return CStr(StringTable.psh()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.prf()) & strText1 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.prg()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.psi()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAnobjectfromanotherdomaincannotbemademanagerof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.psc()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.psd()) & LocalizedStrings.strFrManager & CStr(StringTable.pse()) & strText1 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.psf()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.psg()) & LocalizedStrings.strFrManager & CStr(StringTable.pcg()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThepasswordofcouldnotbesetCheckthepasswordstrength(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The password term is inserted twice: once before the name, and again in the
                ' strength advice that follows.
                Return CStr(StringTable.pgt()) & LocalizedStrings.strFrPassword & CStr(StringTable.pce()) & strText1 & CStr(StringTable.pkq()) & LocalizedStrings.strFrPassword & CStr(StringTable.pkr())
            End If
            Return CStr(StringTable.pgv()) & LocalizedStrings.strFrPassword & CStr(StringTable.pcg()) & strText1 & CStr(StringTable.pks()) & LocalizedStrings.strFrPassword & CStr(StringTable.pkt())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceisnotoftherightobjecttype(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.psa()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.psb())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pms()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.psb())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceisanobjectfromaforeigndomain(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.prw()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.prx())
            End If
            ' Only the joining fragments differ between the languages. The object term is placed
            ' after strText1 in both.
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pry()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.prz())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacecannotbemovedduetoaccessrestrictionswhichhavebeensetbyprofileFSAppAppUserProfileGroupProfileName(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The profile name is read from the current application user on every call.
                ' AppUser and its ProfileGroup must therefore be set before this message is
                ' requested, or the getter raises a NullReferenceException instead of returning
                ' text.
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pru()) & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & CStr(StringTable.kjb()) & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & CStr(StringTable.prs())
            End If
            ' The English text joins the profile name with lny() and ends with ozh(). The delete
            ' message uses kjb() and kji() at those points, so the move and delete texts are not
            ' interchangeable templates.
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.prv()) & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & CStr(StringTable.lny()) & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacecannotbedeletedduetoaccessrestrictionswhichhavebeensetbyprofileFSAppAppUserProfileGroupProfileName(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' This relies on AppUser.ProfileGroup being set, the same as the move message.
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.prr()) & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & CStr(StringTable.kjb()) & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & CStr(StringTable.prs())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.prt()) & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & CStr(StringTable.kjb()) & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & CStr(StringTable.kji())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceisnotauser(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pnx()) & PopularObjectTypes.strFrPopularObjTypeUser & CStr(StringTable.kji())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pna()) & PopularObjectTypes.strFrPopularObjTypeUser & CStr(StringTable.kji())
        End Get
    End Property

    ''' <summary>
    ''' This property takes no argument, but it is still evaluated on each read, so the text follows
    ''' the current language setting.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhavenotselectedanyDomainControllers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.prp())
            End If
            Return CStr(StringTable.prq())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoServersfoundwerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' Servers, print queues, policies and deleted objects share one frame: the
                ' prm()/prg() opening, the object-type term, then the path. For servers the
                ' English text uses pro() where the other three use prh().
                Return CStr(StringTable.prm()) & ObjectTypeStrings.strFrPopularObjTypeServers & CStr(StringTable.prn()) & strText1 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.prg()) & ObjectTypeStrings.strFrPopularObjTypeServers & CStr(StringTable.pro()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoPrinterswerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.prm()) & ObjectTypeStrings.strFrPopularObjTypePrintQueues & CStr(StringTable.prn()) & strText1 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.prg()) & ObjectTypeStrings.strFrPopularObjTypePrintQueues & CStr(StringTable.prh()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoPolicieswerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.prm()) & ObjectTypeStrings.strFrPopularObjTypePolicies & CStr(StringTable.prn()) & strText1 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.prg()) & ObjectTypeStrings.strFrPopularObjTypePolicies & CStr(StringTable.prh()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoDeletedObjectswerefoundinpath(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.prm()) & ObjectTypeStrings.strFrPopularObjTypeDelObjects & CStr(StringTable.prn()) & strText1 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.prg()) & ObjectTypeStrings.strFrPopularObjTypeDelObjects & CStr(StringTable.prh()) & strText1 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceTheServicedidnotinanordelyfashion(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.ple()) & WmiObjectTypes.strFrPopularObjTypeService & CStr(StringTable.pri()) & strText1 & CStr(StringTable.prj())
            End If
            Return CStr(StringTable.pgv()) & WmiObjectTypes.strFrPopularObjTypeService & CStr(StringTable.prk()) & strText1 & CStr(StringTable.prl())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoProfileswerefoundinpathMeFormInheritedItemAdsPath(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' strText1 comes before the profile group term and strText2 is the path at the
                ' end, in both languages.
                Return CStr(StringTable.pre()) & strText1 & CStr(StringTable.kjb()) & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & CStr(StringTable.prf()) & strText2 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.prg()) & strText1 & CStr(StringTable.kjb()) & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & CStr(StringTable.prh()) & strText2 & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUnabletochangeEventViewerLogFilesizeonexMessage(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The Dutch text has no leading fragment and starts directly with the event viewer
                ' term. The empty string literal adds nothing to the result.
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & CStr(StringTable.pca()) & ObjectTypeStrings.strFrPopularObjTypeFile & CStr(StringTable.pcb()) & strText1 & CStr(StringTable.prb()) & strText2
            End If
            Return CStr(StringTable.prc()) & ObjectTypeStrings.strFrPopularObjTypeEventviewer & CStr(StringTable.pca()) & ObjectTypeStrings.strFrPopularObjTypeFile & CStr(StringTable.pcd()) & strText1 & CStr(StringTable.prd()) & strText2
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceThePasswordofoncouldnotbereset(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText1 and strText2 appear in the same order in both languages. Callers pass them
            ' the same way whatever the interface language.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.pgt()) & LocalizedStrings.strFrPassword & CStr(StringTable.pce()) & strText1 & CStr(StringTable.ozn()) & strText2 & CStr(StringTable.pqy())
            End If
            Return CStr(StringTable.pgv()) & LocalizedStrings.strFrPassword & CStr(StringTable.pcg()) & strText1 & CStr(StringTable.ozr()) & strText2 & CStr(StringTable.pra())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUserMustchangepasswordatnextlogonofoncouldnotbeset(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The empty literal adds nothing here either. The text opens with the localized
                ' option name in both languages.
                Return "" & LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon & CStr(StringTable.pce()) & strText1 & CStr(StringTable.ozn()) & strText2 & CStr(StringTable.pqy())
            End If
            Return "" & LocalizedStrings.strFrAdUserMustchangepasswordatnextlogon & CStr(StringTable.pcg()) & strText1 & CStr(StringTable.ozr()) & strText2 & CStr(StringTable.pqz())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacedoesnotexistindomainADDomainGetDomainNameFromName(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' kfy() closes both languages. Only the fragment between the two arguments
                ' differs.
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pqw()) & strText2 & CStr(StringTable.kfy())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pqx()) & strText2 & CStr(StringTable.kfy())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnrowisempty(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' Every import-row message opens with pgz()/phb() and places strText1 and strText2
                ' around llt(). Only the closing fragment says what is wrong with the value.
                ' Editing llt() or the opening changes all five row messages.
                Return CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqu())
            End If
            Return CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqv())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnrowisnotofvalueAllowaccessDenyaccessorControlaccessthroughRemoteAccessPolicy(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The allowed values are listed through the same localized terms the rest of the
                ' tool uses, not as fixed text. Renaming one of those terms also changes the
                ' choice shown here.
                Return CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqs()) & LocalizedStrings.strFrAdAllowaccess & CStr(StringTable.pkf()) & LocalizedStrings.strFrAdDenyaccess & CStr(StringTable.ozj()) & LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqt()) & LocalizedStrings.strFrAdAllowaccess & CStr(StringTable.pkf()) & LocalizedStrings.strFrAdDenyaccess & CStr(StringTable.pkj()) & LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy & CStr(StringTable.ozh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnrowisnotofaknownvalue(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqq())
            End If
            Return CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqr())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnrowdoesnotcontainaknownsuffix(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqo())
            End If
            Return CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqp())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnrowisnotaknownvalue(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return CStr(StringTable.pgz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqm())
            End If
            Return CStr(StringTable.phb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.pqn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacecannotbeaddedasamembertoAnobjectcannotbeaddedasamembertoitself(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                ' The member term appears twice: once after strText1, and again after the object
                ' term near the end.
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmu()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmm()) & strText2 & CStr(StringTable.pqe()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.pqh()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pqi())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.pmy()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pmj()) & strText2 & CStr(StringTable.pqj()) & ObjectTypeStrings.strFrPopularObjTypeObject & CStr(StringTable.pqk()) & ObjectTypeStrings.strFrPopularObjTypeMember & CStr(StringTable.pql())
        End Get
    End Property


End Module

End Namespace

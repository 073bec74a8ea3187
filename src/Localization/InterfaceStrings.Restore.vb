' Builds user-facing error and status messages for restore, group membership, SID, remote-control
' and mail checks, each as a read-only property that returns a Dutch or an English form. Every
' getter tests Helpers.AppHelper.IsDutchInterface on each read. It then concatenates StringTable
' fragments with text the caller passes in and with terms read from ObjectTypeStrings,
' PopularObjectTypes, LocalizedStrings and ObjectStateFlags. Nothing is cached, so a language
' switch or a change to the current user's profile group shows up on the next read. Many fragments
' are shared between messages, so editing one StringTable entry can change several outputs.
Namespace Localization
Partial Module InterfaceStrings

#Region "Constants"

    ''' <summary>
    ''' Parameterized read-only property. Given two texts, English returns kin() &amp; strText1
    ''' &amp; quy() &amp; strText2 &amp; ozh(), and Dutch returns the same with qux() in the middle.
    ''' For example, ("A", "B") in English yields kin() &amp; "A" &amp; quy() &amp; "B" &amp; ozh().
    ''' The arguments are not checked; with the VB &amp; operator a Nothing argument adds no
    ''' characters.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedoesnotexistinPath(strText1 As String, strText2 As String) As String
        Get
            ' The language flag is read on every access, not stored once. Both branches put the
            ' arguments in the same order, so callers never need a language-specific argument
            ' order.
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qux() & strText2 & StringTable.ozh()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.quy() & strText2 & StringTable.ozh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Has the same shape as the Path message above and shares its kin() opening and ozh() closing.
    ''' Only the middle fragment differs (pqw in Dutch, pqx in English), so editing kin or ozh
    ''' changes both messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedoesnotexistindomain(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.pqw() & strText2 & StringTable.ozh()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.pqx() & strText2 & StringTable.ozh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Places three texts between four fragments in each language. The English tail kfy() is also
    ''' the closing fragment of several other messages in this module, so changing it has a wide
    ''' effect.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServicehasalreadybeensettoNewValue(strText1 As String, strText2 As String, strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.quv() & strText1 & StringTable.ozn() & strText2 & StringTable.qus() & strText3 & StringTable.qut()
            Else
                'English
                Return StringTable.quw() & strText1 & StringTable.ozr() & strText2 & StringTable.plv() & strText3 & StringTable.kfy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Four-argument form that repeats the Service variant's segments after its own opening: Dutch
    ''' is qur, ozw, then ozn, qus, qut, and English is quu, ozy, then ozr, plv, kfy. Arguments
    ''' passed in the wrong order still give a well-formed message, with the values in the wrong
    ''' slots, because nothing checks them.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProcesshasalreadybeensettoNewValue(strText1 As String, strText2 As String, strText3 As String, strText4 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qur() & strText1 & StringTable.ozw() & strText2 & StringTable.ozn() & strText3 & StringTable.qus() & strText4 & StringTable.qut()
            Else
                'English
                Return StringTable.quu() & strText1 & StringTable.ozy() & strText2 & StringTable.ozr() & strText3 & StringTable.plv() & strText4 & StringTable.kfy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Wraps one caller text between a prefix and a suffix for each language; that text is the only
    ''' variable part.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnabletoconnecttoTryChanging(strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qdr() & strText & StringTable.qup()
            Else
                'English
                Return StringTable.qds() & strText & StringTable.quq()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English prefix qum is also the English prefix of the next property, while Dutch uses quo
    ''' here and quk there. A change to qum therefore alters both English messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouareconnectedtothedefaultdomain(strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.quo() & strText & StringTable.kfy()
            Else
                'English
                Return StringTable.qum() & strText & StringTable.kfy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Differs from the previous property in its closing fragments (qul for Dutch, qun for English)
    ''' and, for Dutch only, in its opening fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouareconnectedtothedefaultdomainBut(strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.quk() & strText & StringTable.qul()
            Else
                'English
                Return StringTable.qum() & strText & StringTable.qun()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Besides the caller's text, this reads Helpers.AppHelper.AppUser.ProfileGroup.ProfileName at
    ''' the moment of access. AppUser and its ProfileGroup must already be set, because a Nothing
    ''' anywhere in that member chain raises a NullReferenceException from this getter. The Dutch
    ''' form closes with pht() and the English form with ozh().
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbeaddedduetoaccessrestrictions(strText As String) As String
        Get
            ' The ObjectTypeStrings profile-group term and the lny() separator are shared by both
            ' branches. Only the fragment after the caller's text and the closing fragment depend
            ' on the language.
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText & StringTable.qui() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.lny() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.pht()
            Else
                'English
                Return StringTable.kin() & strText & StringTable.quj() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.lny() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.ozh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts the service text and the computer name around qdh() in Dutch or qdi() in English.
    ''' The Process variant below uses the same separators.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServiceNamedoesnotexistonComputer(strText As String, strComputer As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText & StringTable.qdh() & strComputer & StringTable.kfy()
            Else
                'English
                Return StringTable.kin() & strText & StringTable.qdi() & strComputer & StringTable.kfy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes three arguments in the order text, process ID, computer. The process ID is a String,
    ''' so callers must format it first. The separators ozw/ozy and qdh/qdi are shared with the
    ''' set-to-new-value and service messages, so edits to them spread to those messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProcessdoesnotexistonComputer(strText As String, strProcessID As String, strComputer As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText & StringTable.ozw() & strProcessID & StringTable.qdh() & strComputer & StringTable.kfy()
            Else
                'English
                Return StringTable.kin() & strText & StringTable.ozy() & strProcessID & StringTable.qdi() & strComputer & StringTable.kfy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless message whose getter returns one of two StringTable entries. The Dutch and
    ''' English texts can be edited independently.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceActioniscurrentlynotsupported() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qug()
            Else
                'English
                Return StringTable.quh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Puts the caller's text between a prefix and a suffix for each language: quc/qud in Dutch,
    ''' que/quf in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRollBackActioniscurrentlynotsupported(strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.quc() & strText & StringTable.qud()
            Else
                'English
                Return StringTable.que() & strText & StringTable.quf()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Opens with the plural foreign-principal term from ObjectTypeStrings, read on each access,
    ''' followed by qua() in Dutch or qub() in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceForeignSecurityPrincipalscannotberestored() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return "" & ObjectTypeStrings.strFrPopularObjTypeForeignSecurityPrincipals & StringTable.qua()
            Else
                'English
                Return "" & ObjectTypeStrings.strFrPopularObjTypeForeignSecurityPrincipals & StringTable.qub()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless restore message mapped to the qty/qtz pair.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePrintQueuescannotberestored() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qty()
            Else
                'English
                Return StringTable.qtz()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Combines StringTable fragments with ObjectStateFlags.hgq and the
    ''' ObjectTypeStrings.strFrPopularObjTypeDelObjects term. The middle fragment is qtv in Dutch
    ''' and pva in English. The qrn/qrp opening and the hgq insert are also used by the Domain Admin
    ''' credentials message further down.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnectedtodomain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrn() & ObjectStateFlags.hgq & StringTable.qtv() & ObjectTypeStrings.strFrPopularObjTypeDelObjects & StringTable.qtw()
            Else
                'English
                Return StringTable.qrp() & ObjectStateFlags.hgq & StringTable.pva() & ObjectTypeStrings.strFrPopularObjTypeDelObjects & StringTable.qtx()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The file-system and AD XML messages come from separate StringTable pairs (qtt/qtu here,
    ''' qtr/qts below). Callers must pick the property that matches the source being loaded.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFileSystemWrongXmlFile() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qtt()
            Else
                'English
                Return StringTable.qtu()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless counterpart of the file-system XML message, using its own pair.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceADWrongXmlFile() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qtr()
            Else
                'English
                Return StringTable.qts()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The longest composition in this module. It interleaves LocalizedStrings.strFrPassword, the
    ''' caller's text and two ObjectTypeStrings terms between five StringTable fragments in each
    ''' language. English uses pgv/pcg where Dutch uses pgt/pce, and both branches keep the same
    ''' insertion order.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePasswordsarenotloggedtotheEventviewer(strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.pgt() & LocalizedStrings.strFrPassword & StringTable.pce() & strText & StringTable.qtl() & ObjectTypeStrings.strFrPopularObjTypePasswords & StringTable.qtm() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.qtn()
            Else
                'English
                Return StringTable.pgv() & LocalizedStrings.strFrPassword & StringTable.pcg() & strText & StringTable.qto() & ObjectTypeStrings.strFrPopularObjTypePasswords & StringTable.qtp() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.qtq()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Single-argument message with kin() as the opening fragment in both languages; only the tail
    ''' (qtj/qtk) is localized.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServicecannotberestoredatthispoint(strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText & StringTable.qtj()
            Else
                'English
                Return StringTable.kin() & strText & StringTable.qtk()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same kin()-prefixed single-argument pattern, with qth in Dutch and qti in English
    ''' as the tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectdoesnotexistinyourActiveDirectory(strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText & StringTable.qth()
            Else
                'English
                Return StringTable.kin() & strText & StringTable.qti()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Servicewrongstate, Objectalreadybeenenabled and Objectalreadybeendisabled share kin() and
    ''' the ozn/ozr separator between their two arguments. Only the final fragment tells them apart.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServicewrongstate(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.ozn() & strText2 & StringTable.qtf()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.ozr() & strText2 & StringTable.qtg()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the neighbouring two-argument messages, this one does not use the ozn/ozr separator.
    ''' It uses qtc/qtd in Dutch, and qte followed by the shared kfy() in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectalreadybeenmoved(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qtc() & strText2 & StringTable.qtd()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qte() & strText2 & StringTable.kfy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The tail qta/qtb is the only part that separates this from the wrong-state and disabled
    ''' messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectalreadybeenenabled(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.ozn() & strText2 & StringTable.qta()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.ozr() & strText2 & StringTable.qtb()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same as the enabled message except for its closing fragments qsy/qsz.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectalreadybeendisabled(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.ozn() & strText2 & StringTable.qsy()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.ozr() & strText2 & StringTable.qsz()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Places two caller texts and ObjectTypeStrings.strFrPopularObjTypeObjects between three
    ''' language-specific fragments, after the shared kin() opening.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLocalSamObjectscannotberestored(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qss() & strText2 & StringTable.qst() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.qsu()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qsv() & strText2 & StringTable.qsw() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.qsx()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch form starts with a literal single space instead of a StringTable call, while
    ''' English starts with qso(). Both then insert LocalizedStrings.strFrEvent and two
    ''' ObjectTypeStrings terms in the same order.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnabletowriteeventtoEventViewerLogFilenotfound() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return " " & LocalizedStrings.strFrEvent & StringTable.qsl() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.qsm() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.qsn()
            Else
                'English
                Return StringTable.qso() & LocalizedStrings.strFrEvent & StringTable.qsp() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.qsq() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.qsr()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both languages close with kji(), the common tail of the group-type and membership messages
    ''' that follow, so editing kji changes all of them.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisnotrecognizedasavalidGroupType() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsj() & LocalizedStrings.strFrGroupType & StringTable.kji()
            Else
                'English
                Return StringTable.qsk() & LocalizedStrings.strFrGroupType & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same template as the next two properties: a qsg/qsi opening, a group or principal term, a
    ''' separator, the ObjectTypeStrings member term, and kji().
    ''' </summary>
    Public ReadOnly Property strFrInterfacehasaDomainLocalgroupasmember() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsg() & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.qsh() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.kji()
            Else
                'English
                Return StringTable.qsi() & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup & StringTable.pwr() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts the universal-group term from ObjectTypeStrings in the group slot of the shared
    ''' template.
    ''' </summary>
    Public ReadOnly Property strFrInterfacehasaUniversalgroupasmember() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsg() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.pwr() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.kji()
            Else
                'English
                Return StringTable.qsi() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.pwr() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes the singular principal term from PopularObjectTypes, whereas the restore message above
    ''' uses the plural term from ObjectTypeStrings. These are two separate sources.
    ''' </summary>
    Public ReadOnly Property strFrInterfacehasaForeignSecurityPrincipalasmember() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsg() & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.qsh() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.kji()
            Else
                'English
                Return StringTable.qsi() & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.pwr() & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The three is-member-of messages share qsd() and LocalizedStrings.strFrAdMemberOf in both
    ''' languages. The separator is qei() in Dutch and ReadTextSlice1838Len6() in English, followed
    ''' by a group term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceismemberofaUniversalgroup() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsd() & LocalizedStrings.strFrAdMemberOf & StringTable.qei() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.kji()
            Else
                'English
                Return StringTable.qsd() & LocalizedStrings.strFrAdMemberOf & StringTable.ReadTextSlice1838Len6() & ObjectTypeStrings.strFrPopularObjTypeUniversalGroup & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Identical to the universal-group form except for the ObjectTypeStrings global-group term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceismemberofaGlobalgroup() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsd() & LocalizedStrings.strFrAdMemberOf & StringTable.qei() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.kji()
            Else
                'English
                Return StringTable.qsd() & LocalizedStrings.strFrAdMemberOf & StringTable.ReadTextSlice1838Len6() & ObjectTypeStrings.strFrPopularObjTypeGlobalGroup & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same opening as the Universal and Global variants, but it takes the group term from
    ''' PopularObjectTypes and closes with qse/qsf instead of kji.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceismemberofagroupfromanotherdomain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsd() & LocalizedStrings.strFrAdMemberOf & StringTable.qei() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.qse()
            Else
                'English
                Return StringTable.qsd() & LocalizedStrings.strFrAdMemberOf & StringTable.ReadTextSlice1838Len6() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.qsf()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless message mapped to the qsb/qsc pair.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnunhandledexceptionoccurred() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qsb()
            Else
                'English
                Return StringTable.qsc()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This and the following SID and process messages take no arguments. Each maps to its own
    ''' fixed StringTable pair, so changing one language's text never touches another message.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceASIDfromthesamedomaincannotbeimported() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrz()
            Else
                'English
                Return StringTable.qsa()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceASIDfromanotherdomaininthesameforestcannotbeimported() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrx()
            Else
                'English
                Return StringTable.qry()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAwellknownSIDcannotbeimported() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrv()
            Else
                'English
                Return StringTable.qrw()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAwellknownSIDcannotbeadjusted() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrt()
            Else
                'English
                Return StringTable.qru()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNotenoughthedataisgatheredtocompletetheprocess() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrr()
            Else
                'English
                Return StringTable.qrs()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shares qrn/qrp and ObjectStateFlags.hgq with the Connectedtodomain message, so changing
    ''' either fragment or hgq alters both. Only the tails qro/qrq differ.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouarenotrunningunderDomainAdmincredentialssoSIDHistoriescannotbeadjustedRestartthistoolviaRunAswithDomainAdministratorrights() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrn() & ObjectStateFlags.hgq & StringTable.qro()
            Else
                'English
                Return StringTable.qrp() & ObjectStateFlags.hgq & StringTable.qrq()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes no caller text; the variable part is the current user's profile name, read at each
    ''' access. It has the same non-Nothing requirement on AppUser and ProfileGroup as the
    ''' add-restriction message. Dutch closes with qdk() and English with ozh().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisprohibitedbyaccessrestrictionswhichhavebeensetbyprofile() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qrl() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.lny() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.qdk()
            Else
                'English
                Return StringTable.qrm() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.lny() & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & StringTable.ozh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Puts the caller's text after kin(), then a localized fragment, the ObjectTypeStrings object
    ''' term and kji().
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisnotanExchangeEnabledObject(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qrj() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.kji()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qrk() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Single-argument message with a qrh/qri tail after the caller's text.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbeaddedtoitself(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qrh()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qri()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Follows the same kin() &amp; text &amp; tail pattern, with qrf/qrg as the tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisfromanotherDomainandcannotbeadded(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qrf()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qrg()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the psa/pms separators before the object term, which are shared with other messages in
    ''' the program. The tail is qrd in Dutch and qre in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisnotoftherightObjecttypetobechanged(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.psa() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.qrd()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.pms() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.qre()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The qrb separator between the object term and the PopularObjectTypes user term is the same
    ''' in both languages. Only the fragment after the caller's text is localized.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisnotofobjecttypeUser(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qra() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.qrb() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.kji()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qrc() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.qrb() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.kji()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless validation message mapped to qqy/qqz.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnlyadomainusercanbeentered() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqy()
            Else
                'English
                Return StringTable.qqz()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Not-found message that puts the caller's text after kin() and closes with qkz() in Dutch or
    ''' qqx() in English.
    ''' </summary>
    Public ReadOnly Property strFrInterfacewasnotfound(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qkz()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qqx()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same single-argument pattern with the qqv/qqw tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceIsNotAComputerObject(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qqv()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qqw()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the same pattern with the qqt/qqu tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceIsAdisabledComputerObject(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qqt()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qqu()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This and the following input-checking messages take no arguments. Each getter returns one
    ''' entry per language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoucannotsetupaRemoteControlsessionowncomputer() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqr()
            Else
                'English
                Return StringTable.qqs()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mapped to the qqp/qqq pair.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoumustenterthreeports() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqp()
            Else
                'English
                Return StringTable.qqq()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mapped to the qqn/qqo pair.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoumustenteravalueforMaximumAllowed() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqn()
            Else
                'English
                Return StringTable.qqo()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mapped to the qql/qqm pair.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUncSyntax() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qql()
            Else
                'English
                Return StringTable.qqm()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mapped to the qqj/qqk pair.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoumustenterenduser() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqj()
            Else
                'English
                Return StringTable.qqk()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Puts the caller's text after kin(), with qqh/qqi as the localized tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceIsNotUserObject(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.kin() & strText1 & StringTable.qqh()
            Else
                'English
                Return StringTable.kin() & strText1 & StringTable.qqi()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless mail message mapped to qqf/qqg.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoEmailAdres() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqf()
            Else
                'English
                Return StringTable.qqg()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the qqd/qqe pair, which is separate from the Dot variant below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoSmtpHost() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqd()
            Else
                'English
                Return StringTable.qqe()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Has its own entry pair (qqb/qqc) rather than being built from the NoSmtpHost message.
    ''' Callers choose which of the two to show.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoSmtpHostDot() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Nederlands
                Return StringTable.qqb()
            Else
                'English
                Return StringTable.qqc()
            End If
        End Get
    End Property

#End Region

End Module
End Namespace

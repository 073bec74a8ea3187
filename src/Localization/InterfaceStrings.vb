' Builds user-facing message text about remote-control sessions, shares, folders, services, icons,
' domain contact and application start-up, in a Dutch and a non-Dutch wording. Every property that
' branches re-reads Helpers.AppHelper.IsDutchInterface on each access, and nothing is cached, so a
' change to that flag shows on the next read. Each message is assembled by concatenating fixed
' pieces returned by StringTable methods with the caller's strText arguments. Some messages also
' splice in labels read at call time from PopularObjectTypes, ObjectTypeStrings and
' LocalizedStrings. Because the members live in a module, code in the namespace can read them
' without naming InterfaceStrings, and parameterized ones are read like indexed calls.
Namespace Localization
Partial Module InterfaceStrings

#Region "Software"

    ''' <summary>
    ''' Has no language branch, so Dutch and non-Dutch readers get the same pieces. The arguments
    ''' are not used in declaration order: strText4 comes first, after rbn, and strText1 to strText3
    ''' follow in order.
    ''' </summary>
    Public ReadOnly Property strFrIntererrorinmethodRDP(ByVal strText1 As String, ByVal strText2 As String,
                                                        ByVal strText3 As String, ByVal strText4 As String) As String
        Get
            ' Trace for arguments ("A", "B", "C", "D"): rbn's text, D, rbo's text, A, qmp's text,
            ' B, qmq's text, C. A Nothing argument concatenates as an empty string under the &
            ' operator rather than throwing, and the same holds for every concatenation in this
            ' module.
            Return StringTable.rbn() & strText4 & StringTable.rbo() & strText1 & StringTable.qmp() & strText2 & StringTable.qmq() & strText3
        End Get
    End Property

#End Region

#Region "Interfaces"

    ''' <summary>
    ''' Four caller values are interleaved with five table pieces. Both branches keep the arguments
    ''' in order 1 to 4 and differ only in the pieces around them. The pac/pdf (Dutch) and pag/pdi
    ''' (non-Dutch) separators recur in several share messages below, so editing one of those
    ''' entries changes all of them.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoShareAccessRule(ByVal strText1 As String, ByVal strText2 As String,
                                                              ByVal strText3 As String,
                                                              ByVal strText4 As String) As String
        Get
            ' The flag is the only switch. When it is False the early return is skipped and the
            ' text after End If is produced, and every branching property in this module follows
            ' that pattern.
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rbj() & strText1 & StringTable.pdd() & strText2 & StringTable.pac() & strText3 & StringTable.pdf() & strText4 & StringTable.rbk()
            End If
            Return StringTable.rbl() & strText1 & StringTable.pdg() & strText2 & StringTable.pag() & strText3 & StringTable.pdi() & strText4 & StringTable.rbm()
        End Get
    End Property

    ''' <summary>
    ''' Overloaded with the six-argument form below, and VB picks the overload by argument count.
    ''' This form opens with the share label followed by lny, so strText1 appears right after that
    ''' label. strText2 and strText3 sit between the same separators the access-denied message uses,
    ''' and only the closing piece (rbh or rbi) is specific to this message.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoShareCreate(ByVal strText1 As String, ByVal strText2 As String,
                                                          ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.pac() & strText2 & StringTable.pdf() & strText3 & StringTable.rbh()
            End If
            Return PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText1 & StringTable.pag() & strText2 & StringTable.pdi() & strText3 & StringTable.rbi()
        End Get
    End Property

    ''' <summary>
    ''' Six-argument overload chaining three labelled segments. The account label comes with
    ''' strText1 and strText2, then the share label with strText3, then the folder label with
    ''' strText4. strText5 and strText6 follow between the pac/pdf or pag/pdi separators. Each label
    ''' is read from its own module when the property is read.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoShareCreate(ByVal strText1 As String, ByVal strText2 As String,
                                                          ByVal strText3 As String,
                                                          ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Dutch trace for arguments 1 to 6: account label, lny, 1, rbd, 2, rbe, share
                ' label, lny, 3, pab, folder label, lny, 4, pac, 5, pdf, 6, qlg. The non-Dutch
                ' branch has the same order with rbf, rbg, pae, pag, pdi and qlh in those slots.
                Return LocalizedStrings.strFrSamAccountName & StringTable.lny() & strText1 & StringTable.rbd() & strText2 & StringTable.rbe() & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText3 & StringTable.pab() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText4 & StringTable.pac() & strText5 & StringTable.pdf() & strText6 & StringTable.qlg()
            End If
            Return LocalizedStrings.strFrSamAccountName & StringTable.lny() & strText1 & StringTable.rbf() & strText2 & StringTable.rbg() & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.lny() & strText3 & StringTable.pae() & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText4 & StringTable.pag() & strText5 & StringTable.pdi() & strText6 & StringTable.qlh()
        End Get
    End Property

    ''' <summary>
    ''' Shares the raj opening with the Exists, CouldNotBeAdjusted and CouldNotBeDeleted messages,
    ''' so changing raj alters all four. Here strText1 is followed by pac or pag, and the closing
    ''' piece is rbb or rbc.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoShareCreateAccessDenied(ByVal strText1 As String, ByVal strText2 As String,
                                                                      ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.raj() & strText1 & StringTable.pac() & strText2 & StringTable.pdf() & strText3 & StringTable.rbb()
            End If
            Return StringTable.raj() & strText1 & StringTable.pag() & strText2 & StringTable.pdi() & strText3 & StringTable.rbc()
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the access-denied message, but strText1 is followed by raw or rax instead of
    ''' pac or pag, and the message closes with raz or rba.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoShareCreateExists(ByVal strText1 As String, ByVal strText2 As String,
                                                                ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.raj() & strText1 & StringTable.raw() & strText2 & StringTable.pdf() & strText3 & StringTable.raz()
            End If
            Return StringTable.raj() & strText1 & StringTable.rax() & strText2 & StringTable.pdi() & strText3 & StringTable.rba()
        End Get
    End Property

    ''' <summary>
    ''' Identical in layout to strFrInterfacesNoShareCreateExists, including raw/rax and pdf/pdi.
    ''' Only the closing piece (ppp or ray) tells the two messages apart.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesShareCouldNotBeAdjusted(ByVal strText1 As String, ByVal strText2 As String,
                                                                    ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.raj() & strText1 & StringTable.raw() & strText2 & StringTable.pdf() & strText3 & StringTable.ppp()
            End If
            Return StringTable.raj() & strText1 & StringTable.rax() & strText2 & StringTable.pdi() & strText3 & StringTable.ray()
        End Get
    End Property

    ''' <summary>
    ''' Parameterless: each read returns one whole table piece chosen by the flag, so there is
    ''' nothing to format or validate.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoPermissionsSet As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rau()
            End If
            Return StringTable.rav()
        End Get
    End Property

    ''' <summary>
    ''' The branches differ in shape, not just wording. The Dutch text appends the plural folder
    ''' label and the extra piece kji after ras, while the non-Dutch text ends with the single piece
    ''' rat. Either branch can change without the other matching it.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoSubFolders(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText & StringTable.ras() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.kji()
            End If
            Return PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.lny() & strText & StringTable.rat()
        End Get
    End Property

    ''' <summary>
    ''' The Dutch form puts the plural folder label before strText, joined by pce. The non-Dutch
    ''' form has no label and only wraps strText between raq and rar.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoSubFoldersAreShared(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rao() & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.pce() & strText & StringTable.rap()
            End If
            Return StringTable.raq() & strText & StringTable.rar()
        End Get
    End Property

    ''' <summary>
    ''' Takes five caller values. strText5 is appended last with no closing piece, so whatever the
    ''' caller passes there ends the message verbatim, and an empty value leaves the message ending
    ''' on ral or ram. raj opens both branches as in the other share messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesShareCouldNotBeDeleted(ByVal strText1 As String, ByVal strText2 As String,
                                                                   ByVal strText3 As String,
                                                                   ByVal strText4 As String,
                                                                   ByVal strText5 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.raj() & strText1 & StringTable.rak() & strText2 & StringTable.pac() & strText3 & StringTable.pdf() & strText4 & StringTable.ral() & strText5
            End If
            Return StringTable.raj() & strText1 & StringTable.ram() & strText2 & StringTable.pag() & strText3 & StringTable.pdi() & strText4 & StringTable.ran() & strText5
        End Get
    End Property

    ''' <summary>
    ''' Parameterless, like the series of status and error messages that follows; each returns one
    ''' table piece per language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesYoucanopenonlyoneRemoteControlSession As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rah()
            End If
            Return StringTable.rai()
        End Get
    End Property

    ''' <summary>
    ''' The non-Dutch text closes with ReadTextSlice220798Len8. That tail is shared by many
    ''' non-Dutch messages in this module, so editing that one entry changes all of them together.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesYouarenotallowedtostartasession(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rae() & strText & StringTable.raf()
            End If
            Return StringTable.rag() & strText & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    ''' <summary>
    ''' Same layout as the message above: one opening piece, the caller's text, then a
    ''' language-specific close. The non-Dutch close again reuses ReadTextSlice220798Len8.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoUserNoRemoteDesktop(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rab() & strText & StringTable.rac()
            End If
            Return StringTable.rad() & strText & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRDPWaitForConfirmation As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzz()
            End If
            Return StringTable.raa()
        End Get
    End Property

    ''' <summary>
    ''' kfy closes both branches, here and in strFrInterfaceConnectedtodomain, so only the opening
    ''' piece depends on the language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesClientAbortedSession(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzx() & strText & StringTable.kfy()
            End If
            Return StringTable.qzy() & strText & StringTable.kfy()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesClientrejectedSession As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzv()
            End If
            Return StringTable.qzw()
        End Get
    End Property

    ''' <summary>
    ''' qzs opens both branches, and the language only decides the closing piece (qzt or qzu).
    ''' </summary>
    Public ReadOnly Property strFrInterfacesClientIsLocked(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzs() & strText & StringTable.qzt()
            End If
            Return StringTable.qzs() & strText & StringTable.qzu()
        End Get
    End Property

    ''' <summary>
    ''' The caller's text comes first with no leading piece, so an empty strText yields just the
    ''' closing piece.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceslogondatafromthatDomainControllercouldnotberetrieved(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return strText & StringTable.qzq()
            End If
            Return strText & StringTable.qzr()
        End Get
    End Property

    ''' <summary>
    ''' The properties from here to strFrInterfacestemporarilystartedtheservice take no argument.
    ''' Each evaluates the flag and returns one of two adjacent table pieces.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesRetrievingUserInfo As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzo()
            End If
            Return StringTable.qzp()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesTransFerringClient As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzm()
            End If
            Return StringTable.qzn()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesCreatingStartupIcon As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzk()
            End If
            Return StringTable.qzl()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesCreatingIcon As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzi()
            End If
            Return StringTable.qzj()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesSendingInfoMessage As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzg()
            End If
            Return StringTable.qzh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRemoteControlClientisalreadyinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qze()
            End If
            Return StringTable.qzf()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletoinstalltheRemoteControlservice As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzc()
            End If
            Return StringTable.qzd()
        End Get
    End Property

    ''' <summary>
    ''' Returns the same pieces, qzc and qzd, as
    ''' strFrInterfacesUnabletoinstalltheRemoteControlservice, so both properties always yield
    ''' identical text and a change to either entry shows in both.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesUnabletoinstalltheRemoteControlserviceshort As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qzc()
            End If
            Return StringTable.qzd()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletopushRemoteControlprocess As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qza()
            End If
            Return StringTable.qzb()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRemoteControlServiceisnotinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyy()
            End If
            Return StringTable.qyz()
        End Get
    End Property

    ''' <summary>
    ''' This and the next property read alike by name but use separate pieces (qyw/qyx and qyu/qyv),
    ''' so their texts can be edited independently.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesServiceStartModetemporarilytomanual As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyw()
            End If
            Return StringTable.qyx()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesServiceStartModeistemporarilysettomanual As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyu()
            End If
            Return StringTable.qyv()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacescouldnotbedeterminediftheserviceisinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qys()
            End If
            Return StringTable.qyt()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletostartaRemoteControlSession As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyq()
            End If
            Return StringTable.qyr()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheserviceisnotinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyo()
            End If
            Return StringTable.qyp()
        End Get
    End Property

    ''' <summary>
    ''' Unlike the install-service pair above, this short form has its own pieces (qym, qyn),
    ''' distinct from strFrInterfacestheserviceisnotinstalled.
    ''' </summary>
    Public ReadOnly Property strFrInterfacestheserviceisnotinstalledshort As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qym()
            End If
            Return StringTable.qyn()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheserviceisalreadyadjusted As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyk()
            End If
            Return StringTable.qyl()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheserviceisdisabledandnottomanual As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyi()
            End If
            Return StringTable.qyj()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheservicecouldnotbestarted As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyg()
            End If
            Return StringTable.qyh()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletotemporarilystarttheservice As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qye()
            End If
            Return StringTable.qyf()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestemporarilystartedtheservice As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qyc()
            End If
            Return StringTable.qyd()
        End Get
    End Property

    ''' <summary>
    ''' Both branches share llt between strText1 and strText2, and kjj as the closing piece. Only
    ''' the opening piece and the nzg/nzh separator before strText3 depend on the language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesWaitingForRDPToStart(ByVal strText1 As String,
                                                                 ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qya() & strText1 & StringTable.llt() & strText2 & StringTable.nzg() & strText3 & StringTable.kjj()
            End If
            Return StringTable.qyb() & strText1 & StringTable.llt() & strText2 & StringTable.nzh() & strText3 & StringTable.kjj()
        End Get
    End Property

    ''' <summary>
    ''' Differs from strFrInterfacesWaitingForRDPToStart only in its opening piece (qxy or qxz). The
    ''' three caller values sit in the same positions.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesWaitingForRDPUserToStart(ByVal strText1 As String,
                                                                     ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxy() & strText1 & StringTable.llt() & strText2 & StringTable.nzg() & strText3 & StringTable.kjj()
            End If
            Return StringTable.qxz() & strText1 & StringTable.llt() & strText2 & StringTable.nzh() & strText3 & StringTable.kjj()
        End Get
    End Property

    ''' <summary>
    ''' Parameterless counterpart of the retrieving-desktop message below, with one piece per
    ''' language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesRetrievingSystemDirectory As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxw()
            End If
            Return StringTable.qxx()
        End Get
    End Property

    ''' <summary>
    ''' Both branches end with ReadTextSlice220798Len8, so the language only affects the opening
    ''' piece (qxu or qxv).
    ''' </summary>
    Public ReadOnly Property strFrInterfacesRetrievingDesktopLocation(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxu() & strText1 & StringTable.ReadTextSlice220798Len8()
            End If
            Return StringTable.qxv() & strText1 & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    ''' <summary>
    ''' Both the opening and the closing piece change with the language here, unlike the messages
    ''' around it that share a tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoRemoteDesktopuser(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxq() & strText1 & StringTable.qxr()
            End If
            Return StringTable.qxs() & strText1 & StringTable.qxt()
        End Get
    End Property

    ''' <summary>
    ''' kin opens both branches. The Dutch text has its own closing piece qxo, while the non-Dutch
    ''' text reuses the common ReadTextSlice220798Len8 tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesIsNoUser(ByVal strText1 As String, ByVal strText2 As String
                                                     ) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kin() & strText1 & StringTable.qxn() & strText2 & StringTable.qxo()
            End If
            Return StringTable.kin() & strText1 & StringTable.qxp() & strText2 & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    ''' <summary>
    ''' Uses the same kin opening as strFrInterfacesIsNoUser and
    ''' strFrInterfaceObjectdoesnolongerexist; only the tail after strText1 is language-specific.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesIsRoaminProfile(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kin() & strText1 & StringTable.qxl()
            End If
            Return StringTable.kin() & strText1 & StringTable.qxm()
        End Get
    End Property


    ''' <summary>
    ''' Dutch closes with qxj, while the non-Dutch text falls back on the shared
    ''' ReadTextSlice220798Len8 tail.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesUnabletoretrieveSystemDirectory(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxi() & strText1 & StringTable.qxj()
            End If
            Return StringTable.qxk() & strText1 & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the system-directory message: a language-specific Dutch tail (qxg) and the
    ''' shared tail otherwise.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesUnabletoretrieveDesktopLocation(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxf() & strText1 & StringTable.qxg()
            End If
            Return StringTable.qxh() & strText1 & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    ''' <summary>
    ''' The long and short forms share their opening pieces, qxa for Dutch and qxc otherwise, and
    ''' differ only in what follows strText1. Changing an opening piece therefore alters both.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesClientCouldNotBePushed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxa() & strText1 & StringTable.qxd()
            End If
            Return StringTable.qxc() & strText1 & StringTable.qxe()
        End Get
    End Property

    ''' <summary>
    ''' Short form: closes with qxb in Dutch, or with the shared ReadTextSlice220798Len8 tail
    ''' otherwise.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesClientCouldNotBePushedShort(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qxa() & strText1 & StringTable.qxb()
            End If
            Return StringTable.qxc() & strText1 & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    ''' <summary>
    ''' strText1 is framed by two language-specific pieces in each branch, and no piece is shared
    ''' with other messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesIconMailedAsZipFile(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qww() & strText1 & StringTable.qwx()
            End If
            Return StringTable.qwy() & strText1 & StringTable.qwz()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconZippedAndReady As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwu()
            End If
            Return StringTable.qwv()
        End Get
    End Property

    ''' <summary>
    ''' Same framing as the zip-mail message: four distinct pieces, two per language, around
    ''' strText1.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesProfileLocated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwq() & strText1 & StringTable.qwr()
            End If
            Return StringTable.qws() & strText1 & StringTable.qwt()
        End Get
    End Property

    ''' <summary>
    ''' kin is used here as the closing piece, while other properties use it as the opening one, so
    ''' one table entry serves both positions.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesStartaRemoteControlsessionSubject(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwo() & strText1 & StringTable.kin()
            End If
            Return StringTable.qwp() & strText1 & StringTable.kin()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconBody As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwm()
            End If
            Return StringTable.qwn()
        End Get
    End Property

    ''' <summary>
    ''' Two caller values split by pcz (Dutch) or pdb. The non-Dutch tail qvy is also the closing
    ''' piece of strFrInterfacesNotifyingMessageCouldNotBeSent, so editing it affects both messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesIconCouldNotBeCreated(ByVal strText1 As String,
                                                  ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwj() & strText1 & StringTable.pcz() & strText2 & StringTable.qwk()
            End If
            Return StringTable.qwl() & strText1 & StringTable.pdb() & strText2 & StringTable.qvy()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconNotCreated As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwh()
            End If
            Return StringTable.qwi()
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnableToZipIcon As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwf()
            End If
            Return StringTable.qwg()
        End Get
    End Property

    ''' <summary>
    ''' Both branches end with the shared ReadTextSlice220798Len8 tail, and only the opening piece
    ''' follows the language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesEmailNotSend(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qwd() & strText1 & StringTable.ReadTextSlice220798Len8()
            End If
            Return StringTable.qwe() & strText1 & StringTable.ReadTextSlice220798Len8()
        End Get
    End Property

    ''' <summary>
    ''' strText1 is wrapped by a distinct pair of pieces in each language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesDoubleClickToStartSession(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvz() & strText1 & StringTable.qwa()
            End If
            Return StringTable.qwb() & strText1 & StringTable.qwc()
        End Get
    End Property

    ''' <summary>
    ''' The non-Dutch close, qvy, is shared with the icon-not-created message above.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNotifyingMessageCouldNotBeSent(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvv() & strText1 & StringTable.qvw()
            End If
            Return StringTable.qvx() & strText1 & StringTable.qvy()
        End Get
    End Property

    ''' <summary>
    ''' strText1 leads with no opening piece, and the plural objects label sits between two
    ''' language-specific pieces.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesInfoName(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return strText1 & StringTable.qvr() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.qvs()
            End If
            Return strText1 & StringTable.qvt() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.qvu()
        End Get
    End Property

    ''' <summary>
    ''' The application start-up messages from here on are parameterless and return one table piece
    ''' per language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceApplicationDataloadedsuccessfully As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvp()
            End If
            Return StringTable.qvq()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUnabletoloadApplicationData As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvn()
            End If
            Return StringTable.qvo()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSTARTINGAPPLICATION As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvl()
            End If
            Return StringTable.qvm()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceApplicationinitializedsuccessfully As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvj()
            End If
            Return StringTable.qvk()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceLicenseCodeisinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvh()
            End If
            Return StringTable.qvi()
        End Get
    End Property

    ''' <summary>
    ''' This and the next domain message share their closing pieces, qvf for Dutch and ptu
    ''' otherwise. They differ only in the opening piece (phw/phz versus qve/qvg).
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDomaincouldnotbecontacted(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.phw() & strText & StringTable.qvf()
            End If
            Return StringTable.phz() & strText & StringTable.ptu()
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDomainOfcouldnotbecontacted(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qve() & strText & StringTable.qvf()
            End If
            Return StringTable.qvg() & strText & StringTable.ptu()
        End Get
    End Property

    ''' <summary>
    ''' kfy closes both branches, as in strFrInterfacesClientAbortedSession.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnectedtodomain(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.qvc() & strText & StringTable.kfy()
            End If
            Return StringTable.qvd() & strText & StringTable.kfy()
        End Get
    End Property

    ''' <summary>
    ''' Builds the longest message in this module. It chains the password label, strText1, strText2,
    ''' the plural passwords label and the event viewer label, each separated by a table piece. The
    ''' two branches use different separators at every position.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePasswordsarenotlogged(ByVal strText1 As String,
                                                 ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgt() & LocalizedStrings.strFrPassword & StringTable.pce() & strText1 & StringTable.ozn() & strText2 & StringTable.qtl() & ObjectTypeStrings.strFrPopularObjTypePasswords & StringTable.qtm() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.qtn()
            End If
            Return StringTable.pgv() & LocalizedStrings.strFrPassword & StringTable.pcg() & strText1 & StringTable.ozr() & strText2 & StringTable.qto() & ObjectTypeStrings.strFrPopularObjTypePasswords & StringTable.qvb() & ObjectTypeStrings.strFrPopularObjTypeEventviewer & StringTable.qtq()
        End Get
    End Property

    ''' <summary>
    ''' kin opens and ozh closes both branches. The deleted-object label is placed between strText1
    ''' and strText2, with quz/pyy (Dutch) or qva/pza around it.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectdoesnolongerexist(ByVal strText1 As String,
                                                   ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kin() & strText1 & StringTable.quz() & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.pyy() & strText2 & StringTable.ozh()
            End If
            Return StringTable.kin() & strText1 & StringTable.qva() & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.pza() & strText2 & StringTable.ozh()
        End Get
    End Property

#End Region

End Module
End Namespace

Namespace Localization
Partial Module InterfaceStrings

#Region "Software"

    ''' <summary>
    ''' Each property in this module is a parameterised read-only property. It rebuilds its text on
    ''' every read from StringTable fragments, plus any localized object-type words. The interface
    ''' language is checked on each read, so a change in language takes effect on the next access
    ''' without any caching. Passing Nothing for any strText argument yields a message with an empty
    ''' gap, because &amp; treats Nothing as an empty string.
    ''' </summary>
    Public ReadOnly Property strFrIntererrorinmethodRDP(ByVal strText1 As String, ByVal strText2 As String,
                                                        ByVal strText3 As String, ByVal strText4 As String) As String
        Get
            ' No Dutch branch exists here, so this message reads the same in both interface
            ' languages. The fourth argument is placed first, ahead of the first three, so callers
            ' must pass values in parameter order, not in the order they appear in the text.
            Return CStr(StringTable.rbn()) & strText4 & CStr(StringTable.rbo()) & strText1 & CStr(StringTable.qmp()) & strText2 & CStr(StringTable.qmq()) & strText3
        End Get
    End Property

#End Region

#Region "Interfaces"

    Public ReadOnly Property strFrInterfacesNoShareAccessRule(ByVal strText1 As String, ByVal strText2 As String,
                                                              ByVal strText3 As String,
                                                              ByVal strText4 As String) As String
        Get
            ' Dutch is the only language tested for. Every other interface setting falls through
            ' to the English text below.
            If Helpers.AppHelper.IsDutchInterface Then
                ' The four inserted values are separated by pdd, pac and pdf. The pac and pdf pair
                ' also separates the same positions in the share-create, access-denied and delete
                ' messages, so editing either fragment changes all of those messages at once.
                Return CStr(StringTable.rbj()) & strText1 & CStr(StringTable.pdd()) & strText2 & CStr(StringTable.pac()) & strText3 & CStr(StringTable.pdf()) & strText4 & CStr(StringTable.rbk())
            End If
            ' The English counterparts pdg, pag and pdi mirror the Dutch separators. The pag and
            ' pdi pair is shared with the other share messages in the same way pac and pdf are.
            Return CStr(StringTable.rbl()) & strText1 & CStr(StringTable.pdg()) & strText2 & CStr(StringTable.pag()) & strText3 & CStr(StringTable.pdi()) & strText4 & CStr(StringTable.rbm())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoShareCreate(ByVal strText1 As String, ByVal strText2 As String,
                                                          ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The message opens with the localized share type word, followed by lny, which the
                ' folder messages also use right after the folder type word.
                Return PopularObjectTypes.strFrPopularObjTypeShare & CStr(StringTable.lny()) & strText1 & CStr(StringTable.pac()) & strText2 & CStr(StringTable.pdf()) & strText3 & CStr(StringTable.rbh())
            End If
            Return PopularObjectTypes.strFrPopularObjTypeShare & CStr(StringTable.lny()) & strText1 & CStr(StringTable.pag()) & strText2 & CStr(StringTable.pdi()) & strText3 & CStr(StringTable.rbi())
        End Get
    End Property

    ''' <summary>
    ''' This overload shares its name with the three-argument version above. Visual Basic picks
    ''' between them by argument count alone, so adding or removing a parameter on either one can
    ''' silently switch callers to the other message.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesNoShareCreate(ByVal strText1 As String, ByVal strText2 As String,
                                                          ByVal strText3 As String,
                                                          ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Both languages insert the same values in the same order: account name, text1,
                ' text2, share, text3, folder, then text4 to text6. Only the joining fragments
                ' differ, so a new argument has to be added to both branches at the same position.
                Return LocalizedStrings.strFrSamAccountName & CStr(StringTable.lny()) & strText1 & CStr(StringTable.rbd()) & strText2 & CStr(StringTable.rbe()) & PopularObjectTypes.strFrPopularObjTypeShare & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pab()) & PopularObjectTypes.strFrPopularObjTypeFolder & CStr(StringTable.lny()) & strText4 & CStr(StringTable.pac()) & strText5 & CStr(StringTable.pdf()) & strText6 & CStr(StringTable.qlg())
            End If
            Return LocalizedStrings.strFrSamAccountName & CStr(StringTable.lny()) & strText1 & CStr(StringTable.rbf()) & strText2 & CStr(StringTable.rbg()) & PopularObjectTypes.strFrPopularObjTypeShare & CStr(StringTable.lny()) & strText3 & CStr(StringTable.pae()) & PopularObjectTypes.strFrPopularObjTypeFolder & CStr(StringTable.lny()) & strText4 & CStr(StringTable.pag()) & strText5 & CStr(StringTable.pdi()) & strText6 & CStr(StringTable.qlh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoShareCreateAccessDenied(ByVal strText1 As String, ByVal strText2 As String,
                                                                      ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The leading fragment raj is the same in both languages and also opens the
                ' Exists, CouldNotBeAdjusted and CouldNotBeDeleted messages. Changing it alters
                ' all four.
                Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.pac()) & strText2 & CStr(StringTable.pdf()) & strText3 & CStr(StringTable.rbb())
            End If
            Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.pag()) & strText2 & CStr(StringTable.pdi()) & strText3 & CStr(StringTable.rbc())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoShareCreateExists(ByVal strText1 As String, ByVal strText2 As String,
                                                                ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Here raw and rax take the place of the pac and pag separators used by the
                ' access-denied message. The pdf and pdi separators before strText3 are still
                ' shared.
                Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.raw()) & strText2 & CStr(StringTable.pdf()) & strText3 & CStr(StringTable.raz())
            End If
            Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.rax()) & strText2 & CStr(StringTable.pdi()) & strText3 & CStr(StringTable.rba())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesShareCouldNotBeAdjusted(ByVal strText1 As String, ByVal strText2 As String,
                                                                    ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.raw()) & strText2 & CStr(StringTable.pdf()) & strText3 & CStr(StringTable.ppp())
            End If
            Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.rax()) & strText2 & CStr(StringTable.pdi()) & strText3 & CStr(StringTable.ray())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoPermissionsSet As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.rau())
            End If
            Return CStr(StringTable.rav())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoSubFolders(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The Dutch text inserts the localized plural folder word between two fragments,
                ' but the English branch has no such insert. The English fragment rat must
                ' therefore hold the whole tail by itself, and the two branches cannot be kept in
                ' step by swapping fragments one for one.
                Return PopularObjectTypes.strFrPopularObjTypeFolder & CStr(StringTable.lny()) & strText & CStr(StringTable.ras()) & ObjectTypeStrings.strFrPopularObjTypeFolders & CStr(StringTable.kji())
            End If
            Return PopularObjectTypes.strFrPopularObjTypeFolder & CStr(StringTable.lny()) & strText & CStr(StringTable.rat())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoSubFoldersAreShared(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' As in the sub-folders message above, only the Dutch branch inserts the plural
                ' folder word. The English branch has one fragment fewer in front of strText, so
                ' the pieces of the two languages do not line up position by position.
                Return CStr(StringTable.rao()) & ObjectTypeStrings.strFrPopularObjTypeFolders & CStr(StringTable.pce()) & strText & CStr(StringTable.rap())
            End If
            Return CStr(StringTable.raq()) & strText & CStr(StringTable.rar())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesShareCouldNotBeDeleted(ByVal strText1 As String, ByVal strText2 As String,
                                                                   ByVal strText3 As String,
                                                                   ByVal strText4 As String,
                                                                   ByVal strText5 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The fifth argument is appended last with no closing fragment, so it ends the
                ' message exactly as passed. If it is Nothing, the & operator treats it as an
                ' empty string and the message ends right after the ral or ran fragment.
                Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.rak()) & strText2 & CStr(StringTable.pac()) & strText3 & CStr(StringTable.pdf()) & strText4 & CStr(StringTable.ral()) & strText5
            End If
            Return CStr(StringTable.raj()) & strText1 & CStr(StringTable.ram()) & strText2 & CStr(StringTable.pag()) & strText3 & CStr(StringTable.pdi()) & strText4 & CStr(StringTable.ran()) & strText5
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesYoucanopenonlyoneRemoteControlSession As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.rah())
            End If
            Return CStr(StringTable.rai())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesYouarenotallowedtostartasession(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.rae()) & strText & CStr(StringTable.raf())
            End If
            ' The English closing fragment ReadTextSlice220798Len8 is also used to close many
            ' other English messages in this module. In the desktop-location, e-mail and several
            ' other messages it closes the Dutch text as well, so editing it affects all of them.
            Return CStr(StringTable.rag()) & strText & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoUserNoRemoteDesktop(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.rab()) & strText & CStr(StringTable.rac())
            End If
            Return CStr(StringTable.rad()) & strText & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRDPWaitForConfirmation As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzz())
            End If
            Return CStr(StringTable.raa())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesClientAbortedSession(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The same closing fragment kfy ends both language versions of this message and of
                ' the connected-to-domain message.
                Return CStr(StringTable.qzx()) & strText & CStr(StringTable.kfy())
            End If
            Return CStr(StringTable.qzy()) & strText & CStr(StringTable.kfy())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesClientrejectedSession As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzv())
            End If
            Return CStr(StringTable.qzw())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesClientIsLocked(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzs()) & strText & CStr(StringTable.qzt())
            End If
            ' Only the closing fragment differs between the two languages. The opening qzs is
            ' shared.
            Return CStr(StringTable.qzs()) & strText & CStr(StringTable.qzu())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceslogondatafromthatDomainControllercouldnotberetrieved(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The caller's text comes first, with no leading fragment. An empty argument
                ' therefore produces a message that starts directly with the qzq or qzr text.
                Return strText & CStr(StringTable.qzq())
            End If
            Return strText & CStr(StringTable.qzr())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRetrievingUserInfo As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzo())
            End If
            Return CStr(StringTable.qzp())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesTransFerringClient As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzm())
            End If
            Return CStr(StringTable.qzn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesCreatingStartupIcon As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzk())
            End If
            Return CStr(StringTable.qzl())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesCreatingIcon As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzi())
            End If
            Return CStr(StringTable.qzj())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesSendingInfoMessage As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzg())
            End If
            Return CStr(StringTable.qzh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRemoteControlClientisalreadyinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qze())
            End If
            Return CStr(StringTable.qzf())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletoinstalltheRemoteControlservice As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzc())
            End If
            Return CStr(StringTable.qzd())
        End Get
    End Property

    ''' <summary>
    ''' This short variant returns exactly the same fragments as the long version above. Editing qzc
    ''' or qzd changes both properties.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesUnabletoinstalltheRemoteControlserviceshort As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qzc())
            End If
            Return CStr(StringTable.qzd())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletopushRemoteControlprocess As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qza())
            End If
            Return CStr(StringTable.qzb())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRemoteControlServiceisnotinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyy())
            End If
            Return CStr(StringTable.qyz())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesServiceStartModetemporarilytomanual As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyw())
            End If
            Return CStr(StringTable.qyx())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesServiceStartModeistemporarilysettomanual As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyu())
            End If
            Return CStr(StringTable.qyv())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacescouldnotbedeterminediftheserviceisinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qys())
            End If
            Return CStr(StringTable.qyt())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletostartaRemoteControlSession As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyq())
            End If
            Return CStr(StringTable.qyr())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheserviceisnotinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyo())
            End If
            Return CStr(StringTable.qyp())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheserviceisnotinstalledshort As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qym())
            End If
            Return CStr(StringTable.qyn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheserviceisalreadyadjusted As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyk())
            End If
            Return CStr(StringTable.qyl())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheserviceisdisabledandnottomanual As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyi())
            End If
            Return CStr(StringTable.qyj())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestheservicecouldnotbestarted As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyg())
            End If
            Return CStr(StringTable.qyh())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletotemporarilystarttheservice As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qye())
            End If
            Return CStr(StringTable.qyf())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacestemporarilystartedtheservice As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qyc())
            End If
            Return CStr(StringTable.qyd())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesWaitingForRDPToStart(ByVal strText1 As String,
                                                                 ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The fragments llt and kjj are shared by both languages and by the RDP-user
                ' variant below. Only the opening fragment and the nzg or nzh separator differ.
                Return CStr(StringTable.qya()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.nzg()) & strText3 & CStr(StringTable.kjj())
            End If
            Return CStr(StringTable.qyb()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.nzh()) & strText3 & CStr(StringTable.kjj())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesWaitingForRDPUserToStart(ByVal strText1 As String,
                                                                     ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxy()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.nzg()) & strText3 & CStr(StringTable.kjj())
            End If
            Return CStr(StringTable.qxz()) & strText1 & CStr(StringTable.llt()) & strText2 & CStr(StringTable.nzh()) & strText3 & CStr(StringTable.kjj())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRetrievingSystemDirectory As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxw())
            End If
            Return CStr(StringTable.qxx())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesRetrievingDesktopLocation(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxu()) & strText1 & CStr(StringTable.ReadTextSlice220798Len8())
            End If
            Return CStr(StringTable.qxv()) & strText1 & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNoRemoteDesktopuser(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxq()) & strText1 & CStr(StringTable.qxr())
            End If
            Return CStr(StringTable.qxs()) & strText1 & CStr(StringTable.qxt())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIsNoUser(ByVal strText1 As String, ByVal strText2 As String
                                                     ) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The opening fragment kin is shared by both languages. It is also used as a
                ' leading piece in several other messages and as the closing piece of the
                ' remote-control subject text.
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.qxn()) & strText2 & CStr(StringTable.qxo())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.qxp()) & strText2 & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIsRoaminProfile(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.qxl())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.qxm())
        End Get
    End Property


    Public ReadOnly Property strFrInterfacesUnabletoretrieveSystemDirectory(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxi()) & strText1 & CStr(StringTable.qxj())
            End If
            Return CStr(StringTable.qxk()) & strText1 & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnabletoretrieveDesktopLocation(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxf()) & strText1 & CStr(StringTable.qxg())
            End If
            Return CStr(StringTable.qxh()) & strText1 & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesClientCouldNotBePushed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxa()) & strText1 & CStr(StringTable.qxd())
            End If
            Return CStr(StringTable.qxc()) & strText1 & CStr(StringTable.qxe())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesClientCouldNotBePushedShort(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qxa()) & strText1 & CStr(StringTable.qxb())
            End If
            Return CStr(StringTable.qxc()) & strText1 & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconMailedAsZipFile(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qww()) & strText1 & CStr(StringTable.qwx())
            End If
            Return CStr(StringTable.qwy()) & strText1 & CStr(StringTable.qwz())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconZippedAndReady As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qwu())
            End If
            Return CStr(StringTable.qwv())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesProfileLocated(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qwq()) & strText1 & CStr(StringTable.qwr())
            End If
            Return CStr(StringTable.qws()) & strText1 & CStr(StringTable.qwt())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesStartaRemoteControlsessionSubject(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Here kin closes the subject line, while in other messages the same fragment
                ' opens the text. Any change to it shows up at both positions.
                Return CStr(StringTable.qwo()) & strText1 & CStr(StringTable.kin())
            End If
            Return CStr(StringTable.qwp()) & strText1 & CStr(StringTable.kin())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconBody As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qwm())
            End If
            Return CStr(StringTable.qwn())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconCouldNotBeCreated(ByVal strText1 As String,
                                                  ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qwj()) & strText1 & CStr(StringTable.pcz()) & strText2 & CStr(StringTable.qwk())
            End If
            ' The English closing fragment qvy is also the English ending of the notifying-message
            ' error, so the two messages always end identically.
            Return CStr(StringTable.qwl()) & strText1 & CStr(StringTable.pdb()) & strText2 & CStr(StringTable.qvy())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesIconNotCreated As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qwh())
            End If
            Return CStr(StringTable.qwi())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesUnableToZipIcon As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qwf())
            End If
            Return CStr(StringTable.qwg())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesEmailNotSend(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qwd()) & strText1 & CStr(StringTable.ReadTextSlice220798Len8())
            End If
            Return CStr(StringTable.qwe()) & strText1 & CStr(StringTable.ReadTextSlice220798Len8())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesDoubleClickToStartSession(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvz()) & strText1 & CStr(StringTable.qwa())
            End If
            Return CStr(StringTable.qwb()) & strText1 & CStr(StringTable.qwc())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesNotifyingMessageCouldNotBeSent(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvv()) & strText1 & CStr(StringTable.qvw())
            End If
            Return CStr(StringTable.qvx()) & strText1 & CStr(StringTable.qvy())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacesInfoName(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The caller's name comes first, followed by the localized plural object-type word
                ' in the middle of the sentence.
                Return strText1 & CStr(StringTable.qvr()) & ObjectTypeStrings.strFrPopularObjTypeObjects & CStr(StringTable.qvs())
            End If
            Return strText1 & CStr(StringTable.qvt()) & ObjectTypeStrings.strFrPopularObjTypeObjects & CStr(StringTable.qvu())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceApplicationDataloadedsuccessfully As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvp())
            End If
            Return CStr(StringTable.qvq())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUnabletoloadApplicationData As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvn())
            End If
            Return CStr(StringTable.qvo())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSTARTINGAPPLICATION As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvl())
            End If
            Return CStr(StringTable.qvm())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceApplicationinitializedsuccessfully As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvj())
            End If
            Return CStr(StringTable.qvk())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceLicenseCodeisinstalled As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvh())
            End If
            Return CStr(StringTable.qvi())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDomaincouldnotbecontacted(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The Dutch closing fragment qvf is shared with the DomainOf variant below, and
                ' the English closing ptu is shared the same way. Only the opening fragments tell
                ' the two messages apart.
                Return CStr(StringTable.phw()) & strText & CStr(StringTable.qvf())
            End If
            Return CStr(StringTable.phz()) & strText & CStr(StringTable.ptu())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDomainOfcouldnotbecontacted(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qve()) & strText & CStr(StringTable.qvf())
            End If
            Return CStr(StringTable.qvg()) & strText & CStr(StringTable.ptu())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceConnectedtodomain(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return CStr(StringTable.qvc()) & strText & CStr(StringTable.kfy())
            End If
            Return CStr(StringTable.qvd()) & strText & CStr(StringTable.kfy())
        End Get
    End Property

    Public ReadOnly Property strFrInterfacePasswordsarenotlogged(ByVal strText1 As String,
                                                 ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' This message interleaves five localized words and two caller texts. Both
                ' branches insert them in the same order: password word, strText1, strText2,
                ' passwords word, event viewer word. The separators around each value differ per
                ' language.
                Return CStr(StringTable.pgt()) & LocalizedStrings.strFrPassword & CStr(StringTable.pce()) & strText1 & CStr(StringTable.ozn()) & strText2 & CStr(StringTable.qtl()) & ObjectTypeStrings.strFrPopularObjTypePasswords & CStr(StringTable.qtm()) & ObjectTypeStrings.strFrPopularObjTypeEventviewer & CStr(StringTable.qtn())
            End If
            Return CStr(StringTable.pgv()) & LocalizedStrings.strFrPassword & CStr(StringTable.pcg()) & strText1 & CStr(StringTable.ozr()) & strText2 & CStr(StringTable.qto()) & ObjectTypeStrings.strFrPopularObjTypePasswords & CStr(StringTable.qvb()) & ObjectTypeStrings.strFrPopularObjTypeEventviewer & CStr(StringTable.qtq())
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceObjectdoesnolongerexist(ByVal strText1 As String,
                                                   ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' The closing fragment ozh is identical in both languages. The deleted-object type
                ' word always sits between the two caller texts.
                Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.quz()) & PopularObjectTypes.strFrPopularObjTypeDelObject & CStr(StringTable.pyy()) & strText2 & CStr(StringTable.ozh())
            End If
            Return CStr(StringTable.kin()) & strText1 & CStr(StringTable.qva()) & PopularObjectTypes.strFrPopularObjTypeDelObject & CStr(StringTable.pza()) & strText2 & CStr(StringTable.ozh())
        End Get
    End Property

#End Region

End Module
End Namespace

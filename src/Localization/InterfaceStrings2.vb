' Builds the program's user-interface texts as read-only module properties. Each property picks
' one of two sets of StringTable fragments by a language flag on Helpers.AppHelper and joins them
' with the & operator. Most properties test IsDutchInterface, but strFrInterfaceRemoteDesktop
' tests IsDutchMenus, and the icon-security and listen-port texts test IsDutchWMI. Object-type
' nouns come from ObjectTypeStrings or PopularObjectTypes, and a few texts splice in live values
' such as the license count or the three configured ports. Nothing is cached, so every read
' re-evaluates the flag and the inserted values, and a language switch shows on the next read.
Imports System.DirectoryServices
Imports System.DirectoryServices.Protocols
Imports System.Reflection

Namespace Localization

Partial Module InterfaceStrings2

#Region "Answers to questions"
    ''' <summary>
    ''' Parameterized read-only property, called as strFrInterfaceBulkModify(text). The argument
    ''' goes between a language-specific lead fragment and BulkModifySuffix, which both languages
    ''' share. The &amp; operator treats Nothing as an empty string, so a Nothing argument yields
    ''' just the two fragments rather than an exception.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceBulkModify(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.BulkModifyNl & strText1 & StringTable.BulkModifySuffix
            Else
                Return StringTable.BulkModifyEn & strText1 & StringTable.BulkModifySuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Takes two inserted texts, each followed by a language-specific fragment. The order is fixed
    ''' as strText1 then strText2 in both languages, so callers must pass them in that order.
    ''' TextEndSuffix closes both variants.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceBulkImportsto(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText185482Len32 & strText1 & StringTable.ReadText88148Len16 & strText2 _
                    & StringTable.TextEndSuffix
            Else
                Return StringTable.ReadText44656Len26 & strText1 & StringTable.ReadText220786Len12 & strText2 _
                    & StringTable.TextEndSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reuses the lead fragments of strFrInterfaceBulkModify. Instead of BulkModifySuffix it
    ''' appends a connector common to both languages, then the second argument, then TextEndSuffix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceBulkModifysin(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.BulkModifyNl & strText1 & StringTable.ReadText144940Len12 & strText2 _
                    & StringTable.TextEndSuffix
            Else
                Return StringTable.BulkModifyEn & strText1 & StringTable.ReadText144940Len12 & strText2 _
                    & StringTable.TextEndSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch text embeds both the singular and the plural member noun from ObjectTypeStrings,
    ''' joined by MemberMembersJoiner. The other branch embeds only the singular. In both, the
    ''' caller's strText1 comes last before TargetSuffix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddmembersto(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AddPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.MemberMembersJoiner & ObjectTypeStrings.strFrPopularObjTypeMembers _
                    & StringTable.ReadText128644Len20 & strText1 & StringTable.TargetSuffix
            Else
                Return StringTable.AddMembersPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMember _
                    & StringTable.ReadText182874Len16 & strText1 & StringTable.TargetSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Single-member variant: the singular member noun sits between the lead and the connector. The
    ''' endings differ by language: Dutch closes with CopyOrMoveSuffixNl, while the other branch
    ''' closes with the TargetSuffix also used by strFrInterfaceAddmembersto.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCopyOrMoveMember(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CopyOrMoveMemberNl & ObjectTypeStrings.strFrPopularObjTypeMember _
                    & StringTable.CopyOrMoveToNl & strText1 & StringTable.CopyOrMoveSuffixNl
            Else
                Return StringTable.CopyOrMoveMemberEn & ObjectTypeStrings.strFrPopularObjTypeMember _
                    & StringTable.CopyOrMoveToEn & strText1 & StringTable.TargetSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Plural twin of strFrInterfaceCopyOrMoveMember. It keeps the same connectors and endings and
    ''' only swaps in the plural lead and the plural member noun, so edits to one of the two texts
    ''' usually need mirroring in the other.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCopyOrMoveMembers(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CopyOrMoveMembersNl & ObjectTypeStrings.strFrPopularObjTypeMembers _
                    & StringTable.CopyOrMoveToNl & strText1 & StringTable.CopyOrMoveSuffixNl
            Else
                Return StringTable.CopyOrMoveMembersEn & ObjectTypeStrings.strFrPopularObjTypeMembers _
                    & StringTable.CopyOrMoveToEn & strText1 & StringTable.TargetSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' One argument wrapped by a per-language lead fragment and the shared TextEndSuffix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGenerateaPrimaryAccessTokenReport(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText213238Len98 & strText1 & StringTable.TextEndSuffix
            Else
                Return StringTable.ReadText211596Len90 & strText1 & StringTable.TextEndSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds a count line in this order: strText1, a space, the profile-group noun, a space and
    ''' the member noun(s), a fragment, the license total from
    ''' Helpers.AppHelper.AppLicProps.IntNrOfLicenses, another fragment, then strText2. For example,
    ''' strText1 = "12", IntNrOfLicenses = 50 and strText2 = "38" give "12" &amp; SpaceText &amp;
    ''' group noun &amp; ... &amp; "50" &amp; ... &amp; "38". Both arguments are inserted as given,
    ''' and no arithmetic happens here.
    ''' </summary>
    Public ReadOnly Property strFrInterfacetotallicensesremaininglicenses(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                ' Dutch inserts the singular and plural member nouns joined by
                ' MemberMembersJoiner, while the English branch has only the singular. The license
                ' count is joined with & and so needs no explicit ToString.
                Return strText1 & StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeMember _
                    & StringTable.MemberMembersJoiner & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.ReadText320094Len52 & Helpers.AppHelper.AppLicProps.IntNrOfLicenses _
                    & StringTable.ReadText136364Len36 & strText2
            Else
                Return strText1 & StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeMember _
                    & StringTable.ReadText173340Len40 & Helpers.AppHelper.AppLicProps.IntNrOfLicenses _
                    & StringTable.ReadText172456Len42 & strText2
            End If
        End Get
    End Property
#End Region


    ''' <summary>
    ''' Argument-free property returning one StringTable fragment per language, with nothing spliced
    ''' in.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceReset() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText54784Len14
            Else
                Return StringTable.ResetEn
            End If

        End Get
    End Property
    ''' <summary>
    ''' The computer noun comes from PopularObjectTypes rather than ObjectTypeStrings and leads the
    ''' text in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceComputerLocalSIDsinToken() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadText205154Len42
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadText132520Len40
            End If

        End Get
    End Property
    ''' <summary>
    ''' Fixed fragment in either language. Unlike the computer-local variant above, no object-type
    ''' noun is inserted.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSIDHistorySIDsinToken() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText69316Len52
            Else
                Return StringTable.ReadText70934Len50

            End If

        End Get

    End Property
    Public ReadOnly Property strFrInterfaceDomainSIDsinToken() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText203500Len40
            Else
                Return StringTable.ReadText202792Len40
            End If

        End Get

    End Property
    ''' <summary>
    ''' The two languages are built differently. Dutch puts the membership noun from
    ''' ObjectTypeStrings in front of a fragment, while the other branch returns one fixed fragment.
    ''' A change to the membership noun therefore only affects the Dutch text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMemberAppearance() As String

        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return "" & ObjectTypeStrings.strFrPopularObjTypeMembership & StringTable.ReadText23996Len18
            Else
                Return StringTable.ReadText117132Len34

            End If

        End Get

    End Property
    ''' <summary>
    ''' Five pieces: a lead fragment, the computer noun, a middle fragment, the user noun and a
    ''' closing fragment, with both nouns from PopularObjectTypes. strFrInterfaceFindCurrentUserin
    ''' reuses the first four pieces per language, so changing them here changes both texts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceFindCurrentUser() As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText15630Len28 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadText200570Len30 & PopularObjectTypes.strFrPopularObjTypeUser _
                    & StringTable.DecodeText48208Len24
            Else
                Return StringTable.ReadText14400Len28 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadText199376Len12 & PopularObjectTypes.strFrPopularObjTypeUser _
                   & StringTable.DecodeText39338Len32

            End If

        End Get
    End Property
    ''' <summary>
    ''' Same opening as strFrInterfaceSpaceFindCurrentUser, but in place of its closing fragment it
    ''' appends a per-language connector, the caller's strText1 and TextEndSuffix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFindCurrentUserin(strText1 As String) As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText15630Len28 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadText200570Len30 & PopularObjectTypes.strFrPopularObjTypeUser _
                    & StringTable.ReadText163782Len34 & strText1 & StringTable.TextEndSuffix
            Else
                Return StringTable.ReadText14400Len28 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadText199376Len12 & PopularObjectTypes.strFrPopularObjTypeUser _
                   & StringTable.ReadText197454Len42 & strText1 & StringTable.TextEndSuffix

            End If

        End Get
    End Property
    ''' <summary>
    ''' Starts with StringTable.SpaceText in both languages. The plural computer and user nouns come
    ''' from ObjectTypeStrings, and only the connector between them differs by language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceComputersandtheircurrentusers() As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ReadText123008Len56 _
                    & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            Else
                Return StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.AndTheirCurrentEn _
                    & ObjectTypeStrings.strFrPopularObjTypeUsers & ""

            End If

        End Get
    End Property
    ''' <summary>
    ''' Extends strFrInterfaceSpaceComputersandtheircurrentusers with InTextConnector, strText1 and
    ''' TextEndSuffix. All three additions are shared by both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceComputersandtheircurrentusersin(strText1 As String) As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ReadText123008Len56 _
                    & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.InTextConnector & strText1 & StringTable.TextEndSuffix
            Else
                Return StringTable.SpaceText & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.AndTheirCurrentEn _
                    & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.InTextConnector & strText1 & StringTable.TextEndSuffix

            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceAnerrorhasoccurred() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText194080Len52
            Else
                Return StringTable.ReadText193116Len44
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceInformation() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.InformationNl
            Else
                Return StringTable.ReadTextSlice21494Len24
            End If

        End Get

    End Property
    ''' <summary>
    ''' Lead fragment plus the domain global group noun. The English lead, DecodeText1466Len14, is
    ''' shared with strFrInterfaceCreateDomainUniversalGroup, while Dutch uses CreateNl in both.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCreateDomainGlobalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateNl & ObjectTypeStrings.strFrPopularObjTypeDomainGlobalGroup & ""
            Else
                Return StringTable.DecodeText1466Len14 & ObjectTypeStrings.strFrPopularObjTypeDomainGlobalGroup & ""
            End If

        End Get

    End Property
    ''' <summary>
    ''' Unlike the global-group text, the Dutch variant appends DomainUniversalGroupSuffixNl after
    ''' the noun. The English variant ends at the noun.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCreateDomainUniversalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CreateNl & ObjectTypeStrings.strFrPopularObjTypeDomainUniversalGroup _
                    & StringTable.DomainUniversalGroupSuffixNl
            Else
                Return StringTable.DecodeText1466Len14 & ObjectTypeStrings.strFrPopularObjTypeDomainUniversalGroup & ""
            End If

        End Get

    End Property
    ''' <summary>
    ''' The group noun, taken from PopularObjectTypes, sits between a per-language prefix and a long
    ''' closing fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceHasEmail() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.HasEmailPrefixNl & PopularObjectTypes.strFrPopularObjTypeGroup _
                    & StringTable.ReadText189900Len100
            Else
                Return StringTable.HasEmailPrefixEn & PopularObjectTypes.strFrPopularObjTypeGroup _
                   & StringTable.ReadText74382Len92
            End If

        End Get
    End Property
    ''' <summary>
    ''' The plural group noun from ObjectTypeStrings appears twice, separated by a middle fragment.
    ''' Each language's text is therefore five pieces, and both noun slots change together if the
    ''' noun changes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceIsMixedMode() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText185910Len140 & ObjectTypeStrings.strFrPopularObjTypeGroups _
                    & StringTable.ReadText183670Len26 & ObjectTypeStrings.strFrPopularObjTypeGroups _
                    & StringTable.ReadText146318Len146
            Else
                Return StringTable.ReadText180996Len140 & ObjectTypeStrings.strFrPopularObjTypeGroups _
                    & StringTable.ReadText139964Len42 & ObjectTypeStrings.strFrPopularObjTypeGroups _
                    & StringTable.ReadText177742Len108
            End If

        End Get

    End Property
    Public ReadOnly Property strFrInterfaceFillTextboxes() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText137648Len62
            Else
                Return StringTable.ReadText175256Len68
            End If

        End Get
    End Property
    ''' <summary>
    ''' Names two group types in a fixed order: the domain local group noun, the language's AndNl or
    ''' AndEn connector, then the domain global group noun, followed by a closing fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGroupSameName() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.GroupSameNamePrefixNl & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup _
                    & StringTable.AndNl & ObjectTypeStrings.strFrPopularObjTypeDomainGlobalGroup _
                    & StringTable.ReadText173824Len68
            Else
                Return StringTable.GroupSameNamePrefixEn & ObjectTypeStrings.strFrPopularObjTypeDomainLocalGroup _
                    & StringTable.AndEn & ObjectTypeStrings.strFrPopularObjTypeDomainGlobalGroup _
                    & StringTable.ReadText171850Len54
            End If

        End Get

    End Property
    Public ReadOnly Property strFrInterfaceConversionsucceeded() As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText94168Len38
            Else
                Return StringTable.ReadText169460Len42
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceConversionFailed() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText47830Len296
            Else
                Return StringTable.ReadText123836Len274

            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceEnter() As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText156972Len14
            Else
                Return StringTable.ReadText998Len10
            End If

        End Get
    End Property
    ''' <summary>
    ''' The computer noun from PopularObjectTypes is placed between EnterPrefixNl or EnterPrefixEn
    ''' and a per-language closing fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEnterComputerNameDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return StringTable.EnterPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer _
                    & StringTable.ReadText156138Len76
            Else
                Return StringTable.EnterPrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer _
                    & StringTable.ReadText154680Len70
            End If

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceFind() As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DecodeText34740Len8
            Else
                Return StringTable.DecodeText2678Len8
            End If

        End Get
    End Property


    Public ReadOnly Property strFrInterfaceChangePorts() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText153108Len24
            Else
                Return StringTable.ReadText152306Len24
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceConnect() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DecodeText10562Len18
            Else
                Return StringTable.DecodeText4754Len14
            End If

        End Get
    End Property
    ''' <summary>
    ''' Selects by Helpers.AppHelper.IsDutchMenus, not IsDutchInterface. This text follows the menu
    ''' language setting and can differ in language from the surrounding interface texts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRemoteDesktop() As String
        Get
            If Helpers.AppHelper.IsDutchMenus Then
                Return StringTable.RemoteDesktopNl
            Else
                Return StringTable.RemoteDesktopEn
            End If

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceManualMode() As String

        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText150446Len32
            Else
                Return StringTable.ReadText149064Len22
            End If

        End Get

    End Property
    ''' <summary>
    ''' Selects by IsDutchWMI, the same flag used by strFrInterfaceServiceListenPorts. These two
    ''' texts follow that setting instead of IsDutchInterface.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceIconSecurityType() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.ReadText148836Len28
            Else
                Return StringTable.ReadText148432Len24
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceServiceListenPorts() As String
        Get
            If Helpers.AppHelper.IsDutchWMI Then
                Return StringTable.ReadText147856Len28
            Else
                Return StringTable.ReadText147552Len28
            End If

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSessionRestrictions() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText146464Len36
            Else
                Return StringTable.ReadText107956Len40
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceOnSessionNotify() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText145356Len32
            Else
                Return StringTable.ReadText144980Len28
            End If

        End Get
    End Property
    ''' <summary>
    ''' Lists the three configured ports, read from Helpers.AppHelper on each call, in this order:
    ''' SettingPortOne, CommaSeparator, SettingPortTwo, the language's And connector,
    ''' SettingPortThree. With ports 80, 443 and 3389, the middle reads "80" &amp; CommaSeparator
    ''' &amp; "443" &amp; AndEn &amp; "3389". A changed port setting appears on the next read, and
    ''' the order of the ports is fixed.
    ''' </summary>
    Public ReadOnly Property strFrInterFacePortWillInclude() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText143998Len212 & Helpers.AppHelper.SettingPortOne.ToString _
                    & StringTable.CommaSeparator & Helpers.AppHelper.SettingPortTwo.ToString & StringTable.AndNl _
                    & Helpers.AppHelper.SettingPortThree.ToString & StringTable.ReadText100976Len34
            Else
                Return StringTable.ReadText55738Len188 & Helpers.AppHelper.SettingPortOne.ToString _
                    & StringTable.CommaSeparator & Helpers.AppHelper.SettingPortTwo.ToString & StringTable.AndEn _
                    & Helpers.AppHelper.SettingPortThree.ToString & StringTable.ReadText96388Len28
            End If

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoFilesToCopy() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText135032Len146
            Else
                Return StringTable.ReadText131890Len154
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterFaceSecurityTypeText() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText186446Len312
            Else
                Return StringTable.ReadText122302Len276
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterFaceFromDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText116998Len8
            Else
                Return StringTable.ReadText116832Len10
            End If

        End Get
    End Property
    Public ReadOnly Property strfrToIncludingDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText116670Len22
            Else
                Return StringTable.ReadText116376Len34
            End If

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnSessionEnd() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText115898Len32
            Else
                Return StringTable.ReadText115412Len28
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceCancel() As String
        Get

            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText181260Len16
            Else
                Return StringTable.ReadText36620Len12
            End If

        End Get
    End Property
    ''' <summary>
    ''' The membership noun from ObjectTypeStrings follows DeleteNl or DeleteEn, with no closing
    ''' fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDeletemembership() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DeleteNl & ObjectTypeStrings.strFrPopularObjTypeMembership
            Else
                Return StringTable.DeleteEn & ObjectTypeStrings.strFrPopularObjTypeMembership
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSend() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText114120Len8
            Else
                Return StringTable.ReadText362Len8
            End If


        End Get
    End Property
    Public ReadOnly Property strFrInterfaceMessageDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText113728Len16
            Else
                Return StringTable.ReadText113442Len16
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceConnectionDataDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText322494Len30
            Else
                Return StringTable.ReadText112590Len32
            End If

        End Get
    End Property

    ''' <summary>
    ''' The container noun comes from PopularObjectTypes. The lead and closing fragments are both
    ''' per language, and no fragment is shared between the branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRightclickContainerP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.RightClickNl & PopularObjectTypes.strFrPopularObjTypeContainer _
                    & StringTable.ReadText110908Len24
            Else
                Return StringTable.ReadText67458Len34 & PopularObjectTypes.strFrPopularObjTypeContainer _
                   & StringTable.ReadText110038Len22
            End If

        End Get

    End Property
    Public ReadOnly Property strFrInterfaceOptions() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.DecodeText4040Len12
            Else
                Return StringTable.DecodeText2338Len14
            End If

        End Get

    End Property
    ''' <summary>
    ''' Puts the plural directories noun between a lead and a closing fragment. The Dutch closing
    ''' piece is ShowObsoleteSuffixNl.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceShowObsolete() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText65478Len30 & ObjectTypeStrings.strFrPopularObjTypeDirectories _
                    & StringTable.ShowObsoleteSuffixNl
            Else
                Return StringTable.ReadText107792Len20 & ObjectTypeStrings.strFrPopularObjTypeDirectories _
                    & StringTable.ReadText107448Len36
            End If

        End Get

    End Property
    Public ReadOnly Property strFrInterfaceDoNotCalculate() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText106530Len126
            Else
                Return StringTable.ReadText59400Len112
            End If

        End Get

    End Property
    ''' <summary>
    ''' Builds on LocalizedStrings.strFrCanbedeleted, so this text follows whatever that property
    ''' returns, with a short per-language fragment appended.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnlyListDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "" & LocalizedStrings.strFrCanbedeleted & StringTable.ReadText100832Len12
            Else
                Return "" & LocalizedStrings.strFrCanbedeleted & StringTable.ReadText11052Len10
            End If

        End Get
    End Property

    ''' <summary>
    ''' Folder noun, a per-language middle fragment, the username noun, then a closing fragment.
    ''' strFrInterfaceNotExistAsUsername shares the first three pieces of each language and differs
    ''' only in the ending.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNotExistInAnyDomain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText99610Len46 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText52868Len44
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText51690Len48 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText265628Len40
            End If

        End Get
    End Property
    ''' <summary>
    ''' Both branches end with the same StringTable.ReadText41620Len14, so only the middle fragment
    ''' varies by language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNotExistAsUsername() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText99610Len46 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText41620Len14
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText51690Len48 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText41620Len14
            End If

        End Get

    End Property

    ''' <summary>
    ''' The three UsernameIsNot texts share the same per-language opening (folder noun, fragment,
    ''' username noun) and differ only in the final fragment. A change to the opening belongs in all
    ''' three.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUsernameIsNotOwner() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText95892Len20 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText95536Len40
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText94680Len18 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText94274Len26
            End If


        End Get
    End Property
    Public ReadOnly Property strFrInterfaceUsernameIsNotEnabled() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText95892Len20 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText93734Len34
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText94680Len18 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                   & StringTable.ReadText93062Len30
            End If

        End Get

    End Property
    Public ReadOnly Property strFrInterfaceUsernameIsNotActive() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText95892Len20 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText92428Len64
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText94680Len18 & ObjectTypeStrings.strFrPopularObjTypeUsername _
                    & StringTable.ReadText298796Len54
            End If

        End Get

    End Property
    ''' <summary>
    ''' Folder noun from PopularObjectTypes followed by one per-language fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFolderNotWrittenToSinceDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText89684Len70
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeFolder & StringTable.ReadText88356Len62
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceCanbeDeletedDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText86266Len44
            Else
                Return StringTable.ReadText85690Len30
            End If

        End Get
    End Property

    Public ReadOnly Property strFrInterfaceTotalCheckedDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText39228Len34
            Else
                Return StringTable.ReadText84576Len28
            End If

        End Get
    End Property
    ''' <summary>
    ''' Both branches return StringTable.ReadText37868Len22, so the result does not depend on
    ''' IsDutchInterface.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePercentageDP() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText37868Len22
            Else
                Return StringTable.ReadText37868Len22
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceGain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText82794Len10
            Else
                Return StringTable.ReadText37322Len8
            End If

        End Get
    End Property


    ''' <summary>
    ''' Both branches return StringTable.StopText. The flag is still read but has no effect on the
    ''' result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceStop() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.StopText
            Else
                Return StringTable.StopText
            End If

        End Get
    End Property
    ''' <summary>
    ''' File noun from ObjectTypeStrings after LoadNl or LoadEn.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLoadFile() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.LoadNl & ObjectTypeStrings.strFrPopularObjTypeFile & ""
            Else
                Return StringTable.LoadEn & ObjectTypeStrings.strFrPopularObjTypeFile & ""
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceRun() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText26162Len12
            Else
                Return StringTable.ReadText8336Len6
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceEntireSubtree() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText81454Len24
            Else
                Return StringTable.ReadText81110Len28
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceImport() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText34582Len18
            Else
                Return StringTable.ReadText34582Len12
            End If

        End Get
    End Property
    ''' <summary>
    ''' The English branch reads a GetSlice member and Dutch reads a ReadText member. The selection
    ''' is still the single IsDutchInterface test.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceModify() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText33868Len20
            Else
                Return StringTable.GetSlice16832Len12
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceAdd() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AddNl
            Else
                Return StringTable.AddEn
            End If

        End Get
    End Property
    ''' <summary>
    ''' Only the Dutch text is composed, from AddPrefixNl, the folder noun and
    ''' AddFolderNameSuffixNl; the other branch is one fixed fragment. A change to the folder noun
    ''' therefore reaches only the Dutch text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddOldername() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.AddPrefixNl & PopularObjectTypes.strFrPopularObjTypeFolder _
                    & StringTable.AddFolderNameSuffixNl
            Else
                Return StringTable.ReadText77144Len30

            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceNaming() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText75970Len20
            Else
                Return StringTable.ReadText130478Len12
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceComment() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.CommentNl
            Else
                Return StringTable.CommentEn
            End If

        End Get
    End Property

    ''' <summary>
    ''' The Dutch text wraps the plural users noun in a lead and a closing fragment.
    ''' strFrInterfaceOnlythefollowingcomputerscanstartasession reuses both with the computers noun,
    ''' while the other language reads one fixed fragment per property.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnlythefollowinguserscanstartasession() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText75052Len38 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.ReadText23560Len52
            Else
                Return StringTable.ReadText72810Len92
            End If

        End Get
    End Property
    ''' <summary>
    ''' Same Dutch lead and closing as the users variant, with the plural computers noun in between.
    ''' English reads its own fixed fragment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnlythefollowingcomputerscanstartasession() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText75052Len38 & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ReadText23560Len52
            Else
                Return StringTable.ReadText71380Len100
            End If

        End Get
    End Property
    ''' <summary>
    ''' Both languages are fixed fragments here, with no noun inserted.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnlycomputersinthefollowingsubnetscanstartasession() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText23478Len134
            Else
                Return StringTable.ReadText67060Len122
            End If

        End Get
    End Property
    Public ReadOnly Property strFrInterfaceIfauserisloggedonnotify() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.ReadText64254Len86
            Else
                Return StringTable.ReadText62404Len70
            End If

        End Get
    End Property

    ''' <summary>
    ''' Both branches return StringTable.ReadText60620Len16, so the text is the same whichever
    ''' language is set.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTestRun() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then

                Return StringTable.ReadText60620Len16
            Else
                Return StringTable.ReadText60620Len16
            End If

        End Get
    End Property

End Module
End Namespace

' Supplies the caption text for menu entries and one row tooltip, each in Dutch or English. Each
' property reads Helpers.AppHelper.IsDutchMenus when it is read and returns one of two texts. That
' text is either a single StringTable member or a chain of pieces joined with &. A chain mixes
' language-specific StringTable prefixes, connectors and suffixes with object-type names from
' PopularObjectTypes, ObjectTypeStrings, WmiObjectTypes, WmiLabels, LocalizedStrings and
' ObjectStateFlags. The module keeps no state and needs no call order; the language flag is its
' only shared input. Many pieces are reused across captions, so editing one StringTable prefix or
' one type name changes every caption that includes it, in one or both languages.
Namespace Localization
''' <summary>
''' Read-only properties, each returning one menu caption in Dutch or English. As members of a
''' Module they are all Shared, so no instance is ever created. Nothing is cached: every read
''' rebuilds the caption from the current language setting and the current text pieces. A caption a
''' caller stored earlier keeps its old language until the property is read again.
''' </summary>
Module MenuText

    ''' <summary>
    ''' Returns one whole StringTable member per language, with no type name joined in. The caption
    ''' changes only when DecodeText4694Len60 or DecodeText183968Len76 is edited, or when
    ''' IsDutchMenus reports a different value before the next read.
    ''' </summary>
    Public ReadOnly Property strFrMenuChangeRDPService() As String
        Get
            ' The Dutch branch is taken only when IsDutchMenus is True. Every property below
            ' repeats the same test, so they all switch together.
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText4694Len60
            Else
                ' The English member is separate from the Dutch one, so editing either leaves the
                ' other language unchanged. The same holds for each single-piece caption below
                ' whose two branches name different members.
                Return StringTable.DecodeText183968Len76
            End If
        End Get
    End Property
    ''' <summary>
    ''' A plain two-way choice between fixed pieces. strFrMenuSharing, further down, returns the
    ''' shares type name and ignores the language, so these two captions do not follow each other's
    ''' changes.
    ''' </summary>
    Public ReadOnly Property strFrMenuShare() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText8314Len8
            Else
                Return StringTable.DecodeText430Len10
            End If
        End Get
    End Property
    ''' <summary>
    ''' The share name comes from PopularObjectTypes. The suffix comes from the same
    ''' PropertiesSuffixNl and PropertiesSuffixEn members used by strFrMenuListHomeDirectoryProps,
    ''' strFrMenuListProfileProps, strFrMenuHomeShareProps and strFrMenuProfileShareProps, so an
    ''' edit to either suffix reaches all five captions in that language.
    ''' </summary>
    Public ReadOnly Property strFrMenuSharethisFolder() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The empty literals add no text. The & operator already turns a Nothing piece
                ' into "", so a missing share name yields a shorter caption rather than Nothing or
                ' an exception.
                Return "" & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.PropertiesSuffixNl
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.PropertiesSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Two real parts per language: a leading piece chosen by IsDutchMenus and the subfolders type
    ''' name, which both branches read from the same ObjectTypeStrings member. If that member is
    ''' Nothing, the caption is the leading piece alone, not Nothing.
    ''' </summary>
    Public ReadOnly Property strFrMenuShareSubfolders() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Only the leading piece differs between languages. The subfolder type name is
                ' shared, so changing it alters both captions.
                Return StringTable.DecodeText8314Len10 & ObjectTypeStrings.strFrPopularObjTypeSubFolders & ""
            Else
                Return StringTable.DecodeText430Len12 & ObjectTypeStrings.strFrPopularObjTypeSubFolders & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Built like strFrMenuShareSubfolders, but with its own leading pieces for each language.
    ''' Because the subfolders name is shared, renaming that type changes this caption and
    ''' strFrMenuShareSubfolders together in both languages.
    ''' </summary>
    Public ReadOnly Property strFrMenuDeleteSharesonSubfolders() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText1518Len40 & ObjectTypeStrings.strFrPopularObjTypeSubFolders & ""
            Else
                Return StringTable.DecodeText170060Len34 & ObjectTypeStrings.strFrPopularObjTypeSubFolders & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAccessToken() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both branches return the same piece, so this caption does not change with the
                ' language setting.
                Return StringTable.DecodeText41058Len24
            Else
                Return StringTable.DecodeText41058Len24
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch and English both insert the groups name before the members name. The order of the two
    ''' type names is therefore the same in both languages, even though the fixed pieces around them
    ''' differ.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddtothesegroupstheMembersof() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The five pieces are joined with no separator in between, so any spacing around
                ' the two type names must be inside the StringTable pieces. The fixed pieces
                ' differ per language, while the groups and members names are shared.
                Return StringTable.DecodeText181190Len28 & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.DecodeText3162Len8 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.DecodeText211218Len22
            Else
                ' English wraps the two names in DecodeText200890Len26, DecodeText746Len10 and
                ' DecodeText209958Len12. The last two are reused by
                ' strFrMenuAddtothisgrouptheMembersof, so editing them changes both English
                ' captions at once.
                Return StringTable.DecodeText200890Len26 & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.DecodeText746Len10 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.DecodeText209958Len12
            End If
        End Get
    End Property
    ''' <summary>
    ''' Here the members name comes first and the groups name second, the reverse of
    ''' strFrMenuAddtothesegroupstheMembersof. A caller choosing between the two captions gets the
    ''' two type names in opposite positions.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddtheMembersofthesegroupsto() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch joins the members and groups names with ConnectorOfNl, while English puts
                ' a fixed piece of its own between them.
                Return StringTable.DecodeText209720Len16 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.ConnectorOfNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.DecodeText207784Len22
            Else
                ' The English connector between members and groups is DecodeText200650Len20, not
                ' ConnectorOfEn. Editing ConnectorOfEn therefore changes
                ' strFrMenuAddtheMembersofthisgroupto but leaves this English caption as it is.
                Return StringTable.DecodeText207452Len16 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.DecodeText200650Len20 & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.DecodeText143178Len12
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAddtothisgrouptheMembersof() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The Dutch pieces are the same as in strFrMenuAddtothesegroupstheMembersof, but
                ' the group name comes from PopularObjectTypes. English starts with a different
                ' fixed piece.
                Return StringTable.DecodeText181190Len28 & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.DecodeText3162Len8 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.DecodeText211218Len22
            Else
                ' Apart from the group name, only the opening piece sets this English caption
                ' apart from strFrMenuAddtothesegroupstheMembersof. The connector and closing
                ' pieces are the same members, so edits to them reach both English captions.
                Return StringTable.DecodeText143604Len24 & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.DecodeText746Len10 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.DecodeText209958Len12
            End If
        End Get
    End Property
    ''' <summary>
    ''' In both languages the opening and closing pieces match
    ''' strFrMenuAddtheMembersofthesegroupsto. The single group name from PopularObjectTypes
    ''' replaces the plural groups name, and English swaps its connector for ConnectorOfEn.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddtheMembersofthisgroupto() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both languages use their ConnectorOf piece between the members name and the
                ' group name.
                Return StringTable.DecodeText209720Len16 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.ConnectorOfNl & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.DecodeText207784Len22
            Else
                Return StringTable.DecodeText207452Len16 & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.ConnectorOfEn & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.DecodeText143178Len12
            End If
        End Get
    End Property
    ''' <summary>
    ''' If ObjectTypeStrings.strFrPopularObjTypeFolders is Nothing, the Dutch caption becomes
    ''' DecodeText179222Len28 alone. The English caption is unchanged, since its branch never reads
    ''' that member.
    ''' </summary>
    Public ReadOnly Property strFrMenuLoadShares() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The English caption is one fixed piece, so only the Dutch caption follows
                ' changes to the folders type name.
                Return StringTable.DecodeText179222Len28 & ObjectTypeStrings.strFrPopularObjTypeFolders & ""
            Else
                Return StringTable.DecodeText178592Len22
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both languages use the singular computer and user names from PopularObjectTypes. The plural
    ''' captions strFrMenuScanCurrentUsers and strFrMenuForCurrentUsers read the plural names from
    ''' ObjectTypeStrings instead, so renaming a singular type does not reach them.
    ''' </summary>
    Public ReadOnly Property strFrMenuScanCurrentUser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Each language puts its own connector between the computer and user names.
                ' ReadTextSlice1838Len6 is the English connector here and in
                ' strFrMenuForCurrentUser.
                Return StringTable.DecodeText15632Len26 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.DecodeText16666Len24 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.DecodeText48208Len24
            Else
                Return StringTable.DecodeText14402Len26 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadTextSlice1838Len6 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.DecodeText39338Len32
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForCurrentUser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This differs from strFrMenuScanCurrentUser only in the leading piece; everything
                ' after it is identical, so edit the two together.
                Return StringTable.DecodeText174702Len16 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.DecodeText16666Len24 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.DecodeText48208Len24
            Else
                Return StringTable.DecodeText173898Len16 & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadTextSlice1838Len6 & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.DecodeText39338Len32
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuScanCurrentUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This is the plural form of strFrMenuScanCurrentUser, but the order is reversed.
                ' The users name comes before the computers name here, whereas the singular
                ' caption puts computer before user.
                Return StringTable.DecodeText15632Len66 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.DecodeText4898Len10 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                ' English puts DecodeText1626Len8 between the users and computers names, where
                ' Dutch puts DecodeText4898Len10. strFrMenuForCurrentUsers uses the same pair of
                ' connectors, so editing either connector changes both plural captions in that
                ' language.
                Return StringTable.DecodeText14402Len66 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.DecodeText1626Len8 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Together with strFrMenuScanCurrentUsers, this is the plural counterpart of the singular
    ''' ScanCurrentUser and ForCurrentUser captions. All four choose their leading piece by language
    ''' and keep the rest of their structure from the shared connectors and tails.
    ''' </summary>
    Public ReadOnly Property strFrMenuForCurrentUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This differs from strFrMenuScanCurrentUsers only in the leading piece.
                Return StringTable.DecodeText174702Len56 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.DecodeText4898Len10 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.DecodeText173898Len56 & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.DecodeText1626Len8 & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caption has two meaningful parts: the language's GetEffective prefix and the plural
    ''' members name. If the members name is Nothing, only the prefix is shown, because &amp; turns
    ''' Nothing into an empty piece.
    ''' </summary>
    Public ReadOnly Property strFrMenuGetEffectiveMembers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' GetEffectivePrefixNl and GetEffectivePrefixEn open every "get effective" caption
                ' in this file, so editing either changes all of them.
                Return StringTable.GetEffectivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembers & ""
            Else
                Return StringTable.GetEffectivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Extends strFrMenuGetEffectiveMembers with the foreign-domain piece and a second members
    ''' name. strFrMenuDrawMembersIncFDomains and its Space form use the same tail after DrawPrefix,
    ''' so editing IncludingForeignDomainNl or IncludingForeignDomainEn changes both families.
    ''' </summary>
    Public ReadOnly Property strFrMenuGetEffectiveMembersincludingForeignDomainMembers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The members name appears twice in both languages, once after the prefix and once
                ' after the foreign-domain piece.
                Return StringTable.GetEffectivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.IncludingForeignDomainNl & ObjectTypeStrings.strFrPopularObjTypeMembers & ""
            Else
                Return StringTable.GetEffectivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.IncludingForeignDomainEn & ObjectTypeStrings.strFrPopularObjTypeMembers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Seven pieces per language. The security-principal name, WordSeparator, strFrAdMemberOf and
    ''' the groups name are read from the same members in both branches. Only the prefix, the
    ''' same-groups piece and the As suffix follow the language setting.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakethisforeignsecurityprincipalMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This is the shape of every "member of the same groups as" caption: prefix,
                ' object type name, WordSeparator, strFrAdMemberOf, the same-groups piece, the
                ' groups name, then the trailing "as" piece. English picks MakeThisPrefixEn for
                ' one object and MakeThesePrefixEn for several, while Dutch uses
                ' MakeObjectsPrefixNl for both.
                Return StringTable.MakeObjectsPrefixNl & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThisPrefixEn & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch ends with AsTheseNl here, and also in the group, user and computer mirror captions;
    ''' only the contact mirror caption switches to AsThisContactNl. English uses AsThisEn for this
    ''' single object, matching its other singular mirror captions.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisforeignsecurityprincipal() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This is the mirror form. The other object's type comes first and this caption's
                ' own object type comes last, followed by MenuDialogSuffix in both languages.
                ' English chooses AsThisEn or AsTheseEn by the object count in the property name.
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsThisEn & PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' A standalone piece per language. strFrMenuConnecttoAnotherDomain reads its own members, so
    ''' editing these does not change that longer caption.
    ''' </summary>
    Public ReadOnly Property strFrMenuConnect() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText10562Len18
            Else
                Return StringTable.DecodeText4754Len14
            End If
        End Get
    End Property
    ''' <summary>
    ''' A single piece per language with nothing joined to it. The text is exactly the StringTable
    ''' member for the current setting.
    ''' </summary>
    Public ReadOnly Property strFrMenuView() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText24636Len16
            Else
                Return StringTable.DecodeText23262Len8
            End If
        End Get
    End Property
    ''' <summary>
    ''' A standalone word. The longer scan captions, such as strFrMenuScanInformation and
    ''' strFrMenuScanforLocalGroup, start with ScanForPrefixNl or ScanForPrefixEn instead, so
    ''' editing this piece leaves them unchanged.
    ''' </summary>
    Public ReadOnly Property strFrMenuScan() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText322852Len14
            Else
                Return StringTable.DecodeText10596Len8
            End If
        End Get
    End Property
    ''' <summary>
    ''' A standalone piece. The strFrMenuDraw… captions further down begin with DrawPrefixNl or
    ''' DrawPrefixEn, which are separate members. This word and those prefixes therefore stay out of
    ''' step if only one of them is edited.
    ''' </summary>
    Public ReadOnly Property strFrMenuDraw() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText167956Len14
            Else
                Return StringTable.DecodeText1014Len8
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from ComparePrefixNl and ComparePrefixEn, which open
    ''' strFrMenuCompareEffectiveMembers. Changing one of these does not change the other.
    ''' </summary>
    Public ReadOnly Property strFrMenuCompare() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText167562Len18
            Else
                Return StringTable.DecodeText145240Len14
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from ChangeSecurityNl and ChangeSecurityEn, which strFrMenuChangeSecurity uses, so
    ''' the two security captions are edited independently.
    ''' </summary>
    Public ReadOnly Property strFrMenuSecurity() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText17120Len22
            Else
                Return StringTable.DecodeText11676Len16
            End If
        End Get
    End Property
    ''' <summary>
    ''' The longer save captions use SavePrefixNl, SavePrefixEn, SaveUsersPrefixNl or whole members
    ''' of their own. This standalone word is not part of any of them.
    ''' </summary>
    Public ReadOnly Property strFrMenuSave() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText173976Len14
            Else
                Return StringTable.DecodeText13732Len8
            End If
        End Get
    End Property
    ''' <summary>
    ''' Distinct from LoadPrefixNl and LoadPrefixEn. Those open the
    ''' Load…toBulkFunctionforModification captions and strFrMenuLoadFileSystemRightsfromXMLfile, so
    ''' an edit here does not reach them.
    ''' </summary>
    Public ReadOnly Property strFrMenuLoad() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText166744Len10
            Else
                Return StringTable.DecodeText31496Len8
            End If
        End Get
    End Property
    ''' <summary>
    ''' Two fixed members with no joined parts. strFrMenuSettings and strFrMenuApplicationSettings
    ''' read other members, so the three settings-like captions do not share text.
    ''' </summary>
    Public ReadOnly Property strFrMenuOptions() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText4040Len12
            Else
                Return StringTable.DecodeText2338Len14
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from ListPrefixNl, ListPrefixEn and the more specific list prefixes. This word and
    ''' the longer list captions are edited independently.
    ''' </summary>
    Public ReadOnly Property strFrMenuList() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText166386Len14
            Else
                Return StringTable.DecodeText14682Len8
            End If
        End Get
    End Property
    ''' <summary>
    ''' The back and forward captions each pick one whole member per language and share no pieces,
    ''' so editing one leaves the other as it is.
    ''' </summary>
    Public ReadOnly Property strFrMenuBack() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText14528Len10
            Else
                Return StringTable.DecodeText78Len8
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForward() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText165692Len14
            Else
                Return StringTable.DecodeText62964Len14
            End If
        End Get
    End Property
    ''' <summary>
    ''' Language-specific, unlike strFrMenuHelp, which returns HelpText in both branches. Switching
    ''' IsDutchMenus changes this caption but not that one.
    ''' </summary>
    Public ReadOnly Property strFrMenuHelpTopics() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText165290Len32
            Else
                Return StringTable.DecodeText318794Len22
            End If
        End Get
    End Property
    ''' <summary>
    ''' The whole text is held in one StringTable member per language; no type name or separator is
    ''' added.
    ''' </summary>
    Public ReadOnly Property strFrMenuCropToSize() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText164600Len26
            Else
                Return StringTable.DecodeText163758Len24
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFullScreen() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText163064Len30
            Else
                Return StringTable.DecodeText162536Len22
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuUploadFiles() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText162102Len40
            Else
                Return StringTable.DecodeText160580Len28
            End If
        End Get
    End Property
    ''' <summary>
    ''' A single member per language. The column-editing captions further down, such as
    ''' strFrMenuInsertColumntotheRight, read their own members and share nothing with this one.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddRemoveColumns() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText68376Len54
            Else
                Return StringTable.DecodeText61928Len36
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCreateUser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch places the type name between MakeVerbNl and CreateSuffixNl, while English
                ' has only a leading piece. Every strFrMenuCreate… property below follows this
                ' shape, so editing one of these pieces changes all of them.
                Return StringTable.MakeVerbNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.CreateSuffixNl
            Else
                ' The English leading piece DecodeText1466Len14 is shared by the seven English
                ' Create captions from strFrMenuCreateUser through strFrMenuCreateProfile, so one
                ' edit changes all of them. If the user name is Nothing, the English caption is
                ' that piece alone.
                Return StringTable.DecodeText1466Len14 & PopularObjectTypes.strFrPopularObjTypeUser & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The group name is the singular PopularObjectTypes member. The plural groups name used by the
    ''' list captions comes from ObjectTypeStrings and does not affect this caption.
    ''' </summary>
    Public ReadOnly Property strFrMenuCreateGroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeVerbNl & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.CreateSuffixNl
            Else
                Return StringTable.DecodeText1466Len14 & PopularObjectTypes.strFrPopularObjTypeGroup & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCreateContact() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeVerbNl & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.CreateSuffixNl
            Else
                Return StringTable.DecodeText1466Len14 & PopularObjectTypes.strFrPopularObjTypeContact & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The dynamic distribution list name comes from PopularObjectTypes.
    ''' strFrMenuListAllDynamicDistributionLists uses the plural member from ObjectTypeStrings
    ''' instead, so the two names can be changed separately.
    ''' </summary>
    Public ReadOnly Property strFrMenuCreateDynamicDistributionList() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeVerbNl & PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList & StringTable.CreateSuffixNl
            Else
                Return StringTable.DecodeText1466Len14 & PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCreateComputer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeVerbNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.CreateSuffixNl
            Else
                Return StringTable.DecodeText1466Len14 & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The OU name here is PopularObjectTypes.strFrPopularObjTypeOU. The list and bulk captions use
    ''' the plural ObjectTypeStrings.strFrPopularObjTypeOUs, a different member.
    ''' </summary>
    Public ReadOnly Property strFrMenuCreateOrganizationalUnit() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeVerbNl & PopularObjectTypes.strFrPopularObjTypeOU & StringTable.CreateSuffixNl
            Else
                Return StringTable.DecodeText1466Len14 & PopularObjectTypes.strFrPopularObjTypeOU & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCreateProfile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The profile captions put ObjectStateFlags.hgq and a WordSeparator before the
                ' profile group name. strFrMenuProfile, strFrMenuListAllProfiles and
                ' strFrMenuToProfile share this same middle part.
                Return StringTable.MakeVerbNl & ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.CreateSuffixNl
            Else
                ' English has four parts: the shared create piece, ObjectStateFlags.hgq,
                ' WordSeparator and the profile group name, with no closing piece. Dutch adds
                ' CreateSuffixNl as a fifth part.
                Return StringTable.DecodeText1466Len14 & ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from strFrMenuRollBackThisEntry, strFrMenuUndoRollBack and strFrMenuRollSpaceBack.
    ''' Each has its own pair of members, so the four roll-back captions must be edited one by one.
    ''' </summary>
    Public ReadOnly Property strFrMenuRollBack() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText156258Len20
            Else
                Return StringTable.DecodeText53424Len16
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuUndoRollBack() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText156246Len32
            Else
                Return StringTable.DecodeText311542Len26
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from strFrMenuConnecttoAnotherDomain; the two domain captions share no pieces in
    ''' either language.
    ''' </summary>
    Public ReadOnly Property strFrMenuChangeDomain() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText155690Len38
            Else
                Return StringTable.DecodeText310172Len26
            End If
        End Get
    End Property
    ''' <summary>
    ''' strFrMenuFindSpace reads different members in both languages, so the plain and Space forms
    ''' of the find caption are kept apart. If they are meant to match, edit them together.
    ''' </summary>
    Public ReadOnly Property strFrMenuFind() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText34740Len8
            Else
                Return StringTable.DecodeText2678Len8
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFindSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DecodeText34740Len10
            Else
                Return StringTable.DecodeText3170Len10
            End If
        End Get
    End Property
    ''' <summary>
    ''' Distinct from strFrMenuSettings and strFrMenuOptions, which read their own members. Each of
    ''' the three captions can be changed without touching the others.
    ''' </summary>
    Public ReadOnly Property strFrMenuApplicationSettings() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ApplicationSettingsNl
            Else
                Return StringTable.ApplicationSettingsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuVideoTutorials() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.VideoTutorialsNl
            Else
                Return StringTable.VideoTutorialsEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The save captions from here to strFrMenuSaveTreeViewasBitmap each read one whole member per
    ''' language. None of them is built from SavePrefixNl or SavePrefixEn, so edits to those
    ''' prefixes do not reach them.
    ''' </summary>
    Public ReadOnly Property strFrMenuSaveListViewtoTXT() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveListViewToTxtNl
            Else
                Return StringTable.SaveListViewToTxtEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveDrawBoxasBitmap() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveDrawBoxAsBitmapNl
            Else
                Return StringTable.SaveDrawBoxAsBitmapEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveListViewtoXLS() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveListViewToXlsNl
            Else
                Return StringTable.SaveListViewToXlsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveListViewasBitmap() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveListViewAsBitmapNl
            Else
                Return StringTable.SaveListViewAsBitmapEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveTreeViewasBitmap() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveTreeViewAsBitmapNl
            Else
                Return StringTable.SaveTreeViewAsBitmapEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPrint() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both branches return PrintText, so the language setting has no effect here. The
                ' other properties whose two branches name the same piece behave the same way.
                Return StringTable.PrintText
            Else
                Return StringTable.PrintText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Like strFrMenuPrint, both branches name one shared member, PrintListViewText. Only an edit
    ''' to that member changes the text, and the edit applies to both languages.
    ''' </summary>
    Public ReadOnly Property strFrMenuPrintListView() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PrintListViewText
            Else
                Return StringTable.PrintListViewText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the list-view and tree-view print captions beside it, this one reads separate Dutch
    ''' and English members, so only this print caption changes with the language setting.
    ''' </summary>
    Public ReadOnly Property strFrMenuPrintDrawBox() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PrintDrawBoxNl
            Else
                Return StringTable.PrintDrawBoxEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPrintTreeView() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PrintTreeViewText
            Else
                Return StringTable.PrintTreeViewText
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return the same event viewer type name. The open, clear, delete and find event
    ''' viewer captions below carry this same name after their prefixes, so renaming it changes all
    ''' of them.
    ''' </summary>
    Public ReadOnly Property strFrMenuEventViewer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOpenEventViewer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' OpenPrefix is the same in both languages, so the two branches produce identical
                ' text.
                Return StringTable.OpenPrefix & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            Else
                Return StringTable.OpenPrefix & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' ClearPrefixNl and ClearPrefixEn appear only here in this module, in front of the singular
    ''' event viewer name.
    ''' </summary>
    Public ReadOnly Property strFrMenuClearEventViewer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ClearPrefixNl & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            Else
                Return StringTable.ClearPrefixEn & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same DeletePrefixNl and DeletePrefixEn as strFrMenuDeleteSpace,
    ''' strFrMenuDeleteMembership and strFrMenuDeleteMemberships. The Dutch strFrMenuRemoveMember
    ''' also starts with DeletePrefixNl.
    ''' </summary>
    Public ReadOnly Property strFrMenuDeleteEventViewer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeletePrefixNl & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            Else
                Return StringTable.DeletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMergeEventViewers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch places the event viewers name between JoinVerbNl and MergeSuffixNl, while
                ' English uses a single leading piece.
                Return StringTable.JoinVerbNl & ObjectTypeStrings.strFrPopularObjTypeEventviewers & StringTable.MergeSuffixNl
            Else
                ' The English caption puts the plural event viewers name after MergePrefixEn and
                ' adds nothing after it. If that name is Nothing, English gives MergePrefixEn
                ' alone, and Dutch gives JoinVerbNl followed directly by MergeSuffixNl.
                Return StringTable.MergePrefixEn & ObjectTypeStrings.strFrPopularObjTypeEventviewers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' strFrMenuListonAttributeSpace reads ListOnAttributeSpaceNl and ListOnAttributeSpaceEn, which
    ''' are separate members, so the plain and Space forms are edited separately.
    ''' </summary>
    Public ReadOnly Property strFrMenuListonAttribute() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListOnAttributeNl
            Else
                Return StringTable.ListOnAttributeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllProfiles() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' ListAllPrefixNl and ListAllPrefixEn are shared by every strFrMenuListAll…
                ' caption. The Dutch obsolete-user and obsolete-computer captions use them too, so
                ' an edit here reaches all of these.
                Return StringTable.ListAllPrefixNl & ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The list-all captions from here to strFrMenuListAllOrganizationalUnits each take a plural
    ''' name from ObjectTypeStrings and add nothing after it. Their text is therefore the language
    ''' prefix followed directly by that name.
    ''' </summary>
    Public ReadOnly Property strFrMenuListAllPolicies() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypePolicies & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypePolicies & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllServers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeServers & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeServers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The printers caption reads the print queues type name. The remote and local
    ''' users-and-printers captions, both save-printers captions and strFrMenuRemoveNetworkPrinters
    ''' read it too, so renaming it changes all of them.
    ''' </summary>
    Public ReadOnly Property strFrMenuListAllPrinters() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' strFrMenuListAllUsersSpace keeps this exact text and adds WordSeparator at the end. For
    ''' example, if this caption reads "X", that one reads "X" followed by the WordSeparator text.
    ''' </summary>
    Public ReadOnly Property strFrMenuListAllUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllComputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllGroups() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllDynamicDistributionLists() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllContacts() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeContacts & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeContacts & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllOrganizationalUnits() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeOUs & ""
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeOUs & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListLastUserLogons() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' LogonsSuffix is the same in both languages; only the leading piece follows the
                ' setting.
                Return StringTable.ListLastPrefixNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonsSuffix
            Else
                Return StringTable.ListLastPrefixEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonsSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Three parts per language: the general list prefix, the home directory label from
    ''' LocalizedStrings and the properties suffix. strFrMenuListProfileProps has the same shape
    ''' with the profile path label.
    ''' </summary>
    Public ReadOnly Property strFrMenuListHomeDirectoryProps() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListPrefixNl & LocalizedStrings.strFrHomeDirectory & StringTable.PropertiesSuffixNl
            Else
                Return StringTable.ListPrefixEn & LocalizedStrings.strFrHomeDirectory & StringTable.PropertiesSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListHomeDirectoryPropsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This differs from strFrMenuListHomeDirectoryProps only in its suffix, which
                ' comes from the Space forms of the properties pieces.
                Return StringTable.ListPrefixNl & LocalizedStrings.strFrHomeDirectory & StringTable.PropertiesSpaceSuffixNl
            Else
                Return StringTable.ListPrefixEn & LocalizedStrings.strFrHomeDirectory & StringTable.PropertiesSpaceSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListProfileProps() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListPrefixNl & LocalizedStrings.strFrProfilepath & StringTable.PropertiesSuffixNl
            Else
                Return StringTable.ListPrefixEn & LocalizedStrings.strFrProfilepath & StringTable.PropertiesSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Stands to strFrMenuListProfileProps as the home-directory Space caption stands to its plain
    ''' form: only the suffix member differs.
    ''' </summary>
    Public ReadOnly Property strFrMenuListProfilePropsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListPrefixNl & LocalizedStrings.strFrProfilepath & StringTable.PropertiesSpaceSuffixNl
            Else
                Return StringTable.ListPrefixEn & LocalizedStrings.strFrProfilepath & StringTable.PropertiesSpaceSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shares both its prefix and LogonsSuffix with strFrMenuListLastUserLogons. The only
    ''' difference is the singular computer name from PopularObjectTypes in place of the user name.
    ''' </summary>
    Public ReadOnly Property strFrMenuListLastComputerLogons() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListLastPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogonsSuffix
            Else
                Return StringTable.ListLastPrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogonsSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch plain caption uses ListActivePrefixNl, while its Space variant uses
    ''' ListActiveSpacePrefixNl. The two Dutch forms can therefore differ in their opening words as
    ''' well as in the trailing separator.
    ''' </summary>
    Public ReadOnly Property strFrMenuListActiveUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListActivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            Else
                Return StringTable.ListActivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListActiveComputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListActivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.ListActivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The print preview captions read whole members per language and are separate from the print
    ''' captions above, so preview wording and print wording are edited independently.
    ''' </summary>
    Public ReadOnly Property strFrMenuPrintPreviewListView() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PrintPreviewListViewNl
            Else
                Return StringTable.PrintPreviewListViewEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPrintDrawBoxView() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PrintDrawBoxViewNl
            Else
                Return StringTable.PrintDrawBoxViewEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPrintPreviewTreeView() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PrintPreviewTreeViewNl
            Else
                Return StringTable.PrintPreviewTreeViewEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The disabled captions use the same ListDisabledPrefixNl in the plain and Space forms. Here
    ''' the Dutch Space variant differs only by its trailing WordSeparator, unlike the active and
    ''' empty-group Space captions, which switch prefix.
    ''' </summary>
    Public ReadOnly Property strFrMenuListDisabledUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListDisabledPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            Else
                Return StringTable.ListDisabledPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListDisabledComputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListDisabledPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.ListDisabledPrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListObsoleteUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch reuses the list-all prefix and appends ObsoleteSuffixNl after the users
                ' name. English uses the dedicated ListObsoletePrefixEn and appends nothing. The
                ' only piece the two languages share is the type name.
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.ObsoleteSuffixNl
            Else
                Return StringTable.ListObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListObsoleteComputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ObsoleteSuffixNl
            Else
                Return StringTable.ListObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Prefix plus the plural groups name. The Space form switches to ListEmptySpacePrefixNl in
    ''' Dutch only; English keeps this prefix.
    ''' </summary>
    Public ReadOnly Property strFrMenuListEmptyGroups() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListEmptyPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            Else
                Return StringTable.ListEmptyPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListGroupsonMemberCount() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch starts with the general ListPrefixNl and English with ListGroupsPrefixEn.
                ' Both then place the groups and members names around their On connector.
                Return StringTable.ListPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.OnConnectorNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.MemberCountSuffixNl
            Else
                Return StringTable.ListGroupsPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.OnConnectorEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.MemberCountSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The three names are the singular members from PopularObjectTypes.
    ''' strFrMenuAddaPrintertoaUserofthisComputer reuses the same names and AddPrefix pieces but
    ''' different connectors.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddaPrintertoaUserofaComputer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both languages use six pieces: the printer, user and computer names, linked by
                ' the ToAUser and OfAComputer connectors.
                Return StringTable.AddPrefixNl & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.ToAUserNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.OfAComputerNl & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            Else
                Return StringTable.AddPrefixEn & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.ToAUserEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.OfAComputerEn & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' strFrMenuControlDesktop and strFrMenuDistributeControlDesktop read their own members, so
    ''' none of the three desktop captions shares text with another.
    ''' </summary>
    Public ReadOnly Property strFrMenuDesktopControl() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DesktopControlNl
            Else
                Return StringTable.DesktopControlEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return ActiveDirectoryText. strFrMenuLoadActiveDirectoryRightsfromXMLfile does
    ''' not include this member and has its own pieces for each language.
    ''' </summary>
    Public ReadOnly Property strFrMenuActiveDirectory() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ActiveDirectoryText
            Else
                Return StringTable.ActiveDirectoryText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuControlDesktop() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ControlDesktopNl
            Else
                Return StringTable.ControlDesktopEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDistributeControlDesktop() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DistributeControlDesktopNl
            Else
                Return StringTable.DistributeControlDesktopEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Does not reuse the pieces of strFrMenuChangeRDPService, so editing one of the two RDP
    ''' service captions leaves the other as it was.
    ''' </summary>
    Public ReadOnly Property strFrMenuChangeDistributedRDPService() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ChangeDistributedRdpServiceNl
            Else
                Return StringTable.ChangeDistributedRdpServiceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRemoveDistributedRDPService() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RemoveDistributedRdpServiceNl
            Else
                Return StringTable.RemoveDistributedRdpServiceEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return RemoteControlText, so this caption is the same in Dutch and English.
    ''' The remote-system captions below use ToRemotePrefix pieces and do not include it.
    ''' </summary>
    Public ReadOnly Property strFrMenuRemoteControl() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RemoteControlText
            Else
                Return StringTable.RemoteControlText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToRemoteFileSystem() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch uses ToRemoteFilePrefixNl, a separate piece from the ToRemotePrefixNl used
                ' by the other remote captions. English uses ToRemotePrefixEn for all of them.
                Return StringTable.ToRemoteFilePrefixNl & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.SystemSuffixNl
            Else
                Return StringTable.ToRemotePrefixEn & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.SystemSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToRemoteUsersandGroups() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' AndConnector joins the users and groups names. The non-remote
                ' strFrMenuToUsersandGroups uses the same connector after ToPrefix.
                Return StringTable.ToRemotePrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorNl & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            Else
                Return StringTable.ToRemotePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorEn & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same four-part layout as strFrMenuToRemoteUsersandGroups, with the plural print queues name
    ''' in place of the groups name.
    ''' </summary>
    Public ReadOnly Property strFrMenuToRemoteUsersandPrinters() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToRemotePrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorNl & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            Else
                Return StringTable.ToRemotePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorEn & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToRemoteServices() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The services, base services and processes names come from WmiObjectTypes rather
                ' than ObjectTypeStrings.
                Return StringTable.ToRemotePrefixNl & WmiObjectTypes.strFrPopularObjTypeServices & ""
            Else
                Return StringTable.ToRemotePrefixEn & WmiObjectTypes.strFrPopularObjTypeServices & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToRemoteBaseServices() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToRemotePrefixNl & WmiObjectTypes.strFrPopularObjTypeBaseServices & ""
            Else
                Return StringTable.ToRemotePrefixEn & WmiObjectTypes.strFrPopularObjTypeBaseServices & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToRemoteProcesses() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToRemotePrefixNl & WmiObjectTypes.strFrPopularObjTypeProcesses & ""
            Else
                Return StringTable.ToRemotePrefixEn & WmiObjectTypes.strFrPopularObjTypeProcesses & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPingComputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' PingPrefix is shared by both languages, so both branches return the same text.
                Return StringTable.PingPrefix & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.PingPrefix & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Differs from strFrMenuPingComputers only in using the singular computer name from
    ''' PopularObjectTypes. Both branches are identical here too, so the language setting has no
    ''' effect.
    ''' </summary>
    Public ReadOnly Property strFrMenuPingComputer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PingPrefix & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            Else
                Return StringTable.PingPrefix & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForceShutdowns() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch wraps the computers name in ShutdownPrefixNl and ShutdownSuffixNl, while
                ' English uses ForcePrefixEn and ShutdownSuffixEn. The restart and logoff captions
                ' below split the same way.
                Return StringTable.ShutdownPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ShutdownSuffixNl
            Else
                Return StringTable.ForcePrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ShutdownSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch plural and singular shutdown captions differ only in which computer name sits
    ''' between ShutdownPrefixNl and ShutdownSuffixNl.
    ''' </summary>
    Public ReadOnly Property strFrMenuForceShutdown() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ShutdownPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ShutdownSuffixNl
            Else
                Return StringTable.ForcePrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ShutdownSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForceRestarts() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The Dutch restart captions have no suffix, while the English ones end with
                ' RestartSuffixEn.
                Return StringTable.RestartPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.ForcePrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.RestartSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForceRestart() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RestartPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            Else
                Return StringTable.ForcePrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.RestartSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch wraps the plural computers name in LogoffPrefixNl and LogoffSuffixNl. English uses
    ''' ForcePrefixEn with LogoffSuffixEn, the same opening as the English shutdown and restart
    ''' captions.
    ''' </summary>
    Public ReadOnly Property strFrMenuForceLogoffs() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LogoffPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.LogoffSuffixNl
            Else
                Return StringTable.ForcePrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogoffSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForceLogoff() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LogoffPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogoffSuffixNl
            Else
                Return StringTable.ForcePrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogoffSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from strFrMenuLoadMessageFromFile, which reads its own members, so the two message
    ''' captions are edited independently.
    ''' </summary>
    Public ReadOnly Property strFrMenuSendMessage() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SendMessageNl
            Else
                Return StringTable.SendMessageEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return BulkText. The bulk-modify and bulk-import captions use their own prefix
    ''' members and do not contain BulkText.
    ''' </summary>
    Public ReadOnly Property strFrMenuBulk() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkText
            Else
                Return StringTable.BulkText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkModifyUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' BulkModifyPrefix is shared by all five bulk-modify captions; only the type name
                ' changes.
                Return StringTable.BulkModifyPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            Else
                Return StringTable.BulkModifyPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkModifyComputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkModifyPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.BulkModifyPrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkModifyGroups() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkModifyPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            Else
                Return StringTable.BulkModifyPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkModifyContacts() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkModifyPrefixNl & ObjectTypeStrings.strFrPopularObjTypeContacts & ""
            Else
                Return StringTable.BulkModifyPrefixEn & ObjectTypeStrings.strFrPopularObjTypeContacts & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkModifyOrganizationalUnits() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkModifyPrefixNl & ObjectTypeStrings.strFrPopularObjTypeOUs & ""
            Else
                Return StringTable.BulkModifyPrefixEn & ObjectTypeStrings.strFrPopularObjTypeOUs & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkImportUsers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' BulkImportPrefix is shared by all five bulk-import captions; only the type name
                ' changes.
                Return StringTable.BulkImportPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            Else
                Return StringTable.BulkImportPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkImportComputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkImportPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Else
                Return StringTable.BulkImportPrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkImportGroups() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkImportPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            Else
                Return StringTable.BulkImportPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkImportContacts() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkImportPrefixNl & ObjectTypeStrings.strFrPopularObjTypeContacts & ""
            Else
                Return StringTable.BulkImportPrefixEn & ObjectTypeStrings.strFrPopularObjTypeContacts & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBulkImportOrganizationalUnits() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BulkImportPrefixNl & ObjectTypeStrings.strFrPopularObjTypeOUs & ""
            Else
                Return StringTable.BulkImportPrefixEn & ObjectTypeStrings.strFrPopularObjTypeOUs & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch frames the singular computer name with ForPrefixNl and InformationSuffixNl.
    ''' strFrMenuScanInformation uses the same Dutch suffix after ScanForPrefixNl, so editing
    ''' InformationSuffixNl changes both.
    ''' </summary>
    Public ReadOnly Property strFrMenuForInformation() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.InformationSuffixNl
            Else
                ' English ends with ReadTextSlice21494Len24, the same ending
                ' strFrMenuScanInformation uses. Dutch ends with InformationSuffixNl.
                Return StringTable.ForPrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadTextSlice21494Len24
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuScanInformation() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ScanForPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.InformationSuffixNl
            Else
                Return StringTable.ScanForPrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ReadTextSlice21494Len24
            End If
        End Get
    End Property
    ''' <summary>
    ''' The scan-for captions for local group, local user, service and process are each the prefix
    ''' plus one singular name. strFrMenuForLocalGroup and its three neighbours put ForPrefix in
    ''' front of the same four names.
    ''' </summary>
    Public ReadOnly Property strFrMenuScanforLocalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ScanForPrefixNl & PopularObjectTypes.strFrPopularObjTypeLocalGroup & ""
            Else
                Return StringTable.ScanForPrefixEn & PopularObjectTypes.strFrPopularObjTypeLocalGroup & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuScanforLocalUser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ScanForPrefixNl & PopularObjectTypes.strFrPopularObjTypeLocalUser & ""
            Else
                Return StringTable.ScanForPrefixEn & PopularObjectTypes.strFrPopularObjTypeLocalUser & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The service and process names come from WmiObjectTypes, while the local group and local user
    ''' names come from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrMenuScanforService() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ScanForPrefixNl & WmiObjectTypes.strFrPopularObjTypeService & ""
            Else
                Return StringTable.ScanForPrefixEn & WmiObjectTypes.strFrPopularObjTypeService & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuScanforProcess() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ScanForPrefixNl & WmiObjectTypes.strFrPopularObjTypeProcess & ""
            Else
                Return StringTable.ScanForPrefixEn & WmiObjectTypes.strFrPopularObjTypeProcess & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuScanforObsoleteHomeDirectoriesSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch appends ObsoleteSpaceSuffixNl. English moves the obsolete wording into
                ' ScanForObsoletePrefixEn and ends with WordSeparator.
                Return StringTable.ScanForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.ObsoleteSpaceSuffixNl
            Else
                Return StringTable.ScanForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuScanforObsoleteProfileDirectoriesSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ScanForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.ObsoleteSpaceSuffixNl
            Else
                Return StringTable.ScanForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuChangeSecurity() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ChangeSecurityNl
            Else
                Return StringTable.ChangeSecurityEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The one- to five-level depth captions each read a whole member per language. No shared piece
    ''' links their wording.
    ''' </summary>
    Public ReadOnly Property strFrMenuOneleveldeep() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OneLevelDeepNl
            Else
                Return StringTable.OneLevelDeepEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The folder name is the singular PopularObjectTypes member, not the plural folders name that
    ''' strFrMenuLoadShares uses in Dutch.
    ''' </summary>
    Public ReadOnly Property strFrMenuOnlythisfolder() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OnlyThisPrefixNl & PopularObjectTypes.strFrPopularObjTypeFolder & ""
            Else
                Return StringTable.OnlyThisPrefixEn & PopularObjectTypes.strFrPopularObjTypeFolder & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadOrganizationalUnittoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & PopularObjectTypes.strFrPopularObjTypeOU & StringTable.ToBulkSingleSuffixNl
            Else
                ' Dutch ends with ToBulkSingleSuffixNl, whereas every other Load…toBulk caption
                ' ends with ToBulkSuffixNl. English uses ToBulkSuffixEn throughout.
                Return StringTable.LoadPrefixEn & PopularObjectTypes.strFrPopularObjTypeOU & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuGotoRow() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.GoToRowNl
            Else
                Return StringTable.GoToRowEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Although its name resembles the GetEffective captions, it reads one whole member per
    ''' language. It does not use GetEffectivePrefixNl or GetEffectivePrefixEn, so edits to those
    ''' prefixes do not reach it.
    ''' </summary>
    Public ReadOnly Property strFrMenuGetEffectiveRights() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.GetEffectiveRightsNl
            Else
                Return StringTable.GetEffectiveRightsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRollBackThisEntry() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RollBackThisEntryNl
            Else
                Return StringTable.RollBackThisEntryEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuTwolevelsdeep() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.TwoLevelsDeepNl
            Else
                Return StringTable.TwoLevelsDeepEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuThreelevelsdeep() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ThreeLevelsDeepNl
            Else
                Return StringTable.ThreeLevelsDeepEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFourlevelsdeep() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FourLevelsDeepNl
            Else
                Return StringTable.FourLevelsDeepEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFivelevelsdeep() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FiveLevelsDeepNl
            Else
                Return StringTable.FiveLevelsDeepEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The four include and exclude filter captions and the two reset captions come in FS and AD
    ''' pairs, each reading its own members.
    ''' </summary>
    Public ReadOnly Property strFrMenuExcludefromFilterFS() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ExcludeFromFilterFsNl
            Else
                Return StringTable.ExcludeFromFilterFsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuExcludefromFilterAD() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ExcludeFromFilterAdNl
            Else
                Return StringTable.ExcludeFromFilterAdEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuIncludeinFilterFS() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.IncludeInFilterFsNl
            Else
                Return StringTable.IncludeInFilterFsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuIncludeinFilterAD() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.IncludeInFilterAdNl
            Else
                Return StringTable.IncludeInFilterAdEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuResetFs() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ResetFsNl
            Else
                Return StringTable.ResetFsEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' English returns ResetPrefixEn, the member that also opens strFrMenuResetPassword and
    ''' strFrMenuResetPassworddot, so editing that prefix changes this caption as well. Dutch reads
    ''' its own ResetAdNl.
    ''' </summary>
    Public ReadOnly Property strFrMenuResetAD() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ResetAdNl
            Else
                Return StringTable.ResetPrefixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plain delete caption reads DeleteNl or DeleteWordEn. strFrMenuDeleteSpace returns the
    ''' DeletePrefix members that other delete captions build on; the two forms are separate
    ''' members.
    ''' </summary>
    Public ReadOnly Property strFrMenuDelete() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeleteNl
            Else
                Return StringTable.DeleteWordEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the prefix pieces alone, with no type name after them. Its text therefore equals the
    ''' opening of strFrMenuDeleteMembership and of each other caption that starts with
    ''' DeletePrefix.
    ''' </summary>
    Public ReadOnly Property strFrMenuDeleteSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeletePrefixNl
            Else
                Return StringTable.DeletePrefixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMove() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MoveNl
            Else
                Return StringTable.MoveEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plain, Space and DoubleSpace forms read three separate member pairs. Nothing here
    ''' derives one form from another, so keep them in step by hand.
    ''' </summary>
    Public ReadOnly Property strFrMenuOpeninnewWindow() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenInNewWindowNl
            Else
                Return StringTable.OpenInNewWindowEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOpeninnewWindowSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenInNewWindowSpaceNl
            Else
                Return StringTable.OpenInNewWindowSpaceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOpeninnewWindowDoubleSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenInNewWindowDoubleSpaceNl
            Else
                Return StringTable.OpenInNewWindowDoubleSpaceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuConnecttoAnotherDomain() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ConnectToAnotherDomainNl
            Else
                Return StringTable.ConnectToAnotherDomainEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuResetPassword() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch adds PasswordSuffixNl after the password label; English ends with the
                ' label itself.
                Return StringTable.ResetPrefixNl & LocalizedStrings.strFrPassword & StringTable.PasswordSuffixNl
            Else
                Return StringTable.ResetPrefixEn & LocalizedStrings.strFrPassword & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The properties captions for AD, line, SAM, directory and profile each read whole members.
    ''' They do not use PropertiesSuffixNl or PropertiesSuffixEn.
    ''' </summary>
    Public ReadOnly Property strFrMenuAdProperties() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AdPropertiesNl
            Else
                Return StringTable.AdPropertiesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLineProperties() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LinePropertiesNl
            Else
                Return StringTable.LinePropertiesEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only two pieces, with no trailing empty literal. If the membership name is Nothing, the
    ''' result is DeletePrefixNl or DeletePrefixEn alone, the same text strFrMenuDeleteSpace
    ''' returns.
    ''' </summary>
    Public ReadOnly Property strFrMenuDeleteMembership() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeletePrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembership
            Else
                Return StringTable.DeletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembership
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeleteMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeletePrefixNl & ObjectTypeStrings.strFrPopularObjTypeMemberships
            Else
                Return StringTable.DeletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeMemberships
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSamProperties() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SamPropertiesNl
            Else
                Return StringTable.SamPropertiesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDirProperties() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DirPropertiesNl
            Else
                Return StringTable.DirPropertiesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuProfileProperties() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ProfilePropertiesNl
            Else
                Return StringTable.ProfilePropertiesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOpeninWindowsExplorer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenInWindowsExplorerNl
            Else
                Return StringTable.OpenInWindowsExplorerEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plain and Space remote desktop captions read separate members, so one can change without
    ''' the other.
    ''' </summary>
    Public ReadOnly Property strFrMenuOpenRemoteDesktop() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenRemoteDesktopNl
            Else
                Return StringTable.OpenRemoteDesktopEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOpenRemoteDesktopSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenRemoteDesktopSpaceNl
            Else
                Return StringTable.OpenRemoteDesktopSpaceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEditMode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EditModeNl
            Else
                Return StringTable.EditModeEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The help-node captions (add, delete, edit, copy, paste, save settings) and the tutorial-node
    ''' captions after them each read one member per language. The help set and the tutorial set
    ''' share no pieces.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddHelpNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AddHelpNodeNl
            Else
                Return StringTable.AddHelpNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeleteHelpNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeleteHelpNodeNl
            Else
                Return StringTable.DeleteHelpNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEditHelpNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EditHelpNodeNl
            Else
                Return StringTable.EditHelpNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCopyHelpNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.CopyHelpNodeNl
            Else
                Return StringTable.CopyHelpNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPasteHelpNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PasteHelpNodeNl
            Else
                Return StringTable.PasteHelpNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveHelpSettings() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveHelpSettingsNl
            Else
                Return StringTable.SaveHelpSettingsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAddTutorialNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AddTutorialNodeNl
            Else
                Return StringTable.AddTutorialNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeleteTutorialNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeleteTutorialNodeNl
            Else
                Return StringTable.DeleteTutorialNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEditTutorialNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EditTutorialNodeNl
            Else
                Return StringTable.EditTutorialNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCopyTutorialNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.CopyTutorialNodeNl
            Else
                Return StringTable.CopyTutorialNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPasteTutorialNode() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PasteTutorialNodeNl
            Else
                Return StringTable.PasteTutorialNodeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveTutorialSettings() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveTutorialSettingsNl
            Else
                Return StringTable.SaveTutorialSettingsEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Separate from NewPrefixNl and NewPrefixEn, which strFrMenuNewUser and strFrMenuNewGroup use.
    ''' </summary>
    Public ReadOnly Property strFrMenuNew() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.NewNl
            Else
                Return StringTable.NewEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' ExchangeText in both branches. The mailbox captions below read their own per-language
    ''' members and do not include it.
    ''' </summary>
    Public ReadOnly Property strFrMenuExchange() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ExchangeText
            Else
                Return StringTable.ExchangeText
            End If
        End Get
    End Property
    ''' <summary>
    ''' OpenText in both branches. It is distinct from OpenPrefix, used by strFrMenuOpenEventViewer,
    ''' and from the OpenIn… captions.
    ''' </summary>
    Public ReadOnly Property strFrMenuOpen() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenText
            Else
                Return StringTable.OpenText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeleteMailbox() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeleteMailboxNl
            Else
                Return StringTable.DeleteMailboxEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCreateMailbox() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.CreateMailboxNl
            Else
                Return StringTable.CreateMailboxEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeleteMailAddresses() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeleteMailAddressesNl
            Else
                Return StringTable.DeleteMailAddressesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEstablishMail() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EstablishMailNl
            Else
                Return StringTable.EstablishMailEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The column-editing captions from here to strFrMenuSaveentireColumnasstring each read one
    ''' member per language and share no pieces.
    ''' </summary>
    Public ReadOnly Property strFrMenuInsertColumntotheRight() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.InsertColumnRightNl
            Else
                Return StringTable.InsertColumnRightEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuInsertColumntotheLeft() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.InsertColumnLeftNl
            Else
                Return StringTable.InsertColumnLeftEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRemoveentireColumn() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RemoveEntireColumnNl
            Else
                Return StringTable.RemoveEntireColumnEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAddvaluetoemptyCells() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AddValueToEmptyCellsNl
            Else
                Return StringTable.AddValueToEmptyCellsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAddvaluetoentireColumn() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AddValueToEntireColumnNl
            Else
                Return StringTable.AddValueToEntireColumnEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuReplaceinallCells() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ReplaceInAllCellsNl
            Else
                Return StringTable.ReplaceInAllCellsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPrefixtoentireColumn() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PrefixToEntireColumnNl
            Else
                Return StringTable.PrefixToEntireColumnEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSuffixtoentireColumn() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SuffixToEntireColumnNl
            Else
                Return StringTable.SuffixToEntireColumnEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCopyentireColumn() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.CopyEntireColumnNl
            Else
                Return StringTable.CopyEntireColumnEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuPasteentireColumn() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.PasteEntireColumnNl
            Else
                Return StringTable.PasteEntireColumnEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveentireColumnasstring() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveEntireColumnAsStringNl
            Else
                Return StringTable.SaveEntireColumnAsStringEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Space and plain forms of enable and disable read separate members, as do the combined
    ''' enable/disable captions further down.
    ''' </summary>
    Public ReadOnly Property strFrMenuEnableSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EnableSpaceNl
            Else
                Return StringTable.EnableSpaceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEnable() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EnableNl
            Else
                Return StringTable.EnableEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDisableSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DisableSpaceNl
            Else
                Return StringTable.DisableSpaceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDisable() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DisableNl
            Else
                Return StringTable.DisableEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuUser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both branches return just the user type name. With no language-specific piece,
                ' the caption follows only that name, and a Nothing name gives "". The five
                ' properties after this one are built the same way.
                Return "" & PopularObjectTypes.strFrPopularObjTypeUser & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeUser & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuGroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeGroup & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeGroup & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDynamicDistributionList() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuComputer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuContact() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeContact & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeContact & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOrganizationalUnit() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeOU & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeOU & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuProfile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both branches are identical and contain no language-specific piece.
                Return ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ""
            Else
                Return ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch text has three parts: ForPrefixNl, the home directories name and ObsoleteSuffixNl.
    ''' The same suffix closes strFrMenuListObsoleteUsers and strFrMenuListObsoleteComputers in
    ''' Dutch.
    ''' </summary>
    Public ReadOnly Property strFrMenuForObsoleteHomeDirectories() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.ObsoleteSuffixNl
            Else
                ' English folds the obsolete wording into ForObsoletePrefixEn, while Dutch keeps
                ' ForPrefixNl and appends ObsoleteSuffixNl.
                Return StringTable.ForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForObsoleteProfileDirectories() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.ObsoleteSuffixNl
            Else
                Return StringTable.ForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFindandReplace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FindAndReplaceNl
            Else
                Return StringTable.FindAndReplaceEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' SchemaText in both branches. strFrMenuAllClasses, strFrMenuAllExtendedRights and
    ''' strFrMenuAllAttributes read per-language members and do not include it.
    ''' </summary>
    Public ReadOnly Property strFrMenuSchema() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SchemaText
            Else
                Return StringTable.SchemaText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAllClasses() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AllClassesNl
            Else
                Return StringTable.AllClassesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAllExtendedRights() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AllExtendedRightsNl
            Else
                Return StringTable.AllExtendedRightsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAllAttributes() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AllAttributesNl
            Else
                Return StringTable.AllAttributesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuConvert() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ConvertNl
            Else
                Return StringTable.ConvertEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the group type label from LocalizedStrings unchanged in both branches. A Nothing
    ''' label yields an empty caption.
    ''' </summary>
    Public ReadOnly Property strFrMenuGroupType() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & LocalizedStrings.strFrGroupType & ""
            Else
                Return "" & LocalizedStrings.strFrGroupType & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToProfile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch reuses ForPrefixNl, while English uses ToPrefixEn.
                Return StringTable.ForPrefixNl & ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ""
            Else
                ' ToPrefixEn is the same member that opens strFrMenuToFileSystem and the other
                ' English To… captions, so editing it changes this profile caption too.
                Return StringTable.ToPrefixEn & ObjectStateFlags.hgq & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the plural profile group name alone. strFrMenuListAllProfiles puts ListAllPrefix,
    ''' ObjectStateFlags.hgq and WordSeparator in front of the same name.
    ''' </summary>
    Public ReadOnly Property strFrMenuProfiles() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & ""
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' FindInPrefixNl and FindInPrefixEn also open strFrMenuFindinPathToExecutable, where the label
    ''' comes from WmiLabels instead of a type name.
    ''' </summary>
    Public ReadOnly Property strFrMenuFindinEventViewer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FindInPrefixNl & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            Else
                Return StringTable.FindInPrefixEn & ObjectTypeStrings.strFrPopularObjTypeEventviewer & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAddaPrintertoaUserofthisComputer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' After ToTheUserNl, Dutch links user and computer with ConnectorOfNl instead of
                ' the OfAComputer piece used in strFrMenuAddaPrintertoaUserofaComputer. English
                ' keeps ToAUserEn and switches to ConnectorOfEn.
                Return StringTable.AddPrefixNl & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.ToTheUserNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.ConnectorOfNl & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            Else
                Return StringTable.AddPrefixEn & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.ToAUserEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.ConnectorOfEn & PopularObjectTypes.strFrPopularObjTypeComputer & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToFileSystem() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch uses ToPrefixNl where strFrMenuToRemoteFileSystem uses
                ' ToRemoteFilePrefixNl; both end with SystemSuffix.
                Return StringTable.ToPrefixNl & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.SystemSuffixNl
            Else
                Return StringTable.ToPrefixEn & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.SystemSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same connectors as the remote form. Only ToPrefix replaces ToRemotePrefix, in both
    ''' languages.
    ''' </summary>
    Public ReadOnly Property strFrMenuToUsersandGroups() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorNl & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            Else
                Return StringTable.ToPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorEn & ObjectTypeStrings.strFrPopularObjTypeGroups & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToUsersandPrinters() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorNl & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            Else
                Return StringTable.ToPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.AndConnectorEn & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The To… captions for services, base services and processes take their names from
    ''' WmiObjectTypes. The remote forms read the same names after ToRemotePrefix.
    ''' </summary>
    Public ReadOnly Property strFrMenuToServices() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToPrefixNl & WmiObjectTypes.strFrPopularObjTypeServices & ""
            Else
                Return StringTable.ToPrefixEn & WmiObjectTypes.strFrPopularObjTypeServices & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToBaseServices() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToPrefixNl & WmiObjectTypes.strFrPopularObjTypeBaseServices & ""
            Else
                Return StringTable.ToPrefixEn & WmiObjectTypes.strFrPopularObjTypeBaseServices & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToProcesses() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToPrefixNl & WmiObjectTypes.strFrPopularObjTypeProcesses & ""
            Else
                Return StringTable.ToPrefixEn & WmiObjectTypes.strFrPopularObjTypeProcesses & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the singular membership name. strFrMenuDeleteMembership and
    ''' strFrMenuDeleteMemberships put DeletePrefix in front of the singular and plural names.
    ''' </summary>
    Public ReadOnly Property strFrMenuMembership() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeMembership & ""
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeMembership & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return the plural shares name from PopularObjectTypes. The share captions
    ''' around strFrMenuChangeHomeShare use the singular share name instead.
    ''' </summary>
    Public ReadOnly Property strFrMenuSharing() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeShares & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeShares & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuChangeHomeShare() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch ends with CreateSuffixNl, the same suffix used by the Create captions,
                ' while English has no suffix. strFrMenuChangeProfileShare is built the same way.
                Return StringTable.ChangeHomeSharePrefixNl & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.CreateSuffixNl
            Else
                Return StringTable.ChangeHomeSharePrefixEn & PopularObjectTypes.strFrPopularObjTypeShare & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuChangeProfileShare() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ChangeProfileSharePrefixNl & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.CreateSuffixNl
            Else
                Return StringTable.ChangeProfileSharePrefixEn & PopularObjectTypes.strFrPopularObjTypeShare & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' Starts with the home directory label, then WordSeparator, the singular share name and the
    ''' properties suffix; only the suffix depends on the language. If the share name is Nothing,
    ''' the suffix follows the separator directly.
    ''' </summary>
    Public ReadOnly Property strFrMenuHomeShareProps() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & LocalizedStrings.strFrHomeDirectory & StringTable.WordSeparator & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.PropertiesSuffixNl
            Else
                Return "" & LocalizedStrings.strFrHomeDirectory & StringTable.WordSeparator & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.PropertiesSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuProfileShareProps() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return "" & LocalizedStrings.strFrProfilepath & StringTable.WordSeparator & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.PropertiesSuffixNl
            Else
                Return "" & LocalizedStrings.strFrProfilepath & StringTable.WordSeparator & PopularObjectTypes.strFrPopularObjTypeShare & StringTable.PropertiesSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAddaMember() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' English ends with MenuDialogSuffix, while Dutch ends with AddSuffixNl.
                Return StringTable.AddPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.AddSuffixNl
            Else
                Return StringTable.AddPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both languages end with MenuDialogSuffix after strFrAdMemberOf. This is the only caption in
    ''' the module that reads MakeVerbEn.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakeMemberOf() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeVerbNl & LocalizedStrings.strFrAdMemberOf & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeVerbEn & LocalizedStrings.strFrAdMemberOf & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch closes with AddSuffixNl, the same closing piece as strFrMenuAddaMember, while English
    ''' closes with MenuDialogSuffix.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddtoLocalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AddToPrefixNl & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.AddSuffixNl
            Else
                Return StringTable.AddToPrefixEn & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRemovefromLocalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both languages end with MenuDialogSuffix here.
                Return StringTable.RemoveFromPrefixNl & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.MenuDialogSuffix
            Else
                Return StringTable.RemoveFromPrefixEn & PopularObjectTypes.strFrPopularObjTypeLocalGroup & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRemoveMember() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch uses DeletePrefixNl and English uses RemovePrefixEn in front of the member
                ' name.
                Return StringTable.DeletePrefixNl & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.MenuDialogSuffix
            Else
                Return StringTable.RemovePrefixEn & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' ChangeNl and ChangeWordEn are separate from the ChangeHomeSharePrefix,
    ''' ChangeProfileSharePrefix and ChangeNetworkPrefix members used by the longer change captions.
    ''' </summary>
    Public ReadOnly Property strFrMenuChange() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ChangeNl
            Else
                Return StringTable.ChangeWordEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSetAttribute() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SetAttributeNl
            Else
                Return StringTable.SetAttributeEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRetrieve() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RetrieveNl
            Else
                Return StringTable.RetrieveEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeletedObject() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch shows both deleted-object names joined by ObjectsSeparator, while English
                ' appends DeletedObjectsSuffixEn to strFrPopularObjTypeDelObject.
                Return "" & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.ObjectsSeparator & ObjectTypeStrings.strFrPopularObjTypeDelObjects & ""
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.DeletedObjectsSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Built like strFrMenuResetPassword: Dutch adds PasswordSuffixNl after the password label, and
    ''' English stops at the label. Only the prefix members differ.
    ''' </summary>
    Public ReadOnly Property strFrMenuSetLocalAdministratorPassword() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SetAdministratorPrefixNl & LocalizedStrings.strFrPassword & StringTable.PasswordSuffixNl
            Else
                Return StringTable.SetAdministratorPrefixEn & LocalizedStrings.strFrPassword & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' A single member per language. Unlike the password caption, it does not include the password
    ''' label or any shared suffix.
    ''' </summary>
    Public ReadOnly Property strFrMenuSetLocalAdministratorName() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SetLocalAdministratorNameNl
            Else
                Return StringTable.SetLocalAdministratorNameEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuGetEffectiveGroupMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This joins the group name and the memberships name with WordSeparator, after the
                ' shared GetEffective prefix.
                Return StringTable.GetEffectivePrefixNl & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""
            Else
                Return StringTable.GetEffectivePrefixEn & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' DrawPrefixNl and DrawPrefixEn open all six Draw captions, so an edit to either prefix
    ''' changes all of them in that language.
    ''' </summary>
    Public ReadOnly Property strFrMenuDrawMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DrawPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMemberships
            Else
                Return StringTable.DrawPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMemberships
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDrawMembers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DrawPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembers
            Else
                Return StringTable.DrawPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembers
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDrawMembersIncFDomains() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The members name appears twice here too, around the foreign-domain piece.
                Return StringTable.DrawPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.IncludingForeignDomainNl & ObjectTypeStrings.strFrPopularObjTypeMembers
            Else
                Return StringTable.DrawPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.IncludingForeignDomainEn & ObjectTypeStrings.strFrPopularObjTypeMembers
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDrawMembershipsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This is strFrMenuDrawMemberships plus a trailing WordSeparator in both
                ' languages. The two must keep the same leading pieces to stay matching captions.
                Return StringTable.DrawPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WordSeparator
            Else
                Return StringTable.DrawPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WordSeparator
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plain members caption plus WordSeparator. With a Nothing members name, the result is
    ''' DrawPrefix followed directly by WordSeparator.
    ''' </summary>
    Public ReadOnly Property strFrMenuDrawMembersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DrawPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.WordSeparator
            Else
                Return StringTable.DrawPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDrawMembersIncFDomainsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DrawPrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.IncludingForeignDomainNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.WordSeparator
            Else
                Return StringTable.DrawPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.IncludingForeignDomainEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCompareEffectiveMembers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' In both languages the order is prefix, members name, CompareConnector, groups
                ' name, then a trailing WordSeparator.
                Return StringTable.ComparePrefixNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.CompareConnectorNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator
            Else
                Return StringTable.ComparePrefixEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.CompareConnectorEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFindInACLsonFileServer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FindInAclsOnFileServerNl
            Else
                Return StringTable.FindInAclsOnFileServerEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuGetEffectiveGroupMembershipswithOrigin() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This equals strFrMenuGetEffectiveGroupMemberships with WithOriginSuffix
                ' appended. The security and distribution group captions below pair up the same
                ' way.
                Return StringTable.GetEffectivePrefixNl & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WithOriginSuffixNl
            Else
                Return StringTable.GetEffectivePrefixEn & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WithOriginSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same layout as strFrMenuGetEffectiveGroupMemberships, with the security group name from
    ''' ObjectTypeStrings in place of the PopularObjectTypes group name.
    ''' </summary>
    Public ReadOnly Property strFrMenuGetEffectiveSecurityGroupMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.GetEffectivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""
            Else
                Return StringTable.GetEffectivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuGetEffectiveSecurityGroupMembershipswithOrigin() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.GetEffectivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WithOriginSuffixNl
            Else
                Return StringTable.GetEffectivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WithOriginSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuGetEffectiveDistributionGroupMemberships() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.GetEffectivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""
            Else
                Return StringTable.GetEffectivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuGetEffectiveDistributionGroupMembershipswithOrigin() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.GetEffectivePrefixNl & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WithOriginSuffixNl
            Else
                Return StringTable.GetEffectivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.WithOriginSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch opens with MakeObjectsPrefixNl, as the plural captions do, while English opens with
    ''' MakeThisPrefixEn because a single group is named.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakethisgroupMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThisPrefixEn & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Mirror of strFrMenuMakethisgroupMemberOfthesamegroupsas. The singular object name follows
    ''' the prefix, and the group name moves to the end, just before MenuDialogSuffix.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisgroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsThisEn & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListonAttributeSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListOnAttributeSpaceNl
            Else
                Return StringTable.ListOnAttributeSpaceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllUsersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' This keeps the base list-all prefix in both languages and adds only a trailing
                ' WordSeparator. The four Space list captions after it are built the same way.
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllComputersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllGroupsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllContactsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.WordSeparator
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListAllOrganizationalUnitsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeOUs & StringTable.WordSeparator
            Else
                Return StringTable.ListAllPrefixEn & ObjectTypeStrings.strFrPopularObjTypeOUs & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListLastUserLogonsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Here Dutch changes the prefix as well, to ListLastSpacePrefixNl. English keeps
                ' the base prefix, so only LogonsSpaceSuffix sets it apart from
                ' strFrMenuListLastUserLogons.
                Return StringTable.ListLastSpacePrefixNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonsSpaceSuffix
            Else
                Return StringTable.ListLastPrefixEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.LogonsSpaceSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListLastComputerLogonsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListLastSpacePrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogonsSpaceSuffix
            Else
                Return StringTable.ListLastPrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.LogonsSpaceSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListActiveUsersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch switches to ListActiveSpacePrefixNl, while English keeps
                ' ListActivePrefixEn. Both then add a trailing WordSeparator.
                Return StringTable.ListActiveSpacePrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator
            Else
                Return StringTable.ListActivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListActiveComputersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListActiveSpacePrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator
            Else
                Return StringTable.ListActivePrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListDisabledUsersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListDisabledPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator
            Else
                Return StringTable.ListDisabledPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListDisabledComputersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListDisabledPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator
            Else
                Return StringTable.ListDisabledPrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListObsoleteUsersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The Dutch Space variant swaps in ObsoleteSpaceSuffixNl, while English appends
                ' WordSeparator to the plain form.
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.ObsoleteSpaceSuffixNl
            Else
                Return StringTable.ListObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListObsoleteComputersSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ListAllPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ObsoleteSpaceSuffixNl
            Else
                Return StringTable.ListObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListEmptyGroupsSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch switches to ListEmptySpacePrefixNl, while English keeps ListEmptyPrefixEn.
                ' Both add a trailing WordSeparator.
                Return StringTable.ListEmptySpacePrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator
            Else
                Return StringTable.ListEmptyPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuListGroupsonMemberCountSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Only the suffix differs from strFrMenuListGroupsonMemberCount:
                ' MemberCountSpaceSuffix replaces MemberCountSuffix.
                Return StringTable.ListPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.OnConnectorNl & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.MemberCountSpaceSuffixNl
            Else
                Return StringTable.ListGroupsPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.OnConnectorEn & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.MemberCountSpaceSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch replaces ObsoleteSuffixNl with ObsoleteSpaceSuffixNl. English appends WordSeparator
    ''' after ForObsoletePrefixEn and the directory name.
    ''' </summary>
    Public ReadOnly Property strFrMenuForObsoleteHomeDirectoriesSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.ObsoleteSpaceSuffixNl
            Else
                Return StringTable.ForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForObsoleteProfileDirectoriesSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.ObsoleteSpaceSuffixNl
            Else
                Return StringTable.ForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.WordSeparator
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForObsoleteHomeDirectoriesDoubleSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch ends with ObsoleteDoubleSpaceSuffixNl and English with
                ' DoubleSpaceSuffixEn. With the plain and Space forms, this makes three captions
                ' built on the same directory type name.
                Return StringTable.ForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.ObsoleteDoubleSpaceSuffixNl
            Else
                Return StringTable.ForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & StringTable.DoubleSpaceSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForObsoleteProfileDirectoriesDoubleSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.ObsoleteDoubleSpaceSuffixNl
            Else
                Return StringTable.ForObsoletePrefixEn & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & StringTable.DoubleSpaceSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuResetPassworddot() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' English ends with MenuDialogSuffix and Dutch with ResetDotSuffixNl. The prefixes
                ' and password label are shared with strFrMenuResetPassword.
                Return StringTable.ResetPrefixNl & LocalizedStrings.strFrPassword & StringTable.ResetDotSuffixNl
            Else
                Return StringTable.ResetPrefixEn & LocalizedStrings.strFrPassword & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuReRun() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ReRunText
            Else
                Return StringTable.ReRunText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRestore() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RestoreNl
            Else
                Return StringTable.RestoreEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shares RemoveNetworkPrefixNl and RemoveNetworkPrefixEn with strFrMenuRemoveNetworkPrinter.
    ''' The plural caption uses the print queues name from ObjectTypeStrings, and the singular one
    ''' uses the print queue name from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrMenuRemoveNetworkPrinters() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RemoveNetworkPrefixNl & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            Else
                Return StringTable.RemoveNetworkPrefixEn & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' OpenInWindowText in both branches, while strFrMenuOpeninSeparateWindow and the
    ''' OpeninnewWindow captions read per-language members.
    ''' </summary>
    Public ReadOnly Property strFrMenuOpeninWindow() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenInWindowText
            Else
                Return StringTable.OpenInWindowText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOpeninSeparateWindow() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenInSeparateWindowNl
            Else
                Return StringTable.OpenInSeparateWindowEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveOutputToTXTFile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveOutputToTxtFileNl
            Else
                Return StringTable.SaveOutputToTxtFileEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSavePrintersToTXT() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Each language wraps the print queues name in its Save prefix and a TXT suffix.
                ' The XLS caption below differs only in the suffix.
                Return StringTable.SavePrefixNl & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.ToTxtSuffixNl
            Else
                Return StringTable.SavePrefixEn & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.ToTxtSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrSavePrintersToXLS() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SavePrefixNl & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.ToXlsSuffixNl
            Else
                Return StringTable.SavePrefixEn & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.ToXlsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRollSpaceBack() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RollSpaceBackNl
            Else
                Return StringTable.RollSpaceBackEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Dutch wraps the singular printer name in AddNetworkPrefixNl and AddNetworkSuffixNl; English
    ''' has only the prefix. The remove and change network printer captions have no suffix in either
    ''' language.
    ''' </summary>
    Public ReadOnly Property strFrMenuAddNetworkPrinter() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AddNetworkPrefixNl & PopularObjectTypes.strFrPopularObjTypePrintQueue & StringTable.AddNetworkSuffixNl
            Else
                Return StringTable.AddNetworkPrefixEn & PopularObjectTypes.strFrPopularObjTypePrintQueue & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRemoveNetworkPrinter() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RemoveNetworkPrefixNl & PopularObjectTypes.strFrPopularObjTypePrintQueue & ""
            Else
                Return StringTable.RemoveNetworkPrefixEn & PopularObjectTypes.strFrPopularObjTypePrintQueue & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuChangeNetworkPrinter() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ChangeNetworkPrefixNl & PopularObjectTypes.strFrPopularObjTypePrintQueue & ""
            Else
                Return StringTable.ChangeNetworkPrefixEn & PopularObjectTypes.strFrPopularObjTypePrintQueue & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCheckExistence() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.CheckExistenceNl
            Else
                Return StringTable.CheckExistenceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuRefresh() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RefreshNl
            Else
                Return StringTable.RefreshEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadselectionfromFile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadSelectionFromFileNl
            Else
                Return StringTable.LoadSelectionFromFileEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuOpenRemoteSamDatabase() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.OpenRemoteSamDatabaseNl
            Else
                Return StringTable.OpenRemoteSamDatabaseEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plain and Space history captions read separate members, so editing one leaves the other
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property strFrMenuHistory() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.HistoryNl
            Else
                Return StringTable.HistoryEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuHistorySpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.HistorySpaceNl
            Else
                Return StringTable.HistorySpaceEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Whole members per language, while strFrMenuFindinPathToExecutable is built from FindInPrefix
    ''' and a WmiLabels label.
    ''' </summary>
    Public ReadOnly Property strFrMenuFindinCommandLine() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FindInCommandLineNl
            Else
                Return StringTable.FindInCommandLineEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFindinPathToExecutable() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FindInPrefixNl & WmiLabels.strFrProcessPathtoexecutable & ""
            Else
                Return StringTable.FindInPrefixEn & WmiLabels.strFrProcessPathtoexecutable & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFunctions() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FunctionsNl
            Else
                Return StringTable.FunctionsEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The For… captions for local group, local user, service and process pair with the ScanFor…
    ''' captions of the same names. Both sets read those names from the same members.
    ''' </summary>
    Public ReadOnly Property strFrMenuForLocalGroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & PopularObjectTypes.strFrPopularObjTypeLocalGroup & ""
            Else
                Return StringTable.ForPrefixEn & PopularObjectTypes.strFrPopularObjTypeLocalGroup & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForLocalUser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & PopularObjectTypes.strFrPopularObjTypeLocalUser & ""
            Else
                Return StringTable.ForPrefixEn & PopularObjectTypes.strFrPopularObjTypeLocalUser & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForService() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & WmiObjectTypes.strFrPopularObjTypeService & ""
            Else
                Return StringTable.ForPrefixEn & WmiObjectTypes.strFrPopularObjTypeService & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuForProcess() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ForPrefixNl & WmiObjectTypes.strFrPopularObjTypeProcess & ""
            Else
                Return StringTable.ForPrefixEn & WmiObjectTypes.strFrPopularObjTypeProcess & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The save captions for datagrids, text boxes, rich text boxes, list views and grid views each
    ''' read whole members. They are separate from the singular list view captions earlier in the
    ''' module.
    ''' </summary>
    Public ReadOnly Property strFrMenuSaveDatagridsToTXT() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveDatagridsToTxtNl
            Else
                Return StringTable.SaveDatagridsToTxtEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveTextBoxToTXT() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveTextBoxToTxtNl
            Else
                Return StringTable.SaveTextBoxToTxtEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveRichTextboxToTXT() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveRichTextBoxToTxtNl
            Else
                Return StringTable.SaveRichTextBoxToTxtEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveDatagridsToXLS() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveDatagridsToXlsNl
            Else
                Return StringTable.SaveDatagridsToXlsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveListViewstoTXT() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveListViewsToTxtNl
            Else
                Return StringTable.SaveListViewsToTxtEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveGridViewtoTXT() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveGridViewToTxtNl
            Else
                Return StringTable.SaveGridViewToTxtEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' HelpText in both branches. strFrMenuFAQs follows the same pattern with FaqsText.
    ''' </summary>
    Public ReadOnly Property strFrMenuHelp() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.HelpText
            Else
                Return StringTable.HelpText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFAQs() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FaqsText
            Else
                Return StringTable.FaqsText
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCheckforUpdate() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.CheckForUpdateNl
            Else
                Return StringTable.CheckForUpdateEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuTermsofUse() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.TermsOfUseNl
            Else
                Return StringTable.TermsOfUseEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The license information, enter license and buy licenses captions share no pieces, so each
    ''' one is edited on its own.
    ''' </summary>
    Public ReadOnly Property strFrMenuLicenseInformation() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LicenseInformationNl
            Else
                Return StringTable.LicenseInformationEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEnterLicense() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EnterLicenseNl
            Else
                Return StringTable.EnterLicenseEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuBuyLicenses() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.BuyLicensesNl
            Else
                Return StringTable.BuyLicensesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAbout() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Each language appends ObjectStateFlags.hgq after its own About prefix.
                Return StringTable.AboutPrefixNl & ObjectStateFlags.hgq
            Else
                Return StringTable.AboutPrefixEn & ObjectStateFlags.hgq
            End If
        End Get
    End Property
    ''' <summary>
    ''' JoinNl and JoinEn are separate from JoinVerbNl, which opens strFrMenuMergeEventViewers and
    ''' the Dutch strFrMenuAddMember.
    ''' </summary>
    Public ReadOnly Property strFrMenuJoin() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.JoinNl
            Else
                Return StringTable.JoinEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSettings() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SettingsNl
            Else
                Return StringTable.SettingsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveListViewstoXLS() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveListViewsToXlsNl
            Else
                Return StringTable.SaveListViewsToXlsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveGridViewtoXLS() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SaveGridViewToXlsNl
            Else
                Return StringTable.SaveGridViewToXlsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAddMember() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch reuses JoinVerbNl, also used by strFrMenuMergeEventViewers, and ends with
                ' AddMemberSuffixNl. English ends with MenuDialogSuffix.
                Return StringTable.JoinVerbNl & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.AddMemberSuffixNl
            Else
                Return StringTable.AddMemberPrefixEn & ObjectTypeStrings.strFrPopularObjTypeMember & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFindEntry() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FindEntryNl
            Else
                Return StringTable.FindEntryEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuFindInDrawing() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.FindInDrawingNl
            Else
                Return StringTable.FindInDrawingEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEnableDisableSpace() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EnableDisableSpaceNl
            Else
                Return StringTable.EnableDisableSpaceEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuEnableDisable() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EnableDisableNl
            Else
                Return StringTable.EnableDisableEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' AddNl and AddWordEn are separate from AddPrefix, AddToPrefix and AddMemberPrefixEn, which
    ''' the longer add captions use.
    ''' </summary>
    Public ReadOnly Property strFrMenuAdd() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AddNl
            Else
                Return StringTable.AddWordEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The singular and plural row-deletion captions read separate members.
    ''' </summary>
    Public ReadOnly Property strFrMenuDeleteRow() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeleteRowNl
            Else
                Return StringTable.DeleteRowEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuDeleteRows() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.DeleteRowsNl
            Else
                Return StringTable.DeleteRowsEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' NewPrefixNl and NewPrefixEn open both new-object captions. The user and group names are the
    ''' singular PopularObjectTypes members that the Create captions also use.
    ''' </summary>
    Public ReadOnly Property strFrMenuNewUser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.NewPrefixNl & PopularObjectTypes.strFrPopularObjTypeUser & ""
            Else
                Return StringTable.NewPrefixEn & PopularObjectTypes.strFrPopularObjTypeUser & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuNewGroup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.NewPrefixNl & PopularObjectTypes.strFrPopularObjTypeGroup & ""
            Else
                Return StringTable.NewPrefixEn & PopularObjectTypes.strFrPopularObjTypeGroup & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuToXML() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ToXmlNl
            Else
                Return StringTable.ToXmlEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadFileSystemRightsfromXMLfile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Both languages place the file type name between a Load prefix and a
                ' rights-from-XML suffix. The Active Directory variant below is a single piece per
                ' language.
                Return StringTable.LoadPrefixNl & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.RightsFromXmlFileSuffixNl
            Else
                Return StringTable.LoadPrefixEn & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.RightsFromXmlFileSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuWmiEnterWmiCredentials() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.EnterWmiCredentialsNl
            Else
                Return StringTable.EnterWmiCredentialsEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadActiveDirectoryRightsfromXMLfile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadAdRightsFromXmlFileNl
            Else
                Return StringTable.LoadAdRightsFromXmlFileEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other Load…toBulkFunctionforModification captions, this one is a single member
    ''' per language with no type name. Editing LoadPrefix or ToBulkSuffix therefore does not change
    ''' it.
    ''' </summary>
    Public ReadOnly Property strFrMenuLoadListviewtoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadListViewToBulkNl
            Else
                Return StringTable.LoadListViewToBulkEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadfromXMLfile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadFromXmlFileNl
            Else
                Return StringTable.LoadFromXmlFileEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadMessageFromFile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadMessageFromFileNl
            Else
                Return StringTable.LoadMessageFromFileEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuAllDomainAttributes() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.AllDomainAttributesNl
            Else
                Return StringTable.AllDomainAttributesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSelectionToRegistryforApplicationStartup() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SelectionToRegistryNl
            Else
                Return StringTable.SelectionToRegistryEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSaveuserstoSelectedComputerObjects() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch starts with SaveUsersPrefixNl and English with the general SavePrefixEn.
                ' In both, WordSeparator joins the computer name to the objects name.
                Return StringTable.SaveUsersPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.ToSelectedConnectorNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeObjects & ""
            Else
                Return StringTable.SavePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.ToSelectedConnectorEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.WordSeparator & ObjectTypeStrings.strFrPopularObjTypeObjects & ""
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSelection() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.SelectionNl
            Else
                Return StringTable.SelectionEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadDrives() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadDrivesNl
            Else
                Return StringTable.LoadDrivesEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuSavecurrentusertoAttribute() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The user name sits between SaveCurrentPrefix and ToAttributeSuffix in both
                ' languages.
                Return StringTable.SaveCurrentPrefixNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.ToAttributeSuffixNl
            Else
                Return StringTable.SaveCurrentPrefixEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.ToAttributeSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakethesecontactsMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                ' English switches to MakeThesePrefixEn because this caption names several
                ' contacts.
                Return StringTable.MakeThesePrefixEn & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' English uses AsTheseEn here. Both languages end with the plural contacts name and
    ''' MenuDialogSuffix.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthesecontacts() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseEn & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same seven-part shape as the contacts caption, with the plural computers name; English opens
    ''' with MakeThesePrefixEn and Dutch with MakeObjectsPrefixNl.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakethesecomputersMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThesePrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthesecomputers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseEn & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMaketheseusersMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThesePrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsastheseusers() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadComputerstoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' All Load…toBulkFunctionforModification captions share LoadPrefix and
                ' ToBulkSuffix for their language; only the type name in the middle changes.
                Return StringTable.LoadPrefixNl & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadUserstoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadGroupstoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadObjectstoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadContactstoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadOrganizationalUnitstoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & ObjectTypeStrings.strFrPopularObjTypeOUs & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & ObjectTypeStrings.strFrPopularObjTypeOUs & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The singular Load…toBulk captions for group, user, computer and contact read singular names
    ''' from PopularObjectTypes. Unlike the singular OU caption, they keep ToBulkSuffixNl in Dutch.
    ''' </summary>
    Public ReadOnly Property strFrMenuLoadGrouptoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadUsertoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadComputertoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuLoadContacttoBulkFunctionforModification() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.LoadPrefixNl & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.ToBulkSuffixNl
            Else
                Return StringTable.LoadPrefixEn & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.ToBulkSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The groups name appears twice: as the subject after the prefix and inside the same-groups
    ''' phrase. If strFrPopularObjTypeGroups is Nothing, both places drop out and WordSeparator
    ''' follows the prefix directly.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakethesegroupsMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThesePrefixEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' The groups name appears twice here too, inside the same-groups phrase and again before
    ''' MenuDialogSuffix, while the singular object name follows the prefix.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthesegroups() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' The subject is the plural objects name. The mirror caption after it uses the singular object
    ''' name after its prefix and the plural objects name at the end.
    ''' </summary>
    Public ReadOnly Property strFrMenuMaketheseobjectsMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThesePrefixEn & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsastheseobjects() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseEn & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    ''' <summary>
    ''' English opens with MakeThisPrefixEn for one user. Dutch keeps MakeObjectsPrefixNl, as in the
    ''' plural users caption.
    ''' </summary>
    Public ReadOnly Property strFrMenuMakethisuserMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThisPrefixEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthisuser() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsThisEn & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakethiscomputerMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThisPrefixEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthiscomputer() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsThisEn & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakethiscontactMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' For a single contact, Dutch starts with MakeThisContactPrefixNl, where the other
                ' single-object Dutch captions use MakeObjectsPrefixNl.
                Return StringTable.MakeThisContactPrefixNl & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThisPrefixEn & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsasthiscontact() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' Dutch ends this contact caption with AsThisContactNl, while English uses
                ' AsThisEn, as it does for the other single objects.
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsThisContactNl & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsThisEn & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMaketheseDynamicDistributionListsMemberOfthesamegroupsas() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeObjectsPrefixNl & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixNl
            Else
                Return StringTable.MakeThesePrefixEn & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsSuffixEn
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuMakeanotherobjectMemberOfthesamegroupsastheseDynamicDistributionLists() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.MakeAnotherObjectPrefixNl & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsNl & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseNl & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & StringTable.MenuDialogSuffix
            Else
                Return StringTable.MakeAnotherObjectPrefixEn & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.WordSeparator & LocalizedStrings.strFrAdMemberOf & StringTable.OfTheSameGroupsEn & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.AsTheseEn & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & StringTable.MenuDialogSuffix
            End If
        End Get
    End Property
    Public ReadOnly Property strFrMenuCreateAProfile() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                ' The profile group name follows CreateAPrefix directly. Unlike
                ' strFrMenuCreateProfile, no ObjectStateFlags.hgq part is added.
                Return StringTable.CreateAPrefixNl & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.CreateSuffixNl
            Else
                Return StringTable.CreateAPrefixEn & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' CreateNl and CreateWordEn are separate from MakeVerbNl, CreateSuffixNl, CreateAPrefix and
    ''' the English DecodeText1466Len14 piece used by the longer create captions.
    ''' </summary>
    Public ReadOnly Property strFrMenuCreate() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.CreateNl
            Else
                Return StringTable.CreateWordEn
            End If
        End Get
    End Property
    ''' <summary>
    ''' This is the only property that takes an argument. strText1 is appended unchanged after the
    ''' language prefix. Because &amp; treats Nothing as an empty string, both
    ''' strFrMenusRowToolTipText(Nothing) and strFrMenusRowToolTipText("") return the prefix alone.
    ''' </summary>
    Public ReadOnly Property strFrMenusRowToolTipText(ByVal strText1 As String) As String
        Get
            ' The argument follows the prefix as given, with no trimming and no separator, so any
            ' spacing must be inside RowToolTipPrefixNl or RowToolTipPrefixEn. For example, an
            ' argument of "12" yields the prefix immediately followed by "12".
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.RowToolTipPrefixNl & strText1
            Else
                Return StringTable.RowToolTipPrefixEn & strText1
            End If
        End Get
    End Property
    ''' <summary>
    ''' A whole member per language with nothing joined, like the other single-piece captions in
    ''' this module.
    ''' </summary>
    Public ReadOnly Property strFrMenuShowLog() As String
        Get
            If Helpers.AppHelper.IsDutchMenus = True Then
                Return StringTable.ShowLogNl
            Else
                Return StringTable.ShowLogEn
            End If
        End Get
    End Property

End Module
End Namespace

' Builds the interface's status, confirmation, scan-progress and licensing messages as read-only
' module properties. Each property chooses a Dutch or English variant by reading
' Helpers.AppHelper.IsDutchInterface at the moment it is read. Fixed phrase pieces come from
' StringTable and object-type words from ObjectTypeStrings and PopularObjectTypes. Caller data
' arrives as string parameters and is concatenated between those pieces. Nothing is cached, so a
' language switch shows up on the very next read with no refresh call. The only other shared state
' read here is the licensed-user list in Helpers.AppHelper.AppLicProps, and no property writes any
' state.
Namespace Localization
Partial Module InterfaceStrings2

#Region "Language File"




#Region "General Use Tags"


    ''' <summary>
    ''' The three administrator-account messages here cover the outcomes of a rename attempt:
    ''' success, account not found, and name already set. Each is a whole fixed sentence with no
    ''' caller data, so the language flag alone picks the StringTable entry.
    ''' </summary>
    ReadOnly Property strFrInterfaceAdministratorNamehasbeensuccessfullychanged() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.AdminRenamedNl()
            Return StringTable.AdminRenamedEn()
        End Get
    End Property
    ReadOnly Property strFrInterfaceAdministratorAccountcouldnotbelocated() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.AdminNotFoundNl()
            Return StringTable.AdminNotFoundEn()
        End Get
    End Property
    ReadOnly Property strFrInterfaceAdministratorAccountalreadysettoNewName() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.AdminNameUnchangedNl()
            Return StringTable.AdminNameUnchangedEn()
        End Get
    End Property
    ''' <summary>
    ''' Fixed error caption with no parameters. Like every property in this module, it checks the
    ''' language flag on each read rather than at startup.
    ''' </summary>
    ReadOnly Property strFrInterfaceError() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.ErrorNl()
            Return StringTable.ErrorEn()
        End Get
    End Property

    ''' <summary>
    ''' Appends the same StringTable.CountItemsSuffix in either language, so the result depends only
    ''' on strText1 and that suffix. For strText1 = "12" the result is "12" followed by the suffix.
    ''' VB's &amp; operator treats a Nothing argument as an empty string, so passing Nothing yields
    ''' just the suffix rather than an exception.
    ''' </summary>
    ReadOnly Property strFrInterfaceCountItems(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return strText1 & StringTable.CountItemsSuffix()
            Return strText1 & StringTable.CountItemsSuffix()
        End Get
    End Property

    ''' <summary>
    ''' This property and the next differ only in whether the singular or the plural
    ''' ObjectTypeStrings object word follows the separator. No count is inspected here, so the
    ''' caller must pick the right one. The trailing &amp; "" does not change the result.
    ''' </summary>
    ReadOnly Property strFrInterfaceCountObject(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObject & ""
            Return strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObject & ""
        End Get
    End Property

    ReadOnly Property strFrInterfaceCountObjects(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & ""
            Return strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & ""
        End Get
    End Property

    ''' <summary>
    ''' Both branches return strText1 followed by strFrInterfaceLoadedFromXMLAdd. The Dutch or
    ''' English choice happens inside that property, so wording changes belong there.
    ''' </summary>
    ReadOnly Property strFrInterfaceLoadedFromXML(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return strText1 & strFrInterfaceLoadedFromXMLAdd
            Return strText1 & strFrInterfaceLoadedFromXMLAdd
        End Get
    End Property

    ''' <summary>
    ''' A standalone suffix so that it can also be appended to text built elsewhere, as the property
    ''' above does.
    ''' </summary>
    ReadOnly Property strFrInterfaceLoadedFromXMLAdd() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.LoadedFromXmlNl()
            Return StringTable.LoadedFromXmlEn()
        End Get
    End Property

    ''' <summary>
    ''' The two languages use strText1 differently. English inserts the caller's text between the
    ''' nothing-found prefix and suffix. Dutch ignores strText1 and always inserts the plural object
    ''' word from ObjectTypeStrings, so a specific type name passed by the caller appears only in
    ''' the English message.
    ''' </summary>
    ReadOnly Property strFrInterfaceNosfound(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.NothingFoundPrefixNl() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.NothingFoundSuffixNl()
            Return StringTable.NothingFoundPrefixEn() & strText1 & StringTable.NothingFoundSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Wraps the target text strText1 between a language-specific rename prefix and the shared
    ''' StringTable.ClosingText.
    ''' </summary>
    ReadOnly Property strFrInterfaceRename(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.RenamePrefixNl() & strText1 & StringTable.ClosingText()
            Return StringTable.RenamePrefixEn() & strText1 & StringTable.ClosingText()
        End Get
    End Property

    ''' <summary>
    ''' Starts with StringTable.Separator, so it is built to be appended after text the caller
    ''' already holds. Both languages produce the same sequence: separator, deleted-object word,
    ''' name lead text, strText1, closing text.
    ''' </summary>
    ReadOnly Property strFrInterfaceDeletedObject(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.Separator() & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.NameLeadText() & strText1 & StringTable.ClosingText()
            Return StringTable.Separator() & PopularObjectTypes.strFrPopularObjTypeDelObject & StringTable.NameLeadText() & strText1 & StringTable.ClosingText()
        End Get
    End Property

    ''' <summary>
    ''' Each create-new prompt has one shape: prefix, singular type word from PopularObjectTypes, an
    ''' "in" piece, the container text strText1, then closing text. English uses CreateNewPrefixEn
    ''' for every type. Dutch chooses among three prefixes: CreateNewPrefixNl for this property,
    ''' distribution lists and users; CreateNewPrefixAltNl for computers and groups;
    ''' CreateNewPrefixContactNl for contacts. A new object type added to this family needs its
    ''' Dutch prefix chosen in the same way.
    ''' </summary>
    ReadOnly Property strFrInterfaceCreateanewOrganizationalUnitin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.CreateNewPrefixNl() & PopularObjectTypes.strFrPopularObjTypeOU & StringTable.CreateNewInNl() & strText1 & StringTable.ClosingText()
            Return StringTable.CreateNewPrefixEn() & PopularObjectTypes.strFrPopularObjTypeOU & StringTable.CreateNewInEn() & strText1 & StringTable.ClosingText()
        End Get
    End Property

    ReadOnly Property strFrInterfaceCreateanewDynamicDistributionListin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.CreateNewPrefixNl() & PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList & StringTable.CreateNewInNl() & strText1 & StringTable.ClosingText()
            Return StringTable.CreateNewPrefixEn() & PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList & StringTable.CreateNewInEn() & strText1 & StringTable.ClosingText()
        End Get
    End Property

    ReadOnly Property strFrInterfaceCreateanewUserin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.CreateNewPrefixNl() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.CreateNewInNl() & strText1 & StringTable.ClosingText()
            Return StringTable.CreateNewPrefixEn() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.CreateNewInEn() & strText1 & StringTable.ClosingText()
        End Get
    End Property

    ''' <summary>
    ''' Switches the Dutch prefix to CreateNewPrefixAltNl, the same one the group prompt below uses.
    ''' The English branch keeps the common prefix.
    ''' </summary>
    ReadOnly Property strFrInterfaceCreateanewComputerin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.CreateNewPrefixAltNl() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.CreateNewInNl() & strText1 & StringTable.ClosingText()
            Return StringTable.CreateNewPrefixEn() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.CreateNewInEn() & strText1 & StringTable.ClosingText()
        End Get
    End Property

    ReadOnly Property strFrInterfaceCreateanewGroupin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.CreateNewPrefixAltNl() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.CreateNewInNl() & strText1 & StringTable.ClosingText()
            Return StringTable.CreateNewPrefixEn() & PopularObjectTypes.strFrPopularObjTypeGroup & StringTable.CreateNewInEn() & strText1 & StringTable.ClosingText()
        End Get
    End Property

    ''' <summary>
    ''' The only prompt that uses CreateNewPrefixContactNl. The rest of its Dutch wording matches
    ''' the other create-new prompts.
    ''' </summary>
    ReadOnly Property strFrInterfaceCreateanewContactin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.CreateNewPrefixContactNl() & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.CreateNewInNl() & strText1 & StringTable.ClosingText()
            Return StringTable.CreateNewPrefixEn() & PopularObjectTypes.strFrPopularObjTypeContact & StringTable.CreateNewInEn() & strText1 & StringTable.ClosingText()
        End Get
    End Property


    ''' <summary>
    ''' strText1 is the destination, placed between the "to" piece and the closing suffix. The
    ''' plural object word is always inserted, so the text does not vary with how many objects are
    ''' moved.
    ''' </summary>
    ReadOnly Property strFrInterfaceAreyousureyouwanttomovetheseobjectstoADDomainGetNameFromAdsPathMeAdsPath(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.MoveObjectsPrefixNl() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.MoveObjectsToNl() & strText1 & StringTable.MoveObjectsSuffixNl()
            Return StringTable.MoveObjectsPrefixEn() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.MoveObjectsToEn() & strText1 & StringTable.MoveObjectsSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' The investigating family puts strText1 and strText2, joined by Separator, after
    ''' InvestigatingPrefix. In this no-match variant Dutch closes with InvestigatingNoMatchNl.
    ''' English closes with NoMatchSuffixEn, which the matching "investigated" message also uses.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatingbutitdoesntmeetthecriteria(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.InvestigatingPrefixNl() & strText1 & StringTable.Separator() & strText2 & StringTable.InvestigatingNoMatchNl()
            Return StringTable.InvestigatingPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.NoMatchSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Here the languages diverge. Dutch uses strText1, the separator and the plural object word,
    ''' and drops strText2. English keeps both arguments, then adds NoneMatchMiddleEn and the plural
    ''' object word. Callers must still supply strText2 even though the Dutch output never shows it.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatingsbutnoobjectsmeetthecriteria(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.InvestigatingPrefixNl() & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.InvestigatingNoneMatchNl()
            Return StringTable.InvestigatingPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.NoneMatchMiddleEn() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.NoneMatchSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Identical in both languages apart from the prefix. EndingText is shared, so editing it
    ''' changes every message that ends with it.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigating(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.InvestigatingPrefixNl() & strText1 & StringTable.Separator() & strText2 & StringTable.EndingText()
            Return StringTable.InvestigatingPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.EndingText()
        End Get
    End Property

    ''' <summary>
    ''' Plural counterpart of strFrInterfaceInvestigating. Dutch replaces strText2 with the plural
    ''' object word and ends with EndingText. English keeps strText2 and ends with PluralSuffixEn.
    ''' For ("4", "user") the English result is InvestigatingPrefixEn, "4", Separator, "user",
    ''' PluralSuffixEn.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatings(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.InvestigatingPrefixNl() & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.EndingText()
            Return StringTable.InvestigatingPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.PluralSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Joins strText1 and strText2 with a middle piece, InvestigatedOfNl in Dutch and
    ''' StringTable.DecodeText1626Len8 in English, then adds the separator and the plural computers
    ''' word. An English trace with ("3", "10") gives InvestigatedOfComputersPrefixEn, "3", the
    ''' DecodeText1626Len8 piece, "10", Separator, the computers word, EndingText. The Dutch text
    ''' has no prefix and starts directly with strText1.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatedofcomputers(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & strText1 & StringTable.InvestigatedOfNl() & strText2 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.InvestigatedComputersSuffixNl()
            Return StringTable.InvestigatedOfComputersPrefixEn() & strText1 & StringTable.DecodeText1626Len8() & strText2 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.EndingText()
        End Get
    End Property


    ''' <summary>
    ''' Fixed label followed by the public-folders word from ObjectTypeStrings. The trailing &amp;
    ''' "" has no effect.
    ''' </summary>
    ReadOnly Property strFrInterfaceMailenabledpublicfolders() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.MailPublicFoldersNl() & ObjectTypeStrings.strFrPopularObjTypePublicFolders & ""
            Return StringTable.MailPublicFoldersEn() & ObjectTypeStrings.strFrPopularObjTypePublicFolders & ""
        End Get
    End Property

    ''' <summary>
    ''' Reads Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count on every access, so the figure
    ''' follows the list at read time; with one entry the text begins with "1". The property does
    ''' not check whether the count is 1, so the caller chooses between this singular form and the
    ''' plural one below. If AppLicProps or ArrLicensedUsers is Nothing, reading this throws
    ''' NullReferenceException.
    ''' </summary>
    ReadOnly Property strFrInterfaceLicensedUser() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count.ToString & StringTable.LicensedNl() & PopularObjectTypes.strFrPopularObjTypeUser & ""
            Return Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count.ToString & StringTable.LicensedEn() & PopularObjectTypes.strFrPopularObjTypeUser & ""
        End Get
    End Property

    ''' <summary>
    ''' Uses the same live count, but takes the plural users word from ObjectTypeStrings instead of
    ''' the singular PopularObjectTypes word.
    ''' </summary>
    ReadOnly Property strFrInterfaceLicensedUsers() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count.ToString & StringTable.LicensedNl() & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
            Return Helpers.AppHelper.AppLicProps.ArrLicensedUsers.Count.ToString & StringTable.LicensedEn() & ObjectTypeStrings.strFrPopularObjTypeUsers & ""
        End Get
    End Property

    ''' <summary>
    ''' The branches differ only in prefix. strText1 comes before the separator and the plural
    ''' directories word.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatingdirectories(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.InvestigatingPrefixNl() & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeDirectories & StringTable.EndingText()
            Return StringTable.InvestigatingPrefixEn() & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeDirectories & StringTable.EndingText()
        End Get
    End Property

    ''' <summary>
    ''' Same shape with the plural object word. Unlike strFrInterfaceInvestigatings, it fixes the
    ''' type word in both languages instead of taking it from a parameter.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatingObjects(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.InvestigatingPrefixNl() & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.EndingText()
            Return StringTable.InvestigatingPrefixEn() & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.EndingText()
        End Get
    End Property

    ''' <summary>
    ''' The "investigated" family mirrors "investigating". English adds InvestigatedPrefixEn, while
    ''' Dutch has no prefix and begins with strText1, so the Dutch meaning sits entirely in the
    ''' trailing piece, here InvestigatedNoMatchNl.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatedbutitdoesntmeetthecriteria(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & strText1 & StringTable.Separator() & strText2 & StringTable.InvestigatedNoMatchNl()
            Return StringTable.InvestigatedPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.NoMatchSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' As in the investigating no-match variant, Dutch drops strText2 and uses the plural object
    ''' word. English keeps strText2 and adds NoneMatchMiddleEn before the object word.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigatedsbutnoobjectsmeetthecriteria(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.InvestigatedNoneMatchNl()
            Return StringTable.InvestigatedPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.NoneMatchMiddleEn() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.NoneMatchSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Both languages join the two arguments with Separator. Dutch ends with InvestigatedSuffixNl
    ''' and English with the shared EndingText.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigated(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & strText1 & StringTable.Separator() & strText2 & StringTable.InvestigatedSuffixNl()
            Return StringTable.InvestigatedPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.EndingText()
        End Get
    End Property

    ''' <summary>
    ''' Same language split as strFrInterfaceInvestigatings: Dutch swaps strText2 for the plural
    ''' object word, and English keeps it and ends with PluralSuffixEn.
    ''' </summary>
    ReadOnly Property strFrInterfaceInvestigateds(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & strText1 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeObjects & StringTable.InvestigatedSuffixNl()
            Return StringTable.InvestigatedPrefixEn() & strText1 & StringTable.Separator() & strText2 & StringTable.PluralSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Order is strText1, occurs piece, strText2, time piece. The caller chooses between this
    ''' singular form and the plural one below; for ("Error", "1") the English text is "Error",
    ''' OccursEn, "1", TimeEn.
    ''' </summary>
    ReadOnly Property strFrInterfaceOccursTime(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return strText1 & StringTable.OccursNl() & strText2 & StringTable.TimeNl()
            Return strText1 & StringTable.OccursEn() & strText2 & StringTable.TimeEn()
        End Get
    End Property

    ''' <summary>
    ''' Plural counterpart of the property above. It differs only in TimesNl or TimesEn at the end.
    ''' </summary>
    ReadOnly Property strFrInterfaceOccursTimes(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return strText1 & StringTable.OccursNl() & strText2 & StringTable.TimesNl()
            Return strText1 & StringTable.OccursEn() & strText2 & StringTable.TimesEn()
        End Get
    End Property

    ''' <summary>
    ''' Places strText1 after the language's have-in prefix and strText2 after the have-in-their
    ''' piece, then closes with the shared ClosingText.
    ''' </summary>
    ReadOnly Property strFrInterfaceHaveInTheir(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.HaveInPrefixNl() & strText1 & StringTable.HaveInTheirNl() & strText2 & StringTable.ClosingText()
            Return StringTable.HaveInPrefixEn() & strText1 & StringTable.HaveInTheirEn() & strText2 & StringTable.ClosingText()
        End Get
    End Property

    ''' <summary>
    ''' A scan summary with three arguments. strText1 and strText2 sit on either side of the same
    ''' DecodeText1626Len8 piece that the English investigated-computers message uses, here in both
    ''' languages. After them come the plural computers word, the singular computer word, the user
    ''' word and the name lead text, then strText3. Only the English text has a leading prefix; the
    ''' type words appear in the same order in both languages.
    ''' </summary>
    ReadOnly Property strFrInterfaceNumberComputersScanned(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & strText1 & StringTable.DecodeText1626Len8() & strText2 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ScannedComputersNl() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ScannedComputerUserNl() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText3 & StringTable.ScannedSuffixNl()
            Return StringTable.ScannedPrefixEn() & strText1 & StringTable.DecodeText1626Len8() & strText2 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.ScannedComputersEn() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.ScannedComputerUserEn() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText3 & StringTable.ScannedSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Begins with the user word and name lead text, so strText1 is the user name. strText2 goes
    ''' between the not-logged-on piece and the plural computers word.
    ''' </summary>
    ReadOnly Property strFrInterfaceisnotloggedontoanycomputer(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText1 & StringTable.NotLoggedOnNl() & strText2 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.EndingText()
            Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText1 & StringTable.NotLoggedOnEn() & strText2 & StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.EndingText()
        End Get
    End Property
    ''' <summary>
    ''' Singular form of the logged-on message. The caller chooses this or the plural form below,
    ''' and appends any list of computers itself.
    ''' </summary>
    ReadOnly Property strFrInterfaceloggedontothefollowingcomputer(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText1 & StringTable.LoggedOnComputerNl() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.EndingText()
            Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText1 & StringTable.LoggedOnComputerEn() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.EndingText()
        End Get
    End Property
    ''' <summary>
    ''' Plural form. It uses LoggedOnComputersNl or LoggedOnComputersEn and the plural computers
    ''' word from ObjectTypeStrings.
    ''' </summary>
    ReadOnly Property strFrInterfaceloggedontothefollowingcomputers(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText1 & StringTable.LoggedOnComputersNl() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.EndingText()
            Return "" & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.NameLeadText() & strText1 & StringTable.LoggedOnComputersEn() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.EndingText()
        End Get
    End Property

    ''' <summary>
    ''' Fixed label followed by the plural computers word.
    ''' </summary>
    ReadOnly Property strFrInterfaceLogonDataofScannedComputers() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.LogonDataNl() & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
            Return StringTable.LogonDataEn() & ObjectTypeStrings.strFrPopularObjTypeComputers & ""
        End Get
    End Property

    ''' <summary>
    ''' Puts ObjectStateFlags.ProductName in front of the language's product-of text.
    ''' </summary>
    ReadOnly Property strFrInterfaceisaproductofMitaBex() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return ObjectStateFlags.ProductName & StringTable.ProductOfNl()
            Return ObjectStateFlags.ProductName & StringTable.ProductOfEn()
        End Get
    End Property

    ''' <summary>
    ''' Inserts ObjectStateFlags.ProductName twice, around the middle piece, so a change to that
    ''' name shows up in both places.
    ''' </summary>
    ReadOnly Property strFrInterfaceisaproductofMitaBexTool() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return ObjectStateFlags.ProductName & StringTable.ProductToolMiddleNl() & ObjectStateFlags.ProductName & StringTable.ProductToolSuffixNl()
            Return ObjectStateFlags.ProductName & StringTable.ProductToolMiddleEn() & ObjectStateFlags.ProductName & StringTable.ProductToolSuffixEn()
        End Get
    End Property

    ReadOnly Property strFrInterfaceBuyText() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.BuyTextNl()
            Return StringTable.BuyTextEn()
        End Get
    End Property

    ''' <summary>
    ''' English ends with the shared PeriodText and Dutch with BuyToolSuffixNl, so editing
    ''' PeriodText also affects the membership-between message.
    ''' </summary>
    ReadOnly Property strFrInterfaceBuyTextTool() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.BuyToolPrefixNl() & ObjectStateFlags.ProductName & StringTable.BuyToolSuffixNl()
            Return StringTable.BuyToolPrefixEn() & ObjectStateFlags.ProductName & StringTable.PeriodText()
        End Get
    End Property

    ReadOnly Property strFrInterfaceJoinProgram() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.JoinProgramNl()
            Return StringTable.JoinProgramEn()
        End Get
    End Property

    ''' <summary>
    ''' Where English puts NameLeadText before strText1, Dutch uses LoseMembersMiddleNl. This
    ''' message and the next differ only in the final word, members here and memberships there.
    ''' </summary>
    ReadOnly Property strFrInterfaceWillLoseEffectiveMembers(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.LoseMembersPrefixNl() & ObjectTypeStrings.strFrPopularObjTypeMembership & StringTable.LoseMembersMiddleNl() & strText1 & StringTable.LoseMembersListNl() & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.LoseMembersSuffixNl()
            Return StringTable.LoseMembersPrefixEn() & ObjectTypeStrings.strFrPopularObjTypeMembership & StringTable.NameLeadText() & strText1 & StringTable.LoseMembersListEn() & ObjectTypeStrings.strFrPopularObjTypeMembers & StringTable.LoseMembersSuffixEn()
        End Get
    End Property

    ReadOnly Property strFrInterfaceWillLoseEffectiveMemberOfs(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.LoseMembersPrefixNl() & ObjectTypeStrings.strFrPopularObjTypeMembership & StringTable.LoseMembersMiddleNl() & strText1 & StringTable.LoseMembersListNl() & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.LoseMembersSuffixNl()
            Return StringTable.LoseMembersPrefixEn() & ObjectTypeStrings.strFrPopularObjTypeMembership & StringTable.NameLeadText() & strText1 & StringTable.LoseMembersListEn() & ObjectTypeStrings.strFrPopularObjTypeMemberships & StringTable.LoseMembersSuffixEn()
        End Get
    End Property

    ''' <summary>
    ''' Starts with Separator so it can be appended. strText1 and strText2 go into the between and
    ''' and pieces, and the text ends with PeriodText.
    ''' </summary>
    ReadOnly Property strFrInterfaceSpaceMembershipBetween(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeMembership & StringTable.MembershipBetweenNl() & strText1 & StringTable.MembershipAndNl() & strText2 & StringTable.PeriodText()
            Return StringTable.Separator() & ObjectTypeStrings.strFrPopularObjTypeMembership & StringTable.MembershipBetweenEn() & strText1 & StringTable.MembershipAndEn() & strText2 & StringTable.PeriodText()
        End Get
    End Property

    ''' <summary>
    ''' Returns the same StringTable.RemoteControlClientDp in both languages.
    ''' </summary>
    ReadOnly Property strFrInterfaceRemoteControlClientDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.RemoteControlClientDp()
            Return StringTable.RemoteControlClientDp()
        End Get
    End Property

    ''' <summary>
    ''' The three remote-control client messages are fixed sentences with no caller data. Only the
    ''' language flag selects the StringTable entry.
    ''' </summary>
    ReadOnly Property strFrInterfaceRemoteControlClientisinstalledasaService() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.RcServiceInstalledNl()
            Return StringTable.RcServiceInstalledEn()
        End Get
    End Property
    ReadOnly Property strFrInterfaceInstallRemoteControlClientasaService() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.InstallRcServiceNl()
            Return StringTable.InstallRcServiceEn()
        End Get
    End Property
    ReadOnly Property strFrInterfacePushRemoteControlClientasaDesktopLink() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then Return StringTable.PushRcLinkNl()
            Return StringTable.PushRcLinkEn()
        End Get
    End Property
#End Region


#End Region

End Module
End Namespace

' Supplies user-interface text in Dutch or English. Each read-only property checks
' Helpers.AppHelper.IsDutchInterface when it is read and returns the matching sentence.
' Parameterized properties splice caller-supplied values, such as a host name, a path or version
' numbers, into fixed wording. Many also pull shared noun phrases from ObjectTypeStrings,
' PopularObjectTypes, LocalizedStrings and AppConstants, so object-type names match across
' messages. A few read licensing state from Helpers.AppHelper at call time, such as remaining
' trial days and license counts. Nothing is cached here, so a change of interface language shows
' up the next time a property is read.
Namespace Localization
Partial Module InterfaceStrings2


    ''' <summary>
    ''' Builds the empty-groups prompt. strText1 goes after "on" or "op", and the groups noun comes
    ''' from ObjectTypeStrings. Passing Nothing leaves an empty slot, because VB's &amp; operator
    ''' treats Nothing as an empty string.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceListEmptyGroupsin(ByVal strText1 As String) As String
        Get
            ' The language test is repeated inside each getter rather than stored, so switching
            ' language affects the next read. A new property should keep this same If/Else shape
            ' so that both languages stay paired.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Geef een lijst van de lege groepen in " & ObjectTypeStrings.strFrPopularObjTypeGroups & " op " & strText1 & "."
            Else
                Return "List empty groups in " & ObjectTypeStrings.strFrPopularObjTypeGroups & " on " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The computer noun comes from PopularObjectTypes. The Dutch text joins it straight to
    ''' "informatie" with no space, forming one compound word. If the noun were "computer", the
    ''' result would contain "computerinformatie", while the English text keeps a space before
    ''' "information".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGetComputerInformationin(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Verkrijg " & PopularObjectTypes.strFrPopularObjTypeComputer & "informatie op " & strText1 & "."
            Else
                Return "Get " & PopularObjectTypes.strFrPopularObjTypeComputer & " information on " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Two shared nouns, users and print queues, frame the host name. For strText1 = "SRV01" the
    ''' English result is "List &lt;users&gt; and their &lt;print queues&gt; on SRV01."
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUsersandtheirPrinterson(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Geef een lijst van " & ObjectTypeStrings.strFrPopularObjTypeUsers & " en hun " & ObjectTypeStrings.strFrPopularObjTypePrintQueues & " op " & strText1 & "."
            Else
                Return "List " & ObjectTypeStrings.strFrPopularObjTypeUsers & " and their " & ObjectTypeStrings.strFrPopularObjTypePrintQueues & " on " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the running version and strText2 the newest. For "1.2" and "1.3" this gives "You
    ''' are running version 1.2, while the latest version is 1.3." No comparison happens here; the
    ''' caller decides whether to show this property or the next one.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouarerunningavailableversion(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Je draait versie " & strText1 & ", terwijl de nieuwste versie " & strText2 & " is."
            Else
                Return "You are running version " & strText1 & ", while the latest version is " & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes the same two arguments in the same order as the previous property, so a caller can
    ''' pass identical values to whichever message fits.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouarerunningthelatestversion(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Je draait de nieuwste versie " & strText1 & " (nieuwsste versie " & strText2 & ")."
            Else
                Return "You are running the latest version " & strText1 & " (latest version " & strText2 & ")."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDownloadNewVersion() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Download nieuwe versie"
            Else
                Return "Download new version"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the bare word with no leading space in either language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceSearch() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Zoeken"
            Else
                Return "Search"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A fixed sentence with no inserted values. The Dutch wording covers only the "custom" case,
    ''' with no counterpart for "or legacy".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThisisacustomorlegacyList() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Dit is een aangepaste lijst die niet kan worden verwijderd."
            Else
                Return "This is a custom or legacy list that cannot be removed."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The leading space lets the suffix be appended straight after a node name. For example,
    ''' "Finance" &amp; this gives "Finance (rights)".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRightsorOwnerNode() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " (rechten)"
            Else
                Return " (rights)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text is the same " (rechten)" as the previous property, while the English text is
    ''' " (right)".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRightsorOwnerNodes() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " (rechten)"
            Else
                Return " (right)"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfacePleasebepatient() As String
        Get
            ' Appears to be shown during long-running work; no value is inserted, so the text is
            ' the same on every read in a given language.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Gelieve gedult te hebben."
            Else
                Return "Please be patient."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a long sentence from four shared nouns plus LocalizedStrings.strFrAdMemberOf. The
    ''' empty literal before the line continuation adds nothing, so the profile-group and group
    ''' nouns end up joined by a hyphen, as "&lt;profile group&gt;-&lt;group&gt;". The shared pieces
    ''' sit in the same order in both languages, so each must read correctly in that position.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLicensescanonlybeinstalledviaProfilesCreateaProfileGroup() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Licenties kunnen enkel worden geïnstalleerd via " & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & " (Creëer een " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "-" & PopularObjectTypes.strFrPopularObjTypeGroup & "" _
                    & " en toewijzing " & ObjectTypeStrings.strFrPopularObjTypeUsers & " " & LocalizedStrings.strFrAdMemberOf & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & ")."
            Else
                Return "Licenses can only be installed via " & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & " (Create a " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "-" & PopularObjectTypes.strFrPopularObjTypeGroup & "" _
                    & " and assign " & ObjectTypeStrings.strFrPopularObjTypeUsers & " " & LocalizedStrings.strFrAdMemberOf & " the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & ")."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Extends the previous sentence with "or open an existing one" before the assignment clause.
    ''' The Dutch branch also places "toe" ahead of the member-of phrase and uses "de" where English
    ''' has "the". When shared wording changes, keep both properties in step.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLicensescanonlybeinstalledviaProfilesCreateaProfileGrouporopen() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Licenties kunnen enkel worden geïnstalleerd via " & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & " (Creëer een " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "-" & PopularObjectTypes.strFrPopularObjTypeGroup & " of open een bestaande" _
                    & " en voeg " & ObjectTypeStrings.strFrPopularObjTypeUsers & " toe " & LocalizedStrings.strFrAdMemberOf & " de " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & ")."
            Else
                Return "Licenses can only be installed via " & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & " (Create a " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "-" & PopularObjectTypes.strFrPopularObjTypeGroup & " or open an existing one" _
                    & " and assign " & ObjectTypeStrings.strFrPopularObjTypeUsers & " " & LocalizedStrings.strFrAdMemberOf & " the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & ")."
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the parent path and strText2 the host. The trailing colon suits a heading above
    ''' a list. For "C:\Homes" and "FS1" the English result is "Obsolete &lt;home directories&gt;
    ''' under C:\Homes on FS1:". Both branches begin with the same word "Obsolete".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObsoleteHomeDirectoriesunderon(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Obsolete " & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & " onder " & strText1 & " op " & strText2 & ":"
            Else
                Return "Obsolete " & ObjectTypeStrings.strFrPopularObjTypeHomeDirectories & " under " & strText1 & " on " & strText2 & ":"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Matches the previous property but uses the profile-directories noun, with the same argument
    ''' order and trailing colon.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObsoleteProfileDirectoriesunderon(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Obsolete " & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & " onder " & strText1 & " op " & strText2 & ":"
            Else
                Return "Obsolete " & ObjectTypeStrings.strFrPopularObjTypeProfileDirectories & " under " & strText1 & " on " & strText2 & ":"
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the profile name, placed before the profile-group noun, and strText2 is the
    ''' location. The Dutch text uses "in" where the English uses "on".
    ''' </summary>
    Public ReadOnly Property strFrInterfacePropertiesofProfile(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Eigenschappen van " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " in " & strText2 & "."
            Else
                Return "Properties of " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " on " & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' A generic two-argument form: strText1 names the object and strText2 the host, giving
    ''' "Properties of X on Y."
    ''' </summary>
    Public ReadOnly Property strFrInterfacePropertiesofon(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Eigenschappen van " & strText1 & " op " & strText2 & "."
            Else
                Return "Properties of " & strText1 & " on " & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same argument order as the previous property, giving "Rename X on Y."
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRenameon(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Hernoemen " & strText1 & " op " & strText2 & "."
            Else
                Return "Rename " & strText1 & " on " & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The leading space and trailing period let this follow a name directly. For example, "Group
    ''' A" &amp; this gives "Group A contains no licenses." The license fragments below follow the
    ''' same pattern.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceContainsnoLicenses() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " bevat geen licenties."
            Else
                Return " contains no licenses."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike most sentences here, this one has no trailing period, so the caller supplies any
    ''' punctuation.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLicenseisnolongervalid() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Licentie is niet meer geldig"
            Else
                Return "License is no longer valid"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A variant of the no-licenses fragment for the additional-license case, with the same leading
    ''' space and trailing period.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceContainsnoadditionalLicenses() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " bevat geen bijkomende licenties."
            Else
                Return " contains no additional licenses."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The singular form of a counted fragment. The caller prefixes the number and picks the form:
    ''' "1" &amp; this gives "1 additional license.", while "3" &amp; the plural property below
    ''' gives "3 additional licenses." Nothing here chooses between singular and plural.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceadditionallicense() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " bijkomende licentie."
            Else
                Return " additional license."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The plural partner of the previous property, used for counts other than one.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceadditionallicenses() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " bijkomende licenties."
            Else
                Return " additional licenses."
            End If
        End Get
    End Property

    ''' <summary>
    ''' A singular fragment for a plain license count, such as "1 license." The caller chooses
    ''' between this and the plural below.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpacelicense() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " licentie."
            Else
                Return " license."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The plural partner of the previous property, such as "4 licenses."
    ''' </summary>
    Public ReadOnly Property strFrInterfacelicenses() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return " licenties."
            Else
                Return " licenses."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The application name comes from AppConstants. The Dutch text places it before "licentie",
    ''' while the English text places it after "licensed to use".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherearenousersfoundwhoarelicensed() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Er werden geen " & ObjectTypeStrings.strFrPopularObjTypeUsers & " gevonden die een " & AppConstants.strFrAppName & " licentie hebben."
            Else
                Return "There are no " & ObjectTypeStrings.strFrPopularObjTypeUsers & " found who are licensed to use " & AppConstants.strFrAppName & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Heads a list of licensed users, using the same users noun and application name as the
    ''' previous message.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThefollowingusersarelicensed() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Volgende " & ObjectTypeStrings.strFrPopularObjTypeUsers & " hebben een " & AppConstants.strFrAppName & " licentie."
            Else
                Return "The following " & ObjectTypeStrings.strFrPopularObjTypeUsers & " are licensed to use " & AppConstants.strFrAppName & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads Helpers.AppHelper.DaysLeft on each call and converts it with ToString, so the count is
    ''' current when the text is built. The sentence starts with lowercase "is", so the caller
    ''' prefixes a subject such as the product name.
    ''' </summary>
    Public ReadOnly Property strFrInterfacemeantforevaluationpurposesonly() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "is een proefversie enkel bedoeld voor evaluatiedoeleinden. " & Helpers.AppHelper.DaysLeft.ToString & " dagen resterend."
            Else
                Return "is a trial version meant for evaluation purposes only. " & Helpers.AppHelper.DaysLeft.ToString & " days left."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The English branch uses strText1 as the day count. The Dutch branch does not use strText1
    ''' and reads Helpers.AppHelper.DaysLeft instead. Both languages show the same number only when
    ''' the caller passes that value.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThisisatrialversionmeantforevaluationpurposesonlyYouhavetrialdaysleft(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "is een proefversie enkel bedoeld voor evaluatiedoeleinden. " & Helpers.AppHelper.DaysLeft.ToString & " dagen resterend."
            Else
                Return "is a trial version meant for evaluation purposes only. " & strText1 & " days left."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSavetoBitmap() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Opslaan naar Bitmap"
            Else
                Return "Save to Bitmap"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The print-queue noun sits between "Add a" and "printer". The Dutch text also adds
    ''' "bijkomende" before "printer".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddPrinter() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Voeg een " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " bijkomende printer toe."
            Else
                Return "Add a " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " printer."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both numbers come from Helpers.AppHelper.AppLicProps at call time: the Count of
    ''' ArrProfilesAsGroups and IntNrOfLicenses, which the &amp; operator turns into text. strFrOpps
    ''' is lowercased with the current culture, so casing follows the user's locale rules. For 2
    ''' profile groups and 15 licenses the English result is "2 &lt;profile groups&gt; contains 15
    ''' users &lt;opps lowercased&gt;."
    ''' </summary>
    Public ReadOnly Property strFrInterfaceprofilescontainingatotalof() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return Helpers.AppHelper.AppLicProps.ArrProfilesAsGroups.Count.ToString & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & " bevatten " & Helpers.AppHelper.AppLicProps.IntNrOfLicenses _
                    & " gebruikers " & LocalizedStrings.strFrOpps.ToLower(System.Globalization.CultureInfo.CurrentCulture) & "."
            Else
                Return Helpers.AppHelper.AppLicProps.ArrProfilesAsGroups.Count.ToString & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroups _
                    & " contains " & Helpers.AppHelper.AppLicProps.IntNrOfLicenses & " users " & LocalizedStrings.strFrOpps.ToLower(System.Globalization.CultureInfo.CurrentCulture) & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts the file noun after the filesystem phrase and places strText1 as the host after
    ''' "from" or "van".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRemoteFileSystemof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Extern bestandssysteem " & ObjectTypeStrings.strFrPopularObjTypeFile & " van " & strText1 & "."
            Else
                Return "Remote filesystem " & ObjectTypeStrings.strFrPopularObjTypeFile & " from " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' In the English branch, + binds tighter than &amp; in VB, so the two literal sentences are
    ''' joined first. The result is the same as using &amp; throughout, because both operands are
    ''' strings. The Dutch branch starts with an empty literal, which adds nothing, and has no word
    ''' for "Investigated".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceInvestigateddirectoryUsethefiltertogetthesecurityinformationyouneed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & PopularObjectTypes.strFrPopularObjTypeFolder & " heeft te veel securiteitsinformatie." & " Gebruik de filter om de securiteitsinformatie te verkrijgen die u nodig heeft."
            Else
                Return "Investigated " & strText1 & " directory has too much security information." + " Use the filter to get the security information you need."
            End If
        End Get
    End Property

    ''' <summary>
    ''' This property and the two after it follow the previous pattern and differ only in the noun:
    ''' directories, object or objects from ObjectTypeStrings. The English text for the noun is
    ''' fixed, while the Dutch text takes the shared noun.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceInvestigateddirectoriesUsethefiltertogetthesecurityinformationyouneed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeDirectories & " heeft te veel securiteitsinformatie." & " Gebruik de filter om de securiteitsinformatie te verkrijgen die u nodig heeft."
            Else
                Return "Investigated " & strText1 & " directories has too much security information." + " Use the filter to get the security information you need."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceInvestigatedobjectUsethefiltertogetthesecurityinformationyouneed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObject & " heeft te veel securiteitsinformatie." & " Gebruik de filter om de securiteitsinformatie te verkrijgen die u nodig heeft."
            Else
                Return "Investigated " & strText1 & " object has too much security information." + " Use the filter to get the security information you need."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceInvestigatedobjectsUsethefiltertogetthesecurityinformationyouneed(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObjects & " heeft te veel securiteitsinformatie." & " Gebruik de filter om de securiteitsinformatie te verkrijgen die u nodig heeft."
            Else
                Return "Investigated " & strText1 & " objects has too much security information." + " Use the filter to get the security information you need."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Has no trailing period, unlike the neighbouring "Search in" and "Add entry to" messages, so
    ''' it suits a menu label.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCopytoDP(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Kopiëer naar " & strText1
            Else
                Return "Copy to " & strText1
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSearchin(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Zoek in " & strText1 & "."
            Else
                Return "Search in " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text ends with an ellipsis, while the English text ends with a single period.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEdit(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Wijzig " & strText1 & "..."
            Else
                Return "Edit " & strText1 & "."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAddEntryto(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Voeg toe aan " & strText1 & "."
            Else
                Return "Add entry to " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The event-log noun comes from ObjectTypeStrings, and strText1 is the source host after
    ''' "from" or "van".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSearchinEventLogof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Zoekopdracht in " & ObjectTypeStrings.strFrPopularObjTypeEventLog & " van " & strText1 & "."
            Else
                Return "Search in " & ObjectTypeStrings.strFrPopularObjTypeEventLog & " from " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The trailing colon suits a label in front of an input field; strText1 names what is to be
    ''' specified.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpecify(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Specificeer " & strText1 & ":"
            Else
                Return "Specify " & strText1 & ":"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns a sentence fragment that other text must complete. The English text ends with "that
    ''' do not" and the Dutch with "zonder", so the caller appends the condition after it.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFilteroutallthat(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Filter " & strText1 & " zonder"
            Else
                Return "Filter out all " & strText1 & " that do not"
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 names the object whose access control lists are shown.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceACLsof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "ACLs van " & strText1 & "."
            Else
                Return "ACLs of " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user noun comes from PopularObjectTypes; strText1 is the host where the account will be
    ''' created.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCreateanewUseron(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Creëer een nieuwe " & PopularObjectTypes.strFrPopularObjTypeUser & " op " & strText1 & "."
            Else
                Return "Create a new " & PopularObjectTypes.strFrPopularObjTypeUser & " on " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the previous property, with the group noun from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCreateanewGroupon(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Creëer een nieuwe " & PopularObjectTypes.strFrPopularObjTypeGroup & " op " & strText1 & "."
            Else
                Return "Create a new " & PopularObjectTypes.strFrPopularObjTypeGroup & " on " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The single-argument form of "Properties of X on Y", for callers that have no host to name.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePropertiesof(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Eigenschappen van " & strText1 & "."
            Else
                Return "Properties of " & strText1 & "."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceEnterPorts() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Geef poorten op."
            Else
                Return "Enter ports."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceChoose() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Kies"
            Else
                Return "Choose"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text joins the profile-group noun to "hoofdbeheerders" with a hyphen. The English
    ''' text puts the noun between "for" and "Masters".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProhibitedFunctions() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Verboden functies " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "-hoofdbeheerders"
            Else
                Return "Prohibited functions for " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " Masters"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed text with no shared nouns, so "Active Directory" and its Dutch wording are not taken
    ''' from the shared string modules.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProhibitedFunctionsGrayed() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Verboden functies (Controle van beheer aan te passen in Actieve Map)"
            Else
                Return "Prohibited Functions (Control of Administration to be modified in Active Directory)"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSelect() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Selecteer"
            Else
                Return "Select"
            End If
        End Get
    End Property


    Public ReadOnly Property strFrInterfaceDefaultPort() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Standaard poort"
            Else
                Return "Default port"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceHasLocalAdminRights() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Bestaande lokale beheerrechtengebruiker"
            Else
                Return "Has local admin rights"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOnlyWriteToProfile() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Enkel schrijven naar gebruikersprofiel"
            Else
                Return "Only write on Customer user profile"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUNCBothAccess() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Toon het volledig pad van deze gedeelde map"
            Else
                Return "Display full path of this shared folder"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The prompt ends with a colon for an input field that follows it.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEnterClientUserName() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Geef doelgebruikersnaam op:"
            Else
                Return "Enter target user name:"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A lowercase label; the Dutch text spells it with a hyphen.
    ''' </summary>
    Public ReadOnly Property strFrInterfacetargetCompUserEmail() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "e-mail"
            Else
                Return "email"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDnsSmtpHost() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Stuurprogramma van het mailbeheersysteem"
            Else
                Return "Name of the mail management system driver"
            End If
        End Get
    End Property

    ''' <summary>
    ''' A fixed instruction with no inserted values, so both texts stay the same whatever folder is
    ''' selected.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSharedAccessFolder() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Selecteer een lokale map en open of wissel van mappen om een andere locatie te bekijken"
            Else
                Return "Select a local folder and open or change folders and folder structure for other location"
            End If
        End Get
    End Property
End Module
End Namespace

' Supplies the interface's prompt, warning and status texts as read-only module properties. Each
' getter chooses between a Dutch and an English wording by testing
' Helpers.AppHelper.IsDutchInterface on every read. Nothing is cached, so a change to that flag or
' to the current user shows up on the next access. Many sentences are built from shared terms held
' in PopularObjectTypes, ObjectTypeStrings, WmiObjectTypes, LocalizedStrings and
' ObjectStateFlags.AppName, so renaming a term there changes every sentence here that uses it.
' Properties that take string arguments insert the caller's text unchanged, and some return
' fragments ending in a space or dash that a caller completes.
Namespace Localization
Partial Module InterfaceStrings2

    ''' <summary>
    ''' Reads the user from Helpers.AppHelper.AppUser.User on each access, so the question names
    ''' whoever is current when the prompt is built. For a user value U, the English text reads "Do
    ''' you wish to install a &lt;print queue term&gt; for U?".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDoyouwishtoinstallaprinterfor() As String
        Get
            ' The flag is compared with True on each read, and any value other than True falls
            ' through to the English branch. The same test opens every property in this module.
            If Helpers.AppHelper.IsDutchInterface = True Then
                'dutch
                Return "Wenst U een " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " te installeren voor " & Helpers.AppHelper.AppUser.User & "?"
            Else
                Return "Do you wish to install a " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " for " & Helpers.AppHelper.AppUser.User & "?"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both wordings take the group term from PopularObjectTypes, so this sentence follows any
    ''' change to that term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAttributeonGroupisalreadyfilled() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Het " & PopularObjectTypes.strFrPopularObjTypeGroup & " attribuut is reeds ingevuld."
            Else
                Return "The " & PopularObjectTypes.strFrPopularObjTypeGroup & " attribute is already filled."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Joins the plural object term from ObjectTypeStrings with the container term from
    ''' PopularObjectTypes. Because the two terms come from different modules, both must be checked
    ''' when terms are renamed. The Dutch branch attaches the object term to a fixed "sub-" prefix
    ''' with no space.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceBecausethesepermissionspropagatetochildobjectsmakingthischangewillrequiremorestorageandtimetoevaluate() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Aangezien deze rechten zich verspreiden naar sub-" & ObjectTypeStrings.strFrPopularObjTypeObjects & " van de " & PopularObjectTypes.strFrPopularObjTypeContainer & " zullen na deze wijziging meer opslagcapaciteit en tijd nodig zijn."
            Else
                Return "Because these permissions propagate to child " & ObjectTypeStrings.strFrPopularObjTypeObjects & " of the " & PopularObjectTypes.strFrPopularObjTypeContainer & " making this change will require more storage and time to evaluate."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches are fixed text with no shared terms, so a change to a term module does not
    ''' affect this sentence.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConsidereitherreplacingtheabovepermissionswithfewermoreinclusivepermissionsornotproceedingwiththischange() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Overweeg de bovenstaande toegangsrechten te vervangen door meer omvattende toegangsrechten, of ga niet verder met deze wijziging."
            Else
                Return "Consider either replacing the above permissions with fewer, more inclusive permissions or not proceeding with this change."
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceDoyouwanttocontinuemakingthischange() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Wil U doorgaan met deze wijziging?"
            Else
                Return "Do you want to continue making this change?"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceAudioTutorialunavailable() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Audio-tutorials onbeschikbaar"
            Else
                Return "Audio Tutorials unavailable"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Neither branch adds any shared term. The English sentence has two spaces after its first
    ''' full stop; the Dutch one has a single space.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAnaudiotutorialforthisfunctionisnotyetavailableDoyouwishtoviewthetexttutorialinstead() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Voor deze functie is nog geen audio-tutorial beschikbaar. Wilt U de bijbehorende tekst-tutorial raadplegen?"
            Else
                Return "An audio tutorial for this function is not yet available.  Do you wish to view the text tutorial instead?"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceSpaceMove() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Lege ruimte bij verplaatsen"
            Else
                Return "Space Move"
            End If
        End Get
    End Property
    ''' <summary>
    ''' The article before the inserted singular object term is fixed text in both branches ("this"
    ''' and "dit"), so it does not adapt if the shared term changes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAreyousureyouwanttomovethisobject() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Bent U zeker dat U dit " & ObjectTypeStrings.strFrPopularObjTypeObject & " wilt verplaatsen?"
            Else
                Return "Are you sure you want to move this " & ObjectTypeStrings.strFrPopularObjTypeObject & "?"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches insert the event log, file and event viewer terms, joined by literal spaces.
    ''' The Dutch branch uses the file term twice and ends with a fixed Control Panel path. The
    ''' English branch uses the file term once.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheeventlogfileisfullIfyouincreaseitssize() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Het " & ObjectTypeStrings.strFrPopularObjTypeEventLog & " " & ObjectTypeStrings.strFrPopularObjTypeFile & " is vol. Hetgeen u eenmalig en handmatig kunt oplossen door de grootte van het " & ObjectTypeStrings.strFrPopularObjTypeFile & " te vergroten in " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " via 'Controlepaneel > Beheer'."
            Else
                Return "The " & ObjectTypeStrings.strFrPopularObjTypeEventLog & " " & ObjectTypeStrings.strFrPopularObjTypeFile & " is full.  If permissable, you may increase the setting for its size in " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & "."
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceDatacopycanbetimeconsuming() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Het kopieren van gegevens kan best wel wat tijd in beslag nemen."
            Else
                Return "Data copy can be time consuming."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each branch inserts the computer term four times, so a renamed term changes every one of
    ''' those spots in the sentence.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhencopyingdatafromoneremotecomputertoanotherremotecomputerthedatawillfirstbedownloadedtoyourcomputer() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Bij het kopieeren van gegevens van een " & PopularObjectTypes.strFrPopularObjTypeComputer & " naar een andere " & PopularObjectTypes.strFrPopularObjTypeComputer & " zullen de gegevens eerst op uw " & PopularObjectTypes.strFrPopularObjTypeComputer & " worden geplaatst. Dit " & PopularObjectTypes.strFrPopularObjTypeComputer & " dient te beschikken over de benodigde plaatsingscapaciteit en dienst om vervolgens gegevens over te zenden naar de bestemming."
            Else
                Return "When copying data from one remote " & PopularObjectTypes.strFrPopularObjTypeComputer & " to another remote " & PopularObjectTypes.strFrPopularObjTypeComputer & " the data will first be downloaded to your " & PopularObjectTypes.strFrPopularObjTypeComputer & ". Your " & PopularObjectTypes.strFrPopularObjTypeComputer & " must have both available disk space and sufficient network service capacity to serve data to the destination."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the service term from WmiObjectTypes, not the other term modules. The Dutch form joins
    ''' the term to a hyphenated prefix with no space between them.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceStartRemoteRegistryService() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Start de Remote Register-" & WmiObjectTypes.strFrPopularObjTypeService & ""
            Else
                Return "Start Remote Registry " & WmiObjectTypes.strFrPopularObjTypeService & ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch forms the console name by adding a literal "s" directly to the service
    ''' term. A term value of "Service" gives "Services console". The Dutch branch hyphenates the
    ''' term onto "-beheer".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheRemoteRegistryServiceisnotstartedsotheremoteregistrycannotberead() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "De Remote Register-" & WmiObjectTypes.strFrPopularObjTypeService & " is niet gestart. Dientengevolge kan het register niet worden gelezen. Deze " & WmiObjectTypes.strFrPopularObjTypeService & " kan worden gestart via het " & WmiObjectTypes.strFrPopularObjTypeService & "-beheer. Wilt U de " & WmiObjectTypes.strFrPopularObjTypeService & " nu starten?"
            Else
                Return "The Remote Registry " & WmiObjectTypes.strFrPopularObjTypeService & " is not started so the remote registry cannot be read. This " & WmiObjectTypes.strFrPopularObjTypeService & " can be started from the " & WmiObjectTypes.strFrPopularObjTypeService & "s console. Do you want to start the " & WmiObjectTypes.strFrPopularObjTypeService & "?"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Unlike the question at the top of the module, this places the username label from
    ''' ObjectTypeStrings before the user value. For user U it gives "Install a &lt;print queue
    ''' term&gt; for &lt;username term&gt; U.".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceInstallaprinterforUserNameFSAppAppUserUser() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Installeer een " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " voor " & ObjectTypeStrings.strFrPopularObjTypeUsername & " " & Helpers.AppHelper.AppUser.User & "."
            Else
                Return "Install a " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " for " & ObjectTypeStrings.strFrPopularObjTypeUsername & " " & Helpers.AppHelper.AppUser.User & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch branch forms a plural by adding "en" to the singular object term. The English
    ''' branch keeps the singular form after the fixed article "an".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhavenotselectedanobjecttorestore() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Er werden geen " & ObjectTypeStrings.strFrPopularObjTypeObject & "en geselecteerd voor de restore-actie."
            Else
                Return "You have not selected an " & ObjectTypeStrings.strFrPopularObjTypeObject & " to restore."
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceYouhavenotselectedalocationtorestoreto() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Er werd geen locatie geselecteerd voor de restore-actie."
            Else
                Return "You have not selected a location to restore to."
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceDisableChangestoActiveDirectory() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Niet toepassen van wijzigingen aan de Directory Service"
            Else
                Return "Disable Changes to Active Directory"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceMessageIsTooLong() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Bericht is te lang."
            Else
                Return "Message is too long."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Combines the member-of and members terms from LocalizedStrings with
    ''' ObjectStateFlags.AppName, each used several times. The English branch ends with a question,
    ''' while the Dutch branch ends with a statement about the profile limit.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouareamemberofthisprofileIfyoudisallowmembers() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "U bent " & LocalizedStrings.strFrAdMemberOf & " dit " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ". Als u " & LocalizedStrings.strFrAdMembers & " van deze " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " niet langer toestaat in " & ObjectStateFlags.AppName & ", dan wordt uw " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "-lidmaatschap in " & ObjectStateFlags.AppName & " verwijderd. Het goedkeuren van " & LocalizedStrings.strFrAdMembers & " van deze " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " vermindert het maximaal aantal toegelaten profielen per gebruiker in " & ObjectStateFlags.AppName & "."
            Else
                Return "You are " & LocalizedStrings.strFrAdMemberOf & " this " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ".  If you disallow " & LocalizedStrings.strFrAdMembers & " of this " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " in " & ObjectStateFlags.AppName & ", your own " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " membership in " & ObjectStateFlags.AppName & " will be removed.  Do you want to approve " & LocalizedStrings.strFrAdMembers & " of this " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " in " & ObjectStateFlags.AppName & "?"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Ends with a trailing space and no value, so a caller appends the limit. For example,
    ''' following it with strFrInterfaceNumberofCharacters("250") gives "Maximum message length is
    ''' 250 Characters".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMaximumMessageLengthIs() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Maximum bericht lengte is "
            Else
                Return "Maximum message length is "
            End If
        End Get
    End Property
    ''' <summary>
    ''' The property does not choose between singular and plural; the caller picks this one or
    ''' strFrInterfaceNumberofCharacters. The argument goes first with no checks, so "1" gives "1
    ''' Character" or "1 teken". A Nothing argument joins as an empty string under VB's &amp;
    ''' operator, leaving " Character".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNumberofCharacter(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText & " teken"
            Else
                Return strText & " Character"
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plural companion of the property above: "250" gives "250 Characters" or "250 tekens".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNumberofCharacters(ByVal strText As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText & " tekens"
            Else
                Return strText & " Characters"
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch branch uses the fixed words " geen enkele ", with their own spaces, in the spot
    ''' where the English branch uses the StringTable value.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouarenotmemberofaprofilegroup() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "U bent " & LocalizedStrings.strFrAdMemberOf & " geen enkele " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & "."
            Else
                ' The StringTable value is joined between the member-of
                ' text and the profile-group name. No spaces are added around it here.
                Return "You are " & LocalizedStrings.strFrAdMemberOf & StringTable.ReadTextSlice1838Len6() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' LocalizedStrings.strFrOpps is inserted as is between a fixed word and the full stop.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTooFewstrFrOpps() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Onvoldoende " & LocalizedStrings.strFrOpps & "."
            Else
                Return "Insufficient " & LocalizedStrings.strFrOpps & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The English branch inserts the StringTable value twice, at the same spots as in
    ''' strFrInterfaceYouarenotmemberofaprofilegroup, again with no spaces added around it. The
    ''' Dutch branch uses fixed words in those places.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThereareenoughlicensesavailableforyoutouse() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Er zijn genoeg " & ObjectStateFlags.AppName & " licenties voorhanden om te gebruiken, maar U bent " & LocalizedStrings.strFrAdMemberOf & " geen enkele " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & " met vrije licenties. Neem contact op met uw beheerder als U " & LocalizedStrings.strFrAdMemberOf & " geen enkele " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & "."
            Else
                Return "There are not enough " & ObjectStateFlags.AppName & " licenses available for you to use.  You are " & LocalizedStrings.strFrAdMemberOf & StringTable.ReadTextSlice1838Len6() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & " with free licenses.  Contact your administrator if you are " & LocalizedStrings.strFrAdMemberOf & StringTable.ReadTextSlice1838Len6() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & PopularObjectTypes.strFrPopularObjTypeGroup & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' LocalizedStrings.strFrOpps appears three times in each branch. The plural group term here
    ''' comes from ObjectTypeStrings, not from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThetotaleffectivenumberofmembersofallyourProfileGroupscombinedexceeds() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Het totaal geldig aantal " & LocalizedStrings.strFrAdMembers & " van al uw " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & ObjectTypeStrings.strFrPopularObjTypeGroups & " bij elkaar, overschrijdt uw " & LocalizedStrings.strFrOpps & "-limiet. " & LocalizedStrings.strFrOpps & " tonen de maximale toegelaten lidmaatschappen die " & ObjectStateFlags.AppName & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & LocalizedStrings.strFrAdMembers & " mogen hebben in het " & ObjectStateFlags.AppName & " systeem. " & LocalizedStrings.strFrOpps & " zijn gebaseerd op uw " & ObjectTypeStrings.strFrPopularObjTypeMembership & "-limiet. Overtredingen kunnen gebeuren van zodra u meerdere " & ObjectStateFlags.AppName & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & ObjectTypeStrings.strFrPopularObjTypeGroups & "."
            Else
                Return "The total active number of " & LocalizedStrings.strFrAdMembers & " of all of your " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & ObjectTypeStrings.strFrPopularObjTypeGroups & " combined exceeds your " & LocalizedStrings.strFrOpps & " limit.  " & LocalizedStrings.strFrOpps & " display the maximum active memberships that " & ObjectStateFlags.AppName & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & LocalizedStrings.strFrAdMembers & " may have in the " & ObjectStateFlags.AppName & " system.  " & LocalizedStrings.strFrOpps & " are based on your " & ObjectTypeStrings.strFrPopularObjTypeMembership & " limit, and violations may occur when you have multiple " & ObjectStateFlags.AppName & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & ObjectTypeStrings.strFrPopularObjTypeGroups & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The caller's text goes first, followed by one space. A caller text of "Printer added." gives
    ''' "Printer added. Please remember that the drivers ...".
    ''' </summary>
    Public ReadOnly Property strFrInterfacePleaserememberthatthedriversalsoneedtobeinstalled(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return strText1 & " De stuurprogramma's moeten dus ook worden geinstalleerd voor de " & PopularObjectTypes.strFrPopularObjTypePrintQueue & "."
            Else
                Return strText1 & " Please remember that the drivers also need to be installed on the " & PopularObjectTypes.strFrPopularObjTypePrintQueue & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The threshold 15 is literal text in both branches, not a value computed or checked here. The
    ''' argument sits between that number and the rules term, so "X" gives "WARNING, More than 15 X
    ''' &lt;rules term&gt;.".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWarningmorethanrules(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Opgelet: meer dan 15 " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeRules & "."
            Else
                Return "WARNING, More than 15 " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeRules & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Ends with " - ", leaving the text open for the caller to append the location.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAternaterestorelocationfor(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Alternatieve restore locatie voor " & strText1 & " - "
            Else
                Return "Alternate Restore Location for " & strText1 & " - "
            End If
        End Get
    End Property
    ''' <summary>
    ''' The doubled quote marks inside the literal produce real quote characters, so a query abc
    ''' appears as "abc" in the message. The English branch has two spaces after the colon.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMultipleentriescontainingSearchQuerywerefoundSelecttheObjectyouaresearchingfor(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Er werden meervoudige items met de volgende zoekvraag gevonden: """ & strText1 & """ - Selecteer het " & ObjectTypeStrings.strFrPopularObjTypeObject & " dat u zoekt."
            Else
                Return "Multiple entries containing Search Query:  """ & strText1 & """ were found - Select the " & ObjectTypeStrings.strFrPopularObjTypeObject & " you are searching for."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses the same layout and quoting as the property above; only the closing clause differs.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMultipleentriescontainingSearchQuerywerefoundSelecttheObjectyouwanttochangeorrestore(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Er werden meervoudige items met de volgende zoekvraag gevonden: """ & strText1 & """ - Selecteer het " & ObjectTypeStrings.strFrPopularObjTypeObject & " dat u wilt wijzigen of restoren."
            Else
                Return "Multiple entries containing Search Query:  """ & strText1 & """ were found - Select the " & ObjectTypeStrings.strFrPopularObjTypeObject & " you want to change or restore."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The first argument comes before the word "attribute" or "attribuut". The second follows the
    ''' fixed word "Global" and comes before the profile group term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheattributeofthegroupyouaretryingtoconvert(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Het " & strText1 & " attribuut van de " & PopularObjectTypes.strFrPopularObjTypeGroup & " die u tracht om te vormen, stelt waarden bloot die al zijn vervat in de Global " & strText2 & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "."
            Else
                Return "The " & strText1 & " attribute of the " & PopularObjectTypes.strFrPopularObjTypeGroup & " you are trying to convert, exposes values that are already contained in the Global " & strText2 & " " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The first argument comes before the rules term. The English branch puts "the" before the
    ''' second argument, while the Dutch branch uses "van" with no article.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThechangeyouareabouttomakewillresultinrulesbeingaddedtotheAccessControlListof(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "De wijziging welke u op punt staat te verrichten, koppelt de " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeRules & " aan de Access Control List van " & strText2 & "."
            Else
                Return "The change you are about to make will result in " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeRules & " being added to the Access Control List of the " & strText2 & "."
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceNoObjectsfound() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Geen " & ObjectTypeStrings.strFrPopularObjTypeObjects & " gevonden."
            Else
                Return "No " & ObjectTypeStrings.strFrPopularObjTypeObjects & " found."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch branch starts with an empty literal and puts the count first, followed by
    ''' "gevonden". The English branch starts with "Found". So "3" gives "3 &lt;object term&gt;
    ''' gevonden." or "Found 3 &lt;object term&gt;.".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFoundObject(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObject & " gevonden."
            Else
                Return "Found " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObject & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plural counterpart of strFrInterfaceFoundObject; the caller chooses between the two
    ''' forms.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFoundObjects(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObjects & " gevonden."
            Else
                Return "Found " & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObjects & "."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches put the count first; the English branch ends with a capitalised "Changed.".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceImplementObject(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObject & " gewijzigd."
            Else
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObject & " Changed."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The plural counterpart of strFrInterfaceImplementObject, chosen by the caller.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceImplementObjects(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObjects & " gewijzigd."
            Else
                Return "" & strText1 & " " & ObjectTypeStrings.strFrPopularObjTypeObjects & " Changed."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches return the same text, so editing one leaves the other language unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceVideoTutorials() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Video Tutorials"
            Else
                Return "Video Tutorials"
            End If
        End Get
    End Property
    ''' <summary>
    ''' Only the English branch inserts the computer term, so a change to that term affects just the
    ''' English wording.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRetrievingdatafromcomputerspleasebepatient() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Ophalen van gegevens - Even geduld aub."
            Else
                Return "Retrieving data from " & PopularObjectTypes.strFrPopularObjTypeComputer & ", please be patient."
            End If
        End Get
    End Property
    ''' <summary>
    ''' The Dutch branch starts with the plural object term, while the English branch puts it after
    ''' "Changing".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceChangingobjectsPleasebepatient() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeObjects & " worden gewijzigd - Even geduld aub."
            Else
                Return "Changing " & ObjectTypeStrings.strFrPopularObjTypeObjects & ", please be patient."
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceAlreadysettonewvalue() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Al ingesteld op nieuwe waarde."
            Else
                Return "Already set to new value."
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceNotenoughinput() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Onvoldoende invoer."
            Else
                Return "Not enough input."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Each branch inserts the password term from LocalizedStrings four times, once as a noun and
    ''' three times in compounds. The Dutch branch hyphenates those compounds.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepasswordcouldnotbesetChecktheminimumpasswordlengthpasswordcomplexityandpasswordhistoryrequirements() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Het " & LocalizedStrings.strFrPassword & " kon niet worden ingesteld. Controleer de minimale " & LocalizedStrings.strFrPassword & "-lengte, " & LocalizedStrings.strFrPassword & "-complexiteit en vereisten omtrent de " & LocalizedStrings.strFrPassword & "-geschiedenis."
            Else
                Return "The " & LocalizedStrings.strFrPassword & " could not be set.  Check the minimum " & LocalizedStrings.strFrPassword & " length, " & LocalizedStrings.strFrPassword & " complexity and history requirements."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Both branches begin with the password term after an empty literal, so the sentence starts
    ''' with that term's own capitalisation.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePasswordhasbeensuccessfullychanged() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & LocalizedStrings.strFrPassword & " is met succes gewijzigd."
            Else
                Return "" & LocalizedStrings.strFrPassword & " has been successfully changed."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Fixed text in both branches; no shared terms are used.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAnunidentifiedErroroccurred() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Er is een ongeidentificeerde fout opgetreden."
            Else
                Return "An unidentified Error occurred."
            End If
        End Get
    End Property
End Module
End Namespace

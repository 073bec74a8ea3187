' Builds the user-facing message texts for file, folder, share, permission, directory-object,
' mailbox and test-run situations, each as a read-only property of the InterfaceStrings module.
' Every getter checks Helpers.AppHelper.IsDutchInterface and returns a Dutch sentence when it
' equals True, otherwise an English one. The check runs inside the getter, so each read reflects
' the flag at that moment rather than a value fixed at startup. Parameterized properties splice
' caller-supplied names into the sentence, mostly wrapped in double quotes. Shared terms are read
' from PopularObjectTypes, ObjectTypeStrings and LocalizedStrings on every call. The module keeps
' no fields and needs no call order: callers read a property and use the returned string.
Imports System.DirectoryServices
Imports Microsoft.VisualBasic.Strings


Namespace Localization
Partial Module InterfaceStrings
    ''' <summary>
    ''' Reports a failure to open or create an event log; strText1 is the source name, shown in
    ''' quotes after the word Source and followed by a hint about write access.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCannotopenlogforsourceYoumaynothavewriteaccess(strText1 As String) As String
        Get
            ' The Dutch branch is taken only when IsDutchInterface compares equal to True; any
            ' other result falls through to the English Return below, which is therefore the
            ' default text.
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " kon de auditlog niet openen." & ObjectStateFlags.DoubleNewLine & "Bron: """ & strText1 & """. U hebt misschien geen schrijftoegangsrechten voor dit logbestand."

            ' Worked example: with strText1 = "App" the result is the heading sentence, then
            ' ObjectStateFlags.DoubleNewLine, then Source: "App". followed by the hint. Each
            ' doubled quote inside a literal emits one quote character.
            Return "The " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " could not open/create an event log." & ObjectStateFlags.DoubleNewLine & "Source: """ & strText1 & """. You may not have write-access to this registry location."
        End Get
    End Property

    ''' <summary>
    ''' Takes no arguments, so each language always yields the same two-part text, joined by
    ''' ObjectStateFlags.DoubleNewLine.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAccessToTheFileSystemIsDenied As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Toegang tot dit bestand is niet toegestaan." & ObjectStateFlags.DoubleNewLine & "Waarschijnlijk gebruikt u geen Vista-bewust account of bent u IT-beheerder op deze vista-PC en hebt u deze printjob uitgevoerd zonder rechtermuisknop (uitvoeren als administrator)."

            Return "Access to this file / folder is denied." & ObjectStateFlags.DoubleNewLine & "You're most likely not using a Vista-aware account or you're an IT administrator on this vista-pc and you have not run this print job with a shift-right mouse click (run as administrator)."
        End Get
    End Property
    ''' <summary>
    ''' strText1 is inserted verbatim, so a path with quotes or trailing spaces appears exactly as
    ''' passed.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDirectorycouldnotbecreated(strText1 As String) As String
        Get
            ' The Dutch sentence opens with the term from
            ' PopularObjectTypes.strFrPopularObjTypeFolder, whereas the English text starts with
            ' fixed words, so changing that term alters only the Dutch output.
            If Helpers.AppHelper.IsDutchInterface = True Then Return PopularObjectTypes.strFrPopularObjTypeFolder & " """ & strText1 & """ kon niet worden gemaakt."

            ' Example: strText1 = "D:\Data" gives The folder "D:\Data" couldn't be created. If
            ' strText1 is Nothing, the & operator treats it as an empty string, giving a pair of
            ' empty quotes.
            Return "The folder """ & strText1 & """ couldn't be created."
        End Get
    End Property
    ''' <summary>
    ''' Both languages start with the share term from PopularObjectTypes, then the quoted name; only
    ''' the closing words differ.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSharecouldnotbecreated(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ kon niet worden gemaakt."

            Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ couldn't be created."
        End Get
    End Property
    ''' <summary>
    ''' Differs from strFrInterfaceThevalueforisempty below only by the added clause about the
    ''' format; strText1 names the field, not its value.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThevalueforisemptyanddoesnothavetherightformat(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De waarde voor """ & strText1 & """ is leeg en heeft niet het juiste formaat."

            Return "The value for """ & strText1 & """ is empty and doesn't have the right format."
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceThevalueforisempty(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De waarde voor """ & strText1 & """ is leeg."

            Return "The value for """ & strText1 & """ is empty."
        End Get
    End Property
    ''' <summary>
    ''' strText1 is the location that could not be found, quoted as passed.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLocationcouldnotbefound(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De locatie """ & strText1 & """ kon niet gevonden worden."

            Return "The location """ & strText1 & """ couldn't be found."
        End Get
    End Property
    ''' <summary>
    ''' Built like the folder-creation message: the Dutch text reuses the folder term, while the
    ''' English text uses a fixed phrase.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDirectoryalreadyexists(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return PopularObjectTypes.strFrPopularObjTypeFolder & " """ & strText1 & """ bestaat al."

            Return "The folder """ & strText1 & """ already exists."
        End Get
    End Property
    ''' <summary>
    ''' strText1 is the share's name, while the sentence blames the root of that share for the
    ''' failure.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheSharecannotbecreatedbecausethecontainsaDFSlink(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De " & PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ kon niet worden aangemaakt omdat de root een DFS-verwijzing bevat."

            Return "The " & PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ can't be created because the root contains a DFS link."
        End Get
    End Property

    ''' <summary>
    ''' strText1 names the field whose earlier value is absent; no second value is shown because
    ''' there is none to show.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheoldvalueforisnotpresentsothedatacannotbecopied(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De oude waarde voor """ & strText1 & """ bestaat niet, er kunnen dus geen gegevens worden overgezet."

            Return "The old value for """ & strText1 & """ is not present, so the data can't be copied."
        End Get
    End Property
    ''' <summary>
    ''' strText1 is the item and strText2 its current owner. The period sits inside the closing
    ''' quote, so ("D:\Data", "Admins") ends with already set to "Admins."
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOwnerofisalreadysetto(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De eigenaar van """ & strText1 & """ is al ingesteld als """ & strText2 & "."""

            Return "The owner of """ & strText1 & """ is already set to """ & strText2 & "."""
        End Get
    End Property
    ''' <summary>
    ''' strText1 is the offending value and strText2 the attribute it was given for; swapping them
    ''' yields a misleading sentence. The English text ends with a period, the Dutch one with an
    ''' exclamation mark.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceValuefordoesnothavetherightformat(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De waarde """ & strText1 & """ voor kenmerk """ & strText2 & """ heeft niet het juiste formaat!"

            Return "The value """ & strText1 & """ for attribute """ & strText2 & """ is not in the right format."
        End Get
    End Property
    ''' <summary>
    ''' strText1 is the share and strText2 the computer; the computer term from PopularObjectTypes
    ''' is placed before the quoted computer name.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSharecannotbecreatedbecauseitalreadyexistsoncomputer(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ kon niet worden gemaakt omdat deze al bestaat op de " & PopularObjectTypes.strFrPopularObjTypeComputer & " """ & strText2 & """."

            Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ can't be created because it already exists on " & PopularObjectTypes.strFrPopularObjTypeComputer & " """ & strText2 & """."
        End Get
    End Property
    ''' <summary>
    ''' Example: ("X", "description") gives The new value "X" for attribute "description" is
    ''' identical to the old value, so there is no data to be copied.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThenewvalueforisidenticaltotheoldvaluesothedatacannotbecopied(strText1 As String, strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De nieuwe waarde """ & strText1 & """ voor kenmerk """ & strText2 & """ is identiek aan de oude waarde, er kunnen dus geen gegevens worden overgezet."

            Return "The new value """ & strText1 & """ for attribute """ & strText2 & """ is identical to the old value, so there is no data to be copied."
        End Get
    End Property
    ''' <summary>
    ''' The three inserts are, in order, the share name, the computer name and the domain name, each
    ''' wrapped in quotes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSharecannotbecreatedbecausecomputerdoesnotexistindomain(strText1 As String, strText2 As String, strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ kon niet worden gemaakt omdat de " & PopularObjectTypes.strFrPopularObjTypeComputer & " """ & strText2 & """ niet bestaat in het domein """ & strText3 & """."

            Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ can't be created because the " & PopularObjectTypes.strFrPopularObjTypeComputer & " """ & strText2 & """ does not exist in domain """ & strText3 & """."
        End Get
    End Property
    ''' <summary>
    ''' Same three-argument layout as the previous property; only the reason differs, and both
    ''' languages end with an exclamation mark.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSharecannotbecreatedbecausecomputercouldnotbecontacted(strText1 As String, strText2 As String, strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ kon niet worden gemaakt omdat de " & PopularObjectTypes.strFrPopularObjTypeComputer & " """ & strText2 & """ niet bereikbaar is in het domein """ & strText3 & """!"

            Return PopularObjectTypes.strFrPopularObjTypeShare & " """ & strText1 & """ can't be created because the " & PopularObjectTypes.strFrPopularObjTypeComputer & " """ & strText2 & """ could not be contacted in domain """ & strText3 & """!"
        End Get
    End Property
    ''' <summary>
    ''' The parentheses are part of the returned string, so the text can be appended after a name as
    ''' it stands.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNotFoundasanActiveorDeletedObjectBracket() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "(Niet gevonden als een actief of verwijderd " & PopularObjectTypes.strFrPopularObjTypeDelObject & ")"

            Return "(Not found as an Active or Deleted " & PopularObjectTypes.strFrPopularObjTypeDelObject & ")"
        End Get
    End Property
    ''' <summary>
    ''' The result is the same for either language: the term from strFrPopularObjTypeDelObject in
    ''' parentheses, so only that term's own translation changes the output.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDeletedObjectBracket() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "(" & PopularObjectTypes.strFrPopularObjTypeDelObject & ")"

            Return "(" & PopularObjectTypes.strFrPopularObjTypeDelObject & ")"
        End Get
    End Property
    ''' <summary>
    ''' Longer variant of the not-found suffix that also mentions the root domain and trusted
    ''' domains; the final term still comes from strFrPopularObjTypeDelObject.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNotFoundinyourRootDomainoranyTrustedDomainasanActiveorDeletedObjectBracket() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "(Niet gevonden in uw hoofddomein of in een vertrouwd domein als een actief of geblokkeerd " & PopularObjectTypes.strFrPopularObjTypeDelObject & ")"

            Return "(Not found in your root domain or any trusted domain as an Active or Deleted " & PopularObjectTypes.strFrPopularObjTypeDelObject & ")"
        End Get
    End Property

    ''' <summary>
    ''' The doubled quotes in the literal produce ("1") in the output, so the result reads No, the
    ''' object term, ("1") found.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoobjectBracketsbracketfound() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Geen " & ObjectTypeStrings.strFrPopularObjTypeObject & " (""1"") gevonden."

            Return "No " & ObjectTypeStrings.strFrPopularObjTypeObject & " (""1"") found."
        End Get
    End Property
    ''' <summary>
    ''' The plural is formed by appending "s" in English or "en" in Dutch directly to whatever
    ''' ObjectTypeStrings.strFrPopularObjTypeObject returns.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoobjectsfoundonlocalcomputer() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Geen " & ObjectTypeStrings.strFrPopularObjTypeObject & "en op deze " & PopularObjectTypes.strFrPopularObjTypeComputer & " gevonden."

            Return "No " & ObjectTypeStrings.strFrPopularObjTypeObject & "s found on this " & PopularObjectTypes.strFrPopularObjTypeComputer & "."
        End Get
    End Property
    ''' <summary>
    ''' Fixed text with no inserts; it does not name which right was involved.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherightcannotberemovedbecauseitisinherited() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Het recht (rechten) kan niet worden verwijderd omdat deze werd overgeërfd."

            Return "The right(s) cannot be removed because it is inherited."
        End Get
    End Property
    ''' <summary>
    ''' Fixed text with no inserts, so the two cell counts are not shown to the user.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThenumberofcopiedcellsisnotthesameasthenumberofcellsyouwanttocopyto() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Het aantal te kopiëren cellen wordt niet ondersteund door het aantal...."

            Return "The number of copied cells is not equals to the number of cells you want to copy to."
        End Get
    End Property
    ''' <summary>
    ''' Fixed marker texts; this one and strFrInterfaceEndTestRun below form a start and end pair
    ''' with no inserted values.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceStartingTestRun() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Testrun starten."

            Return "Starting TestRun."
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceEndTestRun() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Testrun Einde."

            Return "End TestRun."
        End Get
    End Property
    ''' <summary>
    ''' Uses the separate plural property strFrPopularObjTypeObjects instead of appending a suffix
    ''' as the message above does.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoobjectscouldbeloaded() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Er konden geen " & ObjectTypeStrings.strFrPopularObjTypeObjects & " worden geladen."

            Return "No " & ObjectTypeStrings.strFrPopularObjTypeObjects & " could be loaded."
        End Get
    End Property
    ''' <summary>
    ''' No parameters: three labels from LocalizedStrings are read on each access, each wrapped in
    ''' quotes, separated by a comma and then and or en.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouaretryingtocreateamailbox() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U probeert een e-mailbox te maken met """ & LocalizedStrings.strFrAlias & """, """ & LocalizedStrings.strFrServer & """ en """ & LocalizedStrings.strFrMailboxStore & """ met behulp van ADTester. Gelieve de Exchange-beheertools te gebruiken om dit aan te maken!"

            Return "You are trying to create a mailbox with """ & LocalizedStrings.strFrAlias & """, """ & LocalizedStrings.strFrServer & """ and """ & LocalizedStrings.strFrMailboxStore & """ using ADTester. Use the Exchange Management Tools to create it!"
        End Get
    End Property
    ''' <summary>
    ''' The alias and organization labels are read from LocalizedStrings at call time, so their
    ''' translation follows those properties.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouaretryingtocreateanExchangeEmailAddressOrganization() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U probeert een Exchange-mailadres """ & LocalizedStrings.strFrAlias & """ aan te maken in de """ & LocalizedStrings.strFrAdministrativeOrganization & """ met behulp van ADTester. Gelieve de Exchange-beheertools te gebruiken om dit aan te maken!"

            Return "You're trying to create an Exchange E-mail address """ & LocalizedStrings.strFrAlias & """ in the """ & LocalizedStrings.strFrAdministrativeOrganization & """ using ADTester. Use the Exchange Management Tools to create it!"
        End Get
    End Property
    ''' <summary>
    ''' The text names the rule it refers to, a missing "@" sign, but performs no check itself; the
    ''' caller decides when to show it.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouaretryingtocreateanExchangeEmailAddressTargetAddress() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U probeert een Exchange-mailadres """ & LocalizedStrings.strFrAlias & """, """ & LocalizedStrings.strFrAdministrativeOrganization & """ met """ & LocalizedStrings.strFrTargetAddress & """ aan te maken. Dit lijkt geen geldig SMTP-adres te zijn (""@"" teken ontbreekt). Men kan de Exchange-beheertools gebruiken."

            Return "You're trying to create an Exchange E-mail address with """ & LocalizedStrings.strFrAlias & """, """ & LocalizedStrings.strFrAdministrativeOrganization & """ and the Target Address """ & LocalizedStrings.strFrTargetAddress & """. This does not seem to be a valid SMTP Address (""@"" sign missing). Use the Exchange Management Tools."
        End Get
    End Property
    ''' <summary>
    ''' Fixed text apart from the object term read from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoucannotcreateanExchangeEmailAddressorMailboxand() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U kan geen Exchange-mailadres of -mailbox aanmaken en een " & ObjectTypeStrings.strFrPopularObjTypeObject & " maken voor de Administratieve Organisatie en de Winkel tegelijkertijd."

            Return "You cannot create an Exchange E-mail address or mailbox and an " & ObjectTypeStrings.strFrPopularObjTypeObject & " for the Administrative Organization and Store at the same time."
        End Get
    End Property
    ''' <summary>
    ''' Uses the plural term strFrPopularObjTypePasswords, so no suffix is appended here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepasswordsarenotthesame() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "De " & ObjectTypeStrings.strFrPopularObjTypePasswords & " zijn niet hetzelfde."

            Return "The " & ObjectTypeStrings.strFrPopularObjTypePasswords & " are not the same."
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceYouhavenotselectedaDomain() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U hebt geen domein geselecteerd."

            Return "You have not selected a Domain."
        End Get
    End Property
    ''' <summary>
    ''' The Dutch text joins ontvangers directly to the container term to form one compound word,
    ''' then adds a second line after vbNewLine, which inserts a carriage return and line feed; the
    ''' English text stays one line.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhavenotdefinedarecipientcontainer() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U hebt nog geen ontvangers" & PopularObjectTypes.strFrPopularObjTypeContainer & " gedefinieerd." & vbNewLine & "Gebruik de Exchange-beheeromgeving!"

            Return "You haven't defined a recipient " & PopularObjectTypes.strFrPopularObjTypeContainer & "."
        End Get
    End Property
    ''' <summary>
    ''' Both languages return two lines separated by vbNewLine.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhavenotselectedarecipienttype() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U hebt nog geen ontvangerstype geselecteerd." & vbNewLine & "Gebruik de Exchange-beheeromgeving!"

            Return "You haven't selected a recipient type." & vbNewLine & "Use the Exchange Management Shell!"
        End Get
    End Property
    ''' <summary>
    ''' strText1 is the property that is present; strText2 and strText3 are the two it cannot be
    ''' combined with, shown with and/or between them.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePropertycannotbepresentincombinationwithandor(strText1 As String, strText2 As String, strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Het kenmerk """ & strText1 & """ kan niet zijn opgenomen in combinatie met """ & strText2 & """ en/of """ & strText3 & """."

            Return "The property """ & strText1 & """ cannot be present in combination with """ & strText2 & """ and/or """ & strText3 & """."
        End Get
    End Property
    ''' <summary>
    ''' strText1 comes first with no quotes, followed by a space and the fixed label; example:
    ''' "PC01" gives PC01 Computer item checker.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMemyInfoComputerItemCheckerComputer(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return strText1 & " Computeritem-controle"

            Return strText1 & " Computer item checker"
        End Get
    End Property
    ''' <summary>
    ''' Fixed text with no inserts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoupdateinformationcouldberetrieved() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Er konden geen updates worden gevonden."

            Return "No update information could be retrieved."
        End Get
    End Property
    ''' <summary>
    ''' The leading four-quote literal emits a single quote character, so the result starts with the
    ''' quoted strText1, as in "Users" cannot be removed.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotberemovedbecausetheobjecthasinheritedrights(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return """" & strText1 & """ kan niet worden verwijderd omdat het " & ObjectTypeStrings.strFrPopularObjTypeObject & " rechten heeft overgeërfd."

            Return """" & strText1 & """ cannot be removed because the " & ObjectTypeStrings.strFrPopularObjTypeObject & " has inherited rights."
        End Get
    End Property
    ''' <summary>
    ''' Near twin of the next property, which says for instead of on; here the Dutch text adds a
    ''' second sentence that the English text does not.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoudonothavesufficientrightstoviewthesecurityon(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U hebt niet voldoende rechten om beveiligingsgegevens op """ & strText1 & """ te openen. Als u het octrooieert, kan men de meeste inhoud ervan zien."

            Return "You do not have sufficient rights to view the security on """ & strText1 & """."
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceYoudonothavesufficientrightstoviewthesecurity(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "U hebt niet voldoende rechten om beveiligingsgegevens voor """ & strText1 & """ te openen."

            Return "You do not have sufficient rights to view the security for """ & strText1 & """."
        End Get
    End Property
    ''' <summary>
    ''' First of a family of precondition messages that each take one name and state that the folder
    ''' structure must already exist.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhensettingOwnershippropertywithvalueTruemustbepresent(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Bij de instelling van de eigendom van """ & strText1 & """ moet de " & PopularObjectTypes.strFrPopularObjTypeFolder & "-structuur aanwezig zijn."

            Return "When setting Ownership of """ & strText1 & """ the " & PopularObjectTypes.strFrPopularObjTypeFolder & " structure must be present."
        End Get
    End Property
    ''' <summary>
    ''' The folder term is read three times; a change to strFrPopularObjTypeFolder affects every
    ''' occurrence.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhensettingFolderRightspropertywithvalueTruemustbepresent(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Bij de instelling van de """ & PopularObjectTypes.strFrPopularObjTypeFolder & " rechten van """ & strText1 & """ op een " & PopularObjectTypes.strFrPopularObjTypeFolder & ", moet de " & PopularObjectTypes.strFrPopularObjTypeFolder & "-structuur aanwezig zijn."

            Return "When setting """ & PopularObjectTypes.strFrPopularObjTypeFolder & " Rights of """ & strText1 & """ on a " & PopularObjectTypes.strFrPopularObjTypeFolder & ", the " & PopularObjectTypes.strFrPopularObjTypeFolder & " structure must be present."
        End Get
    End Property
    ''' <summary>
    ''' strText1 is quoted after the phrase Rights Inheritance and is treated as the setting being
    ''' applied to the folder.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhensettingFolderRightsInheritancepropertywithvalueTruemustbepresent(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Bij de instelling van de """ & PopularObjectTypes.strFrPopularObjTypeFolder & " Rights Inheritance """ & strText1 & """ voor een " & PopularObjectTypes.strFrPopularObjTypeFolder & ", moet de " & PopularObjectTypes.strFrPopularObjTypeFolder & "-structuur aanwezig zijn."

            Return "When setting """ & PopularObjectTypes.strFrPopularObjTypeFolder & " Rights Inheritance """ & strText1 & """ on a " & PopularObjectTypes.strFrPopularObjTypeFolder & " the " & PopularObjectTypes.strFrPopularObjTypeFolder & " structure must be present."
        End Get
    End Property
    ''' <summary>
    ''' The English text appends 's to the share term to form a possessive before the folder term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhencreatingaSharepropertywithvalueTruemustbepresent(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Bij het maken van de """ & PopularObjectTypes.strFrPopularObjTypeShare & """ """ & strText1 & """ moet voor de " & PopularObjectTypes.strFrPopularObjTypeShare & " de " & PopularObjectTypes.strFrPopularObjTypeFolder & "-structuur bestaan."

            Return "When creating a """ & PopularObjectTypes.strFrPopularObjTypeShare & """ """ & strText1 & """ the " & PopularObjectTypes.strFrPopularObjTypeShare & "'s " & PopularObjectTypes.strFrPopularObjTypeFolder & " structure must be present."
        End Get
    End Property
    ''' <summary>
    ''' In Dutch the share term is joined to naam without a space, forming one compound word.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhenapplyingaShareNamepropertywithvalueTruemustbepresentDir(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Bij het maken van de """ & PopularObjectTypes.strFrPopularObjTypeShare & "naam """ & strText1 & """ moet voor de " & PopularObjectTypes.strFrPopularObjTypeShare & "naam de " & PopularObjectTypes.strFrPopularObjTypeFolder & "-structuur bestaan."

            Return "When applying a """ & PopularObjectTypes.strFrPopularObjTypeShare & " Name """ & strText1 & """ the " & PopularObjectTypes.strFrPopularObjTypeShare & " name's " & PopularObjectTypes.strFrPopularObjTypeFolder & " structure must be present."
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text joins the password label directly to kenmerk without a space; the English
    ''' text quotes the label and puts the period inside the closing quote.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepropertyPasswordisnotpresent(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Het " & LocalizedStrings.strFrPassword & "kenmerk is niet aanwezig voor """ & strText1 & """."

            Return "The property """ & LocalizedStrings.strFrPassword & """ is not present for """ & strText1 & "."""
        End Get
    End Property
    ''' <summary>
    ''' strText1 is the property name that appears more than once.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepropertyoccursmorethanonce(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Het kenmerk """ & strText1 & """ komt meerdere keren voor."

            Return "The property """ & strText1 & """ occurs more than once."
        End Get
    End Property
    ''' <summary>
    ''' Same sentence as the profile-directory version below; only the ObjectTypeStrings term
    ''' differs, and strText1 is the folder that must exist.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhencopyinganoldHomeDirectorytoanewlocation(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Bij het kopiëren van een oude " & ObjectTypeStrings.strFrPopularObjTypeHomeDirectory & " van een map naar een nieuwe locatie moet de map """ & strText1 & """ aanwezig zijn."

            Return "When copying an old " & ObjectTypeStrings.strFrPopularObjTypeHomeDirectory & " to a new location the folder """ & strText1 & """ must be present."
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceWhencopyinganoldProfileDirectorytoanewlocation(strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Bij het kopiëren van een oude " & ObjectTypeStrings.strFrPopularObjTypeProfileDirectory & " van een map naar een nieuwe locatie moet de map """ & strText1 & """ aanwezig zijn."

            Return "When copying an old " & ObjectTypeStrings.strFrPopularObjTypeProfileDirectory & " to a new location the folder """ & strText1 & """ must be present."
        End Get
    End Property
End Module
End Namespace

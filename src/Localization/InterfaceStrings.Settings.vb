' Supplies user-facing message and settings-report texts in either Dutch or English, choosing the
' language on every read from Helpers.Delimiters.IsDutchInterface. Every member is a read-only
' property. The ones that take arguments splice the caller's strings into fixed sentences, and
' many also pull in shared display names from LocalizedStrings, ObjectTypeStrings,
' PopularObjectTypes, WmiObjectTypes or ObjectStateFlags. Nothing is cached or stored, so no call
' order is required and a change of the language flag shows up on the very next read. The
' settings-report properties near the end share one layout: a caption, then each of the two
' arguments prefixed with a literal '%'.
Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceProcess.ServiceController
Imports System.Windows.Forms
Imports System.IO

Namespace Localization
Partial Module InterfaceStrings
    ''' <summary>
    ''' Builds the message that a property acts as an object's unique identifier in SQL. strText1 is
    ''' the property name, shown in single quotes, and strText2 appears in parentheses at the end.
    ''' For example, strText1 "sAMAccountName" and strText2 "Users" give the English text "The
    ''' property 'sAMAccountName' is used as the unique identifier of an object in SQL (Users)."
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepropertyisusedastheuniqueidentifier(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' The language test runs on every Get and its result is never kept, so setting
            ' Helpers.Delimiters.IsDutchInterface changes the next result at once. When the flag
            ' is False, the English branch is returned; every property below follows this same
            ' check.
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De eigenschap '" & strText1 & "' wordt gebruikt als de unieke identifier van een object in SQL (" & strText2 & ")."
            Else
                Return "The property '" & strText1 & "' is used as the unique identifier of an object in SQL (" & strText2 & ")."
            End If
        End Get
    End Property
    ''' <summary>
    ''' Reports that a required property is missing when the home-directory object type is created.
    ''' The type's display name is read from ObjectTypeStrings, and strText1 is spliced in as the
    ''' property name.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhencreatingaHomeDirectorypropertymustbepresent(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Wanneer een '" & ObjectTypeStrings.strFrPopularObjTypeHomeDirectory & "' wordt gecreeerd dient de eigenschap '" & strText1 & "' aanwezig te zijn met een waarde (" & strText1 & ")."
            Else
                Return "When creating a '" & ObjectTypeStrings.strFrPopularObjTypeHomeDirectory & "' the property '" & strText1 & "' must be present with a value (" & strText1 & ")."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same sentence as the home-directory message, except that it names the profile-directory
    ''' object type from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhencreatingaProfileDirectorypropertymustbepresent(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Wanneer een '" & ObjectTypeStrings.strFrPopularObjTypeProfileDirectory & "' wordt gecreeerd dient de eigenschap '" & strText1 & "' aanwezig te zijn met een waarde (" & strText1 & ")."
            Else
                Return "When creating a '" & ObjectTypeStrings.strFrPopularObjTypeProfileDirectory & "' the property '" & strText1 & "' must be present with a value (" & strText1 & ")."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Message about a share option whose True value requires the property to be listed in
    ''' ScriptMakerShares.ini. The share type name is read from PopularObjectTypes, not from
    ''' ObjectTypeStrings as the directory messages above do, so renaming either member affects
    ''' different messages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhenapplyingaShareNamepropertywithvalueTruemustbepresentShare(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Wanneer aan een '" & PopularObjectTypes.strFrPopularObjTypeShare & "' een '" & strText1 & "' toegepast en de waarde is 'True', dan moet deze eigenschap aanwezig zijn in ScriptMakerShares.ini (" & strText1 & ")."
            Else
                Return "When applying a '" & PopularObjectTypes.strFrPopularObjTypeShare & "' a '" & strText1 & "' , and when it's value is 'True' the property, '" & strText1 & "', must be present in ScriptMakerShares.ini."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Creation-time counterpart for shares; like the message above, it reads the share type name
    ''' from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWhencreatingaSharepropertymustbepresent(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Wanneer een '" & PopularObjectTypes.strFrPopularObjTypeShare & "' wordt gecreeerd dient de eigenschap '" & strText1 & "' aanwezig te zijn met een waarde (" & strText1 & ")."
            Else
                Return "When creating a '" & PopularObjectTypes.strFrPopularObjTypeShare & "' the property '" & strText1 & "' must be present with a value (" & strText1 & ")."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Fixed text saying that nothing was selected for rollback; it takes no arguments and depends
    ''' only on the language flag.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhavenotselectedanythingtoRollBack() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "U heeft niets geselecteerd om terug te zetten."
            Else
                Return "You have not selected anything to RollBack."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Lists three field names, each wrapped in single quotes and '&gt;' '&lt;' markers and joined
    ''' by a comma and the language's word for "or" ("of" in Dutch). With names Alias, Server and
    ''' Mailbox Store, the English result is '&gt;Alias&lt;', '&gt;Server&lt;' or '&gt;Mailbox
    ''' Store&lt;'.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAliasServerorMailboxStore() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "'>" & LocalizedStrings.strFrAlias & "<', '>" & LocalizedStrings.strFrServer & "<' of '>" & LocalizedStrings.strFrMailboxStore & "<'"
            Else
                Return "'>" & LocalizedStrings.strFrAlias & "<', '>" & LocalizedStrings.strFrServer & "<' or '>" & LocalizedStrings.strFrMailboxStore & "<'"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return identical text, so any difference between languages can come only from
    ''' the value of LocalizedStrings.strFrServer itself.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServer() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "'>" & LocalizedStrings.strFrServer & "<'"
            Else
                Return "'>" & LocalizedStrings.strFrServer & "<'"
            End If
        End Get
    End Property


    ''' <summary>
    ''' Single-field variant for the mailbox store name; it is again identical in both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMailboxStore() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "'>" & LocalizedStrings.strFrMailboxStore & "<'"
            Else
                Return "'>" & LocalizedStrings.strFrMailboxStore & "<'"
            End If
        End Get
    End Property


    ''' <summary>
    ''' Two-field variant of the same quoting scheme, joined only by "or" or "of" with no comma.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAliasorAdministrativeOrganization() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "'>" & LocalizedStrings.strFrAlias & "<' of '>" & LocalizedStrings.strFrAdministrativeOrganization & "<'"
            Else
                Return "'>" & LocalizedStrings.strFrAlias & "<' or '>" & LocalizedStrings.strFrAdministrativeOrganization & "<'"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Quotes the administrative organization name alone; the branches do not differ.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAdministrativeOrganization() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "'>" & LocalizedStrings.strFrAdministrativeOrganization & "<'"
            Else
                Return "'>" & LocalizedStrings.strFrAdministrativeOrganization & "<'"
            End If
        End Get
    End Property


    ''' <summary>
    ''' Three-field list ending with the target address name; only the joining word changes between
    ''' languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAliasAdministrativeOrganizationorExternalEmailAddressTargetAddress() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "'>" & LocalizedStrings.strFrAlias & "<', '>" & LocalizedStrings.strFrAdministrativeOrganization & "<' of '>" & LocalizedStrings.strFrTargetAddress & "<'"
            Else
                Return "'>" & LocalizedStrings.strFrAlias & "<', '>" & LocalizedStrings.strFrAdministrativeOrganization & "<' or '>" & LocalizedStrings.strFrTargetAddress & "<'"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Quotes the target address name alone; both branches match.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExternalEmailAddressTargetAddress() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "'>" & LocalizedStrings.strFrTargetAddress & "<'"
            Else
                Return "'>" & LocalizedStrings.strFrTargetAddress & "<'"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Says that no bulk-modifiable objects are loaded and names the menu path to use first. The
    ''' middle step of that path is built from the objects type name, so the path shown follows
    ''' whatever that label currently reads.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTherearenobulkmodifiableobjectstoload() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Er zijn geen bulksgewijs aan te passen objecten geladen, gebruik eerst '>Menu -> " & ObjectTypeStrings.strFrPopularObjTypeObjects & " -> Load<'."
            Else
                Return "There are no bulk modifiable objects loaded, first use '>Menu -> " & ObjectTypeStrings.strFrPopularObjTypeObjects & " -> Load<'."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed rejection text for a single license; the next property holds the wording for a set of
    ''' licenses where at least one failed.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThelicenseyouenteredisnotvalid() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De door u ingevoerde license is niet geldig."
            Else
                Return "The license you entered is not valid."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Multi-license variant; like the single form, it has no arguments.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOneofthelicensesyouenteredisnotvalid() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Een van de door u ingevoerde licenses is niet geldig."
            Else
                Return "One of the licenses you entered is not valid."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts the password field name twice: once for the value that failed and once in the advice
    ''' to pick a compliant one. Both insertions read the same LocalizedStrings member.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepassworddoesnotmeetthepasswordpolicyrequirements() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Het wachtwoord '>" & LocalizedStrings.strFrPassword & "<' voldoet niet aan de password policy eisen. Vergew zeker van een '>" & LocalizedStrings.strFrPassword & "<' te gebruiken conform het password Quality beleid."
            Else
                Return "The password '>" & LocalizedStrings.strFrPassword & "<' does not meet the password policy requirements. Be sure to use a '>" & LocalizedStrings.strFrPassword & "<' in compliance with the password quality policy."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses both the plural and the singular object type names and appends a literal "s" to the
    ''' singular one. With "Objects" and "Object", the English result is "Prefixes are only needed
    ''' for the Objects Load Objects."
    ''' </summary>
    Public ReadOnly Property strFrInterfacePrefixesareonlyneeded() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Prefixes zijn slechts nodig bij de " & ObjectTypeStrings.strFrPopularObjTypeObjects & " Load " & ObjectTypeStrings.strFrPopularObjTypeObject & "s."
            Else
                Return "Prefixes are only needed for the " & ObjectTypeStrings.strFrPopularObjTypeObjects & " Load " & ObjectTypeStrings.strFrPopularObjTypeObject & "s."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Combines three looked-up names into one sentence with no final period. The English text puts
    ''' "a" before the domain group name, while the Dutch text puts "een" before it.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLocalUserscannotbemadeMemberOfaDomainGroup() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return ("" & ObjectTypeStrings.strFrPopularObjTypeLocalUsers & " kunnen geen leden zijn van een " & LocalizedStrings.strFrAdMemberOf & " " & ObjectTypeStrings.strFrPopularObjTypeDomainGroup & "")
            Else
                Return ("" & ObjectTypeStrings.strFrPopularObjTypeLocalUsers & " cannot be made " & LocalizedStrings.strFrAdMemberOf & " a " & ObjectTypeStrings.strFrPopularObjTypeDomainGroup & "")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The delimiter name comes from ObjectStateFlags.intStringDelimiter, and the &amp; operator
    ''' renders its value as text whatever its type. The Dutch text wraps both names in '&gt;'
    ''' '&lt;' markers; the English text does not.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheSavePropertyInstringDelimiterandSaveDelimitercannothavethesamevalue() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De '>" & ObjectTypeStrings.strFrPopularObjTypeFiles & " Save Delimiter<' en de '>" & ObjectStateFlags.intStringDelimiter & "<' kan niet dezelfde waarde bevatten."
            Else
                Return "The " & ObjectTypeStrings.strFrPopularObjTypeFiles & " Save Delimiter And the " & ObjectStateFlags.intStringDelimiter & " cannot have the same value."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fragment ending in a period with no subject of its own; it reads as the tail of a longer
    ''' sentence.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceforthissession() As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "voor deze sessie."
            Else
                Return "for this session."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Starts with the object name given in strText1. The text itself explains that a
    ''' distinguishedname not ending in ,DC=...,DC=... is not listed.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesInhItemCheckerComputerstrText1(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return strText1 & " object is onjuist voor een Computer selectie (distinguishedname eindigt niet op ,DC=...,DC=...) en zal niet worden weergegeven in ADuC+."
            Else
                Return strText1 & " object is not correct for a Computer selection (distinguishedname does not end with ,DC=...,DC=...) and will not be listed in AdUC+."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Appends a fixed clause to strText1. Because VB's &amp; treats Nothing as an empty string, a
    ''' Nothing argument yields just the clause and does not throw.
    ''' </summary>
    Public ReadOnly Property strFrInterfacestrValuestrText1(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return strText1 & " kan geen waarde bevatten."
            Else
                Return strText1 & " cannot contain a value."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Adds a note to strText1 saying where the share is administered. The English note names
    ''' Computer Management and Shared Folders; the Dutch note is shorter.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAdministrativeShare(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return strText1 & " (administraively aan te passen)"
            Else
                Return strText1 & " (configured in Computer Management -> Shared Folders (may be a hidden Share))"
            End If
        End Get
    End Property

    ''' <summary>
    ''' From here on, most messages put a literal '%' before each argument. For strText1 "DC01", the
    ''' English result is "%DC01 could not be contacted".
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbecontacted(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "%" & strText1 & " kon niet worden bereikt"
            Else
                Return "%" & strText1 & " could not be contacted"
            End If
        End Get
    End Property


    ''' <summary>
    ''' Positive LDAP path report, with strText1 as the path; it is laid out like the negative
    ''' report that follows.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisavalidLDAPPath(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "%" & strText1 & " is een geldige LDAP path!"
            Else
                Return "%" & strText1 & " is a valid LDAP path!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Negative counterpart; it differs from the previous message only in the verb phrase.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceisNOTavalidLDAPPath(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "%" & strText1 & " is geen geldige LDAP path!"
            Else
                Return "%" & strText1 & " is NOT a valid LDAP path!"
            End If
        End Get
    End Property


    ''' <summary>
    ''' Plain connection-failure text in which strText1 is the target; unlike its neighbours, it has
    ''' no '%' prefix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnabletoconnectto(ByVal strText1 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Geen verbinding tot " & strText1 & "."
            Else
                Return "Unable to connect to " & strText1 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' strText1 is the group that could not be removed, and strText2 is what must be changed first.
    ''' The Dutch branch adds a hint built from the group type name and the primary-group name,
    ''' which the English branch does not have.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotberemovedbecauseitisthePrimaryGroup(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "%" & strText1 & " kan niet worden verwijderd omdat het de " & LocalizedStrings.strFrPrimaryGroup & " is (Users -> configureer een andere " & strText2 & " voor eerst: %" & PopularObjectTypes.strFrPopularObjTypeGroup & " " & LocalizedStrings.strFrPrimaryGroup & ")"
            Else
                Return "%" & strText1 & " cannot be removed because it is the " & LocalizedStrings.strFrPrimaryGroup & " (first change the " & strText2 & ")"
            End If
        End Get
    End Property


    ''' <summary>
    ''' strText2 is shown inside parentheses after the profile-group type name, so the caller
    ''' supplies only the specific value.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotberemovedduetoaccessrestrictions(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "%" & strText1 & " kan niet worden verwijderd vanwege toegangsproblemen (" & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ": " & strText2 & ")"
            Else
                Return "%" & strText1 & " cannot be removed due to access restrictions (" & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & ": " & strText2 & ")"
            End If
        End Get
    End Property


    ''' <summary>
    ''' strText2 names the place where strText1 no longer exists; the sentence ends with a period.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedoesnotexiston(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "%" & strText1 & " bestaat niet (meer) in: " & strText2 & "."
            Else
                Return "%" & strText1 & " does not exist (anymore) in: " & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' First of the settings reports: each takes a setting label in strText1 and its value in
    ''' strText2, both prefixed with '%', after a caption. For "Log" and "Application", the result
    ''' is the event viewer name followed by " %Log is %Application."
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEventViewerissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " %" & strText1 & " is %" & strText2 & "."
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption is the singular object type name plus " List Limit"; both branches match.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectListLimitissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeObject & " List Limit %" & strText1 & " is %" & strText2 & "."
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeObject & " List Limit %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Search delimiter report; the only difference between languages is the leading article "De"
    ''' or "The".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSearchDelimiterissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De Search Delimiter %" & strText1 & " is %" & strText2 & "."
            Else
                Return "The Search Delimiter %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption contains the literal word "Files", whereas the save-delimiter message earlier in the
    ''' module reads the files type name from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSaveDelimiterissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De Files Save Delimiter %" & strText1 & " is %" & strText2 & "."
            Else
                Return "The Files Save Delimiter %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Instring delimiter report with the same layout as the save delimiter report above.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceInstringDelimiterissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De Files Instring Delimiter %" & strText1 & " is %" & strText2 & "."
            Else
                Return "The Files Instring Delimiter %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption does not depend on the language, so both branches return the same text.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePingTimeoutTimeissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Ping Timeout Time %" & strText1 & " is %" & strText2 & "."
            Else
                Return "Ping Timeout Time %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Retry-count report, again the same in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePingretriesissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Ping retries %" & strText1 & " is %" & strText2 & "."
            Else
                Return "Ping retries %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption begins with the processes type name, read from WmiObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProcessesRefreshRateissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "" & WmiObjectTypes.strFrPopularObjTypeProcesses & " Refresh Rate %" & strText1 & " is %" & strText2 & "."
            Else
                Return "" & WmiObjectTypes.strFrPopularObjTypeProcesses & " Refresh Rate %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' First of three connection-mode reports, with NetBiosName written as a literal.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnectonNetBiosNameissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Connectie op NetBiosName %" & strText1 & " is %" & strText2 & "."
            Else
                Return "Connect on NetBiosName %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Here the IP address label comes from LocalizedStrings rather than being written into the
    ''' text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnectonIPAddressissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Connectie op " & LocalizedStrings.strFrIPAddress & " %" & strText1 & " is %" & strText2 & "."
            Else
                Return "Connect on " & LocalizedStrings.strFrIPAddress & " %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Differs from the plain NetBiosName report only by the added word "first" ("eerst"), so a
    ''' caller must pick the property that matches the setting being reported.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnectonNetBiosNamefirstissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Connect op NetBiosName eerst %" & strText1 & " is %" & strText2 & "."
            Else
                Return "Connect on NetBiosName first %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' Caption begins with the group type name from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGroupRepresentationissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeGroup & " Representation %" & strText1 & " is %" & strText2 & "."
            Else
                Return "" & PopularObjectTypes.strFrPopularObjTypeGroup & " Representation %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' The two languages build the caption differently: Dutch uses the membership type name plus
    ''' "weergave", while English uses the fixed words "The Member Appearance".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMemberAppearanceissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeMembership & " weergave %" & strText1 & " is %" & strText2 & "."
            Else
                Return "The Member Appearance %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property


    ''' <summary>
    ''' General language report, identical in both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLanguageissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "Language %" & strText1 & " is %" & strText2 & "."
            Else
                Return "Language %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Interface-language report; the branches differ in the article and the hyphenated spelling.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceInterfaceLanguageissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De Interface-Language %" & strText1 & " is %" & strText2 & "."
            Else
                Return "The Interface Language %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Menu-language report with the same layout as the interface-language report.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMenusLanguageissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.Delimiters.IsDutchInterface = True Then
                Return "De menu-Language %" & strText1 & " is %" & strText2 & "."
            Else
                Return "The menus Language %" & strText1 & " is %" & strText2 & "."
            End If
        End Get
    End Property

End Module
End Namespace

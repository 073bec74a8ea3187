' Builds the Dutch or English wording for confirmation prompts, warnings, search prompts and list
' headers. Each property picks its language by testing Helpers.AppHelper.IsDutchInterface on every
' Get, then joins fixed text with terms read from ObjectTypeStrings, PopularObjectTypes,
' WmiObjectTypes, WmiLabels and LocalizedStrings, and with settings such as SettingSearchDelimiter
' and SettingEventComputer. The parameterless properties return whole sentences. The parameterized
' ones take strText1 and place it inside the text, mostly wrapped in literal quote marks and
' followed by a colon. The module holds no state, so the properties can be read in any order. The
' import provides CultureInfo for the upper-casing in strFrInterfaceSearchinEventLog.
Imports System.Globalization


Namespace Localization
Partial Module InterfaceStrings2

    ''' <summary>
    ''' Every property in this module reads IsDutchInterface, and the other strings it embeds, on
    ''' each Get, and nothing is cached. A change of the interface setting shows up the next time a
    ''' text is read, but a copy the caller already holds stays in the old language.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesureyouwanttodeletetheseobjectsfromyourActiveDirectory() As String
        Get
            ' Select Case True picks the first Case whose expression is True. With a single test
            ' it behaves like If/Else.
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The plural object term goes in the middle of the Dutch sentence. The English
                    ' branch below adds the literal word " objects" after the same term, so the
                    ' two sentences differ by more than translation.
                    Return "Weet u zeker dat u deze " & ObjectTypeStrings.strFrPopularObjTypeObjects & " wilt verwijderen uit uw Active Directory?"
                ' Every setting other than Dutch falls through to the English text, so English is
                ' the result for any other language value.
                Case Else 'us/uk
                    Return "Are you sure that you want to delete these " & ObjectTypeStrings.strFrPopularObjTypeObjects & " objects from your Active Directory?"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Asks about several objects at once, using the plural object term. It takes no argument, so
    ''' the prompt never names a particular object.
    ''' </summary>
    Public ReadOnly Property strFrInterfacesureyouwanttoenabledisabletheseobjects() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The Dutch text keeps a space before the question mark, like the English
                    ' branch. Code that compares these prompts must match that spacing exactly.
                    Return "Weet u zeker dat u deze " & ObjectTypeStrings.strFrPopularObjTypeObjects & " wilt enabelen/disabelen ?"
                Case Else 'us/uk
                    Return "Are you sure that you want to enable/disable these " & ObjectTypeStrings.strFrPopularObjTypeObjects & " objects ?"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Explains what a delete does to child objects. The plural and singular object terms give the
    ''' text its wording, and no object name is passed in.
    ''' </summary>
    Public ReadOnly Property strFrInterfacechildobjectswillnolongerbeappliedtothisobject() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' This uses both the plural and the singular object term. Each is read from
                    ' ObjectTypeStrings at the moment this property is read.
                    Return "Wanneer u het " & ObjectTypeStrings.strFrPopularObjTypeObjects & " verwijdert, zullen kindobjecten niet meer van toepassing zijn op het " & ObjectTypeStrings.strFrPopularObjTypeObject & "."
                Case Else 'us/uk
                    ' The English branch puts the same two terms in the same places as the Dutch
                    ' one, plural first and singular last.
                    Return "When you delete the " & ObjectTypeStrings.strFrPopularObjTypeObjects & ", the child objects will no longer be applied to this " & ObjectTypeStrings.strFrPopularObjTypeObject & "."
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A fixed word with nothing embedded, so only the language setting changes the result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceWARNING() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "WAARSCHUWING"
                Case Else 'us/uk
                    Return "WARNING"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A fixed sentence with no embedded terms or settings. The term Global Catalog stays the same
    ''' in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLogondataisnotstoredintheGlobalCatalog() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface   'Dutch
                    Return "Inloggegevens zijn niet opgeslagen in de Global Catalog."
                Case Else    'US UK
                    Return "Logon data are not stored in the Global Catalog."
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSubnetNotation() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface   'Dutch
                    Return "Netwerk adres breedte (b.v. 192.168.0.0 / 24)"
                Case Else    'US UK
                    Return "Subnet notation (e.g. 192.168.0.0/24)"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Two sentences about copying permission entries, each naming the singular object term. The
    ''' result therefore contains one line break and two reads of that term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTocopythepermissionentriesthatwerepreviouslyapplied() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface   'Dutch
                    ' The two sentences are separated by vbLf alone, with no carriage return
                    ' before it.
                    Return "Als je de permissie invoeren wilt kopiëren die eerder waren toegepast op " & ObjectTypeStrings.strFrPopularObjTypeObject & ", klik op Annuleren." & vbLf & _
                                    "Kopieer de  permissie invoeren in het tabblad Beveiliging  vanuit de Eigenschappen van het " & ObjectTypeStrings.strFrPopularObjTypeObject & "."
                Case Else    'US UK
                    ' The English branch uses the same single vbLf break as the Dutch branch, so
                    ' both results split into two lines in the same place.
                    Return "To copy the permission entries that were previously applied to this " & ObjectTypeStrings.strFrPopularObjTypeObject & ", click Cancel." & vbLf & _
                                    "Copy the permission entries in the Security tab from the " & ObjectTypeStrings.strFrPopularObjTypeObject & " Properties."
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A fixed sentence with nothing embedded. Unlike the copy text above, it names no object term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceToremovethepermissionentriesthatwerepreviouslyapplied() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface   'Dutch
                    Return "Om de machtiging verwijder rechten die eerder waren toegepast, klikt u op OK."
                Case Else    'US UK
                    Return "To remove the permission entries that were previously applied, click OK."
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A fixed sentence with nothing embedded. Its wording changes only with the language setting.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTocancelthisactionclickCancel() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface   'Dutch
                    Return "Om deze bewerking te annuleren, klikt u op Annuleren."
                Case Else    'US UK
                    Return "To cancel this action, click Cancel."
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAreyousureyouwanttodeletethisservice() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The service term comes from WmiObjectTypes, not from ObjectTypeStrings like
                    ' the object prompts above. A change to that term shows up only in this
                    ' prompt.
                    Return "Weet u zeker dat u deze " & WmiObjectTypes.strFrPopularObjTypeService & " wilt verwijderen?"
                Case Else 'us/uk
                    Return "Are you sure that you want to delete this " & WmiObjectTypes.strFrPopularObjTypeService & "?"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The word share is literal text in both branches, and no term from another module is read
    ''' here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAreyousureyouwanttodeletethisshare() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Weet u zeker dat u deze share wilt verwijderen?"
                Case Else 'us/uk
                    Return "Are you sure that you want to delete this share?"
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAboutTool() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface   'Dutch
                    ' The text starts and ends with a space, and ProductName is appended directly
                    ' after the trailing one.
                    Return " Over deze tool " & Helpers.ToolsGeneralHelper.ProductName
                Case Else    'US UK
                    Return " About this tool " & Helpers.ToolsGeneralHelper.ProductName
            End Select
        End Get
    End Property

    Public ReadOnly Property strFrInterfacereleasedate() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface   'Dutch
                    ' The value of Helpers.ToolsGeneralHelper.ReleaseDate is read on every Get and
                    ' follows the label and its " : " separator, which has spaces on both sides.
                    Return "Releasedatum : " & Helpers.ToolsGeneralHelper.ReleaseDate
                Case Else    'US UK
                    Return "Release date : " & Helpers.ToolsGeneralHelper.ReleaseDate
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The label and " Query " are joined by SettingSearchDelimiter, which is read on each Get.
    ''' Changing that setting changes this prompt the next time it is read.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSearchonAttribute() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The delimiter sits straight after the label with no space, and " Query "
                    ' follows it. With a delimiter of ":" the English result is Search on
                    ' attribute: Query with a trailing space.
                    Return "Zoeken op kenmerk" & Helpers.AppHelper.SettingSearchDelimiter & " Query "
                Case Else 'us/uk
                    Return "Search on attribute" & Helpers.AppHelper.SettingSearchDelimiter & " Query "
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A list header that names the event viewer term and the event computer setting. Both values
    ''' are read fresh on each Get.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEventvieweron() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' Here the computer name is inserted as stored, without the upper-casing used
                    ' in strFrInterfaceSearchinEventLog.
                    Return "Uitsluitlijst van " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " op" & Helpers.AppHelper.SettingEventComputer & " :"
                Case Else 'us/uk
                    ' Nothing is inserted between " on" and the computer name. For a computer
                    ' named SRV1 the English text ends in onSRV1 :, with a space before the colon.
                    Return "List of " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " on" & Helpers.AppHelper.SettingEventComputer & " :"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Follows the same pattern as the attribute prompt above, but the searched field is the
    ''' description term from LocalizedStrings rather than fixed text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSearchonDescription() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The description term, then the delimiter setting, then " Query " follow each
                    ' other with no extra spacing added between them.
                    Return "Zoeken op " & LocalizedStrings.strFrDescription & Helpers.AppHelper.SettingSearchDelimiter & " Query "
                Case Else 'us/uk
                    Return "Search on " & LocalizedStrings.strFrDescription & Helpers.AppHelper.SettingSearchDelimiter & " Query "
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A header that names the event log term and the event computer. Unlike
    ''' strFrInterfaceEventvieweron, it runs the computer name through a method call. The separator
    ''' text between the term and the name comes from StringTable and differs between the two
    ''' branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSearchinEventLog() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The computer name is upper-cased with the current culture's casing rules, so
                    ' the same name can come out differently on machines set to different
                    ' cultures. Unlike the plain concatenations elsewhere, ToUpper is a method
                    ' call, so SettingEventComputer must not be Nothing here or this Get throws
                    ' NullReferenceException.
                    Return "Zoeken in " & ObjectTypeStrings.strFrPopularObjTypeEventLog & StringTable.DecodeText4898Len10() & Helpers.AppHelper.SettingEventComputer.ToUpper(CultureInfo.CurrentCulture)
                Case Else 'us/uk
                    ' This uses the same culture-dependent upper-casing as the Dutch branch. Only
                    ' the text between the event log term and the computer name differs.
                    Return "Search in " & ObjectTypeStrings.strFrPopularObjTypeEventLog & StringTable.DecodeText1626Len8() & Helpers.AppHelper.SettingEventComputer.ToUpper(CultureInfo.CurrentCulture)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A search prompt that names two WMI labels, the service name and the process path. The vbCr
    ''' between them puts each label on its own line.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceScanforNameorPath() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' Lines are broken with vbCr alone, not vbCrLf, and the text ends in two vbCr
                    ' characters. Calling String.Trim or TrimEnd on the result removes that
                    ' trailing break.
                    Return "Zoeken op " & WmiLabels.strFrServiceName & vbCr & WmiLabels.strFrProcessPathtoexecutable & Helpers.AppHelper.SettingSearchDelimiter & " Query (zie leeg voor algemene zoekopdracht) " & vbCr & vbCr
                Case Else 'us/uk
                    ' The English branch has the same layout as the Dutch one: two labels split by
                    ' vbCr, the delimiter and query text, then two trailing vbCr characters.
                    Return "Search on " & WmiLabels.strFrServiceName & vbCr & WmiLabels.strFrProcessPathtoexecutable & Helpers.AppHelper.SettingSearchDelimiter & " query (leave empty for general search) " & vbCr & vbCr
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A plain prompt that ends with the delimiter setting and " Query ". The delimiter is read at
    ''' each Get, like the other search prompts here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEnterSearchQuery() As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Zoekopdracht voer in" & Helpers.AppHelper.SettingSearchDelimiter & " Query "
                Case Else 'us/uk
                    Return "Enter search query" & Helpers.AppHelper.SettingSearchDelimiter & " Query "
            End Select
        End Get
    End Property
    ''' <summary>
    ''' With no access modifier, a property in a module is Public, just like the ones declared
    ''' Public above. The parameter makes this a parameterized read-only property, called like a
    ''' function with the object name. A Nothing argument concatenates as an empty string, giving
    ''' empty quotes rather than an exception.
    ''' </summary>
    ReadOnly Property strFrInterfaceAreyousureyouwanttodeletetheMailbox(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' A doubled quote inside a string literal yields one quote character. For
                    ' strText1 = "jdoe" the English text is: Are you sure that you want to delete
                    ' the Mailbox "jdoe"? Quote characters inside strText1 are not escaped and
                    ' appear as they are.
                    Return "Weet u zeker dat u de Mailbox """ & strText1 & """ wilt verwijderen?"
                Case Else 'us/uk
                    Return "Are you sure that you want to delete the Mailbox """ & strText1 & """?"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Built like the mailbox prompt above. strText1 is placed between literal quote marks, and any
    ''' quotes inside it are kept as they are.
    ''' </summary>
    ReadOnly Property strFrInterfaceAreyousureyouwanttodeletetheEmailAddresses(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Weet u zeker dat u de E-mail Adressen van """ & strText1 & """ wilt verwijderen?"
                Case Else 'us/uk
                    Return "Are you sure that you want to delete the Email Addresses of """ & strText1 & """?"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Confirms the delete of one named object. It uses the fixed word Object rather than the
    ''' singular term from ObjectTypeStrings.
    ''' </summary>
    ReadOnly Property strFrInterfaceAreyousureyouwanttodeleteObject(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The Dutch text has two spaces between the closing quote and the verb, while
                    ' the English branch has none before the question mark.
                    Return "Weet u zeker dat u object """ & strText1 & """  wilt verwijderen?"
                Case Else 'us/uk
                    Return "Are you sure that you want to delete the Object """ & strText1 & """?"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The single-object form of the Active Directory delete prompt at the top. It quotes strText1
    ''' instead of naming the plural object term.
    ''' </summary>
    ReadOnly Property strFrInterfaceAreyousureyouwanttodeletefromyourActiveDirectory(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Weet u zeker dat u object """ & strText1 & """  wilt verwijderen uit uw Active Directory?"
                Case Else 'us/uk
                    ' Here the English text also has two spaces after the closing quote, before
                    ' the word from.
                    Return "Are you sure that you want to delete the Object """ & strText1 & """  from your Active Directory?"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The single-object form of the enable/disable prompt. The name is quoted, and no object term
    ''' from another module is read.
    ''' </summary>
    ReadOnly Property strFrInterfaceAreyousureyouwanttoenabledisable(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Weet u zeker dat u object """ & strText1 & """  wilt enabelen/disabelen ?"
                Case Else 'us/uk
                    Return "Are you sure that you want to enable/disable the Object """ & strText1 & """?"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A heading that puts strText1 into fixed text. Apart from reading the language setting,
    ''' nothing else is read.
    ''' </summary>
    ReadOnly Property strFrInterfaceSecurityonObject(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' Here strText1 is not put in quotes. It sits between "Object: " and a
                    ' trailing colon.
                    Return "Beveiliging op Object: " & strText1 & ":"
                Case Else 'us/uk
                    Return "Security on Object: " & strText1 & ":"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Asks about copying every permission. strText1 is inserted unquoted, and the target is named
    ''' by the singular object term.
    ''' </summary>
    ReadOnly Property strFrInterfaceCopyalltheRights(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Wilt u alle permissies van " & strText1 & " kopiëren naar het nieuwe " & ObjectTypeStrings.strFrPopularObjTypeObject & "?"
                Case Else 'us/uk
                    Return "Do you want to copy all the permissions of " & strText1 & " to the new " & ObjectTypeStrings.strFrPopularObjTypeObject & "?"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The single-permission form of the copy question, with the same layout as
    ''' strFrInterfaceCopyalltheRights.
    ''' </summary>
    ReadOnly Property strFrInterfaceCopyoneRight(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The Dutch text has two spaces after van before strText1. The English text
                    ' has one space after of.
                    Return "Wilt u een permissie van  " & strText1 & " kopiëren naar het nieuwe " & ObjectTypeStrings.strFrPopularObjTypeObject & "?"
                Case Else 'us/uk
                    Return "Do you want to copy a specific permission of " & strText1 & " to the new " & ObjectTypeStrings.strFrPopularObjTypeObject & "?"
            End Select
        End Get
    End Property
    ReadOnly Property strFrInterfaceBrowsetotheObject(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The Dutch text reads the singular object term and puts it before the quoted
                    ' name, followed by two spaces.
                    Return "Blader naar het " & ObjectTypeStrings.strFrPopularObjTypeObject & "  """ & strText1 & """ en kies daarna OK."
                Case Else 'us/uk
                    ' The English text reads no object term. It puts the literal word object after
                    ' the quoted name.
                    Return "Browse to the """ & strText1 & """ object, and then press OK."
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The result ends with the delimiter setting, so whatever that setting holds becomes the last
    ''' characters of the prompt.
    ''' </summary>
    ReadOnly Property strFrInterfaceEnteryourLicenseCode(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' Visual Basic strings have no backslash escapes, so "\" is a literal
                    ' backslash placed directly before strText1. The search delimiter setting
                    ' follows strText1 with nothing in between.
                    Return "Voer uw licentie code in \" & strText1 & Helpers.AppHelper.SettingSearchDelimiter
                Case Else 'us/uk
                    Return "Enter your license code \" & strText1 & Helpers.AppHelper.SettingSearchDelimiter
            End Select
        End Get
    End Property
    ''' <summary>
    ''' strText1 goes in unquoted, between object: and a trailing colon, the same layout as
    ''' strFrInterfaceSecurityonObject.
    ''' </summary>
    ReadOnly Property strFrInterfaceExchangesettingsof(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Exchange instellingen op het object: " & strText1 & ":"
                Case Else 'us/uk
                    Return "Exchange settings on object: " & strText1 & ":"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A short header with strText1 unquoted and a colon straight after it.
    ''' </summary>
    ReadOnly Property strFrInterfaceRecipientsof(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Ontvangers op " & strText1 & ":"
                Case Else 'us/uk
                    Return "Recipients on " & strText1 & ":"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' strText1 goes in unquoted after the colon and its space. Nothing else is read apart from the
    ''' language setting.
    ''' </summary>
    ReadOnly Property strFrInterfaceLDAPandExchangeFilter(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' Both branches return the same English text, so this header reads the same
                    ' under either interface setting.
                    Return "LDAP and Exchange Filter Query on: " & strText1 & ""
                Case Else 'us/uk
                    Return "LDAP and Exchange Filter Query on: " & strText1 & ""
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the memberships term from ObjectTypeStrings. strText1 is unquoted, and the text ends
    ''' with a colon and a space.
    ''' </summary>
    ReadOnly Property strFrInterfaceEffectivememberships(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeMemberships & " op " & strText1 & " inclusief genest lidmaatschap: "
                Case Else 'us/uk
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeMemberships & " on " & strText1 & " including nested memberships: "
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The domain text in strText1 is quoted, and the header ends with a colon and a trailing
    ''' space.
    ''' </summary>
    ReadOnly Property strFrInterfaceListofallDomainServers(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Lijst met alle domeinservers in het domein """ & strText1 & """: "
                Case Else 'us/uk
                    Return "List of all Domain Servers in the domain """ & strText1 & """: "
            End Select
        End Get
    End Property

    ''' <summary>
    ''' For strText1 = C:\Data the Dutch text is Bestanden onder "C:\Data":, where the closing quote
    ''' and the colon come from a single literal.
    ''' </summary>
    ReadOnly Property strFrInterfaceFilesUnderDir(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Bestanden onder """ & strText1 & """:"
                Case Else 'us/uk
                    ' """" is a string holding one quote character. The result therefore has the
                    ' same quote marks around strText1 as the Dutch branch, which uses a doubled
                    ' quote inside its literal.
                    Return "Files under" & """" & strText1 & """:"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The group term comes from PopularObjectTypes while the memberships term comes from
    ''' ObjectTypeStrings, so this header depends on both modules.
    ''' </summary>
    ReadOnly Property strFrInterfaceEffectiveGroupmemberships(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The group term and the memberships term are joined by a tab character, not a
                    ' space, so the returned header contains vbTab.
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " van """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " of """ & strText1 & """:"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has the same layout as the group form above, but the first term is the security group term
    ''' from ObjectTypeStrings.
    ''' </summary>
    ReadOnly Property strFrInterfaceEffectiveSecurityGroupmemberships(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " van """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " of """ & strText1 & """:"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has the same layout again, using the distribution group term from ObjectTypeStrings.
    ''' </summary>
    ReadOnly Property strFrInterfaceEffectiveDistributionGroupmemberships(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " van """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " of """ & strText1 & """:"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Lists members rather than memberships. The members term comes from LocalizedStrings, and the
    ''' group term from PopularObjectTypes.
    ''' </summary>
    ReadOnly Property strFrInterfaceEffectiveGroupmembers(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & LocalizedStrings.strFrAdMembers & " van """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & LocalizedStrings.strFrAdMembers & " of """ & strText1 & """:"
            End Select
        End Get
    End Property

    ReadOnly Property strFrInterfaceEffectiveGroupmembersincludingForeignDomainMembers(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' A second vbTab follows the closing quote, before the parenthetical note. The
                    ' members term is read twice in this one expression.
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & LocalizedStrings.strFrAdMembers & " van """ & strText1 & """" & vbTab & "(incl. foreign security principals naar " & LocalizedStrings.strFrAdMembers & "):"
                Case Else 'us/uk
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & LocalizedStrings.strFrAdMembers & " of """ & strText1 & """" & vbTab & "(incl. members of the foreign security principals to " & LocalizedStrings.strFrAdMembers & ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Both branches are identical, so only strText1 changes the result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNewwindow(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' For strText1 = Users both branches return Window "Users":, with the colon
                    ' straight after the closing quote.
                    Return "Window """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Window """ & strText1 & """:"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The print queue term comes from ObjectTypeStrings. The Dutch text says van and the English
    ''' text says on before the quoted name.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceListofallPrinters(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The character after the final colon inside this literal is a tab, not a
                    ' space. It is part of the returned header.
                    Return "Lijst van alle " & ObjectTypeStrings.strFrPopularObjTypePrintQueues & " van """ & strText1 & """:	"
                Case Else 'us/uk
                    Return "List of all " & ObjectTypeStrings.strFrPopularObjTypePrintQueues & " on """ & strText1 & """:	"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has the same layout as the printer list, including the tab after the final colon, with the
    ''' policies term in its place.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceListofallPolicies(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Lijst van alle " & ObjectTypeStrings.strFrPopularObjTypePolicies & " van """ & strText1 & """:	"
                Case Else 'us/uk
                    Return "List of all " & ObjectTypeStrings.strFrPopularObjTypePolicies & " on """ & strText1 & """:	"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Extends strFrInterfaceEffectiveGroupmemberships with an origin note after two tabs. The
    ''' Dutch note reads the group term a second time, while the English note is the fixed text "
    ''' incl. origin :" with a leading space.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEffectiveGroupmembershipswithOrigin(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' Two vbTab characters separate the quoted name from the closing part of the
                    ' header.
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " van """ & strText1 & """:" & vbTab & vbTab & "incl. de groep waartoe dit " & PopularObjectTypes.strFrPopularObjTypeGroup & " direct behoort :"
                Case Else 'us/uk
                    Return "Effective " & PopularObjectTypes.strFrPopularObjTypeGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " of """ & strText1 & """:" & vbTab & vbTab & " incl. origin :"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Has the same layout as the group form with origin, starting with the security group term.
    ''' The Dutch note puts a literal word before the generic group term from PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEffectiveSecurityGroupmembershipsofwithOrigin(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " van """ & strText1 & """:" & vbTab & vbTab & "incl. de groep waartoe dit Toegangs " & PopularObjectTypes.strFrPopularObjTypeGroup & " direct behoort :"
                Case Else 'us/uk
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeSecurityGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " of """ & strText1 & """:" & vbTab & vbTab & " incl. origin :"
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The distribution group version of the origin header. The English note is again the fixed "
    ''' incl. origin :".
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEffectiveDistributionGroupmembershipswithOrigin(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " van """ & strText1 & """:" & vbTab & vbTab & "incl. de groep waartoe dit Distributie " & PopularObjectTypes.strFrPopularObjTypeGroup & " direct behoort :"
                Case Else 'us/uk
                    Return "Effective " & ObjectTypeStrings.strFrPopularObjTypeDistributionGroup & vbTab & ObjectTypeStrings.strFrPopularObjTypeMemberships & " of """ & strText1 & """:" & vbTab & vbTab & " incl. origin :"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Reads the members term from LocalizedStrings. For strText1 = Sales the English result is
    ''' Change, the members term, then of: "Sales":.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceChangeMembers(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Wijzig " & LocalizedStrings.strFrAdMembers & " van: """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Change " & LocalizedStrings.strFrAdMembers & " of: """ & strText1 & """:"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Mirrors strFrInterfaceChangeMembers but uses the member-of term from LocalizedStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceChangeMemberOfof(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Wijzig " & LocalizedStrings.strFrAdMemberOf & " van: """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Change " & LocalizedStrings.strFrAdMemberOf & " of: """ & strText1 & """:"
            End Select
        End Get
    End Property
    ReadOnly Property strFrInterfaceMakememberoftheseobjects(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' Two vbTab characters split the Dutch text into three parts. The last part
                    ' joins the singular and plural object terms with a hyphen and ends with a
                    ' colon and a space.
                    Return "Maak """ & strText1 & """ " & LocalizedStrings.strFrAdMemberOf & vbTab & "Selecteer daarvoor de gewenste groep(en) uit de lijst hier onder en klik op Toevoegen. " & vbTab & "van deze " & ObjectTypeStrings.strFrPopularObjTypeObject & "-" & ObjectTypeStrings.strFrPopularObjTypeObjects & ": "
                Case Else 'us/uk
                    ' The English branch reads no object term or LocalizedStrings value. It is
                    ' fixed text around the quoted strText1, and it ends with a vbTab.
                    Return "Make """ & strText1 & """ * members of * members of: " & vbTab & "To choose the new membership, select one or more groups from either the AD Groups listbox or the Compare to listbox, then click Add." & vbTab
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Uses the singular membership term. strFrInterfaceCopyOrMoveMemberships below uses the plural
    ''' term in the same layout.
    ''' </summary>
    ReadOnly Property strFrInterfaceCopyOrMoveMembership(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Lijst van alle  " & ObjectTypeStrings.strFrPopularObjTypeMembership & " van : """ & strText1 & """:"
                Case Else 'us/uk
                    ' The separate """" literal adds one quote character, so the English text
                    ' quotes strText1 just as the Dutch text does with its doubled quote.
                    Return "List of all " & ObjectTypeStrings.strFrPopularObjTypeMembership & " of: " & """" & strText1 & """:"
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The Dutch text has two spaces after alle and puts a space before the colon ahead of the
    ''' quoted name, as in the singular form.
    ''' </summary>
    ReadOnly Property strFrInterfaceCopyOrMoveMemberships(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    Return "Lijst van alle  " & ObjectTypeStrings.strFrPopularObjTypeMemberships & " van : """ & strText1 & """:"
                Case Else 'us/uk
                    Return "List of all " & ObjectTypeStrings.strFrPopularObjTypeMemberships & " of: " & """" & strText1 & """:"
            End Select
        End Get
    End Property
    ReadOnly Property strFrInterfaceResetPasswordof(ByVal strText1 As String) As String
        Get
            Select Case True
                Case Helpers.AppHelper.IsDutchInterface
                    ' The password term comes from LocalizedStrings, and strText1 is quoted and
                    ' followed by a colon in both branches.
                    Return "Wachtwoord opnieuw instellen " & LocalizedStrings.strFrPassword & " van: """ & strText1 & """:"
                Case Else 'us/uk
                    Return "Reset " & LocalizedStrings.strFrPassword & " of: """ & strText1 & """:"
            End Select
        End Get
    End Property
End Module
End Namespace

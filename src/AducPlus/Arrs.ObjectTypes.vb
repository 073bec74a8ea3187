' Builds the fixed lookup tables that the rest of the program reads: object-type labels, dial-in
' choices, error texts, folder properties, tutorials, name delimiters, home drive letters,
' default-printer choices, home-folder rights, event categories, WMI classes with their
' properties, and display-name pairs. Each function creates a new ArrayList on every call, fills
' it in a fixed order with resource strings or small entry objects, and returns it. No state is
' shared between calls, so a caller can change the list it gets without affecting any other
' caller. Apart from the event ids, no entry carries an index of its own, so any code that reads a
' table by position depends on the order of the Add calls. The WMI table also uses position to
' encode grouping: a class header entry comes first, followed by the property entries that share
' its key.
Imports Localization
Namespace AducPlus
Partial Public Class Arrs

    ''' <summary>
    ''' Tableau contenant les types d'objets AD que renvoient les contrôles objet
    ''' </summary>
    Public Shared Function ArrObjectTypes() As ArrayList
        ' Each entry pairs a StringTableTwo label (first argument) with an object-type constant
        ' (second argument). Both values come from resource classes, so the list holds no literal
        ' text. Because the list is rebuilt on every call, a change made to one returned copy
        ' never shows up in the next call.
        Dim objListe As New ArrayList
        ' The trailing comments number the first six entries 0 to 5. Inserting or reordering
        ' anything above the Contact entry shifts those positions for any code that selects these
        ' types by index.
        objListe.Add(New AddAdTypes(StringTableTwo.Message02, PopularObjectTypes.strFrPopularObjTypeUser)) ' 0 Utilisateur
        objListe.Add(New AddAdTypes(StringTableTwo.Message04, PopularObjectTypes.strFrPopularObjTypeComputer)) ' 1 Ordinateur
        objListe.Add(New AddAdTypes(StringTableTwo.Message06, PopularObjectTypes.strFrPopularObjTypeOU)) ' 2 Unité d'organisation
        objListe.Add(New AddAdTypes(StringTableTwo.Message03, PopularObjectTypes.strFrPopularObjTypeGroup)) ' 3 Groupe
        objListe.Add(New AddAdTypes(StringTableTwo.Message56, PopularObjectTypes.strFrPopularObjTypeFolder)) ' 4 Dossier
        objListe.Add(New AddAdTypes(StringTableTwo.Message10, PopularObjectTypes.strFrPopularObjTypeContainer)) ' 5 Conteneur

        ' From here on the entries carry no position comments. New types are best appended after
        ' the last entry so that the numbered block at the top keeps its indices.
        objListe.Add(New AddAdTypes(StringTableTwo.Message05, PopularObjectTypes.strFrPopularObjTypeContact)) ' Contact exchange
        ' This entry and the ones after it have no trailing comment. The type constant in the
        ' second argument is the only hint of what each label stands for.
        objListe.Add(New AddAdTypes(StringTableTwo.Message07, PopularObjectTypes.strFrPopularObjTypeForeignSecurityPrincipal))
        objListe.Add(New AddAdTypes(StringTableTwo.Message63, PopularObjectTypes.strFrPopularObjTypeLocalUser))
        objListe.Add(New AddAdTypes(StringTableTwo.Message64, PopularObjectTypes.strFrPopularObjTypeLocalGroup))
        objListe.Add(New AddAdTypes(StringTableTwo.Message09, PopularObjectTypes.strFrPopularObjTypeDomainDns))
        objListe.Add(New AddAdTypes(StringTableTwo.Message08, PopularObjectTypes.strFrPopularObjTypeDynamicDistributionList))
        objListe.Add(New AddAdTypes(StringTableTwo.Message30, PopularObjectTypes.strFrPopularObjTypeDelObject)) ' Objet supprimé
        objListe.Add(New AddAdTypes(StringTableTwo.Message57, PopularObjectTypes.strFrPopularObjTypeSharedFolder))
        objListe.Add(New AddAdTypes(StringTableTwo.Message57, PopularObjectTypes.strFrPopularObjTypeShare))
        objListe.Add(New AddAdTypes(StringTableTwo.Message11, PopularObjectTypes.strFrPopularObjTypePrintQueue))
        objListe.Add(New AddAdTypes(StringTableTwo.Message37, PopularObjectTypes.strFrPopularObjTypePrintQueue))
        objListe.Add(New AddAdTypes(StringTableTwo.Message12, PopularObjectTypes.strFrPopularObjTypeRpcContainer))
        objListe.Add(New AddAdTypes(StringTableTwo.Message38, PopularObjectTypes.strFrPopularObjTypeSamServer))
        objListe.Add(New AddAdTypes(StringTableTwo.Message13, PopularObjectTypes.strFrPopularObjTypeExchSystemObjectContainer))
        objListe.Add(New AddAdTypes(StringTableTwo.Message39, PopularObjectTypes.strFrPopularObjTypeRidManager))
        objListe.Add(New AddAdTypes(StringTableTwo.Message14, PopularObjectTypes.strFrPopularObjTypeDomainPolicy))
        objListe.Add(New AddAdTypes(StringTableTwo.Message40, PopularObjectTypes.strFrPopularObjTypeBuiltinDomain))
        objListe.Add(New AddAdTypes(StringTableTwo.Message15, PopularObjectTypes.strFrPopularObjTypeLostAndFound))
        objListe.Add(New AddAdTypes(StringTableTwo.Message41, PopularObjectTypes.strFrPopularObjTypeDfsConfiguration))
        objListe.Add(New AddAdTypes(StringTableTwo.Message16, PopularObjectTypes.strFrPopularObjTypeTrustedDomain))
        objListe.Add(New AddAdTypes(StringTableTwo.Message42, PopularObjectTypes.strFrPopularObjTypeInfrastructureUpdate))
        objListe.Add(New AddAdTypes(StringTableTwo.Message17, PopularObjectTypes.strFrPopularObjTypeClassStore))
        objListe.Add(New AddAdTypes(StringTableTwo.Message43, PopularObjectTypes.strFrPopularObjTypenTFRSSettings))
        objListe.Add(New AddAdTypes(StringTableTwo.Message18, PopularObjectTypes.strFrPopularObjTypefTDfs))
        objListe.Add(New AddAdTypes(StringTableTwo.Message44, PopularObjectTypes.strFrPopularObjTypenTFRSReplicaSet))
        objListe.Add(New AddAdTypes(StringTableTwo.Message19, PopularObjectTypes.strFrPopularObjTypelinkTrackObjectMoveTable))
        objListe.Add(New AddAdTypes(StringTableTwo.Message45, PopularObjectTypes.strFrPopularObjTypeipsecFilter))
        objListe.Add(New AddAdTypes(StringTableTwo.Message20, PopularObjectTypes.strFrPopularObjTypeipsecNegotiationPolicy))
        objListe.Add(New AddAdTypes(StringTableTwo.Message46, PopularObjectTypes.strFrPopularObjTypeipsecISAKMPPolicy))
        objListe.Add(New AddAdTypes(StringTableTwo.Message21, PopularObjectTypes.strFrPopularObjTypeipsecNFA))
        objListe.Add(New AddAdTypes(StringTableTwo.Message47, PopularObjectTypes.strFrPopularObjTypeipsecPolicy))

        ' This block holds the group policy, replication, DNS, link-tracking and secret entries.
        ' The drive-letter and unknown-type entries come at its end and belong to no AD class
        ' label in ArrIsAd.
        objListe.Add(New AddAdTypes(StringTableTwo.Message22, PopularObjectTypes.strFrPopularObjTypegroupPolicyContainer))
        objListe.Add(New AddAdTypes(StringTableTwo.Message48, PopularObjectTypes.strFrPopularObjTypenTFRSMember))
        objListe.Add(New AddAdTypes(StringTableTwo.Message23, PopularObjectTypes.strFrPopularObjTypednsNode))
        objListe.Add(New AddAdTypes(StringTableTwo.Message49, PopularObjectTypes.strFrPopularObjTypednsZone))
        objListe.Add(New AddAdTypes(StringTableTwo.Message24, PopularObjectTypes.strFrPopularObjTypenTDSConnection))
        objListe.Add(New AddAdTypes(StringTableTwo.Message50, PopularObjectTypes.strFrPopularObjTypeLinkTrackVolumeTable))
        objListe.Add(New AddAdTypes(StringTableTwo.Message25, PopularObjectTypes.strFrPopularObjTypeSecret))
        objListe.Add(New AddAdTypes(StringTableTwo.Message51, PopularObjectTypes.strFrPopularObjTypeFileLinkTracking))
        objListe.Add(New AddAdTypes(StringTableTwo.Message32, PopularObjectTypes.strFrPopularObjTypeDriveLetter))
        objListe.Add(New AddAdTypes(StringTableTwo.Message58, PopularObjectTypes.strFrPopularObjTypeUnknown))

        ' The quota-container and service-connection-point labels (Message26, Message52) also
        ' appear in ArrIsAd, so these two types are listed as both returned and manageable.
        objListe.Add(New AddAdTypes(StringTableTwo.Message26, PopularObjectTypes.strFrPopularObjTypemsDSQuotaContainer))
        objListe.Add(New AddAdTypes(StringTableTwo.Message52, PopularObjectTypes.strFrPopularObjTypeserviceConnectionPoint))

        ' Only these three entries take their type constant from WmiObjectTypes, not from
        ' PopularObjectTypes. A consumer that compares against the PopularObjectTypes constants
        ' alone will not match the service, base service and process entries.
        objListe.Add(New AddAdTypes(StringTableTwo.Message33, WmiObjectTypes.strFrPopularObjTypeService))
        objListe.Add(New AddAdTypes(StringTableTwo.Message59, WmiObjectTypes.strFrPopularObjTypeBaseService))
        objListe.Add(New AddAdTypes(StringTableTwo.Message60, WmiObjectTypes.strFrPopularObjTypeProcess))
        ' The event, right and filter labels (Message35, Message62, Message36) are absent from
        ' ArrIsAd, as are Message61's neighbours Message33, Message59 and Message60. The shadow
        ' label Message61, however, is present there.
        objListe.Add(New AddAdTypes(StringTableTwo.Message35, PopularObjectTypes.strFrPopularObjTypeEvent))
        objListe.Add(New AddAdTypes(StringTableTwo.Message61, PopularObjectTypes.strFrPopularObjTypeShadow))
        objListe.Add(New AddAdTypes(StringTableTwo.Message27, PopularObjectTypes.strFrPopularObjTypeDFSRGlobalSettings))
        objListe.Add(New AddAdTypes(StringTableTwo.Message53, PopularObjectTypes.strFrPopularObjTypeExchSystemMailbox))
        objListe.Add(New AddAdTypes(StringTableTwo.Message28, PopularObjectTypes.strFrPopularObjTypeExchadminGroup))
        objListe.Add(New AddAdTypes(StringTableTwo.Message29, PopularObjectTypes.strFrPopularObjTypeAttributeSchema))
        objListe.Add(New AddAdTypes(StringTableTwo.Message55, PopularObjectTypes.strFrPopularObjTypeClassSchema))
        objListe.Add(New AddAdTypes(StringTableTwo.Message62, PopularObjectTypes.strFrPopularObjTypeRight))
        objListe.Add(New AddAdTypes(StringTableTwo.Message36, PopularObjectTypes.strFrPopularObjTypeFilter))
        ' The last two entries, with labels Message79 and Message81, also close ArrIsAd, so the
        ' two tables end with the same pair of labels.
        objListe.Add(New AddAdTypes(StringTableTwo.Message79, PopularObjectTypes.strFrPopularObjTypeExchRecipientPolicy))
        objListe.Add(New AddAdTypes(StringTableTwo.Message81, PopularObjectTypes.strFrPopularObjTypeaddressBookContainer))
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau contenant les options DialIn pour les propriétés des objets AD
    ''' </summary>
    Public Shared Function ArrDialIn() As ArrayList
        ' There are three choices, in the order allow, deny, then control through remote access
        ' policy. A selection index of 0, 1 or 2 maps to them in that order, and reordering these
        ' lines changes what each index means.
        Dim objListe As New ArrayList
        objListe.Add(LocalizedStrings.strFrAdAllowaccess)
        objListe.Add(LocalizedStrings.strFrAdDenyaccess)
        objListe.Add(LocalizedStrings.strFrAdControlaccessthroughRemoteAccessPolicy)
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau contenant le type d'objets AD dont AducPlus peut gérer les propriétés
    ''' </summary>
    Public Shared Function ArrIsAd() As ArrayList
        ' The entries here are bare StringTableTwo labels, with no type constants beside them.
        ' They use the same label keys that ArrObjectTypes puts in the first argument of its
        ' entries. The order differs from ArrObjectTypes, so positions in the two lists do not
        ' line up and must not be used to cross-reference them.
        Dim objListe As New ArrayList
        ' The first four labels match the first four labels that ArrObjectTypes numbers 0, 1, 2
        ' and 3. After that, the order of this list diverges from ArrObjectTypes.
        objListe.Add(StringTableTwo.Message02) ' Utilisateur
        objListe.Add(StringTableTwo.Message04) ' Ordinateur
        objListe.Add(StringTableTwo.Message06) ' Unité d'organisation
        objListe.Add(StringTableTwo.Message03) ' Groupe et toustes dérivés
        ' Message08 is paired in ArrObjectTypes with the dynamic distribution list constant and
        ' sits at the group's level here, right after the group label.
        objListe.Add(StringTableTwo.Message08)

        objListe.Add(StringTableTwo.Message10)
        ' Several labels from ArrObjectTypes never appear in this list. These are Message63 and
        ' Message64 (local user and group), Message30 (deleted object), Message32 and Message58
        ' (drive letter and unknown), Message33, Message59 and Message60 (the WMI types), and
        ' Message35, Message62 and Message36.
        objListe.Add(StringTableTwo.Message05) ' Contact Active Directory = contacts objets transportés
        objListe.Add(StringTableTwo.Message09)
        objListe.Add(StringTableTwo.Message07)
        objListe.Add(StringTableTwo.Message56)
        objListe.Add(StringTableTwo.Message57)
        objListe.Add(StringTableTwo.Message11)
        objListe.Add(StringTableTwo.Message37)
        objListe.Add(StringTableTwo.Message12)
        objListe.Add(StringTableTwo.Message38)
        objListe.Add(StringTableTwo.Message13)
        objListe.Add(StringTableTwo.Message39)
        objListe.Add(StringTableTwo.Message14)
        objListe.Add(StringTableTwo.Message40)
        objListe.Add(StringTableTwo.Message15)
        objListe.Add(StringTableTwo.Message41)
        objListe.Add(StringTableTwo.Message16)
        objListe.Add(StringTableTwo.Message42)
        objListe.Add(StringTableTwo.Message17)
        objListe.Add(StringTableTwo.Message43)
        objListe.Add(StringTableTwo.Message18)
        objListe.Add(StringTableTwo.Message47)
        objListe.Add(StringTableTwo.Message45)

        ' From here the labels follow no particular order relative to ArrObjectTypes. Adding a
        ' manageable type only needs its label appended anywhere in this list.
        objListe.Add(StringTableTwo.Message22) ' Container de stratégie de groupes
        objListe.Add(StringTableTwo.Message25)
        objListe.Add(StringTableTwo.Message23)
        objListe.Add(StringTableTwo.Message49)
        objListe.Add(StringTableTwo.Message52)
        objListe.Add(StringTableTwo.Message50)
        objListe.Add(StringTableTwo.Message51)
        objListe.Add(StringTableTwo.Message21)
        objListe.Add(StringTableTwo.Message44)
        objListe.Add(StringTableTwo.Message19)
        objListe.Add(StringTableTwo.Message20)
        objListe.Add(StringTableTwo.Message46)
        objListe.Add(StringTableTwo.Message48)
        objListe.Add(StringTableTwo.Message24)
        objListe.Add(StringTableTwo.Message26)
        objListe.Add(StringTableTwo.Message27)
        objListe.Add(StringTableTwo.Message61)
        objListe.Add(StringTableTwo.Message27)
        objListe.Add(StringTableTwo.Message53)
        objListe.Add(StringTableTwo.Message28)
        objListe.Add(StringTableTwo.Message29)
        objListe.Add(StringTableTwo.Message55)
        ' These last two labels match the two entries appended last in ArrObjectTypes, so a newly
        ' supported type is typically added at the end of both functions.
        objListe.Add(StringTableTwo.Message79)
        objListe.Add(StringTableTwo.Message81)

        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des erreurs systèmes
    ''' </summary>
    Public Shared Function ArrFSPmessages() As ArrayList
        ' There are three bracketed interface texts in a fixed order: not found as an active or
        ' deleted object, deleted object, and not found in the root or any trusted domain. Code
        ' that picks a message by index depends on this order.
        Dim objListe As New ArrayList
        objListe.Add(InterfaceStrings.strFrInterfaceNotFoundasanActiveorDeletedObjectBracket)
        objListe.Add(InterfaceStrings.strFrInterfaceDeletedObjectBracket)
        objListe.Add(InterfaceStrings.strFrInterfaceNotFoundinyourRootDomainoranyTrustedDomainasanActiveorDeletedObjectBracket)
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des propriétés par défaut dans les dossiers génériques
    ''' </summary>
    Public Shared Function ArrFolder() As ArrayList
        ' Each entry is built with the single-argument AddProp overload, which takes one localized
        ' property name.
        Dim objListe As New ArrayList
        ' Index 0 holds an empty name, so the real property names start at index 1. Removing this
        ' line would shift every name down by one position.
        objListe.Add(New AddProp(String.Empty))
        ' The four real names follow in the order name, user logon name, SAM account name, display
        ' name, at indices 1 through 4.
        objListe.Add(New AddProp(LocalizedStrings.strFrAdName))
        objListe.Add(New AddProp(LocalizedStrings.strFrUserLogonName))
        objListe.Add(New AddProp(LocalizedStrings.strFrSamAccountName))
        objListe.Add(New AddProp(LocalizedStrings.strFrDisplayName))
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des tutoriaux d'AducPlus
    ''' </summary>
    Public Shared Function ArrTutorials() As ArrayList
        ' The table has two tutorial entries. Each passes a StringTableTwo label first and then
        ' the same SecondaryStrings value as both the second and the third argument.
        Dim objListe As New ArrayList
        objListe.Add(New AddTutorial(StringTableTwo.Message74, SecondaryStrings.Text014, SecondaryStrings.Text014))
        objListe.Add(New AddTutorial(StringTableTwo.Message73, SecondaryStrings.Text015, SecondaryStrings.Text015))
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des séparateurs de nom
    ''' </summary>
    Public Shared Function ArrDelimiters() As ArrayList
        ' Each of the sixteen entries pairs a separator constant from Separators with a localized
        ' explanation from ExplanationSymbols. The separators run as left and right brace,
        ' asterisk, left and right bracket, comma, colon, left and right hyphen, percent, plus,
        ' point, semicolon, space, bar and underscore.
        Dim objListe As New ArrayList
        objListe.Add(New AddDelimiters(Separators.accoladegauche, ExplanationSymbols.strFrExplanationaccoladeleft))
        objListe.Add(New AddDelimiters(Separators.accoladedroite, ExplanationSymbols.strFrExplanationaccoladeright))
        objListe.Add(New AddDelimiters(Separators.asterisque, ExplanationSymbols.strFrExplanationasterix))
        objListe.Add(New AddDelimiters(Separators.croochetgauche, ExplanationSymbols.strFrExplanationbracketleft))
        objListe.Add(New AddDelimiters(Separators.croochetdroit, ExplanationSymbols.strFrExplanationbracketright))
        objListe.Add(New AddDelimiters(Separators.virgule, ExplanationSymbols.strFrExplanationcomma))
        objListe.Add(New AddDelimiters(Separators.deuxpoint, ExplanationSymbols.strFrExplanationdoublepoint))
        ' The hyphen appears as two separate entries, left and right, each with its own
        ' explanation label, so the two are listed as distinct choices.
        objListe.Add(New AddDelimiters(Separators.moinsgauche, ExplanationSymbols.strFrExplanationhyphenleft))
        objListe.Add(New AddDelimiters(Separators.moinsdroite, ExplanationSymbols.strFrExplanationhyphenright))
        objListe.Add(New AddDelimiters(Separators.poucentage, ExplanationSymbols.strFrExplanationpercent))
        objListe.Add(New AddDelimiters(Separators.plus, ExplanationSymbols.strFrExplanationplus))
        objListe.Add(New AddDelimiters(Separators.point, ExplanationSymbols.strFrExplanationpoint))
        objListe.Add(New AddDelimiters(Separators.pointvirgule, ExplanationSymbols.strFrExplanationsemicolon))
        ' The space delimiter is its own entry, paired with a spoken explanation string rather
        ' than relying on a visible glyph.
        objListe.Add(New AddDelimiters(Separators.espace, ExplanationSymbols.strFrExplanationspace))
        objListe.Add(New AddDelimiters(Separators.barre, ExplanationSymbols.strFrExplanationstripe))
        objListe.Add(New AddDelimiters(Separators.soulignement, ExplanationSymbols.strFrExplanationunderscore))
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des lettres de répertoire utilisateur
    ''' </summary>
    Public Shared Function ArrHomeDrives() As ArrayList
        ' The list holds twenty-four entries: one empty string, two bracketed browse choices, then
        ' twenty-one drive letters.
        Dim objListe As New ArrayList
        ' Index 0 is empty, so an unset home drive can be shown and selected. The two bracketed
        ' browse choices sit at indices 1 and 2, and the letters run from index 3 to index 23.
        objListe.Add(String.Empty)
        ' The first-available and last-available choices are text entries, not letters. Code that
        ' treats every entry after index 0 as a drive letter would have to skip these two.
        objListe.Add(HomeDriveLetters.strBrowseFirstAvailableBracket)
        objListe.Add(HomeDriveLetters.strBrowseLastAvailableBracket)
        ' Letter01 through Letter21 are added in ascending constant order. Inserting a letter in
        ' the middle shifts the index of every later letter.
        objListe.Add(HomeDriveLetters.Letter01)
        objListe.Add(HomeDriveLetters.Letter02)
        objListe.Add(HomeDriveLetters.Letter03)
        objListe.Add(HomeDriveLetters.Letter04)
        objListe.Add(HomeDriveLetters.Letter05)
        objListe.Add(HomeDriveLetters.Letter06)
        objListe.Add(HomeDriveLetters.Letter07)
        objListe.Add(HomeDriveLetters.Letter08)
        objListe.Add(HomeDriveLetters.Letter09)
        objListe.Add(HomeDriveLetters.Letter10)
        objListe.Add(HomeDriveLetters.Letter11)
        objListe.Add(HomeDriveLetters.Letter12)
        objListe.Add(HomeDriveLetters.Letter13)
        objListe.Add(HomeDriveLetters.Letter14)
        objListe.Add(HomeDriveLetters.Letter15)
        objListe.Add(HomeDriveLetters.Letter16)
        objListe.Add(HomeDriveLetters.Letter17)
        objListe.Add(HomeDriveLetters.Letter18)
        objListe.Add(HomeDriveLetters.Letter19)
        objListe.Add(HomeDriveLetters.Letter20)
        objListe.Add(HomeDriveLetters.Letter21)
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des imprimantes par défaut
    ''' </summary>
    Public Shared Function ArrDefaultPrinters() As ArrayList
        ' The false entry sits at index 0 and the true entry at index 1. Swapping these two lines
        ' would invert any lookup that reads the list by position.
        Dim objListe As New ArrayList
        objListe.Add(DefaultPrinterNames.strDefaultPrinterfalse)
        objListe.Add(DefaultPrinterNames.strDefaultPrintertrue)
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des droits pour le répertoires utilisateur
    ''' </summary>
    Public Shared Function ArrHomeRights() As ArrayList
        ' Each entry carries three things: a HomeRightsSets name, a localized label, and the
        ' matching System.Security.AccessControl.FileSystemRights value. The label and the actual
        ' right therefore travel together in one entry. The order runs from FullControl through
        ' Modify to Write, which is from the broadest to the narrowest of the three rights.
        Dim objListe As New ArrayList
        objListe.Add(New AddRight(HomeRightsSets.Fullcontrol, SecurityPopularStrings.strFrSecurityPopularFullControl, System.Security.AccessControl.FileSystemRights.FullControl))
        objListe.Add(New AddRight(HomeRightsSets.Modify, SecurityPopularStrings.strFrSecurityPopularModify, System.Security.AccessControl.FileSystemRights.Modify))
        ' The Write flag on its own grants no read or delete right, unlike Modify and FullControl
        ' above it, so this entry is the most limited choice in the list.
        objListe.Add(New AddRight(HomeRightsSets.Write, SecurityPopularStrings.strFrSecurityPopularWriteAll, System.Security.AccessControl.FileSystemRights.Write))
        Return objListe
    End Function

    'Tableau des Id Events et leur nature
    ''' <summary>
    ''' Tableau listant les id des événements et leur libellé
    ''' </summary>
    Public Shared Function ArrEventCategories() As ArrayList
        ' Each of the sixty-three entries pairs an integer event id with a TextResources label.
        ' The ids come in blocks that start at 1001, 2001, 3001 and so on.
        Dim objListe As New ArrayList
        ' The 1000 block runs from 1001 to 1009, the 2000 block from 2001 to 2006, and the 3000
        ' block from 3001 to 3003.
        objListe.Add(New AddEventCategory(1001, TextResources.TextSlot01))
        objListe.Add(New AddEventCategory(1002, TextResources.TextSlot02))
        objListe.Add(New AddEventCategory(1003, TextResources.TextSlot03))
        objListe.Add(New AddEventCategory(1004, TextResources.TextSlot04))
        objListe.Add(New AddEventCategory(1005, TextResources.TextSlot05))
        objListe.Add(New AddEventCategory(1006, TextResources.TextSlot06))
        objListe.Add(New AddEventCategory(1007, TextResources.TextSlot07))
        objListe.Add(New AddEventCategory(1008, TextResources.TextSlot08))
        objListe.Add(New AddEventCategory(1009, TextResources.TextSlot09))
        objListe.Add(New AddEventCategory(2001, TextResources.TextSlot10))
        objListe.Add(New AddEventCategory(2002, TextResources.TextLowerA))
        objListe.Add(New AddEventCategory(2003, TextResources.TextUpperA))
        objListe.Add(New AddEventCategory(2004, TextResources.TextLowerB))
        objListe.Add(New AddEventCategory(2005, TextResources.TextUpperB))
        objListe.Add(New AddEventCategory(2006, TextResources.TextLowerC))
        ' The labels are not grouped by id block. The 3000 block here continues the TextResources
        ' sequence that began in the 2000 block, so a label's name says nothing about its id.
        objListe.Add(New AddEventCategory(3001, TextResources.TextUpperC))
        objListe.Add(New AddEventCategory(3002, TextResources.TextLowerD))
        objListe.Add(New AddEventCategory(3003, TextResources.TextUpperD))
        ' The 7000 block, 7001 to 7007, is listed right after the 3000 block. Ids 4001 to 6002
        ' only appear further down, so the list is not in numeric order.
        objListe.Add(New AddEventCategory(7001, TextResources.TextLowerE))
        objListe.Add(New AddEventCategory(7002, TextResources.TextUpperE))
        objListe.Add(New AddEventCategory(7003, TextResources.TextLowerF))
        objListe.Add(New AddEventCategory(7004, TextResources.TextUpperF))
        objListe.Add(New AddEventCategory(7005, TextResources.TextLowerG))
        objListe.Add(New AddEventCategory(7006, TextResources.TextUpperG))
        objListe.Add(New AddEventCategory(7007, TextResources.TextLowerH))
        ' The 11000 block, 11001 to 11007, and the 12000 block, 12001 to 12007, are listed before
        ' the 4000 block. Any lookup by id has to scan the whole list and cannot use sorted order
        ' or binary search.
        objListe.Add(New AddEventCategory(11001, TextResources.TextUpperH))
        objListe.Add(New AddEventCategory(11002, TextResources.TextLowerI))
        objListe.Add(New AddEventCategory(11003, TextResources.TextUpperI))
        objListe.Add(New AddEventCategory(11004, TextResources.TextLowerJ))
        objListe.Add(New AddEventCategory(11005, TextResources.TextUpperJ))
        objListe.Add(New AddEventCategory(11006, TextResources.TextLowerK))
        objListe.Add(New AddEventCategory(11007, TextResources.TextUpperK))
        objListe.Add(New AddEventCategory(12001, TextResources.TextLowerL))
        objListe.Add(New AddEventCategory(12002, TextResources.TextUpperL))
        objListe.Add(New AddEventCategory(12003, TextResources.TextLowerM))
        objListe.Add(New AddEventCategory(12004, TextResources.TextUpperM))
        objListe.Add(New AddEventCategory(12005, TextResources.TextLowerN))
        objListe.Add(New AddEventCategory(12006, TextResources.TextUpperN))
        objListe.Add(New AddEventCategory(12007, TextResources.TextLowerO))
        ' The 4000 block, 4001 to 4004, picks up again after 12007. It is followed by the 5000
        ' block, which runs from 5001 to 5011, the longest run in the table.
        objListe.Add(New AddEventCategory(4001, TextResources.TextUpperO))
        objListe.Add(New AddEventCategory(4002, TextResources.TextLowerP))
        objListe.Add(New AddEventCategory(4003, TextResources.TextUpperP))
        objListe.Add(New AddEventCategory(4004, TextResources.TextLowerQ))
        objListe.Add(New AddEventCategory(5001, TextResources.TextUpperQ))
        objListe.Add(New AddEventCategory(5002, TextResources.TextLowerR))
        objListe.Add(New AddEventCategory(5003, TextResources.TextUpperR))
        objListe.Add(New AddEventCategory(5004, TextResources.TextLowerS))
        objListe.Add(New AddEventCategory(5005, TextResources.TextUpperS))
        objListe.Add(New AddEventCategory(5006, TextResources.TextLowerT))
        objListe.Add(New AddEventCategory(5007, TextResources.TextUpperT))
        objListe.Add(New AddEventCategory(5008, TextResources.TextLowerU))
        objListe.Add(New AddEventCategory(5009, TextResources.TextUpperU))
        objListe.Add(New AddEventCategory(5010, TextResources.TextLowerV))
        objListe.Add(New AddEventCategory(5011, TextResources.TextUpperV))
        ' The 6000 block (6001 and 6002) and the 8000 block (8001 to 8004) close the numbered runs
        ' before the last three entries.
        objListe.Add(New AddEventCategory(6001, TextResources.TextLowerW))
        objListe.Add(New AddEventCategory(6002, TextResources.TextUpperW))
        objListe.Add(New AddEventCategory(8001, TextResources.TextLowerX))
        objListe.Add(New AddEventCategory(8002, TextResources.TextUpperX))
        objListe.Add(New AddEventCategory(8003, TextResources.TextLowerY))
        objListe.Add(New AddEventCategory(8004, TextResources.TextUpperY))
        ' Id 9999 stands alone between the 8000 block and the two 10000 entries. Its label and
        ' place here come from the code as written.
        objListe.Add(New AddEventCategory(9999, TextResources.TextLowerZ))
        objListe.Add(New AddEventCategory(10001, TextResources.TextUpperZ))
        ' The final entry, 10002, uses TextSlotExtra. This is the only label outside the lettered
        ' and numbered TextSlot naming scheme used by every other entry.
        objListe.Add(New AddEventCategory(10002, TextResources.TextSlotExtra))
        Return objListe
    End Function

    ''' <summary>
    ''' Tableau des classes WMI à récupérer + propriétés + traduction
    ''' </summary>
    Public Shared Function ArrWmiInfo() As ArrayList
        ' The table is laid out as groups. Each group opens with a header AddProp that takes a
        ' WmiClassNames class name, a StringTableThree key and True. The property entries after it
        ' take that same key as their first argument, then a WmiLabels label and a
        ' ShareTypeProperties property name. For example, the computer-system header passes
        ' StringTableThree.Text01 as its key, and the ten entries that follow it all start with
        ' Text01. A header's key and its entries' first argument must match for the entries to
        ' belong to that header.
        Dim objList As New ArrayList
        ' The product group holds three properties: serial number, vendor, and the Name property
        ' shown under the type label.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameComputerProduct, StringTableThree.Text02, True))
        objList.Add(New AddProp(StringTableThree.Text02, WmiLabels.strFrWmiSerialNumber, ShareTypeProperties.ProductSerialNumber))
        objList.Add(New AddProp(StringTableThree.Text02, WmiLabels.strFrWmiVendor, ShareTypeProperties.Vendor))
        objList.Add(New AddProp(StringTableThree.Text02, WmiLabels.strFrWmiType, ShareTypeProperties.Name))

        ' The computer-system group carries ten properties, from user name through total physical
        ' memory.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameComputerSystem, StringTableThree.Text01, True))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiUserName, ShareTypeProperties.UserName))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiStatus, ShareTypeProperties.Status))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiThermalState, ShareTypeProperties.ThermalState))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiCurrentTimeZone, ShareTypeProperties.CurrentTimeZone))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiManufacturer, ShareTypeProperties.Manufacturer))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiModel, ShareTypeProperties.Model))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiNumberOfProcessors, ShareTypeProperties.NumberOfProcessors))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiNumberOfLogicalProcessors, ShareTypeProperties.NumberOfLogicalProcessors))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiSystemType, ShareTypeProperties.SystemType))
        objList.Add(New AddProp(StringTableThree.Text01, WmiLabels.strFrWmiTotalPhysicalMemory, ShareTypeProperties.TotalPhysicalMemory))

        ' The operating-system group is the largest, with fifteen properties. It reuses the Name,
        ' Manufacturer and CurrentTimeZone property constants that also appear in other groups.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameOperatingSystem, StringTableThree.Text03, True))
        ' ShareTypeProperties constants such as Name and Manufacturer appear in several groups.
        ' Only the group key in the first argument tells which class each one is read from.
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiOSName, ShareTypeProperties.Name))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiOSVersion, ShareTypeProperties.Version))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiOSBuildNumber, ShareTypeProperties.BuildNumber))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiOSManufacturer, ShareTypeProperties.Manufacturer))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiServicePackMajorVersion, ShareTypeProperties.ServicePackMajorVersion))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiServicePackMinorVersion, ShareTypeProperties.ServicePackMinorVersion))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiBootDevice, ShareTypeProperties.BootDevice))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiSystemDrive, ShareTypeProperties.SystemDrive))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiWindowsDirectory, ShareTypeProperties.WindowsDirectory))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiOSlanguage, ShareTypeProperties.OSLanguage))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiCurrentTimeZone, ShareTypeProperties.CurrentTimeZone))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiDataExecutionPrevention32BitApplications, ShareTypeProperties.DataExecutionPrevention32BitApplications))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiFreePhysicalMemory, ShareTypeProperties.FreePhysicalMemory))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiFreeSpaceInPagingFiles, ShareTypeProperties.FreeSpaceInPagingFiles))
        objList.Add(New AddProp(StringTableThree.Text03, WmiLabels.strFrWmiFreeVirtualMemory, ShareTypeProperties.FreeVirtualMemory))

        ' The network-configuration group lists sixteen properties. They cover addressing, DHCP,
        ' DNS and WINS settings.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameNetworkConfiguration, StringTableThree.Text04, True))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiIPAddress, ShareTypeProperties.IPAddress))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiMacAddress, ShareTypeProperties.MACAddress))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDHCPenabled, ShareTypeProperties.DHCPEnabled))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDHCPleaseExpires, ShareTypeProperties.DHCPLeaseExpires))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDHCPleaseObtained, ShareTypeProperties.DHCPLeaseObtained))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDHCPserver, ShareTypeProperties.DHCPServer))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDNSdomain, ShareTypeProperties.DNSDomain))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDNSDomainSuffixSearchOrder, ShareTypeProperties.DNSDomainSuffixSearchOrder))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDNSEnabledForWinsResolution, ShareTypeProperties.DNSEnabledForWinsResolution))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDNSHostname, ShareTypeProperties.DNSHostName))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDNSServerSearchOrder, ShareTypeProperties.DNSServerSearchOrder))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiDomainDNSRegistrationEnabled, ShareTypeProperties.DomainDNSRegistrationEnabled))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiWINSEnableLMHostsLookup, ShareTypeProperties.WINSEnableLMHostsLookup))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiWINSHostLookupFile, ShareTypeProperties.WINSHostLookupFile))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiWINSPrimaryServer, ShareTypeProperties.WINSPrimaryServer))
        objList.Add(New AddProp(StringTableThree.Text04, WmiLabels.strFrWmiWINSSecondaryServer, ShareTypeProperties.WINSSecondaryServer))

        ' The disk group has seven properties, ending with status and system name.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameDisk, StringTableThree.Text05, True))
        objList.Add(New AddProp(StringTableThree.Text05, WmiLabels.strFrWmiModel, ShareTypeProperties.Model))
        objList.Add(New AddProp(StringTableThree.Text05, WmiLabels.strFrWmiName, ShareTypeProperties.Name))
        objList.Add(New AddProp(StringTableThree.Text05, WmiLabels.strFrWmiPartitions, ShareTypeProperties.Partitions))
        objList.Add(New AddProp(StringTableThree.Text05, WmiLabels.strFrWmiPlugandPlayDeviceID, ShareTypeProperties.PNPDeviceID))
        objList.Add(New AddProp(StringTableThree.Text05, WmiLabels.strFrWmiSize, ShareTypeProperties.Size))
        objList.Add(New AddProp(StringTableThree.Text05, WmiLabels.strFrWmiStatus, ShareTypeProperties.Status))
        objList.Add(New AddProp(StringTableThree.Text05, WmiLabels.strFrWmiSystemName, ShareTypeProperties.SystemName))

        ' The network-adapter group has four properties. It uses the adapter-specific manufacturer
        ' label strFrWmiNAManufacturer instead of the generic one.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameNetworkAdapter, StringTableThree.Text06, True))
        objList.Add(New AddProp(StringTableThree.Text06, WmiLabels.strFrWmiNAManufacturer, ShareTypeProperties.Manufacturer))
        objList.Add(New AddProp(StringTableThree.Text06, WmiLabels.strFrWmiProductName, ShareTypeProperties.ProductName))
        objList.Add(New AddProp(StringTableThree.Text06, WmiLabels.strFrWmiSpeed, ShareTypeProperties.Speed))
        objList.Add(New AddProp(StringTableThree.Text06, WmiLabels.strFrWmiMaximumSpeed, ShareTypeProperties.MaxSpeed))

        ' The processor group has four properties: name, manufacturer, and current and maximum
        ' clock speed.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameProcessor, StringTableThree.Text07, True))
        objList.Add(New AddProp(StringTableThree.Text07, WmiLabels.strFrWmiProcessorName, ShareTypeProperties.Name))
        objList.Add(New AddProp(StringTableThree.Text07, WmiLabels.strFrWmiProcessorManufacturer, ShareTypeProperties.Manufacturer))
        objList.Add(New AddProp(StringTableThree.Text07, WmiLabels.strFrWmiCurrentClockSpeed, ShareTypeProperties.CurrentClockSpeed))
        objList.Add(New AddProp(StringTableThree.Text07, WmiLabels.strFrWmiMaximumClockSpeed, ShareTypeProperties.MaxClockSpeed))

        ' The motherboard group uses the key StringTableThree.TextCapC instead of a numbered Text
        ' key. The key only has to match between the header and its two entries.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameMotherboard, StringTableThree.TextCapC, True))
        objList.Add(New AddProp(StringTableThree.TextCapC, WmiLabels.strFrWmiPrimaryBusType, ShareTypeProperties.PrimaryBusType))
        objList.Add(New AddProp(StringTableThree.TextCapC, WmiLabels.strFrWmiSecondaryBusType, ShareTypeProperties.SecondaryBusType))

        ' The logical-memory group has four properties. It shares the TotalPhysicalMemory constant
        ' and label with the computer-system group, but it is read under its own key Text08.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameLogicalMemoryConfiguration, StringTableThree.Text08, True))
        objList.Add(New AddProp(StringTableThree.Text08, WmiLabels.strFrWmiAvailableVirtualMemory, ShareTypeProperties.AvailableVirtualMemory))
        objList.Add(New AddProp(StringTableThree.Text08, WmiLabels.strFrWmiTotalPageFileSpace, ShareTypeProperties.TotalPageFileSpace))
        objList.Add(New AddProp(StringTableThree.Text08, WmiLabels.strFrWmiTotalPhysicalMemory, ShareTypeProperties.TotalPhysicalMemory))
        objList.Add(New AddProp(StringTableThree.Text08, WmiLabels.strFrWmiTotalVirtualMemory, ShareTypeProperties.TotalVirtualMemory))

        ' The BIOS group has eight properties. Several of its ShareTypeProperties constants, such
        ' as BuildNumber, Name and Version, also appear in other groups.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameBios, StringTableThree.Text09, True))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiBiosVersion, ShareTypeProperties.BiosVersion))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiBiosBuildNumber, ShareTypeProperties.BuildNumber))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiCurrentLanguage, ShareTypeProperties.CurrentLanguage))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiBiosDescription, ShareTypeProperties.Description))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiBiosManufacturer, ShareTypeProperties.Manufacturer))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiBiosName, ShareTypeProperties.Name))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiBiosSerialNumber, ShareTypeProperties.SerialNumber))
        objList.Add(New AddProp(StringTableThree.Text09, WmiLabels.strFrWmiBiosVersion, ShareTypeProperties.Version))

        ' The boot-configuration group is the last one, with three properties. A new WMI class
        ' goes after it as a header entry followed by its property entries, all using one new key.
        objList.Add(New AddProp(Localization.WmiClassNames.strFrPopularClassNameBootConfiguration, StringTableThree.Text10, True))
        objList.Add(New AddProp(StringTableThree.Text10, WmiLabels.strFrWmiBootDirectory, ShareTypeProperties.BootDirectory))
        objList.Add(New AddProp(StringTableThree.Text10, WmiLabels.strFrWmiDescription, ShareTypeProperties.Description))
        objList.Add(New AddProp(StringTableThree.Text10, WmiLabels.strFrWmiLastDrive, ShareTypeProperties.LastDrive))

        Return objList
    End Function

    ''' <summary>
    ''' Tableau des equivalences de propriétés entre AD et laDAP
    ''' </summary>
    Public Shared Function ArrADDisplayName() As ArrayList
        ' Each of the thirteen entries pairs a MessageStrings text (first argument) with a
        ' localized display name (second argument). The MessageText keys run in sequence from 387
        ' to 399.
        Dim objList As New ArrayList
        ' The display-name, group-type and administrator-display-name pairs come first, followed
        ' by printer name and canonical name.
        objList.Add(New AddDisplayName(MessageStrings.MessageText387, LocalizedStrings.strFrDisplayName))
        objList.Add(New AddDisplayName(MessageStrings.MessageText388, LocalizedStrings.strFrGroupType))
        objList.Add(New AddDisplayName(MessageStrings.MessageText389, LocalizedStrings.strFrAdministratorDisplayName))
        objList.Add(New AddDisplayName(MessageStrings.MessageText390, LocalizedStrings.strFrPrinterName))
        objList.Add(New AddDisplayName(MessageStrings.MessageText391, LocalizedStrings.strFrCanonicalName))
        objList.Add(New AddDisplayName(MessageStrings.MessageText392, LocalizedStrings.strFrSimpledisplayname))
        ' The middle entries map the deleted-items retention, address-book visibility, X400
        ' address, legacy distinguished name, send-on-behalf and connection-agreement labels.
        objList.Add(New AddDisplayName(MessageStrings.MessageText393, LocalizedStrings.strFrKeepdeleteditemsfordays))
        objList.Add(New AddDisplayName(MessageStrings.MessageText394, LocalizedStrings.strFrShowinAddressBook))
        objList.Add(New AddDisplayName(MessageStrings.MessageText395, LocalizedStrings.strFrPrimaryX400Address))
        objList.Add(New AddDisplayName(MessageStrings.MessageText396, LocalizedStrings.strFrLegacyExchangeDistinguishedname))
        objList.Add(New AddDisplayName(MessageStrings.MessageText397, LocalizedStrings.strFrSendonbehalf))
        objList.Add(New AddDisplayName(MessageStrings.MessageText398, LocalizedStrings.strFrADCConnectionAgreement))
        ' The last entry pairs MessageText399 with the asterisk constant from Separators, not with
        ' a LocalizedStrings label. It is the only pair in this table whose second value is a
        ' separator.
        objList.Add(New AddDisplayName(MessageStrings.MessageText399, Separators.asterisque))
        Return objList
    End Function

End Class
End Namespace

' Supplies the captions for buttons, labels and check boxes as read-only properties. Each one
' returns Dutch text when Helpers.AppHelper.IsDutchInterface is true and English text otherwise.
' Three captions test Helpers.AppHelper.IsDutchMenus instead, so they follow the menu language
' rather than the interface language. The flag is read again on every access and nothing is
' cached, so switching language takes effect the next time a caption is read. Many captions are
' built at read time by joining fixed words to shared terms from ObjectTypeStrings,
' PopularObjectTypes, LocalizedStrings or AppConstants, and the from/to and data-amount captions
' take caller-supplied text as property arguments.
Namespace Localization
Partial Module InterfaceStrings2
    ''' <summary>
    ''' Each caption is worked out afresh on every read. A control that stores the returned text
    ''' keeps the old language until its caption is assigned from the property again.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddColumn As String
        Get
            ' English is returned whenever the flag is not true, so it is the fallback for every
            ' non-Dutch setting. The same pattern repeats in every property below.
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Kolom toevoegen"
            Else
                Return "Add column"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is a plain literal pair with no shared terms, so changing it affects only this caption.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddRow As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Rij toevoegen"
            Else
                Return "Add row"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceRemoveExcludedColumns As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Uitgesloten kolommen verwijderen"
            Else
                Return "Remove excluded columns"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the bare verb. strFrInterfaceReloadFile adds the shared file term for the longer
    ''' caption.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceReload As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Herladen"
            Else
                Return "Reload"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The object word is read from ObjectTypeStrings.strFrPopularObjTypeFile at every access and
    ''' appended after the fixed prefix in both languages. Editing that shared term therefore
    ''' changes this caption too, with no edit here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceReloadFile As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' The Dutch prefix already holds its own word before the shared term. A caller
                ' comparing captions by text must expect the two languages to differ in word
                ' count, not only in wording.
                Return "Herlaad bestand " + ObjectTypeStrings.strFrPopularObjTypeFile + ""
            Else
                Return "Reload " + ObjectTypeStrings.strFrPopularObjTypeFile + ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is a plain literal pair. The Dutch form places the verb after the noun, so a caller
    ''' must not build this caption from separate word properties.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceExtendFilter As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Filter uitbreiden"
            Else
                Return "Extend filter"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceServiceSettings As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Service instellingen"
            Else
                Return "Service settings"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceServiceproperties As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Service eigenschappen"
            Else
                Return "Service properties"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text keeps the English "Drag en Drop" wording and only translates the rest. Both
    ''' branches are fixed literals.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDragDroptoCopy As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Drag en Drop om te Kopiëren"
            Else
                Return "Drag and Drop to copy"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceOverwrite As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Overschrijven"
            Else
                Return "Overwrite"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is a parameterized read-only property, so callers pass the two texts as arguments and
    ''' get them back inserted in order. For example, ("A", "B") gives "From A to B " in English and
    ''' "Van A naar B " in Dutch. The trailing space is part of both results, so a caller appending
    ''' more text needs no separator of its own.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFromToFileSystem(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Van " + strText1 + " naar " + strText2 + " "
            Else
                Return "From " + strText1 + " to " + strText2 + " "
            End If
        End Get
    End Property

    ''' <summary>
    ''' This overload takes two texts and is chosen when both are supplied. For example, ("512",
    ''' "2048") yields "Amount of data 512 of 2048 bytes " in English and "Aantal gegevens 512 van
    ''' 2048 bytes " in Dutch, each with a trailing space. The values are inserted as given, so any
    ''' number formatting must be done by the caller.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDataAmount(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Aantal gegevens " + strText1 + " van " + strText2 + " bytes "
            Else
                Return "Amount of data " + strText1 + " of " + strText2 + " bytes "
            End If
        End Get
    End Property

    ''' <summary>
    ''' This one-argument overload returns the same text in both branches, so the flag has no effect
    ''' here. For example, "512" gives "512 bytes" with no trailing space, unlike the two-argument
    ''' form.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDataAmount(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return strText1 + " bytes"
            Else
                Return strText1 + " bytes"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceGenerate As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Genereert"
            Else
                Return "Generate"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSearch As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Zoeken"
            Else
                Return "Search"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSearchComputers As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Zoek computers"
            Else
                Return "Search computers"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceMove As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Verplaats"
            Else
                Return "Move"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceGet As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Verkrijgen"
            Else
                Return "Get"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceYes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Ja"
            Else
                Return "Yes"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The capitals in "FIRST" and "ALS EERSTE" are part of the literals, so the emphasis appears
    ''' exactly as written in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCheckOutputfirst As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Controleer ALS EERSTE de uitvoer"
            Else
                Return "Check output FIRST"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceImplement As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Voeren uit"
            Else
                Return "Implement"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return "Ok", so the result is the same whatever the flag holds.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOk As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Ok"
            Else
                Return "Ok"
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Dutch this returns "Rechten", the same word as strFrInterfaceRights. Two controls using
    ''' these properties show identical Dutch captions even though their English captions differ.
    ''' </summary>
    Public ReadOnly Property strFrInterfacePermissions As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Rechten"
            Else
                Return "Permissions"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceFindOutMore As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Meer uitvinden"
            Else
                Return "Find out more"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDontAskAgain As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Niet meer vragen"
            Else
                Return "Don't ask again"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceStopServiceAfterSession As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Stop service na gebruik"
            Else
                Return "Stop service after usage"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDisableServiceAfterSession As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Deactiveer service na gebruik"
            Else
                Return "Disable service after usage"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceRemoveServiceAfterSession As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Verwijder service na gebruik"
            Else
                Return "Remove service after usage"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceFunctionalityInformation As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Functionaliteit"
            Else
                Return "Functionality"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNotices As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Nieuws"
            Else
                Return "Notices"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceVersionInformation As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Versie"
            Else
                Return "Version"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same shared profile-directory term. The language of this caption
    ''' therefore depends only on what ObjectTypeStrings.strFrPopularObjTypeProfileDirectory
    ''' returns, not on the flag tested here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceProfileDirectory As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "" + ObjectTypeStrings.strFrPopularObjTypeProfileDirectory + ""
            Else
                Return "" + ObjectTypeStrings.strFrPopularObjTypeProfileDirectory + ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' This mirrors strFrInterfaceSpaceProfileDirectory: both branches pass through the shared
    ''' home-directory term unchanged.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceHomeDirectory As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "" + ObjectTypeStrings.strFrPopularObjTypeHomeDirectory + ""
            Else
                Return "" + ObjectTypeStrings.strFrPopularObjTypeHomeDirectory + ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' This is a plain literal pair. "OU" stays untranslated in both languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGeneratePathfromOU As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Genereer pad uit een OU"
            Else
                Return "Generate path from an OU"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceGenerateonproperty As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Genereer op property"
            Else
                Return "Generate on property"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfacePath As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Pad"
            Else
                Return "Path"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the Dutch branch uses PopularObjectTypes.strFrPopularObjTypeFolder; the English branch
    ''' is a fixed literal. A change to the shared folder term therefore alters the Dutch caption
    ''' only.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCreateDirectory As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Maak " + PopularObjectTypes.strFrPopularObjTypeFolder + " op schijf aan"
            Else
                Return "Create directory on disk"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceCreate As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Aanmaken"
            Else
                Return "Create"
            End If
        End Get
    End Property
    ''' <summary>
    ''' This shares its Dutch text "Rechten" with strFrInterfacePermissions; only the English
    ''' wording tells the two apart.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRights As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Rechten"
            Else
                Return "Rights"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceMakeOwner As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Neem eigendom"
            Else
                Return "Make owner"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text uses "overerving" here, while strFrInterfaceProhibitInheritance uses
    ''' "Overnemen" for the same English word. A search over Dutch captions must therefore allow for
    ''' both.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCopyandProhibitInheritance As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Kopiëren en overerving verbieden"
            Else
                Return "Copy and prohibit inheritance"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceCopydata As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Kopiëer gegevens"
            Else
                Return "Copy data"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike strFrInterfaceCreateDirectory and strFrInterfaceShareDirectory, this caption uses the
    ''' shared folder term in both languages, so editing that term changes both.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCopydatatonewfolder As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Kopiëer gegevens naar nieuwe " + PopularObjectTypes.strFrPopularObjTypeFolder + ""
            Else
                Return "Copy data to new " + PopularObjectTypes.strFrPopularObjTypeFolder + ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' As in strFrInterfaceCreateDirectory, the shared folder term appears only in the Dutch
    ''' branch, and the English caption stays "Share directory" regardless of that term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceShareDirectory As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Deel " + PopularObjectTypes.strFrPopularObjTypeFolder + ""
            Else
                Return "Share directory"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return PopularObjectTypes.strFrPopularObjTypeShare as it stands, so the flag
    ''' does not affect the result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceShare As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "" + PopularObjectTypes.strFrPopularObjTypeShare + ""
            Else
                Return "" + PopularObjectTypes.strFrPopularObjTypeShare + ""
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceApply As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Toepassen"
            Else
                Return "Apply"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This tests IsDutchMenus rather than IsDutchInterface, so it can come out in Dutch while
    ''' neighbouring captions are English, or the reverse. In Dutch the verb becomes "Toon", which
    ''' is also the verb used for "show" elsewhere.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDrawMemberships As String
        Get
            If True = Helpers.AppHelper.IsDutchMenus Then
                Return "Toon " + ObjectTypeStrings.strFrPopularObjTypeMemberships
            Else
                Return "Draw " + ObjectTypeStrings.strFrPopularObjTypeMemberships
            End If
        End Get
    End Property

    ''' <summary>
    ''' This follows the menu-language flag like strFrInterfaceDrawMemberships and
    ''' strFrInterfaceDrawMembers. It is a plain literal pair with no shared terms.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceControlDesktop As String
        Get
            If True = Helpers.AppHelper.IsDutchMenus Then
                Return "Controleer desktop"
            Else
                Return "Control desktop"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This also follows IsDutchMenus. Its structure matches strFrInterfaceDrawMemberships, with
    ''' the members term appended directly after the verb and its space.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDrawMembers As String
        Get
            If True = Helpers.AppHelper.IsDutchMenus Then
                Return "Toon " + ObjectTypeStrings.strFrPopularObjTypeMembers
            Else
                Return "Draw " + ObjectTypeStrings.strFrPopularObjTypeMembers
            End If
        End Get
    End Property
    ''' <summary>
    ''' Two shared terms from different sources are joined: the group term from PopularObjectTypes
    ''' and the usernames term from ObjectTypeStrings. The connector is "of" in Dutch and "or" in
    ''' English, with single spaces on each side.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGrouporUsernames As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "" + PopularObjectTypes.strFrPopularObjTypeGroup + " of " + ObjectTypeStrings.strFrPopularObjTypeUsernames + ""
            Else
                Return "" + PopularObjectTypes.strFrPopularObjTypeGroup + " or " + ObjectTypeStrings.strFrPopularObjTypeUsernames + ""
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceRemove As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Verwijderen"
            Else
                Return "Remove"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceRemoveFromList As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Verwijder uit de lijst"
            Else
                Return "Remove from list"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return "Syntax", so the flag does not change the result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSyntax As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Syntax"
            Else
                Return "Syntax"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The apostrophe in "IP's" is part of both literals.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMyIps As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Mijn IP's"
            Else
                Return "My IP's"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceCopy As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Kopiëren"
            Else
                Return "Copy"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The shared object term is appended after a fixed prefix in both languages. Its grammatical
    ''' fit to "andere"/"another" relies on that term being singular.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCopytoanotherObject As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Kopiëren naar een andere " + ObjectTypeStrings.strFrPopularObjTypeObject + ""
            Else
                Return "Copy to another " + ObjectTypeStrings.strFrPopularObjTypeObject + ""
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceProhibitInheritance As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Overnemen verbieden"
            Else
                Return "Prohibit inheritance"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This joins two shared terms, the singular object term and then the plural objects term,
    ''' separated by one space. The Dutch branch ends with a fixed word after them, while the
    ''' English branch ends directly with the plural term.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAllowinheritablepermissionsfromtheparent As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Overerfbare rechten van de parent toestaan aan dit " + ObjectTypeStrings.strFrPopularObjTypeObject + " " + ObjectTypeStrings.strFrPopularObjTypeObjects + " toestaan"
            Else
                Return "Allow inheritable permissions from the parent to propagate to this " + ObjectTypeStrings.strFrPopularObjTypeObject + " " + ObjectTypeStrings.strFrPopularObjTypeObjects + ""
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceEdit As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Aanpassen"
            Else
                Return "Edit"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceReplace As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Vervangen"
            Else
                Return "Replace"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This full sentence embeds the shared object term once in each language. Dutch places the
    ''' article "het" before it and English "a", so the surrounding words assume that term reads as
    ''' a singular noun.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoucantakeorassignownership As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "U kunt de eigendom van het " + ObjectTypeStrings.strFrPopularObjTypeObject + " overnemen of toewijzen in plaats van folder, waar u de rechten voor voorziet."
            Else
                Return "You can take or assign the ownership of a " + ObjectTypeStrings.strFrPopularObjTypeObject + " instead of the folder, where you assign the rights for."
            End If
        End Get
    End Property

    ''' <summary>
    ''' This ends with a colon in both languages, ready to sit in front of a value on the same line.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceCurrentOwnerofthisitemDP As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Houder van dit item:"
            Else
                Return "Current owner of this item:"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceChangeOwner As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Wijzig eigenaar"
            Else
                Return "Change owner"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceAdvanced As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Geavanceerd"
            Else
                Return "Advanced"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceOwner As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Eigenaar"
            Else
                Return "Owner"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceExistingShares As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Bestaande delen"
            Else
                Return "Existing shares"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The shared folder term leads and a fixed suffix follows, with the separating space held in
    ''' the suffix literal in both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFolderProperties As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return PopularObjectTypes.strFrPopularObjTypeFolder + " eigenschappen"
            Else
                Return PopularObjectTypes.strFrPopularObjTypeFolder + " properties"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the colon-free form. strFrInterfaceApplyOntoDP gives the same Dutch words with a
    ''' trailing colon and a different English wording.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceApplyTo As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Toepassen op"
            Else
                Return "Apply to"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The trailing colon is part of both literals, so a caller placing a value after it adds its
    ''' own spacing if wanted.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNameDP As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Naam:"
            Else
                Return "Name:"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceChange As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Wijzigen"
            Else
                Return "Change"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text equals strFrInterfaceApplyTo plus a colon, while the English uses "onto". The
    ''' two are separate properties and must be edited separately.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceApplyOntoDP As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Toepassen op:"
            Else
                Return "Apply onto:"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceShow As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Tonen"
            Else
                Return "Show"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceShowallGenericRights As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Toon alle generieke rechten"
            Else
                Return "Show all generic rights"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceInheritance As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Overerving"
            Else
                Return "Inheritance"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Three shared terms are inserted in the same order in both languages: the plural objects
    ''' term, the plural containers term and the singular container term. Each one is read at access
    ''' time, so the sentence follows any change to those terms.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceApplythesepermissions As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Deze machtigingen toepassen op " + ObjectTypeStrings.strFrPopularObjTypeObjects + " en/of " + ObjectTypeStrings.strFrPopularObjTypeContainers + " binnen deze " + PopularObjectTypes.strFrPopularObjTypeContainer + ""
            Else
                Return "Apply these permissions to " + ObjectTypeStrings.strFrPopularObjTypeObjects + " and/or " + ObjectTypeStrings.strFrPopularObjTypeContainers + " within this " + PopularObjectTypes.strFrPopularObjTypeContainer + ""
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceGeneric As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Generiek"
            Else
                Return "Generic"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches are fixed literals with no shared terms.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceClass As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Klose"
            Else
                Return "Class"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceExtended As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Uitgebreid"
            Else
                Return "Extended"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceProperties As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Eigenschappen"
            Else
                Return "Properties"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The returned text starts with a space in both languages. A caller appending it after another
    ''' word gets the separation without adding one, and trimming it would run the words together.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceSettings As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return " Instellingen"
            Else
                Return " Settings"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch and English wording of this and strFrInterfaceRemovesettingstoRegistry are fixed
    ''' literals with no shared terms.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSavesettingstoRegistry As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Instellingen opslaan in register"
            Else
                Return "Save settings in registry"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceRemovesettingstoRegistry As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Verwijder instellingen in register"
            Else
                Return "Remove settings in registry"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSecurity As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Beveiliging"
            Else
                Return "Security"
            End If
        End Get
    End Property


    ''' <summary>
    ''' This is a plain literal pair. strFrInterfaceApplicationProhibits and
    ''' strFrInterfaceFunctionProhibits carry their own separate wording.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProhibits As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Sta niet toe"
            Else
                Return "Prohibits"
            End If
        End Get
    End Property

    ''' <summary>
    ''' ObjectStateFlags.strLo is appended directly after "PC No" with no separator in either
    ''' branch, so any spacing must come from that value itself.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRestrictto As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Beperk tot PC No" + ObjectStateFlags.strLo + ""
            Else
                Return "Restrict to PC No" + ObjectStateFlags.strLo + ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return "Active Directory", so the flag has no effect.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceActiveDirectory As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Active Directory"
            Else
                Return "Active Directory"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the shared event viewer term unchanged, leaving the language to
    ''' ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEventViewer As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "" + ObjectTypeStrings.strFrPopularObjTypeEventviewer + ""
            Else
                Return "" + ObjectTypeStrings.strFrPopularObjTypeEventviewer + ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' As with strFrInterfaceEventViewer, both branches return the same shared profile-groups term,
    ''' so the flag does not change the result.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProfiles As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "" + ObjectTypeStrings.strFrPopularObjTypeProfileGroups + ""
            Else
                Return "" + ObjectTypeStrings.strFrPopularObjTypeProfileGroups + ""
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSelectAll As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Selecteer alle"
            Else
                Return "Select all"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceLicenseCode As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Licentie code"
            Else
                Return "License code"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceConfiguration As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Configuratie"
            Else
                Return "Configuration"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This has the same shape as strFrInterfaceFolderProperties: the shared group term first, then
    ''' a fixed suffix that begins with the space.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGroupProperties As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "" + PopularObjectTypes.strFrPopularObjTypeGroup + " eigenschappen"
            Else
                Return "" + PopularObjectTypes.strFrPopularObjTypeGroup + " properties"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceApplicationProperties As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Toepassing eigenschappen"
            Else
                Return "Application properties"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceApplicationProhibits As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Applicatie verbiedt"
            Else
                Return "Application prohibits"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceFunctionProhibits As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Functie verbiedt"
            Else
                Return "Function prohibits"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceEnterLicenseCodes As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Vul licentie code(s) in"
            Else
                Return "Enter license code(s)"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The word order differs by language. Dutch wraps the shared users term between "Voeg " and "
    ''' toe", while English places it after "Add ". The term must therefore be kept as a separate
    ''' value rather than baked into a combined literal.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAddProfileUsers As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Voeg " + ObjectTypeStrings.strFrPopularObjTypeUsers + " toe"
            Else
                Return "Add " + ObjectTypeStrings.strFrPopularObjTypeUsers + ""
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceLicense As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Licentie"
            Else
                Return "License"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceProfileUsers As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Profiel gebruikers"
            Else
                Return "Profile users"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The shared users term closes the sentence in both languages and is read again on every
    ''' access.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceViewLicensedUsers As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Bekijk alle verschillende actieve " + ObjectTypeStrings.strFrPopularObjTypeUsers + ""
            Else
                Return "View all different active " + ObjectTypeStrings.strFrPopularObjTypeUsers + ""
            End If
        End Get
    End Property


    ''' <summary>
    ''' The users term is appended after a fixed adjective in each language. Despite the name, the
    ''' result has no leading space.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceAllLicensedUsers As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Gelicentieerde " + ObjectTypeStrings.strFrPopularObjTypeUsers + ""
            Else
                Return "Licensed " + ObjectTypeStrings.strFrPopularObjTypeUsers + ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The leading space is part of both literals, as in strFrInterfaceSpaceSettings, so callers
    ''' append this directly after other text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceTermsofUse As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return " Gebruiksvoorwaarden"
            Else
                Return " Terms of use"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This carries a leading space, while strFrInterfaceBuyLicenses returns the same words without
    ''' it. Callers pick whichever fits the text they concatenate.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceBuyLicenses As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return " Koop licenties"
            Else
                Return " Buy licenses"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceBuy As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Koop"
            Else
                Return "Buy"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the same AppConstants value, so the flag has no effect on this caption.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAducAdmin As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return AppConstants.strAa
            Else
                Return AppConstants.strAa
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return AppConstants.strFaq, so this caption is the same in either language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFAQs As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return AppConstants.strFaq
            Else
                Return AppConstants.strFaq
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceHistory As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Geschiedenis"
            Else
                Return "History"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSupport As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Ondersteuning"
            Else
                Return "Support"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both results end with a space, and the Dutch one also carries a colon. The caller is
    ''' expected to append the remaining words after this text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceJoinourDevelopmentProgram As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Sluit u aan bij ons: "
            Else
                Return "Join our "
            End If
        End Get
    End Property

    ''' <summary>
    ''' The leading space is part of both literals, so the caption can be joined directly after
    ''' preceding text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceSpaceCreateExchangeMailbox As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return " MS Exchange mailbox aanmaken"
            Else
                Return " Create MS Exchange mailbox"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the space-free counterpart of strFrInterfaceSpaceBuyLicenses, with identical words
    ''' in each language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceBuyLicenses As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Koop licenties"
            Else
                Return "Buy licenses"
            End If
        End Get
    End Property
    Public ReadOnly Property strFrInterfaceBuyExtraLicenses As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Koop extra licenties"
            Else
                Return "Buy extra licenses"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch and English texts are not word-for-word equivalents. Both are fixed literals, so
    ''' each language can be edited without affecting the other.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceContinueTrial As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Ga verder met gratis meeloop versie"
            Else
                Return "Continue trial version"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceEnterLicense As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Vul licentie in"
            Else
                Return "Enter license"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceClearAll As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Alles wissen"
            Else
                Return "Clear all"
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceSave As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return "Opslaan"
            Else
                Return "Save"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Both branches return the shared alias term followed by a colon, so the language comes from
    ''' LocalizedStrings rather than from the flag tested here.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceAliasDP As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return LocalizedStrings.strFrAlias + ":"
            Else
                Return LocalizedStrings.strFrAlias + ":"
            End If
        End Get
    End Property

    ''' <summary>
    ''' This follows the same pattern as strFrInterfaceAliasDP: the shared server term plus a colon,
    ''' identical in both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServerDP As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return LocalizedStrings.strFrServer + ":"
            Else
                Return LocalizedStrings.strFrServer + ":"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The shared mailbox-store term gets a trailing colon. Both branches are identical, so only
    ''' LocalizedStrings decides the wording.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMailboxStoreDP As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return LocalizedStrings.strFrMailboxStore + ":"
            Else
                Return LocalizedStrings.strFrMailboxStore + ":"
            End If
        End Get
    End Property
End Module
End Namespace

' Supplies Dutch or English user-facing messages about input validation, SID and membership
' operations, access restrictions set by a profile, startup and connection failures, the event
' viewer, and saving or printing. Each property is a read-only getter that checks
' Helpers.AppHelper.IsDutchInterface on every read and returns one of two hard-coded sentences, so
' nothing is cached. Parameterized properties place caller-supplied fragments, strText1 onward, at
' fixed positions in the sentence. Many also insert shared nouns from ObjectTypeStrings,
' PopularObjectTypes or LocalizedStrings, so the final wording also depends on those members.
Namespace Localization
Partial Module InterfaceStrings

    ''' <summary>
    ''' Parameterless message for a missing UNC folder; nothing from the caller appears in the text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoUNCfolder() As String
        Get
            ' The language flag is read on every access and the result is never stored, so a
            ' change of interface language takes effect on the next read of any property here.
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Geen 'UNC'-folder opgegeven"
            Else
                Return "No UNC folder specified"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed prompt with no parameters; the English and Dutch sentences are independent literals,
    ''' so editing one does not change the other.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEnterAtLeastOneSecOption() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Geeft u in ieder geval 1 sec optie"
            Else
                Return "Enter at least the one section option"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only returns text; no port comparison happens here, so the caller decides when three ports
    ''' are not distinct.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoumustenterthreedifferentports() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "U moet drie verschillende ports invoeren"
            Else
                Return "You must enter three different ports"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed text for a port value the caller has already rejected; the message does not include
    ''' the offending port.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYouhaveenteredinvalidport() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Er is een ongeldige poort ingevoerd"
            Else
                Return "You have entered an invalid port"
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the target type and is placed just before the final period. For example, with
    ''' "User", the English result is "The ASID from an object of another type cannot be imported in
    ''' a &lt;object noun&gt; of type User.", where the noun comes from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceASIDfromanobjectofanothertypecannotbeimported(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De ASID van een object met een ander type kan niet worden geïmporteerd in een " & ObjectTypeStrings.strFrPopularObjTypeObject & " van type " & strText1 & "."
            Else
                Return "The ASID from an object of another type cannot be imported in a " & ObjectTypeStrings.strFrPopularObjTypeObject & " of type " & strText1 & "."
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceTheSIDfromagroupwithanotherGroupTypecannotbeimported(ByVal strText1 As String) As String
        Get
            ' The Dutch sentence takes the group noun from PopularObjectTypes, but the English one
            ' writes "group" literally. Changing that shared noun therefore alters only the Dutch
            ' text, while the group-type term from LocalizedStrings appears in both.
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De SID van een " & PopularObjectTypes.strFrPopularObjTypeGroup & " met een ander " & LocalizedStrings.strFrGroupType & " kan niet worden geïmporteerd in een object van type " & strText1 & "."
            Else
                Return "The SID from a group of another " & LocalizedStrings.strFrGroupType & " cannot be imported in an object of type " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The argument order is subject, container kind, container name, then owner. For example,
    ''' ("user", "group", "Admins", "user X") gives "The user cannot be removed as &lt;member
    ''' noun&gt; from the group Admins because it is the &lt;primary group noun&gt; of the user X.".
    ''' The Dutch text adds the word "Primary" before its primary-group noun.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotberemovedasaMemberfrombecauseisthePrimaryGroupof(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kan niet als " & ObjectTypeStrings.strFrPopularObjTypeMember & " worden verwijderd van de " & strText2 & " " & strText3 & " omdat het de Primary " & LocalizedStrings.strFrPrimaryGroup & " is van de " & strText4 & "."
            Else
                Return "The " & strText1 & " cannot be removed as " & ObjectTypeStrings.strFrPopularObjTypeMember & " from the " & strText2 & " " & strText3 & " because it is the " & LocalizedStrings.strFrPrimaryGroup & " of the " & strText4 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is appended directly after "SID" with no space, while the other arguments are
    ''' space-separated. For example, ("1", "2", "3", "4") gives "...either a SID1 2 or a
    ''' SamAccountName 3 4.", so any separator before the first argument must come from the caller.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheinputstringmustbeeitheraSID(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De ingevoerde string moet óf een SID" & strText1 & " " & strText2 & " óf een SamAccountName " & strText3 & " " & strText4 & " zijn."
            Else
                Return "The input string must be either a SID" & strText1 & " " & strText2 & " or a SamAccountName " & strText3 & " " & strText4 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The three arguments are the row, the found value and the expected value. For example, ("3",
    ''' "X", "Y") gives "On row 3 is X where Y" in English and "Op regel 3 staat X in plaats van Y"
    ''' in Dutch. Neither adds a final period.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowforThreeTexts(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Op regel " & strText1 & " staat " & strText2 & " in plaats van " & strText3
            Else
                Return "On row " & strText1 & " is " & strText2 & " where " & strText3
            End If
        End Get
    End Property

    ''' <summary>
    ''' The result starts with a space and has no subject, so it reads as the continuation of text
    ''' the caller puts in front of it. strText3 follows the closing period with no space, so any
    ''' separator must be part of strText3.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceofcannotbeconvertedtobecauseit(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return " van de " & strText1 & " kan niet worden omgezet naar een " & strText2 & ", omdat het naast een Distribution ook een Security Group is." & strText3
            Else
                Return " of the " & strText1 & " cannot be converted to a " & strText2 & ", because it is at the same time a Security Group as well." & strText3
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText2 completes "cannot be" / "kan niet worden", so callers pass a participle such as
    ''' "deleted" in the active language. strText3 is the profile name placed after the profile
    ''' noun. Both languages end with an exclamation mark.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbeduetoaccessrestrictionswhichhavebeensetbyprofileExclamation(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kan niet worden " & strText2 & ", als gevolg van toegangsbeperkingen via het " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText3 & "!"
            Else
                Return "The " & strText1 & " cannot be " & strText2 & ", due to access restrictions which have been set by the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText3 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same arguments and wording as the previous property, except that the Dutch sentence ends
    ''' with a period; the English one still ends with an exclamation mark.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbeduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kan niet worden " & strText2 & ", als gevolg van toegangsbeperkingen via het " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText3 & "."
            Else
                Return "The " & strText1 & " cannot be " & strText2 & ", due to access restrictions which have been set by the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText3 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the three-argument variants, the verb ("adjusted" / "aangepast") is fixed here.
    ''' strText1 names the object and strText2 the profile.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbeadjustedduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kan niet worden aangepast, als gevolg van toegangsbeperkingen via het " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "."
            Else
                Return "The " & strText1 & " cannot be adjusted, due to access restrictions which have been set by the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the container where creation was refused and strText2 the profile. The leading
    ''' empty-string concatenation adds nothing, so the sentence starts with the plural object noun
    ''' from ObjectTypeStrings.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectscannotbecreatedinduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeObjects & " kunnen niet worden aangemaakt in " & strText1 & ", als gevolg van toegangsbeperkingen via het " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "."
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeObjects & " cannot be created in " & strText1 & ", due to access restrictions which have been set by the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Two-argument form of the row message. For example, ("7", "empty") gives "On row 7 is empty"
    ''' or "Op regel 7 staat empty", with no final punctuation, so the caller can append more text.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowTwoTexts(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Op regel " & strText1 & " staat " & strText2
            Else
                Return "On row " & strText1 & " is " & strText2
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is what cannot be changed and strText2 is the profile name; the verb is fixed as
    ''' "modified" / "gewijzigd".
    ''' </summary>
    Public ReadOnly Property strFrInterfacecannotbesetduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kan niet worden gewijzigd als gevolg van toegangsbeperkingen via het " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "."
            Else
                Return "The " & strText1 & " cannot be modified, due to access restrictions which have been set by the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds two lines joined by vbNewLine: the first states the removal failure, and the second
    ''' suggests an access-denied cause. Callers that show it in a single-line control will see the
    ''' break.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotberemovedfromAccessisdenied(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kan niet aan de " & strText2 & " worden onttrokken!" & vbNewLine & "Misschien is 'Toegang geweigerd'!?"
            Else
                Return "The " & strText1 & " couldn't be removed from " & strText2 & "!" & vbNewLine & "Perhaps it's 'access denied'!?"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Counterpart of the removal message for adding. strText1 is the item and strText2 the target,
    ''' with the same access-denied hint on a second line.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbeaddedtoAccessisdenied(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kan niet aan de " & strText2 & " worden toegevoegd!" & vbNewLine & "Misschien is 'Toegang geweigerd'!?"
            Else
                Return "The " & strText1 & " couldn't be added to the " & strText2 & "!" & vbNewLine & "Perhaps it's 'access denied'!?"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Plain removal failure without the access-denied hint; callers choose between this and the
    ''' hinted version.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotberemovedfrom(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kon niet uit de " & strText2 & " worden verwijderd."
            Else
                Return "The " & strText1 & " couldn't be removed from the " & strText2 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Plain add failure without the second line. The Dutch sentence ends with a period and the
    ''' English one with an exclamation mark.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbeaddedto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kon niet aan de " & strText2 & " worden toegevoegd."
            Else
                Return "The " & strText1 & " couldn't be added to the " & strText2 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The membership noun and the profile noun both come from ObjectTypeStrings, and only the
    ''' owner (strText1) and the profile name (strText2) come from the caller.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThemembershipofcannotbechangedduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Het " & ObjectTypeStrings.strFrPopularObjTypeMembership & " van de " & strText1 & " kan niet worden gewijzigd als gevolg van toegangsbeperkingen via het " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "."
            Else
                Return "The " & ObjectTypeStrings.strFrPopularObjTypeMembership & " of the " & strText1 & " cannot be changed, due to access restrictions which have been set by the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is what was already copied and strText2 is the domain name, placed just before the
    ''' final period.
    ''' </summary>
    Public ReadOnly Property strFrInterfacehasalreadybeenaddedtoanotherobjectindomain(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " is al eerder gekopieerd naar een ander " & ObjectTypeStrings.strFrPopularObjTypeObject & " in het domein " & strText2 & "."
            Else
                Return "The " & strText1 & " has already been copied to another  " & ObjectTypeStrings.strFrPopularObjTypeObject & " in the domain " & strText2 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' "SID History" is a literal in both languages. Only the owning object and the profile name
    ''' vary.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheSIDhistoryofcannotbechangedduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De SID History van de " & strText1 & " kan niet worden gewijzigd als gevolg van toegangsbeperkingen via het " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "."
            Else
                Return "The SID History of the " & strText1 & " cannot be changed, due to access restrictions which have been set by the " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & strText2 & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads AppConstants.AppAlias and the current profile name through
    ''' Helpers.AppHelper.AppUser.ProfileGroup at every access. The text therefore reflects
    ''' whichever profile is loaded when it is read, and it requires that chain to be reachable at
    ''' that moment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceLoadedProfile() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return AppConstants.AppAlias & " geladen " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & "."
            Else
                Return "" & AppConstants.AppAlias & " loaded " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " " & Helpers.AppHelper.AppUser.ProfileGroup.ProfileName & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed notice that the loaded profile was changed; it does not name the profile, unlike the
    ''' loaded-profile message.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceProfileOverridden() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Aanpassing van het geladen " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & " is uitgevoerd!"
            Else
                Return "Overridden the loaded " & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The first line is shared with the next property; only the second line, after vbNewLine,
    ''' differs and names the root domain controller as the cause.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceappdidnotinitializesuccessfullyArootdomaincouldnotbecontacted() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return AppConstants.AppAlias & " is niet succesvol gestart!" & vbNewLine & "Er kon geen verbinding met het root domein worden tot stand gebracht."
            Else
                Return AppConstants.AppAlias & " didn't initialize successfully!" & vbNewLine & "A root domain controller could not be contacted."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same startup-failure first line, with a second line naming Active Directory as unreachable.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceappdidnotinitializesuccessfullyYourActiveDirectorycouldnotbecontacted() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return AppConstants.AppAlias & " is niet succesvol gestart!" & vbNewLine & "Er kon geen verbinding met Uw Active Directory worden tot stand gebracht."
            Else
                Return AppConstants.AppAlias & " didn't initialize successfully!" & vbNewLine & "Your Active Directory couldn't be contacted."
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the domain name and ends the sentence before the period.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnabletocinnecttodomain(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De Computer kon geen verbinding maken met het domein " & strText1 & "."
            Else
                Return "The Computer could not connect to the domain " & strText1 & "."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Single-argument message naming the computer the event viewer now targets; strText1 is
    ''' wrapped in single quotes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEventViewerissettocomputer(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " is naar Computer '" & strText1 & "' omgeleid."
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " is set to Computer '" & strText1 & "'."
            End If
        End Get
    End Property

    ''' <summary>
    ''' VB identifiers ignore case, so this and the next property share one name and differ only by
    ''' parameter count. Two arguments select this overload, where strText1 is a leading phrase
    ''' followed by a comma and strText2 is the default computer name.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEventViewerissettoDefaultcomputer(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "" & strText1 & ", " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " is naar standaard Computer '" & strText2 & "' omgeleid."
            Else
                Return "" & strText1 & ", " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " is set to Default Computer '" & strText2 & "'."
            End If
        End Get
    End Property

    ''' <summary>
    ''' One-argument overload. It gives the default computer name in quotes, then several lines of
    ''' guidance joined with vbNewLine. The two languages break lines at different points, so the
    ''' layouts are not line-for-line equivalent.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceEventViewerissettodefaultcomputer(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " is naar standaard Computer '" & strText1 & "' omgeleid." & vbNewLine & _
                    "Kies a.u.b. bij " & ObjectTypeStrings.strFrPopularObjTypeFile & " Beeld " & vbNewLine & _
                    "de optie Aanpassingen, indien " & ObjectTypeStrings.strFrPopularObjTypeEvents & " niet toegankelijk " & vbNewLine & _
                    "vanuit " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " Beeld van " & AppConstants.AppAlias & " " & vbNewLine & _
                    "naar " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " Beeld van " & ObjectTypeStrings.strFrPopularObjTypeFile & " wilt gaan, " & vbNewLine & _
                    "of netjes door het drop down menu onderaan " & vbNewLine & _
                    "van de " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " Beeld van " & ObjectTypeStrings.strFrPopularObjTypeFile & " balk en sla eerst " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " op " & vbNewLine & _
                    "voordat met bovenstaande wordt verder gegaan!"
            Else
                ' The trailing space-underscore pairs only continue the statement, so this is
                ' still one expression building one string.
                Return "" & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " is set to Default Computer '" & strText1 & "'." & vbNewLine & _
                    "Please at " & ObjectTypeStrings.strFrPopularObjTypeFile & " View, " & vbNewLine & _
                    "the Preferences section, in case " & ObjectTypeStrings.strFrPopularObjTypeEvents & " isn't accessible from " & _
                    "within " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " View of " & AppConstants.AppAlias & " " & vbNewLine & _
                    "to " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " View of " & ObjectTypeStrings.strFrPopularObjTypeFile & ", or neatly through the drop down menu at the bottom " & _
                    "of the " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " View of " & ObjectTypeStrings.strFrPopularObjTypeFile & " bar and save " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " first " & vbNewLine & _
                    "before continuing with the above!"
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the location, strText2 the method name and strText3 the detail, shown on its own
    ''' line. For example, ("MainForm", "Load", "details") gives "Internal error in MainForm: method
    ''' Load." followed by a line break and "details".
    ''' </summary>
    Public ReadOnly Property strFrIntererrorinmethod(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Interne fout in " & strText1 & ": methode " & strText2 & "." & vbNewLine & strText3
            Else
                Return "Internal error in " & strText1 & ": method " & strText2 & "." & vbNewLine & strText3
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed warning with no parameters and no final punctuation in either language.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceGivingthedelimitersthesamevaluecanresultininconsistentdataentry() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Het geven van de scheidingstekens dezelfde waarde kan resulteren in inconsistente gegevensinvoer"
            Else
                Return "Giving the delimiters the same value can result in inconsistent data entry"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed text naming the required cell kind; it contains no caller data.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMustbeaDataGridViewRichTextCell() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Moet een DataGridView rijke tekstcel zijn"
            Else
                Return "Must be a DataGridView Richtext Cell"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed permission message; the operation is not named, so callers that need detail must add
    ''' it themselves.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceYoudonothavesufficientpriviligestoperformthisoperation() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "U beschikt niet over voldoende rechten om deze actie uit te kunnen voeren"
            Else
                Return "You do not have sufficient privileges to perform this operation"
            End If
        End Get
    End Property

    ''' <summary>
    ''' The event-log and file nouns both come from ObjectTypeStrings. The Dutch sentence also
    ''' points to a menu path written as a literal with backslashes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheeventlogfileisfullEitherincreaseitssizeoremptyit() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Het " & ObjectTypeStrings.strFrPopularObjTypeEventLog & " " & ObjectTypeStrings.strFrPopularObjTypeFile & " is vol." & vbNewLine & "Verhoog a.u.b. de grootte ervan of maak het " & ObjectTypeStrings.strFrPopularObjTypeFile & " leeg" & vbNewLine & "via Programmabeheer\Hulpprogramma's\Gebeurtenisbeeld."
            Else
                ' This line joins with + instead of &. With all-String operands, + concatenates in
                ' the same way, but adding a non-String operand here could switch + to numeric
                ' addition, so & is the safer operator to extend with.
                Return "The " & ObjectTypeStrings.strFrPopularObjTypeEventLog & " " & ObjectTypeStrings.strFrPopularObjTypeFile & " is full!" + vbNewLine + "Plx increase its size or empty it through" + vbNewLine + "the Event Viewer."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed message for operations refused on built-in accounts.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThisoperationcannotbeperformedonbuiltinaccounts() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Deze operatie kan niet worden uitgevoerd op ingebouwde accounts"
            Else
                Return "This operation cannot be performed on built-in accounts"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fixed message with no parameters and no final period.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheDomainControllerofyourdomainisnotoperational() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De Domain Controller van uw domein is nog niet operationeel"
            Else
                Return "The Domain Controller of your domain is not operational yet"
            End If
        End Get
    End Property

    ''' <summary>
    ''' In Dutch, the share noun is joined directly to "naam" to form one compound word, while
    ''' English separates it with a space.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceTheSharecannotbecreatedbecausetheShareNameisempty() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & PopularObjectTypes.strFrPopularObjTypeShare & " kan niet worden aangemaakt, omdat de " & PopularObjectTypes.strFrPopularObjTypeShare & "naam nog leeg is."
            Else
                Return "The " & PopularObjectTypes.strFrPopularObjTypeShare & " cannot be created because the " & PopularObjectTypes.strFrPopularObjTypeShare & " name is empty."
            End If
        End Get
    End Property

    ''' <summary>
    ''' The Dutch text puts ".xml" directly after the file noun, but English puts a space before it,
    ''' so the two render the file reference differently.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnabletosaveDataFileisbeingusedbyanotherprocess() As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Opslaan van gegevens naar het " & ObjectTypeStrings.strFrPopularObjTypeFile & ".xml is niet mogelijk. Het wordt al door een ander proces gebruikt."
            Else
                Return "Unable to save data to the " & ObjectTypeStrings.strFrPopularObjTypeFile & " .xml file. It is being used by another process."
            End If
        End Get
    End Property

    ''' <summary>
    ''' Generic not-found message; strText1 follows "The" / "De" directly, so callers pass a noun
    ''' phrase without an article.
    ''' </summary>
    Public ReadOnly Property strFrInterfacecouldnotbefound(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "De " & strText1 & " kon niet worden gevonden."
            Else
                Return "The " & strText1 & " couldn't be found."
            End If
        End Get
    End Property

    ''' <summary>
    ''' strText1 is the printer or queue name and follows the print-queue noun from
    ''' PopularObjectTypes.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOutputhasbeensenttoprinter(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface Then
                Return "Uitvoer is naar de " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " " & strText1 & " gestuurd."
            Else
                Return "Output has been sent to the " & PopularObjectTypes.strFrPopularObjTypePrintQueue & " " & strText1 & "."
            End If
        End Get
    End Property

End Module
End Namespace

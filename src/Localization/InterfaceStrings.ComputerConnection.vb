Namespace Localization
Partial Module InterfaceStrings
    ''' <summary>
    ''' Every property in this module builds its text again on each read and checks
    ''' Helpers.AppHelper.IsDutchInterface at that moment. A change of interface language therefore
    ''' shows on the next read, with nothing to reload. When the check is True the German text is
    ''' returned; otherwise the English text is returned. Object-type words from PopularObjectTypes,
    ''' ObjectTypeStrings and LocalizedStrings are also read at the same moment.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceRetrievingdataPleasebepatient() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Daten  werden abgerufen. Bitte einen Moment Geduld haben."
            Return "Retrieving data. Please be patient."
        End Get
    End Property
    ''' <summary>
    ''' Not connected to WMI.  Please try again later.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceUnabletoconnecttoWMI() As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then Return "Keine Verbindung zu WMI. Versuchen Sie es später erneut."
            Return "Not connected to WMI. Please try again later."
        End Get
    End Property
    ''' <summary>
    ''' Computer "%c1%" is a Disabled %c2% object.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceComputerisaDisabledComputerObject(ByVal strText1 As String) As String
        Get
            ' Doubled quotes inside a literal emit one quote character, so strText1 appears in
            ' quotes. For example, "PC01" gives: <computer text> - "PC01" is a Disabled <computer
            ' text> <object text>. The & operator treats a Nothing argument as an empty string, so
            ' a missing name yields empty quotes rather than an exception.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ ist eine deaktivierte " & PopularObjectTypes.strFrPopularObjTypeComputer & " " & ObjectTypeStrings.strFrPopularObjTypeObject & ""
            End If
            Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ is a Disabled " & PopularObjectTypes.strFrPopularObjTypeComputer & " " & ObjectTypeStrings.strFrPopularObjTypeObject & ""
        End Get
    End Property
    ''' <summary>
    ''' Computer "%c1%" is an %Empty% %c2% object.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceComputerisanEmptyComputerObject(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ ist ein leeres " & PopularObjectTypes.strFrPopularObjTypeComputer & " " & ObjectTypeStrings.strFrPopularObjTypeObject & ""
            End If
            Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ is an Empty " & PopularObjectTypes.strFrPopularObjTypeComputer & " " & ObjectTypeStrings.strFrPopularObjTypeObject & ""
        End Get
    End Property
    ''' <summary>
    ''' Unable to obtain IP settings from DNS Server for computer "%c1%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceUnabletoobtainIPsettingsfromDNSServerforcomputer(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Es konnten keine IP-Einstellungen vom DNS-Server für " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ abgerufen werden."
            End If
            Return "Unable to obtain IP settings from DNS Server for " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """"
        End Get
    End Property
    ''' <summary>
    ''' Obtained IP settings from DNS Server for computer "%c1%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceobtainedIPsettingsfromDNSServerforcomputer(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "IP-Einstellungen wurden vom DNS-Server für " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ abgerufen."
            End If
            Return "Obtained IP settings from DNS Server for " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """"
        End Get
    End Property
    ''' <summary>
    ''' Unable to connect to computer on NetBiosName (%n%) and IPAddress (%i%).%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceUnabletoconnecttocomputeronNetBiosNameandIPAddress(ByVal strText1 As String) As String
        Get
            ' strText1 is the only value passed in. The IP address part is
            ' LocalizedStrings.strFrIPAddress, read at call time, not a per-computer value.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Es konnte keine Verbindung zu " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ mit dem NetBios-Namen und der IP-Adresse (" & LocalizedStrings.strFrIPAddress & ") hergestellt werden."
            End If
            Return "Unable to connect to " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ on NetBiosName and " & LocalizedStrings.strFrIPAddress & ""
        End Get
    End Property
    ''' <summary>
    ''' Unable to connect to computer on IPAddress (%i%) and NetBiosName (%n%).%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceUnabletoconnecttocomputeronIPAddressandNetBiosName(ByVal strText1 As String) As String
        Get
            ' The argument is the same as in the NetBiosName-first variant. Only the order of the
            ' two connection methods in the wording differs.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Es konnte keine Verbindung zu " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ mit der IP-Adresse (" & LocalizedStrings.strFrIPAddress & ") und dem NetBios-Namen hergestellt werden."
            End If
            Return "Unable to connect to " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ on " & LocalizedStrings.strFrIPAddress & " (NetBiosName)."
        End Get
    End Property
    ''' <summary>
    ''' Unable to connect to computer on NetBiosName (%n%).%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceUnabletoconnecttocomputeronNetBiosName(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Es konnte keine Verbindung zu " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ mit dem NetBios-Namen hergestellt werden."
            End If
            Return "Unable to connect to " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ on NetBiosName."
        End Get
    End Property
    ''' <summary>
    ''' Unable to connect to computer on IPAddress (%i%).%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceUnabletoconnecttocomputeronIPAddress(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Es konnte keine Verbindung zu " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ mit der IP-Adresse (" & LocalizedStrings.strFrIPAddress & ") hergestellt werden."
            End If
            Return "Unable to connect to " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ on " & LocalizedStrings.strFrIPAddress & ""
        End Get
    End Property
    ''' <summary>
    ''' RPC server is unavailable (%s).%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceRPCserverisunavailable(ByVal strText1 As String) As String
        Get
            ' Each pair of vbCrLf leaves a blank line, so the firewall advice appears as a
            ' separate paragraph in the shown message. strText1 is shown in parentheses right
            ' after the RPC text.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "RPC server is unavailable (" & strText1 & "). Es kann sich um ein Firewallproblem handeln, bei dem die Windows Firewall auf allen PCs im Netwerk deaktiviert werden muss." & vbCrLf & vbCrLf & "Falls Sie eine Firewall-Software verwenden, deaktivieren Sie diese ebenfalls."
            End If
            Return "RPC server is unavailable (" & strText1 & "). This may be a firewall problem.  Please confirm that the Windows Firewall is DISABLED on all PCs on the networth.  " & vbCrLf & vbCrLf & "If you are using a firewall software application, please be sure to DISABLE the firewall application."
        End Get
    End Property
    ''' <summary>
    ''' Denied Access to computer "%c1%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceDeniedAccesstocomputer(ByVal strText1 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Zugriff verweigert auf " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """."
            End If
            Return "Denied Access to " & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """"
        End Get
    End Property
    ''' <summary>
    ''' Computer "%c1%" does not exist in domain "%d1%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceComputerdoesnotexistindomain(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText1 is the computer name and strText2 is the domain. Both are wrapped in
            ' quotes.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ ist nicht vorhanden in der Domäne """ & strText2 & """"
            End If
            Return "" & PopularObjectTypes.strFrPopularObjTypeComputer & " - """ & strText1 & """ does not exist in domain """ & strText2 & """"
        End Get
    End Property
    ''' <summary>
    ''' Is not a %c1% in domain "%d1%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceIsNotAComputerindomain(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText1 is the name being tested and strText2 is the domain. The name comes first,
            ' quoted, with no object-type prefix, unlike the other computer messages.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return """" & strText1 & """ ist kein " & PopularObjectTypes.strFrPopularObjTypeComputer & " in der Domäne """ & strText2 & """"
            End If
            Return """" & strText1 & """ is not a " & PopularObjectTypes.strFrPopularObjTypeComputer & " in domain """ & strText2 & """"
        End Get
    End Property
    ''' <summary>
    ''' On row #%r%, "%fsn%" has a variable that already exists as identifier.
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <param name="strText4"></param>
    ''' <param name="strText5"></param>
    ''' <param name="strText6"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceOnrowstrFrSamAccountNameNewGetVarRunItemSamAccountNameNewAddPropstrExistsAsIdentifierIdentifierMeInfoAddDomainLdapDom(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
        Get
            ' strText2 and strText3 are joined with nothing between them, so any space or
            ' separator must already be inside one of the two arguments. For example, "3",
            ' "SamAccountName", " (new)", "jdoe", "corp", "DC=corp" gives: On row #3,
            ' SamAccountName (new) - "jdoe" has the variable. This variable exists as identifier
            ' in "corp" under "DC=corp".
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Zeile " & strText1 & ", " & strText2 & strText3 & " - """ & strText4 & """ hat die Variable. Diese Variable ist bereits als Bezeichner vorhanden in """ & strText5 & """ unter """ & strText6 & """."
            End If
            Return "On row #" & strText1 & ", " & strText2 & strText3 & " - """ & strText4 & """ has the variable. This variable exists as identifier in """ & strText5 & """ under """ & strText6 & """."
        End Get
    End Property
    ''' <summary>
    ''' On row #%r%, "%fsn%" has a variable that already exists in a path.
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <param name="strText4"></param>
    ''' <param name="strText5"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceOnrowalreadyexistsasinpath(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String) As String
        Get
            ' This has the same layout as the six-argument row message, but strText2 stands alone
            ' before the dash, with no second part joined to it.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Zeile " & strText1 & ", " & strText2 & " - """ & strText3 & """ hat die Variable. Diese Variable ist bereits als Bezeichner vorhanden in """ & strText4 & """ unter """ & strText5 & """."
            End If
            Return "On row #" & strText1 & ", " & strText2 & " - """ & strText3 & """ has the variable. This variable exists as identifier in """ & strText4 & """ under """ & strText5 & """."
        End Get
    End Property
    ''' <summary>
    ''' You have not selected any computers to save the Current User to.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceYouhavenotselectedanycomputerstosavetheCurrentUserto() As String
        Get
            ' This takes no arguments. The computer and user words come from PopularObjectTypes at
            ' call time, so they follow the same language check.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Sie müssen ein " & PopularObjectTypes.strFrPopularObjTypeComputer & " auswählen, um den " & PopularObjectTypes.strFrPopularObjTypeUser & " zu konfigurieren."
            End If
            Return "You must select a " & PopularObjectTypes.strFrPopularObjTypeComputer & " to save a " & PopularObjectTypes.strFrPopularObjTypeUser & "'s configurations to."
        End Get
    End Property
    ''' <summary>
    ''' No Event Viewer computer has been defined.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceNoEventViewerComputerhasbeendefined() As String
        Get
            ' The Event Viewer and computer words are read from ObjectTypeStrings and
            ' PopularObjectTypes on each read, and they sit next to each other separated by one
            ' space.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Im folgenden " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " " & PopularObjectTypes.strFrPopularObjTypeComputer & " ist kein Name definiert"
            End If
            Return "None of the " & ObjectTypeStrings.strFrPopularObjTypeEventviewer & " " & PopularObjectTypes.strFrPopularObjTypeComputer & " have been defined"
        End Get
    End Property
    ''' <summary>
    ''' None of the printers that are installed for the user could be contacted.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceNoneoftheprintersthatareinstalledforuserFSAppAppUserUsercouldbecontacted() As String
        Get
            ' There is no argument here. The user name is read from Helpers.AppHelper.AppUser.User
            ' on every read, so AppUser must already be set when this property is used.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Keine der " & ObjectTypeStrings.strFrPopularObjTypePrintQueues & ", die für den / die " & PopularObjectTypes.strFrPopularObjTypeUser & " - """ & Helpers.AppHelper.AppUser.User & """ installiert sind, konnte eingebunden werden."
            End If
            Return "None of the " & ObjectTypeStrings.strFrPopularObjTypePrintQueues & " that are installed for the " & PopularObjectTypes.strFrPopularObjTypeUser & " - """ & Helpers.AppHelper.AppUser.User & """ could be contacted"
        End Get
    End Property
    ''' <summary>
    ''' WMI Language is set to %l%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceWMILanguageissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText2 becomes its own sentence and is followed by a period, so callers pass it
            ' without a trailing period. The English text separates the two sentences with two
            ' spaces, the German text with one. For example, "German" and "Restart required" give:
            ' The WMI Language is set to German.  Restart required.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Die WMI-Sprache ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "The WMI Language is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' AD Language is set to %l%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceADLanguageissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Die AD-Sprache ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "The AD Language is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' Thread Max is set to %i1%%Threads%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceThreadMaxissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText1 is the configured thread count as text, and strText2 is an extra sentence.
            ' For example, "8" and "Default used" give: The maximum number of concurrent threads
            ' is set to 8.  Default used.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Die maximale Anzahl paralleler Stränge ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "The maximum number of concurrent threads is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' Firetime is set to %i1%%Milliseconds%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceFireTimeissetto(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText1 is expected in milliseconds, because the unit is fixed in the text itself.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Firetime (Millisekunden) ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "Firetime (Milliseconds) is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' The default Port 1 is set to %i1%%Port%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceDefaultPortOne(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' Ports 1, 2 and 3 share this layout. Only the digit in the literal differs, and
            ' strText1 is the port value.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Der Standardport 1 ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "The Default Port 1 is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' The default Port 2 is set to %i1%%Port%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceDefaultPortTwo(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Der Standardport 2 ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "The Default Port 2 is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' The default Port 3 is set to %i1%%Port%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceDefaultPortThree(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Der Standardport 3 ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "The Default Port 3 is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' RDP mail server name is set to "%m%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceRDPmailserver(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText1 is inserted without quotes, and strText2 follows as a separate sentence
            ' ending in a period.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Der Name des RDP-Mailservers ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "RDP mail server name is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' RDP UNC folder is set to "%f%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceRDPUNCfolder(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            ' strText1, the folder path, is inserted without quotes. strText2 follows as its own
            ' sentence, so it should not end with a period.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Der Ordner (UNC) Pfad ist auf " & strText1 & " gesetzt. " & strText2 & "."
            End If
            Return "The UNC Folder path is set to " & strText1 & ".  " & strText2 & "."
        End Get
    End Property
    ''' <summary>
    ''' "%s2%" could not be Rolled Back from "%c2%" to "%c1%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfacecouldnotbeRolledBackfromto(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            ' The arguments are the object, the source and the target, in that order. strText1 and
            ' strText2 are quoted, but strText3 is inserted without quotes. For example, "jdoe",
            ' "PC01", "PC02" gives: "jdoe" could not be Rolled Back from "PC01" to PC02.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return """" & strText1 & """ konnte nicht wiederhergestellt werden von """ & strText2 & """ zu " & strText3 & "."
            End If
            Return """" & strText1 & """ could not be Rolled Back from """ & strText2 & """ to " & strText3 & "."
        End Get
    End Property
    ''' <summary>
    ''' "%c1%" cannot be removed because it has %g1% as its %Primary%%Group%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfacecannotberemovedbecauseithasasitsPrimaryGroup(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            ' strText1 is written twice: quoted at the start and unquoted at the end. For example,
            ' strText1 "Staff" and strText2 "jdoe" give: "Staff" cannot be removed, because jdoe
            ' has it as its <primary group text> (<group text>) - Staff.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return """" & strText1 & """ kann nicht entfernt werden, denn " & strText2 & " hat es als " & LocalizedStrings.strFrPrimaryGroup & " (" & PopularObjectTypes.strFrPopularObjTypeGroup & ") - " & strText1 & "."
            End If
            Return """" & strText1 & """ cannot be removed, because " & strText2 & " has it as its " & LocalizedStrings.strFrPrimaryGroup & " (" & PopularObjectTypes.strFrPopularObjTypeGroup & ") - " & strText1 & "."
        End Get
    End Property
    ''' <summary>
    ''' The object with name "%c1%" and SID "%s1%" does no longer exist on computer "%c2%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceObjectwithnameandSIDdoesnolongerexiston(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            ' The object word is followed by two spaces before the quoted name. The arguments are
            ' the name (strText1), the SID (strText2) and the computer (strText3), all quoted.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "" & ObjectTypeStrings.strFrPopularObjTypeObject & "  """ & strText1 & """ mit der SID """ & strText2 & """ existiert nicht mehr auf dem Computer """ & strText3 & """."
            End If
            Return "" & ObjectTypeStrings.strFrPopularObjTypeObject & "  """ & strText1 & """ with the SID """ & strText2 & """ does no longer exist on computer """ & strText3 & """."
        End Get
    End Property
    ''' <summary>
    ''' %p% is already member of %g% on %c%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceisalreadymemberofon(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            ' strText1 and strText2 are quoted, but strText3 (the location) is not.
            ' LocalizedStrings.strFrAdMemberOf is inserted between "is already" and the quoted
            ' strText2.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return """" & strText1 & """ ist bereits " & LocalizedStrings.strFrAdMemberOf & " - """ & strText2 & """ unter " & strText3 & "."
            End If
            Return """" & strText1 & """ is already " & LocalizedStrings.strFrAdMemberOf & " - """ & strText2 & """ on " & strText3 & "."
        End Get
    End Property
    ''' <summary>
    ''' %p% is not a member of %g% on %c%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceisnotamemberofon(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            ' The layout matches the "already member" message. Only the negation changes: strText1
            ' and strText2 are quoted, and strText3 is not.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return """" & strText1 & """ ist kein/e " & LocalizedStrings.strFrAdMemberOf & " - """ & strText2 & """ unter " & strText3 & "."
            End If
            Return """" & strText1 & """ is not " & LocalizedStrings.strFrAdMemberOf & " - """ & strText2 & """ on " & strText3 & "."
        End Get
    End Property
    ''' <summary>
    ''' Domain is set to "%d1%" (%d3%), with the %ldapDomKey% "%d2%".%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfaceDomainissetto(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            ' Placement is by argument position, not by the placeholder names in the summary.
            ' strText1 is the quoted domain, strText2 goes in parentheses, and strText3 is quoted
            ' after "LDAP".
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return "Domäne ist eingestellt auf """ & strText1 & """ (" & strText2 & "), LDAP """ & strText3 & """."
            End If
            Return "Domain is set to """ & strText1 & """ (" & strText2 & "), LDAP """ & strText3 & """."
        End Get
    End Property
    ''' <summary>
    ''' %c1% cannot be converted because %p1% has %g1% as its %Primary%%Group%.%e%
    ''' </summary>
    ''' <param name="strText1"></param>
    ''' <param name="strText2"></param>
    ''' <param name="strText3"></param>
    ''' <param name="strText4"></param>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property strFrInterfacecannotbeconvertedbecausememberhasitasitsPrimaryGroup(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String) As String
        Get
            ' strText1 appears quoted at the start and again unquoted at the very end. strText2
            ' appears quoted after the member word and again unquoted just before that final
            ' strText1.
            If Helpers.AppHelper.IsDutchInterface = True Then
                Return """" & strText1 & """ kann nicht konvertiert werden, denn " & ObjectTypeStrings.strFrPopularObjTypeMember & " - """ & strText2 & """ hat es als " & LocalizedStrings.strFrPrimaryGroup & " (" & PopularObjectTypes.strFrPopularObjTypeGroup & ") - " & strText2 & " - " & strText1 & "."
            End If
            Return """" & strText1 & """ cannot be converted because " & ObjectTypeStrings.strFrPopularObjTypeMember & " - """ & strText2 & """ has it as its " & LocalizedStrings.strFrPrimaryGroup & " (" & PopularObjectTypes.strFrPopularObjTypeGroup & ") - " & strText2 & " - " & strText1 & "."
        End Get
    End Property
End Module
End Namespace

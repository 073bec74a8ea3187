Imports System.DirectoryServices
Imports System.Globalization
Imports Microsoft.Win32
Imports Localization

Namespace AducPlus
''' <summary>
''' Every Exit function returns True when the caller should stop. A Function that reaches its end or
''' an Exit Function without a Return gives back the Boolean default, False, so every path that is
''' not an explicit Return True lets the caller go on.
''' </summary>
Public Class Exits
    ''' <summary>
    ''' Exit on NotSameDomain. Give warning and exit.
    ''' </summary>
    ''' <param name="lItem"></param>
    ''' <param name="AddDomain"></param>
    ''' <param name="IsToOutputbox"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnNotSameDomain(ByVal lItem As myListViewItem, ByVal AddDomain As AddDomain, ByVal IsToOutputbox As Boolean) As Boolean
        ' A Nothing item stops the caller without any message.
        If lItem Is Nothing Then Return True
        ' Domains are compared by DNS name without regard to case, using the current culture.
        If lItem.AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) <> AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) Then
            Message(InterfaceStrings.strFrInterfaceAmanagermustbefromthesameDomain, IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when the computeritem is nothing and get no data.
    ''' </summary>
    ''' <param name="Machine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnEmptyComputer(ByVal Machine As myListViewItem) As Boolean
        ' Nothing stops the caller and always writes to the output box, whatever output mode the
        ' caller uses elsewhere.
        If Machine Is Nothing Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceCouldnotobtaindirectoryinformationtoreadandcopyntuserdats)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit on myListViewItem.Checker online status.
    ''' </summary>
    ''' <param name="Machine"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnConnection(ByVal Machine As myListViewItem, ByVal IsMessage As Boolean, ByVal IsOutPutBox As Boolean) As Boolean
        'Exit when machine connected;No details to check
        If Machine.Checker(IsMessage, IsOutPutBox) = True Then Return False
        'Exit when not connected
        Return True
    End Function

    ''' <summary>
    ''' Exit when unable to connect to the remote hive.
    ''' </summary>
    ''' <param name="Machine">myListViewItem</param>
    ''' <returns>Boolean; True when a connection could not be made.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnHiveConnect(ByVal Machine As myListViewItem) As Boolean
        ' Only the Users hive is tested. A failed connection returns True without writing any
        ' message here.
        If Reg.CheckConnToRegHive(Machine, RegistryHive.Users) = False Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit on empty directory string.
    ''' </summary>
    ''' <param name="strDir"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnEmptyDir(ByVal strDir As String) As Boolean
        ' VB string comparison treats Nothing as equal to String.Empty, so a Nothing directory
        ' also writes the message and returns True.
        If strDir <> String.Empty Then Return False
        Dim WriteOutput As New WriteOutput
        WriteOutput.WriteToOutputBox(InterfaceStrings.strFrInterfaceCouldnotobtaindirectoryinformationtoreadandcopyntuserdats)
        Return True
    End Function

    ''' <summary>
    ''' Exit on invalid input where lItempath in searchresult does not match to the filtered add-domain
    ''' </summary>
    ''' <param name="strSid"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnString(ByVal strSid As String) As Boolean
        Dim Is_strAdsPath_In_AddDomain As Boolean = False
        For Each Domain As AddDomain In Helpers.AppHelper.ArrDomains
            ' This test does not depend on Domain, so it gives the same result on every pass. A
            ' SID that ends in StringResources2.AdministratorRidSuffix never matches any domain, and the
            ' function then returns True. The SID is upper-cased first, so the suffix only matches
            ' when it is written in upper case.
            If Not strSid.ToUpper(CultureInfo.CurrentCulture).EndsWith(StringResources2.AdministratorRidSuffix) Then
                If strSid.ToLower(CultureInfo.CurrentCulture).StartsWith(Domain.SID.ToLower(CultureInfo.CurrentCulture)) Then
                    Is_strAdsPath_In_AddDomain = True
                    Exit For
                End If
            End If
        Next

        ' Returns True when no domain SID is a prefix of strSid. An empty ArrDomains also returns
        ' True.
        Return Is_strAdsPath_In_AddDomain = False
    End Function

    ''' <summary>
    ''' Exit when the item is the AppUser.
    ''' </summary>
    ''' <param name="OwnerItem">myListViewItem</param>
    ''' <returns>Boolean; True when the item is the same as the AppUser.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsAppUser(ByVal OwnerItem As myListViewItem) As Boolean
        ' AdsPaths are compared without regard to case. Any other path returns False.
        If OwnerItem.AdsPath.ToLower(CultureInfo.CurrentCulture) = Helpers.AppHelper.AppUser.AdsPath.ToLower(CultureInfo.CurrentCulture) Then Return True
    End Function

    ''' <summary>
    ''' Exit when the printer that is to be added already is present in the permanent printer list.
    ''' </summary>
    ''' <param name="strPrinterPath">String; netwerk path of the printer.</param>
    ''' <param name="UserItem">myListViewItem</param>
    ''' <returns>Boolean; True when a match of strPrinterPath is found in UserItem.ArrPrintersAsItems and where the printer IsRemoved = false.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsPresentAsActive(ByVal strPrinterPath As String, ByVal UserItem As myListViewItem, ByVal IsMessage As Boolean) As Boolean
        For Each Item As myListViewItem In UserItem.ArrPrintersAsItems
            If Item.PrinterData.PrinterPath.ToLower(CultureInfo.CurrentCulture) = strPrinterPath.ToLower(CultureInfo.CurrentCulture) Then
                ' A matching entry marked as removed ends the search with False, so the printer
                ' may be added or restored again. Entries after it are not examined, as the
                ' existing note below says.
                If Item.PrinterData.IsRemoved = False Then
                    ' The message box appears only when IsMessage is True, but the function
                    ' returns True either way.
                    If IsMessage Then Call New MessageAsker(Nothing).AskMessageBox(InterfaceStrings.strFrInterfacealreadyhasprinter(UserItem.Text, strPrinterPath), InterfaceStrings2.strFrInterfaceInformation)
                    Return True
                Else
                    'assumption is that there is only one item present as listed and that it may be added or restored independently of type.
                    Exit For
                End If
            End If
        Next
    End Function

    ''' <summary>
    ''' Exit when a printer is not found on the remote computer as a networkprinter.
    ''' </summary>
    ''' <param name="PrinterItem">myListViewItem</param>
    ''' <returns>Boolean; True when Printer.IsDomainPrinter and Printer.Exists =false.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsNotFound(ByVal PrinterItem As myListViewItem) As Boolean
        ' Printers that are not domain printers never block the caller.
        If Not PrinterItem.PrinterData.IsDomainPrinter Then Exit Function
        ' A domain printer blocks only when Exists is False.
        If PrinterItem.PrinterData.Exists Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Exit when the printer item could not connect to check it's entry trough printer servers printers
    ''' </summary>
    ''' <param name="PrinterItem">Printeritem to check</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnNoConnect(ByVal PrinterItem As myListViewItem, ByVal UserItem As myListViewItem, ByVal IsMessage As Boolean) As Boolean
        Using PrintDocument As New myPrintDocument
            Try
                ' Exit Function here returns False, so a printer that answers never blocks the
                ' caller.
                If PrintDocument.Connect(PrinterItem.PrinterData.PrinterPath) = True Then Exit Function
                If IsMessage Then Call New MessageAsker(Nothing).AskMessageBox(InterfaceStrings.strFrInterfacePrintercouldnotbecontacted(PrinterItem.PrinterData.PrinterPath), InterfaceStrings2.strFrInterfaceInformation)
                Return True
            Catch er As Exception
                ' After an exception is reported, the function returns True, so a failure during
                ' Connect stops the caller. Using still disposes PrintDocument on every path.
                Call New ErrControl(er).FormErCon()
                Return True
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Exit on empty strText.
    ''' </summary>
    ''' <param name="strText"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnTextIsEmpty(ByVal strText As String) As Boolean
        ' Nothing counts as empty under VB string comparison. The message always refers to a
        ' printer, whatever text was passed.
        If strText <> String.Empty Then Exit Function
        Dim Ask As New MessageAsker(Nothing)
        Ask.AskMessageBox(InterfaceStrings.strFrInterfaceYoucannotaddanemptyprinter, InterfaceStrings2.strFrInterfaceInformation)
        Return True
    End Function

    ''' <summary>
    ''' Exit when myListViewItem is not selected
    ''' </summary>
    ''' <param name="SelectedItem">myListViewItem</param>
    ''' <returns>Boolean; True when SelectedItem is Nothing.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnNotSelected(ByVal SelectedItem As myListViewItem) As Boolean
        If SelectedItem Is Nothing Then Return True
    End Function

    ''' <summary>
    ''' Exit when no valid printer information is at hand for input purposes.
    ''' </summary>
    ''' <param name="strPrinter">String; printer input text.</param>
    ''' <returns>Boolean; True when printer information is incomplete.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnInput(ByVal strPrinter As String) As Boolean
        ' The input must split on Separators.s5 into at least three parts, which means at least
        ' two separators. For example, "a<s5>b" gives 2 parts and exits, while "a<s5>b<s5>c" gives
        ' 3 parts and passes. An empty string splits into one empty part and exits.
        If Split(strPrinter, Separators.s5).Length < 3 Then
            Dim Ask As New MessageAsker(Nothing)
            Ask.AskMessageBox(InterfaceStrings.strFrInterfaceThesyntaxyouspecifieddoesnotmeetthecriterianeededUsethefollowingsyntaxServerNameDNSPrinterName, InterfaceStrings2.strFrInterfaceInformation)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when not in the same domain.
    ''' </summary>
    ''' <param name="strNewValue">String; Adspath to check</param>
    ''' <param name="AddDomain">AddDomain</param>
    ''' <param name="IsToOutputbox">Boolean; if true the output will be written to the console.</param>
    ''' <returns>Boolean; True when strNewValue contains the domain of AddDomain.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitonNotInSameDomain(ByVal strNewValue As String, ByVal AddDomain As AddDomain, ByVal IsToOutputbox As Boolean) As Boolean
        ' Names without Separators.s5 carry no domain prefix and always pass with False.
        If strNewValue.Contains(Separators.s5) Then
            ' The separator is appended to the domain name, so a domain named "dom" does not match
            ' "domain2<s5>user". The comparison ignores case.
            If strNewValue.ToLower(CultureInfo.CurrentCulture).StartsWith(AddDomain.DomainName.ToLower(CultureInfo.CurrentCulture) + Separators.s5) Then Exit Function
            ' user from another domain cannot be made manager of this object
            Message(InterfaceStrings.strFrInterfaceAuserfromanotherdomaincannotbemademanagerofthisobject, IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit if disabled checkstate=DisabledCheckstate.IsChecked
    ''' </summary>
    ''' <param name="strDisName">String;Disname beloning to manageritem.</param>
    ''' <param name="strManagedItem">String; typically AdName but when adname= emtpy use samAccountname.</param>
    ''' <param name="IsToOutputbox"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnManagerUpdateOn(ByVal strDisName As String, ByVal strManagedItem As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' A non-empty distinguished name means a manager is set, so the update may go on.
        If strDisName <> String.Empty Then Exit Function
        Message(InterfaceStrings.strFrInterfaceManagercanupdatemembershiplistcannotbesettoTruebecauseisnotManagedByanyobject(strManagedItem), IsToOutputbox)
        Return True
    End Function

    ''' <summary>
    ''' Check if strAdName already exists in Root
    ''' </summary>
    ''' <param name="ConnRoot">The DirectoryEntry to search with.</param>
    ''' <param name="strName">String;Item to search for.</param>
    ''' <param name="IsToOutputbox">Boolean; when true the output is written to the console object.</param>
    ''' <returns>Boolean; True when strName could not be found in the Root as groupobject or userobject.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnDoesNotExist(ByVal ConnRoot As DirectoryEntry, ByVal strName As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' And evaluates both lookups, so two searches always run. The function exits only when
        ' strName is found in neither the Message03 nor the Message02 category.
        If FormRemoteSam.CheckObjectExists(ConnRoot, strName, StringTableTwo.Message03) = False _
            And FormRemoteSam.CheckObjectExists(ConnRoot, strName, StringTableTwo.Message02) = False Then
            Message(InterfaceStrings.strFrInterfacedoesnotexist(strName), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strNameToAdd and strGroupToAddTo are the same.
    ''' </summary>
    ''' <param name="strNameToAdd">String; objectnane to be added to the GROUP.</param>
    ''' <param name="GroupPath">String; Ldappath of the group</param>
    ''' <param name="IsToOutputbox">Boolean; when True then the console object will be used to output text.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnSameName(ByVal strNameToAdd As String, ByVal strPathToAdd As String,
                                          ByVal GroupPath As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' object is the group itself
        If strPathToAdd.ToLower(CultureInfo.CurrentCulture) = GroupPath.ToLower(CultureInfo.CurrentCulture) Then
            ' The check compares the paths, not the names. Two objects with the same name but
            ' different paths pass.
            Message(InterfaceStrings.strFrInterfacecouldnotbeaddedAnobjectcannotbeaddedtoitself(strNameToAdd), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strName beloging to strComputer is in AddDomains.
    ''' </summary>
    ''' <param name="strName">String; samname of account to check.</param>
    ''' <param name="strComputer">String; samname of computer to check.</param>
    ''' <param name="IsToOutputbox">Boolean</param>
    ''' <returns>Boolean; True when account with strName cannot be added to strComputer.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsDomainAccount(ByVal strName As String, ByVal strComputer As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' local group and account are defined as samAccountname objects so they will need to match in properties
        If strName.Contains(Separators.s5) Then
            ' Any name that begins with strComputer followed by the separator passes here.
            If strName.ToLower(CultureInfo.CurrentCulture).StartsWith(strComputer.ToLower(CultureInfo.CurrentCulture) + Separators.s5) Then Exit Function
            ' user/group from a domain cannot be added to a computer
            For Each Domain As AddDomain In Helpers.AppHelper.ArrDomains
                ' Only prefixes naming a known domain produce the message. A prefix that matches
                ' neither the computer nor a domain passes with False.
                If strName.ToLower(CultureInfo.CurrentCulture).StartsWith(Domain.DomainName.ToLower(CultureInfo.CurrentCulture) + Separators.s5) Then
                    Message(InterfaceStrings.strFrInterfaceSAMLocalObjectscannotbeaddedasmemberstoActiveDirectoryGroups, IsToOutputbox)
                    Return True
                End If
            Next
        End If
    End Function

    ''' <summary>
    ''' Exit when strName already exist in ConnRoot.
    ''' </summary>
    ''' <param name="ConnRoot">DirectoryEntry of the remote computer; computerobject.</param>
    ''' <param name="strName">String samname of the account.</param>
    ''' <param name="IsToOutputbox">Boolean</param>
    ''' <returns>Boolean; True when strName in ConnRoot.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnAlreadyExists(ByVal ConnRoot As DirectoryEntry, ByVal strName As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' the computer cannot be added as both GROUP or USER
        If FormRemoteSam.CheckObjectExists(ConnRoot, strName, StringTableTwo.Message03) = True _
        Or FormRemoteSam.CheckObjectExists(ConnRoot, strName, StringTableTwo.Message02) = True Then
            ' Or evaluates both lookups, so both searches run even when the first one already
            ' finds the name.
            Message(InterfaceStrings.strFrInterfacestrNamealreadyexists(strName), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strName beloging to strComputer is not local and in AddDomains.
    ''' </summary>
    ''' <param name="strName">String; samname of account to check.</param>
    ''' <param name="strComputer">String; samname of computer to check.</param>
    ''' <returns>Boolean; True when account with strName cannot be modified on strComputer</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsNotLocal(ByVal strName As String, ByVal strComputer As String) As Boolean
        ' local group and account are defined as samAccountname objects so they will need to match in properties
        Dim IsDomainFound As Boolean = False
        If strName.Contains(Separators.s5) Then
            ' Names prefixed with the computer name plus the separator are local and return False.
            ' Example: "pc1<s5>admin" with strComputer "PC1" returns False.
            If strName.ToLower(CultureInfo.CurrentCulture).StartsWith(strComputer.ToLower(CultureInfo.CurrentCulture) + Separators.s5) Then Exit Function
            ' user/group from a domain cannot be added/changed/removed to a computer
            For Each Domain As AddDomain In Helpers.AppHelper.ArrDomains
                If strName.ToLower(CultureInfo.CurrentCulture).StartsWith(Domain.DomainName.ToLower(CultureInfo.CurrentCulture) + Separators.s5) Then
                    IsDomainFound = True
                    Exit For
                End If
            Next
        End If
        ' True only when the name has a separator and its prefix equals a known domain name plus
        ' the separator. Names without a separator, and prefixes matching neither the computer nor
        ' any domain, return False.
        Return IsDomainFound
    End Function

    ''' <summary>
    ''' Exit when Activedirectory name is empty and when IsToOutBox is true send message to console.
    ''' </summary>
    ''' <param name="strAdName">String; ADName to resolve. ADname and must be </param>
    ''' <param name="IsToOutputBox">Boolean; True will send a messageobject to the console object,</param>
    ''' <returns>Boolean; True when strAdName is empty.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnAdNameIsEmpty(ByVal strAdName As String, ByVal IsToOutputBox As Boolean) As Boolean
        ' ExitOnEmpty writes the message. This function only turns its result into the exit
        ' signal.
        If ExitOnEmpty(strAdName, LocalizedStrings.strFrAdName, IsToOutputBox) = False Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Exit when samAccountname is empty and when IsToOutBox is true send message to console.
    ''' </summary>
    ''' <param name="strSamAccountName">String; samname used to validate with.</param>
    ''' <param name="strObjCategory">String; objectcategory of the object to validate.</param>
    ''' <param name="IsToOutputBox">Boolean; True will send a messageobject to the console object,</param>
    ''' <returns>Boolean;True when strSamaccountname is empty.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnSamAccountNameIsEmpty(ByVal strSamAccountName As String, ByVal strObjCategory As String, ByVal IsToOutputBox As Boolean) As Boolean
        ' Only the three listed categories require a sAMAccountName. Any other category returns
        ' False without a message.
        If strObjCategory = StringTableTwo.Message02 Or strObjCategory = StringTableTwo.Message04 Or strObjCategory = StringTableTwo.Message03 Then
            If ExitOnEmpty(strSamAccountName, LocalizedStrings.strFrSamAccountName, IsToOutputBox) = False Then Exit Function
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when userprincipalname is empty and when IsToOutputbox is true send message to console.
    ''' </summary>
    ''' <param name="strUserPrincipalName">String; strUserPrincipalName to resolve.</param>
    ''' <param name="strObjCategory">String; ObjectCategory of the object to validate.</param>
    ''' <param name="IsToOutputBox">When True then Output will be send to the console object.</param>
    ''' <returns>Boolean;True when strUserPrincipalName.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnUserPrincipalNameIsEmpty(ByVal strUserPrincipalName As String, ByVal strObjCategory As String, ByVal IsToOutputBox As Boolean) As Boolean
        ' Only the Message02 category requires a UPN. Every other category passes.
        If strObjCategory = StringTableTwo.Message02 Then
            If ExitOnEmpty(strUserPrincipalName, LocalizedStrings.strFrUserPrincipalName, IsToOutputBox) = False Then Exit Function
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit and when IsToOutBox is true send message to console.
    ''' </summary>
    ''' <param name="strUserLogonName">String;Is empty.</param>
    ''' <param name="strObjCategory">String; objectcategory of the object to validate.</param>
    ''' <param name="IsToOutputBox">Boolean; True will send a messageobject to the console object.</param>
    ''' <returns>Boolean; True when When strUserLogonName is empty.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnUserLogonNameIsEmpty(ByVal strUserLogonName As String, ByVal strObjCategory As String, ByVal IsToOutputBox As Boolean) As Boolean
        ' Only the Message02 category requires a logon name. Every other category passes.
        If strObjCategory = StringTableTwo.Message02 Then
            If ExitOnEmpty(strUserLogonName, LocalizedStrings.strFrUserLogonName, IsToOutputBox) = False Then Exit Function
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strValue empty.
    ''' </summary>
    ''' <param name="strValue">String; any value</param>
    ''' <param name="strIdentifier">String;Propertyname to validate.</param>
    ''' <param name="IsToOutputbox">Boolean; True show message to user in console object.</param>
    ''' <returns>Boolean;When strValue=String.Empty return True.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnEmpty(ByVal strValue As String, ByVal strIdentifier As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' Nothing is turned into an empty string, so a missing value gets the same message as an
        ' empty one.
        If strValue Is Nothing Then strValue = String.Empty
        If strValue <> String.Empty Then Exit Function
        Message(InterfaceStrings.strFrInterfaceYoumustentera(strIdentifier), IsToOutputbox)
        Return True
    End Function

    ''' <summary>
    ''' Exit when length of strSamAccountName breaches maxvalue depended on strObjCategory
    ''' </summary>
    ''' <param name="strSamAccountName">String; to validate.</param>
    ''' <param name="strObjCategory">String; objectcategory of the object to validate.</param>
    ''' <param name="IsToOutputBox">Boolean</param>
    ''' <returns>Boolean; True when strValue of strIdentifier to long</returns>
    ''' <remarks> When strObjCategory is other than User, Group or Computer exit is not triggerd.</remarks>
    Public Shared Function ExitOnSamAccountNameIsTooLong(ByVal strSamAccountName As String, ByVal strObjCategory As String, ByVal IsToOutputBox As Boolean) As Boolean
        If strObjCategory = StringTableTwo.Message02 Or strObjCategory = StringTableTwo.Message04 Or strObjCategory = StringTableTwo.Message03 Then
            ' The three checks use And, not AndAlso, so all three are called. Each one returns
            ' False unless strObjCategory is its own category, so at most one of them can write a
            ' message or return True. Example: a 25 character name in the Message04 category fails
            ' only the computer check, with its limit of 16.
            If ExitOnSamUserTooLong(strSamAccountName, strObjCategory, LocalizedStrings.strFrSamAccountName, IsToOutputBox) = False _
              And ExitOnSamComputerTooLong(strSamAccountName, strObjCategory, LocalizedStrings.strFrSamAccountName, IsToOutputBox) = False _
              And ExitOnSamGroupTooLong(strSamAccountName, strObjCategory, LocalizedStrings.strFrSamAccountName, IsToOutputBox) = False Then Exit Function
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strValue too long.
    ''' </summary>
    ''' <param name="strValue">String; to validate.</param>
    ''' <param name="strObjCategory">String;objectcategory of the object to validate.</param>
    ''' <param name="strIdentifier">String; Propertyname to validate.</param>
    ''' <param name="IsToOutputbox"></param>
    ''' <returns>Boolean;True when strvalue.length larger or equal to 21 and strObjCategory=user.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnSamUserTooLong(ByVal strValue As String, ByVal strObjCategory As String, ByVal strIdentifier As String, ByVal IsToOutputbox As Boolean) As Boolean
        If strObjCategory <> StringTableTwo.Message02 Then Exit Function
        If strValue Is Nothing Then strValue = String.Empty
        ' The limit is inclusive of 20: a 20 character value passes and a 21 character value
        ' exits. Nothing is treated as length 0.
        If strValue.Length >= 21 Then
            Message(InterfaceStrings.strFrInterfaceThevalueforhasmorethan20characters(strIdentifier), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strValue too long.
    ''' </summary>
    ''' <param name="strValue">String: disname to validate.</param>
    ''' <param name="strObjCategory">String: objectcategory of the object to validate.</param>
    ''' <param name="strIdentifier">String;Propertyname to validate.</param>
    ''' <param name="IsToOutputbox">Boolean; True to send output to console object.</param>
    ''' <returns>Boolean; True when strvalue.length larger or equal to 17 and strObjCategory=Computer.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnSamComputerTooLong(ByVal strValue As String, ByVal strObjCategory As String, ByVal strIdentifier As String, ByVal IsToOutputbox As Boolean) As Boolean
        If strObjCategory <> StringTableTwo.Message04 Then Exit Function
        If strValue Is Nothing Then strValue = String.Empty
        ' The limit is inclusive of 16: a 16 character value passes and a 17 character value
        ' exits.
        If strValue.Length >= 17 Then
            Message(InterfaceStrings.strFrInterfaceThevalueforhasmorethan16characters(strIdentifier), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strValue too long.
    ''' </summary>
    ''' <param name="strValue">String; disname to validate.</param>
    ''' <param name="strObjCategory">String; objectcategory of the object to validate.</param>
    ''' <param name="strIdentifier">String;Propertyname to validate.</param>
    ''' <param name="IsToOutputbox">Boolean; True to send output to console object.</param>
    ''' <returns>Boolean; when strvalue.length larger or equal to 84 and strObjCategory Is Group.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnSamGroupTooLong(ByVal strValue As String, ByVal strObjCategory As String, ByVal strIdentifier As String, ByVal IsToOutputbox As Boolean) As Boolean
        If strObjCategory <> StringTableTwo.Message03 Then Exit Function
        If strValue Is Nothing Then strValue = String.Empty
        ' The limit is inclusive of 83: an 83 character value passes and an 84 character value
        ' exits.
        If strValue.Length >= 84 Then
            Message(InterfaceStrings.strFrInterfaceThevalueforhasmorethan83characters(strIdentifier), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when adspath and movepath are the same.
    ''' </summary>
    ''' <param name="strAdName">String; to getmove.</param>
    ''' <param name="strMovePath">String; ldappath selected for move.</param>
    ''' <param name="strAdsPath">String; ldappath of selected account.</param>
    ''' <param name="IsToOutputbox">Boolean; True writes to console object.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnMoveOntoItself(ByVal strAdName As String, ByVal strMovePath As String, ByVal strAdsPath As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' The paths must match exactly apart from case. A move into a parent or child container is
        ' not caught here.
        If strMovePath.ToLower(CultureInfo.CurrentCulture) = strAdsPath.ToLower(CultureInfo.CurrentCulture) Then
            Message(InterfaceStrings.strFrInterfaceNotMoveOntoItself(strAdName), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strAdName exists in strRoot.
    ''' </summary>
    ''' <param name="strAdName">String; AdName to validate.</param>
    ''' <param name="strRoot">String; ldap root to search in</param>
    ''' <param name="IsToOutputbox">Boolean: True writes to console object.</param>
    ''' <returns>Boolean; True when strAdName already exists in strRoot</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnAdNameExists(ByVal strAdName As String, ByVal strRoot As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' An empty or Nothing name skips the search and returns False. VB string equality treats
        ' Nothing as empty, so callers must run ExitOnAdNameIsEmpty separately to reject it.
        If strAdName = String.Empty Then Exit Function
        ' SearchScope.OneLevel searches only the direct children of strRoot. The same name deeper
        ' in the tree is not reported, unlike the sAMAccountName and UPN checks, which use
        ' Subtree.
        Dim ADFind As New ADFind(strRoot, String.Empty, LocalizedStrings.strFrAdName, strAdName, False, False, IsToOutputbox, SearchScope.OneLevel)
        If Not ADFind.FindOneAlreadyExists(LocalizedStrings.strFrAdName) Then Exit Function
        Message(InterfaceStrings.strFrInterfacestralreadyexistsas(LocalizedStrings.strFrAdName, strAdName, New AddProp(LocalizedStrings.strFrAdName).Identifier, strRoot), IsToOutputbox)
        Return True
    End Function


    ''' <summary>
    ''' Exit when strSamaccountname exists in strRoot.
    ''' </summary>
    ''' <param name="strSamAccountName">String; strSamAccountName to validate.</param>
    ''' <param name="strObjCategory">String;objectcategory of the object to validate.</param>
    ''' <param name="strRoot">String; ldap root to search in</param>
    ''' <param name="IsToOutputbox">Boolean: True writes to console object.</param>
    ''' <returns>Boolean; True when strSamaccountname already exists in strRoot</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnSamAccountNameExists(ByVal strSamAccountName As String, ByVal strObjCategory As String, ByVal strRoot As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' Empty or Nothing values skip the search, as in ExitOnAdNameExists. Categories other than
        ' the three listed are never searched.
        If strSamAccountName = String.Empty Then Exit Function
        If strObjCategory = StringTableTwo.Message02 Or strObjCategory = StringTableTwo.Message04 Or strObjCategory = StringTableTwo.Message03 Then
            ' SearchScope.Subtree includes every container below strRoot.
            Dim ADFind As New ADFind(strRoot, String.Empty, LocalizedStrings.strFrSamAccountName, strSamAccountName, False, False, IsToOutputbox, SearchScope.Subtree)
            If Not ADFind.FindOneAlreadyExists(LocalizedStrings.strFrSamAccountName) Then Exit Function
            Message(InterfaceStrings.strFrInterfacesamaccountnamealreadyexistsinpath(New AddProp(LocalizedStrings.strFrSamAccountName).Identifier, strSamAccountName, New AddProp(LocalizedStrings.strFrSamAccountName).Identifier, strRoot), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strUserPrincipalName exists in strRoot.
    ''' </summary>
    ''' <param name="strUserPrincipalName">string; UserPrincipalName to validate.</param>
    ''' <param name="strObjCategory">String; objectcategory of the object to validate.</param>
    ''' <param name="strRoot">String; ldap root to search in.</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean; True when strUserPrincipalName already exists in strRoot.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnUPNExists(ByVal strUserPrincipalName As String, ByVal strObjCategory As String, ByVal strRoot As String, ByVal IsToOutputbox As Boolean) As Boolean
        If strUserPrincipalName = String.Empty Then Exit Function
        If strObjCategory = StringTableTwo.Message02 Then
            ' Unlike the other existence checks, this one also passes Message02 as the category
            ' filter to ADFind.
            Dim ADFind As New ADFind(strRoot, StringTableTwo.Message02, LocalizedStrings.strFrUserPrincipalName, strUserPrincipalName, False, False, IsToOutputbox, SearchScope.Subtree)
            If Not ADFind.FindOneAlreadyExists(LocalizedStrings.strFrUserPrincipalName) Then Exit Function
            Message(InterfaceStrings.strFrInterfaceUserPrincipalNamealreadyexistsinpath(strUserPrincipalName, strRoot), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit and when IsToOutBox is true send message to console.
    ''' </summary>
    ''' <param name="strUserLogonNameSuffix">String; </param>
    ''' <param name="strObjCategory">String; value to validate; its objectcategory</param>
    ''' <param name="AddDomain">AddDomain</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean; True when UPN could not be successfully changed.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnUPNsuffixWrongValue(ByVal strUserLogonNameSuffix As String, ByVal strObjCategory As String, ByVal AddDomain As AddDomain, ByVal IsToOutputbox As Boolean) As Boolean
        If strObjCategory = StringTableTwo.Message02 Then
            For Each UPNSuffix As String In AddDomain.arrUPNSuffixes
                ' Suffixes are compared without regard to case, using the current culture.
                If strUserLogonNameSuffix.ToLower(CultureInfo.CurrentCulture) = UPNSuffix.ToLower(CultureInfo.CurrentCulture) Then Exit Function
            Next
            ' The empty-suffix message is chosen only after the loop. If arrUPNSuffixes contains
            ' an empty entry, an empty suffix matches it and passes. An empty arrUPNSuffixes
            ' rejects every suffix.
            If strUserLogonNameSuffix = String.Empty Then
                Message(InterfaceStrings.strFrInterfaceUserPrincipalNamecouldnotbechanged(LocalizedStrings.strFrUserLogonNameSuffix), IsToOutputbox)
            Else
                Message(InterfaceStrings.strFrInterfaceisnotofaknownvaluesotheUserPrincipalNamecouldnotbechanged(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix).Identifier, strUserLogonNameSuffix), IsToOutputbox)
            End If
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit and strUserLogonNameSuffix is of siginificant value (not found in arrUpnSuffixes) and when IsToOutBox is true send message to console.
    ''' </summary>
    ''' <param name="strName">String; ADName for what the value is to be changed to produce information.</param>
    ''' <param name="strUserLogonNameSuffix">String; value to validate.</param>
    ''' <param name="strObjCategory">String; ObjectCategory of the selected item to change</param>
    ''' <param name="AddDomain">AddDomain</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean; True chow the exit</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnUPNsuffixWrongValue(ByVal strName As String, ByVal strUserLogonNameSuffix As String, ByVal strObjCategory As String, ByVal AddDomain As AddDomain, ByVal IsToOutputbox As Boolean) As Boolean
        If strObjCategory = StringTableTwo.Message02 Then
            For Each UPNSuffix As String In AddDomain.arrUPNSuffixes
                ' This overload has no separate message for an empty suffix. It names strName in
                ' the single "unknown value" message instead.
                If strUserLogonNameSuffix.ToLower(CultureInfo.CurrentCulture) = UPNSuffix.ToLower(CultureInfo.CurrentCulture) Then Exit Function
            Next
            Message(InterfaceStrings.strFrInterfaceNewAddPropUserLogonNameSuffixisnotofaknownvalue(New AddProp(LocalizedStrings.strFrUserLogonNameSuffix).Identifier, strUserLogonNameSuffix, strName), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when strUserLogonName contains a prohibited symbol.
    ''' </summary>
    ''' <param name="strUserLogonName">String; UserLogonName to validate.</param>
    ''' <param name="strObjCategory">String; ObjectCategory of the selected  item.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean; True  when strUserLogonName is prohibited.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnUserLogonNameProhibit(ByVal strUserLogonName As String, ByVal strObjCategory As String, ByVal IsToOutputBox As Boolean) As Boolean
        If strObjCategory = StringTableTwo.Message02 Then
            ' Only Separators.s15 is checked for the logon name, and only for the Message02
            ' category. Other categories pass without any check.
            If strUserLogonName.Contains(Separators.s15) = False Then Exit Function
            Message(InterfaceStrings.strFrInterfacestrUserLogonNamecontainsasymbolthatnotallowed(strUserLogonName), IsToOutputBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when new strValue is prohibited related to objectcategory.
    ''' </summary>
    ''' <param name="strValue">String; any value.</param>
    ''' <param name="strObjCategory">String; ObjectCategory of the selected item.</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnSamProhibitedSymbol(ByVal strValue As String, ByVal strObjCategory As String, ByVal IsToOutputbox As Boolean) As Boolean
        If strObjCategory = StringTableTwo.Message04 Or strObjCategory = StringTableTwo.Message03 _
            Or strObjCategory = StringTableTwo.Message02 Then
            ' Separators s1 through s14 are all rejected, and s5 is among them. A value in the
            ' form domain<s5>name therefore fails here for all three categories.
            If Not (strValue.Contains(Separators.s1) _
              Or strValue.Contains(Separators.s2) Or strValue.Contains(Separators.s3) Or strValue.Contains(Separators.s5) Or strValue.Contains(Separators.s4) Or strValue.Contains(Separators.s6) _
              Or strValue.Contains(Separators.s7) Or strValue.Contains(Separators.s8) Or strValue.Contains(Separators.s9) Or strValue.Contains(Separators.s10) Or strValue.Contains(Separators.s11) _
              Or strValue.Contains(Separators.s12) Or strValue.Contains(Separators.s13) Or strValue.Contains(Separators.s14)) Then Exit Function
            Message(InterfaceStrings.strFrInterfacestrValuestrText1(strValue), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when New Password is not acceptable; 1. Empty 2. identical 3. too small
    ''' </summary>
    ''' <param name="strObjCategory">String; ObjectCategory of the selected item.</param>
    ''' <param name="strPassword">String; first password value.</param>
    ''' <param name="strReEnterPassword">String; second password value.</param>
    ''' <param name="AddDomain">AddDomain</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Returns True when (password  check Is triggered And password check not ok) Or (passwordLength Check is triggered And password length check is not ok).</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnPassword(ByVal strObjCategory As String, ByVal strPassword As String, ByVal strReEnterPassword As String, ByVal AddDomain As AddDomain, ByVal IsToOutputBox As Boolean) As Boolean
        ' Categories other than Message02 skip every password check and return False.
        If strObjCategory <> StringTableTwo.Message02 Then Exit Function
        ' AndAlso makes the length check run only after the empty and mismatch checks pass, so the
        ' user sees at most one message. It also means ExitOnPasswordLength never reads Length on
        ' a Nothing password, because PasswordIsEmpty already treats Nothing as empty and stops
        ' here.
        If ExitOnPassword(strPassword, strReEnterPassword, IsToOutputBox) = False _
            AndAlso ExitOnPasswordLength(strPassword, AddDomain, IsToOutputBox) = False Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Exit when New Password is not acceptable; 1. Empty 2. identical
    ''' </summary>
    ''' <param name="strObjCategory">String; ObjectCategory of the selected item.</param>
    ''' <param name="strPassword">String; first password value</param>
    ''' <param name="strReEnterPassword">String; second password value.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Returns True when PasswordCheck is triggered and password check not ok.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnPassword(ByVal strObjCategory As String, ByVal strPassword As String, ByVal strReEnterPassword As String, ByVal IsToOutputBox As Boolean) As Boolean
        If strObjCategory <> StringTableTwo.Message02 Then Exit Function
        ' This overload skips the minimum length check and tests only emptiness and equality.
        If ExitOnPassword(strPassword, strReEnterPassword, IsToOutputBox) = False Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Exit when length of strPassword is to small.
    ''' </summary>
    ''' <param name="strPassword">String: any password value.</param>
    ''' <param name="AddDomain">AddDomain</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Returns True when strPassword Is smaller than AddDomain.MinPwLen.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnPasswordLength(ByVal strPassword As String, ByVal AddDomain As AddDomain, ByVal IsToOutputbox As Boolean) As Boolean
        ' strPassword must not be Nothing here, since reading Length on Nothing raises a
        ' NullReferenceException. Example: with MinPwLength 7, a 6 character password exits and a
        ' 7 character one passes.
        If strPassword.Length < AddDomain.MinPwLength Then
            Message(InterfaceStrings.strFrInterfaceThepasswordlengthissmallerthantheminimalpasswordlengthofrequiredwithindomain(AddDomain.MinPwLength.ToString, AddDomain.DnsDomain), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when New Password is not acceptable; 1. Empty 2. identical.
    ''' </summary>
    ''' <param name="strPassword">String; first password value.</param>
    ''' <param name="strReEnterPassword">String; second password value.</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean; True when strPassword empty or strpassword <> strReEnterPassword.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnPassword(ByVal strPassword As String, ByVal strReEnterPassword As String, ByVal IsToOutputbox As Boolean) As Boolean
        If IsPasswordInvalid(strPassword, strReEnterPassword, IsToOutputbox) = False Then Exit Function
        Return True
    End Function

    ''' <summary>
    ''' Exit when password is empty
    ''' </summary>
    ''' <param name="strPassword">String; first password value.</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean: True when strpassword=String.Empty.</returns>
    ''' <remarks></remarks>
    Public Shared Function PasswordIsEmpty(ByVal strPassword As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' Nothing counts as empty under VB string comparison and gets the same message.
        If strPassword <> String.Empty Then Exit Function
        Message(InterfaceStrings.strFrInterfaceYoumustenterapassword, IsToOutputbox)
        Return True
    End Function

    ''' <summary>
    ''' Exit when both strings are not identical. Make output when IsToOutBox= true.
    ''' </summary>
    ''' <param name="strPassword">String; first password value.</param>
    ''' <param name="strCheckPassword">String; second password value.</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean; True when strpassword <> strCheckPassword.</returns>
    ''' <remarks></remarks>
    Public Shared Function PasswordIsDifferent(ByVal strPassword As String, ByVal strCheckPassword As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' Nothing and an empty string compare as equal here under VB string comparison.
        If strPassword = strCheckPassword Then Exit Function
        Message(InterfaceStrings.strFrInterfaceYouveenterednonidenticalpasswords, IsToOutputbox)
        Return True
    End Function

    ''' <summary>
    ''' Exit when Strvalue=String.empty or when does not match a searchresult as name.
    ''' </summary>
    ''' <param name="strValue">String; name to serach for.</param>
    ''' <param name="strRoot">String; ldappath to search in.</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnDoesNotExist(ByVal strValue As String, ByVal strRoot As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' This overload takes the root as a string rather than a DirectoryEntry. No emptiness
        ' check comes before the search, so an empty value is searched as given.
        Dim ADFind As New ADFind(strRoot, String.Empty, LocalizedStrings.strFrAdName, strValue, False, True, True)
        If ADFind.FindOneCheckExists = False Then
            Message(InterfaceStrings.strFrInterfaceNewAddPropAdNamedoesnotexistinpath(New AddProp(LocalizedStrings.strFrAdName).Identifier, strValue, strRoot), IsToOutputbox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when Email Exists
    ''' </summary>
    ''' <param name="strEmail">The value for email address</param>
    ''' <param name="AddDomain">AddDomain</param>
    ''' <param name="IsToOutPutBox">Boolean</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnEmailExists(ByVal strEmail As String, ByVal AddDomain As AddDomain, ByVal IsToOutPutBox As Boolean) As Boolean
        ' The search starts at the domain root LdapDom and covers the whole domain.
        Dim ADFind As New ADFind(AddDomain.LdapDom, String.Empty, LocalizedStrings.strFrEmail, strEmail)
        If ADFind.FindOneCheckExists = True Then
            Message(InterfaceStrings.strFrInterfaceEmailAddressalreadyexistsindomain(strEmail, AddDomain.DnsDomain), IsToOutPutBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Send message when lItem already has an email.
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="IsMessage">Boolean.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub AlreadyHasEmail(ByVal lItem As myListViewItem, ByVal IsMessage As Boolean, ByVal IsToOutputBox As Boolean)
        ' When IsMessage is False, nothing is shown and nothing is written.
        If IsMessage = False Then Exit Sub
        ' The message takes two placeholders, and both are filled with the item text.
        Message(InterfaceStrings.strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausealreadyhasanExchangeEmailAddress(lItem.Text, lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send message when lItem NotMailEnabled.
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub IsNotMailEnabled(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfaceisnotanExchangeEnabledObject(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send message on invalid valuue.
    ''' </summary>
    ''' <param name="strFunction">Value should be 0..2097151.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub IsNotValid(ByVal strFunction As String, ByVal IsToOutputBox As Boolean)
        ' The allowed range ends at 2097151, which is 2^21 − 1.
        Message(InterfaceStrings.strFrInterfaceThevalueforisnotvalidSpecifyavaluefrom0through2097151(strFunction), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send message when lItem hasmailbox.
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="IsMessage">Boolean</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub IsHasMailbox(ByVal lItem As myListViewItem, ByVal IsMessage As Boolean, ByVal IsToOutputBox As Boolean)
        If IsMessage = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceAmailboxforcouldnotbecreatedbecausealreadyhasaMailbox(lItem.Text, lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when value was not present while attempting to create a mailbox.
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="strNotPresent">String; strdetailvalue list of attributes that caused an error.</param>
    ''' <param name="IsMessage">Boolean</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub IsMailboxMissingProp(ByVal lItem As myListViewItem, ByVal strNotPresent As String, ByVal IsMessage As Boolean, ByVal IsToOutputBox As Boolean)
        If IsMessage = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceAmailboxforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent(lItem.Text, strNotPresent), IsToOutputBox)
    End Sub

    ''' <summary>
    '''  Send Message when value was not present while attempting to create an email.
    ''' </summary>
    ''' <param name="lItem">NamedValueItem.</param>
    ''' <param name="strNotPresent">String; strdetailvalue list of attributes that caused an error.</param>
    ''' <param name="IsMessage">Boolean</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub IsEmailMissingProp(ByVal lItem As myListViewItem, ByVal strNotPresent As String, ByVal IsMessage As Boolean, ByVal IsToOutputBox As Boolean)
        If IsMessage = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceAnExchangeEmailAddressforcouldnotbecreatedbecausethevalueforthepropertyisnotpresent(lItem.Text, strNotPresent), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when email address exists.
    ''' </summary>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub EmailExistsAsProxy(ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfaceTheEmailAddressyouaretryingtoaddalreadyexistsasaproxyaddress, IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when mailbox creation failed.
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub MailboxNotCreated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' Only user items get mailbox messages. Other types pass silently.
        If lItem.IsUser = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceAmailboxforcouldnotbecreated(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when email creation failed.
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub EmailNotCreated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' Only groups and contacts get email messages. Users and every other type pass silently.
        If lItem.IsGroup = False And lItem.IsContact = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceAnExchangeEmailAddressforcouldnotbecreated(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when mailbox migration failed.
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub MailboxNotMigrated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' Only user items get the mailbox migration message.
        If lItem.IsUser = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceThemailboxforcouldnotbemigrated(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when email migration failed.
    ''' </summary>
    ''' <param name="lItem">NamedValueItem.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub EmailNotMigrated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' As with creation, only groups and contacts get an email migration message.
        If lItem.IsGroup = False And lItem.IsContact = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceTheExchangeEmailAddressforcouldnotbemigrated(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message When Mailbox creation succeeded.
    ''' </summary>
    ''' <param name="lItem">myListViewItem; object to provide samaccountname and objectcategory for.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub MailboxCreated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' Only user items get the mailbox creation message.
        If lItem.IsUser = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceCreatedamailboxfor(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when email creation succeeded.
    ''' </summary>
    ''' <param name="lItem">NamedValueItem; object to provide samaccountname and objectcategory for.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub EmailCreated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' Only groups and contacts get the email creation message.
        If lItem.IsGroup = False And lItem.IsContact = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceCreatedanExchangeEmailAddressfor(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when mailbox migration succeeded.
    ''' </summary>
    ''' <param name="lItem">myListViewItem names thistem</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub MailboxMigrated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' Only user items get the mailbox migration success message.
        If lItem.IsUser = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceMigratedthemailboxof(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when migrating email succeeded. 
    ''' </summary>
    ''' <param name="lItem">myListViewItem.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub EmailMigrated(ByVal lItem As myListViewItem, ByVal IsToOutputBox As Boolean)
        ' Only groups and contacts get the email migration message.
        If lItem.IsGroup = False And lItem.IsContact = False Then Exit Sub
        Message(InterfaceStrings.strFrInterfaceMigratedtheExchangeEmailAddressof(lItem.Text), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message on when valuue is the same,;no action is taken
    ''' </summary>
    ''' <param name="lItem">NamedValueItem.</param>
    ''' <param name="PropData">AddProp; namedValueItem in AddProp structure.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub NewIsTheSame(ByVal lItem As myListViewItem, ByVal PropData As AddProp, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfaceofhasalreadybeensetto(PropData.Identifier, lItem.Text, PropData.NewValue), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message on when premtedproperty already exists. 
    ''' </summary>
    ''' <param name="strShowText">String; Name which is easy to spot by user.</param>
    ''' <param name="strSearchEntry">String; Name which is likely to have ld protocol on it.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub PropertyExists(ByVal strShowText As String, ByVal strSearchEntry As String, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfacealreadyexistsinyourActivedirectory(strShowText, strSearchEntry), IsToOutputBox)
    End Sub

    ''' <summary>
    '''  Send Message when no membership for Domain admins was found. 
    ''' </summary>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub NoMemberOfDomainAdmins(ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfaceConnectedtodomain, IsToOutputBox)
    End Sub

    ''' <summary>
    '''  Send Message when no adspath comes up in an ldapsearch. 
    ''' </summary>
    ''' <param name="strAdsPath">String; ldap path.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub NoObjectWasFound(ByVal strAdsPath As String, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfaceNoobjectwasfoundinLDAPpath(strAdsPath), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when no adspdn comes up in an ldapsearch. 
    ''' </summary>
    ''' <param name="strAdsPath">String; ldap path</param>
    ''' <param name="strSearchEntry">this option is used to </param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub NoSearchEntryWasFound(ByVal strAdsPath As String, ByVal strSearchEntry As String, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfacewasnotfoundinLDAPpath(strSearchEntry, strAdsPath), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message when Cannot enable user.
    ''' </summary>
    ''' <param name="strName">String; ADsPath or what is returned as displayname or samAccountname.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub CouldNotBeEnabled(ByVal strName As String, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfacecouldnotbeenabledTryresettingthepasswordofbeforeenablingthisuseraccount(strName, strName), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Exit when object exists.
    ''' </summary>
    ''' <param name="strValue">String; objectname as a string.</param>
    ''' <param name="strIdentifier">String; value to identify the strValue.</param>
    ''' <param name="strRoot">The start of the search.</param>
    ''' <param name="IsToOutputbox"></param>
    ''' <returns></returns>
    ''' <remarks>This function expects an object which will not leave triggerd ADFind.</remarks>
    Public Shared Function AlreadyExistsBeforeRestore(ByVal strValue As String, ByVal strIdentifier As String, ByVal strRoot As String, ByVal SearchScope As DirectoryServices.SearchScope, ByVal IsToOutputbox As Boolean) As Boolean
        ' An empty value skips the search and returns False.
        If strValue = String.Empty Then Exit Function
        ' The caller sets the search scope, so this check can cover one level or a whole subtree.
        Dim ADFind As New ADFind(strRoot, String.Empty, strIdentifier, strValue, False, False, IsToOutputbox, SearchScope)
        If ADFind.FindOneAlreadyExists(strIdentifier) = False Then Exit Function
        Message(InterfaceStrings.strFrInterfaceRenametheexistingObjectbeforerestoring(strIdentifier, strValue), IsToOutputbox)
        Return True
    End Function

    ''' <summary>
    ''' Send Message when objectis manager of a group is from a different domain.
    ''' </summary>
    ''' <param name="strName">NamedValueItem; providing the name of the manager.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub ManagerFromAnotherDomain(ByVal strName As String, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfaceAnobjectfromanotherdomaincannotbemademanagerof(strName), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Send Message on setting password state.
    ''' </summary>
    ''' <param name="strName">String; choose strADsName, strSamAccountname or strDsName.</param>
    ''' <param name="IsToOutputBox">Boolean; when True the output is send to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub PasswordStrength(ByVal strName As String, ByVal IsToOutputBox As Boolean)
        Message(InterfaceStrings.strFrInterfaceThepasswordofcouldnotbesetCheckthepasswordstrength(strName), IsToOutputBox)
    End Sub

    ''' <summary>
    ''' Exit when the account account is not an exchange enabled object.
    ''' </summary>
    ''' <param name="SelectedItem">myListViewItem</param>
    ''' <param name="IsToOutputBox">Boolean; when True the message will be written to the console.</param>
    ''' <returns>Boolean; True when SelectedItem is not an Exchange enabled object.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsNotExchange(ByVal SelectedItem As myListViewItem, ByVal IsToOutputBox As Boolean) As Boolean
        If SelectedItem.IsExchange = False Then
            Message(InterfaceStrings.strFrInterfaceisnotanExchangeEnabledObject(SelectedItem.Text), IsToOutputBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when the account input is not a user
    ''' </summary>
    ''' <param name="SelectedItem">myListViewItem</param>
    ''' <param name="IsToOutputBox">Boolean; when True the message will be written to the console.</param>
    ''' <returns>Boolean: True when the object is not a user.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsNotUser(ByVal SelectedItem As myListViewItem, ByVal IsToOutputBox As Boolean) As Boolean
        If SelectedItem.IsUser = False Then
            Message(InterfaceStrings.strFrInterfaceisnotofobjecttypeUser(SelectedItem.Text), IsToOutputBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when the requested object type is not found.
    ''' </summary>
    ''' <param name="SelectedItem">myListViewItem</param>
    ''' <param name="IsToOutputBox">Boolean; when True the message will be written to the console.</param>
    ''' <returns>Boolean; When input is not a User, Group or Contact the result will be True.</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnIsNotRequieredType(ByVal SelectedItem As myListViewItem, ByVal IsToOutputBox As Boolean) As Boolean
        ' The item fails only when it is none of user, group or contact.
        If SelectedItem.IsUser = False And SelectedItem.IsGroup = False And SelectedItem.IsContact = False Then
            Message(InterfaceStrings.strFrInterfaceisnotoftherightobjecttype(SelectedItem.Text), IsToOutputBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Exit when the selected item is from another domain than the inherited item.
    ''' </summary>
    ''' <param name="SelectedItem">myListViewItem</param>
    ''' <param name="InheritedItem">myListViewItem</param>
    ''' <param name="IsToOutputBox">Boolean; when True the message will be written to the console.</param>
    ''' <returns>Boolean; Returns true when the selected DomainItem is difference from the InheritedItem.DomainItem</returns>
    ''' <remarks></remarks>
    Public Shared Function ExitOnNotSameDomain(ByVal SelectedItem As myListViewItem, ByVal InheritedItem As myListViewItem, ByVal IsToOutputBox As Boolean) As Boolean
        ' The two items' domains are compared by DNS name without regard to case.
        If SelectedItem.AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) <> InheritedItem.AddDomain.DnsDomain.ToLower(CultureInfo.CurrentCulture) Then
            Message(InterfaceStrings.strFrInterfaceisanobjectfromaforeigndomain(SelectedItem.Text), IsToOutputBox)
            Return True
        End If
    End Function

    ''' <summary>
    ''' Output for Sam group-member transfer general error.
    ''' </summary>
    ''' <param name="strChangeType">String; UpdateType; for group members this vaue can add or remove.</param>
    ''' <param name="strNameToAdd">String; Name to add as group-member.</param>
    ''' <param name="strGroupToAddTo">String; Group to which strNameToAdd will be added.</param>
    ''' <param name="IsToOutPutBox">Boolean; when True the message will be written to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub SamMembershipGeneralFailure(ByVal strChangeType As String,
                                           ByVal strNameToAdd As String, ByVal strGroupToAddTo As String, ByVal IsToOutPutBox As Boolean)
        ' Change types other than these two produce no message.
        If strChangeType = StringTableOne.Text30 Then
            Message(InterfaceStrings.strFrInterfacecouldnotbeaddedasmemberto(strNameToAdd, strGroupToAddTo), IsToOutPutBox)
        ElseIf strChangeType = StringTableOne.Text54 Then
            Message(InterfaceStrings.strFrInterfacecouldnotberemovedasmemberfrom(strNameToAdd, strGroupToAddTo), IsToOutPutBox)
        End If
    End Sub

    ''' <summary>
    ''' Output on wrong password input.
    ''' </summary>
    ''' <param name="IsToOutPutBox">Boolean; when True the message will be written to the console object.</param>
    ''' <remarks></remarks>
    Public Shared Sub PasswordRequirementsFailure(ByVal IsToOutPutBox As Boolean)
        Message(InterfaceStrings2.strFrInterfaceThepasswordcouldnotbesetChecktheminimumpasswordlengthpasswordcomplexityandpasswordhistoryrequirements, IsToOutPutBox)
    End Sub

    ''' <summary>
    ''' Exit when password resulted in a change request that was not ok. The output will be send to the console when IsToOutputBox is true.
    ''' </summary>
    ''' <param name="strPassword">String; first password value.</param>
    ''' <param name="strCheckPassword">String; second password value.</param>
    ''' <param name="IsToOutputbox">Boolean; when True the output is send to the console object.</param>
    ''' <returns>Boolean; True of exit result from password check.</returns>
    ''' <remarks></remarks>
    Private Shared Function IsPasswordInvalid(ByVal strPassword As String, ByVal strCheckPassword As String, ByVal IsToOutputbox As Boolean) As Boolean
        ' Emptiness is checked before equality. An empty password with an empty confirmation
        ' therefore gets the "enter a password" message and never reaches the mismatch check.
        If PasswordIsEmpty(strPassword, IsToOutputbox) = True Then Return True
        If PasswordIsDifferent(strPassword, strCheckPassword, IsToOutputbox) = True Then Return True
    End Function

    ''' <summary>
    ''' Shows a messagebox or sends a line to the output box. Defaults to sending a line to the output box
    ''' </summary>
    ''' <param name="strMessage">String; the message to be shown or written to the console.</param>
    ''' <param name="boolIsOutputbox">Boolean; true = Send message to console object, false = Use messagebox (with the string of strMessage).</param>
    ''' <remarks></remarks>
    Public Shared Sub Message(ByVal strMessage As String, ByVal boolIsOutputbox As Boolean)
        ' True writes a line to the output box. False opens a blocking message box under the fixed
        ' Information caption.
        If boolIsOutputbox = True Then
            Dim WriteOutput As New WriteOutput
            WriteOutput.WriteToOutputBox(strMessage)
        Else
            Dim Ask As New MessageAsker(Nothing)
            Ask.AskMessageBox(strMessage, InterfaceStrings2.strFrInterfaceInformation)
        End If
    End Sub
End Class
End Namespace

' Builds a localized event message for an action the program carried out, gives it an event ID, a
' severity and a category, and passes it to the message caches and the output box. An instance
' wraps either a list item or a directory, which the two permission-message methods read, or up to
' seven positional strings plus a type key and a DNS domain, which DoAddMessage reads. Each public
' method picks a message template and event ID by matching its type key against StringTableOne
' texts. It then puts in front the category registered for that ID in Arrs.ArrEventCategories, and
' drops the result if IsUnchangedMessage finds a same-to-same phrase. Exceptions in the public
' methods go to ErrControl and are never passed on to the caller.
Imports System.Globalization

Namespace AducPlus
Public Class Messaging
    '--------------------------------------------------------------------------------
    ' Small structure with variables needed for further information.
    ' Structured because many functions and subs use same variables,
    ' and the code is more userfriendly. This structure is fed by the
    ' constructors.
    '--------------------------------------------------------------------------------
    Private Structure SetVars
        ''' <summary>
        ''' What each VarN means depends on Type, because DoAddMessage feeds them into different
        ''' template slots per case. For example, Var5 goes through ReturnObject for most 1xxx IDs
        ''' but goes in as-is as the second argument for 3003. Callers must place values to suit the
        ''' case they target.
        ''' </summary>
        Public Var1 As String
        Public Var2 As String
        Public Var3 As String
        Public Var4 As String
        Public Var5 As String
        ''' <summary>
        ''' Var6 and Var7 are filled only by the nine-argument constructor and read only by the
        ''' Text44 case (5011). The other constructors leave them Nothing.
        ''' </summary>
        Public Var6 As String
        Public Var7 As String
        ''' <summary>
        ''' Key compared with Localization.StringTableOne texts in DoAddMessage's Select Case. A
        ''' value that matches no case leaves the event ID at 0 and the message empty.
        ''' </summary>
        Public Type As String
        Public DnsDomain As String
        ''' <summary>
        ''' When True, non-emulated messages skip Cache10 but are still written to the output box.
        ''' Like every Boolean member of the structure, it starts as False.
        ''' </summary>
        Public IsNoEventViewer As Boolean
        ''' <summary>
        ''' When True, DoAddMessage only adds the message to DefaultCache and writes nothing to the
        ''' output box. Only the eight-argument constructor can set it to True.
        ''' </summary>
        Public boolEmulate As Boolean
    End Structure

    ''' <summary>
    ''' Mutable value-type field. The With blocks in the constructors write into it in place, and
    ''' DoAddMessage also rewrites Var3 and Var4 in it. Instances built from a list item or a
    ''' directory leave every member Nothing or False.
    ''' </summary>
    Private _setVars As SetVars
    ''' <summary>
    ''' Set only by the list-item constructors and read only by DoAdSecurityMessage, for AdsPath and
    ''' AddDomain.DnsDomain. On other instances it is Nothing, so a matching case in that method
    ''' throws inside its Try and the error goes to ErrControl.
    ''' </summary>
    Private ReadOnly _itemX As myListViewItem
    ''' <summary>
    ''' Set only by the DirectoryInfo constructors and read only by DoFsSecurityMessage through
    ''' FullName. On other instances it is Nothing, so a matching case there ends in its catch
    ''' block.
    ''' </summary>
    Private ReadOnly _itemY As IO.DirectoryInfo
    ''' <summary>
    ''' Read only by the owner-change cases (11006 and 12006), where it is passed ahead of
    ''' strRuleOrOwner. Constructors that take no owner name leave it String.Empty.
    ''' </summary>
    Private ReadOnly _strOwnerName As String = String.Empty

    ''' <summary>
    ''' Use this form or the next one for DoAdSecurityMessage. _setVars keeps its default values
    ''' here.
    ''' </summary>
    Public Sub New(ByVal slItem As myListViewItem)
        _itemX = slItem
    End Sub

    ''' <param name="strOwnerName">String</param>
    Public Sub New(ByVal slItem As myListViewItem, _
                   ByVal strOwnerName As String)
        _itemX = slItem
        _strOwnerName = strOwnerName
    End Sub

    ''' <summary>
    ''' Use this form or the next one for DoFsSecurityMessage. Neither of them touches _setVars or
    ''' _itemX.
    ''' </summary>
    Public Sub New(ByVal sDirInfo As IO.DirectoryInfo)
        _itemY = sDirInfo
    End Sub

    ''' <param name="strOwnerName">String</param>
    Public Sub New(ByVal sDirInfo As IO.DirectoryInfo, _
                   ByVal strOwnerName As String)
        _itemY = sDirInfo
        _strOwnerName = strOwnerName
    End Sub

#Region "Constructors for Messaging"
    ''' <summary>
    ''' With this constructor, the listviewitem or the directoryinfo variable will be set to nothing.
    ''' </summary>
    Public Sub New(ByVal strVar1 As String, _
                   ByVal strType As String)
        ' Only Var1 and Type carry caller data. Var6 and Var7 are not assigned, so they stay
        ' Nothing.
        With _setVars
            .Var1 = strVar1
            .Var2 = String.Empty
            .Var3 = String.Empty
            .Var4 = String.Empty
            .Var5 = String.Empty
            .Type = strType
            .DnsDomain = String.Empty
            .boolEmulate = False
        End With
    End Sub
    ''' <summary>
    ''' With this constructor, the listviewitem or the directoryinfo variable will be set to nothing.
    ''' </summary>
    Public Sub New(ByVal strVar1 As String, _
                   ByVal strVar2 As String, _
                   ByVal strType As String)
        ' Var3 and Var4 start empty here. DoAddMessage later replaces them with
        ' Localization.Labels.o before building any text.
        With _setVars
            .Var1 = strVar1
            .Var2 = strVar2
            .Var3 = String.Empty
            .Var4 = String.Empty
            .Var5 = String.Empty
            .Type = strType
            .DnsDomain = String.Empty
            .boolEmulate = False
        End With
    End Sub
    ''' <summary>
    ''' With this constructor, the listviewitem or the directoryinfo variable will be set to nothing.
    ''' </summary>
    Public Sub New(ByVal strVar1 As String, _
                   ByVal strVar2 As String, _
                   ByVal strVar3 As String, _
                   ByVal strType As String)
        ' boolEmulate is not assigned here and keeps the structure default False, so messages
        ' built this way always go to the output box.
        With _setVars
            .Var1 = strVar1
            .Var2 = strVar2
            .Var3 = strVar3
            .Var4 = String.Empty
            .Var5 = String.Empty
            .Type = strType
            .DnsDomain = String.Empty
        End With
    End Sub
    ''' <summary>
    ''' With this constructor, the listviewitem or the directoryinfo variable will be set to nothing.
    ''' </summary>
    Public Sub New(ByVal strVar1 As String, _
                   ByVal strVar2 As String, _
                   ByVal strVar3 As String, _
                   ByVal strVar4 As String, _
                   ByVal strVar5 As String, _
                   ByVal strType As String, _
                   ByVal strDnsDomain As String)

        ' Fills Var1 to Var5 and DnsDomain, which most DoAddMessage cases read. Emulation stays
        ' off because boolEmulate keeps its default.
        With _setVars
            .Var1 = strVar1
            .Var2 = strVar2
            .Var3 = strVar3
            .Var4 = strVar4
            .Var5 = strVar5
            .Type = strType
            .DnsDomain = strDnsDomain
        End With
    End Sub
    ''' <summary>
    ''' With this constructor, the listviewitem or the directoryinfo variable will be set to nothing.
    ''' </summary>
    Public Sub New(ByVal strVar1 As String, _
                   ByVal strVar2 As String, _
                   ByVal strVar3 As String, _
                   ByVal strVar4 As String, _
                   ByVal strVar5 As String, _
                   ByVal strVar6 As String, _
                   ByVal strVar7 As String, _
                   ByVal strType As String, _
                   ByVal strDnsDomain As String)
        ' The only constructor that fills Var6 and Var7, which the Text44 case (5011) needs. The
        ' other cases ignore them.
        With _setVars
            .Var1 = strVar1
            .Var2 = strVar2
            .Var3 = strVar3
            .Var4 = strVar4
            .Var5 = strVar5
            .Var6 = strVar6
            .Var7 = strVar7
            .Type = strType
            .DnsDomain = strDnsDomain
        End With
    End Sub

    ''' <summary>
    ''' With this constructor, the listviewitem or the directoryinfo variable will be set to nothing.
    ''' </summary>
    ''' <param name="sBoolEmulate">boolean</param>
    Public Sub New(ByVal strVar1 As String, _
                   ByVal strVar2 As String, _
                   ByVal strVar3 As String, _
                   ByVal strVar4 As String, _
                   ByVal strVar5 As String, _
                   ByVal strType As String, _
                   ByVal strDnsDomain As String, _
                   ByVal sBoolEmulate As Boolean)
        ' The only constructor that can turn on boolEmulate. That sends DoAddMessage output to
        ' DefaultCache instead of Cache10 and the output box.
        With _setVars
            .Var1 = strVar1
            .Var2 = strVar2
            .Var3 = strVar3
            .Var4 = strVar4
            .Var5 = strVar5
            .Type = strType
            .DnsDomain = strDnsDomain
            .boolEmulate = sBoolEmulate
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Add information about Active Directory-objects
    ''' </summary>
    Public Sub DoAddMessage()
        Try
            ' VB's = treats Nothing as equal to String.Empty, so a missing Var3 or Var4 and an
            ' empty one both become Localization.Labels.o. This runs before the Select Case, so
            ' from/to slots are never blank. It changes _setVars itself, and a second call sees
            ' the replaced values.
            If _setVars.Var3 = String.Empty Then _setVars.Var3 = Localization.Labels.o
            If _setVars.Var4 = String.Empty Then _setVars.Var4 = Localization.Labels.o

            '~~~~~~~~~~
            ' eventtype:
            '~~~~~~~~~~
            Dim strEventMsg As String = String.Empty
            ' Every case keeps Information except Text53 and Text37, which switch to Warning.
            Dim et As EventLogEntryType = EventLogEntryType.Information
            ' Stays 0 when Type matches no case, or when the sub-test in Text05, Text25 or Text47
            ' matches neither branch. The message then stays empty.
            Dim eid As Integer = 0

            ' Cases are compared by string value with localized table texts, so Type must be
            ' exactly the same text. Select Case takes the first matching case, which matters only
            ' if two table texts are equal.
            Select Case _setVars.Type
                'User
                Case Localization.StringTableOne.Text01
                    ' Var5 goes through ReturnObject to turn an object type into its display name.
                    ' Text07 (1008) builds the same text, so only the event ID tells the two
                    ' apart.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceofhasbeenchangedfromtoindomain(_setVars.Var1, _
                                                                                            ReturnObject(_setVars.Var5), _
                                                                                            _setVars.Var2, _
                                                                                            _setVars.Var3, _
                                                                                            _setVars.Var4, _
                                                                                            _setVars.DnsDomain)
                    eid = 1001
                Case Localization.StringTableOne.Text02
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjecthasbeendeletedfromindomain(ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.Var3, _setVars.DnsDomain)
                    eid = 1002
                Case Localization.StringTableOne.Text03
                    ' Var3 and Var4 fill the from and to slots, so after the defaulting above a
                    ' missing one shows Localization.Labels.o.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjecthasbeenmovedfromtoindomain(ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 1003
                Case Localization.StringTableOne.Text04
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfacePasswordofhasbeenresetindomain(ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.DnsDomain)
                    eid = 1004
                Case Localization.StringTableOne.Text05
                    ' Var4 holds a Boolean as text. Both sides are lowercased, so "True", "TRUE"
                    ' and "true" all pick the disabled message (1005), and likewise False picks
                    ' 1006. Any other text leaves eid 0 and the message empty.
                    If _setVars.Var4.ToLower(CultureInfo.CurrentCulture) = Boolean.TrueString.ToLower(CultureInfo.CurrentCulture) Then
                        strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjecthasbeendisabledindomain(ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.DnsDomain)
                        eid = 1005
                    ElseIf _setVars.Var4.ToLower(CultureInfo.CurrentCulture) = Boolean.FalseString.ToLower(CultureInfo.CurrentCulture) Then
                        strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjecthasbeenenabledindomain(ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.DnsDomain)
                        eid = 1006
                    End If
                Case Localization.StringTableOne.Text06
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjecthasbeencreatedindomain(ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.Var3, _setVars.DnsDomain)
                    eid = 1007
                Case Localization.StringTableOne.Text07
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceofhasbeenchangedfromtoindomain(_setVars.Var1, ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 1008
                Case Localization.StringTableOne.Text08
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjecthasbeenrestoredindomain(ReturnObject(_setVars.Var5), _setVars.Var2, _setVars.Var3, _setVars.DnsDomain)
                    eid = 1009

                    'Process
                    '-------
                Case Localization.StringTableOne.Text09
                    ' Arguments are passed in the order Var4, Var1, Var3, Var2, and Text12 uses
                    ' the same order. Callers must place values by the slot each call reads, not
                    ' by Var number.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjectonhasbeenindomain(_setVars.Var4, _setVars.Var1, _setVars.Var3, _setVars.Var2, _setVars.DnsDomain)
                    eid = 2001
                Case Localization.StringTableOne.Text10
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceStartModeofonhasbeenchangedfromtoindomain(_setVars.Var1, _setVars.Var2, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 2002
                Case Localization.StringTableOne.Text35
                    ' Unlike Text02, this delete message takes Var2 and Var3 without an object
                    ' type from ReturnObject.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjecthasbeendeletedindomain(_setVars.Var2, _setVars.Var3, _setVars.DnsDomain)
                    eid = 2003
                Case Localization.StringTableOne.Text12
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjectonhasbeensettoindomain(_setVars.Var4, _setVars.Var1, _setVars.Var3, _setVars.Var2, _setVars.DnsDomain)
                    eid = 2004
                Case Localization.StringTableOne.Text36
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceObjectonhasbeencreatedindomain(_setVars.Var1, _setVars.Var2, _setVars.DnsDomain)
                    eid = 2005
                Case Localization.StringTableOne.Text11
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceCommandlineofonhasbeenchangedfromtoindomain(_setVars.Var1, _setVars.Var2, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 2006

                    ' Add local settings
                    '-------------------
                Case Localization.StringTableOne.Text14
                    ' Passed as Var1, Var3, Var2, so the template's second slot takes Var3. Text38
                    ' (3002) uses the same order.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceProcesswithprocessIDhasbeencreatedonindomain(_setVars.Var1, _setVars.Var3, _setVars.Var2, _setVars.DnsDomain)
                    eid = 3001
                Case Localization.StringTableOne.Text38
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceProcesswithprocessIDonhasbeenterminatedindomain(_setVars.Var1, _setVars.Var3, _setVars.Var2, _setVars.DnsDomain)
                    eid = 3002
                Case Localization.StringTableOne.Text15
                    ' Var5 is passed as-is in the second slot here, not through ReturnObject.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfacePriorityofprocesswithprocessIDonhasbeenchangedfromtoindomain(_setVars.Var1, _setVars.Var5, _setVars.Var2, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 3003
                Case Localization.StringTableOne.Text39
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRegistrykeyhasbeencreatedonindomain(_setVars.Var2, _setVars.Var1, _setVars.DnsDomain)
                    eid = 4001
                Case Localization.StringTableOne.Text16
                    ' Slot order is Var2, Var1, Var4, Var3, and it must match where the caller put
                    ' each value.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRegistrykeyonhasbeensetfromtoindomain(_setVars.Var2, _setVars.Var1, _setVars.Var4, _setVars.Var3, _setVars.DnsDomain)
                    eid = 4002
                Case Localization.StringTableOne.Text40
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRegistryValueonhasbeenaddedtoindomain(_setVars.Var3, _setVars.Var1, _setVars.Var2, _setVars.DnsDomain)
                    eid = 4003
                Case Localization.StringTableOne.Text17
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRegistryValueonhasbeendeletedindomain(_setVars.Var1, _setVars.Var2, _setVars.DnsDomain)
                    eid = 4004

                Case Localization.StringTableOne.Text41
                    ' The 5xxx file messages other than 5004, 5005 and 5011 take no DnsDomain, so
                    ' a domain passed to the constructor is ignored for them.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceFilecopiedfromto(_setVars.Var1, _setVars.Var2)
                    eid = 5001
                Case Localization.StringTableOne.Text18
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceSaveddatatofile(_setVars.Var1)
                    eid = 5002
                Case Localization.StringTableOne.Text42
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceFiledeletedfrom(_setVars.Var1)
                    eid = 5003
                Case Localization.StringTableOne.Text19
                    ' Slots are filled from Var3, Var2, Var1, Var4 in that order.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceShareoncomputerondirectorywithpathhasbeencreatedindomain(_setVars.Var3, _setVars.Var2, _setVars.Var1, _setVars.Var4, _setVars.DnsDomain)
                    eid = 5004
                Case Localization.StringTableOne.Text20
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceShareoncomputerondirectorywithpathhasbeendeletedindomain(_setVars.Var1, _setVars.Var2, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 5005
                Case Localization.StringTableOne.Text21
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceDirectoryhasbeencreatedoncomputer(_setVars.Var1, _setVars.Var2, _setVars.Var3)
                    eid = 5006
                Case Localization.StringTableOne.Text45
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceDirectoryhasbeendeletedFromComputer(_setVars.Var1, _setVars.Var2, _setVars.Var3)
                    eid = 5007
                Case Localization.StringTableOne.Text22
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceDatahasbeenwrittentofileoncomputer(_setVars.Var1, _setVars.Var2)
                    eid = 5008
                Case Localization.StringTableOne.Text46
                    ' Same template as Text21 (5006). The event ID 5009 is what tells the two
                    ' apart.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceDirectoryhasbeencreatedoncomputer(_setVars.Var1, _setVars.Var2, _setVars.Var3)
                    eid = 5009
                Case Localization.StringTableOne.Text23
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceDatacopiedfromto(_setVars.Var1, _setVars.Var2)
                    eid = 5010
                Case Localization.StringTableOne.Text44
                    ' Needs Var6 and Var7, which only the nine-argument constructor fills. From
                    ' any other constructor those two arguments are Nothing.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceSharePropsInDomain(_setVars.Var1, _setVars.Var2, _setVars.Var3, _setVars.Var4, _setVars.Var5, _setVars.Var6, _setVars.Var7, _setVars.DnsDomain)
                    eid = 5011

                    ' Lokaal beleid
                    '--------------
                Case Localization.StringTableOne.Text47
                    ' Var3 chooses the direction: equal to Text57 gives the added message (6001),
                    ' and equal to Text34 gives the removed one (6002). Any other value, including
                    ' Labels.o from the defaulting above, leaves eid 0.
                    If _setVars.Var3 = Localization.StringTableOne.Text57 Then
                        strEventMsg = Localization.LocalizedStrings2.strFrInterfaceAddedtooncomputerindomain(_setVars.Var4, _setVars.Var2, _setVars.Var1, _setVars.DnsDomain)
                        eid = 6001
                    ElseIf _setVars.Var3 = Localization.StringTableOne.Text34 Then
                        strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRemovedfromoncomputerindomain(_setVars.Var4, _setVars.Var2, _setVars.Var1, _setVars.DnsDomain)
                        eid = 6002
                    End If

                    ' Extra local group information
                    '------------------------------
                Case Localization.StringTableOne.Text24
                    ' Var5 fills the third slot, between Var2 and Var3. Text50 (7007) builds the
                    ' same text, so only the ID differs.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceofonhasbeenchangedfromtoindomain(_setVars.Var1, _setVars.Var2, _setVars.Var5, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 7001
                Case Localization.StringTableOne.Text48
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfacehasbeendeletedonindomain(_setVars.Var3, _setVars.Var2, _setVars.Var1, _setVars.DnsDomain)
                    eid = 7002
                Case Localization.StringTableOne.Text25
                    ' Same lowercased Boolean test as Text05, producing 7003 for true and 7004 for
                    ' false.
                    If _setVars.Var4.ToLower(CultureInfo.CurrentCulture) = Boolean.TrueString.ToLower(CultureInfo.CurrentCulture) Then
                        strEventMsg = Localization.LocalizedStrings2.strFrInterfaceonhasbeendisabledindomain(_setVars.Var2, _setVars.Var1, _setVars.DnsDomain)
                        eid = 7003
                    ElseIf _setVars.Var4.ToLower(CultureInfo.CurrentCulture) = Boolean.FalseString.ToLower(CultureInfo.CurrentCulture) Then
                        strEventMsg = Localization.LocalizedStrings2.strFrInterfaceonhasbeenenabledindomain(_setVars.Var2, _setVars.Var1, _setVars.DnsDomain)
                        eid = 7004
                    End If
                Case Localization.StringTableOne.Text26
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfacePasswordofonhasbeenresetindomain(_setVars.Var2, _setVars.Var1, _setVars.DnsDomain)
                    eid = 7005
                Case Localization.StringTableOne.Text49
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfacehasbeencreatedonindomain(_setVars.Var2, _setVars.Var3, _setVars.DnsDomain)
                    eid = 7006
                Case Localization.StringTableOne.Text50
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceofonhasbeenchangedfromtoindomain(_setVars.Var1, _setVars.Var2, _setVars.Var5, _setVars.Var3, _setVars.Var4, _setVars.DnsDomain)
                    eid = 7007

                    ' EventLog creation
                    '------------------
                Case Localization.StringTableOne.Text27
                    ' Var1 to Var3 are passed in order. No domain is added to the 8xxx event-log
                    ' messages.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceEventViewerLogFilesizeonhasbeenchangedfromtoKB(_setVars.Var1, _setVars.Var2, _setVars.Var3)
                    eid = 8001
                Case Localization.StringTableOne.Text51
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceEventViewerLogFileonhasbeenmergedwithEventViewerLogFileon(_setVars.Var1, _setVars.Var2)
                    eid = 8002
                Case Localization.StringTableOne.Text28
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceEventViewerLogFileonhasbeencleared(_setVars.Var1)
                    eid = 8003
                Case Localization.StringTableOne.Text52
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceEventViewerLogFileonhasbeendeleted(_setVars.Var1)
                    eid = 8004
                Case Localization.StringTableOne.Text29
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceEventViewerLogFileonhasbeencreated(_setVars.Var1)
                    eid = 8005

                Case Localization.StringTableOne.Text53
                    ' Var1 is run through a new ConvertNaming instance twice to fill both the
                    ' first and the fifth slots. The fourth slot is the Identifier of an AddProp
                    ' built from strFrAdName.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfacecouldnotbemadeofbecausedoesnotexistinsubtree( _
                                        New ConvertNaming().GetNameFromDomainNamePlusName(_setVars.Var1), _
                                        _setVars.Var2, _
                                        _setVars.Var3, _
                                        New AddProp(Localization.LocalizedStrings.strFrAdName).Identifier, _
                                        New ConvertNaming().GetNameFromDomainNamePlusName(_setVars.Var1), _
                                        _setVars.DnsDomain)
                    ' Only the severity changes here. The category lookup below treats 10001 like
                    ' any other ID.
                    et = EventLogEntryType.Warning
                    eid = 10001
                Case Localization.StringTableOne.Text37
                    ' Passed as Var4, Var1, Var3, without DnsDomain.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceServicehasbeensettoanunknownstate(_setVars.Var4, _setVars.Var1, _setVars.Var3)
                    et = EventLogEntryType.Warning
                    eid = 10002
            End Select

            'Add eventcategory to eventmessage
            For Each aecCat As AddEventCategory In Arrs.ArrEventCategories
                ' Linear search for the first category whose EventID equals eid. The message
                ' becomes OutputPrefix, then the category, then CommaSpace, then the message. If
                ' no category matches, including for eid 0, the message stays unprefixed.
                If aecCat.EventID = eid Then

                    ' Add information
                    strEventMsg = Localization.StringResources2.OutputPrefix & aecCat.Category & Localization.StringResources2.CommaSpace & strEventMsg

                    Exit For
                End If
            Next
            'For small bug
            If IsUnchangedMessage(strEventMsg) Then Exit Sub

            ' Emulated runs only record the message in DefaultCache. The live branch records it in
            ' Cache10 unless IsNoEventViewer is set, and shows it in the output box.
            If _setVars.boolEmulate Then
                Localization.ListCaches.DefaultCache.Add(New AddMessage(strEventMsg, et, eid))
            Else
                If Not _setVars.IsNoEventViewer Then Localization.ListCaches.Cache10.Add(New AddMessage(strEventMsg, et, eid))
                Dim write As New WriteOutput
                ' Shows the Message of a freshly built AddMessage rather than strEventMsg
                ' directly, unlike the two security methods.
                write.WriteToOutputBox(New AddMessage(strEventMsg, et, eid).Message)
            End If
        Catch ex As Exception
            ' Any exception while building or dispatching is passed to ErrControl. Nothing is
            ' rethrown, so the caller cannot tell that the message was not recorded.
            Dim err As New ErrControl(ex)
            err.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Adding information to the listview and the errorlog
    ''' ( Active Directory permissions )
    ''' </summary>
    Public Sub DoAdSecurityMessage(ByVal strRuleOrOwner As String, _
                                   ByVal strType As String)
        ' Reads _itemX, so the instance must be built with a myListViewItem. strRuleOrOwner is the
        ' rule text for Text30 and Text54 and the new owner for Text56, and the inheritance cases
        ' ignore it.
        Try
            '~~~~~~~~~~
            ' eventtype
            '~~~~~~~~~~
            Dim strEventMsg As String = String.Empty
            Dim et As EventLogEntryType = EventLogEntryType.Information
            Dim eid As Integer = 0

            Select Case strType
                ' The type keys Text30, 54, 31, 55, 32, 56 and 33 are shared with
                ' DoFsSecurityMessage. Only the ID range (11xxx here, 12xxx there) and the object
                ' described differ.
                Case Localization.StringTableOne.Text30
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRulehasbeenaddedtoindomain(strRuleOrOwner, _itemX.AdsPath, _itemX.AddDomain.DnsDomain)
                    eid = 11001
                Case Localization.StringTableOne.Text54
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRulehasbeenremovedfromindomain(strRuleOrOwner, _itemX.AdsPath, _itemX.AddDomain.DnsDomain)
                    eid = 11002
                Case Localization.StringTableOne.Text31
                    ' Text33 builds this same restored-inheritance text, and only 11003 versus
                    ' 11007 tells them apart.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetoindomainhasbeenrestored(_itemX.AdsPath, _itemX.AddDomain.DnsDomain)
                    eid = 11003
                Case Localization.StringTableOne.Text55
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetoindomainhasbeencopied(_itemX.AdsPath, _itemX.AddDomain.DnsDomain)
                    eid = 11004
                Case Localization.StringTableOne.Text32
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetoindomainhasbeenremoved(_itemX.AdsPath, _itemX.AddDomain.DnsDomain)
                    eid = 11005
                Case Localization.StringTableOne.Text56
                    ' _strOwnerName comes from the constructor and comes before strRuleOrOwner.
                    ' When no owner name was given it is String.Empty.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceOwnerofindomainhasbeenchangedfromto(_itemX.AdsPath, _itemX.AddDomain.DnsDomain, _strOwnerName, strRuleOrOwner)
                    eid = 11006
                Case Localization.StringTableOne.Text33
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetoindomainhasbeenrestored(_itemX.AdsPath, _itemX.AddDomain.DnsDomain)
                    eid = 11007
            End Select

            'Add eventcategory to eventmessage
            For Each aecCat As AddEventCategory In Arrs.ArrEventCategories
                ' Same category prefixing as in DoAddMessage. A type key that matches no case
                ' leaves eid 0 and an empty message.
                If aecCat.EventID = eid Then

                    ' Add information
                    strEventMsg = Localization.StringResources2.OutputPrefix & aecCat.Category & Localization.StringResources2.CommaSpace & strEventMsg

                    Exit For
                End If
            Next
            'For small bug
            If IsUnchangedMessage(strEventMsg) Then Exit Sub

            ' No emulation or IsNoEventViewer check happens here, so every message that is kept
            ' goes to both Cache10 and the output box, always with Information severity.
            Localization.ListCaches.Cache10.Add(New AddMessage(strEventMsg, et, eid))
            Dim write As New WriteOutput
            write.WriteToOutputBox(strEventMsg)
        Catch ex As Exception
            Dim err As New ErrControl(ex)
            err.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Adding information to the listview and the errorlog
    ''' ( Filesystem permissions )
    ''' </summary>
    Public Sub DoFsSecurityMessage(ByVal strRuleOrOwner As String, _
                                   ByVal strType As String)
        ' Same flow as DoAdSecurityMessage, but it describes _itemY.FullName, so the instance must
        ' be built from a DirectoryInfo. No domain appears in these texts.
        Try
            '~~~~~~~~~~
            ' eventtype
            '~~~~~~~~~~
            Dim strEventMsg As String = String.Empty
            Dim et As EventLogEntryType = EventLogEntryType.Information
            Dim eid As Integer = 0

            Select Case strType
                Case Localization.StringTableOne.Text30
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRulehasbeenaddedto(strRuleOrOwner, _itemY.FullName)
                    eid = 12001
                Case Localization.StringTableOne.Text54
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceRulehasbeenremovedfrom(strRuleOrOwner, _itemY.FullName)
                    eid = 12002
                Case Localization.StringTableOne.Text31
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetohasbeenrestored(_itemY.FullName)
                    eid = 12003
                Case Localization.StringTableOne.Text55
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetohasbeencopied(_itemY.FullName)
                    eid = 12004
                Case Localization.StringTableOne.Text32
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetohasbeenremoved(_itemY.FullName)
                    eid = 12005
                Case Localization.StringTableOne.Text56
                    ' Owner change: _strOwnerName goes first, then strRuleOrOwner.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceOwnerofhasbeenchangedfromto(_itemY.FullName, _strOwnerName, strRuleOrOwner)
                    eid = 12006
                Case Localization.StringTableOne.Text33
                    ' Same text as Text31 (12003), kept apart only by ID 12007.
                    strEventMsg = Localization.LocalizedStrings2.strFrInterfaceInheritancetohasbeenrestored(_itemY.FullName)
                    eid = 12007
            End Select

            'Add eventcategory to eventmessage
            For Each aecCat As AddEventCategory In Arrs.ArrEventCategories
                If aecCat.EventID = eid Then

                    ' Add information
                    strEventMsg = Localization.StringResources2.OutputPrefix & aecCat.Category & Localization.StringResources2.CommaSpace & strEventMsg

                    Exit For
                End If
            Next
            'For small bug
            If IsUnchangedMessage(strEventMsg) Then Exit Sub

            Localization.ListCaches.Cache10.Add(New AddMessage(strEventMsg, et, eid))
            Dim write As New WriteOutput
            write.WriteToOutputBox(strEventMsg)
        Catch ex As Exception
            Dim err As New ErrControl(ex)
            err.FormErCon()
        End Try
    End Sub

    ''' <summary>
    ''' Return the right objectType (computers)
    ''' </summary>
    ''' <returns>string</returns>
    Private Shared Function ReturnObject(ByVal strObjectType As String) As String
        Try
            ' Linear case-insensitive search of Arrs.ArrObjectTypes by PropName. The first hit
            ' returns its PopName in lower case. With no hit, the loop finishes and the input is
            ' returned unchanged, keeping its original casing.
            For Each dObjType As AddAdTypes In Arrs.ArrObjectTypes
                If dObjType.PropName.ToLower(CultureInfo.CurrentCulture) = strObjectType.ToLower(CultureInfo.CurrentCulture) Then
                    Return dObjType.PopName.ToLower(CultureInfo.CurrentCulture)
                End If
            Next
            'if not object with strange object
            Return strObjectType

            'Error handling
        Catch ex As Exception
            ' On any exception the error is reported and the input is returned as it came in, so
            ' the message that called this can still be built.
            Dim err As New ErrControl(ex)
            err.FormErCon()
            'else no object
            Return strObjectType
        End Try
    End Function

    ''' <summary>
    ''' Should this message be skipped
    ''' </summary>
    ''' <param name="strMessage">string</param>
    ''' <returns>boolean</returns>
    Private Function IsUnchangedMessage(ByVal strMessage As String) As Boolean
        ' Lowercases the whole message and checks it for any of four localized phrases. Or
        ' evaluates all four Contains calls, and one match is enough. If none matches, the
        ' function ends without a Return and VB yields the Boolean default False.
        If strMessage.ToLower(CultureInfo.CurrentCulture).Contains(Localization.LocalizedStrings2.strFrInterfaceNothingToNothing) _
            Or _
           strMessage.ToLower(CultureInfo.CurrentCulture).Contains(Localization.LocalizedStrings2.strFrInterfaceNeverToNever) _
            Or _
           strMessage.ToLower(CultureInfo.CurrentCulture).Contains(Localization.LocalizedStrings2.strFrInterfaceFalseToFalse) _
            Or _
           strMessage.ToLower(CultureInfo.CurrentCulture).Contains(Localization.LocalizedStrings2.strFrInterfaceTrueToTrue) _
        Then Return True
    End Function
End Class
End Namespace

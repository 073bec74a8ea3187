' Supplies the interface texts for ping and name-resolution results, connection outcomes, service
' installation, lookups and input-row validation, each as a read-only property. Every getter tests
' Helpers.AppHelper.IsDutchInterface at the moment it is read and returns either one of two
' StringTable entries or a concatenation of StringTable fragments with caller arguments,
' object-type words or other values. Nothing is cached, so a change of that flag takes effect on
' the next read without any reset. The properties keep no state of their own and can be read in
' any order.
Option Explicit On
Option Strict On

Namespace Localization

Partial Friend Module InterfaceStrings

#Region "Whole program - Constant texts"

#Region "MsgBox prompts and other strings to the screen - Interface language strings"

    ''' <summary>
    ''' This getter shows the pattern the whole module follows: when IsDutchInterface is True the
    ''' first entry (php) is returned, otherwise the second (phq). Writing True = flag gives the
    ''' same result as testing the flag directly.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUp() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.php()
            Else
                Return StringTable.phq()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This is the counterpart of strFrInterfaceUp and is chosen the same way, from phn or pho.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDown() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.phn()
            Else
                Return StringTable.pho()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceRPCserverisunavailable() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.phl()
            Else
                Return StringTable.phm()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The caller's text comes first and the table entry is appended directly after it, so any
    ''' space between them must be part of phj or phk. For example, "15" yields "15" followed by the
    ''' chosen suffix, and a Nothing argument yields only the suffix.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNumberOfMinutes(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return strText1 & StringTable.phj()
            Else
                Return strText1 & StringTable.phk()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfacegenerated() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.phh()
            Else
                Return StringTable.phi()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Pieces are joined in a fixed order. For arguments a to f the first branch builds pgz, a,
    ''' llt, b, c, lny, d, phd, e, phe, f, ozh. The b and c arguments are joined with nothing
    ''' between them. llt, lny and ozh are shared by both branches, so editing them changes both
    ''' languages.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowUserPrincipalNameAlreadyExists(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String, ByVal strText4 As String, ByVal strText5 As String, ByVal strText6 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgz() & strText1 & StringTable.llt() & strText2 & strText3 & StringTable.lny() & strText4 & StringTable.phd() & strText5 & StringTable.phe() & strText6 & StringTable.ozh()
            Else
                Return StringTable.phb() & strText1 & StringTable.llt() & strText2 & strText3 & StringTable.lny() & strText4 & StringTable.phf() & strText5 & StringTable.phg() & strText6 & StringTable.ozh()
            End If
        End Get
    End Property

    ''' <summary>
    ''' This uses the same opening skeleton as the row message above (pgz or phb, then llt and lny)
    ''' but takes three arguments and ends with pha or phc. Shared entries changed for one message
    ''' also change the other.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceOnrowcontainsasymbolthatsnotallowed(ByVal strText1 As String, ByVal strText2 As String, ByVal strText3 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgz() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.pha()
            Else
                Return StringTable.phb() & strText1 & StringTable.llt() & strText2 & StringTable.lny() & strText3 & StringTable.phc()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the connector between the two arguments depends on the language; kin and kfy wrap the
    ''' text in both branches.
    ''' </summary>
    Public ReadOnly Property strFrInterfacedoesnotexistonpartition(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kin() & strText1 & StringTable.pgx() & strText2 & StringTable.kfy()
            Else
                Return StringTable.kin() & strText1 & StringTable.pgy() & strText2 & StringTable.kfy()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The object-type word is read from ObjectTypeStrings each time, so the text depends on what
    ''' that property returns at the moment of the call. The domain argument is placed last, just
    ''' before ozh.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceObjectdoesnotexistindomain(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgt() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.pgu() & strText1 & StringTable.ozh()
            Else
                Return StringTable.pgv() & ObjectTypeStrings.strFrPopularObjTypeObject & StringTable.pgw() & strText1 & StringTable.ozh()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNoSam() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgr()
            Else
                Return StringTable.pgs()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNotSet() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgp()
            Else
                Return StringTable.pgq()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceFoundNothing() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgn()
            Else
                Return StringTable.pgo()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceFoldersnamedafterthelistedusers(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                ' The leading empty string does not change the result. The last object-type word
                ' comes from PopularObjectTypes rather than ObjectTypeStrings, and pie sits after
                ' strText1 in both branches, so the two branches differ only in their other
                ' connectors.
                Return "" & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.pic() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.pid() & strText1 & StringTable.pie() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pif() & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.pig() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.pih()
            Else
                Return "" & ObjectTypeStrings.strFrPopularObjTypeFolders & StringTable.pii() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.pij() & strText1 & StringTable.pie() & ObjectTypeStrings.strFrPopularObjTypeFile & StringTable.pik() & ObjectTypeStrings.strFrPopularObjTypePrintQueues & StringTable.pil() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.pim()
            End If
        End Get
    End Property

    ''' <summary>
    ''' AppConstants.hgq is inserted between the closing fragments in both branches, so its value
    ''' appears unchanged whichever language is chosen.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDomainisExchangeEnabledbutyoudonothavesufficientrights(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.phw() & strText1 & StringTable.phx() & _
                   AppConstants.hgq & StringTable.phy()
            Else
                Return StringTable.phz() & strText1 & StringTable.pia() & _
                   AppConstants.hgq & StringTable.pib()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The profile-group word and lny frame strText2 in both branches. The endings differ: the
    ''' first branch closes with pht and the other with the shared ozh.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceThepropertiesofcannotbeadjustedorretrievedduetoaccessrestrictionswhichhavebeensetbyprofile(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.phr() & strText1 & StringTable.phs() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.lny() & strText2 & StringTable.pht()
            Else
                Return StringTable.phu() & strText1 & StringTable.phv() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & StringTable.lny() & strText2 & StringTable.ozh()
            End If
        End Get
    End Property

#Region "ServiceControl"

    ''' <summary>
    ''' The four service messages take no arguments and are plain two-way selections, so each one's
    ''' texts can be edited in StringTable alone.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceServiceIsAlreadyInstalled() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgl()
            Else
                Return StringTable.pgm()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceServiceIsInstalled() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgj()
            Else
                Return StringTable.pgk()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceServiceIsAdjusted() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgh()
            Else
                Return StringTable.pgi()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceServiceIsRemoved() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgf()
            Else
                Return StringTable.pgg()
            End If
        End Get
    End Property

#End Region

#Region "Retrieve data"
    ''' <summary>
    ''' The lookup and connection texts in this region are fixed strings with no arguments, suited
    ''' to status columns or message boxes that show a single outcome.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceFound() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgd()
            Else
                Return StringTable.pge()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNotFoundInAnyDomain() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pgb()
            Else
                Return StringTable.pgc()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceComputerNotFound() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfz()
            Else
                Return StringTable.pga()
            End If
        End Get
    End Property


    ''' <summary>
    ''' The connected variants that follow differ only in the entry they return. The caller picks
    ''' whichever one matches the route that reached the host: plain, NetBIOS, AD DNS host name or
    ''' IP address.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceConnected() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfx()
            Else
                Return StringTable.pfy()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceConnectedOnNetbios() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfv()
            Else
                Return StringTable.pfw()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceConnectedOnAdDNsHostName() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pft()
            Else
                Return StringTable.pfu()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceConnectedOnIpAddress() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfr()
            Else
                Return StringTable.pfs()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The two prohibited-destination texts are separate properties, so a caller can tell a blocked
    ''' network apart from a blocked destination.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceDestinationNetworkProhibited() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfp()
            Else
                Return StringTable.pfq()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceDestinationProhibited() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfn()
            Else
                Return StringTable.pfo()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The no-reply, unknown ping error and unknown DNS error texts are separate entries, letting
    ''' callers report each failure kind with its own wording.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoPingReply() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfl()
            Else
                Return StringTable.pfm()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUnknownPingError() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfj()
            Else
                Return StringTable.pfk()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceUnknownDNSError() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfh()
            Else
                Return StringTable.pfi()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceHostUnreachable() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pff()
            Else
                Return StringTable.pfg()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceNotRetrieved() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfd()
            Else
                Return StringTable.pfe()
            End If
        End Get
    End Property

    ''' <summary>
    ''' In the non-Dutch branch this text comes from StringTable.nal rather than from a pf-named
    ''' entry like its neighbours, so that is where its wording is changed.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceUnknown() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pfc()
            Else
                Return StringTable.nal()
            End If
        End Get
    End Property


#End Region

    ''' <summary>
    ''' The file object-type word is placed between two fragments and read at call time, like the
    ''' other embedded object-type words.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceNoCopyLogfileOntoItself() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pey() & _
                   ObjectTypeStrings.strFrPopularObjTypeFile & _
                   StringTable.pez()
            Else
                Return StringTable.pfa() & _
                   ObjectTypeStrings.strFrPopularObjTypeFile & _
                   StringTable.pfb()
            End If
        End Get
    End Property

    Public ReadOnly Property strFrInterfaceRequestTimedOut() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pew()
            Else
                Return StringTable.pex()
            End If
        End Get
    End Property

    ''' <summary>
    ''' The result includes AppUser.User and the current local time from DateTime.Now.ToString,
    ''' which uses the current culture's default date and time format. Each read builds a new
    ''' timestamp, so two reads a second apart differ; keep the returned string if the same heading
    ''' must appear more than once. The branches differ in their fragments, pet and peu or pev and
    ''' pae.
    ''' </summary>
    Public ReadOnly Property strFrInterfaceMessageFrom() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.pet() & _
                     Helpers.AppHelper.AppUser.User & StringTable.peu() & DateTime.Now.ToString
            Else
                Return StringTable.pev() & _
                   Helpers.AppHelper.AppUser.User & StringTable.pae() & DateTime.Now.ToString
            End If
        End Get
    End Property

#End Region

#End Region


End Module
End Namespace

' Builds localized window and list titles by joining fragments returned by StringTable with
' object-type names from ObjectTypeStrings, PopularObjectTypes, WmiObjectTypes and
' LocalizedStrings, plus text the caller passes in, usually a container, domain or computer name.
' Every property reads Helpers.AppHelper.IsDutchInterface inside its Get and picks one of two
' fragment sets, so each call follows the flag's current value and nothing is cached between
' calls. Most titles share one shape: an opening fragment, a type name, a connector fragment, the
' caller's text, then the closer kin(). Several names are overloaded, with a parameterless form
' that returns the same kind of title without the caller's text.
Namespace Localization
Partial Friend Module InterfaceStrings2

#Region "Interface String Properties"
#Region "Launch String Properties"
#Region "Interface Packages"

    ''' <summary>
    ''' Both branches share the trusted-domain type name and the kin() closer; only the opening and
    ''' the connector around the type name differ, rtr()/rts() against rtt()/pmj(). For strText1 =
    ''' "corp" the result is opening, type name, connector, "corp", kin(), in that order; the
    ''' parentheses only group the first three pieces and leave the order unchanged. If strText1 is
    ''' Nothing, the &amp; operator treats it as an empty string, so the title still builds with the
    ''' connector and kin() meeting directly.
    ''' </summary>
    ReadOnly Property strFrInterfaceImportaSIDfromatrustedDomain(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return (StringTable.rtr() & PopularObjectTypes.strFrPopularObjTypeTrustedDomain & StringTable.rts()) & _
                strText1 & StringTable.kin()
            Else
                Return (StringTable.rtt() & PopularObjectTypes.strFrPopularObjTypeTrustedDomain & StringTable.pmj()) & _
                strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts Helpers.ToolsGeneralHelper.ProductName before the profile-group type name, with
    ''' kjb() between them, and links the type name to strText1 through lny(); the two branches
    ''' differ only in the opening fragment, rpl() against rpm().
    ''' </summary>
    ReadOnly Property strFrInterfacePropertiesofProfile(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rpl() & Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & _
                StringTable.lny() & strText1 & StringTable.kin()
            Else
                Return StringTable.rpm() & Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & _
                StringTable.lny() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Differs from strFrInterfaceCreateaProfilein only in the branch where IsDutchInterface is
    ''' false, which opens with rtq() instead of rtp(); the IsDutchInterface branches of the two
    ''' properties are identical, so both names give the same text when that flag is set.
    ''' </summary>
    ReadOnly Property strFrInterfaceCreateanProfilein(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rtn() & Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & _
                StringTable.rto() & strText1 & StringTable.kin()
            Else
                Return StringTable.rtq() & Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & _
                StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same layout as strFrInterfaceCreateanProfilein: opening, ProductName, kjb(), profile-group
    ''' type name, connector (rto() when IsDutchInterface, rrd() otherwise), strText1, kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceCreateaProfilein(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rtn() & Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & _
                StringTable.rto() & strText1 & StringTable.kin()
            Else
                Return StringTable.rtp() & Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & _
                StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Here strText1 comes second, right after the opening fragment, and the product and type name
    ''' follow it; the tail is the literal "s.]&gt;" in both branches rather than a StringTable
    ''' call, so it does not follow IsDutchInterface and stays the same if the fragment tables
    ''' change.
    ''' </summary>
    ReadOnly Property strFrInterfaceConverttoanProfile(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rtj() & strText1 & StringTable.rtk() & _
                Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "s.]>"
            Else
                Return StringTable.rtl() & strText1 & StringTable.rtm() & _
                Helpers.ToolsGeneralHelper.ProductName & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroup & "s.]>"
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes two caller texts joined by lny(); only the opening fragment, rth() or rti(), follows
    ''' the flag, so strText1 is always placed before strText2 whichever branch runs.
    ''' </summary>
    ReadOnly Property strFrInterfaceBulkModify(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rth() & strText1 & StringTable.lny() & strText2 & StringTable.kin()
            Else
                Return StringTable.rti() & strText1 & StringTable.lny() & strText2 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Inserts ObjectStateFlags.hgq before kjb() and the plural profile-group type name; the
    ''' opening (rrf() or rtg()) and the connector before strText1 (rpn() or rpq()) both change with
    ''' the flag.
    ''' </summary>
    ReadOnly Property strFrInterfaceListofallProfilesunder(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrf() & ObjectStateFlags.hgq & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & StringTable.rpn() & strText1 & StringTable.kin()
            Else
                Return StringTable.rtg() & ObjectStateFlags.hgq & StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeProfileGroups & StringTable.rpq() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
#End Region
    ''' <summary>
    ''' Wraps strText1 and Helpers.AppHelper.SettingSearchDelimiter between three fragments in each
    ''' branch; the delimiter is read on every call, so a changed setting shows up in the next title
    ''' built here without any refresh.
    ''' </summary>
    ReadOnly Property strFrInterfaceEnteraname(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rta() & strText1 & StringTable.rtb() & Helpers.AppHelper.SettingSearchDelimiter & StringTable.rtc()
            Else
                Return StringTable.rtd() & strText1 & StringTable.rte() & Helpers.AppHelper.SettingSearchDelimiter & StringTable.rtf()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Joins two caller texts with rrd(), the same connector that the List...in titles further down
    ''' use before their container text, so changing rrd() alters all of those titles together.
    ''' </summary>
    ReadOnly Property strFrInterfaceScanforin(ByVal strText1 As String, ByVal strText2 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsf() & strText1 & StringTable.rrd() & strText2 & StringTable.kin()
            Else
                Return StringTable.rsg() & strText1 & StringTable.rrd() & strText2 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Overloaded by parameter count: this form embeds strText1 between rsy() or rsz() and kin(),
    ''' while the parameterless strFrInterfaceDistributeRDP further down returns a single fragment
    ''' with no caller text.
    ''' </summary>
    ReadOnly Property strFrInterfaceDistributeRDP(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsy() & strText1 & StringTable.kin()
            Else
                Return StringTable.rsz() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' In the IsDutchInterface branch the closer is rss() instead of kin(), the same pairing
    ''' strFrInterfaceRemoveRDPs uses; the other branch keeps kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceChangeRDPs(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsw() & strText1 & StringTable.rss()
            Else
                Return StringTable.rsx() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Opening fragment, strText1, kin(); only the opening, rsu() or rsv(), depends on the flag.
    ''' </summary>
    ReadOnly Property strFrInterfaceRDPUploadFiles(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsu() & strText1 & StringTable.kin()
            Else
                Return StringTable.rsv() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirrors strFrInterfaceChangeRDPs: rss() closes the IsDutchInterface text and kin() closes
    ''' the other.
    ''' </summary>
    ReadOnly Property strFrInterfaceRemoveRDPs(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsr() & strText1 & StringTable.rss()
            Else
                Return StringTable.rst() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless overload with no concatenation: each branch returns one StringTable fragment
    ''' unchanged.
    ''' </summary>
    ReadOnly Property strFrInterfaceDistributeRDP() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsp()
            Else
                Return StringTable.rsq()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless overload: returns rsn() or rso() as is, with no caller text.
    ''' </summary>
    ReadOnly Property strFrInterfaceChangeRDPs() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsn()
            Else
                Return StringTable.rso()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Parameterless overload: returns rsl() or rsm() as is, with no caller text.
    ''' </summary>
    ReadOnly Property strFrInterfaceRemoveRDPs() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsl()
            Else
                Return StringTable.rsm()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Uses pce() or pcg() as the connector before strText1; the same pair appears in the
    ''' users-and-groups, services, base-services and processes titles below, so changing either
    ''' fragment affects all of them.
    ''' </summary>
    ReadOnly Property strFrInterfaceShareSubfolders(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsj() & ObjectTypeStrings.strFrPopularObjTypeSubFolders & StringTable.pce() & strText1 & StringTable.kin()
            Else
                Return StringTable.rsk() & ObjectTypeStrings.strFrPopularObjTypeSubFolders & StringTable.pcg() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Opening fragment rsh() or rsi(), then strText1 and kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceShare(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsh() & strText1 & StringTable.kin()
            Else
                Return StringTable.rsi() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Starts directly with kjb() instead of a title-specific opening, then names two object types
    ''' joined by nzg() or nzh() before the pce()/pcg() connector and strText1.
    ''' </summary>
    ReadOnly Property strFrInterfaceUsersandGroupsof(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.nzg() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.pce() & strText1 & StringTable.kin()
            Else
                Return StringTable.kjb() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.nzh() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.pcg() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes its type name from WmiObjectTypes rather than ObjectTypeStrings; otherwise it follows
    ''' the users-and-groups layout, with a single type name after kjb().
    ''' </summary>
    ReadOnly Property strFrInterfaceServicesof(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeServices & StringTable.pce() & strText1 & StringTable.kin()
            Else
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeServices & StringTable.pcg() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same shape as strFrInterfaceServicesof, with the base-services type name from WmiObjectTypes
    ''' in the middle.
    ''' </summary>
    ReadOnly Property strFrInterfaceBaseServicesof(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeBaseServices & StringTable.pce() & strText1 & StringTable.kin()
            Else
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeBaseServices & StringTable.pcg() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same shape as strFrInterfaceServicesof, with the processes type name from WmiObjectTypes in
    ''' the middle.
    ''' </summary>
    ReadOnly Property strFrInterfaceProcessesof(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeProcesses & StringTable.pce() & strText1 & StringTable.kin()
            Else
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeProcesses & StringTable.pcg() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike strFrInterfaceScanforin, no closing fragment follows strText1, so the caller's text
    ''' ends the title; for strText1 = "host1" the result is rsf() or rsg() followed directly by
    ''' "host1".
    ''' </summary>
    ReadOnly Property strFrInterfaceScanfor(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsf() & strText1
            Else
                Return StringTable.rsg() & strText1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Opens with kjb() and the WMI service type name, then lny(), strText1 and kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceService(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.kin()
            Else
                Return StringTable.kjb() & WmiObjectTypes.strFrPopularObjTypeService & StringTable.lny() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Places the process type name between the opening and the connector and closes with req()
    ''' rather than kin(); the connector is rsd() in one branch and pmj() in the other, the same
    ''' pmj() used by strFrInterfaceImportaSIDfromatrustedDomain.
    ''' </summary>
    ReadOnly Property strFrInterfacePushprocessto(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsc() & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.rsd() & strText1 & StringTable.req()
            Else
                Return StringTable.rse() & WmiObjectTypes.strFrPopularObjTypeProcess & StringTable.pmj() & strText1 & StringTable.req()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Opening fragment rsa() or rsb(), then strText1 and kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceFindandReplacein(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rsa() & strText1 & StringTable.kin()
            Else
                Return StringTable.rsb() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Opening fragment rry() or rrz(), then strText1 and kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceListonAttributein(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rry() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrz() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The active-user and active-computer titles share the rrw()/rrx() openings and the rrd()
    ''' connector; they differ only in the plural type name placed in the middle.
    ''' </summary>
    ReadOnly Property strFrInterfaceListactiveUsersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrw() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrx() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same template as strFrInterfaceListactiveUsersin with the plural computer type name.
    ''' </summary>
    ReadOnly Property strFrInterfaceListactiveComputersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrw() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrx() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' In the IsDutchInterface branch the connector before strText1 is rru() rather than rrd(); its
    ''' opening rrn() is also the one used by the home-directory and profile-path titles below,
    ''' while the other branch opens with rrv().
    ''' </summary>
    ReadOnly Property strFrInterfaceListobsoleteUsersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrn() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rru() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrv() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same template as strFrInterfaceListobsoleteUsersin with the plural computer type name,
    ''' keeping the rru()/rrd() connector split between branches.
    ''' </summary>
    ReadOnly Property strFrInterfaceListobsoleteComputersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrn() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rru() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrv() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only the IsDutchInterface branch appends rrs() after strText1; the other branch ends with
    ''' the caller's text, so the two results have different tails.
    ''' </summary>
    ReadOnly Property strFrInterfaceexcludedisabled(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrr() & strText1 & StringTable.rrs()
            Else
                Return StringTable.rrt() & strText1
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses the singular user type name from PopularObjectTypes, with rrm() as the connector in
    ''' both branches; only the opening, rrj() or rrl(), changes.
    ''' </summary>
    ReadOnly Property strFrInterfaceListlastUserlogonsin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrj() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.rrm() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrl() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.rrm() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Takes the home-directory label from LocalizedStrings; the parameterless overload that
    ''' follows replaces the rrp()/rrq() connector, strText1 and kin() with a single nyy()/nyz()
    ''' closer.
    ''' </summary>
    ReadOnly Property strFrInterfaceListHomeProps(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrn() & LocalizedStrings.strFrHomeDirectory & StringTable.rrp() & strText1 & StringTable.kin()
            Else
                Return StringTable.rro() & LocalizedStrings.strFrHomeDirectory & StringTable.rrq() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Used when no container text is supplied; keeps the same rrn()/rro() openings as the
    ''' parameterized form, so both overloads start with the same text.
    ''' </summary>
    ReadOnly Property strFrInterfaceListHomeProps() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrn() & LocalizedStrings.strFrHomeDirectory & StringTable.nyy()
            Else
                Return StringTable.rro() & LocalizedStrings.strFrHomeDirectory & StringTable.nyz()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same scheme as strFrInterfaceListHomeProps, with the profile-path label from
    ''' LocalizedStrings in place of the home-directory label.
    ''' </summary>
    ReadOnly Property strFrInterfaceListProfileProps(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrn() & LocalizedStrings.strFrProfilepath & StringTable.rrp() & strText1 & StringTable.kin()
            Else
                Return StringTable.rro() & LocalizedStrings.strFrProfilepath & StringTable.rrq() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Parameterless counterpart ending in nyy() or nyz(), matching the home-directory overload.
    ''' </summary>
    ReadOnly Property strFrInterfaceListProfileProps() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrn() & LocalizedStrings.strFrProfilepath & StringTable.nyy()
            Else
                Return StringTable.rro() & LocalizedStrings.strFrProfilepath & StringTable.nyz()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Parameterless counterpart of strFrInterfaceListlastUserlogonsin: rrk() closes the title in
    ''' both branches in place of rrm(), strText1 and kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceListlastUserlogons() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrj() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.rrk()
            Else
                Return StringTable.rrl() & PopularObjectTypes.strFrPopularObjTypeUser & StringTable.rrk()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same template as strFrInterfaceListlastUserlogonsin with the singular computer type name
    ''' from PopularObjectTypes.
    ''' </summary>
    ReadOnly Property strFrInterfaceListlastComputerlogonsin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrj() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.rrm() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrl() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.rrm() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Parameterless counterpart ending in rrk(), as in strFrInterfaceListlastUserlogons.
    ''' </summary>
    ReadOnly Property strFrInterfaceListlastComputerlogons() As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrj() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.rrk()
            Else
                Return StringTable.rrl() & PopularObjectTypes.strFrPopularObjTypeComputer & StringTable.rrk()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Disabled-object titles open with rrh() or rri() and otherwise follow the shared template:
    ''' plural type name, rrd(), strText1, kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceListdisabledUsersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrh() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rri() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Same as strFrInterfaceListdisabledUsersin with the plural computer type name.
    ''' </summary>
    ReadOnly Property strFrInterfaceListdisabledComputersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrh() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rri() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' The List...all...in titles from here to the end of the module share one template: rrf() or
    ''' rrg(), a plural type name from ObjectTypeStrings, rrd(), strText1, kin(). A new object type
    ''' is added by repeating this shape with another type name. rrf() also opens
    ''' strFrInterfaceListofallProfilesunder, whose other branch uses rtg() instead of rrg().
    ''' </summary>
    ReadOnly Property strFrInterfaceListallUsersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrf() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrg() & ObjectTypeStrings.strFrPopularObjTypeUsers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared template with the plural computer type name.
    ''' </summary>
    ReadOnly Property strFrInterfaceListallComputersin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrf() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrg() & ObjectTypeStrings.strFrPopularObjTypeComputers & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared template with the plural group type name.
    ''' </summary>
    ReadOnly Property strFrInterfaceListallGroupsin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrf() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrg() & ObjectTypeStrings.strFrPopularObjTypeGroups & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared template with the plural contact type name.
    ''' </summary>
    ReadOnly Property strFrInterfaceListallContactsin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrf() & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrg() & ObjectTypeStrings.strFrPopularObjTypeContacts & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared template with the plural organizational-unit type name strFrPopularObjTypeOUs.
    ''' </summary>
    ReadOnly Property strFrInterfaceListallOrganizationalUnitsin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrf() & ObjectTypeStrings.strFrPopularObjTypeOUs & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrg() & ObjectTypeStrings.strFrPopularObjTypeOUs & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property
    ''' <summary>
    ''' Shared template with the plural dynamic-distribution-list type name; for strText1 = "Sales"
    ''' the result is rrf() or rrg(), the type name, rrd(), "Sales", then kin().
    ''' </summary>
    ReadOnly Property strFrInterfaceListallDynamicDistributionListsin(ByVal strText1 As String) As String
        Get
            If True = Helpers.AppHelper.IsDutchInterface Then
                Return StringTable.rrf() & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & StringTable.rrd() & strText1 & StringTable.kin()
            Else
                Return StringTable.rrg() & ObjectTypeStrings.strFrPopularObjTypeDynamicDistributionLists & StringTable.rrd() & strText1 & StringTable.kin()
            End If
        End Get
    End Property

#End Region
#End Region
End Module
End Namespace
